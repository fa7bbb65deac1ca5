' Stands in for the Access database Building.accdb (its Building table): the buildings live in the
' plain tab-separated file Building.txt beside the program, a header line and then one building a
' line (short name, full name, code).

''' <summary>
''' The data set the forms bind to: one table "Building" with ID, "Short Name", "Full Name" and Code.
''' </summary>
Public Class BuildingDataSet
    Inherits DataSet

    Public ReadOnly Property Building As DataTable

    Public Sub New()
        DataSetName = "BuildingDataSet"
        Building = Tables.Add("Building")
        Building.Columns.Add("ID", GetType(Integer))
        Building.Columns.Add("Short Name", GetType(String))
        Building.Columns.Add("Full Name", GetType(String))
        Building.Columns.Add("Code", GetType(String))
    End Sub
End Class

Namespace BuildingDataSetTableAdapters

    ''' <summary>
    ''' Reads and writes Building.txt. A building's ID is its line number after the header (1 for the
    ''' first), which is the list position plus one that the callers pass to Delete; every change is
    ''' written back to the file at once.
    ''' </summary>
    Public Class BuildingTableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean = True

        Private Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(BuildingTableAdapter).Assembly.Location), "Building.txt")
            End Get
        End Property

        ''' <summary>
        ''' Short name, full name and code of one line, trimmed; missing fields are empty.
        ''' </summary>
        Private Shared Function Fields(ByVal line As String) As String()
            Return (line & vbTab & vbTab).Split(vbTab(0)).Take(3).Select(Function(f) f.Trim).ToArray
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Dim lines() As String = IO.File.ReadAllLines(FilePath)
            For id As Integer = 1 To lines.Length - 1
                Dim f() As String = Fields(lines(id))
                dataTable.Rows.Add(id, f(0), f(1), f(2))
            Next
            Return lines.Length - 1
        End Function

        Public Function Insert(ByVal shortName As String, ByVal fullName As String, ByVal code As String) As Integer
            Dim lines As New List(Of String)(IO.File.ReadAllLines(FilePath))
            lines.Add(String.Join(vbTab, shortName, fullName, code))
            IO.File.WriteAllLines(FilePath, lines)
            Return 1
        End Function

        ''' <summary>
        ''' Deletes the building at line id only while that line still holds the given names and code;
        ''' returns the number of buildings deleted.
        ''' </summary>
        Public Function Delete(ByVal id As Integer, ByVal shortName As String, ByVal fullName As String, ByVal code As String) As Integer
            Dim lines As New List(Of String)(IO.File.ReadAllLines(FilePath))
            If id < 1 OrElse id >= lines.Count OrElse Not Fields(lines(id)).SequenceEqual({shortName, fullName, code}) Then Return 0
            lines.RemoveAt(id)
            IO.File.WriteAllLines(FilePath, lines)
            Return 1
        End Function
    End Class
End Namespace
