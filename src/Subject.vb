''' <summary>
''' A subject of the plan and its sections. Subjects sort by code. Serializable for the clipboard.
''' </summary>
<Serializable()> Public Class Subject
    Implements IComparable
    Public code As String = ""
    Public name As String = ""
    Public credit As Integer
    Public require As Boolean
    ' The unset Date (1/1/0001, the same as CDate("00:00")) means no exam.
    Public dayMidterm As Date
    Public timeMidterm As New RangeTime
    Public dayFinal As Date
    Public timeFinal As New RangeTime
    ' Section objects, kept in order of section number.
    Public section As New ArrayList

    Public Sub New()
    End Sub

    Public Sub New(ByVal code As String, ByVal name As String, ByVal credit As Integer, ByVal require As Boolean)
        Me.code = code
        Me.name = name
        Me.credit = credit
        Me.require = require
    End Sub

    ''' <summary>
    ''' Throws SectionAddException when a section with the same number is already there.
    ''' </summary>
    Public Sub add(ByVal sec As Section)
        If hasSection(sec.section) Then Throw New SectionAddException
        Dim i As Integer = 0
        While i < section.Count AndAlso CType(section(i), Section).section < sec.section
            i += 1
        End While
        section.Insert(i, sec)
    End Sub

    ''' <summary>
    ''' Adds like add, then gives the section this subject's code, name, credit, plan and exams.
    ''' </summary>
    Public Sub addChangeCode(ByVal sec As Section)
        add(sec)
        sec.code = code
        sec.name = name
        sec.credit = credit
        sec.require = require
        sec.dayMidterm = dayMidterm
        sec.timeMidterm = timeMidterm
        sec.dayFinal = dayFinal
        sec.timeFinal = timeFinal
    End Sub

    Public Sub removeSection(ByVal number As Integer)
        section.Remove(getSection(number))
    End Sub

    ''' <summary>
    ''' Returns Nothing when there is no section with that number.
    ''' </summary>
    Public Function getSection(ByVal number As Integer) As Section
        For Each sec As Section In section
            If sec.section = number Then Return sec
        Next
        Return Nothing
    End Function

    Public Function hasSection(ByVal number As Integer) As Boolean
        Return getSection(number) IsNot Nothing
    End Function

    ''' <summary>
    ''' Position in section of the section whose number reads as the given text, or -1.
    ''' </summary>
    Public Function indexOf(ByVal number As String) As Integer
        For i As Integer = 0 To section.Count - 1
            If String.Equals(CType(section(i), Section).section.ToString, number.Trim) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Tree text: the code, a space and the name. A "\" would split the node's FullPath, so it
    ''' shows as "/".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return code & " " & (name & "").Replace("\"c, "/"c)
    End Function

    Public Function GetToolTip() As String
        Return String.Join(vbNewLine, {ToString(), creditText(), "สอบกลางภาค " & examText(dayMidterm, timeMidterm),
                                       "สอบปลายภาค " & examText(dayFinal, timeFinal)})
    End Function

    ''' <summary>
    ''' The subject line and its two exam lines, each ending with a line break.
    ''' </summary>
    Public Function toStringPrint() As String
        Return ToString() & "  " & creditText() & vbNewLine &
               "     สอบกลางภาค " & examText(dayMidterm, timeMidterm) & vbNewLine &
               "     สอบปลายภาค " & examText(dayFinal, timeFinal) & vbNewLine
    End Function

    ''' <summary>
    ''' A deep copy, so an undo snapshot does not follow later edits. Sections are copied through
    ''' their save line, which carries every field.
    ''' </summary>
    Public Function clone() As Subject
        Dim copy As New Subject(code, name, credit, require)
        copy.dayMidterm = dayMidterm
        copy.timeMidterm = CType(timeMidterm.Clone(), RangeTime)
        copy.dayFinal = dayFinal
        copy.timeFinal = CType(timeFinal.Clone(), RangeTime)
        For Each sec As Section In section
            Dim secCopy As New Section
            secCopy.load(sec.toStringSave())
            copy.section.Add(secCopy)
        Next
        Return copy
    End Function

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Return String.CompareOrdinal(code, CType(obj, Subject).code)
    End Function

    Private Function creditText() As String
        Return String.Format("{0} หน่วยกิต {1}", credit, If(require, "วิชาบังคับ", "วิชาเลือก"))
    End Function

    ''' <summary>
    ''' The exam date in the current culture (Buddhist year under th-TH) and time, or "ไม่มี".
    ''' </summary>
    Private Shared Function examText(ByVal examDay As Date, ByVal examTime As RangeTime) As String
        If examDay = Date.MinValue Then Return "ไม่มี"
        Return String.Format("{0:d} {1}", examDay, examTime).Trim
    End Function
End Class
