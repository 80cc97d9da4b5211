' Keeps a small on-disk record under the common application data folder: a JSON snapshot of the
' last accepted license, a marker file whose presence means the trial is locked, and a text file
' holding the latest observed UTC time in round-trip format. Each path helper recomputes the root
' folder and creates it if needed. Every operation swallows I/O errors. Readers report absence
' (False or Nothing), except IsTrialLocked, which reports locked when the check fails.
' RecordFromPayload writes the snapshot and then sets the lock.
Imports System, System.IO, System.Text, System.Globalization
Imports Newtonsoft.Json

Public Module LicenseHistoryStore
    <Serializable>
    Public Class LicenseHistory
        Public Property HolderName As String
        Public Property HolderEmail As String
        Public Property Product As String
        Public Property Version As String
        Public Property IssueUtc As DateTime
        Public Property ExpiryUtc As DateTime
        Public Property MachineId As String
        Public Property RecordedUtc As DateTime
    End Class
    ''' <summary>
    ''' Creating the directory here means every path lookup also ensures the folder exists, so
    ''' writers need no separate setup.
    ''' </summary>
    Private Function DataRoot() As String
        Dim pd = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Dim root = IO.Path.Combine(pd, "Caldato", "EventTelemetry")
        IO.Directory.CreateDirectory(root)
        Return root
    End Function

    Private Function HistoryPath() As String
        Return IO.Path.Combine(DataRoot(), "profile.json")
    End Function

    Private Function LockPath() As String
        Return IO.Path.Combine(DataRoot(), "state.lock")
    End Function

    ' Persist a monotonic clock marker for expiry enforcement.
    Private Function ClockPath() As String
        Return IO.Path.Combine(DataRoot(), "profile.cache")
    End Function

    Public Sub SetTrialLocked()
        Try
            IO.Directory.CreateDirectory(DataRoot())
            ' The marker's content is never read back; only its existence matters, so an existing
            ' marker is left as it is.
            If Not IO.File.Exists(LockPath()) Then
                IO.File.WriteAllText(LockPath(), "locked", Encoding.UTF8)
            End If
        Catch
        End Try
    End Sub

    Public Function IsTrialLocked() As Boolean
        Try
            Return IO.File.Exists(LockPath())
        Catch
            ' If existence cannot be determined, the trial is treated as locked.
            Return True
        End Try
    End Function

    Public Sub RecordFromPayload(pl As LicensePayload)
        If pl Is Nothing Then Exit Sub
        Try
            IO.Directory.CreateDirectory(DataRoot())
            ' Only the fields that LicenseHistory holds are copied, so the payload's LicenseType
            ' and Nonce are not stored; RecordedUtc comes from TimeProvider.UtcNow.
            Dim hist As New LicenseHistory With {
                .HolderName = pl.HolderName,
                .HolderEmail = pl.HolderEmail,
                .Product = pl.Product,
                .Version = pl.Version,
                .IssueUtc = pl.IssueUtc,
                .ExpiryUtc = pl.ExpiryUtc,
                .MachineId = pl.MachineId,
                .RecordedUtc = TimeProvider.UtcNow
            }
            Dim json = JsonConvert.SerializeObject(hist, Formatting.Indented)
            ' The file is overwritten, so only the most recent license is kept.
            IO.File.WriteAllText(HistoryPath(), json, Encoding.UTF8)
            SetTrialLocked()
        Catch
        End Try
    End Sub

    Public Function TryLoadLastLicense(ByRef hist As LicenseHistory) As Boolean
        hist = Nothing
        Try
            Dim p = HistoryPath()
            If Not IO.File.Exists(p) Then Return False
            Dim json = IO.File.ReadAllText(p, Encoding.UTF8)
            hist = JsonConvert.DeserializeObject(Of LicenseHistory)(json)
            ' JSON text "null" deserializes to Nothing, so that case returns False.
            Return hist IsNot Nothing
        Catch
            Return False
        End Try
    End Function

    Public Function GetLastSeenUtc() As DateTime?
        Try
            Dim p = ClockPath()
            If Not IO.File.Exists(p) Then Return Nothing

            Dim text = IO.File.ReadAllText(p, Encoding.UTF8).Trim()
            If String.IsNullOrEmpty(text) Then Return Nothing

            Dim result As DateTime
            ' The exact "O" parse matches what SetLastSeenUtc writes. The general parse is a
            ' fallback that treats text without a zone as UTC.
            If DateTime.TryParseExact(text, "O", CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, result) OrElse
               DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal, result) Then
                ' Forcing Kind to Utc keeps comparisons against UTC "now" values consistent.
                Return DateTime.SpecifyKind(result, DateTimeKind.Utc)
            End If
        Catch
        End Try

        Return Nothing
    End Function

    Public Sub SetLastSeenUtc(value As DateTime)
        Try
            Dim p = ClockPath()
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(p))
            ' A value of Local or Unspecified kind is converted from local time before formatting,
            ' so the file always holds UTC.
            IO.File.WriteAllText(p, value.ToUniversalTime().ToString("O"), Encoding.UTF8)
        Catch
        End Try
    End Sub
End Module
