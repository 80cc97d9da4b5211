' Drives a license dialog with two flows. For a request, the form prefills the machine ID and
' product, builds a JSON request from name, email, a UTC timestamp and a random nonce, writes it
' to the Desktop, and keeps that path in _lastRequestPath so the email button can attach or reveal
' it. For an install, pasted or file-loaded text goes to LicenseVerifier, and only on success are
' history, trial state and the owning MainForm updated before the dialog closes with OK. The email
' button therefore depends on the request button having run and its file still existing.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json

Public Class frmLicenseCenter

    ''' <summary>
    ''' Set only after the request file is written successfully, so it is Nothing until then and
    ''' holds only the most recent path.
    ''' </summary>
    Private _lastRequestPath As String = Nothing

    Private Sub frmLicenseCenter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Prefill request tab
        txtMachineID.Text = Fingerprint.GetMachineId()
        ' Shown for the user's reference only; the request JSON reads ProductName and
        ' ProductVersion directly, not this box.
        txtProduct.Text = $"{Application.ProductName} {Application.ProductVersion}"

        ' Ensure the Enter tab starts clean
        If txtLicenseText IsNot Nothing Then
            txtLicenseText.Clear()
        End If
    End Sub

    Private Sub btnLoadFromFile_Click(sender As Object, e As EventArgs) Handles btnLoadFromFile.Click
        Using ofd As New OpenFileDialog()
            ' Offers .json and .lic together in one filter entry, with an all-files fallback; the
            ' text is read as UTF-8 and only checked when Install is clicked.
            ofd.Filter = "License JSON|*.json;*.lic|All files|*.*"
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                Dim txt = File.ReadAllText(ofd.FileName, Encoding.UTF8)

                ' Just load the content into the text box.
                ' Do not try to parse or validate it here.
                txtLicenseText.Text = txt
            End If
        End Using
    End Sub

    Private Sub btnInstall_Click(sender As Object, e As EventArgs) Handles btnInstall.Click
        Dim content = txtLicenseText.Text
        ' Whitespace-only text is stopped here, so the verifier is never called with empty
        ' content.
        If String.IsNullOrWhiteSpace(content) Then
            MessageBox.Show(Me, "Paste your license JSON or load from a file.", "Missing license", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim payload As LicensePayload = Nothing
        Dim reason As String = Nothing
        ' payload and reason start as Nothing and are filled by the call; payload is used on
        ' success, reason only in the failure message.
        If LicenseVerifier.TryInstallFromText(content, payload, reason, True) Then
            MessageBox.Show(Me, $"License installed for {payload.HolderName}. Expires {payload.ExpiryUtc.ToLocalTime():MM/dd/yyyy}.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' These follow-up steps run only after a successful install, so a rejected license
            ' leaves history and trial data unchanged.
            LicenseHistoryStore.RecordFromPayload(payload)
            LicenseHistoryStore.SetTrialLocked()
            ' Optional: heal any old trial state
            TrialManager.HealTrialClock()
            TrialManager.ClearTrialData()

            ' Owner is a MainForm only when the dialog was shown with one; otherwise TryCast gives
            ' Nothing and the main window is not updated.
            Dim owner = TryCast(Me.Owner, MainForm)
            If owner IsNot Nothing Then
                owner.ExitLicenseOnlyMode()
                owner.UpdateStatusTitle()
                owner.Refresh()
            End If

            ' Setting DialogResult tells a modal caller that the install succeeded.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(Me, "License not accepted: " & reason, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Turns free text into a file-name fragment: blank input gives "Unknown", invalid or control
    ''' characters become spaces, runs of spaces collapse to one, and the result is cut to maxLen.
    ''' Example: " Jo/hn   Doe " trims to "Jo/hn   Doe", the slash becomes a space, and collapsing
    ''' yields "Jo hn Doe". Input made only of invalid characters ends as an empty string, not
    ''' "Unknown".
    ''' </summary>
    Private Function SafeFilePart(input As String, Optional maxLen As Integer = 80) As String
        If String.IsNullOrWhiteSpace(input) Then Return "Unknown"

        ' Replace invalid path chars + control chars with spaces
        Dim bad = Path.GetInvalidFileNameChars()
        Dim sb = New StringBuilder(input.Length)
        For Each ch As Char In input.Trim()
            If Array.IndexOf(bad, ch) >= 0 OrElse Char.IsControl(ch) Then
                sb.Append(" "c)
            Else
                sb.Append(ch)
            End If
        Next
        Dim s = sb.ToString().Trim()

        ' Collapse multiple spaces and limit length
        Do While s.Contains("  ")
            s = s.Replace("  ", " ")
        Loop
        ' Trimming again after the cut drops a space that lands at the end.
        If s.Length > maxLen Then s = s.Substring(0, maxLen).Trim()

        Return s
    End Function

    Private Sub btnGenerateRequest_Click(sender As Object, e As EventArgs) Handles btnGenerateRequest.Click
        Dim nameTrim = txtName.Text.Trim()
        Dim emailTrim = txtEmail.Text.Trim()

        ' Both fields must be non-blank; focus goes to the name box when it is empty, otherwise to
        ' the email box.
        If String.IsNullOrWhiteSpace(nameTrim) OrElse String.IsNullOrWhiteSpace(emailTrim) Then
            MessageBox.Show(Me, "Please enter BOTH your name and email.", "Missing info",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If String.IsNullOrWhiteSpace(nameTrim) Then
                txtName.Focus()
            Else
                txtEmail.Focus()
            End If
            Exit Sub
        End If

        ' 1) Create the JSON request payload
        Dim reqPayload = New Dictionary(Of String, String)
        With reqPayload
            .Item("Product") = Application.ProductName
            .Item("Version") = Application.ProductVersion
            .Item("MachineId") = txtMachineID.Text.Trim()
            .Item("HolderName") = nameTrim
            .Item("HolderEmail") = emailTrim
            ' The round-trip "o" format keeps full precision and marks the value as UTC.
            .Item("TimestampUtc") = DateTime.UtcNow.ToString("o")
            ' The "N" format gives 32 hex digits without hyphens, making each request distinct
            ' even when the other fields repeat.
            .Item("Nonce") = Guid.NewGuid().ToString("N")
        End With
        Dim reqJson = JsonConvert.SerializeObject(reqPayload, Formatting.Indented)

        ' 2) Desired path on the Desktop
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Dim safeName As String = SafeFilePart(nameTrim)
        Dim stamp As Date = Date.Now
        ' Date and time use dashes and dots because slashes and colons are not allowed in Windows
        ' file names; two requests by the same name in the same minute get the same path, and
        ' WriteAllText overwrites the earlier file.
        Dim fileName As String = $"Registration submitted by {safeName} on {stamp:MM-dd-yyyy} at {stamp:h.mm tt}.json"
        Dim fullPath As String = Path.Combine(desktop, fileName)

        ' 3) Save the file
        Try
            File.WriteAllText(fullPath, reqJson, Encoding.UTF8)
            ' Recorded only after the write succeeds, so a failed write keeps any earlier path.
            _lastRequestPath = fullPath

            MessageBox.Show(Me,
                       $"Request saved to:{Environment.NewLine}{fullPath}{Environment.NewLine}{Environment.NewLine}Email this file to licensing@softwarevendor.example",
                       "Request Created", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(Me, "Failed to write file: " & ex.Message, "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub btnEmailRequest_Click(sender As Object, e As EventArgs) Handles btnEmailRequest.Click
        ' The file is checked again because it may have been moved or deleted since it was
        ' generated.
        If String.IsNullOrEmpty(_lastRequestPath) OrElse Not File.Exists(_lastRequestPath) Then
            MessageBox.Show(Me, "Please generate the request file first.", "No file",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Where your license requests go
        Dim toAddress = "licensing@softwarevendor.example"
        Dim subject = $"License Request - {Application.ProductName}"
        Dim body = $"Hello,{Environment.NewLine}{Environment.NewLine}Please find attached the license request file generated by {Application.ProductName}.{Environment.NewLine}{Environment.NewLine}Thank you."

        ' Try Outlook automation (if installed)
        Try
            ' Returns Nothing when the ProgID is not registered, which skips to the mailto path;
            ' late binding through InvokeMember needs no compile-time interop reference.
            Dim tOutlook = Type.GetTypeFromProgID("Outlook.Application")
            If tOutlook IsNot Nothing Then
                Dim app = Activator.CreateInstance(tOutlook)
                Dim mail = tOutlook.InvokeMember("CreateItem",
                                             Reflection.BindingFlags.InvokeMethod,
                                             Nothing, app, New Object() {0}) ' 0 = olMailItem

                mail.GetType().InvokeMember("To", Reflection.BindingFlags.SetProperty, Nothing, mail, New Object() {toAddress})
                mail.GetType().InvokeMember("Subject", Reflection.BindingFlags.SetProperty, Nothing, mail, New Object() {subject})
                mail.GetType().InvokeMember("Body", Reflection.BindingFlags.SetProperty, Nothing, mail, New Object() {body})

                Dim attachments = mail.GetType().InvokeMember("Attachments", Reflection.BindingFlags.GetProperty, Nothing, mail, Nothing)
                attachments.GetType().InvokeMember("Add", Reflection.BindingFlags.InvokeMethod, Nothing, attachments, New Object() {_lastRequestPath})

                ' Opens the draft for the user to review and send; on success the method returns
                ' here, so neither the mailto link nor Explorer runs.
                mail.GetType().InvokeMember("Display", Reflection.BindingFlags.InvokeMethod, Nothing, mail, New Object() {True})
                Exit Sub
            End If
        Catch
            ' Ignore and fall through to mailto fallback
        End Try

        ' mailto fallback (no attachment, but preloads To/Subject/Body)
        Try
            ' EscapeDataString percent-encodes spaces and line breaks so the subject and body
            ' survive in the URI; a mailto link cannot carry the attachment.
            Dim mailto = $"mailto:{toAddress}?subject={Uri.EscapeDataString(subject)}&body={Uri.EscapeDataString(body)}"
            ' UseShellExecute hands the URI to whatever handler the system has registered for
            ' mailto.
            Process.Start(New ProcessStartInfo With {.FileName = mailto, .UseShellExecute = True})
        Catch
        End Try

        ' Reveal the file so the user can attach it manually
        Try
            ' /select opens the folder with the file highlighted; the quotes keep the path, which
            ' always contains spaces, as one argument.
            Process.Start("explorer.exe", $"/select,""{_lastRequestPath}""")
        Catch
        End Try
    End Sub


End Class
