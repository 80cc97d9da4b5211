Module SummaryPrint
    ''' <summary>
    ''' Attaches to doc's PrintPage a handler that draws, on one page, a header with today and the
    ''' roll policy, then the Days, Weeks, Months and Years sections of the summary getSummary
    ''' returns at print time, side by side. A rolled row is marked with its raw date.
    ''' </summary>
    Public Sub WireSummaryPrint(doc As Printing.PrintDocument,
                            getSummary As Func(Of Dictionary(Of String, List(Of SummaryRow))),
                            today As Date,
                            policy As RollPolicy)
        AddHandler doc.PrintPage,
            Sub(sender As Object, e As Printing.PrintPageEventArgs)
                ' With OriginAtMargins the graphics already start at the margin box.
                Dim area = e.MarginBounds
                If doc.OriginAtMargins Then area.Location = Point.Empty
                Using headFont As New Font("Segoe UI", 12, FontStyle.Bold), rowFont As New Font("Segoe UI", 7.5F)
                    e.Graphics.DrawString($"Summary from {today:dddd, MMMM d, yyyy} — Roll policy: {policy}", headFont, Brushes.Black, area.Left, area.Top)
                    Dim summary = getSummary()
                    If summary IsNot Nothing Then
                        Dim colW = area.Width \ 4
                        Dim top = area.Top + 2 * headFont.Height
                        Dim col = 0
                        For Each section In {"Days", "Weeks", "Months", "Years"}
                            Dim x = area.Left + col * colW
                            Dim y = top
                            e.Graphics.DrawString(section, headFont, Brushes.Black, x, y)
                            y += headFont.Height
                            Dim rows As List(Of SummaryRow) = Nothing
                            If summary.TryGetValue(section, rows) Then
                                For Each r In rows
                                    Dim text = $"{r.Label}: {r.FinalDate:ddd MM/dd/yyyy}" & If(r.Rolled, $" * rolled from {r.RawDate:MM/dd/yyyy}", "")
                                    e.Graphics.DrawString(text, rowFont, If(r.Rolled, Brushes.DarkRed, Brushes.Black), x, y)
                                    y += rowFont.Height
                                Next
                            End If
                            col += 1
                        Next
                    End If
                End Using
                e.HasMorePages = False
            End Sub
    End Sub
End Module
