''' <summary>
''' Edits holidays one year at a time in a grid over a DataTable rebuilt from the HolidayStore, and
''' writes each year back to the store as a whole list of yyyy-MM-dd and name entries.
''' ReloadAllYears loads every year into _table. ApplyYearFilter narrows _view to the year in
''' nudYear and keeps one blank row there for typing. A year is saved by SaveCurrentYear after each
''' cell edit, or by SaveYearFromTable when the spinner changes, rows are deleted or the form
''' closes. The _loading and _isSaving flags stop grid and spinner events from validating, filtering
''' or saving while the table is swapped or written, and the menu utilities that rebuild the grid
''' from the store save the grid first through SaveGridBefore.
''' </summary>
Public Class FrmHolidaySheet

    ''' <summary>
    ''' Each save calls ReplaceYear, so the list written for a year replaces whatever the store held
    ''' for that year.
    ''' </summary>
    Private ReadOnly _store As HolidayStore
    ''' <summary>
    ''' Holds the rows of every year, with Date kept as MM/dd/yyyy text after a reload;
    ''' ReloadAllYears swaps in a new instance, so no reference to an old table may be kept.
    ''' </summary>
    Private _table As DataTable
    ''' <summary>
    ''' Set in the constructor to the current year and the year five after it.
    ''' </summary>
    Private _minYear, _maxYear As Integer
    ''' <summary>
    ''' True while the table is rebuilt or rows are deleted; ApplyYearFilter, CellValidating and the
    ''' spinner handler return early while it is set, and SaveCurrentYear returns True without
    ''' saving.
    ''' </summary>
    Private _loading As Boolean = False
    Private _view As DataView

    ''' <summary>
    ''' Re-entry guard for SaveCurrentYear and SaveAllRows: a call made while a save is running
    ''' returns True at once without writing.
    ''' </summary>
    Private _isSaving As Boolean = False

    ''' <summary>
    ''' The year whose rows were last shown; the spinner handler and FormClosing save this year,
    ''' because when ValueChanged fires nudYear already holds the new year.
    ''' </summary>
    Private _lastYear As Integer

    ' track cleared years

    Private ReadOnly _userClearedYear As New HashSet(Of Integer)()

    ''' <summary>
    ''' Only keeps the store and the year bounds; the table, view and grid columns are built in
    ''' Load, so nothing that touches them can run before the form loads.
    ''' </summary>
    Public Sub New(store As HolidayStore)
        InitializeComponent()
        _store = store
        _minYear = Date.Today.Year
        _maxYear = _minYear + 5
    End Sub

    ''' <summary>
    ''' True when a grid row or a saved entry of the given year has the same calendar date and a
    ''' name equal ignoring case; for example, a grid row 07/04/2025 "independence day" matches d =
    ''' 2025-07-04 with name "Independence Day". Grid rows count only when Year, Date and Name are
    ''' all filled and Year parses as a whole number, and the year argument only chooses which store
    ''' list is searched.
    ''' </summary>
    Private Function IsDuplicateHoliday(year As Integer, d As Date, name As String) As Boolean
        ' 1) Check rows currently typed in the grid (not saved yet)
        For Each row As DataGridViewRow In dgv.Rows
            If row.IsNewRow Then Continue For
            Dim ySt As String = $"{row.Cells("Year").Value}".Trim
            Dim sDate As String = $"{row.Cells("Date").Value}".Trim
            Dim sName As String = $"{row.Cells("HolidayName").Value}".Trim

            If ySt <> "" AndAlso sDate <> "" AndAlso sName <> "" Then
                Dim yCell As Integer
                Dim dCell As Date
                If Integer.TryParse(ySt, yCell) AndAlso DateTime.TryParse(sDate, dCell) Then
                    If dCell.Date = d.Date AndAlso sName.Equals(name, StringComparison.OrdinalIgnoreCase) Then
                        Return True
                    End If
                End If
            End If
        Next

        ' 2) Check already-saved entries for the same year
        Dim savedList = _store.GetEntriesForYear(year)
        ' Saved dates are parsed with DateTime.TryParse, and entries whose date does not parse are
        ' passed over.
        For Each e In savedList
            Dim sDate As String = e.date
            Dim sName As String = e.name

            Dim dCell As Date
            If DateTime.TryParse(sDate, dCell) Then
                If dCell.Date = d.Date AndAlso sName.Equals(name, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Saves _lastYear from the whole table, not only the view; an invalid row shows
    ''' SaveYearFromTable's message and keeps the form open so it can be fixed.
    ''' </summary>
    Private Sub FrmHolidaySheet_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Save the year you were editing so you don't lose it.
        If Not SaveYearFromTable(_lastYear) Then
            e.Cancel = True
        End If
    End Sub

    ' Saves only the selected year from the grid into the HolidayStore.
    Private Function SaveCurrentYear(Optional rebind As Boolean = True) As Boolean
        ' A save already running or a reload in progress counts as success, so callers such as
        ' SaveGridBefore go on without a message.
        If _isSaving OrElse _loading Then Return True
        _isSaving = True
        Try
            ' The year comes from the spinner, not from the rows; every non-blank row must carry a
            ' date in this year or nothing is saved.
            Dim y As Integer = Convert.ToInt32(nudYear.Value)

            ' flush any active edit so it lands in the DataView/Table
            dgv.EndEdit()
            dgv.CommitEdit(DataGridViewDataErrorContexts.Commit)

            Dim newList As New List(Of HolidayEntry)

            ' read rows from the VIEW (this includes rows just added by the user)
            For i As Integer = 0 To _view.Count - 1
                Dim rv As DataRowView = _view(i)

                ' skip if these cells aren't present (e.g., a new row you're still typing)
                Dim sDate As String = $"{rv("Date")}".Trim()
                Dim sName As String = $"{rv("Name")}".Trim()
                ' Rows with neither date nor name are the blank typing row from AddBlankRow and
                ' are skipped; a row with only one of them fails below.
                If sDate = "" AndAlso sName = "" Then Continue For

                Dim d As Date
                ' Any bad row aborts the whole year before ReplaceYear, so the store keeps its
                ' previous list; with 2025 selected, a row dated 01/02/2026 returns False and
                ' writes nothing. The Finally still clears _isSaving.
                If Not TryParseHolidayDate(sDate, d) OrElse d.Year <> y OrElse sName = "" Then
                    ' bad row → don’t save this year
                    Return False
                End If

                ' Dates are stored as yyyy-MM-dd whatever form was typed, so 7/4/2025 is written
                ' as 2025-07-04.
                newList.Add(New HolidayEntry With {
                .date = d.ToString("yyyy-MM-dd"),
                .name = sName
            })
            Next

            ' persist the year
            _store.ReplaceYear(y, newList)

            ' Without rebind the grid keeps its rows and edit state, which CellEndEdit and
            ' SaveGridBefore rely on; with rebind the table is rebuilt from the store.
            If rebind Then
                ' keep everything snappy but consistent
                ReloadAllYears()
                ApplyYearFilter()
            End If

            Return True
        Finally
            _isSaving = False
        End Try
    End Function
    ''' <summary>
    ''' Validates every grid row and replaces each year found; any bad row is shaded, the first one
    ''' selected, and nothing is written. The grid holds the filtered view, so it normally reads
    ''' only the selected year's rows.
    ''' </summary>
    Private Function SaveAllRows() As Boolean
        If Me.IsDisposed OrElse dgv Is Nothing Then Return True
        If _isSaving Then Return True
        _isSaving = True
        Try
            Dim updates As New Dictionary(Of Integer, List(Of HolidayEntry))
            Dim badRows As New List(Of Integer)

            For Each row As DataGridViewRow In dgv.Rows
                If row.IsNewRow Then Continue For

                Dim yearSt As String = $"{row.Cells("Year").Value}".Trim()
                Dim dateSt As String = $"{row.Cells("Date").Value}".Trim()
                Dim nameSt As String = $"{row.Cells("HolidayName").Value}".Trim()

                ' Treat totally-empty rows as no-ops (don’t mark bad, don’t touch store)
                If yearSt = "" AndAlso dateSt = "" AndAlso nameSt = "" Then
                    Continue For
                End If

                Dim yNum As Integer
                Dim dVal As Date
                Dim okYear As Boolean = Integer.TryParse(yearSt, yNum)
                Dim okDate As Boolean = TryParseHolidayDate(dateSt, dVal)
                Dim okName As Boolean = (nameSt <> "")

                ' For example Year "2025" with Date "13/01/2025" fails TryParseHolidayDate, since
                ' there is no month 13, and the row is marked.
                If Not (okYear AndAlso okDate AndAlso okName) Then
                    ' Mark bad
                    badRows.Add(row.Index)
                    row.DefaultCellStyle.BackColor = Color.MistyRose
                    Continue For
                End If

                ' clear any bad highlight (if previously marked)
                row.DefaultCellStyle.BackColor = Color.White

                ' The grouping key is the date's year, so a row with Year 2025 and Date 01/01/2026
                ' is written into 2026; the Year cell only has to parse as a whole number.
                If Not updates.ContainsKey(dVal.Year) Then
                    updates(dVal.Year) = New List(Of HolidayEntry)
                End If
                updates(dVal.Year).Add(New HolidayEntry With {.date = dVal.ToString("yyyy-MM-dd"), .name = nameSt})
            Next

            ' Validation is all-or-nothing: the store is touched only when no row failed.
            If badRows.Count > 0 Then
                Dim firstBadIdx As Integer = badRows(0)
                dgv.ClearSelection()
                If firstBadIdx >= 0 AndAlso firstBadIdx < dgv.Rows.Count Then
                    dgv.Rows(firstBadIdx).Selected = True
                    dgv.CurrentCell = dgv.Rows(firstBadIdx).Cells(0)
                End If
                MessageBox.Show(
            "Please fix highlighted rows before continuing." & Environment.NewLine &
            "Each row needs Year, Date (MM/dd/yyyy or yyyy-MM-dd), and Holiday Name.",
            "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' ReplaceYear is called only for years found in the rows, so other stored years are
            ' left alone and a year whose rows are all blank is not written.
            For Each kvp In updates
                _store.ReplaceYear(kvp.Key, kvp.Value)
            Next
            ReloadAllYears()
            Return True
        Finally
            _isSaving = False
        End Try
    End Function


    ''' <summary>
    ''' Order matters: the table and view must exist before BindGrid binds them, and the spinner
    ''' range and value are set after the first reload.
    ''' </summary>
    Private Sub FrmHolidaySheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BuildTable()
        BindGrid()
        ReloadAllYears()
        nudYear.Minimum = Date.Today.Year - 20
        nudYear.Maximum = Date.Today.Year + 20
        nudYear.Value = Date.Today.Year

        ' Set only once the spinner holds the current year, so the first year change saves the
        ' year then shown.
        _lastYear = CInt(nudYear.Value)

        ' A rebind, not only a new filter: under Mono the grid keeps the empty view of year 0 from
        ' the first ReloadAllYears until it is bound again.
        ReloadAllYears()
    End Sub

    ''' <summary>
    ''' Builds the first table and view that BindGrid binds; its columns must match the ones
    ''' ReloadAllYears creates, since the grid columns and row filter refer to Year, Date and Name
    ''' by name.
    ''' </summary>
    Private Sub BuildTable()
        _table = New DataTable("Holidays")
        _table.Columns.Clear()
        _table.Columns.Add("Year", GetType(Integer))
        _table.Columns.Add("Date", GetType(String))
        _table.Columns.Add("Name", GetType(String))
        _view = New DataView(_table)
        _view.AllowNew = True
        _view.AllowEdit = True
        _view.AllowDelete = True
    End Sub
    ' Filters the DataView by the selected year.
    Private Sub ApplyYearFilter()
        ' Returns while _loading so a reload can set DataSource without filtering a half-built
        ' view; ReloadAllYears calls it again once the flag is cleared.
        If _loading OrElse _view Is Nothing Then Return
        Dim selectedYear As Integer = CInt(nudYear.Value)
        ' Rows of other years stay in _table, only hidden, so SaveYearFromTable can still read
        ' them by year.
        _view.RowFilter = $"Convert(Year, 'System.Int32') = {selectedYear}"
        ' New rows take the selected year, so they stay in the filtered view. No Sort: the store
        ' keeps each year in date order, and a Sort makes Mono rebuild the grid in mid-edit.
        _table.Columns("Year").DefaultValue = selectedYear
        AddBlankRow()
    End Sub

    ''' <summary>
    ''' Keeps one blank row of the selected year in the view, where a new holiday is typed: the
    ''' grid's own new row fails under Mono. Saves skip rows with neither date nor name.
    ''' </summary>
    Private Sub AddBlankRow()
        ' A row counts as blank when Date and Name together trim to empty (DBNull formats as ""),
        ' so at most one new row is added per call, and it takes Year from the column default.
        If Not _view.Cast(Of DataRowView)().Any(Function(v) $"{v("Date")}{v("Name")}".Trim() = "") Then _table.Rows.Add(_table.NewRow())
    End Sub

    ''' <summary>
    ''' Reads the year's rows from the whole table with Select, so it works for the year being left
    ''' even after the view was re-filtered. Deleted rows are not returned and blank rows are
    ''' skipped; any invalid row shows a message and returns False with the store unchanged.
    ''' </summary>
    Private Function SaveYearFromTable(year As Integer) As Boolean
        Dim rows = _table.Select($"Year = {year}")
        Dim newList As New List(Of HolidayEntry)
        For Each dr As DataRow In rows
            Dim ds As String = $"{dr("Date")}".Trim()
            Dim nm As String = $"{dr("Name")}".Trim()
            If ds = "" AndAlso nm = "" Then Continue For

            Dim d As Date
            ' For year 2025 a row of 12/31/2024 fails the year check even though the date itself
            ' parses.
            If Not TryParseHolidayDate(ds, d) OrElse d.Year <> year OrElse nm = "" Then
                MessageBox.Show($"Year {year}: invalid row found. Fix before leaving this year.",
                            "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            newList.Add(New HolidayEntry With {.date = d.ToString("yyyy-MM-dd"), .name = nm})
        Next

        Dim existing = _store.GetEntriesForYear(year)

        ' If blank now but we previously had entries AND user did not explicitly delete them,
        ' treat this as a transient state (do NOT wipe persisted data).
        If newList.Count = 0 AndAlso existing.Count > 0 AndAlso Not _userClearedYear.Contains(year) Then
            ' Example: 2025 has three saved entries and the table shows no rows for it; the store
            ' keeps all three unless DeleteSelectedRows has put 2025 in _userClearedYear.
            Return True
        End If

        ' The whole list is written; an empty list reaches here only for a year the user cleared
        ' or one with nothing saved.
        _store.ReplaceYear(year, newList)
        Return True
    End Function


    ''' <summary>
    ''' Both keys are handled here and their key press suppressed so the grid does nothing further
    ''' with them; Delete goes through the confirmation in DeleteSelectedRows.
    ''' </summary>
    Private Sub dgv_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.A Then
            dgv.SelectAll()
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Delete Then
            DeleteSelectedRows()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected rows from the table after confirmation, marks the year as cleared when
    ''' no row with a date or name is left, then saves the year and rebuilds the grid.
    ''' </summary>
    Private Sub DeleteSelectedRows()
        If dgv.SelectedRows.Count = 0 Then Return

        Dim answer = MessageBox.Show(
        $"Delete {dgv.SelectedRows.Count} selected holiday(s)?",
        "Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

        If answer <> DialogResult.OK Then Exit Sub

        ' Keeps grid events raised by the deletions from validating or filtering.
        _loading = True
        Try
            ' Rows are deleted from the highest grid index down, so removing one does not shift
            ' the rows still waiting.
            Dim dataRows = dgv.SelectedRows.Cast(Of DataGridViewRow) _
                                        .Where(Function(r) Not r.IsNewRow) _
                                        .OrderByDescending(Function(r) r.Index) _
                                        .ToList()
            For Each r In dataRows
                ' DataRowView.Delete removes an added row outright and marks a loaded row Deleted;
                ' either way Select below no longer returns it.
                CType(r.DataBoundItem, DataRowView).Delete()
            Next
        Finally
            _loading = False
        End Try
        Dim y As Integer = CInt(nudYear.Value)

        ' Mark if the year is now blank
        Dim remain = _table.Select($"Year = {y}")
        ' The blank typing row has neither date nor name, so a year left with only that row counts
        ' as cleared; deleting both holidays of 2025 adds 2025 to _userClearedYear, and the save
        ' below writes an empty list.
        If Not remain.Any(Function(dr)
                              Return $"{dr("Date")}".Trim() <> "" OrElse
                                     $"{dr("Name")}".Trim() <> ""
                          End Function) Then
            ' year is now blank “for real”
            _userClearedYear.Add(y)
        End If

        ' Reflect into model + save instantly.
        If SaveYearFromTable(y) Then
            ' A full rebuild follows a successful save so the table matches the store again; on
            ' failure the rows stay deleted in the table and SaveYearFromTable's message has been
            ' shown.
            ReloadAllYears()
            ApplyYearFilter()
            ' Under Mono a rebind takes the keyboard from the grid.
            dgv.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Columns are defined by hand; the name column is called HolidayName in the grid but bound to
    ''' the table's Name field, so grid code reads Cells("HolidayName") while table and view code
    ''' read "Name".
    ''' </summary>
    Private Sub BindGrid()
        dgv.AutoGenerateColumns = False
        dgv.Columns.Clear()

        ' Year column
        dgv.Columns.Add(New DataGridViewTextBoxColumn With {
        .Name = "Year",
        .DataPropertyName = "Year",
        .HeaderText = "Year",
        .Width = 70
    })

        ' Date column: internally yyyy-MM-dd, displayed as mm/dd/yyyy
        dgv.Columns.Add(New DataGridViewTextBoxColumn With {
        .Name = "Date",
        .DataPropertyName = "Date",
        .HeaderText = "Date (mm/dd/yyyy)",
        .Width = 180
    })

        ' Name column
        dgv.Columns.Add(New DataGridViewTextBoxColumn With {
        .Name = "HolidayName",
        .DataPropertyName = "Name",
        .HeaderText = "Holiday Name",
        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    })

        dgv.DataSource = _view
        dgv.ReadOnly = False
        ' AddBlankRow's row stands for the grid's new row, and dgv_KeyDown alone deletes: Mono's
        ' grid would delete again after it.
        dgv.AllowUserToAddRows = False
        dgv.AllowUserToDeleteRows = False
        dgv.RowHeadersVisible = True
        dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv.MultiSelect = True
        dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(245, 248, 252)
    End Sub

    ''' <summary>
    ''' Only changes what is shown: any Date value DateTime.TryParse reads under the current culture
    ''' is displayed as MM/dd/yyyy, while the cell keeps its own text.
    ''' </summary>
    Private Sub dgv_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
    Handles dgv.CellFormatting
        If dgv.Columns(e.ColumnIndex).Name = "Date" AndAlso e.Value IsNot Nothing Then
            Dim d As Date
            If DateTime.TryParse(e.Value.ToString.Trim(), d) Then
                e.Value = d.ToString("MM/dd/yyyy")
                e.FormattingApplied = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole table from the store and binds a new view, so grid rows not yet written
    ''' to the store are dropped, which is why the menu utilities save through SaveGridBefore first.
    ''' Entries whose date is not exact yyyy-MM-dd are left out, and Year comes from the parsed date
    ''' rather than the store's year key.
    ''' </summary>
    Private Sub ReloadAllYears()
        _loading = True
        Try
            ' 1) Build a fresh table (NOT assigned to _table yet)
            Dim newTable As New DataTable("Holidays")
            newTable.Columns.Add("Year", GetType(Integer))
            newTable.Columns.Add("Date", GetType(String))
            newTable.Columns.Add("Name", GetType(String))

            ' 2) Fill it from the store
            For Each year As Integer In _store.GetAllYears()
                Dim list = _store.GetEntriesForYear(year)
                For Each e In list
                    Dim d As Date
                    If DateTime.TryParseExact(e.date, "yyyy-MM-dd",
                                              Globalization.CultureInfo.InvariantCulture,
                                              Globalization.DateTimeStyles.None, d) Then
                        Dim r = newTable.NewRow()
                        r("Year") = d.Year
                        ' CellEndEdit writes typed dates back in this same form, so Date text in
                        ' the table is normally MM/dd/yyyy.
                        r("Date") = d.ToString("MM/dd/yyyy") ' display format
                        r("Name") = e.name
                        newTable.Rows.Add(r)
                    End If
                Next
            Next

            ' 3) Accept changes on the new table
            newTable.AcceptChanges()

            ' 4) Swap everything over in one step
            _table = newTable
            ' The new view has no filter and the Year default belonged to the old table's column;
            ' the ApplyYearFilter call after the Finally puts both back along with the blank row.
            _view = New DataView(_table)
            _view.AllowNew = True
            _view.AllowEdit = True
            _view.AllowDelete = True

            ' 5) Rebind the grid
            dgv.DataSource = Nothing
            dgv.DataSource = _view
        Finally
            ' Cleared before ApplyYearFilter, which returns early while _loading is set.
            _loading = False
        End Try

        ' 6) Re-apply the active year filter
        ApplyYearFilter()
    End Sub
    ''' <summary>
    ''' Returns the trimmed cell text, with DBNull and Nothing giving "", or "" when the grid has no
    ''' column of that name.
    ''' </summary>
    Private Function CellText(row As DataGridViewRow, colName As String) As String
        If dgv.Columns.Contains(colName) Then
            Return $"{row.Cells(colName).Value}".Trim()
        Else
            ' this sheet doesn’t have that column
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Also resets shading, so a row that becomes valid loses its earlier mark.
    ''' </summary>
    Private Sub Highlight(row As DataGridViewRow, bad As Boolean)
        row.DefaultCellStyle.BackColor = If(bad, Color.MistyRose, Color.White)
    End Sub

    ' Accepts mm/dd/yyyy or yyyy-MM-dd
    Private Function TryParseHolidayDate(s As String, ByRef d As Date) As Boolean
        ' Matching is exact against three patterns under en-US, so the result does not follow the
        ' user's culture; "7/4/2025" matches M/d/yyyy, "2025–07–04" with en dashes becomes
        ' 2025-07-04 before matching, and "04.07.2025" fails.
        If s Is Nothing Then Return False

        ' 1) Replace TAB with space (handles copy-paste from Excel)
        Dim cleaned = s.Replace(vbTab, " ").Trim()

        ' 2) Remove BOM if it exists (some CSVs include this char)
        If cleaned.Length > 0 AndAlso AscW(cleaned(0)) = &HFEFF Then
            cleaned = cleaned.Substring(1)
        End If

        ' 3) Normalize non-standard dash characters
        cleaned = cleaned.Replace("–", "-").Replace("—", "-").Replace("−", "-")

        ' 4) Allow tolerant input formats
        Dim formats = {"MM/dd/yyyy", "M/d/yyyy", "yyyy-MM-dd"}
        Return Date.TryParseExact(
        cleaned,
        formats,
        Globalization.CultureInfo.GetCultureInfo("en-US"),
        Globalization.DateTimeStyles.AllowWhiteSpaces,
        d
    )
    End Function
    ''' <summary>
    ''' Runs before the typed value is committed; e.Cancel keeps the user in the cell until the date
    ''' parses and falls in the spinner's year, so with 2025 selected typing 2026-01-01 sets the row
    ''' error and cancels. Empty dates and any name are accepted here, and the Year column is not
    ''' checked.
    ''' </summary>
    Private Sub dgv_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv.CellValidating
        If _loading OrElse dgv.Rows(e.RowIndex).IsNewRow Then Exit Sub
        Dim colName = dgv.Columns(e.ColumnIndex).Name
        ' FormattedValue is the text as typed, before it reaches the Date field.
        Dim val As String = If(e.FormattedValue Is Nothing, "", e.FormattedValue.ToString().Trim())

        ' === VALIDATE DATE FORMAT ===
        If colName = "Date" Then
            If val = "" Then Return
            Dim d As Date
            If Not TryParseHolidayDate(val, d) Then
                dgv.Rows(e.RowIndex).ErrorText = "Date must be valid (e.g., 2025-07-04)"
                e.Cancel = True
                Return
            End If
            If d.Year <> CInt(nudYear.Value) Then
                dgv.Rows(e.RowIndex).ErrorText = "Date's year must match the selected year."
                e.Cancel = True
                Return
            End If
            dgv.Rows(e.RowIndex).ErrorText = ""
            Return
        End If

        If colName = "HolidayName" Then
            dgv.Rows(e.RowIndex).ErrorText = ""
            Return
        End If
    End Sub

    ''' <summary>
    ''' Rewrites a parsed date as MM/dd/yyyy, so 2025-07-04 typed becomes 07/04/2025 in the table;
    ''' text that does not parse is left as typed.
    ''' </summary>
    Private Sub dgv_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) _
    Handles dgv.CellEndEdit
        ' UI feedback: clear previous errors
        dgv.Rows(e.RowIndex).ErrorText = ""

        ' Fix up the Date cell format, if user typed loosely (this actually writes the formatted date back to the grid)
        If dgv.Columns(e.ColumnIndex).Name = "Date" Then
            Dim sDate As String = $"{dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value}".Trim()
            Dim d As Date
            If TryParseHolidayDate(sDate, d) Then
                dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = d.ToString("MM/dd/yyyy")
            End If
        End If

        ' Commit row immediately to the store
        ' BeginInvoke so the DataGridView finishes UI work (prevents cancel beeps)

        BeginInvoke(New MethodInvoker(Sub()
                                          ' do NOT full rebind; persist without touching the grid
                                          SaveCurrentYear(rebind:=False)
                                          ' Once the former blank row has text, AddBlankRow adds a
                                          ' fresh one. The save's result is ignored here, so a row
                                          ' with a date but no name yet is simply not written
                                          ' until it is complete.
                                          AddBlankRow()
                                      End Sub))
    End Sub

    ''' <summary>
    ''' Shading is recomputed from the cell text on every paint, so it follows edits without a
    ''' separate pass; blank rows stay white, and a date outside the selected year counts as bad, as
    ''' in CellValidating and SaveCurrentYear.
    ''' </summary>
    Private Sub dgv_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs) Handles dgv.RowPrePaint
        Dim row = dgv.Rows(e.RowIndex)

        If row.IsNewRow Then
            Exit Sub
        End If

        ' Read current row values (trimmed)
        Dim sDate As String = CellText(row, "Date")
        Dim sName As String = CellText(row, "HolidayName")

        ' Skip completely empty rows — don't highlight them
        If String.IsNullOrWhiteSpace(sDate) AndAlso String.IsNullOrWhiteSpace(sName) Then
            Highlight(row, False)
            Exit Sub
        End If

        ' Validate row
        Dim d As Date
        Dim goodName As Boolean = (sName <> "")
        ' The year is judged through the date's year below, not the Year cell.
        Dim goodYear As Boolean = True
        Dim goodDate As Boolean = TryParseHolidayDate(sDate, d) AndAlso d.Year = CInt(nudYear.Value)

        ' For HOLIDAY sheet, check all fields
        Dim ok = goodYear AndAlso goodDate AndAlso goodName

        ' Highlight bad rows
        Highlight(row, Not ok)
    End Sub

    ''' <summary>
    ''' Same checks as SaveAllRows but with a report: bad rows are shaded, the first selected and
    ''' nothing written; otherwise each year found is replaced and the counts shown, such as "Saved
    ''' 3 holiday(s) across 1 year(s)." Rows are grouped by the date's year, not the Year cell.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        Dim badRows As New List(Of Integer)
        Dim updates As New Dictionary(Of Integer, List(Of HolidayEntry))

        For Each row As DataGridViewRow In dgv.Rows
            If row.IsNewRow Then Continue For

            Dim yearSt As String = $"{row.Cells("Year").Value}".Trim()
            Dim dateSt As String = $"{row.Cells("Date").Value}".Trim()
            Dim nameSt As String = $"{row.Cells("HolidayName").Value}".Trim()

            If yearSt = "" AndAlso dateSt = "" AndAlso nameSt = "" Then Continue For

            Dim yNum As Integer
            Dim dVal As Date
            Dim okYear As Boolean = Integer.TryParse(yearSt, yNum)
            Dim okDate As Boolean = TryParseHolidayDate(dateSt, dVal)
            Dim okName = nameSt <> ""

            If Not (okYear AndAlso okDate AndAlso okName) Then
                badRows.Add(row.Index)
                row.DefaultCellStyle.BackColor = Color.MistyRose
            Else
                row.DefaultCellStyle.BackColor = Color.White
                If Not updates.ContainsKey(dVal.Year) Then updates(dVal.Year) = New List(Of HolidayEntry)
                updates(dVal.Year).Add(New HolidayEntry With {
                .date = dVal.ToString("yyyy-MM-dd"),
                .name = nameSt
            })
            End If
        Next

        If badRows.Count > 0 Then
            Dim firstBadIdx As Integer = badRows(0)
            dgv.ClearSelection()
            If firstBadIdx >= 0 AndAlso firstBadIdx < dgv.Rows.Count Then
                dgv.Rows(firstBadIdx).Selected = True
                dgv.CurrentCell = dgv.Rows(firstBadIdx).Cells(0)
            End If
            MessageBox.Show(
            "Please fix highlighted rows before saving." & Environment.NewLine &
            "Each row needs Year, Date (MM/dd/yyyy or yyyy-MM-dd), and Holiday Name.",
            "Validation",
            MessageBoxButtons.OK,
            MessageBoxIcon.Warning)
            Exit Sub
        End If

        For Each kvp In updates
            _store.ReplaceYear(kvp.Key, kvp.Value)
        Next

        MessageBox.Show(
        $"Saved {updates.Values.Sum(Function(lst) lst.Count)} holiday(s) across {updates.Count} year(s).",
        "Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ReloadAllYears()
        ApplyYearFilter()
    End Sub

    ''' <summary>
    ''' Closing goes through FormClosing, which cancels it when the current year has an invalid row.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Swallows errors raised when a cell value cannot be pushed to the table, such as text in the
    ''' Integer Year column, with no message shown.
    ''' </summary>
    Private Sub dgv_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
    Handles dgv.DataError
        e.ThrowException = False ' Graceful error handling
    End Sub

    ''' <summary>
    ''' Reads lines of date,name or year,date,name and appends new entries per year, taking the year
    ''' always from the date. A line is skipped when blank, when its date does not parse, when its
    ''' name is empty, or when the same date and name, ignoring case, is already in the store or
    ''' earlier in the file. Each year that gets additions is merged, de-duplicated and sorted
    ''' before ReplaceYear, then the grid is rebuilt and a summary shown.
    ''' </summary>
    Private Sub ImportCsvAllYears(filePath As String)
        ' 1) Read lines
        Dim lines = IO.File.ReadAllLines(filePath, System.Text.Encoding.UTF8)

        ' Separate buckets so we can compare dups per year
        Dim newByYear As New Dictionary(Of Integer, List(Of HolidayEntry))

        ' Existing signatures (per year) to catch duplicates vs current store:
        '   signature = "yyyy-MM-dd|<name>"
        Dim existingSigsByYear As New Dictionary(Of Integer, HashSet(Of String))
        ' Stored names are trimmed for the signature, as file names are, so " Memorial Day" in the
        ' store matches "Memorial Day" in the file.
        For Each yr In _store.GetAllYears()
            Dim existing = _store.GetEntriesForYear(yr)
            Dim sigSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each e In existing
                Dim dt As Date
                If DateTime.TryParseExact(e.date, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                    sigSet.Add($"{dt:yyyy-MM-dd}|{e.name.Trim()}")
                End If
            Next
            If sigSet.Count > 0 Then existingSigsByYear(yr) = sigSet
        Next

        Dim imported As Integer = 0
        Dim skippedDate As Integer = 0
        Dim skippedInvalid As Integer = 0
        Dim skippedDupVsStore As Integer = 0

        For idx As Integer = 0 To lines.Length - 1
            Dim rawLine = lines(idx)
            If String.IsNullOrWhiteSpace(rawLine) Then Continue For

            ' Skip header rows (very loose check)
            Dim lowerLine = rawLine.ToLowerInvariant()
            ' Only the first line can be a header, and any first line whose lowercase text
            ' contains year, date or name is skipped.
            If idx = 0 AndAlso (lowerLine.Contains("year") OrElse lowerLine.Contains("date") OrElse lowerLine.Contains("name")) Then
                ' Assume it's a header row, skip
                Continue For
            End If

            ' Split the line (handles commas inside quotes):
            Dim parts = SplitCsvSmart(rawLine)

            ' A line with no comma gives one field and counts as invalid.
            If parts.Length < 2 Then
                skippedInvalid += 1
                Continue For
            End If

            Dim d As Date
            Dim holidayName As String
            Dim yg As Integer

            ' The three-field layout is chosen only when the first field is a whole number:
            ' "2025,07/04/2025,Independence Day" reads date 07/04/2025 and name Independence Day,
            ' while "07/04/2025,Independence Day,x" uses the first two fields and ignores the
            ' rest.
            If parts.Length >= 3 AndAlso Integer.TryParse(parts(0).Trim(), yg) Then
                If Not TryParseHolidayDate(parts(1), d) Then
                    skippedDate += 1
                    Continue For
                End If
                ' Surrounding quotes are trimmed as well, for fields SplitCsvSmart did not
                ' unquote.
                holidayName = parts(2).Trim().Trim(""""c)
                ' The year field is replaced by the date's year, so "2024,07/04/2025,..." lands in
                ' 2025.
                yg = d.Year
            Else
                If Not TryParseHolidayDate(parts(0), d) Then
                    skippedDate += 1
                    Continue For
                End If
                holidayName = parts(1).Trim().Trim(""""c)
                yg = d.Year
            End If

            If holidayName = "" Then
                skippedInvalid += 1
                Continue For
            End If

            If Not existingSigsByYear.ContainsKey(yg) Then
                existingSigsByYear(yg) = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            End If

            ' Compared ignoring case, so 2025-07-04|independence day matches a stored
            ' 2025-07-04|Independence Day.
            Dim sig = $"{d:yyyy-MM-dd}|{holidayName}"

            ' Duplicate vs existing storage?
            If existingSigsByYear(yg).Contains(sig) Then
                skippedDupVsStore += 1
                Continue For
            End If

            ' Add to this year's bucket
            If Not newByYear.ContainsKey(yg) Then newByYear(yg) = New List(Of HolidayEntry)
            newByYear(yg).Add(New HolidayEntry With {.date = d.ToString("yyyy-MM-dd"), .name = holidayName})
            existingSigsByYear(yg).Add(sig)               ' also checks in-file duplicates
            imported += 1
        Next

        ' 4) Commit + reload + filter selected year
        For Each kvp In newByYear
            ' Append new items to existing entries for each year
            Dim combined = _store.GetEntriesForYear(kvp.Key)
            ' Existing entries come first, so when g.First() is kept a stored entry wins over an
            ' imported one with the same date and name.
            combined.AddRange(kvp.Value)

            ' Deduplicate on (date,name) and sort chronologically
            Dim finalList = combined _
                        .GroupBy(Function(h) $"{h.date}|{h.name}",
                                 StringComparer.OrdinalIgnoreCase) _
                        .Select(Function(g) g.First()) _
                        .OrderBy(Function(h)
                                     ' Dates that are not yyyy-MM-dd sort as Date.MinValue, ahead
                                     ' of every real date.
                                     Dim d As Date
                                     If DateTime.TryParseExact(h.date, "yyyy-MM-dd",
                                                               Globalization.CultureInfo.InvariantCulture,
                                                               Globalization.DateTimeStyles.None, d) Then
                                         Return d
                                     Else
                                         Return Date.MinValue
                                     End If
                                 End Function) _
                        .ToList()

            ' One ReplaceYear per year that received new rows; years with no additions are not
            ' rewritten.
            _store.ReplaceYear(kvp.Key, finalList)
        Next

        ReloadAllYears()
        ApplyYearFilter()

        ' With two additions in 2025 this reads "Per-year adds:" followed by "  2025: +2".
        Dim adds = If(newByYear.Count > 0,
                  "Per-year adds:" & Environment.NewLine &
                  String.Join(Environment.NewLine,
                              newByYear.OrderBy(Function(k) k.Key).
                                      Select(Function(k) $"  {k.Key}: +{k.Value.Count}")) & Environment.NewLine,
                  "")

        MessageBox.Show(
            $"Imported {imported} row(s)." & Environment.NewLine &
             adds &
            If(skippedDupVsStore > 0, $"Skipped duplicates: {skippedDupVsStore}{Environment.NewLine}", "") &
            If(skippedDate > 0, $"Skipped bad date: {skippedDate}{Environment.NewLine}", "") &
            If(skippedInvalid > 0, $"Skipped invalid rows: {skippedInvalid}{Environment.NewLine}", ""),
            "CSV Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ' CSV line splitter (handles commas inside quoted fields):
    Private Function SplitCsvSmart(line As String) As String()
        ' Splits on commas outside double quotes; inside quotes a doubled quote stands for one
        ' quote and the enclosing quotes are dropped, so 07/04/2025,"Day of ""Rest"", observed"
        ' gives 07/04/2025 and Day of "Rest", observed. A trailing comma adds no empty field, a
        ' leading comma gives an empty first field, and an empty line gives an empty array.
        Dim results As New List(Of String)
        Dim i As Integer = 0
        While i < line.Length
            If line(i) = """"c Then
                i += 1
                Dim sb As New System.Text.StringBuilder()
                Dim inQuotes As Boolean = True
                While i < line.Length AndAlso inQuotes
                    If line(i) = """"c Then
                        ' A doubled quote inside a quoted field is kept as one quote and does not
                        ' end the field.
                        If i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                            sb.Append(""""c)
                            i += 2
                        Else
                            inQuotes = False
                            i += 1
                        End If
                    Else
                        sb.Append(line(i))
                        i += 1
                    End If
                End While
                results.Add(sb.ToString())
                ' Text after a closing quote that is not a comma starts another field, so "a"b,c
                ' gives a, b and c.
                If i < line.Length AndAlso line(i) = ","c Then i += 1
            Else
                Dim start = i
                While i < line.Length AndAlso line(i) <> ","c
                    i += 1
                End While
                results.Add(line.Substring(start, i - start))
                If i < line.Length AndAlso line(i) = ","c Then i += 1
            End If
        End While
        Return results.ToArray()
    End Function

    ''' <summary>
    ''' Saves the year being left from _table before re-filtering; a failed save puts the spinner
    ''' back on that year.
    ''' </summary>
    Private Sub nudYear_ValueChanged(sender As Object, e As EventArgs) Handles nudYear.ValueChanged
        If _loading Then Exit Sub

        ' Save the year we’re leaving (from the table) — keep the view intact.
        Dim previousYear As Integer = _lastYear
        If Not SaveYearFromTable(previousYear) Then
            ' revert if invalid
            RemoveHandler nudYear.ValueChanged, AddressOf nudYear_ValueChanged
            nudYear.Value = previousYear
            AddHandler nudYear.ValueChanged, AddressOf nudYear_ValueChanged
            Exit Sub
        End If

        ' Update tracker and re-filter the grid to the new year.
        _lastYear = CInt(nudYear.Value)
        ApplyYearFilter()
    End Sub

    ''' <summary>
    ''' Saves the selected year from the grid before a utility reloads the grid from the store. An
    ''' invalid row stops the utility with a message, so the rows typed since the last save stay.
    ''' </summary>
    Private Function SaveGridBefore(action As String) As Boolean
        ' SaveCurrentYear also returns True while another save or a reload is running, in which
        ' case the utility goes ahead without saving.
        If SaveCurrentYear(rebind:=False) Then Return True
        MessageBox.Show(Me, $"Year {nudYear.Value}: invalid row found. Fix before {action}.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    Private Sub mnuImportHolidays_Click(sender As Object, e As EventArgs) Handles mnuImportHolidays.Click
        ' The import reloads the grid from the store, so the grid's rows are saved first.
        If Not SaveGridBefore("importing") Then Exit Sub
        Using ofd As New OpenFileDialog()
            ofd.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            If ofd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Import using the combined (year-less) logic
            Try
                ' Exceptions from reading the file or from the store end the import with a
                ' message.
                ImportCsvAllYears(ofd.FileName)
            Catch ex As Exception
                MessageBox.Show(Me, "Import failed: " & ex.Message, "CSV Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' The importer already calls ApplyYearFilter.
            ' Just make sure we also commit this and re-bind:
            ApplyYearFilter()
            ' Rewrites the selected year from the rows the grid just loaded from the store, then
            ' rebuilds the grid.
            SaveCurrentYear(rebind:=True)
        End Using
    End Sub

    ''' <summary>
    ''' Writes the selected year's rows after saving and reloading, so the file holds stored entries
    ''' with Date as the MM/dd/yyyy text from the table. Year and Date are written bare and only the
    ''' name is quoted with inner quotes doubled, e.g. 2025,07/04/2025,"Independence Day".
    ''' </summary>
    Private Sub mnuExportCurrentYearHolidays_Click(sender As Object, e As EventArgs) Handles mnuExportCurrentYearHolidays.Click
        ' Be sure store & grid are in sync: the grid's rows are saved before the store is read back
        If Not SaveGridBefore("exporting") Then Exit Sub ' persist the selected year
        ReloadAllYears()
        ApplyYearFilter()

        Using sfd As New SaveFileDialog() With {
        .Filter = "CSV Files (*.csv)|*.csv",
        .FileName = $"CourtHolidays_{nudYear.Value}.csv"
    }
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ' Build and write CSV (quotes names)
            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine("Year,Date,Name")

            For Each row As DataGridViewRow In dgv.Rows
                If row.IsNewRow Then Continue For
                ' The blank typing row is left out because its date and name are empty.
                Dim y As String = $"{row.Cells("Year").Value}".Trim()
                Dim d As String = $"{row.Cells("Date").Value}".Trim()
                Dim n As String = $"{row.Cells("HolidayName").Value}".Replace("""", """""")
                If y <> "" AndAlso d <> "" AndAlso n <> "" Then
                    sb.AppendLine($"{y},{d},""{n}""")
                End If
            Next

            IO.File.WriteAllText(sfd.FileName, sb.ToString(), System.Text.Encoding.UTF8)
            MessageBox.Show("Exported.", "CSV", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Using
    End Sub

    ''' <summary>
    ''' Writes one line per holiday date, not per entry: all names stored for a date are joined with
    ''' " / ". Years from MinYear to MaxYear are walked in order with dates sorted inside each, a
    ''' year returning Nothing is skipped, and the file is UTF-8 with a byte order mark.
    ''' </summary>
    Private Sub mnuExportAllYearsHolidays_Click(sender As Object, e As EventArgs) Handles mnuExportAllYearsHolidays.Click
        Try
            If _store Is Nothing Then
                MessageBox.Show(Me, "No holiday store is loaded.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim minY As Integer = _store.MinYear
            Dim maxY As Integer = _store.MaxYear
            ' A zero from MinYear or MaxYear is taken as an empty store.
            If minY = 0 OrElse maxY = 0 OrElse maxY < minY Then
                MessageBox.Show(Me, "No holidays were found to export.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Using sfd As New SaveFileDialog()
                sfd.Title = "Export All Holidays"
                sfd.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
                sfd.FileName = $"Holidays_All_{minY}-{maxY}.csv"
                sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                If sfd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                Cursor.Current = Cursors.WaitCursor

                Dim sb As New System.Text.StringBuilder(65536)
                sb.AppendLine("Year,Date,Name")

                Dim count As Integer = 0
                For y = minY To maxY
                    Dim dates = _store.GetHolidayDates(y) ' HashSet(Of Date)
                    If dates Is Nothing Then Continue For

                    For Each d In dates.OrderBy(Function(x) x)
                        ' Names are looked up by date, so every name the store holds for that day
                        ' goes into the one line.
                        Dim names = _store.GetHolidayNamesForDate(d)    ' List(Of String)
                        Dim joinedName = If(names IsNot Nothing AndAlso names.Any(), String.Join(" / ", names), "")
                        sb.AppendLine(String.Join(",", {
                    Csv(y.ToString()),
                    Csv(d.ToString("MM/dd/yyyy")),
                    Csv(joinedName)
                }))
                        count += 1
                    Next
                Next

                Dim utf8Bom = New System.Text.UTF8Encoding(True)
                IO.File.WriteAllText(sfd.FileName, sb.ToString(), utf8Bom)

                Cursor.Current = Cursors.Default
                MessageBox.Show(Me, $"Export completed.{Environment.NewLine}{count} holiday rows written for years {minY}–{maxY}.{Environment.NewLine}{sfd.FileName}",
                        "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Using

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(Me, "Export failed: " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Quotes a field only when it holds a comma, quote, CR or LF and doubles any inner quote, so
    ''' He said "hi" becomes "He said ""hi""" while Labor Day is written bare.
    ''' </summary>
    Private Shared Function Csv(value As String) As String
        If value Is Nothing Then Return """"""""
        Dim needsQuotes As Boolean = value.Contains(",") OrElse value.Contains("""") OrElse value.Contains(vbCr) OrElse value.Contains(vbLf)
        Dim escaped = value.Replace("""", """""")
        Return If(needsQuotes, """" & escaped & """", escaped)
    End Function

    ''' <summary>
    ''' Reports each date whose name list from the store has more than one entry, for every year
    ''' from MinYear to MaxYear. The count includes repeated names while the listed names are
    ''' distinct ignoring case and sorted, so two entries both named Christmas Day on 12/25/2025
    ''' show "2 entries" with one name; any exception, including one from the store, ends in an
    ''' error message.
    ''' </summary>
    Private Sub mnuVerifyHolidays_Click(sender As Object, e As EventArgs) Handles mnuVerifyHolidays.Click
        Try
            If _store Is Nothing Then
                MessageBox.Show(Me, "Holiday store is not initialized.", "Verify Holidays", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim minY As Integer = _store.MinYear
            Dim maxY As Integer = _store.MaxYear
            If minY = 0 OrElse maxY = 0 Then
                MessageBox.Show(Me, "No holidays are loaded.", "Verify Holidays", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim dupTriples As New List(Of (D As Date, Count As Integer, Names As List(Of String)))

            For y = minY To maxY
                For Each d In _store.GetHolidayDates(y)
                    Dim names = _store.GetHolidayNamesForDate(d)?.ToList()
                    If names IsNot Nothing AndAlso names.Count > 1 Then
                        dupTriples.Add((d.Date, names.Count, names))
                    End If
                Next
            Next

            If dupTriples.Count = 0 Then
                MessageBox.Show(Me, "✅ No duplicate holiday dates found across all years.",
                            "Verify Holidays", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine($"Found {dupTriples.Count} duplicate date(s):")
            For Each t In dupTriples.OrderBy(Function(x) x.D)
                Dim unique = t.Names.Distinct(StringComparer.OrdinalIgnoreCase).OrderBy(Function(n) n).ToArray()
                sb.AppendLine($"{t.D:MM-dd-yyyy} — {t.Count} entries")
                If unique.Length > 0 Then sb.AppendLine("  • Names: " & String.Join(", ", unique))
            Next

            MessageBox.Show(Me, sb.ToString(), "Verify Holidays", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Exception
            MessageBox.Show(Me, "Duplicate check failed: " & ex.Message,
                        "Verify Holidays", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
