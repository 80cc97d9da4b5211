' Builds and runs an About dialog that fills its labels, links and a details text box once, in the
' constructor, with version, build time, license or demo status and an environment summary. The
' license text is chosen from a cascade: a valid license first, then the last license recorded
' once the trial is locked, then demo status. The link handlers open whatever target each link
' carries in its LinkData, and the copy button puts the version lines and the details text on the
' clipboard.
Imports System.IO
Imports System.Text

Public Class frmAbout

    ''' <summary>
    ''' PopulateAbout must run after InitializeComponent, because it writes to controls that the
    ''' designer code creates.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PopulateAbout()
    End Sub

    Private Sub PopulateAbout()
        ' Title
        lblTitle.Text = "Court Calendar Calculator"
        lblTitle.Font = New Font(lblTitle.Font, FontStyle.Bold)

        ' Reuse owner's icon
        Try
            ' Any failure while reading the owner's icon is swallowed, so the dialog still opens
            ' with its default icon.
            If Me.Owner IsNot Nothing AndAlso Me.Owner.Icon IsNot Nothing Then
                Me.Icon = Me.Owner.Icon
            End If
        Catch
        End Try

        Dim version As String = Application.ProductVersion
        Dim exePath As String = Application.ExecutablePath
        ' The build time shown is the executable file's last-write time on disk, not a value
        ' stored in the assembly.
        Dim buildDate As String = File.GetLastWriteTime(exePath).ToString("MM-dd-yyyy HH:mm")

        ' Use the product version and the EXE timestamp
        lblVersion.Text = $"Version: {version}"
        lblBuild.Text = $"Build: {buildDate}"

        ' Any exception anywhere in the license lookup shows the "unavailable" text instead of
        ' stopping the dialog from opening.
        Try
            ' Prefer a valid license; otherwise fall back to trial/paywall status.
            Dim pl As LicensePayload = Nothing
            Dim lp As String = Nothing
            If LicenseVerifier.TryLoadValidLicense(pl, lp) Then
                ' Ceiling rounds a partial day up, so a license with 0.2 days left shows 1 day and
                ' one with 2.1 days left shows 3.
                Dim daysRemaining As Integer = CInt(Math.Ceiling((pl.ExpiryUtc - TimeProvider.UtcNow).TotalDays))
                lblLicense.Text =
                    $"Licensed to: {pl.HolderName} ({pl.HolderEmail}){Environment.NewLine}" &
                    $"Type: {pl.LicenseType}     Expires: {pl.ExpiryUtc.ToLocalTime():MM/dd/yyyy}     Remaining: {daysRemaining} day(s)"
            Else
                ' No valid license found. If the trial was previously consumed by an
                ' expired license, show the last-known license holder info so users see
                ' who was previously licensed even after expiration.
                Dim lastLicense As LicenseHistoryStore.LicenseHistory = Nothing
                ' The last license is shown only when the trial is locked and a history record
                ' loads; otherwise the code falls through to demo status.
                If LicenseHistoryStore.IsTrialLocked() AndAlso LicenseHistoryStore.TryLoadLastLicense(lastLicense) Then
                    Dim expText As String
                    ' A missing record or an expiry at or below Date.MinValue is shown as
                    ' "unknown" rather than as a meaningless date.
                    If lastLicense Is Nothing OrElse lastLicense.ExpiryUtc <= Date.MinValue Then
                        expText = "unknown"
                    Else
                        expText = lastLicense.ExpiryUtc.ToLocalTime().ToString("MM/dd/yyyy")
                    End If

                    lblLicense.Text = $"License: Expired/not found:{Environment.NewLine}Previously licensed to {lastLicense.HolderName}, expired {expText}"
                Else
                    Dim ts As TrialStatus = TrialManager.PeekTrialStatus(30)
                    If ts.IsExpired Then
                        lblLicense.Text = $"Demo: EXPIRED (ended {ts.EndLocal:MM/dd/yyyy})"
                    Else
                        lblLicense.Text = $"Demo: {ts.DaysLeft} day(s) remaining — Ends {ts.EndLocal:MM/dd/yyyy}"
                    End If
                End If
            End If
        Catch
            lblLicense.Text = "License status: unavailable"
        End Try

        lnkWebsite.Text = "https://www.legaldeskapp.example"
        ' Existing link areas are cleared so that exactly one link covers the whole text, and its
        ' LinkData is the target the click handler opens.
        If lnkWebsite.Links.Count > 0 Then lnkWebsite.Links.Clear()
        lnkWebsite.Links.Add(0, lnkWebsite.Text.Length, lnkWebsite.Text)

        ' Support / email link
        lnkSupport.Text = "info@legaldeskapp.example"
        If lnkSupport.Links.Count > 0 Then lnkSupport.Links.Clear()
        ' The visible text is the bare address, but the LinkData adds the mailto: scheme so the
        ' shell hands it to the mail client.
        lnkSupport.Links.Add(0, lnkSupport.Text.Length, "mailto:info@legaldeskapp.example")

        ' -------------------------------------------------------------
        ' Friendly environment summary
        ' -------------------------------------------------------------
        Dim proc As String = If(Environment.Is64BitProcess, "x64", "x86")
        Dim osName As String = My.Computer.Info.OSFullName
        Dim clr As String = Environment.Version.ToString()

        Dim sb As New System.Text.StringBuilder()

        sb.AppendLine("Application")
        sb.AppendLine($"  Name:        {Application.ProductName}")
        sb.AppendLine($"  Version:     {version}")
        sb.AppendLine($"  Build:       {buildDate}")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("Environment")
        sb.AppendLine($"  OS:          {osName}")
        sb.AppendLine($"  .NET:        {clr}")
        sb.AppendLine($"  Process:     {proc}")
        sb.AppendLine($"  Machine:     {Environment.MachineName}")
        sb.AppendLine($"  User:        {Environment.UserName}")
        txtDetails.Text = sb.ToString()
        ' Putting the caret at the start with no selection keeps the details text from appearing
        ' highlighted when the form opens.
        txtDetails.SelectionStart = 0
        txtDetails.SelectionLength = 0

    End Sub

    Private Sub lnkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Try
            ' UseShellExecute must be True so the URL or mailto target opens through its
            ' registered handler; .NET Core defaults it to False.
            Process.Start(New ProcessStartInfo(CStr(e.Link.LinkData)) With {.UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show("Unable to open link: " & ex.Message)
        End Try
    End Sub

    Private Sub lnkSupport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSupport.LinkClicked
        Try
            Process.Start(New ProcessStartInfo(CStr(e.Link.LinkData)) With {.UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show("Unable to open email: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        Try
            ' Copy environment details to clipboard
            Clipboard.SetText($"{lblTitle.Text}{Environment.NewLine}{lblVersion.Text}{Environment.NewLine}{lblBuild.Text}{Environment.NewLine}{Environment.NewLine}{txtDetails.Text}")
            ' Flash button text to show it worked
            btnCopy.Text = "Copied!"
            ' Each click creates its own timer. Its handler restores the label, then stops and
            ' disposes the timer, so it fires only once.
            Dim t = New Timer With {.Interval = 1500}
            AddHandler t.Tick, Sub()
                                   btnCopy.Text = "Copy Info"
                                   t.Stop()
                                   t.Dispose()
                               End Sub
            t.Start()
        Catch
            ' no-op
        End Try
    End Sub

    Private Sub btnOpenLicense_Click(sender As Object, e As EventArgs)
        StoragePaths.LicenseDatPath()

        Try
            ' Same path logic used by the licensing code
            Dim licPath = StoragePaths.LicenseDatPath()
            If File.Exists(licPath) Then
                ' Reveal the file in Explorer
                Process.Start("explorer.exe", "/select,""" & licPath & """")
            Else
                MessageBox.Show(Me, "No license file found at:" & Environment.NewLine & licPath,
                            "License", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "Unable to open license file: " & ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult records OK for a caller using ShowDialog, and Close also dismisses
        ' the form when it is shown modelessly.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
