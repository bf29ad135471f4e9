Module modIpotoFix
    Public sCurrentLogFile As String ' Nom & chemin complet du fichier d'où on load/save le log dans le répertoire d'exécution

    <STAThread()> _
    Sub Main()
        Dim frmM As IPotoFixFrmMain

        ' Chercher si une instance de ce programme est déja démarrée
        If PrevInstance() = True Then
            MsgBox("Ce programme est déjà démarré.", MsgBoxStyle.Exclamation, Application.ProductName)
            ' Returns before the log path is set, so a refused second copy writes nothing to the
            ' log.
            Return
        End If

        ' Le répertoire et le fichier du LOG
        Dim sSpecialFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim sSubFolder As String = "elbeZa\IPotoFix - Logs"
        Dim oDir As New IO.DirectoryInfo(sSpecialFolder)

        ' CreateSubdirectory builds both nested levels of the relative path in one call.
        If Not IO.Directory.Exists(IO.Path.Combine(sSpecialFolder, sSubFolder)) Then
            oDir.CreateSubdirectory(sSubFolder)
        End If

        ' Le fichier de log
        sCurrentLogFile = "[" & Format(Now, "yyyy-MM") & "].TXT"
        sCurrentLogFile = IO.Path.Combine(sSpecialFolder, sSubFolder & "\" & sCurrentLogFile)

        ' Démarrer le logger 
        Dim sVersion As String = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        ' The log folder must already exist here, because AjouterAuLog opens the file directly.
        AjouterAuLog("Démarrage de IPotoFix " & sVersion & " Sur .Net Framework " & Environment.Version.ToString & " Sur " & Environment.OSVersion.ToString & " (" & Environment.ExpandEnvironmentVariables("%SystemRoot%") & ")", False)
        AjouterAuLog("Machine : " & Environment.MachineName & " - Utilisateur : " & Environment.UserName & " - " & OrdiAllumerDepuis(), False)
        AjouterAuLog("Ce fichier 'log' = " & sCurrentLogFile, False)

        ' Ici on démarre le programme et n'accepte pas le lancement d'un 2ème instance
        Try
            frmM = New IPotoFixFrmMain()
            ' Blocks until the main form closes, so the next lines run only after a normal close.
            Application.Run(frmM)
            AjouterAuLog("Arrêter par l'utilisateur", False)
            AjouterAuLog("---------------------------", False)
        Catch ex As Exception
            ' Afficher erreur et logger. Le programme aura été terminé par DoQuit()
            AjouterAuLog("Arrêté sur erreur : " & ex.Message & vbCrLf & ex.TargetSite.Name, False)
            AjouterAuLog("---------------------------", False)
        End Try

        frmM = Nothing
        Application.Exit()
    End Sub

    ' Chercher si une instance de ce programme est déjà démarrée
    Private Function PrevInstance() As Boolean
        ' The returned list includes this process, so an upper bound above 0 means at least one
        ' other process has the same name.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            Return True
        End If
        Return False
    End Function

    ' Methode qui créer ou met à jout un raccourci dans le dossier 'Démarrage' du Menu Démarrer.
    Friend Sub CreerUnRaccourci()
        If MessageBox.Show("Ceci crée ou met à jour un raccourci vers IPotoFix dans le dossier spécial 'Démarrage' du menu Démarrer, pour qu'il s'éxécute automatiquement à l'ouverture de Windows.", "IPotoFix", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Return

        Dim sPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        Dim _objWsh As New Wsh()

        If _objWsh.CrShortcut(sPath & "\ipotoFix.lnk", Application.ExecutablePath, "", "", Application.ExecutablePath & ", 0", "IPotoFix") Then
            MessageBox.Show("IPotoFix démarre maintenant avec Windows à l'aide d'un raccourci présent dans le dossier 'Démarrage' du menu Démarrer.", "IPotoFix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Echec de création du raccourci.", "IPotoFix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ' Ajouter une ligne au log
    Friend Sub AjouterAuLog(ByVal sTxt As String, ByVal bIsErr As Boolean)
        ' Append mode creates the file if it is missing and allows only write access.
        Dim LogFileStream As New IO.FileStream(sCurrentLogFile, IO.FileMode.Append, IO.FileAccess.Write)
        Dim LogFileStreamWriter As New IO.StreamWriter(LogFileStream)

        With LogFileStreamWriter
            .BaseStream.Seek(0, IO.SeekOrigin.End)
            .WriteLine("[" & Now & "]  " & sTxt)
            .Flush()
            .Close()
        End With
    End Sub

    ' Return a string representing a timespan (d:h:m)
    Friend Function TimeStampDureeEnTexte(ByVal tsTmp As TimeSpan) As String
        Dim sDuree As String = ""
        Dim days, minutes, hours, seconds As Integer

        days = tsTmp.Days
        ' A zero field is left out entirely; 1 day, 2 hours, 0 minutes and 5 seconds gives "1
        ' jour, 2 heures, 5 secondes."
        If days > 1 Then sDuree &= String.Format("{0} jours, ", tsTmp.Days) _
        Else If days = 1 Then sDuree &= String.Format("{0} jour, ", tsTmp.Days)

        hours = tsTmp.Hours
        If hours > 1 Then sDuree &= String.Format("{0} heures, ", tsTmp.Hours) _
        Else If hours = 1 Then sDuree &= String.Format("{0} heure, ", tsTmp.Hours)

        minutes = tsTmp.Minutes
        If minutes > 1 Then sDuree &= String.Format("{0} minutes et ", tsTmp.Minutes) _
        Else If minutes = 1 Then sDuree &= String.Format("{0} minute et ", tsTmp.Minutes)

        seconds = tsTmp.Seconds
        ' Seconds are always written, so a zero span still gives "0 seconde."
        If seconds > 1 Then sDuree &= String.Format("{0} secondes.", tsTmp.Seconds) _
        Else sDuree &= String.Format("{0} seconde.", tsTmp.Seconds)

        Return sDuree
    End Function

    ' Retourne le timestamp depuis le quel le PC tourne
    Friend Function OrdiAllumerDepuis() As String
        ' TickCount is in milliseconds, so 90061000 gives 1 day, 1 hour, 1 minute and 1 second.
        Dim MaintenantAllume As TimeSpan = TimeSpan.FromSeconds((Environment.TickCount And &HFFFFFFFFL) / 1000)
        Dim sinceStart As DateTime = DateTime.Now.Subtract(MaintenantAllume)

        Return "L'ordinateur est démarré depuis " & sinceStart.ToString("dddd d MMMM yyyy, HH:mm:ss") & " soit " & TimeStampDureeEnTexte(MaintenantAllume)
    End Function

End Module
