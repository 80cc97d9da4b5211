Imports System.Drawing.Printing

''' <summary>
''' Jobs of the main window, through the real MainForm under Xvfb.
''' </summary>
Public Class MainFormTests
    Private Const LongDate As String = "dddd, MMMM d, yyyy"

    <Fact>
    Sub OpensWithTheDefaultCalculationAndDemoTitle()
        Using f = OpenMainForm()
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
            f.rdoUseToday.Checked = True
            Assert.Equal(Date.Today.ToString(LongDate), f.lblStartValue.Text)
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
        Dim seen = AnswerDialogs(Sub() f.btnClose.PerformClick(), Answer(DialogResult.Yes))
        Assert.Contains("You have modified your calendar date settings", seen.Single())
        Assert.True(f.IsDisposed)
        Using g = ShowMainForm()
            Assert.True(g.rdoWeeks.Checked)
        End Using
    End Sub

    <Fact>
    Sub PrintSummaryPreviewsAndDrawsOnePage()
        Using f = OpenMainForm()
            Dim pages = 0
            AddHandler f.docSummary.PrintPage, Sub(s, e) pages += 1
            Dim seen = AnswerDialogs(Sub() f.mnuPrintSummary.PerformClick(), AddressOf ClosePreview)
            Assert.Single(seen)
            Assert.Equal(1, pages)

            f.docSummary.PrintController = New PreviewPrintController()
            f.docSummary.Print()
            Dim page = CType(f.docSummary.PrintController, PreviewPrintController).GetPreviewPageInfo().Single()
            Using bmp As New Bitmap(page.Image)
                Dim inked = Enumerable.Range(0, bmp.Width \ 4).Any(Function(x) Enumerable.Range(0, bmp.Height \ 4).Any(Function(y) bmp.GetPixel(x * 4, y * 4).GetBrightness() < 0.5))
                Assert.True(inked)
            End Using
        End Using
    End Sub
End Class
