Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared set-up for the tests: a fresh demo, a chosen holidays.json, forms shown under Xvfb, and
''' answers to the modal windows a job opens.
''' </summary>
Module UiHelpers
    Private _laterError As Exception
    Private ReadOnly CommonData As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    ''' <summary>
    ''' Removes the demo, licence history, clock marker and licence files, as on a new machine.
    ''' </summary>
    Sub ResetDemo()
        File.Delete(StoragePaths.TrialFilePath())
        File.Delete(StoragePaths.TrialLockPath())
        Dim history = Path.Combine(CommonData, "Caldato", "EventTelemetry")
        If Directory.Exists(history) Then Directory.Delete(history, True)
        File.Delete(Path.Combine(CommonData, "Northwind Legal", "Court Date Calculator", "license.dat"))
    End Sub

    ''' <summary>
    ''' Writes cache.db as TrialManager keeps it: the first start and the last time seen.
    ''' </summary>
    Sub WriteDemo(firstUtc As DateTime, lastSeenUtc As DateTime)
        File.WriteAllLines(StoragePaths.TrialFilePath(), {firstUtc.ToString("O"), lastSeenUtc.ToString("O")})
    End Sub

    ''' <summary>
    ''' Holidays on 1 January of this year and the next, so that a calculation from today stays
    ''' inside the stored years.
    ''' </summary>
    Function CoverToday() As (DateText As String, Name As String)()
        Return {($"{Date.Today.Year}-01-01", "New Year"), ($"{Date.Today.Year + 1}-01-01", "New Year")}
    End Function

    ''' <summary>
    ''' Writes holidays.json through a HolidayStore; no pairs gives an empty store.
    ''' </summary>
    Function UseHolidays(path As String, ParamArray pairs As (DateText As String, Name As String)()) As HolidayStore
        File.Delete(path)
        Dim store As New HolidayStore(path)
        For Each g In pairs.GroupBy(Function(p) CInt(p.DateText.Substring(0, 4)))
            store.ReplaceYear(g.Key, g.Select(Function(p) New HolidayEntry With {.date = p.DateText, .name = p.Name}))
        Next
        store.Save()
        Return store
    End Function

    Function TempFile(name As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "cdc-tests")
        Directory.CreateDirectory(dir)
        Dim p = Path.Combine(dir, name)
        File.Delete(p)
        Return p
    End Function

    Sub Pump(Optional ms As Integer = 200)
        Dim until = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>
    ''' Shows a new MainForm in a fresh demo, with default settings and the given holidays.
    ''' </summary>
    Function OpenMainForm(ParamArray holidays As (DateText As String, Name As String)()) As MainForm
        ResetDemo()
        Global.CourtDateCalc.My.MySettings.Default.Reset()
        UseHolidays(StoragePaths.HolidaysJsonPath(), holidays)
        Return ShowMainForm()
    End Function

    Function ShowMainForm() As MainForm
        ' Forms of earlier tests are gone; their base-date handlers go with them.
        GetType(DateContext).GetField("BaseDateChangedEvent", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Dim f As New MainForm()
        f.Show()
        Pump()
        Return f
    End Function

    Sub SetBaseDate(f As MainForm, d As Date)
        f.rdoUseCustom.Checked = True
        f.dtpBaseDate.Value = d
    End Sub

    ''' <summary>
    ''' Runs action; each modal window that opens meanwhile goes, in order, to the next handler,
    ''' which must close it. A window past the last handler is cancelled. Returns each window's
    ''' caption and text.
    ''' </summary>
    Function AnswerDialogs(action As Action, ParamArray handlers As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f))
                               If top Is Nothing Then Return
                               handled.Add(top)
                               seen.Add(top.Text & "|" & DialogText(top))
                               If seen.Count <= handlers.Length Then handlers(seen.Count - 1)(top) Else top.DialogResult = DialogResult.Cancel
                           End Sub
        t.Start()
        Try
            action()
            Pump()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        If _laterError IsNot Nothing Then
            Dim ex = _laterError
            _laterError = Nothing
            Throw New InvalidOperationException("A step in a dialog failed.", ex)
        End If
        Return seen
    End Function

    ''' <summary>
    ''' A MessageBox's message, a file dialog's proposed file name, or a form's control texts.
    ''' </summary>
    Function DialogText(f As Form) As String
        Dim msg = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If msg IsNot Nothing Then Return CStr(msg.GetValue(f))
        Dim fd = TryCast(OwnerDialog(f), FileDialog)
        If fd IsNot Nothing Then Return fd.FileName
        Return String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text))
    End Function

    Function OwnerDialog(f As Form) As CommonDialog
        Dim fld = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fld Is Nothing, Nothing, TryCast(fld.GetValue(f), CommonDialog))
    End Function

    Function PrivateField(Of T)(target As Object, name As String) As T
        Dim type = target.GetType()
        While type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            type = type.BaseType
        End While
        Return CType(type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    Function Answer(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>
    ''' Types path into a file dialog and presses its Open or Save button.
    ''' </summary>
    Function ChooseFile(path As String) As Action(Of Form)
        Return Sub(f)
                   Dim fd = OwnerDialog(f)
                   PrivateField(Of ComboBox)(fd, "fileNameComboBox").Text = path
                   PrivateField(Of Button)(fd, "openSaveButton").PerformClick()
               End Sub
    End Function

    Function ChooseColor(c As Color) As Action(Of Form)
        Return Sub(f)
                   CType(OwnerDialog(f), ColorDialog).Color = c
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>
    ''' A print preview renders its pages when it paints: this paints it, then closes it.
    ''' </summary>
    Sub ClosePreview(preview As Form)
        CType(preview, PrintPreviewDialog).PrintPreviewControl.Refresh()
        preview.Close()
    End Sub

    ''' <summary>
    ''' Prints doc's single page through a PreviewPrintController and tells whether any pixel,
    ''' sampled every 4, is darker than brightness.
    ''' </summary>
    Function PrintedPageHasInk(doc As Printing.PrintDocument, brightness As Single) As Boolean
        doc.PrintController = New Printing.PreviewPrintController()
        doc.Print()
        Using bmp As New Bitmap(CType(doc.PrintController, Printing.PreviewPrintController).GetPreviewPageInfo().Single().Image)
            Return Enumerable.Range(0, bmp.Width \ 4).Any(Function(x) Enumerable.Range(0, bmp.Height \ 4).Any(Function(y) bmp.GetPixel(x * 4, y * 4).GetBrightness() < brightness))
        End Using
    End Function

    ''' <summary>
    ''' Runs a step after the current timer tick, so that the modal windows it opens are answered
    ''' too.
    ''' </summary>
    Sub Later(f As Form, steps As Action)
        f.BeginInvoke(Sub()
                          Try
                              steps()
                          Catch ex As Exception
                              ' Closing the window ends the job; AnswerDialogs reports the error.
                              _laterError = ex
                              f.Close()
                          End Try
                      End Sub)
    End Sub

    ''' <summary>
    ''' Clicks the cell of day d in a calendar view, by the view's own layout.
    ''' </summary>
    Sub ClickDay(view As CalendarView, d As Date)
        Dim grid As New Rectangle(8, 78, view.ClientSize.Width - 16, view.ClientSize.Height - 86)
        Dim colW = grid.Width \ 7, rowH = grid.Height \ 6
        Dim first As New Date(view.DisplayYear, view.DisplayMonth, 1)
        Dim index = (d - first.AddDays(-CInt(first.DayOfWeek))).Days
        Dim p As New Point(grid.Left + (index Mod 7) * colW + colW \ 2, grid.Top + (index \ 7) * rowH + rowH \ 2)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub
End Module
