''' <summary>
''' Holds one scheduled job's settings as plain properties with no logic: names, a job id, a
''' DayTimeFormat, week and month day numbers, a resend time and two flags.
''' </summary>
Public Class WindowsTaskScheduler
    Public Property TaskName As String
    Public Property JobId As Integer
    Public Property JobName As String
    Public Property RunJob As Integer
    Public Property TimeFormat As DayTimeFormat
    Public Property WeekDay As Integer
    Public Property MonthDay As Integer
    Public Property EmailResendTime As String
    Public Property blnCreateSchedule As Boolean
    Public Property OpenMode As Boolean
End Class
