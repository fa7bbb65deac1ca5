Partial Class FormClassSchedule
    Inherits System.Windows.Forms.Form

End Class
