' The Lic dialog as IPotoFix joins it (jobs 16 and 17) and as a program selling itself joins it (19).
Public Class AboutTests

    <Fact>
    Public Sub AboutShowsTheProgramAndChecksForUpdates()
        ' Deleting the exe's .cfg first means the window loads without license, update or Fic
        ' values left by an earlier test.
        File.Delete(ExeCfg())
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        ' The About item opens Lic modally, so WhenShown inspects it from the timer tick and
        ' closes it, which lets PerformClick return.
        WhenShown(Of Lic)(Sub() f.mnuAPropos.PerformClick(),
                          Sub(dlg)
                              Assert.Equal("IPotoFix", dlg._AppName.Text)
                              Assert.Equal("2.0.0.0", dlg._AppVersion.Text)
                              Assert.Equal(Environment.UserName & " - Freeware (gratuit)", dlg._LicName.Text)
                              ' In this freeware build the registration tab is removed, so tpReg
                              ' must not be among the tab pages.
                              Assert.DoesNotContain(dlg.tpReg, dlg.TabControl1.TabPages.Cast(Of TabPage)())
                              dlg.TabControl1.SelectedTab = dlg.tpUpdate
                              dlg.cmdVerifier.PerformClick()
                              ' No update server answers here, so the check reports the site as
                              ' unreachable.
                              Assert.StartsWith("Le site de mise à jour n'est pas accessible", dlg._UpdateResult.Text)
                              dlg.chkAutoVerif.Checked = False
                              ' Toggling the box writes "0" or "1" under ChkUpdateAuto in the
                              ' exe's .cfg at once, while the dialog is still open.
                              Assert.Equal("0", New Cfg().Read("ChkUpdateAuto", "", ExeCfg()))
                              dlg.chkAutoVerif.Checked = True
                              Assert.Equal("1", New Cfg().Read("ChkUpdateAuto", "", ExeCfg()))
                          End Sub)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub UpdateCheckAtLoadWaitsEightDays()
        Dim cfg As New Cfg()
        File.Delete(ExeCfg())
        OpenMainWindow().Dispose()
        ' With no ChkUpdate value, loading checks for updates and stamps today's date in
        ' yyyy/MM/dd form.
        Assert.Equal(Date.Now.ToString("yyyy/MM/dd"), cfg.Read("ChkUpdate", "", ExeCfg()))

        ' A date 7 days back has not yet reached the wait, so loading leaves it as written.
        cfg.Write("ChkUpdate", Date.Now.AddDays(-7).ToString("yyyy/MM/dd"), ExeCfg())
        OpenMainWindow().Dispose()
        Assert.Equal(Date.Now.AddDays(-7).ToString("yyyy/MM/dd"), cfg.Read("ChkUpdate", "", ExeCfg()))

        ' A date 8 days back triggers a check, which overwrites the stored date with today's.
        cfg.Write("ChkUpdate", Date.Now.AddDays(-8).ToString("yyyy/MM/dd"), ExeCfg())
        OpenMainWindow().Dispose()
        Assert.Equal(Date.Now.ToString("yyyy/MM/dd"), cfg.Read("ChkUpdate", "", ExeCfg()))
    End Sub

    <Fact>
    Public Sub WrongKeyIsRefusedAndNothingIsWritten()
        Dim sCfg As String = Path.Combine(NewFolder(), "exemple.cfg")
        Dim dlg As New Lic()
        dlg._AppName.Text = "Exemple"
        dlg._RegFlnOfCfg = sCfg
        dlg._RegMajorVer = 1
        dlg._RegCoderVer = 1
        ' _RefreshLic reads the registration from _RegFlnOfCfg; that file does not exist yet, so
        ' the label shows the unregistered text followed by an install date.
        dlg._RefreshLic()
        Assert.StartsWith("Utilisateur non enregistré. L'application est installée depuis le ", dlg._LicName.Text)

        dlg.Show()
        dlg.TabControl1.SelectedTab = dlg.tpReg
        dlg.txtName.Text = "Jean Dupont"
        dlg.txtCode.Text = "12345"
        ' A wrong code shows exactly this one message, creates no cfg file and leaves the dialog
        ' unregistered.
        Assert.Equal({"Ce code n'est pas valide !"}, Boxes(Sub() dlg.cmdReg.PerformClick()))
        Assert.False(File.Exists(sCfg))
        Assert.False(dlg._LicIsRegistered)
        dlg.Dispose()
    End Sub

End Class
