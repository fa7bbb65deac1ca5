' Stand-in for DevExpress.Utils.Menu: the scheduler's built-in popup menu items.
Namespace DevExpress.Utils.Menu

    Public Class DXMenuItem
        Public Sub New(ByVal caption As String, ByVal click As EventHandler)
            Me.Caption = caption
            Me.Click = click
        End Sub
        Public Property Caption As String
        ''' <summary>
        ''' A plain field in this stub; the library's DXMenuItem raises a public Click event
        ''' instead.
        ''' </summary>
        Friend ReadOnly Click As EventHandler
    End Class

    Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public Sub New()
            MyBase.New("", Nothing)
        End Sub
        Public ReadOnly Property Items As New List(Of DXMenuItem)
    End Class

End Namespace
