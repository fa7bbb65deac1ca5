Imports DevExpress.XtraEditors
Imports System.Globalization

Public Class MeltariaClass
    ''' <summary>
    ''' Zero-based study-program choice from the caller. It is offset by one when selected on the
    ''' search page, so edu 0 selects option 1.
    ''' </summary>
    Private edu As Integer
    ''' <summary>
    ''' Semester choice, written directly as the semester select's selectedIndex.
    ''' </summary>
    Private sem As Integer
    ''' <summary>
    ''' Defaults to the current year in the th-TH culture, whose default calendar is the Thai
    ''' Buddhist one, so the value is 543 above the Gregorian year. Both Show overloads replace it
    ''' with the caller's trimmed text.
    ''' </summary>
    Private year As String = Date.Now.ToString("yyyy", New CultureInfo("th-TH").DateTimeFormat())
    ''' <summary>
    ''' Captured when the search page finishes loading, and clicked by clickButtonSubmit.
    ''' </summary>
    Private submitButton As HtmlElement
    ''' <summary>
    ''' Becomes True once a detail page containing Table2 has loaded, and is reset on closing.
    ''' </summary>
    Private canClick As Boolean

    ''' <summary>
    ''' Lets other code submit the search form, but only after canClick is set; before that the call
    ''' does nothing.
    ''' </summary>
    Public Sub clickButtonSubmit()
        If canClick Then
            submitButton.InvokeMember("click")
        End If
    End Sub

    ''' <summary>
    ''' Undoes the checked state that Load set on FormClassSchedule and blocks further programmatic
    ''' submits.
    ''' </summary>
    Private Sub MeltariaClass_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        FormClassSchedule.setMeltariaClassChecked(False)
        canClick = False
    End Sub

    ''' <summary>
    ''' Starts loading the search page, whose completion WebBrowser1_DocumentCompleted handles,
    ''' marks this view as checked on FormClassSchedule and closes TableWeb.
    ''' </summary>
    Private Sub MeltariaClass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("http://www.reg.meltaria.ac.th/cu/cs/QueryCourseScheduleNew/index.html")
        FormClassSchedule.setMeltariaClassChecked(True)
        TableWeb.Close()
    End Sub

    ''' <summary>
    ''' Runs after every load and branches on the URL path, using a case-sensitive compare where 0
    ''' means equal. The search page is pre-filled, a detail page with Table2 enables importing, and
    ''' any other page hides the import button.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            If String.Compare(e.Url.AbsolutePath, "/cu/cs/QueryCourseScheduleNew/index.html", False) = 0 Then

                ' The search form lives in the cs_search frame, not in the top document.
                Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_search").Document

                ' Each field is set and then its onChange handler is fired, so the page's own
                ' scripts react as if the user had picked the value.
                doc.GetElementById("studyProgram").SetAttribute("selectedIndex", edu + 1)
                doc.GetElementById("studyProgram").InvokeMember("onChange")
                doc.GetElementById("semester").SetAttribute("selectedIndex", sem)
                doc.GetElementById("semester").InvokeMember("onChange")
                doc.GetElementById("acadyearEfd").SetAttribute("value", year)
                doc.GetElementById("acadyearEfd").InvokeMember("onChange")
                Dim inputName As String
                ' Keeps the first input named exactly submit for clickButtonSubmit.
                For Each element As Object In doc.GetElementsByTagName("Input")
                    inputName = element.GetAttribute("name").ToString
                    If String.Compare(inputName, "submit", False) = 0 Then
                        submitButton = element
                        Exit For
                    End If
                Next
                SimpleButtonImport.Visible = False
            ElseIf String.Compare(e.Url.AbsolutePath, "/servlet/com.dtm.meltaria.cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet", False) = 0 Then
                ' Course details load into the cs_right frame. The import button appears only once
                ' Table2 exists there, because SimpleButtonImport_Click reads from it.
                Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_right").Document
                If Not doc.GetElementById("Table2") Is Nothing Then
                    SimpleButtonImport.Visible = True
                    canClick = True
                End If
            Else
                SimpleButtonImport.Visible = False
            End If
        Catch ex As Exception
            ' Any failure while filling or reading the page, such as a frame or element not yet
            ' present, reloads the page so that this handler runs again.
            WebBrowser1.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' The parameters must be stored before showing, because Load starts the navigation whose
    ''' completion reads edu, sem and year.
    ''' </summary>
    Public Overloads Sub Show(ByVal edu As Integer, ByVal sem As Integer, ByVal year As String)
        Me.edu = edu
        Me.sem = sem
        Me.year = year.Trim()
        Me.Show()
    End Sub

    Public Overloads Sub ShowDialog(ByVal parentForm As FormClassSchedule, ByVal edu As Integer, ByVal sem As Integer, ByVal year As String)
        Me.edu = edu
        Me.sem = sem
        Me.year = year.Trim()
        Me.ShowDialog(parentForm)
    End Sub

    ''' <summary>
    ''' Turns each section on the loaded detail page into a Section for
    ''' FormClassSchedule.importSection, filtered by the choices made in ImportSetting.
    ''' </summary>
    Private Sub SimpleButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonImport.Click
        Try
            Dim result As Integer = ImportSetting.ShowDialog(Me)
            ' Cancelling leaves the schedule and its undo stack untouched.
            If result = Windows.Forms.DialogResult.Cancel Then
                Return
            End If

            ' Pushed before anything is imported, so the whole import is one undo step.
            FormClassSchedule.pushStackUndo()

            Dim currentSection As New Section()
            Dim doc As HtmlDocument = WebBrowser1.Document.Window.Frames("cs_right").Document
            Dim eleTable2 As HtmlElement = doc.GetElementById("Table2")

            ' Code and name are the fourth and fifth font elements of Table2, and credit is the
            ' first font in the element after Table2. Backslashes in the name become slashes.
            currentSection.code = eleTable2.GetElementsByTagName("font")(3).InnerText.Trim
            currentSection.name = eleTable2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
            currentSection.credit = eleTable2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim
            currentSection.require = ImportSetting.require

            Dim eleTable4 As HtmlElement = doc.GetElementById("Table4")
            Dim examFonts As HtmlElementCollection = eleTable4.GetElementsByTagName("font")
            ' In Table4, font 1 holds the midterm and font 3 holds the final. When there are five
            ' fonts, font 4 is appended to the final with no space between them.
            Dim textMid As String = examFonts(1).InnerText.Trim
            Dim textEnd As String
            If examFonts.Count = 5 Then
                textEnd = examFonts(3).InnerText.Trim & examFonts(4).InnerText.Trim
            Else
                textEnd = examFonts(3).InnerText.Trim
            End If

            ' dayIn and timeIn fall back to defaults on text they cannot parse, so an unparsable
            ' exam entry does not stop the import.
            currentSection.dayMidterm = dayIn(textMid)
            currentSection.timeMidterm = timeIn(textMid)

            currentSection.dayFinal = dayIn(textEnd)
            currentSection.timeFinal = timeIn(textEnd)

            Dim eleTable3 As HtmlElement = doc.GetElementById("Table3")
            ' Section rows start at the third row of Table3 (index 2).
            Dim eleTr As HtmlElement = eleTable3.GetElementsByTagName("tr")(2)
            Dim cells As HtmlElementCollection

            Do While eleTr IsNot Nothing
                cells = eleTr.GetElementsByTagName("td")
                ' The index order matches Section's day arrays, from 0 for MO to 6 for SU. For
                ' example, a cell reading MO WE sets entries 0 and 2.
                Dim daycode As String() = {"MO", "TU", "WE", "TH", "FR", "SA", "SU"}
                ' A ten-cell row starts a section: cell 1 is the section, 3 the days, 4 the time,
                ' 5 the building, 6 the room and 7 the teacher. Its times fill the first slot.
                If cells.Count = 10 Then
                    currentSection.section = cells(1).InnerText.Trim

                    'day
                    Dim day As String = cells(3).InnerText
                    ' A cell containing AR is skipped. When the day cell is skipped, the time cell
                    ' is not read either.
                    If Not day.Contains("AR") Then
                        For i As Integer = 0 To 6
                            If day.Contains(daycode(i)) Then
                                currentSection.day(i) = True
                                currentSection.dayInput(i) = True
                            End If
                        Next

                        'time
                        Dim time As String = cells(4).InnerText.Trim
                        If Not time.Contains("AR") Then
                            ' The time goes into the general input and into the period of every
                            ' day ticked in this row.
                            currentSection.timeInput.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If currentSection.dayInput(i) Then
                                    currentSection.timePeriod(i).loadSetTime(time)
                                End If
                            Next
                        End If
                    End If

                    'Building
                    Dim building As String = cells(5).InnerText.Trim
                    If Not building.Contains("AR") Then
                        currentSection.building = building
                    End If

                    'Room
                    Dim room As String = cells(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        currentSection.room = room
                    End If

                    'Teacher
                    currentSection.teacher = cells(7).InnerText.Trim

                ElseIf cells.Count = 9 Then
                    'day
                    Dim day As String = cells(3).InnerText
                    ' A nine-cell row continues the current section with the same columns but
                    ' keeps its section number. Its days and times fill the second slot, while day
                    ' still collects every day.
                    If Not day.Contains("AR") Then
                        For i As Integer = 0 To 6
                            If day.Contains(daycode(i)) Then
                                currentSection.day(i) = True
                                currentSection.dayInput2(i) = True
                            End If
                        Next

                        'time
                        Dim time As String = cells(4).InnerText.Trim
                        If Not time.Contains("AR") Then
                            currentSection.timeInput2.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If currentSection.dayInput2(i) Then
                                    ' The second-slot period comes from loadAddTime on that day's
                                    ' first-slot period, so it depends on what the ten-cell row
                                    ' loaded.
                                    currentSection.timePeriod2(i) = currentSection.timePeriod(i).loadAddTime(time)
                                End If
                            Next
                        End If
                    End If

                    'Building
                    Dim building As String = cells(5).InnerText.Trim
                    ' Building, room and teacher from a continuation row overwrite earlier values
                    ' for this section.
                    If Not building.Contains("AR") Then
                        currentSection.building = building
                    End If

                    'Room
                    Dim room As String = cells(6).InnerText.Trim
                    If Not room.Contains("AR") Then
                        currentSection.room = room
                    End If

                    'Teacher
                    currentSection.teacher = cells(7).InnerText.Trim
                Else
                    'day
                    Dim day As String = cells(2).InnerText
                    ' Any other cell count is also a continuation row, with every column shifted
                    ' one place left: day in cell 2 through teacher in cell 6.
                    If Not day.Contains("AR") Then
                        For i As Integer = 0 To 6
                            If day.Contains(daycode(i)) Then
                                currentSection.day(i) = True
                                currentSection.dayInput2(i) = True
                            End If
                        Next

                        'time
                        Dim time As String = cells(3).InnerText.Trim
                        If Not time.Contains("AR") Then
                            currentSection.timeInput2.loadSetTime(time)
                            For i As Integer = 0 To 6
                                If currentSection.dayInput2(i) Then
                                    currentSection.timePeriod2(i) = currentSection.timePeriod(i).loadAddTime(time)
                                End If
                            Next
                        End If
                    End If

                    'Building
                    Dim building As String = cells(4).InnerText.Trim
                    If Not building.Contains("AR") Then
                        currentSection.building = building
                    End If

                    'Room
                    Dim room As String = cells(5).InnerText.Trim
                    If Not room.Contains("AR") Then
                        currentSection.room = room
                    End If

                    'Teacher
                    currentSection.teacher = cells(6).InnerText.Trim

                End If

                ' A section is finished when the next row has ten cells. It is then imported if
                ' all sections were chosen or its number was selected, and a fresh Section
                ' replaces it. A next row with any other count adds to the current section
                ' instead.
                If Not NextRow(eleTr) Is Nothing Then
                    If NextRow(eleTr).GetElementsByTagName("td").Count = 10 Then
                        If ImportSetting.allSection Or ImportSetting.section.Contains(currentSection.section) Then
                            FormClassSchedule.importSection(currentSection)
                        End If

                        ' Course and exam fields are shared by every section, so they are copied
                        ' into each new Section.
                        currentSection = New Section()
                        currentSection.code = eleTable2.GetElementsByTagName("font")(3).InnerText.Trim
                        currentSection.name = eleTable2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                        currentSection.credit = eleTable2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim
                        currentSection.require = ImportSetting.require

                        currentSection.dayMidterm = dayIn(textMid)
                        currentSection.timeMidterm = timeIn(textMid)

                        currentSection.dayFinal = dayIn(textEnd)
                        currentSection.timeFinal = timeIn(textEnd)

                    End If
                Else
                    ' There is no next row, so the last section is imported on the same terms.
                    If ImportSetting.allSection Or ImportSetting.section.Contains(currentSection.section) Then
                        FormClassSchedule.importSection(currentSection)
                    End If

                    currentSection = New Section()
                    currentSection.code = eleTable2.GetElementsByTagName("font")(3).InnerText.Trim
                    currentSection.name = eleTable2.GetElementsByTagName("font")(4).InnerText.Trim.Replace("\"c, "/"c)
                    currentSection.credit = eleTable2.NextSibling.GetElementsByTagName("font")(0).InnerText.Trim
                    currentSection.require = ImportSetting.require

                    currentSection.dayMidterm = dayIn(textMid)
                    currentSection.timeMidterm = timeIn(textMid)

                    currentSection.dayFinal = dayIn(textEnd)
                    currentSection.timeFinal = timeIn(textEnd)
                End If
                eleTr = NextRow(eleTr)
            Loop
            ' After the loop, currentSection is a fresh Section that still carries the course code
            ' and name, so the message names the imported course.
            MessageBox.Show(String.Format("นำเข้าวิชา {0} {1} เรียบร้อย", currentSection.code, currentSection.name))
        Catch ex As Exception
            ' A failure part-way through reloads the page, but sections already passed to
            ' importSection stay imported.
            WebBrowser1.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Reads day, Thai month abbreviation and year from the first three space-separated tokens. It
    ''' returns the time-only value converted from 00:00 when the text contains TDF or cannot be
    ''' parsed.
    ''' </summary>
    Private Shared Function dayIn(ByVal dayAndTime As String) As Date
        Dim result As Date = "00:00"
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim tokens As String() = dayAndTime.Split(" "c)
                ' The empty entry at index 0 makes each index equal its month number. An unknown
                ' abbreviation gives -1, so the conversion fails and the Catch returns the
                ' default.
                Dim month As String() = {"", "ม.ค.", "ก.พ.", "มี.ค.", "เม.ย.", "พ.ค.", "มิ.ย.", "ก.ค.", "ส.ค.", "ก.ย.", "ต.ค.", "พ.ย.", "ธ.ค."}
                ' For example, tokens 5, ม.ค. and a year y build 5/1/y, which is converted to Date
                ' under the current culture's date order.
                result = String.Format("{0}/{1}/{2}", tokens(0).Trim, Array.IndexOf(month, tokens(1).Trim), tokens(2).Trim)
            End If
        Catch ex As Exception
            result = "00:00"
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Splits the fifth space-separated token on the hyphen, so 09:00-12:00 gives setTime with
    ''' 09:00 and 12:00. Text containing TDF, or any failure, yields a new RangeTime.
    ''' </summary>
    Private Shared Function timeIn(ByVal dayAndTime As String) As RangeTime
        Dim result As New RangeTime
        Try
            If Not dayAndTime.Contains("TDF") Then
                Dim timeRange As String = dayAndTime.Split(" "c)(4)
                Dim times As String() = timeRange.Split("-"c)
                result.setTime(times(0).Trim(), times(1).Trim())
            End If
        Catch ex As Exception
            result = New RangeTime()
        End Try
        Return result
    End Function

    Private Sub WebBrowser1_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' History decides whether Back and Forward are enabled. Image 0 tells
        ' SimpleButtonRefresh_Click that no load is running.
        If WebBrowser1.CanGoBack = True Then
            SimpleButtonBack.Enabled = True
        Else
            SimpleButtonBack.Enabled = False
        End If

        If WebBrowser1.CanGoForward = True Then
            SimpleButtonForward.Enabled = True
        Else
            SimpleButtonForward.Enabled = False
        End If
        SimpleButtonRefresh.ImageIndex = 0
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating
        ' Image 1 marks a load in progress, so the refresh button acts as stop.
        SimpleButtonRefresh.ImageIndex = 1
    End Sub

    Private Sub SimpleButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonBack.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub SimpleButtonForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonForward.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub SimpleButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRefresh.Click
        ' When no load is running, only the cs_right frame is reloaded. If that frame is
        ' unavailable, the whole browser refreshes instead.
        If SimpleButtonRefresh.ImageIndex = 0 Then
            Try
                WebBrowser1.Document.Window.Frames("cs_right").WindowFrameElement.InvokeMember("refresh")
            Catch ex As Exception
                WebBrowser1.Refresh()
            End Try
        Else
            ' During a load, clicking stops it and resets the image directly rather than leaving
            ' that to Navigated.
            WebBrowser1.Stop()
            SimpleButtonRefresh.ImageIndex = 0
        End If

    End Sub
End Class
