''' <summary>
''' The rules the jobs rest on: business-day counting and rolling, the summary, the holiday store,
''' and the licence checks' error paths.
''' </summary>
Public Class RulesTests
    ''' <summary>
    ''' Saturday 8 March 2025; the rolling cases below move it to Monday 10 March (forward) or
    ''' Friday 7 March (backward).
    ''' </summary>
    Private Shared ReadOnly Saturday As New Date(2025, 3, 8)

    ''' <summary>
    ''' Builds a calendar whose per-year lookup returns only the given dates that fall in the asked
    ''' year. With no arguments, only weekends count as closed days.
    ''' </summary>
    Private Shared Function Calendar(ParamArray holidays As Date()) As BusinessCalendar
        Return New BusinessCalendar(Function(y) New HashSet(Of DateTime)(holidays.Where(Function(d) d.Year = y)))
    End Function

    <Fact>
    Sub ZeroBusinessDaysRollTheStartPerPolicy()
        Dim cal = Calendar()
        ' Without the start day the count searches from the start itself: Saturday gives Monday.
        Assert.Equal((New Date(2025, 3, 10), New Date(2025, 3, 10), False), cal.AddBusinessDaysDetailed(Saturday, 0, False, RollPolicy.None))
        ' With the start day counted, each tuple gives the raw date, the rolled date and whether
        ' it moved. Saturday stays the raw date, and the policy alone picks the result.
        Assert.Equal((Saturday, New Date(2025, 3, 10), True), cal.AddBusinessDaysDetailed(Saturday, 0, True, RollPolicy.Forward))
        Assert.Equal((Saturday, New Date(2025, 3, 7), True), cal.AddBusinessDaysDetailed(Saturday, 0, True, RollPolicy.Backward))
        ' RollPolicy.None keeps the weekend date and reports no roll.
        Assert.Equal((Saturday, Saturday, False), cal.AddBusinessDaysDetailed(Saturday, 0, True, RollPolicy.None))
        ' A holiday on the raw date rolls too.
        Dim holiday As New Date(2025, 3, 5)
        ' Wednesday 5 March is the holiday, so a forward roll gives Thursday 6 March.
        Assert.Equal((holiday, New Date(2025, 3, 6), True), Calendar(holiday).AddBusinessDaysDetailed(holiday, 0, True, RollPolicy.Forward))
    End Sub

    <Fact>
    Sub BusinessDaysSkipWeekendsAndHolidaysAndCanCountTheStart()
        Dim friday As New Date(2025, 3, 7)
        ' The start is Friday 7 March. The only holiday is Tuesday 11 March, which lies inside the
        ' count.
        Dim cal = Calendar(New Date(2025, 3, 11))
        ' Mon 10, Wed 12, Thu 13: Tuesday 11 is a holiday.
        Assert.Equal(New Date(2025, 3, 13), cal.AddBusinessDays(friday, 3, False))
        ' Fri 7, Mon 10, Wed 12.
        Assert.Equal(New Date(2025, 3, 12), cal.AddBusinessDays(friday, 3, True))
    End Sub

    <Fact>
    Sub SummaryRollsOnlyTheRowThatLandsOnTheHoliday()
        ' Base Monday 3 March 2025: its one-month row lands on 3 April, the single stored holiday.
        Dim baseDate As New Date(2025, 3, 3)
        Dim store = UseHolidays(TempFile("holidays.json"), ("2025-04-03", "Founders Day"))
        ' The store's GetHolidayDates serves as the calendar's year lookup, so this summary sees
        ' the holiday in holidays.json.
        Dim withHoliday = SummaryBuilder.BuildSummary(baseDate, New BusinessCalendar(AddressOf store.GetHolidayDates), RollPolicy.Forward, 6)
        Dim without = SummaryBuilder.BuildSummary(baseDate, Calendar(), RollPolicy.Forward, 6)
        ' Pairs each row with the row at the same index in the same group of the holiday-free
        ' summary. This relies on both summaries having the same keys and row order.
        Dim changed = withHoliday.SelectMany(Function(kv) kv.Value.Select(Function(r, i) (kv.Key, r, Before:=without(kv.Key)(i)))).
            Where(Function(x) x.r.Rolled <> x.Before.Rolled).ToList()
        Dim row = changed.Single()
        Assert.Equal("Months", row.Key)
        Assert.Equal("1 Month", row.r.Label)
        Assert.True(row.r.IsHoliday)
        ' 3 April 2025 is a Thursday, so the forward roll gives Friday 4 April.
        Assert.Equal(New Date(2025, 4, 4), row.r.FinalDate)
        Assert.Equal(6, withHoliday("Years").Count)
    End Sub

    <Fact>
    Sub StoreCleansEntriesAndCountsCoveredYears()
        Dim path = TempFile("holidays.json")
        Dim store = UseHolidays(path)
        ' "2024-1-5" fails the exact format and the blank name is dropped, so 2024 keeps only New
        ' Year and Independence Day.
        store.ReplaceYear(2024, {New HolidayEntry With {.date = "2024-07-04", .name = "Independence Day"},
                                 New HolidayEntry With {.date = "2024-1-5", .name = "Short Date"},
                                 New HolidayEntry With {.date = "2024-01-01", .name = " "},
                                 New HolidayEntry With {.date = "2024-01-01", .name = "New Year"}})
        ' Three names share one date. "CHRISTMAS" differs from "Christmas" only in case, so one of
        ' the two is dropped.
        store.ReplaceYear(2026, {New HolidayEntry With {.date = "2026-12-25", .name = "Christmas"},
                                 New HolidayEntry With {.date = "2026-12-25", .name = "CHRISTMAS"},
                                 New HolidayEntry With {.date = "2026-12-25", .name = "Xmas"}})
        ' Only exact yyyy-MM-dd dates with a name are kept, in date order.
        Assert.Equal({"2024-01-01", "2024-07-04"}, store.GetEntriesForYear(2024).Select(Function(h) h.date))
        ' Names on one date are kept once, whatever their case.
        Assert.Equal({"Christmas", "Xmas"}, New HolidayStore(path).GetHolidayNamesForDate(New Date(2026, 12, 25)).OrderBy(Function(n) n))
        ' Minimum and maximum come from the stored years only, so the gap at 2025 does not matter.
        Assert.Equal((2024, 2026), (store.MinYear, store.MaxYear))
        ' A year left with no valid entry is removed.
        store.ReplaceYear(2026, {New HolidayEntry With {.date = "26/12/2026", .name = "Boxing Day"}})
        ' A new store read from the path shows the removal, with no Save call after ReplaceYear.
        Assert.Equal({2024}, New HolidayStore(path).GetAllYears())
    End Sub

    <Fact>
    Sub StorePrunesUnreadableYearsAndACorruptFileGivesAnEmptyStore()
        Dim path = TempFile("holidays.json")
        ' Years are stored as Key/Value pairs. Month 13 leaves 2025 with no readable entry, so
        ' loading drops it.
        Dim json = "{""years"":[{""Key"":2025,""Value"":[{""date"":""2025-13-01"",""name"":""Bad""}]},{""Key"":2027,""Value"":[{""date"":""2027-01-01"",""name"":""New Year""}]}]}"
        File.WriteAllText(path, json)
        Dim store As New HolidayStore(path)
        Assert.Equal({2027}, store.GetAllYears())
        Assert.Equal((2027, 2027), (store.MinYear, store.MaxYear))
        File.WriteAllText(path, "{not json")
        store = New HolidayStore(path)
        Assert.Empty(store.GetAllYears())
        ' An unreadable file gives no years, and MinYear is then 0.
        Assert.Equal(0, store.MinYear)
        ' A file another program held open at the start is not written over.
        File.WriteAllText(path, json)
        ' The file is held with FileShare.None while the store loads. The later check shows
        ' ReplaceYear then leaves the file's 2027 content unchanged.
        Using lock As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.None)
            store = New HolidayStore(path)
        End Using
        store.ReplaceYear(2026, {New HolidayEntry With {.date = "2026-12-25", .name = "Christmas"}})
        Assert.Equal({2027}, New HolidayStore(path).GetAllYears())
    End Sub

    <Fact>
    Sub LicenceTextsThatCannotBeReadAreRefusedWithTheirReason()
        ' Clears the demo and licence files so that state from earlier tests cannot change the
        ' outcome.
        ResetDemo()
        Dim payload As LicensePayload = Nothing
        Dim reason As String = Nothing
        ' An empty payload is a format error. Broken JSON and bad base64 both give reasons that
        ' begin with "License error: ".
        Assert.False(LicenseVerifier.TryInstallFromText("{""PayloadBase64"":""""}", payload, reason))
        Assert.Equal("License format invalid.", reason)
        Assert.False(LicenseVerifier.TryInstallFromText("{not json", payload, reason))
        Assert.StartsWith("License error: ", reason)
        Assert.False(LicenseVerifier.TryInstallFromText("{""PayloadBase64"":""@@@"",""SignatureBase64"":""AAAA""}", payload, reason))
        Assert.StartsWith("License error: ", reason)
        ' After the failed installs no payload is returned, and the trial is not locked.
        Assert.Null(payload)
        Assert.False(LicenseHistoryStore.IsTrialLocked())
    End Sub

    <Fact>
    Sub NoLicenceFileMeansNoLicenceAndTheClockMarkerRoundTrips()
        ResetDemo()
        Dim payload As LicensePayload = Nothing
        Dim reason As String = Nothing
        Assert.Equal(LicenseVerifier.LicenseState.NoneOrInvalid, LicenseVerifier.GetLicenseState(payload, reason))
        Assert.Equal("No license found.", reason)
        Assert.False(LicenseVerifier.HasValidLicense())
        Assert.Null(LicenseHistoryStore.GetLastSeenUtc())
        ' The marker carries ticks below the millisecond, so the round trip checks full precision
        ' and the Utc kind.
        Dim marker = New DateTime(2026, 5, 6, 7, 8, 9, 123, DateTimeKind.Utc).AddTicks(4567)
        LicenseHistoryStore.SetLastSeenUtc(marker)
        Assert.Equal(marker, LicenseHistoryStore.GetLastSeenUtc().Value)
        Assert.Equal(DateTimeKind.Utc, LicenseHistoryStore.GetLastSeenUtc().Value.Kind)
    End Sub
End Class
