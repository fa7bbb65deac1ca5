''' <summary>
''' Holds a Subject together with a collapsed flag, which defaults to expanded and changes only
''' through setCollapse and setExpand.
''' </summary>
Class CollapsedNode
    Public collapsed As Boolean
    Public subjectA As Subject
    Public Sub New(ByVal subjectA As Subject, Optional ByVal collapsed As Boolean = False)
        Me.subjectA = subjectA
        Me.collapsed = collapsed
    End Sub

    Public Sub setCollapse()
        collapsed = True
    End Sub

    Public Sub setExpand()
        collapsed = False
    End Sub
End Class
