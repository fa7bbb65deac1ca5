''' <summary>
''' ยังแก้ปัญหาได้ไม่หมด แต่โดยรวมแล้วยังดีกว่าปกติ
''' </summary>
Public Class TreeViewDoubleClickHack

    Private WithEvents m_tv As TreeView
    Private m_FirstMouseDownTime As Long
    Private blnDoubleClick As Boolean

    Public Sub New(ByVal tv As TreeView)
        m_tv = tv
    End Sub

    Private Sub tv_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles m_tv.BeforeExpand
        ' Cancels only expansions the user starts, and only when the last mouse press was a second
        ' click within the double-click time while isEdit is False; expansions with any other
        ' Action always go through.
        If blnDoubleClick AndAlso e.Action = TreeViewAction.Expand AndAlso isEdit = False Then
            e.Cancel = True
        Else
            ' Resetting the stored press time means the next press cannot count as a second click,
            ' so one press after an allowed expand can never be treated as a double click.
            m_FirstMouseDownTime = 0
        End If
    End Sub

    Private Sub tv_BeforeCollapse(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles m_tv.BeforeCollapse
        If blnDoubleClick AndAlso e.Action = TreeViewAction.Collapse AndAlso isEdit = False Then
            e.Cancel = True
        Else
            m_FirstMouseDownTime = 0
        End If
    End Sub

    Public isEdit As Boolean
    Private Sub tv_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles m_tv.MouseDown
        isEdit = False
        ' With a DoubleClickTime of 500 ms the limit is 5,000,000 ticks, so a press 3,000,000
        ' ticks after the previous one sets the flag.
        If Now.Ticks - m_FirstMouseDownTime <= SystemInformation.DoubleClickTime * TimeSpan.TicksPerMillisecond Then
            blnDoubleClick = True
        Else
            blnDoubleClick = False
        End If
        m_FirstMouseDownTime = Now.Ticks
    End Sub

End Class
