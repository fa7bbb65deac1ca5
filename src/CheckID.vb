''' <summary>
''' Help > รหัสนิสิต: the student ID window the main window shows and closes.
''' </summary>
Public Class CheckID

End Class
