Imports Newtonsoft.Json

''' <summary>
''' The demo, the licence window and About, through TrialManager, frmLicenseCenter, frmAbout and
''' MainForm as the program joins them.
''' </summary>
Public Class LicenceTests
    <Fact>
    Sub FreshDemoHasThirtyDaysLeft()
        ' With no cache.db, Evaluate takes both the first start and the last time seen as now, so
        ' DaysLeft = Ceiling(30.0) = 30, and this updating call writes cache.db from those times.
        ResetDemo()
        Dim s = TrialManager.GetAndUpdateTrialStatus(Nothing, 30, False, Nothing)
        Assert.False(s.IsExpired)
        Assert.Equal(30, s.DaysLeft)
        Assert.InRange((s.EndLocal - Date.Now.AddDays(30)).TotalMinutes, -1, 1)
        ' Peek reads the file just written: a few milliseconds later, end minus now is just under
        ' 30 days, which Ceiling still rounds to 30.
        Assert.Equal(30, TrialManager.PeekTrialStatus(30).DaysLeft)
    End Sub

    <Fact>
    Sub ExpiredDemoPutsTheMainWindowInLicenceOnlyModeAndStaysEnded()
        ResetDemo()
        ' A first start 31 days back puts the end one day in the past. Last seen an hour ago lies
        ' behind the clock, so the clock-back rule does not apply, and now is past the end, which
        ' gives the ended message.
        WriteDemo(DateTime.UtcNow.AddDays(-31), DateTime.UtcNow.AddHours(-1))
        UseHolidays(StoragePaths.HolidaysJsonPath())
        Dim f As MainForm = Nothing
        Dim seen = AnswerDialogs(Sub() f = ShowMainForm(), Answer(DialogResult.OK))
        Using f
            Assert.StartsWith("Demo|Your 30-day demo ended on", seen.Single())
            Assert.Contains(f.Controls.Cast(Of Control)(), Function(c) c.Name = "pnlLicenseOnlyOverlay")
            Assert.True(f.RegisterToolStripMenuItem.Enabled)
            Assert.True(f.EnterRegistrationCodeToolStripMenuItem.Enabled)
            Assert.False(f.mnuManageHolidays.Enabled)
            Assert.False(f.mnuPrintSummary.Enabled)
            Assert.Contains("License has expired", f.Text)
        End Using
        ' The lock keeps the demo ended once its file is gone.
        TrialManager.ClearTrialData()
        ' Without cache.db, ReadLockedEnd supplies the end and the lockedEnd branch keeps the demo
        ' ended.
        Assert.True(TrialManager.PeekTrialStatus(30).IsExpired)
    End Sub

    <Fact>
    Sub ClockSetBackIsRefused()
        ResetDemo()
        ' A last-seen time a day ahead leaves now more than five minutes behind it, so clockBack
        ' is True.
        Dim lastSeen = DateTime.UtcNow.AddDays(1)
        WriteDemo(DateTime.UtcNow.AddDays(-2), lastSeen)
        Dim s = TrialManager.GetAndUpdateTrialStatus(Nothing, 30, False, Nothing)
        Assert.True(s.IsExpired)
        Assert.Contains("set backwards", s.Message)
        Assert.Equal(lastSeen.ToString("O"), File.ReadAllLines(StoragePaths.TrialFilePath())(1))
    End Sub

    <Fact>
    Sub InstalledLicenceEndsTheDemo()
        ResetDemo()
        ' IsTrialLocked takes priority over every other branch; with no readable cache.db and no
        ' lock, EndLocal becomes now, which the last assert checks.
        LicenseHistoryStore.SetTrialLocked()
        Dim s = TrialManager.PeekTrialStatus(30)
        Assert.True(s.IsExpired)
        Assert.True(s.EndLocal <= Date.Now)
    End Sub

    <Fact>
    Sub LicenceWithABadSignatureIsRefusedAndLeavesTheDemo()
        Using f = OpenMainForm()
            Dim before = File.ReadAllText(StoragePaths.TrialFilePath())
            ' A well-formed licence whose payload holds only a holder name and whose signature
            ' does not verify.
            Dim licence = JsonConvert.SerializeObject(New LicenseFile With {
                .PayloadBase64 = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("{""HolderName"":""Ann""}")),
                .SignatureBase64 = Convert.ToBase64String(New Byte(255) {})})
            Dim seen = AnswerDialogs(Sub() f.EnterRegistrationCodeToolStripMenuItem.PerformClick(),
                                     Sub(center) Later(center, Sub()
                                                                   CType(center, frmLicenseCenter).txtLicenseText.Text = licence
                                                                   CType(center, frmLicenseCenter).btnInstall.PerformClick()
                                                                   center.Close()
                                                               End Sub),
                                     Answer(DialogResult.OK))
            Assert.Equal("Error|License not accepted: Signature invalid.", seen(1))
            ' The refused licence leaves cache.db unchanged to the byte, sets no trial lock, and
            ' the title still counts 30 days.
            Assert.Equal(before, File.ReadAllText(StoragePaths.TrialFilePath()))
            Assert.False(LicenseHistoryStore.IsTrialLocked())
            Assert.Contains("Demo: 30 day(s) remaining", f.Text)
        End Using
    End Sub

    <Fact>
    Sub LicenceRequestNeedsNameAndEmailAndIsWrittenToTheDesktop()
        Dim desktop = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Directory.CreateDirectory(desktop)
        ' Request files are named after the holder, so files left by earlier runs are removed
        ' first for the Single below.
        For Each old In Directory.GetFiles(desktop, "Registration submitted by Ann Lee*")
            File.Delete(old)
        Next
        Using center As New frmLicenseCenter()
            center.Show()
            Pump()
            Assert.Equal(Fingerprint.GetMachineId(), center.txtMachineID.Text)
            center.tabMain.SelectedTab = center.tabRequest
            center.txtName.Text = "Ann Lee"
            ' A name without an email brings a Missing info dialog and writes no file to the
            ' desktop.
            Dim seen = AnswerDialogs(Sub() center.btnGenerateRequest.PerformClick(), Answer(DialogResult.OK))
            Assert.StartsWith("Missing info|", seen.Single())
            Assert.Empty(Directory.GetFiles(desktop, "Registration submitted by Ann Lee*"))

            center.txtEmail.Text = "ann@example.org"
            seen = AnswerDialogs(Sub() center.btnGenerateRequest.PerformClick(), Answer(DialogResult.OK))
            Assert.StartsWith("Request Created|", seen.Single())
            ' The request is a JSON object of strings that carries the machine id shown in the
            ' window, the product name and version also shown in txtProduct, and the holder's name
            ' and email.
            Dim request = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(File.ReadAllText(Directory.GetFiles(desktop, "Registration submitted by Ann Lee*").Single()))
            Assert.Equal(TrialBrand.ProductName, request("Product"))
            Assert.Equal($"{request("Product")} {request("Version")}", center.txtProduct.Text)
            Assert.Equal(Fingerprint.GetMachineId(), request("MachineId"))
            Assert.Equal("Ann Lee", request("HolderName"))
            Assert.Equal("ann@example.org", request("HolderEmail"))
        End Using
    End Sub

    <Fact>
    Sub AboutShowsTheDemoAndCopiesItsDetails()
        Using f = OpenMainForm()
            Dim status As String = Nothing, version As String = Nothing
            AnswerDialogs(Sub() f.AboutToolStripMenuItem.PerformClick(),
                          Sub(about)
                              ' The labels are read before Copy and Close, and the clipboard must
                              ' then hold the version text.
                              status = CType(about, frmAbout).lblLicense.Text
                              version = CType(about, frmAbout).lblVersion.Text
                              CType(about, frmAbout).btnCopy.PerformClick()
                              about.Close()
                          End Sub)
            Assert.StartsWith("Demo: 30 day(s) remaining — Ends ", status)
            Assert.Equal("Version: 1.0.0", version)
            Assert.Contains(version, Clipboard.GetText())
        End Using
    End Sub
End Class
