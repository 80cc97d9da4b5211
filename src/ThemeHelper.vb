Module ThemeHelper
    Public Enum DayMode
        Calendar = 0
        Court = 1
    End Enum

    ' Apply the appropriate back color based on user's day mode preference
    Public Sub ApplyThemeTo(form As Form)
        Dim bg As Color

        ' Any mode other than Court, including an unknown stored value, falls back to the calendar
        ' color.
        If My.Settings.Pref_DayMode = DayMode.Court Then
            bg = My.Settings.Pref_CourtDatesColor
        Else
            bg = My.Settings.Pref_CalendarDatesColor
        End If

        form.BackColor = bg
    End Sub

    ' Optional: apply to all open windows
    Public Sub ApplyThemeAllOpenForms()
        ' Only forms open at this moment are recolored; forms opened later need their own
        ' ApplyThemeTo call.
        For Each f As Form In Application.OpenForms
            ApplyThemeTo(f)
        Next
    End Sub
End Module
