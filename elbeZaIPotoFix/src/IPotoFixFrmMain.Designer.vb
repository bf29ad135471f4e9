Partial Class IPotoFixFrmMain
    Inherits System.Windows.Forms.Form

	'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer

	Friend WithEvents tmVerifChangeIP As System.Windows.Forms.Timer
	Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
	Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuUpdate As System.Windows.Forms.MenuItem
	Friend WithEvents mnuQuitter As System.Windows.Forms.MenuItem
	Friend WithEvents mnuRestaurer As System.Windows.Forms.MenuItem
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents mnuUpdateClose As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNouveau As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOuvrir As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnrSous As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuitter2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartUp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAide As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAPropos As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSysTray As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionPerso1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionPerso2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionPerso3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionVérifier As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionUpdateOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActionUpdateClose As System.Windows.Forms.MenuItem
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuContextPerso1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextPerso2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextPerso3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton4_Sep As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExploreLogs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewCurrentLog As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextViewCurrentLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDemarrerDepuis As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopDemarreDepuis As System.Windows.Forms.MenuItem
    Friend WithEvents btnIPotoFixEnable As System.Windows.Forms.Button
    Friend WithEvents tmStartup As System.Windows.Forms.Timer
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuActionVérifier2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVerifier As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVerifier2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem

    'Remarque : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IPotoFixFrmMain))
		Me.tmVerifChangeIP = New System.Windows.Forms.Timer(Me.components)
		Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
		Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
		Me.mnuRestaurer = New System.Windows.Forms.MenuItem
		Me.MenuItem2 = New System.Windows.Forms.MenuItem
		Me.mnuUpdate = New System.Windows.Forms.MenuItem
		Me.mnuUpdateClose = New System.Windows.Forms.MenuItem
		Me.MenuItem12 = New System.Windows.Forms.MenuItem
		Me.mnuVerifier = New System.Windows.Forms.MenuItem
		Me.mnuVerifier2 = New System.Windows.Forms.MenuItem
		Me.MenuItem4 = New System.Windows.Forms.MenuItem
		Me.mnuContextPerso1 = New System.Windows.Forms.MenuItem
		Me.mnuContextPerso2 = New System.Windows.Forms.MenuItem
		Me.mnuContextPerso3 = New System.Windows.Forms.MenuItem
		Me.MenuItem6 = New System.Windows.Forms.MenuItem
		Me.mnuContextViewCurrentLog = New System.Windows.Forms.MenuItem
		Me.mnuPopDemarreDepuis = New System.Windows.Forms.MenuItem
		Me.MenuItem5 = New System.Windows.Forms.MenuItem
		Me.mnuQuitter = New System.Windows.Forms.MenuItem
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.MenuItem1 = New System.Windows.Forms.MenuItem
		Me.mnuNouveau = New System.Windows.Forms.MenuItem
		Me.mnuOuvrir = New System.Windows.Forms.MenuItem
		Me.mnuEnr = New System.Windows.Forms.MenuItem
		Me.mnuEnrSous = New System.Windows.Forms.MenuItem
		Me.mnuUndo = New System.Windows.Forms.MenuItem
		Me.MenuItem10 = New System.Windows.Forms.MenuItem
		Me.mnuStartUp = New System.Windows.Forms.MenuItem
		Me.MenuItem8 = New System.Windows.Forms.MenuItem
		Me.mnuQuitter2 = New System.Windows.Forms.MenuItem
		Me.mnuSysTray = New System.Windows.Forms.MenuItem
		Me.MenuItem3 = New System.Windows.Forms.MenuItem
		Me.mnuActionUpdateOpen = New System.Windows.Forms.MenuItem
		Me.mnuActionUpdateClose = New System.Windows.Forms.MenuItem
		Me.MenuItem13 = New System.Windows.Forms.MenuItem
		Me.mnuActionVérifier = New System.Windows.Forms.MenuItem
		Me.mnuActionVérifier2 = New System.Windows.Forms.MenuItem
		Me.MenuItem14 = New System.Windows.Forms.MenuItem
		Me.mnuActionPerso1 = New System.Windows.Forms.MenuItem
		Me.mnuActionPerso2 = New System.Windows.Forms.MenuItem
		Me.mnuActionPerso3 = New System.Windows.Forms.MenuItem
		Me.MenuItem7 = New System.Windows.Forms.MenuItem
		Me.mnuViewCurrentLog = New System.Windows.Forms.MenuItem
		Me.mnuExploreLogs = New System.Windows.Forms.MenuItem
		Me.MenuItem9 = New System.Windows.Forms.MenuItem
		Me.mnuDemarrerDepuis = New System.Windows.Forms.MenuItem
		Me.MenuItem11 = New System.Windows.Forms.MenuItem
		Me.mnuAide = New System.Windows.Forms.MenuItem
		Me.mnuAPropos = New System.Windows.Forms.MenuItem
		Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.ToolBar1 = New System.Windows.Forms.ToolBar
		Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton4_Sep = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
		Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
		Me.StatusBar1 = New System.Windows.Forms.StatusBar
		Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
		Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
		Me.btnIPotoFixEnable = New System.Windows.Forms.Button
		Me.tmStartup = New System.Windows.Forms.Timer(Me.components)
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tmVerifChangeIP
		'
		Me.tmVerifChangeIP.Interval = 1000
		'
		'NotifyIcon1
		'
		Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
		Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
		Me.NotifyIcon1.Text = "NotifyIcon1"
		'
		'ContextMenu1
		'
		Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRestaurer, Me.MenuItem2, Me.mnuUpdate, Me.mnuUpdateClose, Me.MenuItem12, Me.mnuVerifier, Me.mnuVerifier2, Me.MenuItem4, Me.mnuContextPerso1, Me.mnuContextPerso2, Me.mnuContextPerso3, Me.MenuItem6, Me.mnuContextViewCurrentLog, Me.mnuPopDemarreDepuis, Me.MenuItem5, Me.mnuQuitter})
		'
		'mnuRestaurer
		'
		Me.mnuRestaurer.DefaultItem = True
		Me.mnuRestaurer.Index = 0
		Me.mnuRestaurer.Text = "&Afficher"
		'
		'MenuItem2
		'
		Me.MenuItem2.Index = 1
		Me.MenuItem2.Text = "-"
		'
		'mnuUpdate
		'
		Me.mnuUpdate.Index = 2
		Me.mnuUpdate.Text = "Act&ualiser en 'Connexion ouverte'"
		'
		'mnuUpdateClose
		'
		Me.mnuUpdateClose.Index = 3
		Me.mnuUpdateClose.Text = "A&ctualiser en 'Connexion fermée'"
		'
		'MenuItem12
		'
		Me.MenuItem12.Index = 4
		Me.MenuItem12.Text = "-"
		'
		'mnuVerifier
		'
		Me.mnuVerifier.Index = 5
		Me.mnuVerifier.Text = "&Vérifier le site cible (affiche la dernière page actualisée)"
		'
		'mnuVerifier2
		'
		Me.mnuVerifier2.Index = 6
		Me.mnuVerifier2.Text = "Vérifier le site cible de secours (affiche la dernière page actualisée)"
		'
		'MenuItem4
		'
		Me.MenuItem4.Index = 7
		Me.MenuItem4.Text = "-"
		'
		'mnuContextPerso1
		'
		Me.mnuContextPerso1.Index = 8
		Me.mnuContextPerso1.Text = "mnuContextPerso1"
		'
		'mnuContextPerso2
		'
		Me.mnuContextPerso2.Index = 9
		Me.mnuContextPerso2.Text = "mnuContextPerso2"
		'
		'mnuContextPerso3
		'
		Me.mnuContextPerso3.Index = 10
		Me.mnuContextPerso3.Text = "mnuContextPerso3"
		'
		'MenuItem6
		'
		Me.MenuItem6.Index = 11
		Me.MenuItem6.Text = "-"
		'
		'mnuContextViewCurrentLog
		'
		Me.mnuContextViewCurrentLog.Index = 12
		Me.mnuContextViewCurrentLog.Text = "Afficher l'&historique de ce mois (le fichier 'log' en cours)"
		'
		'mnuPopDemarreDepuis
		'
		Me.mnuPopDemarreDepuis.Index = 13
		Me.mnuPopDemarreDepuis.Text = "Afficher depuis quand l'ordi&nateur est  démarré ..."
		'
		'MenuItem5
		'
		Me.MenuItem5.Index = 14
		Me.MenuItem5.Text = "-"
		'
		'mnuQuitter
		'
		Me.mnuQuitter.Index = 15
		Me.mnuQuitter.Text = "&Quitter"
		'
		'SaveFileDialog1
		'
		Me.SaveFileDialog1.FileName = "doc1"
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem3, Me.MenuItem11})
		'
		'MenuItem1
		'
		Me.MenuItem1.Index = 0
		Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNouveau, Me.mnuOuvrir, Me.mnuEnr, Me.mnuEnrSous, Me.mnuUndo, Me.MenuItem10, Me.mnuStartUp, Me.MenuItem8, Me.mnuQuitter2, Me.mnuSysTray})
		Me.MenuItem1.Text = "&Configuration"
		'
		'mnuNouveau
		'
		Me.mnuNouveau.Index = 0
		Me.mnuNouveau.Shortcut = System.Windows.Forms.Shortcut.CtrlN
		Me.mnuNouveau.Text = "&Nouveau"
		'
		'mnuOuvrir
		'
		Me.mnuOuvrir.Index = 1
		Me.mnuOuvrir.Shortcut = System.Windows.Forms.Shortcut.CtrlO
		Me.mnuOuvrir.Text = "&Ouvrir ..."
		'
		'mnuEnr
		'
		Me.mnuEnr.Index = 2
		Me.mnuEnr.Shortcut = System.Windows.Forms.Shortcut.CtrlS
		Me.mnuEnr.Text = "Enregi&strer"
		'
		'mnuEnrSous
		'
		Me.mnuEnrSous.Index = 3
		Me.mnuEnrSous.Text = "E&nregistrer sous ..."
		'
		'mnuUndo
		'
		Me.mnuUndo.Index = 4
		Me.mnuUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
		Me.mnuUndo.Text = "Annuler toutes les modifications"
		'
		'MenuItem10
		'
		Me.MenuItem10.Index = 5
		Me.MenuItem10.Text = "-"
		'
		'mnuStartUp
		'
		Me.mnuStartUp.Index = 6
		Me.mnuStartUp.Text = "&Ajouter au démarrage de Windows"
		'
		'MenuItem8
		'
		Me.MenuItem8.Index = 7
		Me.MenuItem8.Text = "-"
		'
		'mnuQuitter2
		'
		Me.mnuQuitter2.Index = 8
		Me.mnuQuitter2.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
		Me.mnuQuitter2.Text = "&Quitter"
		'
		'mnuSysTray
		'
		Me.mnuSysTray.Index = 9
		Me.mnuSysTray.Text = "&Réduire en icône système"
		'
		'MenuItem3
		'
		Me.MenuItem3.Index = 1
		Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuActionUpdateOpen, Me.mnuActionUpdateClose, Me.MenuItem13, Me.mnuActionVérifier, Me.mnuActionVérifier2, Me.MenuItem14, Me.mnuActionPerso1, Me.mnuActionPerso2, Me.mnuActionPerso3, Me.MenuItem7, Me.mnuViewCurrentLog, Me.mnuExploreLogs, Me.MenuItem9, Me.mnuDemarrerDepuis})
		Me.MenuItem3.Text = "&Actions"
		'
		'mnuActionUpdateOpen
		'
		Me.mnuActionUpdateOpen.Index = 0
		Me.mnuActionUpdateOpen.Text = "Actualiser la page en 'Connexion &ouverte'"
		'
		'mnuActionUpdateClose
		'
		Me.mnuActionUpdateClose.Index = 1
		Me.mnuActionUpdateClose.Text = "Actualiser la page en 'Connexion &fermée'"
		'
		'MenuItem13
		'
		Me.MenuItem13.Index = 2
		Me.MenuItem13.Text = "-"
		'
		'mnuActionVérifier
		'
		Me.mnuActionVérifier.Index = 3
		Me.mnuActionVérifier.Text = "Vérifier le site cible (affiche la dernière page actualisée)"
		'
		'mnuActionVérifier2
		'
		Me.mnuActionVérifier2.Index = 4
		Me.mnuActionVérifier2.Text = "Vérifier le site cible de secours (affiche la dernière page actualisée)"
		'
		'MenuItem14
		'
		Me.MenuItem14.Index = 5
		Me.MenuItem14.Text = "-"
		'
		'mnuActionPerso1
		'
		Me.mnuActionPerso1.Index = 6
		Me.mnuActionPerso1.Text = "Action personnalisée 1"
		'
		'mnuActionPerso2
		'
		Me.mnuActionPerso2.Index = 7
		Me.mnuActionPerso2.Text = "Action personnalisée 2"
		'
		'mnuActionPerso3
		'
		Me.mnuActionPerso3.Index = 8
		Me.mnuActionPerso3.Text = "Action personnalisée 3"
		'
		'MenuItem7
		'
		Me.MenuItem7.Index = 9
		Me.MenuItem7.Text = "-"
		'
		'mnuViewCurrentLog
		'
		Me.mnuViewCurrentLog.Index = 10
		Me.mnuViewCurrentLog.Text = "Afficher l'&historique de ce mois (le fichier 'log' en cours)"
		'
		'mnuExploreLogs
		'
		Me.mnuExploreLogs.Index = 11
		Me.mnuExploreLogs.Text = "Affiche&r les historiques (explore le dossier des fichiers 'log')"
		'
		'MenuItem9
		'
		Me.MenuItem9.Index = 12
		Me.MenuItem9.Text = "-"
		'
		'mnuDemarrerDepuis
		'
		Me.mnuDemarrerDepuis.Index = 13
		Me.mnuDemarrerDepuis.Text = "Afficher depuis quand l'ordi&nateur est  démarré ..."
		'
		'MenuItem11
		'
		Me.MenuItem11.Index = 2
		Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAide, Me.mnuAPropos})
		Me.MenuItem11.Text = "?"
		'
		'mnuAide
		'
		Me.mnuAide.Index = 0
		Me.mnuAide.Shortcut = System.Windows.Forms.Shortcut.F1
		Me.mnuAide.Text = "&Aide"
		'
		'mnuAPropos
		'
		Me.mnuAPropos.Index = 1
		Me.mnuAPropos.Text = "A &propos"
		'
		'PropertyGrid1
		'
		Me.PropertyGrid1.BackColor = System.Drawing.SystemColors.Control
		Me.PropertyGrid1.CommandsVisibleIfAvailable = True
		Me.PropertyGrid1.LargeButtons = False
		Me.PropertyGrid1.LineColor = System.Drawing.SystemColors.ScrollBar
		Me.PropertyGrid1.Location = New System.Drawing.Point(24, 96)
		Me.PropertyGrid1.Name = "PropertyGrid1"
		Me.PropertyGrid1.Size = New System.Drawing.Size(405, 301)
		Me.PropertyGrid1.TabIndex = 17
		Me.PropertyGrid1.Text = "PropertyGrid1"
		Me.PropertyGrid1.ViewBackColor = System.Drawing.SystemColors.Window
		Me.PropertyGrid1.ViewForeColor = System.Drawing.SystemColors.WindowText
		'
		'ImageList1
		'
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'ToolBar1
		'
		Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton4_Sep, Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton8, Me.ToolBarButton7})
		Me.ToolBar1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.ToolBar1.DropDownArrows = True
		Me.ToolBar1.ImageList = Me.ImageList1
		Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
		Me.ToolBar1.Name = "ToolBar1"
		Me.ToolBar1.ShowToolTips = True
		Me.ToolBar1.Size = New System.Drawing.Size(540, 45)
		Me.ToolBar1.TabIndex = 18
		Me.ToolBar1.Wrappable = False
		'
		'ToolBarButton4
		'
		Me.ToolBarButton4.ImageIndex = 3
		Me.ToolBarButton4.Tag = "btnNouveau"
		Me.ToolBarButton4.Text = "Nouveau"
		Me.ToolBarButton4.ToolTipText = "Crée une nouvelle configuration"
		'
		'ToolBarButton5
		'
		Me.ToolBarButton5.ImageIndex = 4
		Me.ToolBarButton5.Tag = "btnOuvrir"
		Me.ToolBarButton5.Text = "Ouvrir"
		Me.ToolBarButton5.ToolTipText = "Ouvre une configuration"
		'
		'ToolBarButton6
		'
		Me.ToolBarButton6.ImageIndex = 5
		Me.ToolBarButton6.Tag = "btnEnr"
		Me.ToolBarButton6.Text = "Enregistrer"
		Me.ToolBarButton6.ToolTipText = "Enregistre la configuration courante"
		'
		'ToolBarButton4_Sep
		'
		Me.ToolBarButton4_Sep.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'ToolBarButton1
		'
		Me.ToolBarButton1.ImageIndex = 0
		Me.ToolBarButton1.Tag = "btnActionUpdateOpen"
		Me.ToolBarButton1.Text = "MàJ en 'Ouvert'"
		Me.ToolBarButton1.ToolTipText = "Crée une page de connexion 'Ouverte'"
		'
		'ToolBarButton2
		'
		Me.ToolBarButton2.ImageIndex = 1
		Me.ToolBarButton2.Tag = "btnActionUpdateClose"
		Me.ToolBarButton2.Text = "MàJ en 'Fermé'"
		Me.ToolBarButton2.ToolTipText = "Crée une page de connexion 'Fermée'"
		'
		'ToolBarButton3
		'
		Me.ToolBarButton3.ImageIndex = 2
		Me.ToolBarButton3.Tag = "btnActionVérifier"
		Me.ToolBarButton3.Text = "Vérifier"
		Me.ToolBarButton3.ToolTipText = "Vérifier le site cible (affiche la dernière page actualisée)"
		'
		'ToolBarButton8
		'
		Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'ToolBarButton7
		'
		Me.ToolBarButton7.ImageIndex = 6
		Me.ToolBarButton7.Tag = "btnRéduire"
		Me.ToolBarButton7.Text = "Réduire"
		Me.ToolBarButton7.ToolTipText = "Réduire en icône système"
		'
		'StatusBar1
		'
		Me.StatusBar1.Location = New System.Drawing.Point(0, 451)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
		Me.StatusBar1.ShowPanels = True
		Me.StatusBar1.Size = New System.Drawing.Size(540, 22)
		Me.StatusBar1.TabIndex = 19
		Me.StatusBar1.Text = "StatusBar1"
		'
		'StatusBarPanel1
		'
		Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
		Me.StatusBarPanel1.Width = 460
		'
		'StatusBarPanel2
		'
		Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
		Me.StatusBarPanel2.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
		Me.StatusBarPanel2.Text = "IPotoFix"
		Me.StatusBarPanel2.Width = 64
		'
		'btnIPotoFixEnable
		'
		Me.btnIPotoFixEnable.Dock = System.Windows.Forms.DockStyle.Top
		Me.btnIPotoFixEnable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnIPotoFixEnable.Location = New System.Drawing.Point(0, 45)
		Me.btnIPotoFixEnable.Name = "btnIPotoFixEnable"
		Me.btnIPotoFixEnable.Size = New System.Drawing.Size(540, 30)
		Me.btnIPotoFixEnable.TabIndex = 20
		Me.btnIPotoFixEnable.Text = "Button1"
		'
		'tmStartup
		'
		Me.tmStartup.Enabled = True
		Me.tmStartup.Interval = 1000
		'
		'IPotoFixFrmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
		Me.ClientSize = New System.Drawing.Size(540, 473)
		Me.Controls.Add(Me.btnIPotoFixEnable)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.ToolBar1)
		Me.Controls.Add(Me.PropertyGrid1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Name = "IPotoFixFrmMain"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "IPotoFix"
		CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
