' Exemple d'utilisation de la bibliothèque elbeZa : un programme en évaluation (shareware) affiche
' sa boîte 'A propos' avec l'onglet d'enregistrement de la licence.
Module modExemple

    <STAThread()> _
    Sub Main()
        Dim sExe As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim dlg As New Lic()

        With dlg
            ' DRP_CHARGEMENT_EN_COURS brackets all the field setup: it is set True here and set
            ' False only after _RefreshLic has run, the same pattern About_SansDlg follows.
            .DRP_CHARGEMENT_EN_COURS = True

            ._AppName.Text = "Exemple"
            ._AppDescription.Text = "Programme d'exemple de la bibliothèque elbeZa."
            ._AppVersion.Text = "1.0.0.0"
            ._AppCopyright.Text = "Copyright © elbeZa"

            ' The settings file sits beside the executable with its extension changed, so
            ' C:\App\exemple.exe gives C:\App\exemple.cfg.
            ._RegFlnOfCfg = IO.Path.ChangeExtension(sExe, "cfg")
            ._RegMajorVer = 1
            ._RegCoderVer = 1
            ' A missing file or key returns the default "1", which CBool turns into True; a stored
            ' value such as "abc" makes CBool throw.
            .chkAutoVerif.Checked = CBool(New Cfg().Read("ChkUpdateAuto", "1", ._RegFlnOfCfg))

            ._SupportEMail = "mailto:support@editeur.example"
            ._RegPrice.Text = "Le montant d'une licence est de 10 € seulement !"
            ._RegOnline.Text = "Achat sécurisé"
            ' Start 0 with the full text length makes the whole label a single link.
            ._RegOnline.Links.Add(0, ._RegOnline.Text.Length, "https://www.editeur.example/achat")
            ._RegOffline.Text = "Acheter par voie postale"
            ._RegOffline.Links.Add(0, ._RegOffline.Text.Length, IO.Path.GetDirectoryName(sExe) & "\postal.html")

            ._UpdateDwn.Text = "Afficher le site de téléchargement"
            ._UpdateDwn.Links.Add(0, ._UpdateDwn.Text.Length, "http://www.editeur.example")
            ._UpdateDir = "zip/ver"
            ._UpdateFlN = "exemple1.dat"

            ' Période d'évaluation et enregistrement
            ._RefreshLic()

            .DRP_CHARGEMENT_EN_COURS = False
        End With

        dlg.ShowDialog()
    End Sub

End Module
