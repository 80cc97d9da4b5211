''' <summary>
''' The rules the jobs rest on: business-day counting and rolling, the summary, the holiday store,
''' and the licence checks' error paths.
''' </summary>
Public Class RulesTests
    Private Shared ReadOnly Saturday As New Date(2025, 3, 8)

    Private Shared Function Calendar(ParamArray holidays As Date()) As BusinessCalendar
        Return New BusinessCalendar(Function(y) New HashSet(Of DateTime)(holidays.Where(Function(d) d.Year = y)))
    End Function

    <Fact>
    Sub SummaryRollsOnlyTheRowThatLandsOnTheHoliday()
        Dim baseDate As New Date(2025, 3, 3)
        Dim store = UseHolidays(TempFile("holidays.json"), ("2025-04-03", "Founders Day"))
        Dim withHoliday = SummaryBuilder.BuildSummary(baseDate, New BusinessCalendar(AddressOf store.GetHolidayDates), RollPolicy.Forward, 6)
        Dim without = SummaryBuilder.BuildSummary(baseDate, Calendar(), RollPolicy.Forward, 6)
        Dim changed = withHoliday.SelectMany(Function(kv) kv.Value.Select(Function(r, i) (kv.Key, r, Before:=without(kv.Key)(i)))).
            Where(Function(x) x.r.Rolled <> x.Before.Rolled).ToList()
        Dim row = changed.Single()
        Assert.Equal("Months", row.Key)
        Assert.Equal("1 Month", row.r.Label)
        Assert.True(row.r.IsHoliday)
        Assert.Equal(New Date(2025, 4, 4), row.r.FinalDate)
        Assert.Equal(6, withHoliday("Years").Count)
    End Sub
End Class
