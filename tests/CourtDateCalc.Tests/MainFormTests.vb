''' <summary>
''' Jobs of the main window, through the real MainForm under Xvfb.
''' </summary>
Public Class MainFormTests
    ''' <summary>
    ''' Long date as the result labels show it, e.g. "Monday, March 3, 2025".
    ''' </summary>
    Private Const LongDate As String = "dddd, MMMM d, yyyy"

    <Fact>
    Sub OpensWithTheDefaultCalculationAndDemoTitle()
        Using f = OpenMainForm()
            ' The default is 20 calendar days from today, with a weekend result rolled forward: a
            ' Saturday gains 2 days and a Sunday 1, so both land on Monday, and the Sunday check
            ' cannot fire after a Saturday has been moved.
            Dim expected = Date.Today.AddDays(20)
            If expected.DayOfWeek = DayOfWeek.Saturday Then expected = expected.AddDays(2)
            If expected.DayOfWeek = DayOfWeek.Sunday Then expected = expected.AddDays(1)
            Assert.Equal(expected.ToString(LongDate), f.lblEndValue.Text)
            Assert.Equal(expected, f.CalViewEnd.TargetDate)
            Assert.Equal(Date.Today, f.CalViewStart.TargetDate)
            Assert.Contains("Demo: 30 day(s) remaining", f.Text)
        End Using
    End Sub

    <Fact>
    Sub CountsFromTheChosenBaseDateAndBackFromToday()
        Using f = OpenMainForm()
            SetBaseDate(f, New Date(2025, 3, 3))
            Assert.Equal("Monday, March 3, 2025", f.lblStartValue.Text)
            ' 20 days from Monday 3 March is Sunday 23 March, rolled forward to Monday.
            Assert.Equal("Monday, March 24, 2025", f.lblEndValue.Text)
            ' Switching back to today moves the start label off the picked date.
            f.rdoUseToday.Checked = True
            Assert.Equal(Date.Today.ToString(LongDate), f.lblStartValue.Text)
        End Using
    End Sub

    <Fact>
    Sub CalendarDaysRollAWeekendResultPerPolicyAndDirection()
        Using f = OpenMainForm()
            SetBaseDate(f, New Date(2025, 3, 3))
            ' Forward 5 days without the start day: Saturday 8 March, rolled forward.
            f.nudValue.Value = 5
            Assert.Equal("Monday, March 10, 2025", f.lblEndValue.Text)
            ' Every day from the 4th to the rolled result counts.
            Assert.Equal("7 (Ascending Days)", f.lblCountValue.Text)
            ' The status bar ends by saying whether a roll took place.
            Assert.EndsWith("(Rolled: Yes)", f.stsInfo.Text)
            ' 6 days with the start day as day 1 reach the same Saturday, rolled backward.
            f.nudValue.Value = 6
            f.chkIncludeStart.Checked = True
            ' rdoBackward sets the roll to backward while counting still runs forward;
            ' rdoDirBackward, further down, turns the counting direction.
            f.rdoBackward.Checked = True
            Assert.Equal("Friday, March 7, 2025", f.lblEndValue.Text)
            ' 2 days backward without the start day: Saturday 1 March, kept with None.
            f.chkIncludeStart.Checked = False
            f.nudValue.Value = 2
            f.rdoDirBackward.Checked = True
            f.rdoNone.Checked = True
            Assert.Equal("Saturday, March 1, 2025", f.lblEndValue.Text)
            ' Counting backward puts Descending in the count label, and with no roll the count
            ' stays at the 2 days asked for.
            Assert.StartsWith("2 (Descending", f.lblCountValue.Text)
            Assert.EndsWith("(Rolled: No)", f.stsInfo.Text)
        End Using
    End Sub

    ''' <summary>
    ''' 5 court days from Monday 3 March 2025, with a stored holiday on Wednesday 5 March.
    ''' </summary>
    Private Shared Function FiveCourtDaysOverAHoliday() As MainForm
        ' The extra entry puts a stored holiday on Wednesday 5 March inside the count.
        Dim f = OpenMainForm(CoverToday().Append(("2025-03-05", "Founders Day")).ToArray())
        SetBaseDate(f, New Date(2025, 3, 3))
        f.nudValue.Value = 5
        f.rdoCourtDays.Checked = True
        Return f
    End Function

    <Fact>
    Sub CourtDaysSkipWeekendsAndStoredHolidays()
        Using f = FiveCourtDaysOverAHoliday()
            ' Tue 4, Thu 6, Fri 7, Mon 10, Tue 11: Wednesday 5 and the weekend are skipped.
            Assert.Equal("Tuesday, March 11, 2025", f.lblEndValue.Text)
            ' From Tuesday 4 to Tuesday 11 the count skipped one weekend and one holiday, and the
            ' holiday list shows that holiday as year | name | MM/dd/yyyy.
            Assert.Equal("Sat 1 • Sun 1 • Holidays 1", f.lblSkipsValue.Text)
            Assert.Equal({"2025 | Founders Day | 03/05/2025"}, f.lstHolidays.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Sub ClickedDayShowsItsDetailsAndArrowsBrowseTheResultMonth()
        Using f = FiveCourtDaysOverAHoliday()
            ClickDay(f.CalViewEnd, New Date(2025, 3, 6))
            ' Tuesday 4 is day 1 and Wednesday 5 is skipped, so Thursday 6 is day 2 of 5.
            Assert.Equal("Day 2 of 5 — Thursday, Mar 6, 2025", f.lblClickInfo.Text)
            Assert.True(f.lblClickInfo.Visible)
            ClickDay(f.CalViewEnd, New Date(2025, 3, 5))
            Assert.Equal("Wednesday, Mar 5, 2025 — Not counted (holiday: Founders Day)", f.lblClickInfo.Text)
            ' OnMouseLeave is Protected on Control, so it is raised through reflection; leaving
            ' the calendar hides the click label.
            GetType(Control).GetMethod("OnMouseLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.CalViewEnd, {EventArgs.Empty})
            Assert.False(f.lblClickInfo.Visible)
            f.btnNext.PerformClick()
            ' Next moves the shown month from March, the result month, to April, and two Previous
            ' clicks reach February.
            Assert.Equal(4, f.CalViewEnd.DisplayMonth)
            f.btnPrevious.PerformClick()
            f.btnPrevious.PerformClick()
            Assert.Equal(2, f.CalViewEnd.DisplayMonth)
        End Using
    End Sub

    <Fact>
    Sub CalculationPastTheStoredYearsWarnsAndNoKeepsTheResult()
        Using f = OpenMainForm(CoverToday())
            Dim before = f.lblEndValue.Text
            ' 20 years lies past the stored years.
            Dim seen = AnswerDialogs(Sub() f.rdoYears.Checked = True, Answer(DialogResult.No))
            Assert.StartsWith("Holiday Coverage Warning|", seen.Single())
            Assert.Equal(before, f.lblEndValue.Text)
        End Using
    End Sub

    <Fact>
    Sub ChangedSettingsAskToBeSavedOnExitAndComeBackAtTheNextStart()
        Dim f = OpenMainForm()
        ' Load itself changes nothing, so an untouched window closes without asking.
        Assert.Empty(AnswerDialogs(Sub() f.btnClose.PerformClick()))
        Assert.True(f.IsDisposed)
        f = ShowMainForm()
        f.rdoWeeks.Checked = True
        f.rdoUseCustom.Checked = True
        ' Yes to the save prompt stores the chosen units and the custom-date choice that the third
        ' window reads back.
        Dim seen = AnswerDialogs(Sub() f.btnClose.PerformClick(), Answer(DialogResult.Yes))
        Assert.Contains("You have modified your calendar date settings", seen.Single())
        Assert.True(f.IsDisposed)
        Using g = ShowMainForm()
            Assert.True(g.rdoWeeks.Checked)
            ' The saved date policy counts from the date picked.
            g.dtpBaseDate.Value = New Date(2025, 3, 3)
            Assert.Equal("Monday, March 3, 2025", g.lblStartValue.Text)
        End Using
    End Sub

    <Fact>
    Sub ChosenBackgroundColorRecoloursOpenWindowsAndIsKept()
        Using f = OpenMainForm()
            AnswerDialogs(Sub() f.CalendarDaysColorToolStripMenuItem.PerformClick(), ChooseColor(Color.Olive))
            ' Colours are compared by ToArgb because Color.Olive and a colour rebuilt from stored
            ' ARGB values differ under Color equality.
            Assert.Equal(Color.Olive.ToArgb(), f.BackColor.ToArgb())
            Assert.Equal(Color.Olive.ToArgb(), Global.CourtDateCalc.My.MySettings.Default.Pref_CalendarDatesColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Sub CourtDaysThemeAndBothDefaultColoursSurviveTheSaveOfTheDayMode()
        Dim settings = Global.CourtDateCalc.My.MySettings.Default
        ' No user settings yet, as at a first start.
        For Each config In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories).Where(Function(p) p.Contains("CourtDateCalc.Tests"))
            File.Delete(config)
        Next
        settings.Reload()
        ResetDemo()
        UseHolidays(StoragePaths.HolidaysJsonPath(), CoverToday())
        Using f = ShowMainForm()
            f.rdoCourtDays.Checked = True
            ' Choosing court days switches the window to the court colour, DarkRed.
            Assert.Equal(Color.DarkRed.ToArgb(), f.BackColor.ToArgb())
            ' Reload rereads what was saved, so both colours must have been written together with
            ' the day mode, the calendar one still at SteelBlue.
            settings.Reload()
            Assert.Equal(Color.DarkRed.ToArgb(), settings.Pref_CourtDatesColor.ToArgb())
            Assert.Equal(Color.SteelBlue.ToArgb(), settings.Pref_CalendarDatesColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Sub PrintSummaryPreviewsAndDrawsOnePage()
        Using f = OpenMainForm()
            Dim pages = 0
            AddHandler f.docSummary.PrintPage, Sub(s, e) pages += 1
            Dim seen = AnswerDialogs(Sub() f.mnuPrintSummary.PerformClick(), AddressOf ClosePreview)
            ' The preview is the only dialog and it renders exactly one page.
            Assert.Single(seen)
            Assert.Equal(1, pages)

            Assert.True(PrintedPageHasInk(f.docSummary, 0.5))
        End Using
    End Sub
End Class
