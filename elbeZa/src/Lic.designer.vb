Partial Class Lic
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Lic))
        Me.cmdValidate = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpLic = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me._LicName = New System.Windows.Forms.Label
        Me.tpReg = New System.Windows.Forms.TabPage
        Me._RegPrice = New System.Windows.Forms.Label
        Me.cmdReg = New System.Windows.Forms.Button
        Me._RegOffline = New System.Windows.Forms.LinkLabel
        Me._RegOnline = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.tpUpdate = New System.Windows.Forms.TabPage
        Me.chkAutoVerif = New System.Windows.Forms.CheckBox
        Me._UpdateDwn = New System.Windows.Forms.LinkLabel
        Me.cmdVerifier = New System.Windows.Forms.Button
        Me._UpdateResult = New System.Windows.Forms.Label
        Me.tbSupport = New System.Windows.Forms.TabPage
        Me.cmdMettreSurSite = New System.Windows.Forms.Button
        Me.cmdContactSupport = New System.Windows.Forms.Button
        Me._AppName = New System.Windows.Forms.Label
        Me._Logo = New System.Windows.Forms.PictureBox
        Me._AppDescription = New System.Windows.Forms.Label
        Me._AppVersion = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._AppCopyright = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSuggerer = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tpLic.SuspendLayout()
        Me.tpReg.SuspendLayout()
        Me.tpUpdate.SuspendLayout()
        Me.tbSupport.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdValidate
        '
        Me.cmdValidate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdValidate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdValidate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdValidate.Location = New System.Drawing.Point(450, 16)
        Me.cmdValidate.Name = "cmdValidate"
        Me.cmdValidate.Size = New System.Drawing.Size(80, 32)
        Me.cmdValidate.TabIndex = 0
        Me.cmdValidate.Text = "OK"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tpLic)
        Me.TabControl1.Controls.Add(Me.tpReg)
        Me.TabControl1.Controls.Add(Me.tpUpdate)
        Me.TabControl1.Controls.Add(Me.tbSupport)
        Me.TabControl1.Location = New System.Drawing.Point(64, 136)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(474, 205)
        Me.TabControl1.TabIndex = 1
        '
        'tpLic
        '
        Me.tpLic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpLic.Controls.Add(Me.Label4)
        Me.tpLic.Controls.Add(Me._LicName)
        Me.tpLic.Location = New System.Drawing.Point(4, 28)
        Me.tpLic.Name = "tpLic"
        Me.tpLic.Size = New System.Drawing.Size(406, 139)
        Me.tpLic.TabIndex = 0
        Me.tpLic.Text = "Licence"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(384, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Licence d'utilisation accordée à :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_LicName
        '
        Me._LicName.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._LicName.Location = New System.Drawing.Point(8, 40)
        Me._LicName.Name = "_LicName"
        Me._LicName.Size = New System.Drawing.Size(384, 80)
        Me._LicName.TabIndex = 2
        Me._LicName.Text = "_LicName"
        '
        'tpReg
        '
        Me.tpReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpReg.Controls.Add(Me._RegPrice)
        Me.tpReg.Controls.Add(Me.cmdReg)
        Me.tpReg.Controls.Add(Me._RegOffline)
        Me.tpReg.Controls.Add(Me._RegOnline)
        Me.tpReg.Controls.Add(Me.Label3)
        Me.tpReg.Controls.Add(Me.Label2)
        Me.tpReg.Controls.Add(Me.txtCode)
        Me.tpReg.Controls.Add(Me.txtName)
        Me.tpReg.Location = New System.Drawing.Point(4, 28)
        Me.tpReg.Name = "tpReg"
        Me.tpReg.Size = New System.Drawing.Size(406, 139)
        Me.tpReg.TabIndex = 2
        Me.tpReg.Text = "Obtenir une licence"
        '
        '_RegPrice
        '
        Me._RegPrice.AutoSize = True
        Me._RegPrice.Location = New System.Drawing.Point(16, 72)
        Me._RegPrice.Name = "_RegPrice"
        Me._RegPrice.Size = New System.Drawing.Size(67, 18)
        Me._RegPrice.TabIndex = 7
        Me._RegPrice.Text = "_RegPrice"
        '
        'cmdReg
        '
        Me.cmdReg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReg.Location = New System.Drawing.Point(272, 16)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.Size = New System.Drawing.Size(104, 32)
        Me.cmdReg.TabIndex = 6
        Me.cmdReg.Text = "Activer"
        '
        '_RegOffline
        '
        Me._RegOffline.Location = New System.Drawing.Point(192, 96)
        Me._RegOffline.Name = "_RegOffline"
        Me._RegOffline.Size = New System.Drawing.Size(192, 16)
        Me._RegOffline.TabIndex = 5
        Me._RegOffline.TabStop = True
        Me._RegOffline.Text = "_RegOffline"
        '
        '_RegOnline
        '
        Me._RegOnline.Location = New System.Drawing.Point(16, 96)
        Me._RegOnline.Name = "_RegOnline"
        Me._RegOnline.Size = New System.Drawing.Size(168, 24)
        Me._RegOnline.TabIndex = 4
        Me._RegOnline.TabStop = True
        Me._RegOnline.Text = "_RegOnline"
        Me.ToolTip1.SetToolTip(Me._RegOnline, "Revecez votre code en quelque minutes seulement !")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Clé"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nom"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(64, 40)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(192, 22)
        Me.txtCode.TabIndex = 1
        Me.txtCode.Text = ""
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(64, 16)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(192, 22)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'tpUpdate
        '
        Me.tpUpdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tpUpdate.Controls.Add(Me.chkAutoVerif)
        Me.tpUpdate.Controls.Add(Me._UpdateDwn)
        Me.tpUpdate.Controls.Add(Me.cmdVerifier)
        Me.tpUpdate.Controls.Add(Me._UpdateResult)
        Me.tpUpdate.Location = New System.Drawing.Point(4, 28)
        Me.tpUpdate.Name = "tpUpdate"
        Me.tpUpdate.Size = New System.Drawing.Size(406, 139)
        Me.tpUpdate.TabIndex = 1
        Me.tpUpdate.Text = "Mise à jour"
        '
        'chkAutoVerif
        '
        Me.chkAutoVerif.Location = New System.Drawing.Point(16, 16)
        Me.chkAutoVerif.Name = "chkAutoVerif"
        Me.chkAutoVerif.Size = New System.Drawing.Size(200, 32)
        Me.chkAutoVerif.TabIndex = 9
        Me.chkAutoVerif.Text = "Vérifier automatiquement"
        Me.ToolTip1.SetToolTip(Me.chkAutoVerif, "Vérification tous les 8 jours")
        '
        '_UpdateDwn
        '
        Me._UpdateDwn.AutoSize = True
        Me._UpdateDwn.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me._UpdateDwn.Location = New System.Drawing.Point(16, 56)
        Me._UpdateDwn.Name = "_UpdateDwn"
        Me._UpdateDwn.Size = New System.Drawing.Size(82, 18)
        Me._UpdateDwn.TabIndex = 8
        Me._UpdateDwn.TabStop = True
        Me._UpdateDwn.Text = "_UpdateDwn"
        Me.ToolTip1.SetToolTip(Me._UpdateDwn, "Télécharger maintenant")
        '
        'cmdVerifier
        '
        Me.cmdVerifier.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdVerifier.Location = New System.Drawing.Point(216, 16)
        Me.cmdVerifier.Name = "cmdVerifier"
        Me.cmdVerifier.Size = New System.Drawing.Size(152, 32)
        Me.cmdVerifier.TabIndex = 0
        Me.cmdVerifier.Text = "Vérifier maintenant"
        Me.ToolTip1.SetToolTip(Me.cmdVerifier, "Vérifier maintenant la disponibilité d'une mise à jour")
        '
        '_UpdateResult
        '
        Me._UpdateResult.Location = New System.Drawing.Point(16, 80)
        Me._UpdateResult.Name = "_UpdateResult"
        Me._UpdateResult.Size = New System.Drawing.Size(360, 40)
        Me._UpdateResult.TabIndex = 3
        '
        'tbSupport
        '
        Me.tbSupport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tbSupport.Controls.Add(Me.btnSuggerer)
        Me.tbSupport.Controls.Add(Me.cmdMettreSurSite)
        Me.tbSupport.Controls.Add(Me.cmdContactSupport)
        Me.tbSupport.Location = New System.Drawing.Point(4, 28)
        Me.tbSupport.Name = "tbSupport"
        Me.tbSupport.Size = New System.Drawing.Size(466, 173)
        Me.tbSupport.TabIndex = 3
        Me.tbSupport.Text = "Contact"
        '
        'cmdMettreSurSite
        '
        Me.cmdMettreSurSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMettreSurSite.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMettreSurSite.Location = New System.Drawing.Point(24, 128)
        Me.cmdMettreSurSite.Name = "cmdMettreSurSite"
        Me.cmdMettreSurSite.Size = New System.Drawing.Size(416, 32)
        Me.cmdMettreSurSite.TabIndex = 10
        Me.cmdMettreSurSite.Text = "Outil réservé"
        '
        'cmdContactSupport
        '
        Me.cmdContactSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdContactSupport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdContactSupport.Location = New System.Drawing.Point(24, 16)
        Me.cmdContactSupport.Name = "cmdContactSupport"
        Me.cmdContactSupport.Size = New System.Drawing.Size(416, 32)
        Me.cmdContactSupport.TabIndex = 9
        Me.cmdContactSupport.Text = "Envoyer un email au support technique"
        '
        '_AppName
        '
        Me._AppName.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._AppName.Location = New System.Drawing.Point(60, 8)
        Me._AppName.Name = "_AppName"
        Me._AppName.Size = New System.Drawing.Size(308, 34)
        Me._AppName.TabIndex = 2
        Me._AppName.Text = "_AppName"
        '
        '_Logo
        '
        Me._Logo.Location = New System.Drawing.Point(16, 16)
        Me._Logo.Name = "_Logo"
        Me._Logo.Size = New System.Drawing.Size(24, 32)
        Me._Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me._Logo.TabIndex = 3
        Me._Logo.TabStop = False
        '
        '_AppDescription
        '
        Me._AppDescription.AutoSize = True
        Me._AppDescription.Location = New System.Drawing.Point(64, 48)
        Me._AppDescription.Name = "_AppDescription"
        Me._AppDescription.Size = New System.Drawing.Size(103, 18)
        Me._AppDescription.TabIndex = 4
        Me._AppDescription.Text = "_AppDescription"
        '
        '_AppVersion
        '
        Me._AppVersion.AutoSize = True
        Me._AppVersion.Location = New System.Drawing.Point(64, 70)
        Me._AppVersion.Name = "_AppVersion"
        Me._AppVersion.Size = New System.Drawing.Size(82, 18)
        Me._AppVersion.TabIndex = 5
        Me._AppVersion.Text = "_AppVersion"
        Me.ToolTip1.SetToolTip(Me._AppVersion, "Version")
        '
        '_AppCopyright
        '
        Me._AppCopyright.AutoSize = True
        Me._AppCopyright.Location = New System.Drawing.Point(64, 92)
        Me._AppCopyright.Name = "_AppCopyright"
        Me._AppCopyright.Size = New System.Drawing.Size(93, 18)
        Me._AppCopyright.TabIndex = 9
        Me._AppCopyright.Text = "_AppCopyright"
        Me.ToolTip1.SetToolTip(Me._AppCopyright, "Version")
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(64, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 8)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'btnSuggerer
        '
        Me.btnSuggerer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSuggerer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSuggerer.Location = New System.Drawing.Point(24, 56)
        Me.btnSuggerer.Name = "btnSuggerer"
        Me.btnSuggerer.Size = New System.Drawing.Size(416, 32)
        Me.btnSuggerer.TabIndex = 11
        Me.btnSuggerer.Text = "Formulaire de suggestions"
        '
        'Lic
        '
        Me.AcceptButton = Me.cmdValidate
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.CancelButton = Me.cmdValidate
        Me.ClientSize = New System.Drawing.Size(548, 353)
        Me.Controls.Add(Me.cmdValidate)
        Me.Controls.Add(Me._AppCopyright)
        Me.Controls.Add(Me._AppVersion)
        Me.Controls.Add(Me._AppDescription)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me._Logo)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me._AppName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(640, 480)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 350)
        Me.Name = "Lic"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "A propos"
        Me.TabControl1.ResumeLayout(False)
        Me.tpLic.ResumeLayout(False)
        Me.tpReg.ResumeLayout(False)
        Me.tpUpdate.ResumeLayout(False)
        Me.tbSupport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdValidate As System.Windows.Forms.Button
    Public WithEvents _AppName As System.Windows.Forms.Label
    Public WithEvents _AppDescription As System.Windows.Forms.Label
    Public WithEvents _AppVersion As System.Windows.Forms.Label
    Public WithEvents _Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdVerifier As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _UpdateResult As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents _UpdateDwn As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents _RegOnline As System.Windows.Forms.LinkLabel
    Public WithEvents _RegOffline As System.Windows.Forms.LinkLabel
    Friend WithEvents tpLic As System.Windows.Forms.TabPage
    Friend WithEvents tpUpdate As System.Windows.Forms.TabPage
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents _RegPrice As System.Windows.Forms.Label
    Friend WithEvents cmdReg As System.Windows.Forms.Button
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbSupport As System.Windows.Forms.TabPage
    Friend WithEvents cmdContactSupport As System.Windows.Forms.Button
    Public WithEvents _AppCopyright As System.Windows.Forms.Label
    Public WithEvents tpReg As System.Windows.Forms.TabPage
    Friend WithEvents cmdMettreSurSite As System.Windows.Forms.Button
    Public WithEvents _LicName As System.Windows.Forms.Label
    Public WithEvents chkAutoVerif As System.Windows.Forms.CheckBox
    Friend WithEvents btnSuggerer As System.Windows.Forms.Button
End Class
