Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Пользовательский класс ресурсов со строгой типизацией для поиска локализованных строк и т.д.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Возвращает кэшированный экземпляр ResourceManager, использованный этим классом.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ClassSchedule.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Перезаписывает свойство CurrentUICulture текущего потока для всех
        '''  обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _1302349968_Symbol_Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1302349968_Symbol_Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _Exit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_Exit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_New", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _Next() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_Next", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Button_Cancel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Button_Cancel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованную строку, похожую на This version of your table can manage only one current version, if
        '''you need open both versions, use two files. .
        '''</summary>
        Friend ReadOnly Property ChangeVersion() As String
            Get
                Return ResourceManager.GetString("ChangeVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cuid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cuid", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Edit_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit_Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Edit_Remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit_Remove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property File_Export() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("File_Export", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property File_Save_As() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("File_Save_As", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fonts() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fonts", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icalendar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icalendar", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconFileSave() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconFileSave", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Icon, аналогичный (Значок).
        '''</summary>
        Friend ReadOnly Property iconFileSave1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("iconFileSave1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconProgram() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconProgram", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Icon, аналогичный (Значок).
        '''</summary>
        Friend ReadOnly Property iconProgram1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("iconProgram1", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ImageFileIcon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageFileIcon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Import_File() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Import_File", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Information() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Insert32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Insert32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LookAt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LookAt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pdfFile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pdfFile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Preview() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Preview", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Previous() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Previous", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Print1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Print1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Redo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Redo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Save_File() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Save_File", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SearchB() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SearchB", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SplashScreenLogo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplashScreenLogo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Support() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Support", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property text_icon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("text_icon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Ищет локализованный ресурс типа System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Undo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Undo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
