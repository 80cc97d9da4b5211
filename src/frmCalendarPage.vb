' Builds a printable page of dates counted from one starting date: a 60-day grid, then lists of
' day steps, weeks, months and years, in calendar-day or court-day (business-day) mode and in
' either direction. ShowFor stores the base date, calendar, roll policy, expected answer and
' counting options in fields and calls Render. Render sets the title, measures label widths and
' fills each section in turn. The 60-day grid must be filled first, because the later sections
' take their row height and column width from it. Each row is a two-label cell whose right label
' is tinted for weekends, holidays or rolled dates, and outlined in blue when it equals the
' expected answer. The print and PDF buttons share one PrintDocument, whose PrintPage handler
' captures the canvas panel as a bitmap and fits it to the page.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions



Partial Public Class frmCalendarPage
    Private _baseDate As Date          ' ACTUAL starting date (anchor for the 60-day table)
    Private _today As Date
    Private _cal As BusinessCalendar
    Private _policy As RollPolicy
    ''' <summary>
    ''' Expected result date; when it stays Date.MinValue no cell gets the answer outline.
    ''' </summary>
    Private _finalAnswer As Date
    ''' <summary>
    ''' Translucent near-black backing for weekend cells in the 60-day grid, paired with white text.
    ''' </summary>
    Private ReadOnly _weekendBack As Color = Color.FromArgb(190, 30, 30, 30)
    ''' <summary>
    ''' Translucent red backing for holiday cells in the 60-day grid, paired with white text.
    ''' </summary>
    Private ReadOnly _holidayBack As Color = Color.FromArgb(200, 245, 0, 0)
    ''' <summary>
    ''' Translucent yellow backing for rows in the lower sections whose date was moved by
    ''' RollToBusiness.
    ''' </summary>
    Private ReadOnly _rolledBack As Color = Color.FromArgb(120, 255, 240, 140)

    Private ReadOnly _sepGray As Color = Color.FromArgb(210, 210, 210)

    'Column widths for the 60-day grid (5 blocks × 12 rows) and the lower sections
    Private _w60, _wBlocks, _wWeeks, _wMonths, _wYears As Integer

    Private Const CellPadH As Integer = 6
    Private Const CellPadV As Integer = 2

    ' Original template-captured styles
    Private _leftFont As Font
    ''' <summary>
    ''' Fonts, colours, alignment and padding below are copied from the designer template labels by
    ''' CaptureTemplateStylesFromDesigner and applied to every cell MakeCell builds.
    ''' </summary>
    Private _rightFont As Font
    Private _leftFore As Color = SystemColors.ControlText
    Private _rightFore As Color = SystemColors.ControlText
    Private _leftBack As Color = Color.Transparent
    Private _rightBack As Color = Color.Transparent
    Private _leftAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private _rightAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private _leftPad As Padding = New Padding(CellPadH, CellPadV, CellPadH, CellPadV)
    Private _rightPad As Padding = New Padding(CellPadH, CellPadV, CellPadH, CellPadV)

    Private ReadOnly CourtHeaderBack As Color = My.Settings.Pref_CourtDatesColor
    Private ReadOnly CourtHeaderFore As Color = Color.White
    Private ReadOnly CalHeaderBack As Color = Color.Black
    Private ReadOnly CalHeaderFore As Color = Color.White
    Private _dir As Integer = 1                       ' 1 = forward, -1 = backward
    Private _includeStart As Boolean = False          ' "Count the start date"
    Private _isCourtDays As Boolean = False           ' True = Court Days (business-days only)
    ''' <summary>
    ''' Used only to name the exported PDF; ShowFor does not set it, so PDF export falls back to
    ''' today's date unless a caller assigns it.
    ''' </summary>
    Public Property AnchorDate As Date = Date.MinValue
    Private _isPdfExport As Boolean = False
    Private _targetRenderDpi As Single = 150.0F

    ''' <summary>
    ''' Width of the first 60-day grid column after layout; every lower section is pinned to this
    ''' width so all columns line up.
    ''' </summary>
    Private _colW60 As Integer

    ''' <summary>
    ''' One row of a lower section: Raw is the date before rolling and Fin is the date shown; a
    ''' difference between them triggers the rolled tint.
    ''' </summary>
    Private Class RowItem
        Public Property LeftText As String
        Public Property RightText As String
        Public Property Raw As Date
        Public Property Fin As Date
    End Class

    ''' <summary>
    ''' Picks the court or calendar colour from user settings and falls back to dark red or steel
    ''' blue when the setting is empty; the title text colour then follows the background's
    ''' brightness.
    ''' </summary>
    Private Sub ApplyCalendarPageTheme()
        Dim c = If(_isCourtDays,
               My.Settings.Pref_CourtDatesColor,
               My.Settings.Pref_CalendarDatesColor)

        If c.IsEmpty Then
            c = If(_isCourtDays, Color.DarkRed, Color.SteelBlue)
        End If

        Me.BackColor = c
        pnlTitle.BackColor = c   ' color the whole title strip
        lblTitle.BackColor = c
        lblTitle.ForeColor = GetAutoTextColor(c)
    End Sub

    Private Function GetAutoTextColor(bg As Color) As Color
        ' Weighted luminance on a 0–255 scale, e.g. steel blue (70,130,180) gives
        ' (20930+76310+20520)/1000 ≈ 118, which is below 128, so the text becomes white.
        Dim luminance As Integer = CInt((bg.R * 299 + bg.G * 587 + bg.B * 114) / 1000)
        Return If(luminance < 128, Color.White, Color.Black)
    End Function

    Private Function AddCalendarDaysDir(baseDate As Date, n As Integer, includeStart As Boolean, dir As Integer) As Date
        ' Mirrors the PopulateDaysBlock logic:
        ' - If includeStart = True, counting "includes" the start date, so we use (n-1) days.
        ' - If includeStart = False, counting "excludes" the start; we just move n days.
        Dim days As Integer = If(includeStart, Math.Max(0, n - 1), n)
        Return baseDate.Date.AddDays(days * dir)
    End Function

    ''' <summary>
    ''' Steps day by day in the given direction and counts only days the calendar reports as
    ''' business days, returning the date on which the count reaches n. With no calendar every day
    ''' counts, so the result is base plus n×dir. Example: a Friday base, n=1, forward, start
    ''' excluded, with weekends non-business, steps to Saturday and Sunday without counting and
    ''' returns Monday.
    ''' </summary>
    Private Function AddCourtDaysDir(baseDate As Date, n As Integer, includeStart As Boolean, dir As Integer) As Date
        ' Business-days-only counting, mirrors the weeks row code.
        ' If not including the start, the first business day hit counts as day #1.
        Dim cur As Date = baseDate.Date
        If Not includeStart Then
            cur = cur.AddDays(dir) ' step off the start before counting
        End If

        ' Negative n is clamped to zero, so the loop is skipped and the date after the first step
        ' (or the base itself when the start is included) comes back unchecked.
        Dim remaining As Integer = Math.Max(0, n)
        While remaining > 0
            If _cal Is Nothing OrElse _cal.IsBusinessDay(cur) Then
                remaining -= 1
                ' Exits before the step so cur stays on the day that completed the count instead
                ' of moving one past it.
                If remaining = 0 Then Exit While
            End If
            cur = cur.AddDays(dir) ' step forward/backward by direction
        End While
        Return cur
    End Function

    ''' <summary>
    ''' Forward-only form of the court-day count: the base date is never counted, and the first
    ''' business day after it is day 1. With no calendar it returns base plus n days.
    ''' </summary>
    Private Function AddCourtDaysFromExclusive(baseDate As Date, n As Integer) As Date
        ' Always FORWARD, excluding baseDate
        Dim d As Date = baseDate.Date.AddDays(1) ' exclude start → first counted day is baseDate+1
        Dim remaining As Integer = n
        While remaining > 0
            If _cal Is Nothing OrElse _cal.IsBusinessDay(d) Then
                remaining -= 1
                If remaining = 0 Then Exit While
            End If
            d = d.AddDays(1)
        End While
        Return d
    End Function

    ''' <summary>
    ''' Styles one header strip; strip and caption may be the same label, and either may be Nothing,
    ''' in which case that part is skipped.
    ''' </summary>
    Private Sub StyleHeader(strip As Control,
                        caption As Label,
                        back As Color,
                        fore As Color,
                        text As String)
        If strip IsNot Nothing Then strip.BackColor = back
        If caption IsNot Nothing Then
            caption.ForeColor = fore
            caption.Text = text
            caption.TextAlign = ContentAlignment.MiddleCenter
        End If
    End Sub

    Private Sub ApplySectionHeaders()
        ' In label text && shows as a single ampersand, because a lone & marks a mnemonic key.
        If _isCourtDays Then
            ' Color the rows per unit (Days/Weeks = Court color; Months/Years = Calendar black)
            StyleHeader(lblHeaderDays, lblHeaderDays, CourtHeaderBack, CourtHeaderFore, "COURT DAYS — Weekends && Holidays Excluded")
            StyleHeader(lblHeaderWeeks, lblHeaderWeeks, CourtHeaderBack, CourtHeaderFore, "COURT WEEKS — Weekends && Holidays Excluded")
            StyleHeader(lblHeaderMonths, lblHeaderMonths, CalHeaderBack, CalHeaderFore, "CALENDAR MONTHS")
            StyleHeader(lblHeaderYears, lblHeaderYears, CalHeaderBack, CalHeaderFore, "CALENDAR YEARS")
        Else
            StyleHeader(lblHeaderDays, lblHeaderDays, CalHeaderBack, CalHeaderFore, "CALENDAR DAYS")
            StyleHeader(lblHeaderWeeks, lblHeaderWeeks, CalHeaderBack, CalHeaderFore, "CALENDAR WEEKS")
            StyleHeader(lblHeaderMonths, lblHeaderMonths, CalHeaderBack, CalHeaderFore, "CALENDAR MONTHS")
            StyleHeader(lblHeaderYears, lblHeaderYears, CalHeaderBack, CalHeaderFore, "CALENDAR YEARS")
        End If
    End Sub


    Private Sub UpdateDayOfYearLabel()
        ' ShowFor sets _today to the base date, so the label reports the base date's day of year;
        ' today's date is used only before ShowFor runs.
        Dim t = If(_today = Date.MinValue, Date.Today, _today)
        lblDayOfYear.Text = $"Day {t.DayOfYear} of this calendar year {t:yyyy}"
    End Sub

    ''' <summary>
    ''' Counts forward over Monday–Friday only; holidays are not consulted. Example: Friday, count
    ''' 1, start excluded, skips Saturday and Sunday and returns Monday.
    ''' </summary>
    Private Function AddWeekdaysOnly(startDate As Date, count As Integer, includeStart As Boolean) As Date
        Dim cur = startDate.Date
        If Not includeStart Then cur = cur.AddDays(1)

        Dim remaining = count
        While remaining > 0
            Select Case cur.DayOfWeek
                Case DayOfWeek.Saturday, DayOfWeek.Sunday
                    ' skip
                Case Else
                    remaining -= 1
                    If remaining = 0 Then Exit While
            End Select
            cur = cur.AddDays(1)
        End While
        Return cur
    End Function

    ''' <summary>
    ''' Two passes: the first looks for a printer named like the platform's built-in PDF printer,
    ''' the second takes any printer whose name contains "PDF". On a match ps.PrinterName is set and
    ''' True returned; with no match ps is left unchanged.
    ''' </summary>
    Private Function TrySelectPdfPrinter(ps As PrinterSettings) As Boolean
        For Each p As String In PrinterSettings.InstalledPrinters
            If p.IndexOf("Microsoft Print to PDF", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ps.PrinterName = p
                Return True
            End If
        Next
        For Each p As String In PrinterSettings.InstalledPrinters
            If p.IndexOf("PDF", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ps.PrinterName = p
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Copies the look of the hidden template labels into the style fields, then replaces missing
    ''' values with defaults: bold or regular versions of the form font, the standard cell padding,
    ''' middle-left alignment and the control text colour.
    ''' </summary>
    Private Sub CaptureTemplateStylesFromDesigner()
        If lblLeftTemplate IsNot Nothing Then
            _leftFont = lblLeftTemplate.Font
            _leftFore = lblLeftTemplate.ForeColor
            _leftBack = lblLeftTemplate.BackColor
            _leftAlign = lblLeftTemplate.TextAlign
            _leftPad = lblLeftTemplate.Padding
        End If

        If lblRightTemplate IsNot Nothing Then
            _rightFont = lblRightTemplate.Font
            _rightFore = lblRightTemplate.ForeColor
            _rightBack = lblRightTemplate.BackColor
            _rightAlign = lblRightTemplate.TextAlign
            _rightPad = lblRightTemplate.Padding
        End If

        If _leftFont Is Nothing Then _leftFont = New Font(Font, FontStyle.Bold)
        If _rightFont Is Nothing Then _rightFont = New Font(Font, FontStyle.Regular)

        If _leftPad = New Padding() Then _leftPad = New Padding(CellPadH, CellPadV, CellPadH, CellPadV)
        If _rightPad = New Padding() Then _rightPad = New Padding(CellPadH, CellPadV, CellPadH, CellPadV)

        If _leftAlign = 0 Then _leftAlign = ContentAlignment.MiddleLeft
        If _rightAlign = 0 Then _rightAlign = ContentAlignment.MiddleLeft

        If _leftFore = Nothing Then _leftFore = SystemColors.ControlText
        If _rightFore = Nothing Then _rightFore = SystemColors.ControlText
    End Sub

    ''' <summary>
    ''' Prefers the laid-out width of the grid's first column; if it is unavailable or zero, it uses
    ''' a fifth of the client width but never less than 220, e.g. 1000 px wide gives 200, which is
    ''' raised to 220.
    ''' </summary>
    Private Function GetDays60ColumnWidth() As Integer
        Try
            Dim w = tlpDays60.GetColumnWidths()
            If w IsNot Nothing AndAlso w.Length >= 1 AndAlso w(0) > 0 Then Return w(0)
        Catch
        End Try
        Return Math.Max(220, tlpDays60.ClientSize.Width \ 5)
    End Function



    ''' <summary>
    ''' Height of the 60-day grid's first row, or 24 px if layout has not produced one, so the lower
    ''' lists use the same row pitch as the grid.
    ''' </summary>
    Private Function RowHeightFromDays60() As Integer
        Dim h = 24
        Try
            Dim rows = tlpDays60.GetRowHeights()
            If rows IsNot Nothing AndAlso rows.Length > 0 AndAlso rows(0) > 0 Then h = rows(0)
        Catch
        End Try
        Return h
    End Function


    ''' <summary>
    ''' Forces a single full-width column and sets equal minimum and maximum widths so auto-size can
    ''' change only the height; a width of zero or less leaves the panel unchanged.
    ''' </summary>
    Private Sub SetSectionFixedWidth(tlp As TableLayoutPanel, w As Integer)
        If w > 0 AndAlso tlp IsNot Nothing Then
            tlp.ColumnCount = 1
            tlp.ColumnStyles.Clear()
            tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            tlp.AutoSize = True
            tlp.AutoSizeMode = AutoSizeMode.GrowAndShrink
            tlp.MinimumSize = New Size(w, 0)
            tlp.MaximumSize = New Size(w, Integer.MaxValue)
            tlp.Width = w
        End If
    End Sub

    ' Fills a fixed-height slot and draws a 1px gray bottom line
    Private Function MakeRowContainer(rowHeight As Integer, inner As Control) As Panel
        ' The separator is added after the inner control, so WinForms docks it first; the fill
        ' control then takes the remaining height above the 1px bottom line.
        Dim rowHost As New Panel With {
            .Height = rowHeight,
            .Dock = DockStyle.Top,
            .Margin = New Padding(0),
            .Padding = New Padding(0),
            .BackColor = Color.Transparent
        }

        inner.Dock = DockStyle.Fill
        rowHost.Controls.Add(inner)

        ' gray divider line
        Dim sep As New Panel With {
            .Dock = DockStyle.Bottom,
            .Height = 1,
            .BackColor = _sepGray
        }
        rowHost.Controls.Add(sep)

        Return rowHost
    End Function

    Public Sub New()
        InitializeComponent()
        ' Double buffering cuts flicker while many cell controls are rebuilt, and AutoScaleMode
        ' None keeps the measured pixel widths from being rescaled.
        Me.DoubleBuffered = True
        Me.AutoScaleMode = AutoScaleMode.None
        Me.BackColor = Color.White
    End Sub

    Private Sub frmCalendarPage_Load(sender As Object, e As EventArgs) Handles Me.Load
        ThemeHelper.ApplyThemeTo(Me)  ' this form title bar color
        If _isCourtDays Then
            Me.Text = "Court Days"
        Else
            Me.Text = "Calendar Days"
        End If
    End Sub

    Private Sub frmCalendarPage_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ThemeHelper.ApplyThemeTo(Me)  ' re-apply when form refocuses
    End Sub

    Public Sub ShowFor(baseDate As Date, cal As BusinessCalendar, policy As RollPolicy, finalAnswer As Date,
                   Optional isCourtDays As Boolean = False,
                   Optional countDirection As Integer = 1,
                   Optional includeStart As Boolean = False)
        ' Dates are stored without time so later equality checks against the answer compare days
        ' only.
        _baseDate = baseDate.Date
        _today = baseDate.Date
        _cal = cal
        _policy = policy
        _finalAnswer = finalAnswer.Date

        _isCourtDays = isCourtDays
        ' Any negative direction becomes -1 and anything else, including 0, becomes 1, so offsets
        ' are always ±n days.
        _dir = If(countDirection < 0, -1, 1)
        _includeStart = includeStart

        UpdateDayOfYearLabel()
        Render()
    End Sub

    Private Sub Render()
        Dim dirText As String = If(_dir < 0, "(Descending)", "(Ascending)")
        ' Without a calendar or a base date nothing is drawn, so ShowFor must run before the page
        ' shows content.
        If _cal Is Nothing OrElse _baseDate = Date.MinValue Then Return

        ' Styles are captured before any cell is built because MakeCell reads them.
        CaptureTemplateStylesFromDesigner()

        If lblTitle IsNot Nothing Then
            Dim t1 As String
            If _isCourtDays Then
                t1 = $"Court Days — Counted {dirText} — Weekends && Holidays Excluded"
            Else
                t1 = $"Calendar Days — All Days Counted {dirText}"
            End If
            Dim t2 As String = _baseDate.ToString("dddd | MMMM d, yyyy")
            lblTitle.Text = t1 & vbCrLf & t2

            lblTitle.TextAlign = ContentAlignment.MiddleCenter
            ApplySectionHeaders()
            lblTitle.AutoSize = False
            lblTitle.AutoEllipsis = False

            lblTitle.Padding = New Padding(0, 6, 0, 6)


            ' These assignments run after ApplySectionHeaders and override any earlier title
            ' colours with the settings colour and white text.
            If _isCourtDays Then
                lblTitle.BackColor = My.Settings.Pref_CourtDatesColor
                pnlTitle.BackColor = My.Settings.Pref_CourtDatesColor
                lblTitle.ForeColor = Color.White
            Else
                lblTitle.BackColor = My.Settings.Pref_CalendarDatesColor
                pnlTitle.BackColor = My.Settings.Pref_CalendarDatesColor
                lblTitle.ForeColor = Color.White
            End If
        End If

        Dim f = Me.Font

        ' Each left-column width is the widest label its section can show plus 12 px slack, e.g.
        ' "180 Days" for the day steps and "14 Months" for months.
        _w60 = MeasureTextWidth("60 Days", f) + 12
        _wBlocks = MeasureTextWidth("180 Days", f) + 12
        _wWeeks = MeasureTextWidth("10 Weeks", f) + 12
        _wMonths = MeasureTextWidth("14 Months", f) + 12
        _wYears = MeasureTextWidth("3 Years", f) + 12

        ' Order matters: PopulateDays60 sets _colW60 and fixes the row height that the four list
        ' sections read next.
        PopulateDays60(_baseDate)
        PopulateDaysBlock(_baseDate)
        PopulateWeeks(_baseDate)
        PopulateMonths(_baseDate)
        PopulateYears(_baseDate)

    End Sub

    ''' <summary>
    ''' Builds a two-column, one-row panel: a fixed-width left label for the offset and a stretching
    ''' right label for the date; callers find the right label again through GetRightLabel at column
    ''' 1, row 0.
    ''' </summary>
    Private Function MakeCell(leftText As String, rightText As String, firstColWidth As Integer) As TableLayoutPanel
        Dim grid As New TableLayoutPanel With {
            .ColumnCount = 2,
            .RowCount = 1,
            .AutoSize = True,
            .AutoSizeMode = AutoSizeMode.GrowAndShrink,
            .Dock = DockStyle.Fill,
            .Margin = New Padding(0),
            .Padding = New Padding(0),
            .BackColor = Color.Transparent,
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        }

        ' fixed-width left column, right column fills the rest
        grid.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, firstColWidth))
        grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        grid.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Dim leftLbl As New Label With {
            .Text = leftText,
            .AutoSize = False,
            .Dock = DockStyle.Fill,
            .TextAlign = _leftAlign,
            .AutoEllipsis = True,
            .Margin = New Padding(0),
            .Padding = _leftPad,
            .BackColor = _leftBack,
            .ForeColor = _leftFore,
            .Font = _leftFont
        }
        Dim rightLbl As New Label With {
            .Text = rightText,
            .AutoSize = False,
            .Dock = DockStyle.Fill,
            .TextAlign = _rightAlign,
            .AutoEllipsis = True,
            .Margin = New Padding(0),
            .Padding = _rightPad,
            .BackColor = _rightBack,
            .ForeColor = _rightFore,
            .Font = _rightFont
        }

        grid.Controls.Add(leftLbl, 0, 0)
        grid.Controls.Add(rightLbl, 1, 0)
        Return grid
    End Function


    ''' <summary>
    ''' Returns Nothing if the cell at column 1, row 0 is not a Label.
    ''' </summary>
    Private Function GetRightLabel(cell As TableLayoutPanel) As Label
        Return TryCast(cell.GetControlFromPosition(1, 0), Label)
    End Function

    Private Sub SetTint(lbl As Label, back As Color, fore As Color)
        lbl.BackColor = back
        lbl.ForeColor = fore
    End Sub

    ''' <summary>
    ''' The handler is always removed first, so repeated renders never attach it twice; it is
    ''' re-added only for the answer cell, and Invalidate forces a repaint either way.
    ''' </summary>
    Private Sub EnsureAnswerOutline(lbl As Label, isAnswer As Boolean)
        RemoveHandler lbl.Paint, AddressOf PaintAnswerBorder
        If isAnswer Then AddHandler lbl.Paint, AddressOf PaintAnswerBorder
        lbl.Invalidate()
    End Sub

    Private Sub PaintAnswerBorder(sender As Object, e As PaintEventArgs)
        ' Inset by 1 px so the 3 px pen stays mostly inside the label's client area.
        Dim r As Rectangle = Rectangle.Inflate(DirectCast(sender, Label).ClientRectangle, -1, -1)
        Using p As New Pen(Color.RoyalBlue, 3)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.DrawRectangle(p, r)
        End Using
    End Sub

    Private Function MeasureTextWidth(text As String, f As Font) As Integer
        ' NoPadding measures the bare text; the caller adds its own margin.
        Return TextRenderer.MeasureText(
            text, f, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.NoPadding).Width
    End Function

    ' Build the big 5 x 12 block that mirrors the app page (tlpDays60)
    Public Sub PopulateDays60(baseDate As Date)
        tlpDays60.SuspendLayout()

        ' Fills column-major: i=1..12 go down column 0, i=13..24 column 1, and so on, e.g. i=25
        ' gives block 2, row 0.
        For i As Integer = 1 To 60
            Dim block As Integer = (i - 1) \ 12            ' columns 0..4
            Dim row As Integer = (i - 1) Mod 12            ' rows 0..11

            ' Dates come from _baseDate, and day 1 is always one step away, so the start date is
            ' never counted in this grid whatever _includeStart holds.
            Dim newDate As Date = _baseDate.AddDays(i * _dir)

            Dim leftText As String = If(i = 1, "1 Day", $"{i} Days")
            Dim rightText As String = newDate.ToString("ddd, MMM dd, yyyy")

            ' Any cell left in this slot by a previous render is removed and disposed before the
            ' new one is added, so re-rendering does not stack controls.
            Dim old = TryCast(tlpDays60.GetControlFromPosition(block, row), TableLayoutPanel)
            If old IsNot Nothing Then tlpDays60.Controls.Remove(old) : old.Dispose()

            ' Create cell with fixed left-label width (uses preloaded _w60)
            Dim cell = MakeCell(leftText, rightText, _w60)
            tlpDays60.Controls.Add(cell, block, row)

            Dim right = GetRightLabel(cell)
            Dim tint = TintForCalendarDay(newDate)
            SetTint(right, tint.Item1, tint.Item2)
            If _finalAnswer <> Date.MinValue Then
                EnsureAnswerOutline(right, newDate.Date = _finalAnswer.Date)
            End If
        Next

        ' Read after all 60 cells are in place so the width reflects the filled column.
        _colW60 = GetDays60ColumnWidth()
        tlpDays60.ResumeLayout()
    End Sub


    ''' <summary>
    ''' Rebuilds a one-column list: one absolute-height row per item, each holding a two-label cell
    ''' inside a row host with a gray divider. The right label is tinted when the date was rolled
    ''' and outlined when Fin equals the answer.
    ''' </summary>
    Private Sub FillTwoColumnList(tlp As TableLayoutPanel, items As IEnumerable(Of RowItem), firstColWidth As Integer)
        If tlp Is Nothing Then Exit Sub

        Dim rowH = RowHeightFromDays60()
        tlp.SuspendLayout()
        ' The rows of the last render are disposed, as PopulateDays60 does with its cells.
        For Each old In tlp.Controls.Cast(Of Control)().ToList() : old.Dispose() : Next
        tlp.Controls.Clear()
        tlp.RowStyles.Clear()

        Dim r As Integer = 0
        For Each it In items
            tlp.RowStyles.Add(New RowStyle(SizeType.Absolute, rowH))
            Dim cell = MakeCell(it.LeftText, it.RightText, firstColWidth)
            Dim host = MakeRowContainer(rowH, cell)

            ' add the ROW HOST to the column. 
            tlp.Controls.Add(host, 0, r)

            Dim right = GetRightLabel(cell)
            Dim tint = TintForRolled(it.Raw, it.Fin)
            SetTint(right, tint.Item1, tint.Item2)
            If _finalAnswer <> Date.MinValue Then
                EnsureAnswerOutline(right, it.Fin.Date = _finalAnswer.Date)
            End If
            r += 1
        Next


        tlp.AutoSize = True
        tlp.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ' Height is set from the preferred size so the panel shrinks or grows to exactly fit the
        ' new rows.
        tlp.Height = tlp.PreferredSize.Height
        tlp.ResumeLayout()
    End Sub

    Public Sub PopulateDaysBlock(baseDate As Date)
        ' Nine fixed offsets; each becomes one row labelled "n Days".
        Dim steps() As Integer = {10, 20, 30, 45, 60, 90, 120, 160, 180}
        Dim list As New List(Of RowItem)

        For Each n In steps
            Dim rawX As Date, finX As Date
            ' Court days are already business days, so Raw equals Fin and the row never gets the
            ' rolled tint.
            If _isCourtDays Then
                ' Court Days: exclude weekends/holidays, move in the chosen direction from baseDate
                finX = AddCourtDaysDir(baseDate, n, False, _dir)
                rawX = finX
            Else
                ' Calendar Days: button direction applies, start not included
                rawX = AddCalendarDaysDir(baseDate, n, False, _dir)
                finX = RollToBusiness(rawX)
            End If

            list.Add(New RowItem With {
            .LeftText = $"{n} Days",
            .RightText = finX.ToString("ddd, MMM dd, yyyy"),
            .Raw = rawX, .Fin = finX
        })
        Next

        FillTwoColumnList(tlpDays, list, _wBlocks)
        SetSectionFixedWidth(tlpDays, _colW60)
    End Sub

    Public Sub PopulateWeeks(baseDate As Date)
        Dim list As New List(Of RowItem)

        For i As Integer = 1 To 8
            Dim rawX As Date, finX As Date
            If _isCourtDays Then
                ' A court week is five business days, e.g. row 3 counts 15 court days from the
                ' base.
                finX = AddCourtDaysDir(baseDate, i * 5, False, _dir)
                rawX = finX
            Else
                rawX = AddCalendarDaysDir(baseDate, 7 * i, False, _dir) ' button sets count direction
                finX = RollToBusiness(rawX)
            End If

            list.Add(New RowItem With {
            .LeftText = $"{i} Week" & If(i = 1, "", "s"),
            .RightText = finX.ToString("ddd, MMM dd, yyyy"),
            .Raw = rawX, .Fin = finX
        })
        Next

        FillTwoColumnList(tlpWeeks, list, _wWeeks)
        SetSectionFixedWidth(tlpWeeks, _colW60)
    End Sub


    Public Sub PopulateMonths(baseDate As Date)
        Dim list As New List(Of RowItem)

        ' 1..12 months
        For i As Integer = 1 To 12
            ' AddMonths clamps to the last day of a shorter month, e.g. the 31st plus one month in
            ' a 30-day month gives the 30th. Months are always calendar months and then rolled,
            ' even in court mode.
            Dim raw = baseDate.AddMonths(i * _dir)
            Dim fin = RollToBusiness(raw)
            list.Add(New RowItem With {
            .LeftText = $"{i} Month" & If(i = 1, "", "s"),
            .RightText = fin.ToString("ddd, MMM dd, yyyy"),
            .Raw = raw, .Fin = fin
        })
        Next

        ' 18 and 30 months
        For Each n In {18, 30}
            Dim raw = baseDate.AddMonths(n * _dir)
            Dim fin = RollToBusiness(raw)
            list.Add(New RowItem With {
            .LeftText = $"{n} Months",
            .RightText = fin.ToString("ddd, MMM dd, yyyy"),
            .Raw = raw, .Fin = fin
        })
        Next

        FillTwoColumnList(tlpMonths, list, _wMonths)
        SetSectionFixedWidth(tlpMonths, _colW60)
    End Sub

    Public Sub PopulateYears(baseDate As Date)
        Dim list As New List(Of RowItem)

        For i As Integer = 1 To 6
            ' AddYears maps February 29 to February 28 in a non-leap year; the result is then
            ' rolled like the months.
            Dim raw = baseDate.AddYears(i * _dir)
            Dim fin = RollToBusiness(raw)
            list.Add(New RowItem With {
            .LeftText = $"{i} Year" & If(i = 1, "", "s"),
            .RightText = fin.ToString("ddd, MMM dd, yyyy"),
            .Raw = raw, .Fin = fin
        })
        Next

        FillTwoColumnList(tlpYears, list, _wYears)
        SetSectionFixedWidth(tlpYears, _colW60)
    End Sub

    Private Function IsWeekend(d As Date) As Boolean
        Return d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
    End Function

    ''' <summary>
    ''' Any weekday the calendar rejects counts as a holiday; without a calendar nothing is a
    ''' holiday.
    ''' </summary>
    Private Function IsHoliday(d As Date) As Boolean
        If _cal Is Nothing Then Return False
        ' Treat “not weekend but not business by calendar rules” as holiday
        Return (Not IsWeekend(d)) AndAlso (Not _cal.IsBusinessDay(d))
    End Function

    ''' <summary>
    ''' Returns the date unchanged when there is no calendar, when the policy is None, when the date
    ''' is already a business day, or when the policy is neither Forward nor Backward. Otherwise it
    ''' steps one day at a time in the policy's direction until the calendar accepts a day.
    ''' </summary>
    Private Function RollToBusiness(d As Date) As Date
        ' If no calendar/policy, return the raw date
        If _cal Is Nothing OrElse _policy = RollPolicy.None Then Return d
        ' If already a business day, return
        If _cal.IsBusinessDay(d) Then Return d
        ' Roll forward or backward to the next business day based on policy
        Dim cur As Date = d
        If _policy = RollPolicy.Forward Then
            Do : cur = cur.AddDays(1) : Loop Until _cal.IsBusinessDay(cur)
        ElseIf _policy = RollPolicy.Backward Then
            Do : cur = cur.AddDays(-1) : Loop Until _cal.IsBusinessDay(cur)
        End If
        Return cur
    End Function

    ''' <summary>
    ''' The holiday check comes first, so a weekday holiday gets red; only Saturday and Sunday get
    ''' the dark weekend tint.
    ''' </summary>
    Private Function TintForCalendarDay(d As Date) As (Color, Color)
        ' On the quick 60-day block, only color holidays/weekends.
        If IsHoliday(d) Then Return (_holidayBack, Color.White)
        If IsWeekend(d) Then Return (_weekendBack, Color.White)
        Return (Color.Transparent, SystemColors.ControlText)
    End Function

    ''' <summary>
    ''' Compares days only, so a time part on either date cannot trigger the tint.
    ''' </summary>
    Private Function TintForRolled(raw As Date, fin As Date) As (Color, Color)
        ' On other sections, highlight “rolled” dates
        If fin.Date <> raw.Date Then Return (_rolledBack, SystemColors.ControlText)
        Return (Color.Transparent, SystemColors.ControlText)
    End Function


    ' Print the current page layout: wide-page, fit-to-page, and respect margins.
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Page margins are set on every click because the PDF export shares this document.
        doc.OriginAtMargins = True                  ' coordinates start at the margin box
        doc.DefaultPageSettings.Landscape = True    ' page orientation
        doc.DefaultPageSettings.Margins = New Printing.Margins(20, 20, 20, 20)  ' 20 = 20/100 of an inch margin

        Using pv As New PrintPreviewDialog With {.Document = doc, .Width = 1200, .Height = 800}
            pv.ShowDialog(Me)
        End Using
    End Sub

    ' Handles the actual PrintPage event for doc.
    ' Draws the control to a bitmap and scales the result to fit the printer page.
    Private WithEvents doc As PrintDocument = New PrintDocument()


    Private Sub doc_PrintPage(sender As Object, e As PrintPageEventArgs) Handles doc.PrintPage
        ' The buttons are hidden only while the bitmap is taken so they do not show in the
        ' printout.
        If pnlCanvas Is Nothing Then Return

        ' hide buttons for clean image
        Dim wasPrintVisible = btnPrint.Visible
        btnPrint.Visible = False
        btnPrintPdf.Visible = False


        pnlCanvas.SuspendLayout()
        Try
            ' Resuming and forcing layout right after suspending applies any pending layout before
            ' the snapshot.
            pnlCanvas.ResumeLayout(True)
            pnlCanvas.PerformLayout()
            pnlCanvas.Refresh()

            '  draw the whole container (header + all TLPs) into one bitmap
            Using bmp As New Bitmap(pnlCanvas.Width, pnlCanvas.Height)
                pnlCanvas.DrawToBitmap(bmp, New Rectangle(Point.Empty, pnlCanvas.Size))
                DrawChildrenToBitmap(pnlCanvas, bmp)
                ' FIT to printable area (no cropping), scaled down if it’s larger
                Dim marginRect As Rectangle = e.MarginBounds
                ' Uniform scale that fits both dimensions, e.g. a 1600×1200 bitmap in a 1060×810
                ' margin box gives min(0.6625, 0.675) = 0.6625, i.e. 1060×795; x offset is 0 and y
                ' is (810−795)\2 = 7, which centres it vertically.
                Dim scale As Single = Math.Min(marginRect.Width / CSng(bmp.Width),
                               marginRect.Height / CSng(bmp.Height))

                Dim destW As Integer = CInt(bmp.Width * scale)
                Dim destH As Integer = CInt(bmp.Height * scale)
                Dim x As Integer = marginRect.X + (marginRect.Width - destW) \ 2
                Dim y As Integer = marginRect.Y + (marginRect.Height - destH) \ 2

                e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

                e.Graphics.DrawImage(bmp, New Rectangle(x, y, destW, destH))
            End Using
        Finally
            ' The print button gets back its earlier state, while the PDF button is always shown
            ' again; the PDF handler hides it before printing and restores it itself.
            btnPrint.Visible = wasPrintVisible
            btnPrintPdf.Visible = True
            ' the cell template remains hidden — it's only a template
        End Try
        ' The whole page fits one sheet, so printing stops after this page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws each visible child of parent, and theirs, into bmp at its place inside pnlCanvas,
    ''' bottom of the z-order first: Mono's DrawToBitmap paints a control but none of its children.
    ''' On .NET this draws the same pixels again.
    ''' </summary>
    Private Sub DrawChildrenToBitmap(parent As Control, bmp As Bitmap)
        ' Walks from the last index to the first, so back-most controls are painted first and
        ' front-most last. Each position is converted through screen coordinates into pnlCanvas
        ' client space, so nested children land at the right place in the bitmap.
        For i = parent.Controls.Count - 1 To 0 Step -1
            Dim c = parent.Controls(i)
            If Not c.Visible Then Continue For
            c.DrawToBitmap(bmp, New Rectangle(pnlCanvas.PointToClient(c.PointToScreen(Point.Empty)), c.Size))
            DrawChildrenToBitmap(c, bmp)
        Next
    End Sub

    ''' <summary>
    ''' Produces a name like "Court Days for &lt;weekday&gt; - &lt;month&gt; &lt;day&gt;
    ''' &lt;year&gt;.pdf". Characters not allowed in file names become spaces, long dashes become
    ''' hyphens, and runs of whitespace collapse to one space.
    ''' </summary>
    Private Function BuildPdfFilename(isCourtDays As Boolean, anchor As Date) As String
        Dim kind As String = If(isCourtDays, "Court Days", "Calendar Days")
        Dim pretty = anchor.ToString("dddd - MMMM d yyyy")
        Dim name = $"{kind} for {pretty}.pdf"

        ' sanitize for Windows invalid chars and Unicode dash swapped for ASCII -
        For Each c In IO.Path.GetInvalidFileNameChars()
            name = name.Replace(c, " "c)
        Next
        name = name.Replace("—", "-").Replace("–", "-")

        ' remove double spaces
        name = Regex.Replace(name, "\s+", " ").Trim()
        Return name
    End Function

    Private Sub btnPrintPdf_Click(sender As Object, e As EventArgs) Handles btnPrintPdf.Click
        ' Same page geometry as before
        doc.OriginAtMargins = True
        doc.DefaultPageSettings.Landscape = True
        doc.DefaultPageSettings.Margins = New Printing.Margins(20, 20, 20, 20)

        btnPrintPdf.Visible = False

        ' Build filename from anchor date
        Dim anchor As Date = If(AnchorDate <> Date.MinValue, AnchorDate, Date.Today)
        Dim pdfName As String = BuildPdfFilename(_isCourtDays, anchor)

        ' Make sure there is a PDF printer; otherwise, show PrintDialog once.
        Dim ps As PrinterSettings = doc.PrinterSettings
        ' If no PDF-like printer is found, the standard print dialog lets the user pick one;
        ' cancelling restores the button and abandons the export.
        If Not TrySelectPdfPrinter(ps) Then
            Using pd As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                If pd.ShowDialog(Me) <> DialogResult.OK Then
                    btnPrintPdf.Visible = True
                    Exit Sub
                End If
            End Using
        End If

        ' Ask the user where to save (one dialog for a good default name)
        Using sfd As New SaveFileDialog With {
        .Title = "Export to PDF",
        .Filter = "PDF files|*.pdf",
        .FileName = pdfName,
        .AddExtension = True,
        .OverwritePrompt = True
    }
            If sfd.ShowDialog(Me) <> DialogResult.OK Then
                btnPrintPdf.Visible = True
                Exit Sub
            End If

            ' The current controller is kept so the finally block can put it back after the silent
            ' print.
            Dim oldCtl = doc.PrintController
            Try
                ' custom dpi settings
                _isPdfExport = True
                _targetRenderDpi = 600.0F

                ' choose the highest-resolution mode this PDF driver offers
                Dim best = (From r In doc.PrinterSettings.PrinterResolutions.Cast(Of PrinterResolution)()
                   Order By Math.Max(r.X, r.Y) Descending).FirstOrDefault()
                If best IsNot Nothing Then doc.DefaultPageSettings.PrinterResolution = best

                ' ensure the real physical page, not preview
                doc.PrintController = New StandardPrintController()

                ' print silently to the Save-As path (no dialog)
                doc.PrinterSettings.PrintToFile = True
                ' PrintToFile with PrintFileName sends the output to the path chosen in the save
                ' dialog instead of prompting again.
                doc.PrinterSettings.PrintFileName = sfd.FileName
                doc.Print()
            Catch ex As Exception
                MessageBox.Show("Could not print to PDF." & Environment.NewLine & ex.Message,
                            "Export to PDF", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' PrintToFile and the file name are cleared so a later normal print or preview
                ' does not write to the same file; errors while resetting are ignored.
                Try
                    doc.PrinterSettings.PrintToFile = False
                    If doc.PrinterSettings IsNot Nothing Then
                        doc.PrinterSettings.PrintFileName = String.Empty
                    End If
                Catch
                End Try

                ' A fresh standard controller is assigned first and then replaced by the saved one
                ' when it exists, so the document always ends up with a controller.
                doc.PrintController = New StandardPrintController()
                If oldCtl IsNot Nothing Then doc.PrintController = oldCtl

                ' Export state and the 150 DPI value are restored and the button shown again
                ' whether printing succeeded or failed.
                _isPdfExport = False
                _targetRenderDpi = 150.0F
                btnPrintPdf.Visible = True
            End Try
        End Using
    End Sub

End Class
