''' <summary>
''' Draws a month calendar with a title, weekday headings and a fixed six-by-seven day grid, and
''' turns clicks on that grid back into dates. OnPaint and OnMouseClick each compute the same layout
''' from the client size and the same Sunday-based grid start, so a point hit in one maps to the
''' cell drawn by the other. Caller-set state (Holidays, HighlightedDates, CountedIndexMap,
''' TargetDate, Rolled, IsCourtDays, HighlightMode) only affects drawing until the next repaint,
''' which the navigation methods request through Invalidate. Clicks report the date with its counted
''' flag and its position in CountedIndexMap through DayClicked.
''' </summary>
Public Class CalendarView
    ' Required Properties
    Public Property DisplayMonth As Integer = Date.Today.Month
    Public Property DisplayYear As Integer = Date.Today.Year
    ''' <summary>
    ''' Lookups use each cell's Date part, so entries carrying a time of day never match a cell.
    ''' </summary>
    Public Property Holidays As New HashSet(Of Date)
    ''' <summary>
    ''' The callback is hidden from the designer and never serialized, so it must be assigned in
    ''' code; it is called once per grid cell on every paint, 42 times per repaint.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property GetHolidayNames As Func(Of Date, IEnumerable(Of String))
    ''' <summary>
    ''' Date.MinValue means no target, and no cell gets the target fill or border.
    ''' </summary>
    Public Property TargetDate As Date = Date.MinValue
    Public Property RawTargetDate As Date = Date.MinValue
    ''' <summary>
    ''' When set, the target cell is filled with RolledBack instead of TargetBack.
    ''' </summary>
    Public Property Rolled As Boolean = False

    ' Custom highlighting/formatting
    <System.ComponentModel.Browsable(False)>
    Public Property HighlightedDates As New HashSet(Of Date)
    ''' <summary>
    ''' Maps a counted date to the index passed with DayClicked; its Count is sent as the total.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property CountedIndexMap As New Dictionary(Of Date, Integer)
    ''' <summary>
    ''' Weekend and holiday shading is drawn only while this is True, in the form HighlightMode
    ''' selects.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property IsCourtDays As Boolean = False
    ''' <summary>
    ''' CellTint shades whole cells; any other value shades a box behind the day number instead.
    ''' </summary>
    Public Property HighlightMode As HighlightStyle = HighlightStyle.CellTint

    ' Visual styling
    Public Property TitleFont As Font = New Font("Segoe UI", 20, FontStyle.Bold)
    Public Property DayFont As Font = New Font("Segoe UI", 11, FontStyle.Regular)
    Public Property HeaderBack As Color = Color.White
    Public Property GridBack As Color = Color.White
    Public Property GridLine As Color = Color.Gainsboro
    ''' <summary>
    ''' These fills are translucent, so layers drawn over one cell blend rather than hide each
    ''' other.
    ''' </summary>
    Public Property WeekendBack As Color = Color.FromArgb(22, 0, 0, 0)
    Public Property HolidayBack As Color = Color.FromArgb(48, 255, 0, 0)
    Public Property RolledBack As Color = Color.FromArgb(120, 255, 240, 140)
    Public Property TargetBack As Color = Color.FromArgb(64, 30, 144, 255)
    Public Property TargetBorder As Color = Color.RoyalBlue
    Public Property CountedBack As Color = Color.FromArgb(90, 46, 204, 113)
    Public Property InMonthDayColor As Color = Color.Black
    Public Property OutMonthDayColor As Color = Color.Silver
    Public Property DayNumberBack As Color = Color.FromArgb(36, 0, 0, 0)
    Public Property DayNumberFore As Color = Color.Black

    Public Property SelectedDate As Date = Date.MinValue

    ''' <summary>
    ''' Index is -1 when the day is not counted or has no entry in CountedIndexMap.
    ''' </summary>
    Public Event DayClicked(ByVal day As Date, ByVal counted As Boolean, ByVal index As Integer, ByVal total As Integer)

    Public Sub New()
        DoubleBuffered = True
        BackColor = Color.White
        ' Keeps the control above the 200 by 150 size below which painting and clicks are skipped.
        MinimumSize = New Size(220, 180)
    End Sub

    ' NAVIGATION
    Public Sub NextMonth()
        ' Stepping from day 1 avoids month-end clamping, and December rolls to January of the next
        ' year.
        Dim x = New Date(DisplayYear, DisplayMonth, 1).AddMonths(1)
        DisplayYear = x.Year : DisplayMonth = x.Month
        Invalidate()
    End Sub

    Public Sub PreviousMonth()
        Dim x = New Date(DisplayYear, DisplayMonth, 1).AddMonths(-1)
        DisplayYear = x.Year : DisplayMonth = x.Month
        Invalidate()
    End Sub

    ''' <summary>
    ''' Neither value is checked; a month outside 1 to 12 makes the Date constructor in OnPaint
    ''' throw on the next repaint.
    ''' </summary>
    Public Sub GoToMonth(ByVal year As Integer, ByVal month As Integer)
        DisplayYear = year : DisplayMonth = month
        Invalidate()
    End Sub

    ' LAYOUT
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.Clear(BackColor)

        Dim r = ClientRectangle
        ' Too small to lay out the grid, so only the cleared background shows.
        If r.Width < 200 OrElse r.Height < 150 Then Return

        ' These sizes are repeated in OnMouseClick and must stay equal there or clicks land on the
        ' wrong day.
        Dim headerHeight = 40, dayHeaderHeight = 22, pad = 8
        Dim headerRect = New Rectangle(pad, pad, r.Width - pad * 2, headerHeight)
        Dim dayHeaderRect = New Rectangle(pad, headerRect.Bottom, r.Width - pad * 2, dayHeaderHeight)
        Dim gridRect = New Rectangle(pad, dayHeaderRect.Bottom + pad, r.Width - pad * 2, r.Height - (dayHeaderRect.Bottom + pad) - pad)

        ' TITLE
        Dim first = New Date(DisplayYear, DisplayMonth, 1)
        Dim monthTitle = first.ToString("MMMM yyyy")
        Using br As New SolidBrush(HeaderBack)
            g.FillRectangle(br, headerRect)
        End Using
        TextRenderer.DrawText(g, monthTitle, TitleFont, headerRect, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

        ' DAY HEADERS
        Dim dayCols = 7
        ' Flooring the column width can leave up to six unused pixels at the right of the grid,
        ' e.g. 300 px wide gives 42 px columns covering 294.
        Dim dayColW = CInt(Math.Floor(gridRect.Width / dayCols))
        Dim dayNames = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
        For c = 0 To 6
            Dim cell = New Rectangle(gridRect.Left + c * dayColW, dayHeaderRect.Top, dayColW, dayHeaderHeight)
            TextRenderer.DrawText(g, dayNames(c), DayFont, cell, Color.DimGray, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        Next

        ' GRID
        Dim firstDay = New Date(DisplayYear, DisplayMonth, 1)
        ' DayOfWeek counts from Sunday as 0, so a month starting on Wednesday (3) begins the grid
        ' three days earlier, on the preceding Sunday.
        Dim startOffset = CInt(firstDay.DayOfWeek) ' 0=Sun
        Dim gridStart = firstDay.AddDays(-startOffset)
        Dim rows = 6
        Dim rowH = CInt(Math.Floor(gridRect.Height / rows))

        Using gridPen As New Pen(GridLine)
            For row = 0 To rows - 1
                For col = 0 To dayCols - 1
                    Dim cell = New Rectangle(gridRect.Left + col * dayColW, gridRect.Top + row * rowH, dayColW, rowH)
                    Dim cellDate = gridStart.AddDays(row * 7 + col)
                    ' Comparing months alone is enough because the 42-day grid never reaches the
                    ' same month in another year.
                    Dim inMonth = (cellDate.Month = DisplayMonth)

                    ' Base cell & grid
                    Using br As New SolidBrush(GridBack)
                        g.FillRectangle(br, cell)
                    End Using

                    ' Day type flags
                    Dim isWeekend As Boolean = (cellDate.DayOfWeek = DayOfWeek.Saturday OrElse cellDate.DayOfWeek = DayOfWeek.Sunday)
                    ' Holidays and target are matched on the date part only.
                    Dim isHoliday As Boolean = (Holidays IsNot Nothing AndAlso Holidays.Contains(cellDate.Date))
                    Dim isTarget As Boolean = (TargetDate <> Date.MinValue AndAlso cellDate.Date = TargetDate.Date)

                    ' Background highlight for counted days
                    If HighlightedDates IsNot Nothing AndAlso HighlightedDates.Contains(cellDate.Date) Then
                        ' Counted days get a fixed light green first, so the court tints below
                        ' blend over it.
                        Using b = New SolidBrush(Color.FromArgb(64, 46, 204, 113))
                            g.FillRectangle(b, cell)
                        End Using
                    End If

                    ' Court weekend/holiday tint (only when CellTint style)
                    If IsCourtDays AndAlso HighlightMode = HighlightStyle.CellTint Then
                        ' A holiday on a weekend receives both tints, stacking the two translucent
                        ' colours.
                        If isWeekend Then
                            Using b = New SolidBrush(WeekendBack)
                                g.FillRectangle(b, cell)
                            End Using
                        End If
                        If isHoliday Then
                            Using b = New SolidBrush(HolidayBack)
                                g.FillRectangle(b, cell)
                            End Using
                        End If
                    End If

                    ' Counted overlay
                    If HighlightedDates IsNot Nothing AndAlso HighlightedDates.Contains(cellDate.Date) Then
                        Using b = New SolidBrush(CountedBack)
                            g.FillRectangle(b, cell)
                        End Using
                    End If

                    ' Day number
                    Dim numRect = New Rectangle(cell.Left + 6, cell.Top + 4, 28, 18)
                    ' Optional badge for weekend/holiday (NumberBadge style)
                    If HighlightMode = HighlightStyle.NumberBadge AndAlso IsCourtDays Then
                        ' When a day is both, the badge uses the holiday colour.
                        If isWeekend OrElse isHoliday Then
                            Dim b = Rectangle.Inflate(numRect, 8, 4)
                            Using br As New SolidBrush(If(isHoliday, HolidayBack, WeekendBack))
                                g.FillRectangle(br, b)
                            End Using
                        End If
                    End If
                    ' The day number is drawn before the target fill, so that fill tints the
                    ' number as well.
                    TextRenderer.DrawText(g, cellDate.Day.ToString(), DayFont, numRect, If(inMonth, InMonthDayColor, OutMonthDayColor), TextFormatFlags.VerticalCenter)

                    ' Target fill + border
                    If isTarget Then
                        ' In CellTint mode the whole cell is filled; otherwise a box padded around
                        ' the day number is.
                        Dim fill As Color = If(Rolled, RolledBack, TargetBack)
                        If HighlightMode = HighlightStyle.CellTint Then
                            Using b = New SolidBrush(fill)
                                g.FillRectangle(b, cell)
                            End Using
                        Else
                            Dim numPad = Rectangle.Inflate(numRect, 14, 8)
                            Using b = New SolidBrush(fill)
                                g.FillRectangle(b, numPad)
                            End Using
                        End If
                    End If

                    ' Holiday names (caller may provide)
                    Dim names As IEnumerable(Of String) = Nothing
                    If GetHolidayNames IsNot Nothing Then
                        ' A null result is treated below as no names.
                        names = GetHolidayNames.Invoke(cellDate.Date)
                    End If

                    ' At most two names are shown, one per line, in a smaller font; longer text is
                    ' cut with an ellipsis.
                    Dim names2 = If(names, Enumerable.Empty(Of String)()).Take(2).ToList()
                    If names2.Count > 0 Then
                        Dim joined = String.Join(Environment.NewLine, names2)
                        Dim textRect = New Rectangle(cell.Left + 4, cell.Top + 22, cell.Width - 8, cell.Height - 26)
                        Using f = New Font(DayFont.FontFamily, 8.5F, FontStyle.Regular)
                            Dim textColor As Color = Color.FromArgb(160, 0, 0, 0) ' ~0.6 opacity
                            TextRenderer.DrawText(
                                g, joined, f, textRect, textColor,
                                TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak Or TextFormatFlags.NoPadding)
                        End Using
                    End If

                    ' Draw border after holiday names so it isn't covered
                    If isTarget Then
                        Using p = New Pen(TargetBorder, 2)
                            ' Inset by three pixels so the two-pixel border stays inside the cell
                            ' and clear of the grid line.
                            Dim rr = Rectangle.Inflate(cell, -3, -3)
                            g.DrawRectangle(p, rr)
                        End Using
                    End If

                    ' Grid line
                    g.DrawRectangle(gridPen, cell)
                Next
            Next
        End Using
    End Sub

    ' CLICK -> pass Counted/Index
    Public Event DayCellClicked(ByVal d As Date, ByVal counted As Boolean, ByVal index0 As Integer)

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        Dim r = ClientRectangle
        ' Same size cutoff as painting, so clicks are ignored whenever nothing was drawn.
        If r.Width < 200 OrElse r.Height < 150 Then Return

        ' The header rectangle is not needed here; its height alone places the day-header row as
        ' in OnPaint.
        Dim headerH = 40, dayHeaderH = 22, pad = 8
        Dim dayHeaderRect = New Rectangle(pad, pad + headerH, r.Width - pad * 2, dayHeaderH)
        Dim gridRect = New Rectangle(pad, dayHeaderRect.Bottom + pad, r.Width - pad * 2, r.Height - (dayHeaderRect.Bottom + pad) - pad)
        If Not gridRect.Contains(e.Location) Then Return

        Dim dayCols = 7, rows = 6
        Dim dayColW = CInt(Math.Floor(gridRect.Width / dayCols))
        Dim rowH = CInt(Math.Floor(gridRect.Height / rows))
        ' Integer division gives the cell, and clamping sends the leftover right and bottom pixels
        ' to the last column or row, e.g. x offset 296 with 42 px columns gives 7, clamped to 6.
        Dim col = Math.Min(dayCols - 1, Math.Max(0, (e.X - gridRect.Left) \ dayColW))
        Dim row = Math.Min(rows - 1, Math.Max(0, (e.Y - gridRect.Top) \ rowH))

        Dim first = New Date(DisplayYear, DisplayMonth, 1)
        Dim startOffset = CInt(first.DayOfWeek)
        Dim gridStart = first.AddDays(-startOffset)
        Dim clicked = gridStart.AddDays(row * 7 + col).Date

        Dim isCounted = (HighlightedDates IsNot Nothing AndAlso HighlightedDates.Contains(clicked))
        Dim idx = -1
        ' The total is the map's size even when the clicked day is not counted.
        Dim total = If(CountedIndexMap IsNot Nothing, CountedIndexMap.Count, 0)
        If isCounted AndAlso CountedIndexMap IsNot Nothing AndAlso CountedIndexMap.ContainsKey(clicked) Then
            idx = CountedIndexMap(clicked)
        End If

        ' Out-of-month days in the grid are reported too, with their own dates.
        RaiseEvent DayClicked(clicked, isCounted, idx, total)
    End Sub
End Class
