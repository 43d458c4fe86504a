Partial Public Class ScheduleViewItem

End Class
