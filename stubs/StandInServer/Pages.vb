' Stand-in pages of www.reg.meltaria.ac.th (course schedule, room list, logon, add-course and
' change-section forms, logout), wikimapia.org, bit.ly and updates.example. Every answer is computed
' from the request and the data file (data.xml), which is read again for each request.
Imports System.Globalization
Imports System.Text
Imports System.Xml.Linq

Module Pages
    Private Const CS As String = "/cu/cs/QueryCourseScheduleNew/"
    Private Const SV As String = "/servlet/com.dtm.meltaria."
    Private Const AC As String = "/cu/reg/register/addcourse/"
    Private Const MC As String = "/cu/reg/register/maintaincourse/"
    Private ReadOnly ThaiMonths As String() = {"", "ม.ค.", "ก.พ.", "มี.ค.", "เม.ย.", "พ.ค.", "มิ.ย.", "ก.ค.", "ส.ค.", "ก.ย.", "ต.ค.", "พ.ย.", "ธ.ค."}
    Private ReadOnly ThaiDays As String() = {"อา.", "จ.", "อ.", "พ.", "พฤ.", "ศ.", "ส."}
    Private ReadOnly Programs As String() = {"", "S", "T", "I"}
    Private ReadOnly ProgramNames As String() = {"-- เลือกระบบการศึกษา --", "ทวิภาค", "ไตรภาค", "นานาชาติ"}
    ''' <summary>Frame pages: path -> frameset attribute, then frame name and source pairs.</summary>
    Private ReadOnly Framesets As New Dictionary(Of String, String()) From {
        {CS & "index.html", {"cols=""330,*""", "cs_search", CS & "search.html", "cs_right", CS & "result.html"}},
        {SV & "reg.servlet.StudentMainServlet", {"cols=""200,*""", "left", SV & "reg.servlet.StudentMenuServlet", "right", SV & "reg.servlet.StudentInfoServlet"}},
        {SV & "reg.servlet.RegisterPaymentInfoServlet", {"rows=""*""", "courseinfo", AC & "CourseInfoFrame.jsp"}},
        {AC & "CourseInfoFrame.jsp", {"rows=""*""", "course", AC & "CourseFrame.jsp"}},
        {AC & "CourseFrame.jsp", {"rows=""*""", "course", AC & "CourseListFrame.jsp"}},
        {AC & "CourseListFrame.jsp", {"rows=""*""", "courseinfo", AC & "AddCourseForm.jsp"}},
        {MC & "RegisterAdviserStudent.html", {"rows=""*""", "courseinfo", MC & "CourseInfoFrame.jsp"}},
        {MC & "CourseInfoFrame.jsp", {"rows=""*""", "courseinfo", MC & "MaintainCourseForm.jsp"}}}
    Private ReadOnly Sessions As New Dictionary(Of String, Dictionary(Of String, String))
    ''' <summary>The last course search, for detail requests that bring no session of their own.</summary>
    Private lastSearch As Dictionary(Of String, String)

    Public Function Answer(req As Request) As Response
        Dim data As XElement = XDocument.Load(DataFile).Root
        Select Case req.Host
            Case "www.reg.meltaria.ac.th"
                Return Reg(req, data)
            Case "wikimapia.org"
                Dim rows As New StringBuilder
                For Each b As XElement In data.Elements("building")
                    rows.Append(Row(A(b, "short"), A(b, "name"), A(b, "lat"), A(b, "lon")))
                Next
                Return Page("Wikimapia - แผนที่มหาวิทยาลัยเมลทาเรีย", "<h3>แผนที่มหาวิทยาลัยเมลทาเรีย</h3><table border=""1"">" & Row("อาคาร", "ชื่อ", "ละติจูด", "ลองจิจูด") & rows.ToString() & "</table>")
            Case "bit.ly"
                ' Only the root path gets a page in this stub, and every other path falls through
                ' to NotFound, whereas bit.ly answers a short link with a redirect to its target.
                If req.Path = "/" Then Return Page("Bitly", "<h3>bit.ly</h3><p>ย่อลิงก์</p>")
            Case "updates.example"
                Dim v As XElement = data.Element("version")
                Dim title As String = A(v, "name") & " v" & A(v, "number")
                If req.Path = "/check" Then Return Redirect(req, "/plugins/like.php")
                If req.Path = "/plugins/like.php" Then
                    Return Page("Updates", "<ul id=""bundle_links""><li><h3><a href=""" & H(A(v, "link")) & """>" & H(title) & "</a></h3><p>" & H(A(v, "notes")) & "</p></li></ul>")
                End If
                If req.Path = New Uri(A(v, "link")).AbsolutePath Then Return Page(title, "<h3>" & H(title) & "</h3><p>" & H(A(v, "notes")) & "</p>")
            Case Else
                Return New Response With {.Status = "502 Bad Gateway", .Body = "StandInServer does not serve " & H(req.Host)}
        End Select
        Return NotFound()
    End Function

    Private Function Reg(req As Request, data As XElement) As Response
        If Framesets.ContainsKey(req.Path) AndAlso Not req.Path.StartsWith(CS) AndAlso StudentOf(req, data) Is Nothing Then Return LogonNeeded()
        If Framesets.ContainsKey(req.Path) Then
            Dim f As String() = Framesets(req.Path)
            Dim sb As New StringBuilder("<html><head><meta charset=""utf-8""><title>Meltaria Registration</title></head><frameset " & f(0) & ">")
            For i As Integer = 1 To f.Length - 1 Step 2
                sb.AppendFormat("<frame name=""{0}"" src=""{1}"">", f(i), f(i + 1))
            Next
            Return New Response With {.Body = sb.Append("</frameset></html>").ToString()}
        End If
        Dim term As XElement = data.Element("term")
        Select Case req.Path
            Case "/"
                Return Page("สำนักงานการทะเบียน มหาวิทยาลัยเมลทาเรีย", "<h3>สำนักงานการทะเบียน</h3><a href=""" & CS & "index.html"">ตารางสอน</a> <a href=""/cu/reg/logon/logonPage.html"">ลงทะเบียนเรียน</a>")
            Case CS & "search.html"
                Dim sb As New StringBuilder("<form name=""searchForm"" method=""post"" target=""cs_right"" action=""" & SV & "cs.servlet.QueryCourseScheduleNew.CourseScheduleNewServlet""><table>")
                sb.Append("<tr><td>ระบบการศึกษา</td><td><select id=""studyProgram"" name=""studyProgram"">")
                For i As Integer = 0 To 3
                    sb.AppendFormat("<option value=""{0}"">{1}</option>", Programs(i), ProgramNames(i))
                Next
                sb.Append("</select></td></tr><tr><td>ภาคการศึกษา</td><td><select id=""semester"" name=""semester""><option value=""1"">1</option><option value=""2"">2</option><option value=""3"">3 (ฤดูร้อน)</option></select></td></tr>")
                sb.AppendFormat("<tr><td>ปีการศึกษา</td><td><input type=""text"" id=""acadyearEfd"" name=""acadyearEfd"" value=""{0}""></td></tr>", A(term, "year"))
                sb.Append("<tr><td>รหัสวิชา</td><td><input type=""text"" id=""courseno"" name=""courseno""></td></tr></table><input type=""submit"" name=""submit"" value=""ค้นหา""></form>")
                Return Page("ค้นหาตารางสอน", sb.ToString())
            Case CS & "result.html"
                Return Page("ตารางสอน", "<p>เลือกระบบการศึกษา ภาคการศึกษา ปีการศึกษา แล้วกดค้นหา</p>")
            Case SV & "cs.servlet.QueryCourseScheduleNew.CourseScheduleNewServlet"
                Dim resp As New Response
                Dim search As New Dictionary(Of String, String) From {{"year", P(req, "acadyearEfd")}, {"semester", P(req, "semester")}, {"program", P(req, "studyProgram")}}
                Dim s As Dictionary(Of String, String) = SessionOf(req, resp)
                For Each kv In search
                    s(kv.Key) = kv.Value
                Next
                lastSearch = search
                Dim t As XElement = FindTerm(data, search)
                Dim sb As New StringBuilder(String.Format("<h3>ตารางสอน ปีการศึกษา {0} ภาค {1} ({2})</h3><table>", H(search("year")), H(search("semester")), H(search("program"))))
                Dim found As Integer = 0
                If t IsNot Nothing Then
                    For Each c As XElement In t.Elements("course").Where(Function(x) A(x, "code").StartsWith(P(req, "courseno").Trim()))
                        sb.AppendFormat("<tr><td><a href=""{0}cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet?courseNo={1}&amp;studyProgram={2}"">{1}</a></td><td>{3}</td></tr>", SV, A(c, "code"), H(search("program")), H(A(c, "name")))
                        found += 1
                    Next
                End If
                resp.Body = Page("ผลการค้นหา", sb.Append("</table><p>พบ " & found & " รายวิชา</p>").ToString()).Body
                Return resp
            Case SV & "cs.servlet.QueryCourseScheduleNew.CourseScheduleDtlNewServlet"
                Return CourseDetail(req, data)
            Case SV & "cs.servlet.QueryBuilding.QueryRoomListServlet"
                Dim b As XElement = data.Elements("building").FirstOrDefault(Function(x) A(x, "code") = P(req, "buildingno"))
                If b Is Nothing Then Return Page("รายชื่อห้อง", "<p>ไม่พบอาคารรหัส " & H(P(req, "buildingno")) & "</p>")
                Dim sb As New StringBuilder("<h3>" & H(A(b, "short") & " " & A(b, "name")) & "</h3><table border=""1"">" & Row("ห้อง", "ชั้น", "จำนวนที่นั่ง", "ประเภท"))
                For Each r As XElement In b.Elements("room")
                    sb.Append(Row(A(r, "number"), A(r, "floor"), A(r, "seats"), A(r, "type")))
                Next
                Return Page("รายชื่อห้อง", sb.Append("</table>").ToString())
            Case "/cu/reg/logon/logonPage.html"
                Return Page("เข้าสู่ระบบ", "<form name=""logonForm"" method=""post"" action=""" & SV & "reg.servlet.LogonServlet""><table><tr><td>รหัสนิสิต</td><td><input type=""text"" name=""userid"" maxlength=""10""></td></tr><tr><td>รหัสผ่าน</td><td><input type=""password"" name=""password""></td></tr></table><input type=""submit"" name=""submitLogon"" value=""เข้าสู่ระบบ""></form>")
            Case SV & "reg.servlet.LogonServlet"
                Dim st As XElement = data.Elements("student").FirstOrDefault(Function(x) A(x, "id") = P(req, "userid") AndAlso A(x, "password") = P(req, "password"))
                If st Is Nothing Then Return Redirect(req, SV & "reg.servlet.LogonFailServlet")
                Dim resp As Response = Redirect(req, SV & "reg.servlet.StudentMainServlet")
                SessionOf(req, resp)("student") = A(st, "id")
                Return resp
            Case SV & "reg.servlet.LogonFailServlet"
                Return Page("เข้าสู่ระบบไม่สำเร็จ", "<p>รหัสนิสิตหรือรหัสผ่านไม่ถูกต้อง</p><a href=""/cu/reg/logon/logonPage.html"">เข้าสู่ระบบอีกครั้ง</a>")
            Case "/cu/reg/welcome/logout/LogOutFrame.jsp"
                SyncLock Sessions
                    If req.SessionId IsNot Nothing AndAlso Sessions.ContainsKey(req.SessionId) Then Sessions(req.SessionId).Remove("student")
                End SyncLock
                Return Page("ออกจากระบบ", "<p>ออกจากระบบเรียบร้อยแล้ว</p>")
        End Select
        If Not req.Path.StartsWith("/cu/reg/") AndAlso Not req.Path.StartsWith(SV & "reg.") Then Return NotFound()
        Dim student As XElement = StudentOf(req, data)
        If student Is Nothing Then Return LogonNeeded()
        Dim who As String = "<table><tr><td>" & H(A(student, "id")) & "</td><td>" & H(A(student, "name")) & "</td></tr></table>"
        Dim enrolled As XElement() = student.Elements("enrolled").ToArray()
        Select Case req.Path
            Case SV & "reg.servlet.StudentMenuServlet"
                Return Page("เมนู", "<a href=""" & SV & "reg.servlet.StudentInfoServlet"" target=""right"">ข้อมูลนิสิต</a><br><a href=""" & SV & "reg.servlet.RegisterPaymentInfoServlet"" target=""right"">ลงทะเบียนเรียน</a><br><a href=""" & MC & "RegisterAdviserStudent.html"" target=""right"">เพิ่ม/ลด/เปลี่ยนตอนเรียน</a><br><a href=""/cu/reg/welcome/logout/LogOutFrame.jsp"" target=""_top"">ออกจากระบบ</a>")
            Case SV & "reg.servlet.StudentInfoServlet"
                Dim sb As New StringBuilder(who & "<table border=""1"">" & Row("รหัสวิชา", "ชื่อวิชา", "ตอนเรียน"))
                For Each en As XElement In enrolled
                    sb.Append(Row(A(en, "code"), A(CourseOf(term, A(en, "code")), "name"), A(en, "section")))
                Next
                Return Page("ข้อมูลนิสิต", sb.Append("</table>").ToString())
            Case AC & "AddCourseForm.jsp"
                Dim sb As New StringBuilder(who & "<form name=""addCourseForm"" method=""post"" action=""" & SV & "reg.servlet.RegisterAddCourseServlet""><table>" & Row("ลำดับ", "รหัสวิชา", "ตอนเรียน", "", ""))
                For i As Integer = 0 To 12
                    sb.AppendFormat("<tr><td>{0}</td><td><input type=""text"" name=""code{1}"" maxlength=""7""></td><td><input type=""text"" name=""from{1}"" size=""3""></td><td>{2}</td><td><input type=""text"" name=""to{1}"" size=""3""></td></tr>", i + 1, i, ChangeSelect("change" & i))
                Next
                Return Page("ลงทะเบียนเรียน", sb.Append("</table><input type=""submit"" name=""submitadd"" value=""ยืนยัน""><input type=""reset"" id=""canceladd"" name=""canceladd"" value=""ยกเลิก""></form>").ToString())
            Case MC & "MaintainCourseForm.jsp"
                Dim sb As New StringBuilder("<form name=""maintainCourseForm"" method=""post"" action=""" & SV & "reg.servlet.RegisterChangeSectionServlet"">" & who)
                sb.AppendFormat("<table><tr><td>ภาคการศึกษา {0}/{1}</td></tr></table><table><tr><td>รายวิชาที่ลงทะเบียนแล้ว</td></tr></table><table border=""1""><tr><th>ลำดับ</th><th>รหัสวิชา</th><th>ชื่อวิชา</th><th>ตอนเรียน</th><th>เปลี่ยนเป็นตอน</th></tr>", A(term, "year"), A(term, "semester"))
                For k As Integer = 0 To enrolled.Length - 1
                    sb.AppendFormat("<tr><td>{0}</td><td>{1}</td><td>{2}</td><td>{3}</td><td><input type=""text"" name=""changeSectionFrom{4}"" size=""3"">{5}<input type=""text"" name=""changeSectionTo{4}"" size=""3""></td></tr>", k + 1, A(enrolled(k), "code"), H(A(CourseOf(term, A(enrolled(k), "code")), "name")), A(enrolled(k), "section"), k, ChangeSelect("changeSection" & k))
                Next
                sb.Append("</table><table><tr><th>ลำดับ</th><th>รหัสวิชาใหม่</th><th>ตอนเรียน</th></tr>")
                For i As Integer = 0 To 4
                    sb.AppendFormat("<tr><td>{0}</td><td><input type=""text"" name=""new{1}"" maxlength=""7""></td><td><input type=""text"" name=""nchangeSectionFrom{1}"" size=""3"">{2}<input type=""text"" name=""nchangeSectionTo{1}"" size=""3""></td></tr>", i + 1, i, ChangeSelect("nchangeSection" & i))
                Next
                Return Page("เพิ่ม/ลด/เปลี่ยนตอนเรียน", sb.Append("</table><input type=""submit"" name=""submitchange"" value=""ยืนยัน""><input type=""reset"" id=""clearplan"" name=""clearplan"" value=""ล้างแผน""></form>").ToString())
            Case SV & "reg.servlet.RegisterAddCourseServlet", SV & "reg.servlet.RegisterChangeSectionServlet"
                Dim sb As New StringBuilder(who & "<table border=""1"">" & Row("รหัสวิชา", "ตอนเรียน", "ผล"))
                For i As Integer = 0 To 12
                    sb.Append(Requested(term, P(req, "code" & i), P(req, "from" & i), P(req, "change" & i), P(req, "to" & i)))
                    If i < enrolled.Length Then sb.Append(Requested(term, If(P(req, "changeSectionFrom" & i) = "", "", A(enrolled(i), "code")), P(req, "changeSectionFrom" & i), P(req, "changeSection" & i), P(req, "changeSectionTo" & i)))
                    sb.Append(Requested(term, P(req, "new" & i), P(req, "nchangeSectionFrom" & i), P(req, "nchangeSection" & i), P(req, "nchangeSectionTo" & i)))
                Next
                Return Page("ผลการลงทะเบียน", sb.Append("</table>").ToString())
        End Select
        Return NotFound()
    End Function

    ''' <summary>The course detail page read by TableWeb, MeltariaClass, DialogImportFromCode and DialogLookAt.</summary>
    Private Function CourseDetail(req As Request, data As XElement) As Response
        Dim search As Dictionary(Of String, String) = Nothing
        SyncLock Sessions
            If req.SessionId IsNot Nothing AndAlso Sessions.ContainsKey(req.SessionId) AndAlso Sessions(req.SessionId).ContainsKey("year") Then search = New Dictionary(Of String, String)(Sessions(req.SessionId))
        End SyncLock
        If search Is Nothing Then search = If(lastSearch, New Dictionary(Of String, String) From {{"year", A(data.Element("term"), "year")}, {"semester", A(data.Element("term"), "semester")}})
        search("program") = P(req, "studyProgram")
        Dim c As XElement = CourseOf(FindTerm(data, search), P(req, "courseNo"))
        If c Is Nothing Then Return Page("ตารางสอน", "<p>ไม่พบรายวิชา " & H(P(req, "courseNo")) & "</p>")
        Dim sb As New StringBuilder("<table id=""Table2""><tr><td><font>ตารางสอน (" & H(search("program")) & ")</font></td></tr>")
        sb.AppendFormat("<tr><td><font>ภาคการศึกษา</font></td><td><font>{0}/{1}</font></td></tr>", H(search("year")), H(search("semester")))
        sb.AppendFormat("<tr><td><font>{0}</font></td><td><font>{1}</font></td></tr></table>", H(A(c, "code")), H(A(c, "name")))
        sb.AppendFormat("<table><tr><td><font>{0}</font></td><td><font>หน่วยกิต</font></td></tr></table>", H(A(c, "credit")))
        sb.AppendFormat("<table id=""Table4""><tr><td><font>สอบกลางภาค</font></td><td><font>{0}</font></td></tr><tr><td><font>สอบปลายภาค</font></td><td><font>{1}</font></td></tr></table>", ExamText(A(c, "midterm")), ExamText(A(c, "final")))
        sb.Append("<table id=""Table3"" border=""1""><tr><td colspan=""10""><font>ตอนเรียน</font></td></tr>")
        sb.Append(Row("", "ตอนเรียน", "วิธีสอน", "วัน", "เวลา", "อาคาร", "ห้อง", "ผู้สอน", "หมายเหตุ", "ลงทะเบียน/รับ"))
        For Each s As XElement In c.Elements("section")
            Dim first As Boolean = True
            For Each m As XElement In s.Elements("meeting")
                Dim cells As New List(Of String) From {"", If(first, A(s, "number"), ""), A(m, "method"), AR(m, "days"), AR(m, "time"), AR(m, "building"), AR(m, "room"), A(m, "teacher"), A(m, "note")}
                If first Then cells.Add(A(s, "enrolled") & "/" & A(s, "seats"))
                sb.Append(Row(cells.ToArray()))
                first = False
            Next
        Next
        Return Page("ตารางสอน " & A(c, "code"), sb.Append("</table>").ToString())
    End Function

    ''' <summary>"2026-10-05 13:00-16:00" becomes "5 ต.ค. 2569 จ. 13:00-16:00"; an empty value or TDF gives TDF.</summary>
    Private Function ExamText(value As String) As String
        If value = "" OrElse value = "TDF" Then Return "TDF"
        Dim parts As String() = value.Split(" "c)
        Dim d As Date = Date.ParseExact(parts(0), "yyyy-MM-dd", CultureInfo.InvariantCulture)
        Return String.Format("{0} {1} {2} {3} {4}", d.Day, ThaiMonths(d.Month), d.Year + 543, ThaiDays(d.DayOfWeek), parts(1))
    End Function

    ''' <summary>One result row of a submitted registration form: the sections asked for and whether the term offers them.</summary>
    Private Function Requested(term As XElement, code As String, from As String, change As String, [to] As String) As String
        If code.Trim() = "" Then Return ""
        Dim c As XElement = CourseOf(term, code)
        If c Is Nothing Then Return Row(code, from, "ไม่พบรายวิชา")
        Dim f, t As Integer
        Integer.TryParse(from, f)
        Integer.TryParse([to], t)
        Dim offered As IEnumerable(Of Integer) = c.Elements("section").Select(Function(x) CInt(A(x, "number")))
        ' "." asks for one section, "," for two, "-" for any section in the range.
        Dim asked As Integer() = If(change = "-", offered.Where(Function(n) n >= f AndAlso n <= t).ToArray(), If(change = ",", {f, t}, {f}))
        Dim ok As Boolean = asked.Length > 0 AndAlso Not asked.Except(offered).Any()
        Return Row(code, If(change = "-", f & "-" & t, String.Join(",", asked)), If(ok, "รับคำขอแล้ว", "ไม่พบตอนเรียน"))
    End Function

    Private Function ChangeSelect(name As String) As String
        Return "<select name=""" & name & """><option value=""."">.</option><option value="","">,</option><option value=""-"">-</option></select>"
    End Function

    Private Function FindTerm(data As XElement, search As Dictionary(Of String, String)) As XElement
        Return data.Elements("term").FirstOrDefault(Function(t) A(t, "year") = search("year").Trim() AndAlso A(t, "semester") = search("semester") AndAlso A(t, "program") = search("program"))
    End Function

    Private Function CourseOf(term As XElement, code As String) As XElement
        If term Is Nothing Then Return Nothing
        Return term.Elements("course").FirstOrDefault(Function(c) A(c, "code") = code.Trim())
    End Function

    ''' <summary>The session of the request's JSESSIONID cookie, made (and set on resp) when missing.</summary>
    Private Function SessionOf(req As Request, resp As Response) As Dictionary(Of String, String)
        SyncLock Sessions
            If req.SessionId Is Nothing OrElse Not Sessions.ContainsKey(req.SessionId) Then
                req.SessionId = Guid.NewGuid().ToString("N")
                Sessions(req.SessionId) = New Dictionary(Of String, String)
                resp.Headers.Add("Set-Cookie: JSESSIONID=" & req.SessionId & "; Path=/")
            End If
            Return Sessions(req.SessionId)
        End SyncLock
    End Function

    Private Function StudentOf(req As Request, data As XElement) As XElement
        Dim id As String = Nothing
        SyncLock Sessions
            If req.SessionId Is Nothing OrElse Not Sessions.ContainsKey(req.SessionId) OrElse Not Sessions(req.SessionId).TryGetValue("student", id) Then Return Nothing
        End SyncLock
        Return data.Elements("student").FirstOrDefault(Function(x) A(x, "id") = id)
    End Function

    Private Function LogonNeeded() As Response
        Return Page("กรุณาเข้าสู่ระบบ", "<p>กรุณาเข้าสู่ระบบ</p><a href=""/cu/reg/logon/logonPage.html"" target=""_top"">เข้าสู่ระบบ</a>")
    End Function

    Private Function Redirect(req As Request, path As String) As Response
        Dim r As New Response With {.Status = "302 Found"}
        r.Headers.Add("Location: " & req.Scheme & "://" & req.Host & path)
        Return r
    End Function

    Private Function NotFound() As Response
        Return New Response With {.Status = "404 Not Found", .Body = Page("404", "<p>ไม่พบหน้านี้</p>").Body}
    End Function

    Private Function Page(title As String, body As String) As Response
        Return New Response With {.Body = "<html><head><meta charset=""utf-8""><title>" & H(title) & "</title></head><body>" & body & "</body></html>"}
    End Function

    ''' <summary>A table row of font-wrapped cells, with no white space between elements.</summary>
    Private Function Row(ParamArray cells As String()) As String
        Return "<tr>" & String.Concat(cells.Select(Function(c) "<td><font>" & H(c) & "</font></td>")) & "</tr>"
    End Function

    Private Function A(e As XElement, name As String) As String
        If e Is Nothing OrElse e.Attribute(name) Is Nothing Then Return ""
        Return e.Attribute(name).Value
    End Function

    Private Function AR(e As XElement, name As String) As String
        Return If(A(e, name) = "", "AR", A(e, name))
    End Function

    Private Function P(req As Request, name As String) As String
        Dim v As String = Nothing
        Return If(req.Params.TryGetValue(name, v), v, "")
    End Function

    Private Function H(text As String) As String
        Return text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function
End Module
