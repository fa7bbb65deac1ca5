''' <summary>
''' Loads a fixed web map page into the embedded browser and calls FormClassSchedule.setMapChecked
''' with True while the form is open and False when it closes.
''' </summary>
Public Class MapMeltaria

    Private Sub MapMeltaria_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FormClassSchedule.setMapChecked(False)
    End Sub

    Private Sub MapMeltaria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("http://wikimapia.org/#lat=13.7379886&lon=100.5304384&z=16&l=35&m=b&v=8")
        FormClassSchedule.setMapChecked(True)
    End Sub
End Class
