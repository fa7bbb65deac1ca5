''' <summary>
''' Shows a building's room list from a registration servlet in an embedded browser, with building
''' code 210012 as the default. The Show overload stores the owner and code before the base Show
''' triggers Load, which navigates and calls the owner's setButtonRoom(True). Closing calls
''' setButtonRoom(False). Each navigation sets first, so the first completed document is refreshed
''' once.
''' </summary>
Public Class SearchRoom
    Private code As String = "210012"
    Private first As Boolean = True
    Private ownerForm As Object

    Private Sub SearchRoom_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Errors are swallowed so the form still closes when ownerForm is Nothing or lacks
            ' setButtonRoom.
            ownerForm.setButtonRoom(False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SearchRoom_Load(sender As Object, e As EventArgs) Handles Me.Load
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/servlet/com.dtm.meltaria.cs.servlet.QueryBuilding.QueryRoomListServlet?buildingno=" + code)
        first = True
        ' ownerForm is set only by the Show overload, so this late-bound call needs the form to be
        ' opened through that overload.
        ownerForm.setButtonRoom(True)
    End Sub

    Public Sub toBuilding(code As String)
        Me.code = code
        first = True
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/servlet/com.dtm.meltaria.cs.servlet.QueryBuilding.QueryRoomListServlet?buildingno=" + code)
    End Sub

    Public Overloads Sub Show(ByRef owner As Object, code As String)
        Me.code = code
        Me.ownerForm = owner
        MyBase.Show(owner)
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        If first Then
            WebBrowser1.Refresh()
            first = False
        End If
    End Sub
End Class
