Public Class ExportICalDialog

    ''' <summary>
    ''' Set only on OK; after Cancel they keep their previous values.
    ''' </summary>
    Public dateStart As Date
    Public dateEnd As Date

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.dateStart = Me.DateEditStart.DateTime
        Me.dateEnd = Me.DateEditEnd.DateTime

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ExportICalDialog_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Overrides the designer's fixed start date; values keep the current time of day.
        Me.DateEditStart.DateTime = Now
        Me.DateEditEnd.DateTime = Now.AddMonths(3)
    End Sub
End Class
