Imports System.Drawing.Printing

''' <summary>
''' View Calendar Days: the real frmCalendarPage as MainForm opens it.
''' </summary>
Public Class CalendarPageTests
    ''' <summary>
    ''' Each day cell is a TableLayoutPanel whose column 1, row 0 holds the date text, e.g. "Tue,
    ''' Mar 04, 2025"; a cell of any other type makes CType throw InvalidCastException.
    ''' </summary>
    Private Shared Function RightText(cell As Control) As String
        Return CType(cell, TableLayoutPanel).GetControlFromPosition(1, 0).Text
    End Function

    ''' <summary>
    ''' Renders the date label off screen and samples one pixel on its left edge, halfway down;
    ''' RoyalBlue there marks the outlined answer. Colours are compared by ToArgb because Color
    ''' equality also compares the known-colour name.
    ''' </summary>
    Private Shared Function Outlined(cell As Control) As Boolean
        Dim lbl = CType(cell, TableLayoutPanel).GetControlFromPosition(1, 0)
        Using bmp As New Bitmap(lbl.Width, lbl.Height)
            lbl.DrawToBitmap(bmp, New Rectangle(Point.Empty, lbl.Size))
            Return bmp.GetPixel(1, lbl.Height \ 2).ToArgb() = Color.RoyalBlue.ToArgb()
        End Using
    End Function

    <Fact>
    Sub PageFillsItsSectionsOutlinesTheAnswerPrintsAndNamesThePdfAfterTheBaseDate()
        Using f = OpenMainForm()
            SetBaseDate(f, New Date(2025, 3, 3))
            Dim texts As New Dictionary(Of String, Object)
            Dim pages = 0
            Dim seen = AnswerDialogs(
                Sub() f.btnOpenCalendar.PerformClick(),
                Sub(d) Later(d, Sub()
                                    Dim page = CType(d, frmCalendarPage)
                                    ' tlpDays60 fills column by column, 12 rows each, so cell
                                    ' (col, row) is day col*12+row+1: (0,0) is day 1, Tuesday 4
                                    ' March, and (4,11) is day 60, Friday 2 May.
                                    texts("day1") = RightText(page.tlpDays60.GetControlFromPosition(0, 0))
                                    texts("day60") = RightText(page.tlpDays60.GetControlFromPosition(4, 11))
                                    ' Day 21, Monday 24 March, is the answer.
                                    texts("outline21") = Outlined(page.tlpDays60.GetControlFromPosition(1, 8))
                                    ' Day 20, cell (1,7), is Sunday 23 March, the sum before the
                                    ' weekend roll, and must not be outlined.
                                    texts("outline20") = Outlined(page.tlpDays60.GetControlFromPosition(1, 7))
                                    texts("rows") = String.Join(",", {page.tlpDays, page.tlpWeeks, page.tlpMonths, page.tlpYears}.Select(Function(t) t.Controls.Count))
                                    texts("week1") = RightText(page.tlpWeeks.Controls(0).Controls(0))
                                    ' Counts PrintPage calls on the page's private document across
                                    ' both buttons; a total of 1 means the cancelled PDF export
                                    ' drew no page.
                                    AddHandler PrivateField(Of PrintDocument)(page, "_doc").PrintPage, Sub(s, e) pages += 1
                                    page.btnPrint.PerformClick()
                                    page.btnPrintPdf.PerformClick()
                                    page.Close()
                                End Sub),
                AddressOf ClosePreview,
                Sub(save) PrivateField(Of Button)(OwnerDialog(save), "cancelButton").PerformClick())
            Assert.Equal("Tue, Mar 04, 2025", texts("day1"))
            Assert.Equal("Fri, May 02, 2025", texts("day60"))
            Assert.True(CBool(texts("outline21")))
            Assert.False(CBool(texts("outline20")))
            Assert.Equal("9,8,14,6", texts("rows"))
            Assert.Equal("Mon, Mar 10, 2025", texts("week1"))
            Assert.Equal(1, pages)
            ' The third dialog is the PDF save dialog; its title and proposed file name carry the
            ' base date, Monday - March 3 2025.
            Assert.Equal("Export to PDF|Calendar Days for Monday - March 3 2025.pdf", seen(2))
        End Using
    End Sub

    <Fact>
    Sub PrintedPageHoldsTheGridAndNotOnlyTheBlankCanvas()
        Using page As New frmCalendarPage()
            ' The answer passed in is day 21 again, and the calendar's lambda gives Nothing for
            ' every year.
            page.ShowFor(New Date(2025, 3, 3), New BusinessCalendar(Function(y) Nothing), RollPolicy.Forward, New Date(2025, 3, 24))
            page.Show()
            Pump()
            ' Weekend cells are dark grey and the lower section headers black.
            Assert.True(PrintedPageHasInk(PrivateField(Of PrintDocument)(page, "_doc"), 0.3))
        End Using
    End Sub
End Class
