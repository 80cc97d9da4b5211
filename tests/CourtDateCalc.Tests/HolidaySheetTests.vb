''' <summary>
''' Holidays > Manage, through the real FrmHolidaySheet on a HolidayStore over a temporary file.
''' </summary>
Public Class HolidaySheetTests
    <Fact>
    Sub ImportExportAndVerifyWorkThroughTheUtilitiesMenu()
        ' Each New HolidayStore(json) below is a second store over the same file, so its asserts
        ' check what reached the file rather than what the open sheet shows.
        Dim json = TempFile("holidays.json")
        Dim store = UseHolidays(json)
        Dim csv = TempFile("import.csv")
        ' Both row layouts appear: Year,MM/dd/yyyy,Name and yyyy-MM-dd,Name. Of five data rows,
        ' 13/45 does not parse and "christmas day" repeats "Christmas Day" but for case, leaving 3
        ' imported; Fourth of July shares 4 July with Independence Day yet is imported, so a
        ' duplicate needs both date and name to match.
        File.WriteAllLines(csv, {"Year,Date,Name",
                                 "2025,07/04/2025,Independence Day",
                                 "2025-12-25,Christmas Day",
                                 "2025,13/45/2025,Bad Date",
                                 "2025-12-25,christmas day",
                                 "2025-07-04,Fourth of July"})
        Using sheet As New FrmHolidaySheet(store)
            sheet.Show()
            Pump()
            Dim seen = AnswerDialogs(Sub() sheet.mnuImportHolidays.PerformClick(), ChooseFile(csv), Answer(DialogResult.OK))
            Assert.Contains("Imported 3 row(s).", seen(1))
            Assert.Contains("2025: +3", seen(1))
            Assert.Contains("Skipped duplicates: 1", seen(1))
            Assert.Contains("Skipped bad date: 1", seen(1))
            Assert.Equal({"2025-07-04", "2025-07-04", "2025-12-25"}, New HolidayStore(json).GetEntriesForYear(2025).Select(Function(h) h.date))

            sheet.nudYear.Value = 2025
            Dim yearCsv = TempFile("year.csv")
            AnswerDialogs(Sub() sheet.mnuExportCurrentYearHolidays.PerformClick(), ChooseFile(yearCsv), Answer(DialogResult.OK))
            Dim lines = File.ReadAllLines(yearCsv)
            Assert.Equal("Year,Date,Name", lines(0))
            Assert.Contains("2025,12/25/2025,""Christmas Day""", lines)
            ' Header plus the three 2025 rows, with dates written back as MM/dd/yyyy and names
            ' quoted.
            Assert.Equal(4, lines.Length)

            Dim allCsv = TempFile("all.csv")
            AnswerDialogs(Sub() sheet.mnuExportAllYearsHolidays.PerformClick(), ChooseFile(allCsv), Answer(DialogResult.OK))
            lines = File.ReadAllLines(allCsv)
            ' One row per date, with the names of a date joined.
            Assert.Equal(3, lines.Length)
            ' The 3 lines are the header, 4 July and 25 December, and only the 4 July line carries
            ' the " / " join.
            Assert.Contains(lines, Function(l) l.StartsWith("2025,07/04/2025,") AndAlso l.Contains(" / "))

            ' Verify counts the two 4 July entries imported above as one duplicate date and writes
            ' that date as MM-dd-yyyy.
            seen = AnswerDialogs(Sub() sheet.mnuVerifyHolidays.PerformClick(), Answer(DialogResult.OK))
            Assert.Contains("Found 1 duplicate date(s)", seen.Single())
            Assert.Contains("07-04-2025 — 2 entries", seen.Single())
        End Using
    End Sub

    <Fact>
    Sub GridRefusesABadDateAndTintsABadRow()
        Dim json = TempFile("holidays.json")
        ' Two holidays in the current year give the grid rows 0 and 1 to edit.
        Dim store = UseHolidays(json, ($"{Date.Today.Year}-03-17", "Founders Day"), ($"{Date.Today.Year}-05-01", "Spring Day"))
        Using sheet As New FrmHolidaySheet(store)
            sheet.Show()
            Pump()
            Dim grid = sheet.dgv
            ' One text that is no date and one real date from the year before; EndEdit must return
            ' False for both, and CancelEdit puts back the cell's old value before the next try.
            For Each typed In {"13/45/2020", $"{Date.Today.Year - 1}-03-17"}
                grid.CurrentCell = grid.Rows(0).Cells("Date")
                grid.BeginEdit(True)
                grid.EditingControl.Text = typed
                Assert.False(grid.EndEdit())
                grid.CancelEdit()
            Next
            ' ErrorText holds the message from the last try, the year mismatch, and the store
            ' still has both holidays, so neither typed date was saved.
            Assert.Equal("Date's year must match the selected year.", grid.Rows(0).ErrorText)
            Assert.Equal(2, New HolidayStore(json).GetEntriesForYear(Date.Today.Year).Count)

            ' Emptying one row's name tints only that row MistyRose; the other row stays White.
            grid.Rows(1).Cells("HolidayName").Value = ""
            grid.Refresh()
            Pump()
            Assert.Equal(Color.MistyRose, grid.Rows(1).DefaultCellStyle.BackColor)
            Assert.Equal(Color.White, grid.Rows(0).DefaultCellStyle.BackColor)
        End Using
    End Sub

    ''' <summary>
    ''' Types text into the cell's editing box and leaves the cell with a key, through the grid's
    ''' own key processing, as when the box has the keyboard.
    ''' </summary>
    Private Shared Sub TypeCell(grid As DataGridView, row As Integer, column As String, text As String, leave As Keys)
        ' ProcessDialogKey is Protected, hence the reflection call; Tab leaves for the next cell
        ' and Enter ends the edit.
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        GetType(DataGridView).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {leave})
        Pump()
    End Sub

    <Fact>
    Sub TypedHolidayIsSavedAndTheDeleteKeyRemovesTheSelectedRow()
        Dim y = Date.Today.Year
        Dim json = TempFile("holidays.json")
        ' From an empty year, and from a year where the new date falls between two others.
        Dim around = {($"{y}-03-17", "Founders Day"), ($"{y}-12-25", "Christmas")}
        ' The empty array is typed as the tuple so both elements of the array literal share one
        ' type.
        For Each start In {Array.Empty(Of (DateText As String, Name As String))(), around}
            Using sheet As New FrmHolidaySheet(UseHolidays(json, start))
                sheet.Show()
                Pump()
                Dim grid = sheet.dgv
                Dim saved = Function() New HolidayStore(json).GetEntriesForYear(y).Select(Function(h) h.name).ToList()
                Dim shown = Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) $"{r.Cells("HolidayName").Value}").Where(Function(n) n <> "").OrderBy(Function(n) n).ToList()
                ' The bottom row takes new entries: row 0 when the year is empty, row 2 after the
                ' two holidays.
                Dim last = grid.Rows.Count - 1
                TypeCell(grid, last, "Date", $"07/04/{y}", Keys.Tab)
                TypeCell(grid, last, "HolidayName", "Independence Day", Keys.Enter)
                Assert.Equal(start.Select(Function(h) h.Item2).Append("Independence Day").OrderBy(Function(n) n), shown())
                ' shown drops blank names, such as the empty new row, and both lists are sorted,
                ' so the grid and the file must hold the same names in any order.
                Assert.Equal(shown(), saved().OrderBy(Function(n) n))

                grid.CurrentCell = grid.Rows(0).Cells("HolidayName")
                Dim first = $"{grid.CurrentCell.Value}"
                ' OnKeyDown is Protected on Control, so Delete is sent through reflection; the one
                ' dialog is the confirmation, answered OK.
                Dim seen = AnswerDialogs(Sub() GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(Keys.Delete)}), Answer(DialogResult.OK))
                Assert.Equal("Delete|Delete 1 selected holiday(s)?", seen.Single())
                Assert.DoesNotContain(first, saved())
                Assert.Equal(shown(), saved().OrderBy(Function(n) n))
                ' One holiday added and one deleted leaves the starting count: 0 from the empty
                ' year, 2 from the other.
                Assert.Equal(start.Length, saved().Count)
            End Using
        Next
    End Sub

    <Fact>
    Sub ExportAndImportKeepRowsNotYetSavedAndReportACsvThatCannotBeRead()
        Dim y = Date.Today.Year
        Dim json = TempFile("holidays.json")
        Using sheet As New FrmHolidaySheet(UseHolidays(json, ($"{y}-03-17", "Founders Day")))
            sheet.Show()
            Pump()
            Dim grid = sheet.dgv
            ' A date with no name yet keeps the holiday typed after it from being saved.
            TypeCell(grid, 1, "Date", $"07/04/{y}", Keys.Enter)
            TypeCell(grid, 2, "Date", $"12/25/{y}", Keys.Tab)
            TypeCell(grid, 2, "HolidayName", "Christmas", Keys.Enter)
            ' While row 1 has a date but no name, both the export and the import stop at a
            ' Validation dialog.
            For Each item In {sheet.mnuExportCurrentYearHolidays, sheet.mnuImportHolidays}
                Assert.StartsWith("Validation|", AnswerDialogs(Sub() item.PerformClick()).Single())
            Next
            TypeCell(grid, 1, "HolidayName", "Independence Day", Keys.Enter)
            ' Naming row 1 lets all three be saved: Founders Day, Independence Day and the
            ' held-back Christmas.
            Assert.Equal(3, New HolidayStore(json).GetEntriesForYear(y).Count)

            Dim csv = TempFile("locked.csv")
            File.WriteAllLines(csv, {"Year,Date,Name", $"{y},11/26/{y},Thanksgiving"})
            ' FileShare.None keeps the csv from being opened while this stream lives, so the
            ' import fails with its CSV Import message and the store keeps its 3 holidays.
            Using lock As New FileStream(csv, FileMode.Open, FileAccess.Read, FileShare.None)
                Dim seen = AnswerDialogs(Sub() sheet.mnuImportHolidays.PerformClick(), ChooseFile(csv), Answer(DialogResult.OK))
                Assert.StartsWith("CSV Import|Import failed: ", seen(1))
            End Using
            Assert.Equal(3, New HolidayStore(json).GetEntriesForYear(y).Count)
        End Using
    End Sub
End Class
