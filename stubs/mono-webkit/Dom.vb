' Stand-in browser engine for Mono's WebBrowser: the window, document and element objects that Windows
' Forms' HtmlWindow, HtmlDocument and HtmlElement wrap, over AngleSharp's parsed pages. No script runs.
Imports System.IO
Imports Mono.WebBrowser.DOM
Imports A = AngleSharp.Dom
Imports AH = AngleSharp.Html.Dom

Namespace Mono.WebKit
    ''' <summary>A window: the top page or a frame, with its document and its frames' windows.</summary>
    Public Class Win
        Implements IWindow
        Friend ReadOnly Browser As Engine
        Friend Up As Win, Url, Post, PostType As String, Doc As Doc
        Friend ReadOnly Kids As New List(Of Win)

        Friend Sub New(browser As Engine, up As Win, name As String)
            Me.Browser = browser : Me.Up = up : Me.Name = name
        End Sub

        ''' <summary>This window or the first window among its frames (depth first) that matches.</summary>
        Friend Function Find(match As Func(Of Win, Boolean)) As Win
            If match(Me) Then Return Me
            For Each k As Win In Kids
                Dim f As Win = k.Find(match)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        Public Property Name As String Implements IWindow.Name
        Public ReadOnly Property Document As IDocument Implements IWindow.Document
            Get
                Return Doc
            End Get
        End Property
        Public ReadOnly Property Frames As IWindowCollection Implements IWindow.Frames
            Get
                Return New Wins(Kids)
            End Get
        End Property
        Private ReadOnly Property ParentWindow As IWindow Implements IWindow.Parent
            Get
                Return Up
            End Get
        End Property
        Private ReadOnly Property TopWindow As IWindow Implements IWindow.Top
            Get
                Return Browser.Top
            End Get
        End Property
        Public Sub Open(url As String) Implements IWindow.Open
            Browser.Open(Me, url)
        End Sub

        ' Not used by Windows Forms' calls from the program: empty.
        Public ReadOnly Property StatusText As String = "" Implements IWindow.StatusText
        Public ReadOnly Property History As IHistory Implements IWindow.History
        Private Sub NoOp() Implements IWindow.Focus
        End Sub
        Private Sub NoOp(x As Integer, y As Integer) Implements IWindow.ScrollTo
        End Sub
        Private Sub NoOp(name As String, handler As EventHandler) Implements IWindow.AttachEventHandler, IWindow.DetachEventHandler
        End Sub
        Public Overrides Function Equals(o As Object) As Boolean Implements IWindow.Equals
            Return o Is Me
        End Function
        Public Overrides Function GetHashCode() As Integer Implements IWindow.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        ''' <summary>
        ''' Nothing in this class raises these window events, and Visual Basic lets only the
        ''' declaring class raise them, so a handler attached here never runs, unlike a browser,
        ''' which fires load, unload, focus, blur, error and scroll on its windows.
        ''' </summary>
        Public Event Load As EventHandler Implements IWindow.Load
        Public Event Unload As EventHandler Implements IWindow.Unload
        Public Event OnFocus As EventHandler Implements IWindow.OnFocus
        Public Event OnBlur As EventHandler Implements IWindow.OnBlur
        Public Event [Error] As EventHandler Implements IWindow.Error
        Public Event Scroll As EventHandler Implements IWindow.Scroll
    End Class

    ''' <summary>What document and element have in common: parent, next element, owner document.</summary>
    Public MustInherit Class Node
        Implements INode
        Friend ReadOnly N As A.INode, Dc As Doc

        Protected Sub New(n As A.INode, dc As Doc)
            Me.N = n : Me.Dc = If(dc, TryCast(Me, Doc))
        End Sub

        ''' <summary>Mono's HtmlElement.InvokeMember asks the element for its document and then calls
        ''' InvokeScript there, so the document notes which element asked.</summary>
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Dc.Invoker = Me
                Return Dc
            End Get
        End Property
        Public ReadOnly Property [Next] As INode Implements INode.Next
            Get
                Return Dc.Wrap(TryCast(N, A.IElement)?.NextElementSibling)
            End Get
        End Property
        Public ReadOnly Property Previous As INode Implements INode.Previous
            Get
                Return Dc.Wrap(TryCast(N, A.IElement)?.PreviousElementSibling)
            End Get
        End Property
        Public ReadOnly Property Parent As INode Implements INode.Parent
            Get
                Return Dc.Wrap(N.ParentElement)
            End Get
        End Property
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
            Get
                Return Dc.Wrap(TryCast(N, A.IParentNode)?.FirstElementChild)
            End Get
        End Property
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
            Get
                Return Dc.Wrap(TryCast(N, A.IParentNode)?.LastElementChild)
            End Get
        End Property
        Public ReadOnly Property LocalName As String Implements INode.LocalName
            Get
                Return N.NodeName
            End Get
        End Property
        Public ReadOnly Property Type As NodeType Implements INode.Type
            Get
                Return CInt(N.NodeType)
            End Get
        End Property
        Public Property Value As String Implements INode.Value
            Get
                Return N.NodeValue
            End Get
            Set(v As String)
                N.NodeValue = v
            End Set
        End Property
        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
            N.AppendChild(CType(child, Node).N)
            Return child
        End Function
        Public Overrides Function Equals(o As Object) As Boolean Implements INode.Equals
            Return TypeOf o Is Node AndAlso CType(o, Node).N Is N
        End Function
        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return N.GetHashCode()
        End Function

        ' Not used by Windows Forms' calls from the program: empty.
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        ''' <summary>
        ''' InsertBefore and ReplaceChild give Nothing and leave the tree as it was, unlike the DOM,
        ''' where they put the new node into place and return a node.
        ''' </summary>
        Private Function NoNode(a As INode, b As INode) As INode Implements INode.InsertBefore, INode.ReplaceChild
            Return Nothing
        End Function
        ''' <summary>
        ''' RemoveChild gives Nothing and keeps the child in the tree, unlike the DOM, which
        ''' detaches the child and returns it.
        ''' </summary>
        Private Function NoNode(a As INode) As INode Implements INode.RemoveChild
            Return Nothing
        End Function
        ''' <summary>
        ''' FireEvent dispatches nothing, so no listener or page handler reacts, unlike a browser,
        ''' where firing an event runs its listeners.
        ''' </summary>
        Private Sub NoOp(name As String) Implements INode.FireEvent
        End Sub
        Private Sub NoOp(name As String, handler As EventHandler) Implements INode.AttachEventHandler, INode.DetachEventHandler
        End Sub
        Private Sub NoOp(name As String, handler As [Delegate]) Implements INode.AttachEventHandler, INode.DetachEventHandler
        End Sub
        ''' <summary>
        ''' None of these element events is raised from this class, and only the declaring class can
        ''' raise them, so clicks, keys and mouse moves never reach a handler here, unlike a browser
        ''' engine that reports user input on its elements.
        ''' </summary>
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    End Class

    Public Class Elem
        Inherits Node
        Implements IElement
        Friend ReadOnly E As A.IElement

        Friend Sub New(e As A.IElement, dc As Doc)
            MyBase.New(e, dc)
            Me.E = e
        End Sub

        ''' <summary>An attribute; "value" is a field's current value.</summary>
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            If name.ToLowerInvariant() = "value" Then
                If TypeOf E Is AH.IHtmlInputElement Then Return CType(E, AH.IHtmlInputElement).Value
                If TypeOf E Is AH.IHtmlSelectElement Then Return CType(E, AH.IHtmlSelectElement).Value
                If TypeOf E Is AH.IHtmlTextAreaElement Then Return CType(E, AH.IHtmlTextAreaElement).Value
            End If
            Return If(E.GetAttribute(name), "")
        End Function

        ''' <summary>Sets an attribute; "value" and "selectedIndex" set a field's current value.</summary>
        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
            Dc.Win?.Browser.Changed()
            Select Case name.ToLowerInvariant()
                Case "selectedindex"
                    Dim i As Integer = 0
                    For Each o As AH.IHtmlOptionElement In CType(E, AH.IHtmlSelectElement).Options
                        o.IsSelected = (i = CInt(value)) : i += 1
                    Next
                    Return
                Case "value"
                    If TypeOf E Is AH.IHtmlInputElement Then CType(E, AH.IHtmlInputElement).Value = value : Return
                    If TypeOf E Is AH.IHtmlSelectElement Then CType(E, AH.IHtmlSelectElement).Value = value : Return
                    If TypeOf E Is AH.IHtmlTextAreaElement Then CType(E, AH.IHtmlTextAreaElement).Value = value : Return
            End Select
            E.SetAttribute(name, value)
        End Sub

        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return E.HasAttribute(name)
        End Function
        Public Function GetElementsByTagName(tag As String) As IElementCollection Implements IElement.GetElementsByTagName
            Return Dc.ByTag(E, tag)
        End Function
        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return Dc.ByTag(E, "*")
            End Get
        End Property
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return New Coll(Dc, E.Children)
            End Get
        End Property
        Public Function AppendElement(child As IElement) As IElement Implements IElement.AppendChild
            E.AppendChild(CType(child, Elem).E)
            Return child
        End Function
        ''' <summary>
        ''' One property serves both InnerText and OuterText. Setting OuterText here only replaces
        ''' the element's content, whereas a browser replaces the element itself with the text.
        ''' Reading gives AngleSharp's TextContent, which includes script and hidden text, unlike a
        ''' browser's innerText, which follows the rendered page.
        ''' </summary>
        Public Property InnerText As String Implements IElement.InnerText, IElement.OuterText
            Get
                Return E.TextContent
            End Get
            Set(v As String)
                E.TextContent = v
            End Set
        End Property
        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return E.InnerHtml
            End Get
            Set(v As String)
                E.InnerHtml = v
            End Set
        End Property
        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return E.OuterHtml
            End Get
            Set(v As String)
                E.OuterHtml = v
            End Set
        End Property
        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return E.TagName
            End Get
        End Property
        Private Function Hash() As Integer Implements IElement.GetHashCode
            Return GetHashCode()
        End Function

        ' Not used by Windows Forms' calls from the program: empty.
        Private ReadOnly Property Zero As Integer Implements IElement.ClientWidth, IElement.ClientHeight, IElement.ScrollHeight, IElement.ScrollWidth, IElement.OffsetHeight, IElement.OffsetWidth, IElement.OffsetLeft, IElement.OffsetTop
            Get
                ' With no layout, every size and offset listed is 0, unlike a browser, where a
                ' laid-out element reports its pixel sizes and position.
                Return 0
            End Get
        End Property
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public Property TabIndex As Integer Implements IElement.TabIndex
        Public Property Style As String Implements IElement.Style
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream
        Private Sub NoOp() Implements IElement.Blur, IElement.Focus
        End Sub
        Private Sub NoOp(top As Boolean) Implements IElement.ScrollIntoView
        End Sub
    End Class

    Public Class Doc
        Inherits Node
        Implements IDocument
        Friend ReadOnly D As A.IDocument
        Friend Win As Win, Invoker As Node

        Friend Sub New(win As Win, d As A.IDocument)
            MyBase.New(d, Nothing)
            Me.Win = win : Me.D = d
        End Sub

        Friend Function Wrap(e As A.IElement) As Elem
            Return If(e Is Nothing, Nothing, New Elem(e, Me))
        End Function

        ''' <summary>The elements under root with this tag name, in any letter case ("*" for all).</summary>
        Friend Function ByTag(root As A.IParentNode, tag As String) As Coll
            Return New Coll(Me, root.QuerySelectorAll("*").Where(Function(x) tag = "*" OrElse String.Equals(x.LocalName, tag, StringComparison.OrdinalIgnoreCase)))
        End Function

        ''' <summary>Mono's HtmlElement.InvokeMember(name) comes here as "eval ('name()');". "click" clicks the
        ''' element that asked for its document; other names would run page script, which this engine does not.</summary>
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            Dim name As String = Text.RegularExpressions.Regex.Match(script, "eval \('(\w+)\(").Groups(1).Value
            If name.ToLowerInvariant() = "click" AndAlso TypeOf Invoker Is Elem Then Win.Browser.Click(CType(Invoker, Elem).E, Win)
            Return ""
        End Function

        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Return Wrap(D.GetElementById(id))
        End Function
        Public Function GetElementsByTagName(tag As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Return ByTag(D, tag)
        End Function
        Public Function CreateElement(tag As String) As IElement Implements IDocument.CreateElement
            Return Wrap(D.CreateElement(tag))
        End Function
        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return Win.Url
            End Get
        End Property
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
            Get
                Return Win
            End Get
        End Property
        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Return Wrap(D.Body)
            End Get
        End Property
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Wrap(D.DocumentElement)
            End Get
        End Property
        Public Property Title As String Implements IDocument.Title
            Get
                Return D.Title
            End Get
            Set(v As String)
                D.Title = v
            End Set
        End Property
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
            Get
                Return ByTag(D, "form")
            End Get
        End Property
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links, IDocument.Anchors
            Get
                Return ByTag(D, "a")
            End Get
        End Property
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
            Get
                Return ByTag(D, "img")
            End Get
        End Property
        Public Property Charset As String Implements IDocument.Charset
            Get
                Return D.CharacterSet
            End Get
            Set(v As String)
            End Set
        End Property
        Private Function Hash() As Integer Implements IDocument.GetHashCode
            Return GetHashCode()
        End Function

        ' Not used by Windows Forms' calls from the program: empty.
        Private Property Colour As String Implements IDocument.ActiveLinkColor, IDocument.Background, IDocument.BackColor, IDocument.Cookie, IDocument.ForeColor, IDocument.LinkColor, IDocument.VisitedLinkColor
            Get
                Return ""
            End Get
            Set(v As String)
            End Set
        End Property
        Public ReadOnly Property Domain As String = "" Implements IDocument.Domain
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        ''' <summary>
        ''' CreateAttribute gives Nothing, unlike the DOM, where it returns a new attribute node.
        ''' </summary>
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Return Nothing
        End Function
        ''' <summary>
        ''' With no layout, no element is found at a point, unlike a browser's element-from-point
        ''' lookup.
        ''' </summary>
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Return Nothing
        End Function
        ''' <summary>
        ''' Text written here is discarded and the document is unchanged, unlike document.write in a
        ''' browser, which adds the text to the page.
        ''' </summary>
        Public Sub Write(text As String) Implements IDocument.Write
        End Sub
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
    End Class

    Public Class Coll
        Inherits ArrayList
        Implements IElementCollection

        Friend Sub New(dc As Doc, items As IEnumerable(Of A.IElement))
            For Each x As A.IElement In items : Add(dc.Wrap(x)) : Next
        End Sub
        Private Property ItemE(i As Integer) As IElement Implements IElementCollection.Item
            Get
                Return Item(i)
            End Get
            Set(v As IElement)
                Item(i) = v
            End Set
        End Property
        Private Property ItemN(i As Integer) As INode Implements INodeList.Item
            Get
                Return Item(i)
            End Get
            Set(v As INode)
                Item(i) = v
            End Set
        End Property
        Private Function Hash() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return GetHashCode()
        End Function
    End Class

    Public Class Wins
        Inherits ArrayList
        Implements IWindowCollection

        Friend Sub New(items As IEnumerable(Of Win))
            MyBase.New(items.ToArray())
        End Sub
        Private Property ItemW(i As Integer) As IWindow Implements IWindowCollection.Item
            Get
                Return Item(i)
            End Get
            Set(v As IWindow)
                Item(i) = v
            End Set
        End Property
    End Class
End Namespace
