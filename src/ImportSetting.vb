' A modal dialog that collects import options: the require choice, whether all sections are
' wanted, and otherwise a sorted list of section numbers parsed from comma-separated text. Load
' resets the defaults each time the form opens. OK parses the text and fills the public fields,
' then closes with DialogResult OK, so callers read require, allSection and section after the
' overloaded ShowDialog returns OK.
Imports DevExpress.Utils

Public Class ImportSetting
    Public require As Boolean
    Public allSection As Boolean
    ''' <summary>
    ''' Holds Integer section numbers and is filled only when the custom-section choice is selected.
    ''' </summary>
    Public section As New ArrayList

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim rangeStart As Integer
        Dim rangeEnd As Integer
        'check section input
        If Not RadioButtonAllSection.Checked Then
            ' Cleared before parsing so numbers from an earlier OK are not kept.
            section.Clear()
            Dim entries = TextEditSection.Text.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            For Each s As String In entries
                ' A dash entry expands to every number in its range, so "1-3,5" gives 1, 2, 3, 5.
                If s.Contains("-") Then
                    rangeStart = CInt(s.Split("-")(0).Trim)
                    rangeEnd = CInt(s.Split("-")(1).Trim)
                    ' A reversed range such as "5-2" shows a warning and exits, which leaves the
                    ' dialog open with only earlier entries added.
                    If rangeStart > rangeEnd Then
                        MessageBox.Show(Me, "ใส่ตอนเรียนไม่ถูกต้อง", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    For i As Integer = rangeStart To rangeEnd
                        section.Add(i)
                    Next
                Else
                    ' Entries that fail integer conversion are skipped without a message.
                    Try
                        section.Add(CInt(s.Trim))
                    Catch ex As Exception

                    End Try
                End If
            Next
            ' Sorts ascending but keeps duplicates, so "2,1-3" gives 1, 2, 2, 3.
            section.Sort()

        End If
        require = RadioButtonRequire.Checked
        allSection = RadioButtonAllSection.Checked



        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioButtonCustomSection_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonCustomSection.CheckedChanged
        If RadioButtonCustomSection.Checked Then
            TextEditSection.Enabled = True
            TextEditSection.Focus()
        Else
            TextEditSection.Enabled = False
        End If
    End Sub

    Private Sub ImportSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RadioButtonAllSection.Checked = True
        RadioButtonRequire.Checked = True
        section.Clear()
        TextEditSection.ResetText()
    End Sub

    ''' <summary>
    ''' Sets the caption before showing the dialog modally over the owner.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As IWin32Window, title As String) As DialogResult
        Me.Text = title
        Return MyBase.ShowDialog(owner)
    End Function
End Class
