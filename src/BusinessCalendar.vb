''' <summary>
''' Business days are Monday to Friday minus the provider's holidays; every result is date-only.
''' </summary>
Public Class BusinessCalendar
    Private ReadOnly _getYearHolidays As Func(Of Integer, HashSet(Of DateTime))

    ''' <summary>
    ''' Caches a year's holidays after first lookup.
    ''' </summary>
    Private ReadOnly _cache As New Dictionary(Of Integer, HashSet(Of DateTime))()

    Public Sub New(getYearHolidays As Func(Of Integer, HashSet(Of DateTime)))
        If getYearHolidays Is Nothing Then Throw New ArgumentNullException(NameOf(getYearHolidays))
        _getYearHolidays = getYearHolidays
    End Sub

    Private Function HolidaysForYear(year As Integer) As HashSet(Of DateTime)
        Dim cached As HashSet(Of DateTime) = Nothing
        ' The provider is called once per year; after holidays change, call ClearYear or
        ' ClearCache or the old dates stay in force.
        If _cache.TryGetValue(year, cached) Then Return cached

        ' Always get a set from the provider
        Dim holidays = _getYearHolidays(year)
        ' Normalize defensively so legacy callers or lambdas can’t leak time/kind
        If holidays Is Nothing Then
            ' A Nothing result is cached as an empty set, so that year has no holidays until it is
            ' cleared.
            cached = New HashSet(Of DateTime)()
        Else
            ' Copying into a new set hides later changes to the provider's set; .Date lets 5 March
            ' 14:00 match 5 March.
            cached = New HashSet(Of DateTime)(holidays.Select(Function(d) d.Date))
        End If
        _cache(year) = cached
        Return cached
    End Function

    Public Sub ClearCache()
        _cache.Clear()
    End Sub

    Public Sub ClearYear(year As Integer)
        If _cache.ContainsKey(year) Then _cache.Remove(year)
    End Sub

    ''' <summary>Saturday or Sunday.</summary>
    Public Function IsWeekend(d As Date) As Boolean
        Dim dow = d.DayOfWeek
        Return (dow = DayOfWeek.Saturday OrElse dow = DayOfWeek.Sunday)
    End Function

    ''' <summary>Is a holiday of the date's year.</summary>
    Public Function IsHoliday(d As Date) As Boolean
        Dim key = d.Date
        ' Only the set for the date's own year is searched, so a date filed under another year's
        ' key never matches.
        Return HolidaysForYear(key.Year).Contains(key)
    End Function
    ''' <summary>
    ''' The correct one to use.
    ''' A business day is a weekday (Mon–Fri) that is neither a holiday nor a weekend.
    ''' </summary>
    Public Function IsBusinessDay(d As Date) As Boolean
        Dim day = d.Date
        If IsWeekend(day) Then Return False
        If IsHoliday(day) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Returns the next business day strictly after d (normalized to date).
    ''' </summary>
    Public Function NextBusinessDay(d As Date) As Date
        ' Starts the day after d, so a business-day d returns the following business day, never d
        ' itself.
        Dim x = d.Date.AddDays(1)
        While Not IsBusinessDay(x)
            x = x.AddDays(1)
        End While
        Return x
    End Function

    ''' <summary>
    ''' Returns the previous business day strictly before d (normalized to date).
    ''' </summary>
    Public Function PreviousBusinessDay(d As Date) As Date
        Dim x = d.Date.AddDays(-1)
        While Not IsBusinessDay(x)
            x = x.AddDays(-1)
        End While
        Return x
    End Function

    ''' <summary>
    ''' Adds N business days to startDate. Use includeStart to let start count as day 1.
    ''' Weekends and holidays are skipped. Partial days are ignored (date-only math).
    ''' </summary>
    Public Function AddBusinessDays(startDate As Date, count As Integer, includeStart As Boolean) As Date
        ' Uses None, so the result is never rolled.
        Return AddBusinessDaysDetailed(startDate, count, includeStart, RollPolicy.None).FinalDate
    End Function

    Public Function AddBusinessDaysDetailed(
    startDate As Date,
    count As Integer,
    includeStart As Boolean,
    policy As RollPolicy
) As (RawDate As Date, FinalDate As Date, Rolled As Boolean)

        ' if 0 business days, roll
        If count = 0 Then
            ' Searching from the day before returns start itself if it is a business day, else the
            ' next one: a Saturday start gives Monday.
            Dim finalDate = If(includeStart, startDate.Date, NextBusinessDay(startDate.Date.AddDays(-1)))
            Dim rolledDate = ApplyRollIfNeeded(finalDate, policy)
            Return (finalDate, rolledDate, (rolledDate <> finalDate))
        End If

        Dim current = startDate.Date
        ' Excluding start moves the first candidate on a day: 3 days from a Friday gives
        ' Wednesday, and with includeStart it gives Tuesday.
        If Not includeStart Then current = current.AddDays(1)
        Dim remaining = count

        ' A negative count skips this loop and returns the first candidate day.
        While remaining > 0
            If IsBusinessDay(current) Then
                remaining -= 1
                ' Leaving here keeps current on the day that used the last count, so with count
                ' above 0 the raw date is always a business day and the roll never moves it.
                If remaining = 0 Then Exit While
            End If
            current = current.AddDays(1)
        End While

        Dim rawDate = current
        Dim rolled = ApplyRollIfNeeded(rawDate, policy)

        Return (rawDate, rolled, (rolled <> rawDate))
    End Function


    Private Function ApplyRollIfNeeded(d As Date, policy As RollPolicy) As Date
        Dim x = d.Date
        ' With None a non-business date is returned as is.
        If policy = RollPolicy.None OrElse IsBusinessDay(x) Then Return x

        If policy = RollPolicy.Forward Then
            Do While Not IsBusinessDay(x)
                x = x.AddDays(1)
            Loop
        ElseIf policy = RollPolicy.Backward Then
            Do While Not IsBusinessDay(x)
                x = x.AddDays(-1)
            Loop
        End If

        Return x
    End Function

End Class
