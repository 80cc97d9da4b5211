Imports System.Globalization
Imports System.IO

''' <summary>
''' The demo, which lasts trialDays from the first start on this machine. cache.db holds the first
''' start and the last time seen, as two round-trip UTC lines. state.lock is written once the demo
''' has ended and holds its end, so deleting cache.db does not start a new demo. A licence installed
''' on this machine (LicenseHistoryStore.IsTrialLocked) ends the demo for good.
''' </summary>
Public Module TrialManager
    ''' <summary>
    ''' Reads the state without writing anything; a missing cache.db means a demo that starts now.
    ''' </summary>
    Public Function PeekTrialStatus(trialDays As Integer) As TrialStatus
        Return Evaluate(trialDays, False)
    End Function

    ''' <summary>
    ''' Creates the state on the first start, moves the last time seen forward and writes the lock
    ''' once the demo has ended. With showMessage True an ended demo's Message is shown over owner,
    ''' under title ("Demo" when Nothing).
    ''' </summary>
    Public Function GetAndUpdateTrialStatus(owner As IWin32Window, trialDays As Integer, showMessage As Boolean, title As String) As TrialStatus
        Dim status = Evaluate(trialDays, True)
        If showMessage AndAlso status.IsExpired Then
            MessageBox.Show(owner, status.Message, If(title, "Demo"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return status
    End Function

    ''' <summary>
    ''' Sets the last time seen to now, once a valid licence is in force. Without a state file it
    ''' does nothing.
    ''' </summary>
    Public Sub HealTrialClock()
        Dim firstUtc, lastSeenUtc As DateTime
        If ReadState(firstUtc, lastSeenUtc) Then WriteState(firstUtc, TimeProvider.UtcNow)
    End Sub

    ''' <summary>
    ''' Removes cache.db. The lock and the licence history stay, so the demo does not start again.
    ''' </summary>
    Public Sub ClearTrialData()
        File.Delete(StoragePaths.TrialFilePath())
    End Sub

    Public Sub ClearTrialDataIfLicensedInstalled()
        If LicenseVerifier.HasValidLicense() Then ClearTrialData()
    End Sub

    Private Function Evaluate(trialDays As Integer, update As Boolean) As TrialStatus
        Dim nowUtc = TimeProvider.UtcNow
        Dim firstUtc = nowUtc, lastSeenUtc = nowUtc
        Dim hasState = File.Exists(StoragePaths.TrialFilePath())
        Dim readable = hasState AndAlso ReadState(firstUtc, lastSeenUtc)
        Dim lockedEnd = ReadLockedEnd()
        Dim endUtc = If(lockedEnd, firstUtc.AddDays(trialDays))
        ' Time never runs backwards for the demo: the later of the clock and the last time seen
        ' counts.
        Dim anchoredUtc = If(lastSeenUtc > nowUtc, lastSeenUtc, nowUtc)
        ' Five minutes of slack for small clock corrections, as in LicenseVerifier.
        Dim clockBack = nowUtc < lastSeenUtc.AddMinutes(-5)
        Dim status As New TrialStatus With {.IsExpired = True, .EndLocal = endUtc.ToLocalTime()}

        If LicenseHistoryStore.IsTrialLocked() Then
            status.Message = "The demo has ended: a license has been installed on this machine."
            ' Installing the licence removed cache.db; without it the demo counts as ended now.
            If Not readable AndAlso Not lockedEnd.HasValue Then status.EndLocal = nowUtc.ToLocalTime()
        ElseIf hasState AndAlso Not readable Then
            status.Message = "The demo has ended: its data on this machine is damaged."
        ElseIf clockBack Then
            status.Message = "The demo has ended: the system date/time appears to have been set backwards. Please correct the clock."
        ElseIf lockedEnd.HasValue OrElse anchoredUtc >= endUtc Then
            status.Message = $"Your {trialDays}-day demo ended on {status.EndLocal:MM/dd/yyyy}."
            If update AndAlso Not lockedEnd.HasValue Then
                File.WriteAllText(StoragePaths.TrialLockPath(), endUtc.ToString("O", CultureInfo.InvariantCulture))
            End If
        Else
            status.IsExpired = False
            status.DaysLeft = CInt(Math.Ceiling((endUtc - anchoredUtc).TotalDays))
        End If

        If update AndAlso (readable OrElse Not hasState) AndAlso Not clockBack Then WriteState(firstUtc, anchoredUtc)
        Return status
    End Function

    ''' <summary>
    ''' False when cache.db is missing or does not hold two round-trip dates.
    ''' </summary>
    Private Function ReadState(ByRef firstUtc As DateTime, ByRef lastSeenUtc As DateTime) As Boolean
        Dim p = StoragePaths.TrialFilePath()
        If Not File.Exists(p) Then Return False
        Dim lines = File.ReadAllLines(p)
        Return lines.Length >= 2 AndAlso TryParseUtc(lines(0), firstUtc) AndAlso TryParseUtc(lines(1), lastSeenUtc)
    End Function

    Private Sub WriteState(firstUtc As DateTime, lastSeenUtc As DateTime)
        File.WriteAllLines(StoragePaths.TrialFilePath(),
                           {firstUtc.ToString("O", CultureInfo.InvariantCulture), lastSeenUtc.ToString("O", CultureInfo.InvariantCulture)})
    End Sub

    ''' <summary>
    ''' The demo's end from state.lock, or Nothing without one. A lock that does not parse ends the
    ''' demo now.
    ''' </summary>
    Private Function ReadLockedEnd() As DateTime?
        Dim p = StoragePaths.TrialLockPath()
        If Not File.Exists(p) Then Return Nothing
        Dim endUtc As DateTime
        Return If(TryParseUtc(File.ReadAllText(p), endUtc), endUtc, TimeProvider.UtcNow)
    End Function

    Private Function TryParseUtc(text As String, ByRef value As DateTime) As Boolean
        If Not DateTime.TryParseExact(text.Trim(), "O", CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, value) Then Return False
        value = value.ToUniversalTime()
        Return True
    End Function
End Module
