' The main window as the program opens it: the last configuration, the grid's rules (jobs 2 and 4).
Public Class MainWindowTests

    <Fact>
    Public Sub LoadReopensTheFileNamedUnderFicAndQuitWritesItBack()
        ' OpenWithSavedFile saves this configuration and names it under Fic in the exe's .cfg, so
        ' loading reopens it.
        Dim f As IPotoFixFrmMain = OpenWithSavedFile(Sub(cfg)
                                                         cfg.WebPageName = "moi.htm"
                                                         cfg.App1Name = "Serveur FTP"
                                                     End Sub)
        ' The title shows the file name without its folder or extension.
        Assert.Equal("IPotoFix - maison", f.Text)
        Assert.Equal("moi.htm", Settings(f).WebPageName)
        ' App1Name labels both the main menu item and the context menu item.
        Assert.Equal("Serveur FTP", f.mnuActionPerso1.Text)
        Assert.Equal("Serveur FTP", f.mnuContextPerso1.Text)
        Assert.Contains("Le fichier 'cfg' = " & Settings(f).sCurrentFileName, LogText())

        ' Nouveau on an unmodified configuration resets it without asking, and closing then writes
        ' its empty file name back under Fic, replacing the "?" default.
        f.mnuNouveau.PerformClick()
        f.Close()
        Assert.Equal("", New Cfg().Read("Fic", "?", ExeCfg()))
    End Sub

    <Fact>
    Public Sub LoadWithoutTheNamedFileStartsANewConfiguration()
        File.Delete(ExeCfg())
        ' Fic names a file in a new, empty folder, so the named file does not exist.
        Call New Cfg().Write("Fic", Path.Combine(NewFolder(), "parti.ipotofix"), ExeCfg())
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        Assert.Equal("IPotoFix - (sans nom)", f.Text)
        Assert.Equal("ENTREZ", Settings(f).Opened1Text)
        Assert.Contains("Nouvelle configuration", LogText())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TestFrqIsKeptBetween5And3600AndSetsThePollInterval()
        File.Delete(ExeCfg())
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        Dim cfg As IPotoFixConfiguration = Settings(f)
        ' A valid value shows no message, sets the poll interval to seconds × 1000 (5 gives 5000
        ' ms) and adds "(modifié)" to the title.
        Assert.Empty(Boxes(Sub() cfg.TestFrq = "5"))
        Assert.Equal(5000, f.tmVerifChangeIP.Interval)
        Assert.Equal("IPotoFix - (sans nom) (modifié)", f.Text)
        For Each sWrong As String In {"4", "3601"}
            ' Either out-of-range value shows the message and sets TestFrq to "1000" rather than
            ' back to "5", so the interval becomes 1000 × 1000 = 1000000 ms.
            Assert.Equal({"La valeur doit être inclue entre 5 et 3600."}, Boxes(Sub() cfg.TestFrq = sWrong))
            Assert.Equal("1000", cfg.TestFrq)
            Assert.Equal(1000000, f.tmVerifChangeIP.Interval)
        Next
        f.Dispose()
    End Sub

    <Fact>
    Public Sub AppNameRenamesTheMenus()
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        ' The new name reaches both menus at once, without any save.
        Settings(f).App1Name = "Bureau à distance"
        Assert.Equal("Bureau à distance", f.mnuActionPerso1.Text)
        Assert.Equal("Bureau à distance", f.mnuContextPerso1.Text)
        f.Dispose()
    End Sub

End Class
