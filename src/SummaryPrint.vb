Module SummaryPrint
    Public Sub WireSummaryPrint(doc As Printing.PrintDocument,
                            getSummary As Func(Of Dictionary(Of String, List(Of SummaryRow))),
                            today As Date,
                            policy As RollPolicy)

    End Sub
End Module
