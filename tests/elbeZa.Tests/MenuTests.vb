' The other menus of the main window (jobs 3 and 10 to 18), run as their menu items run them.
Public Class MenuTests

    Private Function WithSavedFile() As IPotoFixFrmMain
        ' The reopened file has ClosedText "Fermé", the value that Undo returns to.
        Return OpenWithSavedFile(Sub(cfg) cfg.ClosedText = "Fermé")
    End Function

    <Fact>
    Public Sub AddToStartupWritesTheShortcutOnlyWhenConfirmed()
        Environment.CurrentDirectory = NewFolder()
        Dim sLink As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\ipotoFix.lnk"
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        ' Cancelling the confirmation writes no shortcut.
        Boxes(Sub() f.mnuStartUp.PerformClick(), DialogResult.Cancel)
        Assert.False(File.Exists(sLink))

        ' Answered OK, a second box confirms; the shortcut's Save writes one Name=value line per
        ' property, which the test reads back.
        Dim texts As List(Of String) = Boxes(Sub() f.mnuStartUp.PerformClick())
        Assert.StartsWith("IPotoFix démarre maintenant avec Windows", texts(1))
        Dim lines As String() = File.ReadAllLines(sLink)
        Assert.Contains("TargetPath=" & Application.ExecutablePath, lines)
        Assert.Contains("Description=IPotoFix", lines)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub LogFolderIsExploredAndTheMonthLogShown()
        ' Recorder puts a script named notepad.exe first on PATH that appends its arguments to the
        ' returned file.
        Dim notepad As String = Recorder("notepad.exe")
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        Dim shown As New StringWriter()
        Dim sOut As TextWriter = Console.Out
        ' Shell32's Explore prints the folder to the console, so output is captured here and
        ' restored in Finally even if the assertion fails.
        Console.SetOut(shown)
        Try
            Assert.Empty(Boxes(Sub() f.mnuExploreLogs.PerformClick()))
        Finally
            Console.SetOut(sOut)
        End Try
        Dim sFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "elbeZa\IPotoFix - Logs")
        ' Explore throws for a missing folder, so this line is printed only when the log folder
        ' exists.
        Assert.Equal("Explore " & sFolder, shown.ToString().Trim())

        f.mnuContextViewCurrentLog.PerformClick()
        ' Notepad is started without being waited for, so the test polls for the record file.
        Assert.True(Within(10, Function() File.Exists(notepad)))
        ' It receives the current log's path as its only argument.
        Assert.Equal({modIpotoFix.sCurrentLogFile}, File.ReadAllLines(notepad))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CustomActionRunsItsPathAndAnEmptyPathRunsNothing()
        Dim perso As String = Recorder("perso1")
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        ' App1Path holds the program name followed by its arguments; the recorder logs only the
        ' arguments.
        Settings(f).App1Path = "perso1 --serveur"
        Assert.Empty(Boxes(Sub() f.mnuContextPerso1.PerformClick()))
        Assert.True(Within(10, Function() File.Exists(perso)))
        Settings(f).App1Path = ""
        Assert.Empty(Boxes(Sub() f.mnuActionPerso1.PerformClick()))
        ' Half a second gives a process started by mistake time to append, so a single recorded
        ' line shows that the empty path ran nothing.
        Threading.Thread.Sleep(500)
        Assert.Equal({"--serveur"}, File.ReadAllLines(perso))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub UptimeIsWrittenInDaysHoursMinutesAndSeconds()
        ' Amounts 0 and 1 take the singular and 2 up the plural; days, hours or minutes at zero
        ' are left out, seconds appear even at 0, and "et" joins them only when minutes are shown,
        ' as in 1 day, 2 h, 0 min, 5 s, which gets commas only.
        Assert.Equal("1 jour, 2 heures, 5 secondes.", TimeStampDureeEnTexte(New TimeSpan(1, 2, 0, 5)))
        Assert.Equal("2 jours, 1 heure, 1 minute et 1 seconde.", TimeStampDureeEnTexte(New TimeSpan(2, 1, 1, 1)))
        Assert.Equal("3 minutes et 0 seconde.", TimeStampDureeEnTexte(New TimeSpan(0, 0, 3, 0)))

        Dim f As IPotoFixFrmMain = OpenMainWindow()
        Dim texts As List(Of String) = Boxes(Sub() f.mnuPopDemarreDepuis.PerformClick())
        ' The message gives the start time, then the duration in the format above.
        Assert.Matches("^L'ordinateur est démarré depuis .+ soit .*secondes?\.$", texts.Single())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub TrayHidesTheWindowAndRestoreShowsIt()
        Dim f As IPotoFixFrmMain = WithSavedFile()
        ' Sending to the tray hides the window and shows the notify icon, whose tooltip is the
        ' status text plus the configuration name and a trailing space.
        f.mnuSysTray.PerformClick()
        Assert.False(f.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        Assert.Equal(f.StatusBarPanel1.Text & " - maison ", f.NotifyIcon1.Text)
        f.mnuRestaurer.PerformClick()
        Assert.True(f.Visible)
        Assert.False(f.NotifyIcon1.Visible)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub UndoReloadsTheSavedValuesWhenConfirmed()
        Dim f As IPotoFixFrmMain = WithSavedFile()
        ' Any change to the settings enables Undo.
        Settings(f).ClosedText = "Absent"
        Assert.True(f.mnuUndo.Enabled)
        ' Answering No keeps the change; Yes reloads the saved file and removes the modified mark
        ' from the title.
        Boxes(Sub() f.mnuUndo.PerformClick(), DialogResult.No)
        Assert.Equal("Absent", Settings(f).ClosedText)
        Boxes(Sub() f.mnuUndo.PerformClick(), DialogResult.Yes)
        Assert.Equal("Fermé", Settings(f).ClosedText)
        Assert.Equal("IPotoFix - maison", f.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NewResetsAnUnmodifiedConfigurationAndCancelKeepsAModifiedOne()
        Dim f As IPotoFixFrmMain = WithSavedFile()
        Settings(f).ClosedText = "Absent"
        ' A modified configuration makes Nouveau ask to save, and Cancel stops the reset.
        Dim texts As List(Of String) = Boxes(Sub() f.mnuNouveau.PerformClick(), DialogResult.Cancel)
        Assert.StartsWith("Voulez-vous enregistrer ces modifications ?", texts.Single())
        Assert.Equal("Absent", Settings(f).ClosedText)

        ' After Undo the configuration is unmodified again, so Nouveau resets it without a box,
        ' back to the starting ClosedText.
        Boxes(Sub() f.mnuUndo.PerformClick(), DialogResult.Yes)
        Assert.Empty(Boxes(Sub() f.mnuNouveau.PerformClick()))
        Assert.Equal("IPotoFix - (sans nom)", f.Text)
        Assert.Equal("Connexion fermée pour le moment", Settings(f).ClosedText)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub QuitAsksToSaveAndCancelKeepsTheWindow()
        Dim f As IPotoFixFrmMain = WithSavedFile()
        Settings(f).ClosedText = "Absent"
        ' Quitting with changes asks to save, and Cancel keeps the window open.
        Dim texts As List(Of String) = Boxes(Sub() f.mnuQuitter2.PerformClick(), DialogResult.Cancel)
        Assert.StartsWith("Voulez-vous enregistrer cette configuration ?", texts.Single())
        Assert.True(f.Visible)

        ' Yes saves into the file named under Fic and disposes the window, and reading that file
        ' back shows the change.
        Boxes(Sub() f.mnuQuitter2.PerformClick(), DialogResult.Yes)
        Assert.True(f.IsDisposed)
        Dim saved As New IPotoFixConfiguration()
        saved.IOFile(New Cfg().Read("Fic", "", ExeCfg()), False)
        Assert.Equal("Absent", saved.ClosedText)
    End Sub

End Class
