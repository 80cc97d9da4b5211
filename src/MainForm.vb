' Runs the main window of a date calculator: it counts a number of days, weeks, months or years
' forward or backward from a base date, either over every calendar day or over business days only,
' using a BusinessCalendar that reads holiday dates from a HolidayStore. Nearly every control
' change ends in RecomputeAndRender. That method computes the raw and final dates, asks
' EnsureHolidayCoverage when the span leaves the stored holiday years, and builds CalcStats
' through ComputeStats. It then pushes highlight sets to the two calendar views, the summary
' panel, the printable summary and the status bar. The _ready flag stays False while Load restores
' saved preferences, so handlers neither render nor mark settings dirty until the first real
' render. License and trial state, checked at Load, decide whether the form runs fully or in
' license-only mode; ExitLicenseOnlyMode reverses that mode.
Imports System.IO
Imports System.Text

Public Class MainForm
    Private _store As HolidayStore
    Private _cal As BusinessCalendar
    ''' <summary>
    ''' RecomputeAndRender and most change handlers return at once while this is False. Load sets it
    ''' only after the store, the calendar and the restored preferences are in place, and
    ''' ExitLicenseOnlyMode also sets it.
    ''' </summary>
    Private _ready As Boolean = False
    ''' <summary>
    ''' Rebuilt at the end of every render. The print wiring in Load reads it through a lambda, so
    ''' printing always uses the latest summary rather than the one present at Load.
    ''' </summary>
    Private _summary As Dictionary(Of String, List(Of SummaryRow))
    ''' <summary>
    ''' Set by SavedSetting_Changed once _ready is True and cleared by mnuSaveAsDefaults_Click.
    ''' FormClosing offers to save defaults only while it is set.
    ''' </summary>
    Private _dirty As Boolean = False
    ''' <summary>
    ''' Hides the click-info label five seconds after the last calendar day click. OnCalDayClicked
    ''' restarts it on every click.
    ''' </summary>
    Private ReadOnly _clickInfoTimer As New Timer With {.Interval = 5000}
    Private _userAllowedBeyondHolidays As Boolean = False
    ''' <summary>
    ''' Until the Shown event sets this, EnsureHolidayCoverage answers True without asking, so the
    ''' render run during Load never raises the coverage dialog.
    ''' </summary>
    Private _formShown As Boolean = False
    ''' <summary>
    ''' Holds the designer title, so UpdateStatusTitle can rebuild the full text on each call
    ''' instead of appending suffix after suffix.
    ''' </summary>
    Private _baseTitle As String = Nothing
    Private Const TRIAL_DAYS As Integer = 30
    Private Const WARNING_DAYS As Integer = 10
    ''' <summary>
    ''' These three fields and the cooldown remember the last coverage prompt. One user action can
    ''' fire several handlers that each render, so a repeat of the same key within two seconds
    ''' returns the stored answer instead of showing the dialog again.
    ''' </summary>
    Private _lastCoverageKey As String = Nothing
    Private _lastCoverageAnswer As Boolean = True
    Private _lastCoverageWhen As Date = Date.MinValue
    Private ReadOnly _coverageCooldown As TimeSpan = TimeSpan.FromSeconds(2)
    ''' <summary>
    ''' Runs from Shown after a short delay. With a valid license it first restores full mode, then
    ''' shows a notice only for licenses whose type is not "Full" and that have between 0 and 10
    ''' days left. Without one it peeks at the trial, which does not advance it, and warns while the
    ''' trial is still running with 10 or fewer days left.
    ''' </summary>
    Private Sub CheckAndWarnExpiry()
        Dim payload As LicensePayload = Nothing
        Dim josnText As String = Nothing
        If LicenseVerifier.TryLoadValidLicense(payload, josnText) Then
            ExitLicenseOnlyMode()
            If Not String.Equals(payload.LicenseType, "Full", StringComparison.OrdinalIgnoreCase) Then
                ' Ceiling counts a partial day as a whole one: 2.1 days left shows as 3, and 0.4
                ' days shows as 1.
                Dim licenseNoticeDays As Integer = CInt(Math.Ceiling((payload.ExpiryUtc - TimeProvider.UtcNow).TotalDays))
                If licenseNoticeDays <= WARNING_DAYS AndAlso licenseNoticeDays >= 0 Then
                    MessageBox.Show(Me, $"License notice: You have {licenseNoticeDays} day(s) remaining on your current license, and will be expiring on {payload.ExpiryUtc.ToLocalTime():MM/dd/yyyy}." _
                                        & Environment.NewLine & "Please visit www.vendor.example/order/ for an additional license.",
                                        "License", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If
        Else
            Dim status As TrialStatus = TrialManager.PeekTrialStatus(TRIAL_DAYS)
            If Not status.IsExpired AndAlso status.DaysLeft <= WARNING_DAYS Then
                MessageBox.Show(Me,
                    $"Demo notice: You have {status.DaysLeft} day(s) remaining with the demo and will expire on {status.EndLocal:MM/dd/yyyy}).",
                    "Demo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reverses EnableLicenseOnlyMode. It enables the form's direct child controls and the menu
    ''' strip, removes the overlay panel found by its name, and re-enables the five feature menu
    ''' items. It then sets _ready and renders. When no overlay exists the lookup yields Nothing and
    ''' only the enabling steps take effect. Any exception ends in a message box and can leave the
    ''' form partly enabled.
    ''' </summary>
    Friend Sub ExitLicenseOnlyMode()
        Try
            ' Only the form's direct children are touched. Nested controls follow the Enabled
            ' state of their parent.
            For Each c As Control In Controls : c.Enabled = True : Next
            If MainMenuStrip IsNot Nothing Then MainMenuStrip.Enabled = True
            Dim ov = Controls.Cast(Of Control)().FirstOrDefault(Function(c) TypeOf c Is Panel AndAlso c.Name = "pnlLicenseOnlyOverlay")
            If ov IsNot Nothing Then Controls.Remove(ov) : ov.Dispose()
            ' These are the same five names EnableLicenseOnlyMode disables. Here each one that is
            ' found is enabled again.
            Dim toDisable = New String() {"mnuSaveAsDefaults", "CalendarDaysColorToolStripMenuItem", "CourtDaysColorToolStripMenuItem", "mnuManageHolidays", "mnuPrintSummary"}
            For Each name As String In toDisable
                Dim it = FindMenuItemByName(frmMainFormMenu, name)
                If it IsNot Nothing Then it.Enabled = True
            Next
            ' Setting _ready here lets the following RecomputeAndRender run even if this method is
            ' reached before Load sets the flag itself.
            _ready = True
            RecomputeAndRender()
            UpdateStatusTitle()
            Me.Refresh()
        Catch ex As Exception
            MessageBox.Show("Failed to re-enable full mode: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Disables every direct child control but keeps the menu strip usable. It disables five
    ''' feature items by name, then enables any top-level item, and any item one level below it,
    ''' whose text contains "registration", "license" or "enter" in any letter case. Finally it lays
    ''' a full-window overlay with an instruction over everything.
    ''' </summary>
    Private Sub EnableLicenseOnlyMode()
        For Each c As Control In Controls : c.Enabled = False : Next
        ' The menu strip is one of the form's Controls, so the loop above has just disabled it,
        ' and it must be enabled again for the registration entry to stay reachable.
        If MainMenuStrip IsNot Nothing Then MainMenuStrip.Enabled = True

        Dim disableByName = Sub(itemName As String)
                                If MainMenuStrip IsNot Nothing AndAlso Not String.IsNullOrEmpty(itemName) Then
                                    ' FindMenuItemByName searches submenus too, not only top-level
                                    ' items; Mono's Items.Find(itemName, True) does not.
                                    For Each obj As ToolStripItem In {FindMenuItemByName(MainMenuStrip, itemName)}
                                        Dim mi = TryCast(obj, ToolStripMenuItem)
                                        If mi IsNot Nothing Then mi.Enabled = False
                                    Next
                                End If
                            End Sub
        disableByName("mnuSaveAsDefaults")
        disableByName("CalendarDaysColorToolStripMenuItem")
        disableByName("CourtDaysColorToolStripMenuItem")
        disableByName("mnuManageHolidays")
        disableByName("mnuPrintSummary")
        ' Matching goes by visible text, not by name, and by substring. Any item whose text merely
        ' contains "enter", such as "Center", is therefore enabled too. Items nested deeper than
        ' the first dropdown level are not examined.
        If MainMenuStrip IsNot Nothing Then
            For Each it As ToolStripMenuItem In MainMenuStrip.Items
                Dim t As String = If(it.Text, String.Empty)
                If t.IndexOf("registration", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                   t.IndexOf("license", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                   t.IndexOf("enter", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    it.Enabled = True
                End If
                For Each di As ToolStripItem In it.DropDownItems
                    Dim dt As String = If(di.Text, String.Empty)
                    If dt.IndexOf("registration", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                       dt.IndexOf("license", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                       dt.IndexOf("enter", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        Dim mi = TryCast(di, ToolStripMenuItem)
                        If mi IsNot Nothing Then mi.Enabled = True
                    End If
                Next
            Next
        End If
        ' The name is what ExitLicenseOnlyMode searches for. Because the panel is added after the
        ' disabling loop it stays enabled itself, and docking Fill plus BringToFront makes it
        ' cover the other controls.
        Dim overlay As Panel = New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.FromArgb(245, 245, 245), .Name = "pnlLicenseOnlyOverlay"}
        Dim lbl As Label = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(Me.Font.FontFamily, 12.0!, FontStyle.Bold),
            .Text = "License has expired. Please use the menu: Enter registration code."}
        overlay.Controls.Add(lbl)
        Controls.Add(overlay)
        overlay.BringToFront()
    End Sub
    ''' <summary>
    ''' Rebuilds the window title. It shows the license holder, end date and days left for a valid
    ''' license; an expired note for a license that is not "Full" and is past its expiry; otherwise
    ''' the trial's days left or end date. A "Full" license also gets the holder and days-left form.
    ''' </summary>
    Public Sub UpdateStatusTitle()
        ' Captured lazily in case this runs before Load has stored the title.
        If String.IsNullOrEmpty(_baseTitle) Then _baseTitle = Me.Text
        Dim payload As LicensePayload = Nothing
        Dim filepath As String = Nothing

        If LicenseVerifier.TryLoadValidLicense(payload, filepath) Then
            Dim nowUtc As Date = TimeProvider.UtcNow
            ' A "Full" license never takes this branch, whatever its expiry date.
            If Not String.Equals(payload.LicenseType, "Full", StringComparison.OrdinalIgnoreCase) AndAlso nowUtc > payload.ExpiryUtc Then
                Me.Text = $"{_baseTitle} - License expired on {payload.ExpiryUtc.ToLocalTime():MM/dd/yyyy}"
                Return
            End If

            ' Rounded up, so an expiry 3.2 days away reads "(4 day(s) remaining)". The check above
            ' keeps negative values out only for licenses that are not "Full".
            Dim days As Integer = CInt(Math.Ceiling((payload.ExpiryUtc - nowUtc).TotalDays))
            Me.Text = $"{_baseTitle} - Licensed to {payload.HolderName} - Ends {payload.ExpiryUtc.ToLocalTime():MM/dd/yyyy} ({days} day(s) remaining)"
            Return
        End If
        ' Peek rather than GetAndUpdate, so refreshing the title never changes the stored trial
        ' state.
        Dim state = TrialManager.PeekTrialStatus(TRIAL_DAYS)
        If state.IsExpired Then
            Me.Text = $"{_baseTitle} - License has expired - Ended {state.EndLocal:MM/dd/yyyy}"
        Else
            Me.Text = $"{_baseTitle} - Demo: {state.DaysLeft} day(s) remaining - Ends {state.EndLocal:MM/dd/yyyy}"
        End If
    End Sub
    ''' <summary>
    ''' Searches depth-first through each top-level item in menu order and returns the first match.
    ''' The name comparison is exact and case-sensitive. The result is Nothing for a missing menu or
    ''' an unknown name.
    ''' </summary>
    Private Function FindMenuItemByName(menu As MenuStrip, name As String) As ToolStripMenuItem
        If menu Is Nothing Then Return Nothing
        For Each top As ToolStripMenuItem In menu.Items
            Dim hit As ToolStripMenuItem = FindMenuItemByNameRecursive(top, name)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function
    Private Function FindMenuItemByNameRecursive(item As ToolStripMenuItem, name As String) As ToolStripMenuItem
        If item Is Nothing Then Return Nothing
        If String.Equals(item.Name, name, StringComparison.Ordinal) Then Return item
        ' OfType skips separators and other item kinds, so only menu-item branches are searched.
        For Each child As ToolStripMenuItem In item.DropDownItems.OfType(Of ToolStripMenuItem)()
            Dim hit = FindMenuItemByNameRecursive(child, name)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns whether rendering may go on. The answer is True before the form is shown, when the
    ''' store reports 0 for either year bound, or when both ends of the span fall inside the store's
    ''' MinYear..MaxYear. Otherwise it asks a Yes/No question worded for the day mode and direction.
    ''' The answer is remembered for the cooldown.
    ''' </summary>
    Private Function EnsureHolidayCoverage(baseDate As Date, finalDate As Date) As Boolean
        If Not _formShown Then Return True
        Dim minY As Integer = _store.MinYear
        Dim maxY As Integer = _store.MaxYear
        If minY = 0 OrElse maxY = 0 Then Return True
        ' Worked case: base 2025-11-03, final 2026-02-10, store 2020–2025 gives startYear 2025 and
        ' endYear 2026. Because 2026 is above 2025, the span is out of range and the prompt
        ' follows.
        Dim startYear As Integer = Math.Min(baseDate.Year, finalDate.Year)
        Dim endYear As Integer = Math.Max(baseDate.Year, finalDate.Year)
        Dim inRange As Boolean = (startYear >= minY) AndAlso (endYear <= maxY)
        If inRange Then Return True
        Dim isCourt As Boolean = (CurrentDayMode() = DayCountMode.CourtDays)
        Dim dir As Integer = CountDirection
        Dim rangeText As String = $"{startYear}–{endYear}"
        Dim availableText As String = $"Your holidays are available from {minY} through {maxY}."
        ' The key holds the mode, the direction and the year span, not exact dates. Changing the
        ' count within the same years during the cooldown therefore reuses the earlier answer.
        Dim coverKey As String = $"{isCourt}|{dir}|{startYear}|{endYear}"
        Dim now As Date = Date.UtcNow
        If String.Equals(coverKey, _lastCoverageKey, StringComparison.Ordinal) AndAlso (now - _lastCoverageWhen) < _coverageCooldown Then
            Return _lastCoverageAnswer
        End If
        Dim msg As String
        ' The message text depends only on the count direction: forward runs describe the years
        ' after maxY, and backward runs describe the years before minY.
        If dir >= 0 Then
            If isCourt Then
                msg =
                    $"{availableText}" & vbCrLf & vbCrLf &
                    $"This Court-Days calculation spans {rangeText}, which goes **beyond {maxY}**." & vbCrLf & vbCrLf &
                    $"Because holidays after {maxY} are unknown, those dates will be treated as BUSINESS days and counted." & vbCrLf &
                    "That can make the business-day total inaccurate and can shift the result **earlier** than it should be." & vbCrLf & vbCrLf &
                    "Please reduce the range or add holidays for the missing years." & vbCrLf & vbCrLf &
                    "Do you want to continue anyway?"
            Else
                msg =
                    $"{availableText}" & vbCrLf & vbCrLf &
                    $"This Calendar-Days calculation spans {rangeText}, which goes **beyond {maxY}**." & vbCrLf & vbCrLf &
                    "Calendar-day results past the holiday range may **roll incorrectly** on holidays after " & maxY & "," & vbCrLf &
                    "because those holiday dates are not present." & vbCrLf & vbCrLf &
                    "Please change your units to a value within your holiday range, or add holidays for the missing years." & vbCrLf & vbCrLf &
                    "Do you want to continue anyway?"
            End If
        Else
            If isCourt Then
                msg =
                    $"{availableText}" & vbCrLf & vbCrLf &
                    $"This Court-Days calculation spans {rangeText}, and searches **earlier than {minY}**." & vbCrLf & vbCrLf &
                    $"Because holidays before {minY} are unknown, those dates will be treated as BUSINESS days and counted." & vbCrLf &
                    "That can make the business-day total inaccurate and can shift the result **later** (not as far back) than it should be." & vbCrLf & vbCrLf &
                    "Please reduce the range or add holidays for the missing years." & vbCrLf & vbCrLf &
                    "Do you want to continue anyway?"
            Else
                msg =
                    $"{availableText}" & vbCrLf & vbCrLf &
                    $"This Calendar-Days calculation spans {rangeText}, which goes **earlier than {minY}**." & vbCrLf & vbCrLf &
                    "Calendar-day results before the holiday range may **roll incorrectly** on holidays prior to " & minY & "," & vbCrLf &
                    "because those holiday dates are not present." & vbCrLf & vbCrLf &
                    "Please change your units to a value within your holiday range, or add holidays for the missing years." & vbCrLf & vbCrLf &
                    "Do you want to continue anyway?"
            End If
        End If
        ' A No answer makes RecomputeAndRender return before touching any view, so the views and
        ' summary keep showing the previous result.
        Dim answer As Boolean = (MessageBox.Show(Me, msg, "Holiday Coverage Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes)
        _lastCoverageKey = coverKey
        _lastCoverageAnswer = answer
        _lastCoverageWhen = now
        Return answer
    End Function
    ''' <summary>
    ''' Stopping the timer first keeps a later tick from firing for a label that is already hidden.
    ''' </summary>
    Private Sub HideClickInfo()
        _clickInfoTimer.Stop()
        lblClickInfo.Visible = False
    End Sub
    Private Sub ClickInfoTimer_Tick(s As Object, e As EventArgs)
        HideClickInfo()
    End Sub
    Private Sub Calendar_MouseLeave(s As Object, e As EventArgs)
        HideClickInfo()
    End Sub
    ''' <summary>
    ''' Pairs a date with one holiday name. CalcStats keeps a list of these.
    ''' </summary>
    Private Class HolidayHit
        Public Property [Date] As Date
        Public Property Name As String
    End Class
    ''' <summary>
    ''' Result of ComputeStats. CountedDates runs in counting order, from the start toward the final
    ''' date. The weekend and holiday counters and the holiday lists are filled only in court-day
    ''' mode.
    ''' </summary>
    Private Class CalcStats
        Public Property CountedDates As List(Of Date) = New List(Of Date)()
        Public Property SkippedSat As Integer
        Public Property SkippedSun As Integer
        Public Property SkippedHol As Integer
        Public Property SkippedHolidayEvents As List(Of HolidayHit) = New List(Of HolidayHit)
        ''' <summary>
        ''' The names list and the rows list grow together, one entry per holiday name per skipped
        ''' date. Each row has the form "yyyy | name | MM/dd/yyyy", which UpdateSummaryPanel splits
        ''' and parses for sorting.
        ''' </summary>
        Public ReadOnly SkippedHolidayNames As New List(Of String)()
        Public ReadOnly SkippedHolidayRows As New List(Of String)()
    End Class
    Private Enum UnitMode
        Days
        Weeks
        Months
        Years
    End Enum
    Private Enum DayCountMode
        CalendarDays
        CourtDays
    End Enum
    ''' <summary>
    ''' Returns -1 when Backward is checked and +1 otherwise. If reading the control throws, the
    ''' Catch also gives +1.
    ''' </summary>
    Private ReadOnly Property CountDirection As Integer
        Get
            Try
                Return If(rdoDirBackward.Checked, -1, +1)
            Catch
                Return +1
            End Try
        End Get
    End Property
    Private Function CurrentDayMode() As DayCountMode
        If rdoCourtDays.Checked Then
            Return DayCountMode.CourtDays
        Else
            Return DayCountMode.CalendarDays
        End If
    End Function
    ''' <summary>
    ''' Sets the radios and the picker from DateContext. The picker shows the custom date in custom
    ''' mode and today otherwise, and is enabled only in custom mode. The method also subscribes to
    ''' BaseDateChanged, so outside changes to the base date rerender; a second call would add a
    ''' second subscription.
    ''' </summary>
    Private Sub InitBaseDateUi()
        ' The quoted dot prints a literal period, giving text like "Tue - Mar. 4, 2025" with day
        ' and month names in the current culture.
        lblToday.Text = Date.Today.ToString("ddd - MMM'.' d, yyyy", Globalization.CultureInfo.CurrentCulture)
        rdoUseToday.Checked = (DateContext.Mode = DateContext.BaseDateMode.Today)
        rdoUseCustom.Checked = (DateContext.Mode = DateContext.BaseDateMode.Custom)

        dtpBaseDate.Value = If(DateContext.Mode = DateContext.BaseDateMode.Custom, DateContext.CustomDate, Date.Today)
        dtpBaseDate.Enabled = rdoUseCustom.Checked
        AddHandler DateContext.BaseDateChanged, AddressOf OnBaseDateChanged
    End Sub
    ''' <summary>
    ''' A switch between the two base-date radios raises CheckedChanged on both; only the radio that
    ''' became checked acts.
    ''' </summary>
    Private Sub rdoUseToday_CheckedChanged(sender As Object, e As EventArgs) Handles rdoUseToday.CheckedChanged
        If Not _ready OrElse Not rdoUseToday.Checked Then Return
        dtpBaseDate.Enabled = False
        DateContext.Mode = DateContext.BaseDateMode.Today
        RecomputeAndRender()
    End Sub
    Private Sub rdoDir_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDirBackward.CheckedChanged, rdoDirForward.CheckedChanged
        If Not _ready Then Return
        ' Both direction radios raise the event on one switch. Only the newly checked sender
        ' passes, so the view renders once.
        If Not If(TryCast(sender, RadioButton)?.Checked, False) Then Return
        RecomputeAndRender()
    End Sub
    Private Sub chkIncludeStart_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeStart.CheckedChanged
        If Not _ready Then Return
        RecomputeAndRender()
    End Sub
    Private Sub rdoUseCustom_CheckedChanged(sender As Object, e As EventArgs) Handles rdoUseCustom.CheckedChanged
        If Not _ready Then Return
        If Not rdoUseCustom.Checked Then Return
        dtpBaseDate.Enabled = True
        DateContext.Mode = DateContext.BaseDateMode.Custom
        DateContext.CustomDate = dtpBaseDate.Value.Date
        ' Moves the start view to the base month at once. The render then moves it again to the
        ' same month.
        CalViewStart.GoToMonth(DateContext.BaseDate.Year, DateContext.BaseDate.Month)
        RecomputeAndRender()
    End Sub
    Private Sub dtpBaseDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpBaseDate.ValueChanged
        If Not _ready Then Return
        If Not rdoUseCustom.Checked Then Return
        DateContext.CustomDate = dtpBaseDate.Value.Date
        CalViewStart.GoToMonth(DateContext.BaseDate.Year, DateContext.BaseDate.Month)
        RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' CloseUp and TextChanged go through the same handler as ValueChanged, so dropdown and typed
    ''' edits both take effect. One edit can therefore render more than once.
    ''' </summary>
    Private Sub dtpBaseDate_CloseUp(sender As Object, e As EventArgs) Handles dtpBaseDate.CloseUp
        dtpBaseDate_ValueChanged(sender, e)
    End Sub
    Private Sub dtpBaseDate_TextChanged(sender As Object, e As EventArgs) Handles dtpBaseDate.TextChanged
        dtpBaseDate_ValueChanged(sender, e)
    End Sub
    Private Sub OnBaseDateChanged(sender As Object, e As EventArgs)
        RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' In calendar mode it lists every day from the start to the final date inclusive. In court
    ''' mode a first pass counts the business days between start and final date, and a second pass
    ''' walks from the start again, collecting that many business days and tallying the weekend and
    ''' holiday days it steps over. Worked court case, forward with start excluded: base Thursday,
    ''' final the next Tuesday, Monday a holiday. The start is Friday and the first pass finds 2
    ''' business days. The second pass yields Friday and Tuesday, with Sat 1, Sun 1 and Holidays 1.
    ''' </summary>
    Private Function ComputeStats(baseDate As Date, finalDate As Date, isCourtDays As Boolean, includeStart As Boolean, dir As Integer) As CalcStats
        Dim stats As New CalcStats
        If Not isCourtDays Then
            ' Worked calendar case: base Mar 10, final Mar 14, forward. Excluding the start gives
            ' Mar 11 through Mar 14, four dates; including it adds Mar 10.
            Dim d As Date = If(includeStart, baseDate.Date, baseDate.Date.AddDays(dir))
            Dim endD As Date = finalDate.Date
            While True
                ' When the final date lies behind the start in the count direction the list stays
                ' empty. For example, a count of 0 with the start excluded gives a final date
                ' equal to the base while the walk begins one day past it.
                If dir > 0 AndAlso d > endD Then Exit While
                If dir < 0 AndAlso d < endD Then Exit While
                stats.CountedDates.Add(d)
                If d = endD Then Exit While
                d = d.AddDays(dir)
            End While
            Return stats
        End If
        ' The court walk starts at the same place as the calendar walk: on the base date, or one
        ' step from it when the start is excluded.
        Dim start As Date = baseDate.Date
        If Not includeStart Then start = start.AddDays(dir)
        Dim remained As Integer = 0
        Dim q As Date = start
        ' Any date the calendar rejects that is not a Saturday or Sunday is treated as a holiday
        ' in the second pass.
        While True
            If dir > 0 AndAlso q > finalDate.Date Then Exit While
            If dir < 0 AndAlso q < finalDate.Date Then Exit While
            If _cal.IsBusinessDay(q) Then remained += 1
            If q = finalDate.Date Then Exit While
            q = q.AddDays(dir)
        End While
        ' The second pass stops on the last business day it counts. Non-business days after that
        ' day are never tallied.
        Dim p As Date = start
        While remained > 0
            Dim isBusiness As Boolean = _cal.IsBusinessDay(p)
            Dim isWeekend As Boolean = (p.DayOfWeek = DayOfWeek.Saturday OrElse p.DayOfWeek = DayOfWeek.Sunday)
            If isBusiness Then
                stats.CountedDates.Add(p)
                remained -= 1
                If remained = 0 Then Exit While
            ElseIf isWeekend Then
                If p.DayOfWeek = DayOfWeek.Saturday Then stats.SkippedSat += 1 Else stats.SkippedSun += 1
            Else
                stats.SkippedHol += 1
                Dim names As IReadOnlyList(Of String) = _store.GetHolidayNamesForDate(p)
                ' A date the calendar rejects but for which the store has no names still gets a
                ' "(holiday)" entry, so the counter and the list stay in step.
                If names IsNot Nothing AndAlso names.Any() Then
                    For Each nm In names
                        stats.SkippedHolidayNames.Add(nm)
                        stats.SkippedHolidayRows.Add($"{p:yyyy} | {nm} | {p:MM/dd/yyyy}")
                    Next
                Else
                    stats.SkippedHolidayNames.Add("(holiday)")
                    stats.SkippedHolidayRows.Add($"{p:yyyy} | (holiday) | {p:MM/dd/yyyy}")
                End If
            End If
            p = p.AddDays(dir)
        End While
        Return stats
    End Function
    ''' <summary>
    ''' The order matters here. The store and calendar are built before anything can render.
    ''' Preferences are restored while _ready is False, so their change handlers neither render nor
    ''' mark the settings dirty. Events are wired, _ready is set and the first render runs. Only
    ''' then does the license state decide between full mode, license-only mode and the trial, and
    ''' the title is refreshed last.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _baseTitle = Me.Text
        ' The holiday JSON lives in the all-users application data folder, which is created if it
        ' is missing, before HolidayStore opens the file.
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalroVo", "Court Date Calculator")
        IO.Directory.CreateDirectory(folder)
        Dim holidayJson As String = IO.Path.Combine(folder, "holidays.json")
        _store = New HolidayStore(holidayJson)
        ' The calendar asks the store for each year through this lambda. mnuManageHolidays_Click
        ' rebuilds the calendar the same way after holidays are edited.
        _cal = New BusinessCalendar(Function(y) _store.GetHolidayDates(y))
        ' The base date always starts as Today. A saved custom-mode preference below may switch
        ' it.
        DateContext.Mode = DateContext.BaseDateMode.Today
        DateContext.CustomDate = Date.Today
        InitBaseDateUi()
        CalViewStart.HighlightMode = HighlightStyle.CellTint
        CalViewStart.GetHolidayNames = AddressOf _store.GetHolidayNamesForDate
        CalViewEnd.HighlightMode = HighlightStyle.CellTint
        CalViewEnd.GetHolidayNames = AddressOf _store.GetHolidayNamesForDate
        If My.MySettings.Default.UpgradeRequired Then
            ' Upgrade brings forward settings saved by an earlier install, HasSavedPrefs among
            ' them, and then the flag is cleared and saved.
            My.MySettings.Default.Upgrade()
            My.MySettings.Default.UpgradeRequired = False
            My.MySettings.Default.Save()
        End If
        If My.MySettings.Default.HasSavedPrefs Then
            Dim unitCode As Integer = My.MySettings.Default.Pref_DefaultUnits
            ' Codes 0–3 mean Days, Weeks, Months and Years, matching what mnuSaveAsDefaults_Click
            ' writes. Any other code falls back to Days.
            Select Case unitCode
                Case 0 : rdoDays.Checked = True
                Case 1 : rdoWeeks.Checked = True
                Case 2 : rdoMonths.Checked = True
                Case 3 : rdoYears.Checked = True
                Case Else : rdoDays.Checked = True
            End Select
            ' A negative stored count is raised to 0.
            nudValue.Value = Math.Max(0, My.MySettings.Default.Pref_DefaultN)
            Dim rollCode As Integer = My.MySettings.Default.Pref_RollPolicy
            ' 0 means Forward, 1 Backward, and anything else None. The save handler writes 2 for
            ' None.
            Select Case rollCode
                Case 0 : rdoForward.Checked = True
                Case 1 : rdoBackward.Checked = True
                Case Else : rdoNone.Checked = True
            End Select
            ' Code 2, which the save handler writes when neither direction radio is checked, and
            ' any other unknown code both fall back to Forward.
            Dim dirCode As Integer = My.MySettings.Default.Pref_CountDir
            Select Case dirCode
                Case 0 : rdoDirForward.Checked = True
                Case 1 : rdoDirBackward.Checked = True
                Case Else : rdoDirForward.Checked = True
            End Select
            Select Case My.MySettings.Default.Pref_UseToday
                Case 0 : rdoUseToday.Checked = True
                ' The picker is enabled and DateContext set here because the rdoUseCustom handler
                ' returns early while _ready is False.
                Case 1 : rdoUseCustom.Checked = True : dtpBaseDate.Enabled = True : DateContext.Mode = DateContext.BaseDateMode.Custom
                Case Else : rdoUseToday.Checked = True
            End Select

            ' RecomputeAndRender applies the roll policy only to calendar-day targets, so the
            ' policy group is disabled in court mode.
            If My.MySettings.Default.Pref_DayMode = DayMode.Court Then
                rdoCourtDays.Checked = True
                grpRollPolicy.Enabled = False
            Else
                rdoCalendarDays.Checked = True
                grpRollPolicy.Enabled = True
            End If
            ' The setting is read only when it exists in the settings property collection;
            ' otherwise the start day is excluded.
            If My.MySettings.Default.Properties.Item("Pref_UseStartDay") IsNot Nothing Then
                chkIncludeStart.Checked = My.MySettings.Default.Pref_UseStartDay
            Else
                chkIncludeStart.Checked = False
            End If
        Else
            ' Without saved preferences the form starts at 20 days with a Forward roll policy.
            rdoDays.Checked = True
            rdoForward.Checked = True
            nudValue.Value = 20
        End If
        AddHandler _clickInfoTimer.Tick, AddressOf ClickInfoTimer_Tick
        AddHandler CalViewStart.MouseLeave, AddressOf Calendar_MouseLeave
        AddHandler CalViewEnd.MouseLeave, AddressOf Calendar_MouseLeave
        AddHandler CalViewStart.DayClicked, AddressOf OnCalDayClicked
        AddHandler CalViewEnd.DayClicked, AddressOf OnCalDayClicked
        btnOpenCalendar.Text = If(CurrentDayMode() = DayCountMode.CourtDays, "View Court Days", "View Calendar Days")
        docSummary.OriginAtMargins = True
        docSummary.DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
        docSummary.DefaultPageSettings.Landscape = True
        ' The summary is read lazily through the lambda, but today's date and the current roll
        ' policy are passed as values taken at this moment.
        SummaryPrint.WireSummaryPrint(docSummary, Function() _summary, Date.Today, CurrentPolicy())
        ThemeHelper.ApplyThemeAllOpenForms()
        ' First real render. _formShown is still False here, so no coverage prompt can appear
        ' during Load.
        _ready = True
        RecomputeAndRender()
        lstHolidays.HorizontalScrollbar = True
        lstHolidays.IntegralHeight = False

        Dim payload As LicensePayload = Nothing
        Dim lpath As String = Nothing
        ' Valid restores full mode, repairs the trial clock and clears trial data. Expired
        ' switches to license-only mode and names the expiry date. NoneOrInvalid advances the
        ' trial and switches to license-only mode only when the trial has expired, showing its
        ' message when there is one.
        Dim state As LicenseVerifier.LicenseState = LicenseVerifier.GetLicenseState(payload, lpath)

        Select Case state
            Case LicenseVerifier.LicenseState.Valid
                ExitLicenseOnlyMode()
                UpdateStatusTitle()
                TrialManager.HealTrialClock()
                TrialManager.ClearTrialDataIfLicensedInstalled()

            Case LicenseVerifier.LicenseState.Expired
                EnableLicenseOnlyMode()
                MessageBox.Show(Me, $"License expired on {payload.ExpiryUtc.ToLocalTime():MM/dd/yyyy}. Use Register → Enter Registration Code.", "License expired", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case LicenseVerifier.LicenseState.NoneOrInvalid
                Dim s = TrialManager.GetAndUpdateTrialStatus(Me, TRIAL_DAYS, False, Nothing)
                If s.IsExpired Then
                    EnableLicenseOnlyMode()
                    If Not String.IsNullOrEmpty(s.Message) Then
                        MessageBox.Show(s.Message & vbCrLf & "Use the menu: Enter registration code.", "Demo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
        End Select
        UpdateStatusTitle()
    End Sub
    ''' <summary>
    ''' Setting _formShown before rendering turns on coverage prompts. The 750 ms wait lets the
    ''' window paint before any expiry notice appears, and on the WinForms UI context execution
    ''' resumes on the UI thread.
    ''' </summary>
    Private Async Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _formShown = True
        RecomputeAndRender()
        Await Task.Delay(750)
        CheckAndWarnExpiry()
    End Sub
    ''' <summary>
    ''' Builds the text for a clicked day. A counted day with an index shows its 1-based position,
    ''' so index 0 of 12 reads "Day 1 of 12". In court mode an uncounted day is explained as
    ''' weekend, holiday with its store names, or outside range for a business day outside the
    ''' count. In calendar mode the text shows membership in the start view's highlighted set.
    ''' </summary>
    Private Sub OnCalDayClicked(d As Date, counted As Boolean, idx As Integer, total As Integer)
        Dim msg As String
        If counted AndAlso idx >= 0 Then
            msg = $"Day {idx + 1} of {Math.Max(total, 0)} — {d:dddd, MMM d, yyyy}"
        ElseIf CurrentDayMode() = DayCountMode.CourtDays Then
            If d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday Then
                msg = $"{d:dddd, MMM d, yyyy} — Not counted (weekend)"
            ElseIf Not _cal.IsBusinessDay(d) Then
                Dim names As IReadOnlyList(Of String) = _store.GetHolidayNamesForDate(d)
                Dim reason = If(names IsNot Nothing AndAlso names.Any(), "holiday: " & String.Join(", ", names), "holiday")
                msg = $"{d:dddd, MMM d, yyyy} — Not counted ({reason})"
            Else
                msg = $"{d:dddd, MMM d, yyyy} — Not counted (outside range)"
            End If
        Else
            ' When the start view has no highlighted set, the null-conditional yields Nothing and
            ' the answer is "No".
            msg = $"{d:dddd, MMM d, yyyy} — In range? {If(If(CalViewStart.HighlightedDates?.Contains(d), False), "Yes", "No")}"
        End If
        lblClickInfo.Text = msg
        lblClickInfo.Visible = True
        ' Stopping before starting resets the countdown, so each click keeps the label up for a
        ' full five seconds.
        _clickInfoTimer.Stop()
        _clickInfoTimer.Start()
    End Sub
    ''' <summary>
    ''' Captures CalViewStart into a bitmap and draws it centred in the page margins, scaled
    ''' uniformly by whichever of width or height is tighter.
    ''' </summary>
    Private Sub docSummary_PrintPage(sender As Object, e As Printing.PrintPageEventArgs)
        Using bmp As New Bitmap(CalViewStart.Width, CalViewStart.Height)
            CalViewStart.DrawToBitmap(bmp, CalViewStart.ClientRectangle)
            Dim margin As Rectangle = e.MarginBounds
            ' Worked case: margins of 1020×770 and a 600×400 view give a scale of min(1.7, 1.925)
            ' = 1.7. The image is drawn at 1020×680, offset (770−680)\2 = 45 from the top margin.
            Dim scale As Single = Math.Min(CSng(margin.Width) / bmp.Width, CSng(margin.Height) / bmp.Height)
            Dim wScaled As Integer = CInt(bmp.Width * scale)
            Dim hScaled As Integer = CInt(bmp.Height * scale)
            Dim target As New Rectangle(margin.Left + (margin.Width - wScaled) \ 2,
                                        margin.Top + (margin.Height - hScaled) \ 2,
                                        wScaled, hScaled)
            e.Graphics.DrawImage(bmp, target)
        End Using
        ' The whole summary fits one page.
        e.HasMorePages = False
    End Sub
    Private Function CurrentMode() As UnitMode
        If rdoWeeks.Checked Then Return UnitMode.Weeks
        If rdoMonths.Checked Then Return UnitMode.Months
        If rdoYears.Checked Then Return UnitMode.Years
        Return UnitMode.Days
    End Function
    Private Function CurrentPolicy() As RollPolicy
        If rdoBackward.Checked Then Return RollPolicy.Backward
        If rdoNone.Checked Then Return RollPolicy.None
        Return RollPolicy.Forward
    End Function
    ''' <summary>
    ''' Reads every input, computes the raw target and the final date for the unit mode, and stops
    ''' if the coverage prompt is declined. It then fills both calendar views, the summary panel,
    ''' the printable summary and the status text. A calendar-day target that is not a business day
    ''' is moved by Roll unless the policy is None; court-day targets are never rolled.
    ''' </summary>
    Private Sub RecomputeAndRender()
        If Not _ready Then Return
        If _cal Is Nothing OrElse _store Is Nothing Then Return

        Dim baseDate As Date = DateContext.BaseDate
        Dim i As Integer = CInt(nudValue.Value)
        Dim policy As RollPolicy = CurrentPolicy()
        Dim mode As UnitMode = CurrentMode()
        ' The same -1/+1 rule as CountDirection, read directly without its Catch.
        Dim dir As Integer = If(rdoDirBackward.Checked, -1, +1)
        Dim includeStart As Boolean = chkIncludeStart.Checked
        Dim useCourtDays As Boolean = (CurrentDayMode() = DayCountMode.CourtDays)
        Dim targetRaw As Date = Date.MinValue
        Dim finalDate As Date = Date.MinValue
        Dim wasRolled As Boolean = False
        Select Case mode
            ' Worked calendar case: base Mon Mar 3, count 10, forward. Including the start gives
            ' Mar 3 + 9 = Wed Mar 12; excluding it gives Mar 13. If the target falls on a Saturday
            ' with a Forward policy, Roll moves it to Monday and wasRolled becomes True.
            Case UnitMode.Days
                If useCourtDays Then
                    finalDate = AddCourtDaysDir(baseDate, i, includeStart, dir)
                    targetRaw = finalDate
                    wasRolled = False
                Else
                    targetRaw = If(includeStart,
                                   baseDate.AddDays((i - 1) * dir),
                                   baseDate.AddDays(i * dir))
                    finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None,
                                   targetRaw,
                                   Roll(targetRaw, policy))
                    wasRolled = (finalDate <> targetRaw)
                End If
            Case UnitMode.Weeks
                ' In court mode one week counts as 5 business days, so 2 weeks is AddCourtDaysDir
                ' with n = 10.
                If useCourtDays Then
                    finalDate = AddCourtDaysDir(baseDate, i * 5, includeStart, dir)
                    targetRaw = finalDate
                    wasRolled = False
                Else
                    Dim daysSpan As Integer = i * 7
                    targetRaw = If(includeStart,
                                   baseDate.AddDays((daysSpan - 1) * dir),
                                   baseDate.AddDays(daysSpan * dir))
                    finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None,
                                   targetRaw,
                                   Roll(targetRaw, policy))
                    wasRolled = (finalDate <> targetRaw)
                End If
            Case UnitMode.Months
                ' For months and years, excluding the start first moves the base one day in the
                ' count direction, and then adds the span. For example, base Jan 30 2025, forward,
                ' start excluded gives Jan 31, and AddMonths(1) clamps that to Feb 28.
                Dim moBase As Date = If(includeStart, baseDate, baseDate.AddDays(dir))
                targetRaw = moBase.AddMonths(i * dir)
                finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None,
                               targetRaw,
                               Roll(targetRaw, policy))
                wasRolled = (finalDate <> targetRaw)
            Case UnitMode.Years
                Dim yrBase As Date = If(includeStart, baseDate, baseDate.AddDays(dir))
                targetRaw = yrBase.AddYears(i * dir)
                finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None,
                               targetRaw,
                               Roll(targetRaw, policy))
                wasRolled = (finalDate <> targetRaw)
        End Select
        ' The check comes after the dates are known but before any view changes, so a No leaves
        ' the previous result on screen.
        If Not EnsureHolidayCoverage(baseDate, finalDate) Then Return

        Dim stats As CalcStats = ComputeStats(baseDate, finalDate, useCourtDays, includeStart, dir)
        ' innerDates holds every counted date. The outlined copy for the start view leaves out the
        ' base date itself.
        Dim innerDates As New HashSet(Of Date)(stats.CountedDates.Select(Function(d) d.Date))
        Dim outlined As New HashSet(Of Date)(innerDates)
        If DateContext.BaseDate <> Date.MinValue Then outlined.Remove(DateContext.BaseDate.Date)
        ' Maps each counted date to its zero-based position in counting order. The views use it
        ' for the "Day n of N" click text.
        Dim indexMap As New Dictionary(Of Date, Integer)
        For q As Integer = 0 To stats.CountedDates.Count - 1
            indexMap(stats.CountedDates(q).Date) = q
        Next
        ' Holiday years are loaded from one year before the span to one year after it, clamped to
        ' 1900..9999, so paging into the adjacent months still shows holidays. A 2025–2026 span
        ' loads 2024 through 2027.
        Dim startYear As Integer = Math.Max(1900, Math.Min(baseDate.Year, finalDate.Year) - 1)
        Dim endYear As Integer = Math.Min(9999, Math.Max(baseDate.Year, finalDate.Year) + 1)
        Dim hset As New HashSet(Of Date)
        For yno As Integer = startYear To endYear
            For Each hd As Date In _store.GetHolidayDates(yno)
                hset.Add(hd.Date)
            Next
        Next
        outlined.Remove(DateContext.BaseDate.Date)
        If DateContext.BaseDate <> Date.MinValue Then outlined.Remove(DateContext.BaseDate.Date)
        CalViewStart.Holidays = hset
        CalViewStart.HighlightedDates = outlined
        CalViewStart.CountedIndexMap = indexMap
        CalViewStart.IsCourtDays = useCourtDays
        ' The start view marks the base date as its target, with no roll shown.
        CalViewStart.Rolled = False
        CalViewStart.RawTargetDate = Date.MinValue
        CalViewStart.TargetDate = baseDate
        CalViewStart.GoToMonth(baseDate.Year, baseDate.Month)
        ' The end view highlights the counted days except the final date. After a roll the raw
        ' target is highlighted too: a Saturday rolled to Monday shows Saturday highlighted and
        ' Monday as the target.
        Dim outlinedEnd As New HashSet(Of Date)(innerDates)
        outlinedEnd.Remove(finalDate.Date)
        If wasRolled Then
            outlinedEnd.Remove(finalDate.Date)
            If targetRaw <> Date.MinValue Then
                outlinedEnd.Add(targetRaw.Date)
            End If
        End If
        CalViewEnd.Holidays = hset
        CalViewEnd.HighlightedDates = outlinedEnd
        CalViewEnd.CountedIndexMap = indexMap
        CalViewEnd.IsCourtDays = useCourtDays
        CalViewEnd.Rolled = wasRolled
        CalViewEnd.RawTargetDate = targetRaw
        CalViewEnd.TargetDate = finalDate
        CalViewEnd.GoToMonth(finalDate.Year, finalDate.Month)
        CalViewStart.Invalidate()
        CalViewEnd.Invalidate()
        ' UpdateSummaryPanel afterwards replaces CalViewStart's highlighted set, which then
        ' includes the base date when it was counted, and also replaces its index map.
        UpdateSummaryPanel(baseDate, finalDate, useCourtDays, stats)
        ' Rebuilt from the base date, the calendar and the roll policy on every render.
        _summary = SummaryBuilder.BuildSummary(baseDate, _cal, policy, 6)
        Dim baseMode As String = If(DateContext.Mode = DateContext.BaseDateMode.Today, "Today", "Custom")
        Dim calDayType As String = If(useCourtDays, "Court Days", "Calendar Days")
        ' Produces text such as " (Today) 03/03/2025 Monday → +10 Days (Calendar Days) =
        ' 03/12/2025 Wednesday (Rolled: No)". Backward counts print no sign, and the unit is the
        ' enum name.
        stsInfo.Text = $" ({baseMode}) {baseDate:MM/dd/yyyy dddd} → {If(dir > 0, "+", "")}{i} {mode} ({calDayType}) = {finalDate:MM/dd/yyyy dddd} (Rolled: {If(wasRolled, "Yes", "No")})"
    End Sub
    ''' <summary>
    ''' Fills the mode, start, end, count and skip labels and the skipped-holiday list, and sets the
    ''' start view's highlights and index map from the same stats.
    ''' </summary>
    Private Sub UpdateSummaryPanel(baseDate As Date, finalDate As Date, isCourtDays As Boolean, stats As CalcStats)
        ' In Label text "&&" shows as a single ampersand, because a lone "&" marks a mnemonic.
        lblModeValue.Text = If(isCourtDays, "Court Days — weekends && holidays excluded", "Calendar Days — all days counted")
        lblStartValue.Text = baseDate.ToString("dddd, MMMM d, yyyy")
        lblEndValue.Text = finalDate.ToString("dddd, MMMM d, yyyy")

        Dim dirText As String = If(CountDirection < 0, "Descending", "Ascending")
        ' "Day" is used only for exactly one counted date; 0 reads "0 (Ascending Days)".
        Dim dayWord As String = If(stats.CountedDates.Count = 1, "Day", "Days")
        lblCountValue.Text = $"{stats.CountedDates.Count} ({dirText} {dayWord})"
        lblSkipsValue.Text = $"Sat {stats.SkippedSat} • Sun {stats.SkippedSun} • Holidays {stats.SkippedHol}"
        lstHolidays.BeginUpdate()
        lstHolidays.Items.Clear()
        If stats.SkippedHolidayRows.Count > 0 Then
            ' Rows sort by their four-digit year prefix, then by the date parsed from the third
            ' column. This relies on the "yyyy | name | MM/dd/yyyy" layout written in
            ' ComputeStats.
            For Each row In stats.SkippedHolidayRows.
                OrderBy(Function(r) r.Substring(0, 4)).
                ThenBy(Function(r) Date.ParseExact(r.Split("|"c)(2).Trim(), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture))
                lstHolidays.Items.Add(row)
            Next
        Else
            lstHolidays.Items.Add("(none)")
        End If
        lstHolidays.EndUpdate()
        Dim innerDates As New HashSet(Of Date)(stats.CountedDates.Select(Function(d) d.Date))
        CalViewStart.HighlightedDates = innerDates
        CalViewStart.IsCourtDays = isCourtDays
        Dim indexMap As New Dictionary(Of Date, Integer)
        For i As Integer = 0 To stats.CountedDates.Count - 1
            indexMap(stats.CountedDates(i).Date) = i
        Next
        CalViewStart.CountedIndexMap = indexMap
    End Sub
    ''' <summary>
    ''' Drops the time part, returns the date unchanged if it is a business day or the policy is
    ''' None, and otherwise steps one day at a time in the policy's direction until it reaches a
    ''' business day.
    ''' </summary>
    Private Function Roll(d As Date, policy As RollPolicy) As Date
        Dim x As Date = d.Date
        If _cal.IsBusinessDay(x) OrElse policy = RollPolicy.None Then Return x
        If policy = RollPolicy.Forward Then
            ' Worked case: a Saturday with a holiday on Monday under Forward steps through Sunday
            ' and Monday and returns Tuesday.
            Do : x = x.AddDays(1) : Loop Until _cal.IsBusinessDay(x)
        End If
        If policy = RollPolicy.Backward Then
            Do : x = x.AddDays(-1) : Loop Until _cal.IsBusinessDay(x)
        End If
        Return x
    End Function
    Private Sub nudValue_ValueChanged(sender As Object, e As EventArgs) Handles nudValue.ValueChanged
        RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' Only the radio that became checked triggers a render, so one unit switch renders once.
    ''' RecomputeAndRender itself returns while _ready is False.
    ''' </summary>
    Private Sub rdoUnit_CheckedChanged(sender As Object, e As EventArgs) Handles rdoYears.CheckedChanged, rdoMonths.CheckedChanged, rdoWeeks.CheckedChanged, rdoDays.CheckedChanged
        Dim rb = TryCast(sender, RadioButton)
        If rb IsNot Nothing AndAlso rb.Checked Then RecomputeAndRender()
    End Sub
    Private Sub rdoPolicy_CheckedChanged(sender As Object, e As EventArgs) Handles rdoBackward.CheckedChanged, rdoForward.CheckedChanged, rdoNone.CheckedChanged
        Dim rb = TryCast(sender, RadioButton)
        If rb IsNot Nothing AndAlso rb.Checked Then RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' Re-enables the roll-policy group when calendar mode is chosen. Switching modes also raises
    ''' rdoCourtDays_CheckedChanged, whose Else branch is what saves Calendar as the stored day
    ''' mode.
    ''' </summary>
    Private Sub rdoCalendarDays_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCalendarDays.CheckedChanged
        If Not _ready Then Return
        If rdoCalendarDays.Checked Then
            RecomputeAndRender()
            btnOpenCalendar.Text = "View Calendar Days"
            grpRollPolicy.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Runs both when court mode is checked and when it is unchecked. It saves the day mode
    ''' straight away, apart from Save as defaults, and reapplies the theme because the highlight
    ''' color belongs to the active mode. The roll group is disabled in both branches; the calendar
    ''' handler enables it again when calendar mode is checked.
    ''' </summary>
    Private Sub rdoCourtDays_CheckedChanged(sender As Object, e As EventArgs) Handles rdoCourtDays.CheckedChanged
        If Not _ready Then Return
        If rdoCourtDays.Checked Then
            My.MySettings.Default.Pref_DayMode = DayMode.Court
            btnOpenCalendar.Text = "View Court Days"
        Else
            My.MySettings.Default.Pref_DayMode = DayMode.Calendar
            btnOpenCalendar.Text = "View Calendar Days"
        End If
        grpRollPolicy.Enabled = False
        My.MySettings.Default.Save()
        ThemeHelper.ApplyThemeAllOpenForms()
        RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' Walks day by day from the base date, or from one step past it when the start is excluded,
    ''' counting business days until n are reached, and returns the day that completed the count.
    ''' The sign of n is ignored and dir alone sets the direction. Worked case: base Friday, n = 3,
    ''' forward. Excluding the start skips Sat and Sun and returns Wed; including it counts Fri, Mon
    ''' and Tue and returns Tue.
    ''' </summary>
    Private Function AddCourtDaysDir(baseDate As Date, n As Integer, includeStart As Boolean, dir As Integer) As Date
        Dim d As Date = baseDate.Date
        If Not includeStart Then d = d.AddDays(dir)
        ' With n = 0 the loop never runs and the start day is returned as it is, even when it is
        ' not a business day.
        Dim leftCount As Integer = Math.Max(0, Math.Abs(n))
        While leftCount > 0
            ' Without a calendar every day counts as a business day.
            If _cal Is Nothing OrElse _cal.IsBusinessDay(d) Then
                leftCount -= 1
                If leftCount = 0 Then Exit While
            End If
            d = d.AddDays(dir)
        End While
        Return d
    End Function
    ''' <summary>
    ''' Same walk as AddCourtDaysDir, except that the direction comes from CountDirection and the
    ''' calendar must exist.
    ''' </summary>
    Private Function AddCourtDays(baseDate As Date, count As Integer, includeStart As Boolean) As Date
        Dim step_ As Integer = CountDirection
        Dim remaining As Integer = Math.Abs(count)
        Dim d As Date = baseDate.Date
        If Not includeStart Then d = d.AddDays(step_)
        While remaining > 0
            If _cal.IsBusinessDay(d) Then
                remaining -= 1
                If remaining = 0 Then Exit While
            End If
            d = d.AddDays(step_)
        End While
        Return d
    End Function
    ''' <summary>
    ''' Returns the base date plus the span in the CountDirection direction, one day less when the
    ''' start is included. A count of 0 with the start included gives (0−1)×step, one day against
    ''' the count direction.
    ''' </summary>
    Private Function AddCalendarDays(baseDate As Date, count As Integer, includeStart As Boolean) As Date
        Dim step_ As Integer = CountDirection
        Dim span As Integer = Math.Abs(count)
        If includeStart Then
            Return baseDate.Date.AddDays((span - 1) * step_)
        Else
            Return baseDate.Date.AddDays(span * step_)
        End If
    End Function
    ''' <summary>
    ''' Computes the final date for the calendar dialog. These dates are computed forward from the
    ''' base date without the include-start shift; the direction and the include-start choice are
    ''' handed to the dialog separately through ShowFor.
    ''' </summary>
    Private Sub btnOpenCalendar_Click(sender As Object, e As EventArgs) Handles btnOpenCalendar.Click
        Dim baseDate As Date = DateContext.BaseDate
        Dim i As Integer = CInt(nudValue.Value)
        Dim policy As RollPolicy = CurrentPolicy()
        Dim mode As UnitMode = CurrentMode()
        Dim targetRaw As Date
        Dim finalDate As Date
        ' Court-day days and weeks use the calendar's AddBusinessDaysDetailed, with weeks again
        ' counted as 5 business days; every other case adds the span and rolls like
        ' RecomputeAndRender.
        Select Case mode
            Case UnitMode.Days
                If CurrentDayMode() = DayCountMode.CourtDays Then
                    Dim triple = _cal.AddBusinessDaysDetailed(baseDate, i, False, CurrentPolicy())
                    targetRaw = triple.RawDate
                    finalDate = triple.FinalDate
                Else
                    targetRaw = baseDate.AddDays(i)
                    finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None, targetRaw, Roll(targetRaw, policy))
                End If
            Case UnitMode.Weeks
                If CurrentDayMode() = DayCountMode.CourtDays Then
                    Dim triple = _cal.AddBusinessDaysDetailed(baseDate, i * 5, False, CurrentPolicy())
                    targetRaw = triple.RawDate
                    finalDate = triple.FinalDate
                Else
                    targetRaw = baseDate.AddDays(i * 7)
                    finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None, targetRaw, Roll(targetRaw, policy))
                End If
            Case UnitMode.Months
                targetRaw = baseDate.AddMonths(i)
                finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None, targetRaw, Roll(targetRaw, policy))
            Case UnitMode.Years
                targetRaw = baseDate.AddYears(i)
                finalDate = If(_cal.IsBusinessDay(targetRaw) OrElse policy = RollPolicy.None, targetRaw, Roll(targetRaw, policy))
        End Select
        ' Using disposes the dialog once it closes.
        Using dlg As New frmCalendarPage
            Dim isCourtDays As Boolean = (CurrentDayMode() = DayCountMode.CourtDays)
            Dim dir As Integer = If(rdoDirBackward.Checked, -1, +1)
            Dim includeStart As Boolean = chkIncludeStart.Checked
            dlg.AnchorDate = baseDate
            dlg.ShowFor(baseDate, _cal, policy, finalDate, isCourtDays, dir, includeStart)
            dlg.ShowDialog(Me)
        End Using
    End Sub
    ''' <summary>
    ''' Like Roll but with the calendar passed in. It returns the input unchanged, time part
    ''' included, when there is no calendar, the policy is None, or the date is already a business
    ''' day.
    ''' </summary>
    Private Function RollToBusiness(d As Date, cal As BusinessCalendar, policy As RollPolicy) As Date
        If cal Is Nothing OrElse policy = RollPolicy.None Then Return d
        If cal.IsBusinessDay(d) Then Return d
        Dim x = d
        If policy = RollPolicy.Forward Then
            Do : x = x.AddDays(1) : Loop Until cal.IsBusinessDay(x)
        ElseIf policy = RollPolicy.Backward Then
            Do : x = x.AddDays(-1) : Loop Until cal.IsBusinessDay(x)
        End If
        Return x
    End Function
    ''' <summary>
    ''' Asks only when settings changed after Load. A Yes runs the save handler by clicking the menu
    ''' item in code.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _dirty Then
            If MessageBox.Show("You have modified your calendar date settings. Would you like to save these settings as your defaults for next time?", "CourtDateCalc", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                mnuSaveAsDefaults.PerformClick()
            End If
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Makes sure the data folder and holidays.json exist, writing an empty JSON object "{}" when
    ''' the file is missing, before opening the editor on the shared store. Any failure to create
    ''' them stops here with an error box.
    ''' </summary>
    Private Sub mnuManageHolidays_Click(sender As Object, e As EventArgs) Handles mnuManageHolidays.Click
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DalroVo", "Court Date Calculator")
        Try
            IO.Directory.CreateDirectory(folder)
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to create the data folder:" & Environment.NewLine & folder & Environment.NewLine & Environment.NewLine & ex.Message, "Holidays", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        Dim holidayJson As String = IO.Path.Combine(folder, "holidays.json")
        If Not IO.File.Exists(holidayJson) Then
            Try
                IO.File.WriteAllText(holidayJson, "{}", System.Text.Encoding.UTF8)
            Catch ex As Exception
                MessageBox.Show(Me, "Unable to create holidays.json:" & Environment.NewLine & holidayJson & Environment.NewLine & Environment.NewLine & ex.Message, "Holidays", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End If
        Try
            Using f As New FrmHolidaySheet(_store)
                f.StartPosition = FormStartPosition.CenterParent
                f.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, "There was a problem opening the Holidays window:" & Environment.NewLine & ex.Message, "Holidays", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Runs even if the editor failed to open. A fresh calendar over the same store is built
        ' and everything is rendered again.
        _cal = New BusinessCalendar(Function(y) _store.GetHolidayDates(y))
        RecomputeAndRender()
    End Sub
    ''' <summary>
    ''' Encodes the choices as the integer codes Load decodes. Units are 0–3 with Years as the
    ''' fallback; the roll policy is 0 Forward, 1 Backward, 2 None; the direction is 0 or 1, with 2
    ''' when neither radio is checked; the base date is 0 Today and 1 Custom. HasSavedPrefs makes
    ''' the next Load apply them.
    ''' </summary>
    Private Sub mnuSaveAsDefaults_Click(sender As Object, e As EventArgs) Handles mnuSaveAsDefaults.Click
        My.MySettings.Default.Pref_DefaultUnits = If(rdoDays.Checked, 0, If(rdoWeeks.Checked, 1, If(rdoMonths.Checked, 2, 3)))
        My.MySettings.Default.Pref_DefaultN = CInt(nudValue.Value)
        My.MySettings.Default.Pref_DayMode = If(rdoCourtDays.Checked, DayMode.Court, DayMode.Calendar)
        My.MySettings.Default.Pref_RollPolicy = If(rdoForward.Checked, 0, If(rdoBackward.Checked, 1, 2))
        My.MySettings.Default.Pref_CountDir = If(rdoDirForward.Checked, 0, If(rdoDirBackward.Checked, 1, 2))
        My.MySettings.Default.Pref_UseToday = If(rdoUseToday.Checked, 0, If(rdoUseCustom.Checked, 1, 2))
        My.MySettings.Default.Pref_UseStartDay = chkIncludeStart.Checked
        My.MySettings.Default.HasSavedPrefs = True
        My.MySettings.Default.Save()
        _dirty = False
        stsInfo.Text = "Settings have been saved as defaults."
    End Sub
    ''' <summary>
    ''' Marks the settings that mnuSaveAsDefaults_Click saves as changed, once Load has finished.
    ''' </summary>
    Private Sub SavedSetting_Changed(sender As Object, e As EventArgs) Handles rdoDays.CheckedChanged, rdoWeeks.CheckedChanged, rdoMonths.CheckedChanged, rdoYears.CheckedChanged,
            nudValue.ValueChanged, rdoCalendarDays.CheckedChanged, rdoCourtDays.CheckedChanged, rdoForward.CheckedChanged, rdoBackward.CheckedChanged, rdoNone.CheckedChanged,
            rdoDirForward.CheckedChanged, rdoDirBackward.CheckedChanged, rdoUseToday.CheckedChanged, rdoUseCustom.CheckedChanged, chkIncludeStart.CheckedChanged
        If _ready Then _dirty = True
    End Sub
    ''' <summary>
    ''' Previews the document set up in Load: landscape, 40-unit margins and origin at the margins.
    ''' </summary>
    Private Sub mnuPrintSummary_Click(sender As Object, e As EventArgs) Handles mnuPrintSummary.Click
        Using pv As New PrintPreviewDialog With {.Document = docSummary, .Width = 1200, .Height = 800}
            pv.ShowDialog(Me)
        End Using
    End Sub
    ''' <summary>
    ''' Only the end view pages. The next render moves it back to the final date's month.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        CalViewEnd.PreviousMonth()
    End Sub
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        CalViewEnd.NextMonth()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Using f As New frmAbout
            f.ShowDialog(Me)
        End Using
    End Sub
    ''' <summary>
    ''' The chosen color is saved at once, but the theme is reapplied only when the saved day mode
    ''' is Calendar, the mode this color belongs to.
    ''' </summary>
    Private Sub CalendarDaysColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalendarDaysColorToolStripMenuItem.Click
        Using dlg As New ColorDialog()
            dlg.AllowFullOpen = True
            dlg.FullOpen = True
            dlg.Color = My.Settings.Pref_CalendarDatesColor
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                My.Settings.Pref_CalendarDatesColor = dlg.Color
                My.Settings.Save()
                If My.Settings.Pref_DayMode = DayMode.Calendar Then
                    ThemeHelper.ApplyThemeAllOpenForms()
                End If
            End If
        End Using
    End Sub
    Private Sub CourtDaysColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CourtDaysColorToolStripMenuItem.Click
        Using dlg As New ColorDialog()
            dlg.AllowFullOpen = True
            dlg.FullOpen = True
            dlg.Color = My.Settings.Pref_CourtDatesColor
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                My.Settings.Pref_CourtDatesColor = dlg.Color
                My.Settings.Save()
                If My.Settings.Pref_DayMode = DayMode.Court Then
                    ThemeHelper.ApplyThemeAllOpenForms()
                End If
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Opens the license dialog modally, centred on this form.
    ''' </summary>
    Private Sub EnterRegistrationCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnterRegistrationCodeToolStripMenuItem.Click
        Using f As New frmLicenseCenter
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog(Me)
        End Using
    End Sub
End Class
