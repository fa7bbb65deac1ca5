''' <summary>
''' Subject.add throws this when the subject already holds a section with the same number.
''' </summary>
Public Class SectionAddException
    Inherits Exception

End Class
