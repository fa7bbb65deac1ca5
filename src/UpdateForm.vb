''' <summary>
''' ฟอร์มเช็คการอัปเดต
''' </summary>
Public Class UpdateForm

    ''' <summary>
    ''' Holds the href of the newest download entry, found in DocumentCompleted and opened by
    ''' ButtonDownload_Click; it stays empty until a check succeeds.
    ''' </summary>
    Dim link As String = String.Empty

    ''' <summary>
    ''' Puts back the compact layout and window settings that ButtonDownload_Click changes, so the
    ''' same form instance opens small if it is shown again.
    ''' </summary>
    Private Sub UpdateForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'ตั้งค่าฟอร์ม เผื่อตอนเรียกในการตรวจสอบอัปเดต
        Me.Size = New Size(235, 133)

        Me.LabelVersion.Visible = True
        Me.LabelNewVersion.Visible = True
        Me.TableLayoutPanel1.Visible = True
        WebBrowser2.Visible = False

        Me.TopMost = True

        Me.MinimizeBox = False
        Me.MaximizeBox = False
    End Sub

    Private Sub UpdateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LabelVersion.Text = "เวอร์ชั่นปัจจุบันคือ " + My.Application.Info.Version.ToString
        WebBrowser1.Navigate("http://updates.example/check")
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            ' The comparison is exact and case-sensitive, so only the page with this path is
            ' parsed and every other page that finishes loading is ignored.
            If String.Compare(e.Url.AbsolutePath, "/plugins/like.php", False) = 0 Then
                Dim latestVersion As String = String.Empty
                Dim linkText As String
                Dim element As HtmlElement = Me.WebBrowser1.Document.GetElementById("bundle_links").GetElementsByTagName("li")(0).GetElementsByTagName("h3")(0).GetElementsByTagName("a")(0)
                link = element.GetAttribute("href")
                linkText = element.InnerText
                ' Takes the text after the last "v", so "Tool v1.2.3" gives "1.2.3"; with no "v",
                ' LastIndexOf returns -1 and the whole text is used.
                latestVersion = linkText.Substring(linkText.LastIndexOf("v") + 1).Trim
                MarqueeProgressBarControl1.Dispose()
                ' CompareTo below zero means the running version is older, and only then is the
                ' download button enabled.
                If My.Application.Info.Version.CompareTo(System.Version.Parse(latestVersion)) < 0 Then
                    Me.ButtonDownload.Enabled = True
                    LabelNewVersion.Text = "เวอร์ชั่นล่าสุดคือ    " + latestVersion
                    LabelNewVersion.Visible = True
                    ButtonDownload.Text = "ดาวน์โหลด"
                Else
                    ButtonDownload.Text = "เวอร์ชั่นล่าสุดแล้ว"
                    ButtonCancle.Text = "ปิด"
                End If
            End If
        Catch ex As Exception
            ' A missing element or unparsable version ends the check, which is shown as failed.
            MarqueeProgressBarControl1.Dispose()
            ButtonDownload.Text = "ตรวจสอบไม่ได้"
            ButtonCancle.Text = "ปิด"
        End Try
    End Sub

    Private Sub ButtonDownload_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDownload.Click
        ' Loads the saved link in the second browser, then enlarges the form and lets it be
        ' minimized and maximized.
        WebBrowser2.Navigate(link)
        Me.Size = New System.Drawing.Size(1000, 650)
        LabelVersion.Visible = False
        LabelNewVersion.Visible = False
        TableLayoutPanel1.Visible = False
        WebBrowser2.Visible = True

        Me.TopMost = False
        Me.MinimizeBox = True
        Me.MaximizeBox = True
    End Sub

    Private Sub ButtonCancle_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancle.Click
        Me.Close()
    End Sub
End Class
