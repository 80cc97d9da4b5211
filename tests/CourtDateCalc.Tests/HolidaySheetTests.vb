''' <summary>
''' Holidays > Manage, through the real FrmHolidaySheet on a HolidayStore over a temporary file.
''' </summary>
Public Class HolidaySheetTests
    <Fact>
    Sub GridRefusesABadDateAndTintsABadRow()
        Dim json = TempFile("holidays.json")
        Dim store = UseHolidays(json, ($"{Date.Today.Year}-03-17", "Founders Day"), ($"{Date.Today.Year}-05-01", "Spring Day"))
        Using sheet As New FrmHolidaySheet(store)
            sheet.Show()
            Pump()
            Dim grid = sheet.dgv
            For Each typed In {"13/45/2020", $"{Date.Today.Year - 1}-03-17"}
                grid.CurrentCell = grid.Rows(0).Cells("Date")
                grid.BeginEdit(True)
                grid.EditingControl.Text = typed
                Assert.False(grid.EndEdit())
                grid.CancelEdit()
            Next
            Assert.Equal("Date's year must match the selected year.", grid.Rows(0).ErrorText)
            Assert.Equal(2, New HolidayStore(json).GetEntriesForYear(Date.Today.Year).Count)

            grid.Rows(1).Cells("HolidayName").Value = ""
            grid.Refresh()
            Pump()
            Assert.Equal(Color.MistyRose, grid.Rows(1).DefaultCellStyle.BackColor)
            Assert.Equal(Color.White, grid.Rows(0).DefaultCellStyle.BackColor)
        End Using
    End Sub
End Class
