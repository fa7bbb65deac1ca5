' Stand-in for DevExpress.Utils: the small value types the designers construct (appearance, shortcut,
' format and float point); they only carry what the designers set.
Namespace DevExpress.Utils

    Public Class SerializableAppearanceObject
    End Class

    Public Class KeyShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
    End Class

    Public Enum FormatType
        None
        DateTime
    End Enum

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType
    End Class

    Public Structure PointFloat
        Public Property X As Single
        Public Property Y As Single
        Public Sub New(x As Single, y As Single)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    ' One tooltip component shared by the editors and buttons that set ToolTip.
    Friend Module Tips
        Friend ReadOnly Tip As New ToolTip()
    End Module

End Namespace
