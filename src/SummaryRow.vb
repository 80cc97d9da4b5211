''' <summary>
''' One output row: FinalDate is RawDate after the roll policy, date only.
''' </summary>
Public Class SummaryRow
    Public Property Label As String
    Public Property RawDate As Date
    Public Property FinalDate As Date
    Public Property IsWeekend As Boolean
    Public Property IsHoliday As Boolean
    Public Property Rolled As Boolean
End Class
