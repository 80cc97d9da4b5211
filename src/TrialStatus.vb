''' <summary>
''' The demo's state at one moment, as TrialManager works it out.
''' </summary>
Public Class TrialStatus
    Public Property IsExpired As Boolean
    ''' <summary>Whole days left, part days rounded up; 0 once the demo has ended.</summary>
    Public Property DaysLeft As Integer
    ''' <summary>The demo's end in local time.</summary>
    Public Property EndLocal As Date
    ''' <summary>Why the demo has ended; Nothing while it runs.</summary>
    Public Property Message As String
End Class
