' Finds time clashes between class sections by pooling the sections of every Semester entry and
' testing each pair with isOverlapClass. Clashing pairs are returned as two-element Section
' arrays.
Imports System.Windows.Forms
Imports System.ComponentModel


Imports DevExpress.XtraScheduler
Imports DevExpress.XtraTab



Partial Public Class FormClassSchedule
    Inherits System.Windows.Forms.Form

#Region "Section"

    Private Shared Function isOverlapClass(ByVal secA As Section, ByVal secB As Section) As Boolean
        ' Sections with the same code are never reported as overlapping, even when their times
        ' coincide.
        If secA.code.CompareTo(secB.code) = 0 Then Return False

        For i As Integer = 0 To 6
            If secA.day(i) AndAlso secB.day(i) Then
                ' Each day carries two periods per section, so all four cross combinations are
                ' compared.
                If secA.timePeriod(i).isOverlap(secB.timePeriod(i)) OrElse secA.timePeriod(i).isOverlap(secB.timePeriod2(i)) _
                    OrElse secA.timePeriod2(i).isOverlap(secB.timePeriod(i)) OrElse secA.timePeriod2(i).isOverlap(secB.timePeriod2(i)) Then

                    Return True

                End If
            End If
        Next

        Return False
    End Function
    Private Function sectionOverlap() As Object()

        Dim sectionCollection As New ArrayList
        Dim OverlapCollection As New ArrayList

        For Each t In Semester
            sectionCollection.AddRange(t.section)
        Next

        For i As Integer = 0 To sectionCollection.Count - 1
            ' Starting j at i + 1 tests each unordered pair once, so 4 sections give 6 checks.
            For j As Integer = i + 1 To sectionCollection.Count - 1
                If isOverlapClass(sectionCollection(i), sectionCollection(j)) Then

                    Dim pair() As Section = {sectionCollection(i), sectionCollection(j)}
                    OverlapCollection.Add(pair)
                End If
            Next
        Next

        Return OverlapCollection.ToArray
    End Function

#End Region

End Class
