''' <summary>
''' The VB application framework's start: it creates MainForm as the main window.
''' </summary>
Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CourtDateCalc.MainForm
        End Sub
    End Class
End Namespace
