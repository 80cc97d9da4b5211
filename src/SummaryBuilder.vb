Module SummaryBuilder
    ''' <summary>
    ''' Always returns the four keys Days, Weeks, Months and Years; a maxYears of 0 or less leaves
    ''' Years empty.
    ''' </summary>
    Public Function BuildSummary(today As Date, cal As BusinessCalendar, policy As RollPolicy, maxYears As Integer) As Dictionary(Of String, List(Of SummaryRow))
        Dim res As New Dictionary(Of String, List(Of SummaryRow)) From {
            {"Days", New List(Of SummaryRow)()},
            {"Weeks", New List(Of SummaryRow)()},
            {"Months", New List(Of SummaryRow)()},
            {"Years", New List(Of SummaryRow)()}
        }

        ' Days
        For i = 1 To 31
            ' The start date never counts as day 1 here, so 1 Day from a Friday is the following
            ' Monday.
            Dim det = cal.AddBusinessDaysDetailed(today, i, False, policy)
            res("Days").Add(New SummaryRow With {
            .Label = $"{i} Day" & If(i = 1, "", "s"),
            .RawDate = det.RawDate,
            .FinalDate = det.FinalDate,
            .IsWeekend = (det.RawDate.DayOfWeek = DayOfWeek.Saturday OrElse det.RawDate.DayOfWeek = DayOfWeek.Sunday),
            .IsHoliday = (Not cal.IsBusinessDay(det.RawDate)) AndAlso Not (det.RawDate.DayOfWeek = DayOfWeek.Saturday Or det.RawDate.DayOfWeek = DayOfWeek.Sunday),
            .Rolled = det.Rolled
        })
        Next


        ' Weeks = 5 business days each
        For w = 1 To 6
            ' A week here means 5 business days, not 7 calendar days, so a holiday inside the span
            ' pushes 1 Week past the same weekday.
            Dim det = cal.AddBusinessDaysDetailed(today, w * 5, False, policy)
            res("Weeks").Add(New SummaryRow With {
            .Label = $"{w} Week" & If(w = 1, "", "s"),
            .RawDate = det.RawDate,
            .FinalDate = det.FinalDate,
            .IsWeekend = (det.RawDate.DayOfWeek = DayOfWeek.Saturday OrElse det.RawDate.DayOfWeek = DayOfWeek.Sunday),
            .IsHoliday = (Not cal.IsBusinessDay(det.RawDate)) AndAlso Not (det.RawDate.DayOfWeek = DayOfWeek.Saturday Or det.RawDate.DayOfWeek = DayOfWeek.Sunday),
            .Rolled = det.Rolled
        })
        Next

        ' Months: month-shift (no business-day addition here)
        For m = 1 To 12
            ' AddMonths clamps to the month's last day: January 31 plus 1 month gives February 28,
            ' or February 29 in a leap year.
            Dim rawDate = today.AddMonths(m)
            Dim roll = RollToBusiness(rawDate, cal, policy)
            res("Months").Add(New SummaryRow With {
            .Label = $"{m} Month" & If(m = 1, "", "s"),
            .RawDate = rawDate,
            .FinalDate = roll,
            .IsWeekend = (rawDate.DayOfWeek = DayOfWeek.Saturday OrElse rawDate.DayOfWeek = DayOfWeek.Sunday),
            .IsHoliday = (Not cal.IsBusinessDay(rawDate)) AndAlso Not (rawDate.DayOfWeek = DayOfWeek.Saturday Or rawDate.DayOfWeek = DayOfWeek.Sunday),
            .Rolled = (roll <> rawDate AndAlso policy <> RollPolicy.None)
        })
        Next

        ' Years: year-shift (no business-day addition here though).
        For y = 1 To maxYears
            ' AddYears also clamps: February 29 plus 1 year gives February 28.
            Dim rawDate = today.AddYears(y)
            Dim roll = RollToBusiness(rawDate, cal, policy)
            res("Years").Add(New SummaryRow With {
            .Label = $"{y} Year" & If(y = 1, "", "s"),
            .RawDate = rawDate,
            .FinalDate = roll,
            .IsWeekend = (rawDate.DayOfWeek = DayOfWeek.Saturday OrElse rawDate.DayOfWeek = DayOfWeek.Sunday),
            .IsHoliday = (Not cal.IsBusinessDay(rawDate)) AndAlso Not (rawDate.DayOfWeek = DayOfWeek.Saturday Or rawDate.DayOfWeek = DayOfWeek.Sunday),
            .Rolled = (roll <> rawDate AndAlso policy <> RollPolicy.None)
        })
        Next

        Return res
    End Function

    ''' <summary>
    ''' Drops the time part; with None, a weekend or holiday comes back unchanged.
    ''' </summary>
    Public Function RollToBusiness(d As Date, cal As BusinessCalendar, policy As RollPolicy) As Date
        Dim start = d.Date
        If cal.IsBusinessDay(start) OrElse policy = RollPolicy.None Then Return start

        If policy = RollPolicy.Forward Then
            Do While Not cal.IsBusinessDay(start)
                start = start.AddDays(1)
            Loop
        End If

        If policy = RollPolicy.Backward Then
            Do While Not cal.IsBusinessDay(start)
                start = start.AddDays(-1)
            Loop
        End If

        Return start
    End Function
End Module
