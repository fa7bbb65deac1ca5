''' <summary>
''' Checks a typed username and password, passes the trimmed pair to RegMeltaria.Show, then hides
''' itself. Load sets FormClassSchedule's RegMeltaria flag to True, and Cancel or closing sets it to
''' False, so the flag follows whether this dialog is open. clicked stays True only after an OK
''' press passes both checks.
''' </summary>
Public Class RegMeltariaLogin
    Public clicked As Boolean
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        clicked = True
        ' Length is checked before trimming, so ' 123456789' (10 characters) passes here yet
        ' reaches RegMeltaria as 9 characters.
        If String.IsNullOrWhiteSpace(TextEditUsername.Text) OrElse TextEditUsername.Text.Length < 10 Then
            MessageBox.Show(Me, "ใส่รหัสนิสิตไม่ครบ 10 หลัก", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            clicked = False
            Return
        End If
        If String.IsNullOrWhiteSpace(TextEditPassword.Text) Then
            MessageBox.Show(Me, "กรุณาใส่รหัสผ่าน", "ผิดพลาด", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            clicked = False
            Return
        End If
        RegMeltaria.Show(TextEditUsername.Text.Trim(), TextEditPassword.Text.Trim())
        ' Hiding rather than closing skips FormClosing, so the schedule flag stays True.
        Visible = False
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        FormClassSchedule.setRegMeltariaChecked(False)
        Me.Close()
    End Sub

    Private Sub RegMeltariaLogin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FormClassSchedule.setRegMeltariaChecked(False)
    End Sub

    Private Sub RegMeltariaLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormClassSchedule.setRegMeltariaChecked(True)
    End Sub

    Private Sub TextEditPassword_KeyDown(sender As Object, e As KeyEventArgs) Handles TextEditPassword.KeyDown
        If e.KeyValue = Keys.Enter Then
            OK_Click(sender, e)
        End If
    End Sub
End Class
