' Main window of a tool that tracks this machine's IP address, publishes an HTML status page built
' from it to one or two FTP servers, and can e-mail the address. The configuration object is
' edited in the property grid, and its events keep the title, the menus and the check interval in
' step. After a startup countdown, each timer tick calls UpdateNow, which tests reachability, may
' dial a RAS connection and looks up the IP, then calls EnvoyerLaPageWeb and SendEmail.
' EnvoyerLaPageWeb writes a temporary file, runs EnvoyerEnFTP and reads the page back to confirm
' the upload. The last IP, a retry flag and two reentrancy flags carry state between ticks.
Option Explicit On 

Imports System
Imports System.Configuration
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Web.Mail
Imports System.Reflection
Imports System.ComponentModel
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Text
Imports System.Text.RegularExpressions

Public Class IPotoFixFrmMain
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

	Public Sub New()
		MyBase.New()

		'Cet appel est requis par le Concepteur Windows Form.
		InitializeComponent()

		'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
	End Sub

#End Region

    ' Propriétés courantes
    Private WithEvents IPotoFixCurrentCfg As New IPotoFixConfiguration()

    ' Variable utiles
    Private bRetenterEnvoiPageWeb As Boolean
    ''' <summary>
    ''' Holds whether the verification timer should run. It is read and written through
    ''' _AutoVerifEnabled, whose setter also starts or stops tmVerifChangeIP.
    ''' </summary>
    Private bAutoVerifEnabled As Boolean = True
    ''' <summary>
    ''' Seconds left in the startup countdown. tmStartup_Tick decrements it before displaying it, so
    ''' the first tick shows 5, and auto-verification turns on when the count reaches 0.
    ''' </summary>
    Private iDecompte As Integer = 6
    ''' <summary>
    ''' Set by SessionEnding when Windows is shutting down, just before the closed-connection page
    ''' is published.
    ''' </summary>
    Private bInhibeConfirmFermeture As Boolean = False
    ''' <summary>
    ''' Last IP seen by UpdateNow. An empty string means unknown, so the next non-empty address
    ''' found counts as a change and is republished. It is cleared whenever a configuration is
    ''' loaded, created or renamed, and while offline.
    ''' </summary>
    Private sMaDernièreIP As String
    ''' <summary>
    ''' When True, EnvoyerEnFTP shows the ftp window, waits up to 30 seconds and leaves out the quit
    ''' command.
    ''' </summary>
    Private bDebugMode As Boolean = False
    ''' <summary>
    ''' Makes the 'Non connecté' log entry appear once per outage. It is reset as soon as a check
    ''' finds the test site reachable.
    ''' </summary>
    Private bCnxFerméeDéjàLogué As Boolean = False
    ''' <summary>
    ''' Makes the optional minimize-to-tray happen once, after the first connected check, not on
    ''' every tick.
    ''' </summary>
    Private bDéjàMinimiséAuDémarrage As Boolean = False

#Region " Boucle Applicative "

    ' Clic sur un bouton de la barre d'outils
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Toolbar buttons are told apart by their Tag string, and each one forwards to the
        ' matching menu item's PerformClick, so the menu handler is the single implementation. A
        ' Tag that matches no case does nothing.
        Dim bt As System.Windows.Forms.ToolBarButton = e.Button
        Select Case bt.Tag
            Case "btnNouveau"
                mnuNouveau.PerformClick()
            Case "btnOuvrir"
                mnuOuvrir.PerformClick()
            Case "btnEnr"
                mnuEnr.PerformClick()
            Case "btnActionUpdateOpen"
                mnuActionUpdateOpen.PerformClick()
            Case "btnActionUpdateClose"
                mnuActionUpdateClose.PerformClick()
            Case "btnActionVérifier"
                mnuActionVérifier.PerformClick()
            Case "btnRéduire"
                mnuSysTray.PerformClick()
        End Select
    End Sub

    ' Menu Rapide Actions / Afficher l'heure de démarrage
    Private Sub mnuDemarrerDepuis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDemarrerDepuis.Click
        ' The same OrdiAllumerDepuis text is also placed in the e-mail body by SendEmail.
        MessageBox.Show(OrdiAllumerDepuis, "IPotoFix", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
    End Sub

    ' Menu Contextuel / Afficher l'heure de démarrage
    Private Sub mnuPopDemarreDepuis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPopDemarreDepuis.Click
        mnuDemarrerDepuis.PerformClick()
    End Sub

     ' Mise à jour (c.a.d. la page web) en 'connexion ouverte'
    Private Sub mnuActionUpdateOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionUpdateOpen.Click
        ' A first argument of False means not quiet: failures are reported in message boxes, and
        ' the page is published even if the IP has not changed. A second argument of True asks for
        ' the 'connection open' page with IP links.
        UpdateNow(False, True)
    End Sub
    ' Bouton Rapide Mise à jour (c.a.d la page web) Connecté
    Private Sub btnUpdateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuActionUpdateOpen.PerformClick()
    End Sub
    ' Menu Principal / Actualiser la page (c.a.d générer une page et la transférer en FTP sur le serveur web)
    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        mnuActionUpdateOpen.PerformClick()
    End Sub

    ' Mise à jour (c.a.d. la page web) en 'connexion fermée'
    Private Sub mnuActionUpdateClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionUpdateClose.Click
        ' Publishes the 'connection closed' page, which shows ClosedText instead of the IP-based
        ' links. SessionEnding uses the same action at system shutdown.
        UpdateNow(False, False)
    End Sub
    ' Bouton Rapide Mise à jour (c.a.d la page web) NON connecté
    Private Sub btnUpdateNowClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuActionUpdateClose.PerformClick()
    End Sub
    ' Menu Principal / Actualiser la page en connexion ferméee
    Private Sub mnuUpdateClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateClose.Click
        mnuActionUpdateClose.PerformClick()
    End Sub

    ' Changement de la fréquence de vérification de l'IP
    Private Sub IPotoFixCurrentCfg_TestChange() Handles IPotoFixCurrentCfg.PropTestChange
        ' Val reads the leading number of TestFrq as seconds, so '30' gives 30000 ms. A value of 1
        ' or less, including non-numeric text that Val reads as 0, is ignored and the previous
        ' interval stays.
        If Val(IPotoFixCurrentCfg.TestFrq) > 1 Then
            tmVerifChangeIP.Interval = (CInt(Val(IPotoFixCurrentCfg.TestFrq))) * 1000
        End If
    End Sub

    ' Vérification du site web dans le navigateur web par défaut de windows (avec le login/pwd etc ...)
    Private Sub mnuActionVérifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionVérifier.Click
        Try
            ' Process.Start on a URL opens it in the default browser. Trim drops the spaces around
            ' the configured value.
            Process.Start(Trim(IPotoFixCurrentCfg.WebPageUrl))
        Catch ex As Exception
            ' The message shows the exception text followed by the name of the method that threw
            ' it.
            MsgBox("Erreur : " & Chr(13) & Chr(10) & _
           ex.Message & Chr(13) & Chr(10) & _
           ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub
    ' Vérification du site web dans le navigateur web par défaut de windows (avec le login/pwd etc ...)
    Private Sub mnuActionVérifier2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionVérifier2.Click
        Try
            ' Same as the first check, but for the second server's page URL.
            Process.Start(Trim(IPotoFixCurrentCfg.WebPageUrl2))
        Catch ex As Exception
            MsgBox("Erreur : " & Chr(13) & Chr(10) & _
           ex.Message & Chr(13) & Chr(10) & _
           ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub
    ' Bouton rapide de vérification du site Web
    Private Sub btnVerifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuActionVérifier.PerformClick()
    End Sub
    ' Menu principal / Vérifier
    Private Sub mnuVerifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerifier.Click
        mnuActionVérifier.PerformClick()
    End Sub
    ' Menu principal / Vérifier
    Private Sub mnuVerifier2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerifier2.Click
        mnuActionVérifier2.PerformClick()
    End Sub

    ' Décompte dans le temps avant le démarrage du programme (cela permet de se déconnecter rapidememnt)
    Private Sub tmStartup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmStartup.Tick
        ' The decrement runs before the display, so the initial 6 is only the text set at load.
        ' The singular 'seconde' is used for 1 and for 0.
        iDecompte -= 1
        If iDecompte > 1 Then
            btnIPotoFixEnable.Text = "Auto-vérification dans " & CStr(iDecompte) & " secondes - Annuler"
        Else
            btnIPotoFixEnable.Text = "Auto-vérification dans " & CStr(iDecompte) & " seconde - Annuler"
        End If
        ' At zero, the _AutoVerifEnabled setter runs the first check and starts the verification
        ' timer. Disabling tmStartup keeps the count from going negative.
        If iDecompte = 0 Then
            _AutoVerifEnabled = True
            tmStartup.Enabled = False
        End If
    End Sub
    ' Bouton d'activation/désactivation de l'auto-vérification
    Private Sub btnIPotoFixEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIPotoFixEnable.Click
        ' Stopping the countdown first means a click during it cancels the scheduled start. The
        ' flag starts True, so the first click during the countdown turns auto-verification off,
        ' and later clicks toggle it.
        tmStartup.Enabled = False
        _AutoVerifEnabled = Not _AutoVerifEnabled
    End Sub
#End Region

#Region " Gestion de l'affichage ... et toute session windows "

    Private Sub ResizeLaFenetre()
        ' Places the property grid between the toolbar-plus-button strip at the top and the status
        ' bar at the bottom. For example, a client height of 400 with toolbar 28, button 24 and
        ' status bar 22 gives Top 52 and Height 326.
        PropertyGrid1.Left = 0
        PropertyGrid1.Top = ToolBar1.Height + btnIPotoFixEnable.Height
        PropertyGrid1.Width = ClientRectangle.Width
        PropertyGrid1.Height = ClientRectangle.Height - (ToolBar1.Height + StatusBar1.Height + btnIPotoFixEnable.Height)
    End Sub

    ' Validation, Fin de session ... 
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SystemEvents.SessionEnding is a static event; subscribing to it lets the form publish
        ' the closed page when Windows shuts down.
        AddHandler Microsoft.Win32.SystemEvents.SessionEnding, New SessionEndingEventHandler(AddressOf SessionEnding)

        ' Connection au PropertyGrid 
        PropertyGrid1.SelectedObject = IPotoFixCurrentCfg

        ' Pas d'affichage sys tray au démarrage
        NotifyIcon1.Visible = False

        ' Texte du bouton d'auto-vérification
        btnIPotoFixEnable.Text = "Auto-vérification dans " & CStr(iDecompte) & " secondes - Annuler"

        ' Actualise le Nom du programme ; sa version etc... sur le formulaire
        About_SansDlg(False)

        ' Dernier fichier ouvert
        Dim exePath As String = Assembly.GetExecutingAssembly().Location
        ' Path.ChangeExtension swaps only the extension, so IPotoFix.exe becomes IPotoFix.cfg in
        ' the same folder. Shutdown writes the 'Fic' key into this same file.
        Dim cfgPath As String = Path.ChangeExtension(exePath, "cfg")
        Dim oConfig As New Cfg()
        Dim strPath As String

        strPath = oConfig.Read("Fic", "", cfgPath)
        ' A missing or empty stored path fails File.Exists, so the form falls back to a fresh
        ' unnamed configuration through the New menu.
        If System.IO.File.Exists(strPath) Then
            IPotoFixCurrentCfg.IOFile(strPath, False)
            AjouterAuLog("Le fichier 'cfg' = " & strPath, False)
            sMaDernièreIP = ""
        Else
            mnuNouveau.PerformClick()
        End If

        ' Redimensionne la fenêtre de manière cohérente
        ResizeLaFenetre()
    End Sub

    ' Fin de session (ou fin arrive mais on ne bloque pas)
    Private Sub SessionEnding(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionEndingEventArgs)
        ' Only a system shutdown triggers publishing; other session-ending reasons leave the page
        ' as it is.
        If e.Reason = SessionEndReasons.SystemShutdown Then
            bInhibeConfirmFermeture = True
            mnuActionUpdateClose.PerformClick()
        End If
    End Sub

    ' Au redimensionnement du formulaire
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Redimensionne la fenêtre de manière cohérente
        ResizeLaFenetre()
    End Sub

#End Region

#Region " Menu de configuration : Nouveau, Charger, Enregistrer, Enregistrer sous ... "

    ''' <summary>
    ''' Returns the chosen path, or Nothing when the dialog is cancelled or the name does not end in
    ''' .ipotofix. Callers test the result with = "", which in VB is also True for Nothing.
    ''' </summary>
    Private Function SaveDemandeUnNom(ByVal sNomParDef As String) As String
        ' Fenêtre : enregistrer sous ...
        With SaveFileDialog1
            .RestoreDirectory = True
            .ValidateNames = True
            .OverwritePrompt = True
            .Filter = "Fichier IPotoFix (*.ipotofix)|*.ipotofix"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .DefaultExt = "ipotofix"
            .Title = "Enregistrer sous ..."
            .AddExtension = True
            ' IIf evaluates both branches and returns Object, hence the CType. An empty suggestion
            ' becomes 'Nouveau'.
            .FileName = CType(IIf(sNomParDef = "", "Nouveau", sNomParDef), String)
            If (.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then Exit Function
            ' The comparison is case-insensitive through UCase, so 'x.IPOTOFIX' passes and 'x.txt'
            ' is rejected.
            If (UCase(System.IO.Path.GetExtension(.FileName)) <> "." & UCase(.DefaultExt)) Then Exit Function
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Same contract as SaveDemandeUnNom: a path when OK is pressed and the extension matches,
    ''' Nothing otherwise. The dialog is pre-filled with the current file name without its
    ''' extension.
    ''' </summary>
    Private Function ChargerDemandeUnNom() As String
        ' Fenêtre : Ouvrir ...
        With OpenFileDialog1
            .RestoreDirectory = True
            .ValidateNames = True
            .Filter = "Fichier IPotoFix (*.ipotofix)|*.ipotofix"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .DefaultExt = "ipotofix"
            .Title = "Ouvrir une configuration"
            .AddExtension = True
            .FileName = CType(IIf(IPotoFixCurrentCfg.sCurrentFileName = "", "", System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)), String)
            If (.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then Exit Function
            If (UCase(System.IO.Path.GetExtension(.FileName)) <> "." & UCase(.DefaultExt)) Then Exit Function
            Return .FileName
        End With
    End Function

    ''' <summary>
    ''' Keeps the three custom-action entries labelled with the configured application names, in
    ''' both the main menu and the tray context menu.
    ''' </summary>
    Private Sub IPotoFixCurrentCfg_AppNameChange() Handles IPotoFixCurrentCfg.PropAppNameChange
        mnuActionPerso1.Text = IPotoFixCurrentCfg.App1Name
        mnuActionPerso2.Text = IPotoFixCurrentCfg.App2Name
        mnuActionPerso3.Text = IPotoFixCurrentCfg.App3Name
        mnuContextPerso1.Text = IPotoFixCurrentCfg.App1Name
        mnuContextPerso2.Text = IPotoFixCurrentCfg.App2Name
        mnuContextPerso3.Text = IPotoFixCurrentCfg.App3Name
    End Sub

    ''' <summary>
    ''' Adds '(modifié)' to the title and enables Save. Undo is enabled only when a saved file
    ''' exists to revert to.
    ''' </summary>
    Private Sub IPotoFixCurrentCfg_Dirty() Handles IPotoFixCurrentCfg.PropsDirty
        If IPotoFixCurrentCfg.sCurrentFileName = "" Then
            Me.Text = "IPotoFix - (sans nom) (modifié)"
        Else
            Me.Text = "IPotoFix - " & System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName) & " (modifié)"
            mnuUndo.Enabled = True
        End If
        mnuEnr.Enabled = True
        ToolBarButton6.Enabled = True ' Bouton Sauve rapide
    End Sub

    ''' <summary>
    ''' Raised when the configuration's file name changes. The title shows the new name, and Save
    ''' and Undo stay disabled until the next edit. The quick-save button stays enabled only for an
    ''' unnamed configuration, so it can still be saved under a name.
    ''' </summary>
    Private Sub IPotoFixCurrentCfg_IOFileNameChange() Handles IPotoFixCurrentCfg.IOFileNameChange
        If IPotoFixCurrentCfg.sCurrentFileName = "" Then
            Me.Text = "IPotoFix - (sans nom)"
            ToolBarButton6.Enabled = True
        Else
            Me.Text = "IPotoFix - " & System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)
            ToolBarButton6.Enabled = False
        End If
        ' Forgetting the last IP makes the next connected check treat any address it finds as new,
        ' and publish a page built from the new settings.
        sMaDernièreIP = ""
        PropertyGrid1.Refresh()
        mnuUndo.Enabled = False
        mnuEnr.Enabled = False
    End Sub

    ' Une nouvelle configuration
    Private Sub mnuNouveau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNouveau.Click
        ' Unsaved changes raise a Yes/No/Cancel prompt with Cancel as the default. Yes goes
        ' through the normal save. If the configuration is still dirty afterwards, for example
        ' because the save dialog was cancelled, no new configuration is created.
        If IPotoFixCurrentCfg._IsDirty Then
            Dim strSauverMsg As String
            strSauverMsg = "Voulez-vous enregistrer ces modifications ?" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            strSauverMsg = strSauverMsg & CType(IIf(IPotoFixCurrentCfg.sCurrentFileName = "", "(sans nom)", System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)), String) & Chr(13) & Chr(10)
            Select Case MsgBox(strSauverMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, "Nouveau")
                Case MsgBoxResult.Yes
                    mnuEnr.PerformClick()
                    If IPotoFixCurrentCfg._IsDirty Then Exit Sub
                Case MsgBoxResult.No
                    ' OK pas d'enré
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If
        ' CreateNew resets the configuration. Clearing the IP afterwards makes the next check
        ' republish with the fresh settings.
        IPotoFixCurrentCfg.CreateNew()
        AjouterAuLog("Nouvelle configuration", False)
        sMaDernièreIP = ""
    End Sub

    ' Charger une configuration
    Private Sub mnuOuvrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOuvrir.Click
        ' Same save prompt as Nouveau, except that No is the default button.
        If IPotoFixCurrentCfg._IsDirty Then
            Dim strSauverMsg As String
            strSauverMsg = "Voulez-vous enregistrer ces modifications ?" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            strSauverMsg = strSauverMsg & CType(IIf(IPotoFixCurrentCfg.sCurrentFileName = "", "(sans nom)", System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)), String) & Chr(13) & Chr(10)
            Select Case MsgBox(strSauverMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "Ouvrir")
                Case MsgBoxResult.Yes
                    mnuEnr.PerformClick()
                    If IPotoFixCurrentCfg._IsDirty Then Exit Sub
                Case MsgBoxResult.No
                    ' OK pas d'enré
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If

        Dim FicCfg As String
        ' demande la conf à charger et si un nom valide est retourné ...
        FicCfg = ChargerDemandeUnNom()
        ' A cancelled dialog returns Nothing, which equals "" here, so the current configuration
        ' is left untouched.
        If FicCfg = "" Then Exit Sub
        IPotoFixCurrentCfg.IOFile(FicCfg, False)
        AjouterAuLog("Configuration=" & FicCfg, False)
        sMaDernièreIP = ""

    End Sub

    ' Enregistrer la configuration
    Private Sub mnuEnr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnr.Click
        ' An unnamed configuration goes through the Save As dialog; a named one is rewritten in
        ' place. Across this form, IOFile gets True when saving and False when loading.
        Dim s As String = IPotoFixCurrentCfg.sCurrentFileName
        If s = "" Then
            s = SaveDemandeUnNom("")
            If s = "" Then Exit Sub
        End If
        IPotoFixCurrentCfg.IOFile(s, True)
    End Sub

    ' Enregistrer sous ...
    Private Sub mnuEnrSous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnrSous.Click
        ' Suggests the current file name without its extension; an unnamed configuration gets
        ' 'Nouveau' inside SaveDemandeUnNom.
        Dim s As String = "", sn As String
        If IPotoFixCurrentCfg.sCurrentFileName = "" Then
            sn = ""
        Else
            sn = System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)
        End If
        s = SaveDemandeUnNom(sn)
        If s = "" Then Exit Sub
        IPotoFixCurrentCfg.IOFile(s, True)
    End Sub

    ' Annuler tout
    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click

        ' Vérification
        If Not IPotoFixCurrentCfg._IsDirty Then Exit Sub
        ' Reverting needs a saved file, so changes to an unnamed configuration cannot be undone.
        If IPotoFixCurrentCfg.sCurrentFileName = "" Then Exit Sub
        Dim strText As String
        strText = System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName) & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        strText &= "Voulez vous revenir à la dernière version enregistrée ?"
        If MessageBox.Show(strText, "Annuler toutes les modifications", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly) = System.Windows.Forms.DialogResult.No Then Exit Sub

        ' Action
        IPotoFixCurrentCfg.IOFile(IPotoFixCurrentCfg.sCurrentFileName, False)
    End Sub

    ' En icone système et faire tourner l'appli en fond
    Private Sub mnuSysTray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSysTray.Click
        ' Hides the window and shows the tray icon. The tooltip combines the status bar text with
        ' the configuration name.
        Me.Hide()
        NotifyIcon1.Visible = True
        Dim s As String
        If IPotoFixCurrentCfg.sCurrentFileName = "" Then
            s = "(sans nom)"
        Else
            s = System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)
        End If
        s = StatusBarPanel1.Text & " - " & s & " "
        On Error Resume Next
        ' NotifyIcon.Text accepts at most 63 characters, so longer text is cut to 63. On Error
        ' Resume Next ignores any remaining failure.
        If s.Length > 63 Then
            NotifyIcon1.Text = s.Substring(0, 63)
        Else
            NotifyIcon1.Text = s
        End If

    End Sub

    ' En icone système et faire tourner l'appli en fond
    Private Sub btnTraying_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuSysTray.PerformClick()
    End Sub

    ' Restaurer l'affichage
    Private Sub mnuRestaurer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestaurer.Click
        ' Reverse order of mnuSysTray: the icon is hidden before the window is shown again.
        NotifyIcon1.Visible = False
        Me.Show()
    End Sub

    ' Double-clique ooooooooppoooss Menu Restaurer
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        mnuRestaurer.PerformClick()
    End Sub

    ' Quit program
    Protected Sub Shutdown()
        ' Enregistrement confif
        Dim exePath As String = Assembly.GetExecutingAssembly().Location
        ' Stores the open configuration's path so that frmMain_Load reopens it on the next start.
        ' An unnamed configuration stores an empty path, which leads to a new configuration at
        ' load.
        Dim cfgPath As String = Path.ChangeExtension(exePath, "cfg")
        Dim oConfig As New Cfg()
        oConfig.Write("Fic", IPotoFixCurrentCfg.sCurrentFileName, cfgPath)
        NotifyIcon1.Visible = False
        ' Mono's Application.Exit raises Closing on this form again: unhooked, the question is asked once.
        RemoveHandler MyBase.Closing, AddressOf frmMain_Closing
        Application.Exit()
    End Sub

    ' Menu Principal / Quitter
    Private Sub mnuQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuitter.Click
        ' Close raises Closing, so quitting goes through the unsaved-changes prompt and then
        ' Shutdown.
        Close()
    End Sub

    ' Bouton Quitter
    Private Sub btnQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ' Menu Principal / Quitter
    Private Sub mnuQuitter2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuitter2.Click
        Close()
    End Sub

    ' On ferme ...
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Same save prompt as the menus. Setting e.Cancel keeps the window open when the user
        ' cancels, or when the save left the configuration dirty.
        If IPotoFixCurrentCfg._IsDirty Then
            Dim strSauverMsg As String
            strSauverMsg = "Voulez-vous enregistrer cette configuration ?" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
            strSauverMsg = strSauverMsg & CType(IIf(IPotoFixCurrentCfg.sCurrentFileName = "", "(sans nom)", System.IO.Path.GetFileNameWithoutExtension(IPotoFixCurrentCfg.sCurrentFileName)), String) & Chr(13) & Chr(10)
            Select Case MsgBox(strSauverMsg, MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, "Fermer IPotoFix")
                Case MsgBoxResult.Yes
                    mnuEnr.PerformClick()
                    If IPotoFixCurrentCfg._IsDirty Then
                        e.Cancel = True
                        Exit Sub
                    End If
                Case MsgBoxResult.No
                    ' OK pas d'enré
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Reached only when closing goes ahead. Shutdown saves the last path and calls
        ' Application.Exit.
        Shutdown()

    End Sub

#End Region

#Region " Menu de démarrage automatique Windows et Menu d'Aide "

    ' Menu Principal / Démarrage rapide avec Win32
    Private Sub mnuStartUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartUp.Click
        CreerUnRaccourci()
    End Sub

    ' Bouton Auto-démarrage Windows
    Private Sub btnAutoStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuStartUp.PerformClick()
    End Sub

    ' Menu Aide
    Private Sub mnuAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAide.Click
        ' The help page is looked for beside the executable. Process.Start opens it with whatever
        ' program is associated with .htm files.
        Dim strHelpFile As String = Path.GetDirectoryName(Application.ExecutablePath) & "\ipotofix-aide.htm"
        Try
            Process.Start(strHelpFile)
        Catch ex As Exception
            MsgBox("Erreur : " & strHelpFile & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
           ex.Message & Chr(13) & Chr(10) & _
           ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub

    ' Bouton Aide
    Private Sub btnAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuAide.PerformClick()
    End Sub

#End Region

#Region " Menu Action Personnalisées "

    ' Action personnalisée Perso1
    Private Sub mnuActionPerso1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionPerso1.Click
        Try
            Dim strPerso As String = IPotoFixCurrentCfg.App1Path
            If strPerso = "" Then Exit Sub
            ' Shell starts the configured command line with focus and returns without waiting. An
            ' empty path does nothing.
            Shell(strPerso, AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            ' Failures, such as a missing program, are shown together with the offending command
            ' line.
            MsgBox("Erreur : " & IPotoFixCurrentCfg.App1Path & Chr(13) & Chr(10) & _
            ex.Message & Chr(13) & Chr(10) & _
            ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub
    ' Action personnalisée Perso2
    Private Sub mnuActionPerso2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionPerso2.Click
        Try
            Dim strPerso As String = IPotoFixCurrentCfg.App2Path
            If strPerso = "" Then Exit Sub
            ' Same behaviour as the first custom action, using App2Path.
            Shell(strPerso, AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            MsgBox("Erreur : " & IPotoFixCurrentCfg.App2Path & Chr(13) & Chr(10) & _
            ex.Message & Chr(13) & Chr(10) & _
            ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub
    ' Action personnalisée Perso3
    Private Sub mnuActionPerso3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionPerso3.Click
        Try
            Dim strPerso As String = IPotoFixCurrentCfg.App3Path
            If strPerso = "" Then Exit Sub
            ' Same behaviour as the first custom action, using App3Path.
            Shell(strPerso, AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            MsgBox("Erreur : " & IPotoFixCurrentCfg.App3Path & Chr(13) & Chr(10) & _
            ex.Message & Chr(13) & Chr(10) & _
            ex.TargetSite.Name, MsgBoxStyle.Information)
        End Try
    End Sub

#End Region

#Region " Menu ContextMenu1 => délégué au menu principal "

    ''' <summary>
    ''' The tray context entries reuse the main-menu handlers, so both menus launch the same
    ''' configured programs.
    ''' </summary>
    Private Sub mnuContextPerso1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextPerso1.Click
        mnuActionPerso1.PerformClick()
    End Sub
    Private Sub mnuContextPerso2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextPerso2.Click
        mnuActionPerso2.PerformClick()
    End Sub
    Private Sub mnuContextPerso3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextPerso3.Click
        mnuActionPerso3.PerformClick()
    End Sub


#End Region

#Region " Afficher le répertoire des 'logs' et l'historique en cours "

    Private Sub mnuExploreLogs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExploreLogs.Click
        Try
            ' Logs live in a fixed subfolder of the user's local application data. The folder is
            ' created if it is missing, so Explorer always has something to open.
            Dim sSpecialFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            Dim sSubFolder As String = "elbeZa\IPotoFix - Logs"

            Dim oDir As DirectoryInfo = New DirectoryInfo(sSpecialFolder)
            If Not System.IO.Directory.Exists(Path.Combine(sSpecialFolder, sSubFolder)) Then
                oDir.CreateSubdirectory(sSubFolder)
            End If

            ' The folder is opened through the Explore method of the Shell32 COM object.
            Dim sh As Shell32.Shell = New Shell32.ShellClass()
            sh.Explore(Path.Combine(sSpecialFolder, sSubFolder))

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub mnuViewCurrentLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewCurrentLog.Click
        ' The log path is wrapped in quotes, so a path containing spaces reaches Notepad as a
        ' single argument.
        Try

            ' Ouvrir sous notepad
            Shell("notepad.exe """ & sCurrentLogFile & """", AppWinStyle.MaximizedFocus)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ' Menu Contextuel / Afficher l'historique de ce mois
    Private Sub mnuContextViewCurrentLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuContextViewCurrentLog.Click
        mnuViewCurrentLog.PerformClick()
    End Sub

#End Region

#Region " Menu A propos de ... "

    ' Menu Principale / A propos de ... 
    Private Sub mnuAPropos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPropos.Click
        ' True shows the dialog. At load the same routine runs with False, which only checks for
        ' updates.
        About_SansDlg(True)
    End Sub

    ' Click au centre de la statusbar 
    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        About_SansDlg(True)
    End Sub

    ' Actualise le Nom du programme ; sa version etc... sur le formulaire
    Private Sub About_SansDlg(ByVal bAvecDlg As Boolean)
        ' The about dialog's labels come from the executable's version resource. Changing
        ' FileDescription, Comments, FileVersion or LegalCopyright in the assembly therefore
        ' changes the dialog.
        Dim strExeLocation As String = Assembly.GetExecutingAssembly().Location
        Dim strAppPath As String = Path.GetDirectoryName(strExeLocation)

        Dim dlg As New Lic()
        Dim oCfg As Cfg = New Cfg()

        Dim appImage As System.Drawing.Image

        With dlg
            ' The flag set here is cleared at the end of the With block, so it brackets all the
            ' field assignments.
            .DRP_CHARGEMENT_EN_COURS = True

            ' logo
            If File.Exists(Path.ChangeExtension(strExeLocation, "ico")) Then
                ' The logo is an .ico file beside the executable. Image.FromFile keeps the file
                ' open until the image is disposed at the end of this method.
                appImage = Image.FromFile(Path.ChangeExtension(strExeLocation, "ico"))
                ._Logo.Image = appImage
            End If

            ._AppName.Text = FileVersionInfo.GetVersionInfo(strExeLocation).FileDescription
            ._AppDescription.Text = FileVersionInfo.GetVersionInfo(strExeLocation).Comments
            ._AppVersion.Text = FileVersionInfo.GetVersionInfo(strExeLocation).FileVersion

            ._RegFlnOfCfg = Path.ChangeExtension(strExeLocation, "cfg")
            ._RegMajorVer = 2
            ._RegCoderVer = 1
            ' A missing 'ChkUpdateAuto' key defaults to "1", which CBool turns into True.
            .chkAutoVerif.Checked = CBool(oCfg.Read("ChkUpdateAuto", "1", ._RegFlnOfCfg))

            ._AppCopyright.Text = FileVersionInfo.GetVersionInfo(strExeLocation).LegalCopyright

            ._SupportEMail = "mailto:support@editeur.example"

            ._RegPrice.Text = "Le montant d'une licence est de 15 € seulement !"
            ._RegOnline.Text = "Achat sécurisée"
            ._RegOnline.Links.Add(0, ._RegOnline.Text.Length, "https://www.yaskifo.com/order.asp?ID=PRODUCT_ID&LNG=FR&SETQTY_PRODUCT_ID=1")
            ._RegOffline.Text = "Acheter par voie postale"
            ._RegOffline.Links.Add(0, ._RegOffline.Text.Length, strAppPath & "\postal.html")

            ._UpdateDwn.Text = "Afficher le site de téléchargement, ou directement"
            ' Links.Add takes a start index and a length inside the label text. Here 20 and 14
            ' cover 'téléchargement', and 39 and 11 cover 'directement'.
            ._UpdateDwn.Links.Add(20, 14, "http://www.editeur.example")
            ._UpdateDwn.Links.Add(39, 11, "http://telechargement.example/zip/IpotoFix-setup.msi")
            ._UpdateDns = "pages.editeur.example"
            ._UpdateFtp = "ftpperso.free.fr"
            ._UpdateLog = "utilisateur"
            ._UpdatePas = "MOT_DE_PASSE_FTP"
            ._UpdateDir = "zip/ver"
            ._UpdateFlN = "ipotofix2.dat"
            ._UpdateDbg = False

            ' Removing the registration tab and marking the licence as registered makes the dialog
            ' show the program as freeware, under the current Windows user name.
            .TabControl1.TabPages.Remove(.tpReg)

            ._LicIsRegistered = True
            ._LicIsValidEvaluationPeriod = True
            ._LicName.Text = Environment.UserName & " - Freeware (gratuit)"

            .DRP_CHARGEMENT_EN_COURS = False
        End With

        ' With bAvecDlg False, as at load, the dialog is never shown; only CheckUpdate(False) runs
        ' before disposal.
        If bAvecDlg Then
            dlg.ShowDialog()
        Else
            dlg.CheckUpdate(False)
        End If
        dlg.Dispose()
        ' The logo image is disposed after the dialog. IsNothing covers the case where no .ico
        ' file was found.
        If Not IsNothing(appImage) Then appImage.Dispose()
        dlg = Nothing

    End Sub

#End Region

#Region " Boucle de vérification d'IP "

    ' Activer / Désactiver la vérification automatique de l'IP
    Friend Property _AutoVerifEnabled() As Boolean
        Get
            Return bAutoVerifEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True runs a full check at once and then starts the timer. Setting False only
            ' stops the timer and leaves the published page unchanged.
            bAutoVerifEnabled = Value
            If bAutoVerifEnabled Then
                btnIPotoFixEnable.Text = "Arrêter l'auto-vérification"
                ' DoEvents repaints the button text before UpdateNow blocks the UI thread with
                ' network calls.
                Application.DoEvents()

                ' Tout se passe ici pour l'activation
                UpdateNow(True, True)
                tmVerifChangeIP.Enabled = True
            Else
                btnIPotoFixEnable.Text = "Reprendre l'auto-vérification"
                tmVerifChangeIP.Enabled = False
            End If
        End Set
    End Property

    ' Boucle de vérification au changement d'IP
    Private Sub tmVerifChangeIP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmVerifChangeIP.Tick
        ' Ticks do nothing while auto-verification is off.
        If Not _AutoVerifEnabled Then Exit Sub

        UpdateNow(True, True)
    End Sub

    ' En 'True', continue la suite du programme. 
    Private bMonPrgMainIsReentrant As Boolean
    ''' <summary>
    ''' Returns True only when the test site was reachable and the connected path ran to its end;
    ''' every other exit leaves the default False. bQuiet chooses between message boxes for manual
    ''' actions and status-bar and log reporting for the timer. bOpen chooses between the open and
    ''' the closed page.
    ''' </summary>
    Private Function UpdateNow(ByVal bQuiet As Boolean, ByVal bOpen As Boolean) As Boolean

        ' Détermine si on a accès à internet
        Dim oNet As Net = New Net()     ' KernelOnline

        ' CheckIPOnLine = determine l'adresse IP via internet ou est fixé de force dans le programme
        ' mais au final, c'est une chaine de caractère qui est retournée : le programme IPotoFix est censé 
        ' ressortir l'ip actuelle sur laquelle l'ordi est connecté ! 
        Dim sNewIP As String
        Dim bNewIpDiffère As Boolean
        ' Message boxes and DoEvents pump window messages, so a timer tick or a click can re-enter
        ' while a check is waiting. This flag makes such a second call return False at once, and
        ' it is cleared before each normal return below.
        If bMonPrgMainIsReentrant Then Exit Function
        bMonPrgMainIsReentrant = True
        ' Reachability of TestUrl is decided by the Net helper. When it fails, the check reports
        ' offline and, in quiet mode only, tries a dial-up connection.
        If Not oNet.IsAccessibleWebSite(IPotoFixCurrentCfg.TestUrl) Then

            ' Non connecté
            If Not bQuiet Then
                MsgBox("Vous n'êtes pas connecté.", MsgBoxStyle.Information)
                bMonPrgMainIsReentrant = False
            Else
                ' Timer mode stays silent: it updates the status bar, logs the outage only once,
                ' and clears the last IP so the address found after reconnection is republished.
                StatusBarPanel1.Text = " Non connecté"
                If Not bCnxFerméeDéjàLogué Then
                    bCnxFerméeDéjàLogué = True
                    AjouterAuLog("Non connecté", False)
                End If
                sMaDernièreIP = ""

                TenterConnexionRas()
                ' Checks again only once the dial has brought the connection up, so a failed dial
                ' does not start over.
                bMonPrgMainIsReentrant = False
                ' The recursive call starts with the guard already cleared, so after a successful
                ' dial it goes through the connected path once.
                If oNet.IsAccessibleWebSite(IPotoFixCurrentCfg.TestUrl) Then UpdateNow(bQuiet, bOpen)
            End If


        Else

            ' Connecté

            ' on réinitialise le message de 'non connecté'
            bCnxFerméeDéjàLogué = False

            ' On vérifie le changement de l'IP
            ' A failed lookup ends this check and clears the guard, so the next tick tries again.
            Try
                ' CheckIPOnLine chooses the public address read from a web page instead of the
                ' first address registered for the local host name.
                If IPotoFixCurrentCfg.CheckIPOnLine Then
                    sNewIP = MonIpVuDeLexterieur()
                Else
                    sNewIP = MonIpLocale()
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                StatusBarPanel1.Text = " Recherche d'IP : " & ex.Message
                AjouterAuLog("Recherche d'IP : " & ex.Message, False)
                bMonPrgMainIsReentrant = False
                Exit Function
            End Try
            ' Only a change of address is shown and logged. When the IP is unchanged, the status
            ' bar keeps its previous text.
            If sMaDernièreIP <> sNewIP Then
                sMaDernièreIP = sNewIP
                bNewIpDiffère = True

                StatusBarPanel1.Text = " Connecté - IP " & sMaDernièreIP
                AjouterAuLog("Connecté - IP " & sMaDernièreIP, False)
            End If

            ' Vérification du site cible : Affiche la dernière actualisation web
            If bNewIpDiffère Or (Not bQuiet) Or bRetenterEnvoiPageWeb Then
                EnvoyerLaPageWeb(bQuiet, bOpen)
                ' The e-mail is sent in the same cases as the page, whether or not the upload was
                ' confirmed.
                SendEmail()
            End If

            ' Force la minimisation au démarrage
            If Not bDéjàMinimiséAuDémarrage Then
                bDéjàMinimiséAuDémarrage = True
                ' The configured minimize-to-tray happens here, after the first connected check,
                ' rather than at load.
                If IPotoFixCurrentCfg.Minimize Then mnuSysTray.PerformClick()
            End If

            bMonPrgMainIsReentrant = False

            Return True

        End If

    End Function

#End Region

#Region " En cas d'échec de connexion ... "

    ' Tente une connexion bas débit
    Private Sub TenterConnexionRas()
         

        Try

            ' Ajoute le paramêtrage de votre connexion RAS
            Dim strParms As String
            ' Builds a rasdial command line from the entry name, then the login, the password and
            ' a /phone: option, each added only when set. For example, name Box, login u, password
            ' p and phone 123 give 'Rasdial.exe Box u p /phone:123'.
            strParms = Trim(IPotoFixCurrentCfg.RASName)

            ' Ajoute le login
            If IPotoFixCurrentCfg.RASLogin <> "" Then
                strParms = strParms & " " & IPotoFixCurrentCfg.RASLogin
            End If

            ' Ajoute de pwd
            If IPotoFixCurrentCfg.RASPassword <> "" Then
                strParms = strParms & " " & IPotoFixCurrentCfg.RASPassword
            End If

            ' Ajoute directoire/téléphone
            If IPotoFixCurrentCfg.RASPhone <> "" Then
                strParms = strParms & " /phone:" & IPotoFixCurrentCfg.RASPhone
            End If

            ' on essaie que si il y a une connexion bas dédit paramétrée
            If strParms = "" Then Exit Sub

            strParms = "Rasdial.exe " & strParms
            ' Shell runs rasdial in a hidden window and waits up to 10000 ms for it. After that,
            ' UpdateNow tests reachability again to see whether the dial worked.
            Shell(strParms, AppWinStyle.Hide, True, 10000)

        Catch ex As Exception

            ' Launch failures are shown in the status bar and logged; they are not passed on to
            ' UpdateNow.
            StatusBarPanel1.Text = "Connexion : " & ex.Message
            AjouterAuLog("Connexion : " & ex.Message, False)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------
    ' Envoi d'un email
    '--------------------------------------------------------------------------------------------
    Private Function SendEmail() As Boolean
        ' Returns True when SmtpMail.Send succeeds, and False on an error or when no address is
        ' configured.
        Dim objMessage As MailMessage = New MailMessage()

        ' Aucune adresse email : quitter.
        If IPotoFixCurrentCfg.Email = "" Then Exit Function

        Try

            ' The configured address is used as both sender and recipient, so the message goes to
            ' the user's own mailbox.
            objMessage.To = IPotoFixCurrentCfg.Email
            objMessage.From = IPotoFixCurrentCfg.Email
            ' The yyyy-MM-dd HH:mm:ss timestamp in the subject sorts messages by time, followed by
            ' the current IP.
            objMessage.Subject = "[" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "] IPotoFix IP = " & sMaDernièreIP
            objMessage.Body = "Machine : " & Environment.MachineName & " - Utilisateur : " & Environment.UserName & " - " & OrdiAllumerDepuis()

            ' An empty Smtp setting leaves SmtpMail.SmtpServer at whatever value it already holds.
            If IPotoFixCurrentCfg.Smtp <> "" Then
                SmtpMail.SmtpServer = IPotoFixCurrentCfg.Smtp
            End If
            SmtpMail.Send(objMessage)
            AjouterAuLog("Email envoyé à " & IPotoFixCurrentCfg.Email, False)
            SendEmail = True

        Catch ex As Exception

            AjouterAuLog("Erreur sur l'envoi de l'email = " & ex.Message, False)
            SendEmail = False

        End Try
    End Function

#End Region

#Region " Détermination IP Locale + Distante (connexion ADSL permanente) "

    ' Test de connexion ... juste tester si le port est ouvert ...
    Private Function EstConnecté() As Boolean
        ' Returns True when a TCP connection to the test host on port 80 opens; any failure leaves
        ' the default False. The configured value is passed to TcpClient.Connect as it is, so it
        ' must be a host name rather than a full URL.
        Dim tcp As New TcpClient()
        Dim Hote As String = IPotoFixCurrentCfg.TestUrl
        Dim Port As Integer = 80
        ' The AppStarting cursor shows activity during the blocking connect and is reset
        ' afterwards.
        Me.Cursor = Cursors.AppStarting
        Try
            tcp.Connect(Hote, Port)
            tcp.Close()
            EstConnecté = True
        Catch ex As Exception
            ' Pas connecté ou site down
        End Try
        tcp = Nothing
        Me.Cursor = Cursors.Default

    End Function

    Private Function MonIpLocale() As String
        ' Resolves the machine's own host name and takes the first address in the list. On a
        ' machine with several interfaces, that is whichever address the resolver lists first. An
        ' empty list makes GetValue throw, and UpdateNow catches and logs that.
        Dim serverHE As IPHostEntry = Dns.GetHostByName(Dns.GetHostName())

        ' To get the IP address from the HostEntry instance, use
        ' the AddressList property which returns an array of
        ' IPAddresses for this DNS entry. For this example, take the
        ' first IP address in the list.
        Dim ip As String = serverHE.AddressList.GetValue(0).ToString
        MonIpLocale = ip
    End Function

    ''' <summary>
    ''' Downloads the page at CheckIPServeur and keeps the text between the configured before and
    ''' after markers; an empty URL or no match gives "". Network errors propagate to UpdateNow,
    ''' whose handler resets the cursor and replaces the status text left here.
    ''' </summary>
    Private Function MonIpVuDeLexterieur() As String
        Dim strIP As String

        Dim m As Match
        Dim r As Regex
        Dim sUrl As String = IPotoFixCurrentCfg.CheckIPServeur
        Dim sStatutAvant As String
        Dim sMaPageWeb As String
        Dim req As HttpWebRequest
        Dim resp As WebResponse
        Dim stream As StreamReader

        Dim sRegExp As String

        If sUrl = "" Then
            strIP = ""
        Else

            Me.Cursor = Cursors.AppStarting
            sStatutAvant = StatusBarPanel1.Text
            StatusBarPanel1.Text = " Patientez ... Recherche d'IP " & sUrl

            req = CType(HttpWebRequest.Create(sUrl), HttpWebRequest)
            resp = req.GetResponse
            stream = New StreamReader(resp.GetResponseStream)
            sMaPageWeb = stream.ReadToEnd()
            stream.Close()

            ' L'IP est le texte situé entre les deux expressions de la configuration
            sRegExp = IPotoFixCurrentCfg.CheckIPHtmlBefore & "(?<match>.*?)" & IPotoFixCurrentCfg.CheckIPHtmlAfter
            ' The markers are inserted as regex text, so characters such as . ( or ? keep their
            ' regex meaning. The lazy .*? stops at the first end marker, Singleline lets it cross
            ' line breaks, and IgnoreCase ignores tag case. For example, markers '<b>' and '</b>'
            ' on 'IP <B>1234</B>' give '1234'.
            r = New Regex(sRegExp, RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            m = r.Match(sMaPageWeb)

            If m.Success Then
                strIP = m.Groups("match").Value
            Else
                strIP = ""
            End If

            Me.Cursor = Cursors.Default
            StatusBarPanel1.Text = sStatutAvant

        End If

        MonIpVuDeLexterieur = strIP

    End Function

#End Region

#Region " Génération de la page web "

    ' Retourne le html contenant le status de la connexion 
    Private Function sFicPageHtmlGénérée(ByVal bOpen As Boolean) As String
        ' Builds the whole status page as one string, which EnvoyerLaPageWeb writes out and later
        ' compares with the copy read back from the server.
        Dim strHtml As String = ""
        strHtml = strHtml & "<!DOCTYPE html PUBLIC ""-//W3C//DTD HTML 4.01 Transitional//EN"">" & Chr(13) & Chr(10)
        strHtml = strHtml & "<html>" & Chr(13) & Chr(10)
        strHtml = strHtml & "<head>" & Chr(13) & Chr(10)
        strHtml = strHtml & "<title>IPotoFix</title>" & Chr(13) & Chr(10)
        strHtml = strHtml & "<meta http-equiv=""Content-Type"" content=""text/html; charset=iso-8859-1"">" & Chr(13) & Chr(10)
        strHtml = strHtml & "<meta http-equiv=""pragma"" content=""no-cache"">" & Chr(13) & Chr(10)
        strHtml = strHtml & "<meta http-equiv=""keywords"" content=""DNS Dynamique, DNS statique, DNS fixe, IP statique, IP fixe, IP dynamique, ftp, http, Autoconnexion, Auto-connexion, Autoconnect, serveur, redirection, redirection automatique"">" & Chr(13) & Chr(10)
        strHtml = strHtml & "</head>" & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        Dim strBgColor As String = ""
        ' ColorTranslator.ToHtml gives a name for known colours and #RRGGBB otherwise; for
        ' example, Color.FromArgb(255, 0, 0) becomes '#FF0000'.
        If Not IsNothing(IPotoFixCurrentCfg.BgColor) Then strBgColor = " bgcolor=""" & ColorTranslator.ToHtml(IPotoFixCurrentCfg.BgColor) & """"

        ' The font style is appended to the same attribute string, so the body tag carries both
        ' bgcolor and style.
        If Not IsNothing(IPotoFixCurrentCfg.FontName) Then strBgColor &= " style=""FONT-FAMILY: " & IPotoFixCurrentCfg.FontName.Name & """"
        strHtml &= "<body" & strBgColor & ">" & Chr(13) & Chr(10)

        ' Sauts de ligne
        strHtml &= "<br><br><br>" & Chr(13) & Chr(10)

        If bOpen Then

            ' Lien 1
            strHtml &= "<H2 align=center>"
            strHtml &= "<a href=""" & IPotoFixCurrentCfg.Opened1UrlType & sMaDernièreIP & IPotoFixCurrentCfg.Opened1UrlAddDir & """ target=""_blank"">" & IPotoFixCurrentCfg.Opened1Text & "</a></H2>" & Chr(13) & Chr(10)

            ' Lien 2
            If IPotoFixCurrentCfg.Opened2Text <> "" Then
                strHtml &= "<H2 align=center>"
                strHtml &= "<a href=""" & IPotoFixCurrentCfg.Opened2UrlType & sMaDernièreIP & IPotoFixCurrentCfg.Opened2UrlAddDir & """ target=""_blank"">" & IPotoFixCurrentCfg.Opened2Text & "</a></H2>" & Chr(13) & Chr(10)
            End If

            ' Lien 3
            If IPotoFixCurrentCfg.Opened3Text <> "" Then
                strHtml &= "<H2 align=center>"
                strHtml &= "<a href=""" & IPotoFixCurrentCfg.Opened3UrlType & sMaDernièreIP & IPotoFixCurrentCfg.Opened3UrlAddDir & """ target=""_blank"">" & IPotoFixCurrentCfg.Opened3Text & "</a></H2>" & Chr(13) & Chr(10)
            End If
        Else
            ' Closed mode shows only ClosedText, and the IP appears nowhere on the page.
            strHtml &= "<H2 align=center>" & IPotoFixCurrentCfg.ClosedText & "</H2><br><br>" & Chr(13) & Chr(10)
        End If
        ' The current date and time make each generated page normally differ from earlier ones, so
        ' an old copy on the server fails the read-back comparison.
        strHtml &= "<br><H4 align=center>" & FormatDateTime(Now, DateFormat.LongDate) & " - " & FormatDateTime(Now, DateFormat.LongTime) & "</H4><BR>" & Chr(13) & Chr(10)

        ' lien 1
        If IPotoFixCurrentCfg.Link1Text <> "" Then
            ' The optional footer links use plain configured URLs and appear only when their text
            ' is not empty.
            strHtml &= "<P align=center><a href=""" & IPotoFixCurrentCfg.Link1Url & """>" & IPotoFixCurrentCfg.Link1Text & "</a></P>" & Chr(13) & Chr(10)
        End If
        ' lien 2
        If IPotoFixCurrentCfg.Link2Text <> "" Then
            strHtml &= "<P align=center><a href=""" & IPotoFixCurrentCfg.Link2Url & """>" & IPotoFixCurrentCfg.Link2Text & "</a></P>" & Chr(13) & Chr(10)
        End If


        strHtml &= "<P align=center><a href=""http://www.produit.example"" target=""_blank"">IPotoFix</a></P>" & Chr(13) & Chr(10)
        strHtml = strHtml & "</body>" & Chr(13) & Chr(10)
        strHtml = strHtml & "</html>"

        Return strHtml


    End Function

    ''' <summary>
    ''' Fetches the published page and decodes it as UTF-16 (Encoding.Unicode), the encoding
    ''' EnvoyerLaPageWeb writes, so the text can be compared with the generated string. The reader
    ''' also detects and drops the byte-order mark. An empty URL returns "", and network errors
    ''' propagate to EnvoyerLaPageWeb.
    ''' </summary>
    Private Function sFicPageHtmlEncoursSurLeServeur(ByVal Url As String) As String
        If Url = "" Then
            sFicPageHtmlEncoursSurLeServeur = ""
        Else

            Dim strFicWebHtmlEnCours As String
            Dim sStatutAvant As String
            Dim req As HttpWebRequest
            Dim resp As WebResponse
            Dim stream As StreamReader
            Me.Cursor = Cursors.AppStarting
            sStatutAvant = StatusBarPanel1.Text
            StatusBarPanel1.Text = " Patientez ... Vérification de " & Url

            req = CType(HttpWebRequest.Create(Url), HttpWebRequest)
            resp = req.GetResponse
            stream = New StreamReader(resp.GetResponseStream, System.Text.Encoding.Unicode)
            strFicWebHtmlEnCours = stream.ReadToEnd()
            stream.Close()

            StatusBarPanel1.Text = sStatutAvant
            Me.Cursor = Cursors.Default

            sFicPageHtmlEncoursSurLeServeur = strFicWebHtmlEnCours

        End If
    End Function

    ''' <summary>
    ''' Prevents nested publishing while the FTP and HTTP calls block. It is set only after the FTP
    ''' settings pass validation, so those early exits never leave it set.
    ''' </summary>
    Dim bMonPrgEnvoiPageWebIsReentrant As Boolean
    ''' <summary>
    ''' Generates the page and uploads it to one or two FTP servers, then reads each copy back over
    ''' HTTP and compares it with what was generated. A mismatch or any exception sets
    ''' bRetenterEnvoiPageWeb, so the next UpdateNow tick publishes again even when the IP is
    ''' unchanged.
    ''' </summary>
    Private Function EnvoyerLaPageWeb(ByVal bQuiet As Boolean, ByVal bOpen As Boolean) As String

        ' Vérification du paramétrage FTP
        If IPotoFixCurrentCfg.FTPServer = "" Then
            ' Missing FTP settings stop publishing. The explanatory messages appear only for
            ' manual actions.
            If Not bQuiet Then MsgBox("Cette commande est indisponible pour le momment. 'FTPServer' doit être défini. Ainsi que 'FTPLogin' et 'FTPPassword'.", MsgBoxStyle.Information)
            Exit Function
        End If
        If IPotoFixCurrentCfg.FTPLogin = "" Then
            If Not bQuiet Then MsgBox("Cette commande est indisponible car FTPLogin n'est pas défini.", MsgBoxStyle.Information)
            Exit Function
        End If
        If IPotoFixCurrentCfg.FTPPassword = "" Then
            If Not bQuiet Then MsgBox("Cette commande est indisponible car FTPPassword n'est pas défini.", MsgBoxStyle.Information)
            Exit Function
        End If

        ' Verif de l'entrée réentrante
        If bMonPrgEnvoiPageWebIsReentrant Then Exit Function
        bMonPrgEnvoiPageWebIsReentrant = True

        ' The old local copy is removed first because FileMode.OpenOrCreate does not truncate:
        ' otherwise a shorter new page would keep the tail of a longer old one.
        Try
            ' Supprime l'eventuel fichier html
            If File.Exists("C:\" & IPotoFixCurrentCfg.WebPageName) Then Kill("C:\" & IPotoFixCurrentCfg.WebPageName)
        Catch ex As Exception

        End Try

        ' Générer le fichier Html contenant l'état du routeur
        Dim myFile As FileStream
        Dim strFicWebHtmlCreer As String
        Dim strFicWebHtmlEnCours As String
        Dim objWriter As StreamWriter
        Try

            ' Générer le fichier Html contenant l'état du routeur
            strFicWebHtmlCreer = sFicPageHtmlGénérée(bOpen)

            ' Enregistre la page Html dans un fichier
            myFile = New FileStream("C:\" & IPotoFixCurrentCfg.WebPageName, FileMode.OpenOrCreate, FileAccess.Write)
            ' UTF-16 with a byte-order mark is written, matching the decoding used by
            ' sFicPageHtmlEncoursSurLeServeur.
            objWriter = New StreamWriter(myFile, System.Text.Encoding.Unicode)
            objWriter.BaseStream.Seek(0, SeekOrigin.Begin)
            objWriter.Write(strFicWebHtmlCreer)
            objWriter.Flush()
            ' The file has to be closed before the ftp process reads it in EnvoyerEnFTP.
            objWriter.Close()     ' fermeture dans le cas du passage en novell

            ' Envoie en FTP
            EnvoyerEnFTP()

            ' The upload counts as confirmed only if the text read back from WebPageUrl is
            ' identical, character for character, to the generated string.
            strFicWebHtmlEnCours = sFicPageHtmlEncoursSurLeServeur(IPotoFixCurrentCfg.WebPageUrl)
            If strFicWebHtmlCreer.CompareTo(strFicWebHtmlEnCours) = 0 Then
                If bOpen Then
                    AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " transférée avec succés : connexion ouverte (" & IPotoFixCurrentCfg.WebPageUrl & ")", False)
                Else
                    AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " transférée avec succés : connexion fermée (" & IPotoFixCurrentCfg.WebPageUrl & ")", False)
                End If
                ' The flag is cleared here, but a mismatch on the second server sets it again, so
                ' a failure on either server triggers another attempt.
                bRetenterEnvoiPageWeb = False
            Else
                AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " non transférée (retente dans qq instant). (" & IPotoFixCurrentCfg.WebPageUrl & ")", False)
                bRetenterEnvoiPageWeb = True
            End If

            ' The second server counts only when its server, login and password are all set, which
            ' is the same condition EnvoyerEnFTP uses to upload to it.
            If Not (IPotoFixCurrentCfg.FTPServer2 = "") And Not (IPotoFixCurrentCfg.FTPLogin2 = "") And Not (IPotoFixCurrentCfg.FTPPassword2 = "") Then
                strFicWebHtmlEnCours = sFicPageHtmlEncoursSurLeServeur(IPotoFixCurrentCfg.WebPageUrl2)
                If strFicWebHtmlCreer.CompareTo(strFicWebHtmlEnCours) = 0 Then
                    If bOpen Then
                        AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " transférée avec succés : connexion ouverte (" & IPotoFixCurrentCfg.WebPageUrl2 & ")", False)
                    Else
                        AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " transférée avec succés : connexion fermée (" & IPotoFixCurrentCfg.WebPageUrl2 & ")", False)
                    End If
                Else
                    AjouterAuLog("Page " & IPotoFixCurrentCfg.WebPageName & " non transférée (retente dans qq instant). (" & IPotoFixCurrentCfg.WebPageUrl2 & ")", False)
                    bRetenterEnvoiPageWeb = True
                End If
            End If

        Catch ex As Exception
            bRetenterEnvoiPageWeb = True
            ' ex.ToString logs the full exception, including its stack trace.
            AjouterAuLog("Echec envoi de page : " & ex.ToString, True)
        End Try

        ' The local HTML copy is removed whether or not the upload succeeded.
        Try
            ' Supprime le fichier html
            Kill("C:\" & IPotoFixCurrentCfg.WebPageName)
        Catch ex As Exception

        End Try

        ' On ne réentre plus
        bMonPrgEnvoiPageWebIsReentrant = False
    End Function
#End Region

#Region " Transfère de page en FPG "

    ' Transfert de la page par un script de la commande ftp de windows
    Private Function EnvoyerEnFTP() As Boolean
        ' The ftp script goes to a fixed file in C:\, which is deleted before writing and after
        ' each run.
        Dim strFIC As String = "C:\upload.tmp"
        If File.Exists(strFIC) Then
            Try
                File.Delete(strFIC)
            Catch
            End Try
        End If
        Dim fs As New FileStream(strFIC, FileMode.OpenOrCreate, FileAccess.Write)
        Dim m_writer As New StreamWriter(fs)
        With m_writer
            .BaseStream.Seek(0, SeekOrigin.Begin)
            ' The script opens the server, logs in with USER because -n turns off auto-login,
            ' changes to the target folder, uploads the local page, then disconnects.
            .WriteLine("open " & IPotoFixCurrentCfg.FTPServer)
            .WriteLine("USER " & IPotoFixCurrentCfg.FTPLogin & " " & IPotoFixCurrentCfg.FTPPassword)
            .WriteLine("cd " & IPotoFixCurrentCfg.FTPDir)                                                           ' en FTP de l'ISP
            .WriteLine("put c:\" & IPotoFixCurrentCfg.WebPageName)                                                 ' page web
            .WriteLine("disconnect")
            ' In debug mode quit is left out, so ftp does not exit at the end of the script.
            If bDebugMode = False Then .WriteLine("quit")
            .Flush()
            .Close()
        End With

        ' Utilisation de la commande ftp windows 2000 car la class *.net ne gère que le passif 
        ' Exemple : ftp -n -s:commandes.txt 
        Me.Cursor = Cursors.AppStarting
        If bDebugMode = False Then
            ' Shell waits for ftp up to 10 s in a hidden window, or up to 30 s in a visible window
            ' in debug mode. A run still going at the timeout is left running, and the code
            ' continues.
            Shell("ftp -n -s:" & strFIC, AppWinStyle.Hide, True, 10000)
        Else
            Shell("ftp -n -s:" & strFIC, AppWinStyle.NormalFocus, True, 30000)
        End If
        ' The script holds the FTP login and password in plain text and is removed once ftp has
        ' run.
        If File.Exists(strFIC) Then
            Try
                File.Delete(strFIC)
            Catch
            End Try
        End If
        Me.Cursor = Cursors.Default

        ' Seconde envoie si deuxième serveur FTP
        If (Not (IPotoFixCurrentCfg.FTPServer2 = "")) And (Not (IPotoFixCurrentCfg.FTPLogin2 = "")) And (Not (IPotoFixCurrentCfg.FTPPassword2 = "")) Then

            ' The second server repeats the same sequence with its own settings, reusing the same
            ' script path and the same local page.
            If File.Exists(strFIC) Then
                Try
                    File.Delete(strFIC)
                Catch
                End Try
            End If
            Dim fs2 As New FileStream(strFIC, FileMode.OpenOrCreate, FileAccess.Write)
            Dim m_writer2 As New StreamWriter(fs2)
            With m_writer2
                .BaseStream.Seek(0, SeekOrigin.Begin)
                .WriteLine("open " & IPotoFixCurrentCfg.FTPServer2)
                .WriteLine("USER " & IPotoFixCurrentCfg.FTPLogin2 & " " & IPotoFixCurrentCfg.FTPPassword2)
                .WriteLine("cd " & IPotoFixCurrentCfg.FTPDir2)                                                                         ' en FTP de l'ISP
                .WriteLine("put c:\" & IPotoFixCurrentCfg.WebPageName)                                                               ' page web
                .WriteLine("disconnect")
                If bDebugMode = False Then .WriteLine("quit")
                .Flush()
                .Close()
            End With

            Me.Cursor = Cursors.AppStarting
            If bDebugMode = False Then
                Shell("ftp -n -s:" & strFIC, AppWinStyle.Hide, True, 10000)
            Else
                Shell("ftp -n -s:" & strFIC, AppWinStyle.NormalFocus, True, 30000)
            End If
            If File.Exists(strFIC) Then
                Try
                    File.Delete(strFIC)
                Catch
                End Try
            End If
            Me.Cursor = Cursors.Default

        End If

        ' True is returned whenever execution gets here. Upload success is judged by the HTTP
        ' read-back in EnvoyerLaPageWeb, not by ftp's output.
        EnvoyerEnFTP = True

    End Function

#End Region

End Class
