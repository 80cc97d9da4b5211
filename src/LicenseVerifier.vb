' Checks a signed license document and reports whether the product is licensed. A license file is
' JSON holding a base64 payload and a base64 signature. TryInstallFromText verifies an RSA SHA-256
' signature against an embedded public key, parses the payload, checks the machine id, and checks
' expiry against a clock that never moves backwards; on success it records the license history,
' sets the trial lock and optionally saves the text. GetLicenseState reads the saved file and runs
' the same routine without rewriting it. GetMonotonicUtcNow shares the last-seen time with
' LicenseHistoryStore, and each call can advance that time.
Imports System, System.IO, System.Text, System.Security.Cryptography
Imports Newtonsoft.Json
Public Class LicensePayload
    Public Property Product As String
    Public Property Version As String
    Public Property LicenseType As String
    Public Property HolderName As String
    Public Property HolderEmail As String
    Public Property IssueUtc As DateTime
    Public Property ExpiryUtc As DateTime
    Public Property MachineId As String
    Public Property Nonce As String
End Class

Public Class LicenseFile
    Public Property PayloadBase64 As String
    Public Property SignatureBase64 As String
End Class

Public Module LicenseVerifier
    ''' <summary>
    ''' Returns the later of the current UTC time and the stored last-seen time, and stores the
    ''' result as the new last-seen time. Example: if last seen is 10:00, a current time of 09:57
    ''' falls within the 5-minute tolerance, so 10:00 is returned; a current time of 09:54 sets
    ''' reason and returns Nothing; a current time of 10:30 is stored and returned.
    ''' </summary>
    Private Function GetMonotonicUtcNow(ByRef reason As String) As DateTime?
        Dim nowUtc As DateTime = TimeProvider.UtcNow
        Dim lastSeen As DateTime? = LicenseHistoryStore.GetLastSeenUtc()

        If lastSeen.HasValue Then
            If nowUtc < lastSeen.Value.AddMinutes(-5) Then
                reason = "System date/time appears to have been set backwards. Please correct the clock."
                Return Nothing
            End If
        End If

        ' Anchor time forward to prevent clock rollback from re-enabling expired access.
        Dim anchoredUtc As DateTime = nowUtc
        ' Small backward drift within the tolerance is clamped up, so the stored value never
        ' decreases.
        If lastSeen.HasValue AndAlso lastSeen.Value > anchoredUtc Then
            anchoredUtc = lastSeen.Value
        End If

        LicenseHistoryStore.SetLastSeenUtc(anchoredUtc)
        Return anchoredUtc
    End Function

    Public Function HasValidLicense() As Boolean
        Dim p As LicensePayload = Nothing
        Dim reason As String = Nothing
        ' The payload and reason outputs are discarded here.
        Return (GetLicenseState(p, reason) = LicenseState.Valid)
    End Function


    Public Enum LicenseState
        NoneOrInvalid
        Expired
        Valid
    End Enum
    Public Function TryLoadValidLicense(ByRef payload As LicensePayload, ByRef reason As String) As Boolean
        Dim st = GetLicenseState(payload, reason)
        Return (st = LicenseState.Valid)
    End Function

    Public Function TryInstallFromText(licenseJson As String,
                                   ByRef payloadOut As LicensePayload,
                                   ByRef reason As String, Optional installToDisk As Boolean = True) As Boolean
        payloadOut = Nothing
        reason = ""
        Try
            Dim lf As LicenseFile = JsonConvert.DeserializeObject(Of LicenseFile)(licenseJson)
            ' Missing fields, or JSON text "null", are rejected before any decoding.
            If lf Is Nothing OrElse String.IsNullOrWhiteSpace(lf.PayloadBase64) OrElse String.IsNullOrWhiteSpace(lf.SignatureBase64) Then
                reason = "License format invalid." : Return False
            End If

            ' Invalid base64 throws, and the Catch below reports it as "License error: " followed
            ' by the exception message.
            Dim pBytes As Byte() = Convert.FromBase64String(lf.PayloadBase64)
            Dim sigBytes As Byte() = Convert.FromBase64String(lf.SignatureBase64)

            Using rsa As New RSACryptoServiceProvider(2048)
                ' With PersistKeyInCsp set to False, the imported public key is not kept in a key
                ' container.
                rsa.PersistKeyInCsp = False
                rsa.FromXmlString("<RSAKeyValue><Modulus>39TZiq9zFoTBQt2z6Da+xQgixpDoSmLvch15elN9kw59s/1jwKB6Fd9bhzbnf4RWDe0KdI9WybV64fgfYabOeK/k81KilbP2gIIwSVHiMGd7zZDw/p9bJCDv6RlptTguftnMvjumLhMZIrgTC/wYhYRjuBCoylDKJkT0ow1RlqaKjlBUwSWPSx++O6MWqDbrFx87PHrXaeF8IiVK28H+HU3v13osuGAN6q2wFWayypPDx34fB6nV74Ihc8AIxgpNPaYm9LEO13eG7OKgthIFp8VZOOD7BM+0lnV/9J3ASvFlEQRsspIVJjOcjEIFTFx74h7Y/1q8qy5KjMgp194lPQ==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>")
                ' The signature covers the raw payload bytes before parsing, so any change to the
                ' payload text fails verification.
                If Not rsa.VerifyData(pBytes, CryptoConfig.MapNameToOID("SHA256"), sigBytes) Then
                    reason = "Signature invalid." : Return False
                End If
            End Using

            Dim payload As LicensePayload = JsonConvert.DeserializeObject(Of LicensePayload)(Encoding.UTF8.GetString(pBytes))
            If payload Is Nothing Then reason = "License payload unreadable." : Return False

            ' A blank machine id means the license is not tied to a machine; otherwise the ids
            ' must match, ignoring case.
            If Not String.IsNullOrWhiteSpace(payload.MachineId) Then
                Dim mid = Fingerprint.GetMachineId()
                If Not String.Equals(payload.MachineId, mid, StringComparison.OrdinalIgnoreCase) Then
                    reason = "License not issued for this machine." : Return False
                End If
            End If

            ' reason is passed through so that the clock-rollback message reaches the caller.
            Dim nowMonotonicOpt As DateTime? = GetMonotonicUtcNow(reason)
            If Not nowMonotonicOpt.HasValue Then
                Return False
            End If

            Dim nowMonotonic As DateTime = nowMonotonicOpt.Value
            ' The type "Full", in any case, never expires. Every other type, including a missing
            ' one, fails only when the time is strictly after ExpiryUtc.
            If Not String.Equals(payload.LicenseType, "Full", StringComparison.OrdinalIgnoreCase) AndAlso nowMonotonic > payload.ExpiryUtc Then
                reason = "License expired." : Return False
            End If

            payloadOut = payload
            ' These side effects run only after every check passes, and they still run when the
            ' caller passes installToDisk as False.
            LicenseHistoryStore.RecordFromPayload(payload)
            LicenseHistoryStore.SetTrialLocked()
            ' The original JSON text is saved as received, not re-serialized.
            If installToDisk Then SaveLicenseFile(licenseJson)
            Return True

        Catch ex As Exception
            reason = "License error: " & ex.Message
            Return False
        End Try
    End Function
    Public Function GetLicenseState(ByRef payload As LicensePayload,
                                ByRef reason As String) As LicenseState
        payload = Nothing
        reason = ""

        Dim path = LicensePath()
        If Not IO.File.Exists(path) Then
            reason = "No license found."
            Return LicenseState.NoneOrInvalid
        End If

        Try
            Dim json = IO.File.ReadAllText(path, Encoding.UTF8)
            Dim temp As LicensePayload = Nothing
            Dim installErr As String = Nothing

            ' Reuse InstallFromText to verify signature/machine/date,
            ' but don’t overwrite the file (installToDisk:=False)
            If Not LicenseVerifier.TryInstallFromText(json, temp, installErr, False) Then
                reason = installErr
                Return LicenseState.NoneOrInvalid
            End If

            ' Signature, machine, etc. are good; check expiry separately
            payload = temp

            ' This second reading cannot be earlier than the value TryInstallFromText just stored.
            Dim nowMonotonicOpt As DateTime? = GetMonotonicUtcNow(reason)
            If Not nowMonotonicOpt.HasValue Then
                Return LicenseState.NoneOrInvalid
            End If

            Dim nowMonotonic As DateTime = nowMonotonicOpt.Value
            If Not String.Equals(temp.LicenseType, "Full", StringComparison.OrdinalIgnoreCase) AndAlso nowMonotonic > temp.ExpiryUtc Then
                reason = "Expired"
                Return LicenseState.Expired
            End If

            Return LicenseState.Valid

        Catch ex As Exception
            ' Unlike TryInstallFromText, this reason is the bare exception message.
            reason = ex.Message
            Return LicenseState.NoneOrInvalid
        End Try
    End Function
    ''' <summary>
    ''' This method has no error handling of its own; an exception reaches the caller, for example
    ''' the Catch in TryInstallFromText.
    ''' </summary>
    Public Sub SaveLicenseFile(content As String)
        IO.Directory.CreateDirectory(ProgramDataDir())
        IO.File.WriteAllText(LicensePath(), content, Encoding.UTF8)
    End Sub

    Private Function ProgramDataDir() As String
        Dim pd = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        Return IO.Path.Combine(pd, "Northwind Legal", "Court Date Calculator")
    End Function
    Private Function LicensePath() As String
        Return IO.Path.Combine(ProgramDataDir(), "license.dat")
    End Function

End Module
