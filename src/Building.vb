''' <summary>
''' Holds a building's short name, full name and optional code (empty when omitted), and ToString
''' returns the short name.
''' </summary>
Public Class Building
    Public Property ShortName As String
    Public Property FullName As String
    Public Property Code As String

    Public Sub New(sn As String, fn As String, Optional c As String = "")
        ShortName = sn
        FullName = fn
        Code = c
    End Sub

    Public Overrides Function ToString() As String
        Return ShortName
    End Function


End Class
