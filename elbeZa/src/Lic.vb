Option Explicit On 

Imports Microsoft.Win32

''' <summary>
''' Shareware licence and update form: checks the evaluation period and registration state from
''' registry values and a config file, accepts registration codes, checks for and publishes version
''' updates, and offers support links.
''' </summary>
Public Class Lic

    Public _SupportEMail As String
    Public _RegMajorVer As Integer
    ''' <summary>
    ''' Selects the offset used by Tool_ReturnOrCheckCode: 3 adds 3 to the character sum, and any
    ''' other value adds 2.
    ''' </summary>
    Public _RegCoderVer As Integer
    ''' <summary>
    ''' Config file path passed to every Cfg.Read and Cfg.Write for the registered name, the "Inser"
    ''' counter and the update-check settings.
    ''' </summary>
    Public _RegFlnOfCfg As String

    Public _UpdateDbg As Boolean
    Public _UpdateDns As String
    Public _UpdateFlN As String
    Public _UpdateFtp As String
    Public _UpdateDir As String
    Public _UpdateLog As String
    Public _UpdatePas As String

    ''' <summary>
    ''' Set by Tool_RefreshDate: True while at most 30 days have passed since the stored install
    ''' date.
    ''' </summary>
    Public _LicIsValidEvaluationPeriod As Boolean
    Public _LicIsRegistered As Boolean

    ''' <summary>
    ''' While True, chkAutoVerif_CheckedChanged does not save the checkbox, so setting it in code
    ''' during loading does not overwrite the stored choice.
    ''' </summary>
    Public DRP_CHARGEMENT_EN_COURS As Boolean

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        Me.Close()
    End Sub

    Private Sub _UpdateDwn_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _UpdateDwn.LinkClicked
        ' On Error Resume Next ignores any failure to open the link's target, such as a link whose
        ' LinkData is Nothing; the same pattern is used in the two handlers below.
        On Error Resume Next
        Me._UpdateDwn.Links.Item(Me._UpdateDwn.Links.IndexOf(e.Link)).Visited = True
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub _RegOnline_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _RegOnline.LinkClicked
        On Error Resume Next
        Me._RegOnline.Links.Item(Me._RegOnline.Links.IndexOf(e.Link)).Visited = True
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub _RegOffline_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _RegOffline.LinkClicked
        On Error Resume Next
        Me._RegOffline.Links.Item(Me._RegOffline.Links.IndexOf(e.Link)).Visited = True
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub cmdContactSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContactSupport.Click
        On Error Resume Next
        ' The text is copied with True so it stays on the clipboard after the form closes, ready
        ' to paste into the mail.
        System.Windows.Forms.Clipboard.SetDataObject(Me.Tool_VersionInfoComplementaires, True)
        MsgBox(Me.Tool_VersionInfoComplementaires & vbCrLf & vbCrLf & "Ces informations sont utiles au support technique. Elles sont actuellement placées dans le presse-papiers. Merci de faire 'coller' dans votre message.", MsgBoxStyle.Information, Me._AppName.Text)
        ' The shell opens _SupportEMail with a subject query appended, so the field must hold
        ' something the shell can open, such as a mailto: URI.
        System.Diagnostics.Process.Start(Me._SupportEMail & "?subject=" & Me._AppName.Text & "-Ver" & Me._AppVersion.Text)
    End Sub

#Region " Mettre sur le site de mise à jour "

    ''' <summary>
    ''' Publishes the current version: it writes a "Version" key into a temporary file at the root
    ''' of C:, uploads the file over FTP, then deletes it. CheckUpdate later downloads this same
    ''' file name and reads the same key.
    ''' </summary>
    Private Sub cmdMettreSurSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMettreSurSite.Click
        Dim AreAccessibleWebSite As Boolean
        Dim InfoVer As Cfg
        Dim ftpClient As Ftp
        Dim id As String

        ' Cancel returns an empty string, which fails the hash comparison below, so the handler
        ' exits silently.
        id = InputBox(Me.Tool_VersionInfoComplementaires, "Info complémentaire", "CLR=" & System.Environment.Version.ToString)
        ' Only a salted PBKDF2 hash of the password is kept here, not the password itself.
        If Convert.ToBase64String(New System.Security.Cryptography.Rfc2898DeriveBytes(id, System.Text.Encoding.UTF8.GetBytes("elbeZa.Lic"), 10000, System.Security.Cryptography.HashAlgorithmName.SHA256).GetBytes(32)) <> "2wWLmLwL8fxjt/i5DP1Vcr7gQ8FTdLfN8Quqnm1v1vU=" Then
            Exit Sub
        End If
        With New Net
            AreAccessibleWebSite = .IsAccessibleWebSite(Me._UpdateDns)
            If AreAccessibleWebSite = False Then
                MsgBox("Le site de mise à jour n'est pas accessible, veuillez vous connecter à l'Internet ou réessayer dans quelques instants.")
                Exit Sub
            End If
        End With
        InfoVer = New Cfg
        ' The file is written locally first because Ftp.Send is given the file name and the local
        ' folder "c:\" and uploads from there.
        InfoVer.Write("Version", Me._AppVersion.Text, "c:\" & Me._UpdateFlN)
        ftpClient = New Ftp
        Me.Cursor = Cursors.AppStarting
        If ftpClient.Send(Me._UpdateFtp, Me._UpdateLog, Me._UpdatePas, Me._UpdateFlN, "c:\", Me._UpdateDir) Then
            Me._UpdateResult.Text = "Fin de l'envoi sur internet."
        Else
            Me._UpdateResult.Text = "Echec de l'envoi sur internet."
        End If
        Me.Cursor = Cursors.Default
        ' The local copy is removed whether or not the upload worked, and a failed delete is
        ' ignored.
        If System.IO.File.Exists("c:\" & Me._UpdateFlN) Then
            Try
                System.IO.File.Delete("c:\" & Me._UpdateFlN)
            Catch
            End Try
        End If
    End Sub

#End Region

    Private Sub cmdVerifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerifier.Click
        ' True skips the eight-day schedule in CheckUpdate, so a manual check always runs and
        ' shows no message box.
        Me.CheckUpdate(True)
    End Sub

    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click
        On Error Resume Next
        Dim cfgReg As Cfg

        If Me.txtName.Text = "" Then
            Exit Sub
        End If
        If Me.txtCode.Text = "" Then
            Exit Sub
        End If
        ' The name is joined with the app name and major version before hashing, so a code is only
        ' valid for that name, app and major version.
        If Me.Tool_ReturnOrCheckCode(Me.txtName.Text & Me._AppName.Text & CStr(Me._RegMajorVer), Me.txtCode.Text) = "True" Then
            cfgReg = New Cfg
            cfgReg.Write("Registered-Name", Me.txtName.Text, Me._RegFlnOfCfg)
            ' Only scrambled text of the same length as the code goes into the config file; the
            ' usable code is kept in the registry value written below.
            cfgReg.Write("Registered-Code", Me.Tool_RamdomizeText(Me.txtCode.Text), Me._RegFlnOfCfg)

            Dim MajorVerConst As String
            MajorVerConst = "Date" & Trim(Me._AppName.Text) & Me._RegMajorVer.ToString.Trim
            Dim MajorVerCode As String
            Dim MajorVerCodeVar As String
            MajorVerCodeVar = "infoinfoinfo" & Trim(Me._AppName.Text) & Me._RegMajorVer.ToString.Trim
            ' Because the second argument equals the internal marker string, this call returns an
            ' octal number, not "True". It names the registry values here, in
            ' Tool_RefreshRegistered and in Tool_RefreshDate, so all three derivations must stay
            ' identical.
            MajorVerCode = Me.Tool_ReturnOrCheckCode(MajorVerConst, MajorVerCodeVar)

            Dim SubKey As RegistryKey
            Dim Key As String
            Key = "SOFTWARE\\Clients\\Intelisens\\Protocols\\shell\\command\\"
            SubKey = Registry.LocalMachine.OpenSubKey(Key, True)

            If SubKey Is Nothing Then
                SubKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Clients\\Protocols\\shell\\command")
            End If

            ' The code is stored as Val(code)+1 after the "%" sign. Example: code "205" is stored
            ' as "%206", and Tool_RefreshRegistered subtracts 1 to get "205" back. Trim removes
            ' the leading space that Str adds.
            SubKey.SetValue(MajorVerCode & " (défaut)", "rundll32.exe intsens.dll,callsens %" & Trim(Str(Val(Me.txtCode.Text) + 1)))

            MessageBox.Show("Merci d'avoir enregistré la licence. Veuillez relancer le programme pour appliquer complètement ce changement.", "Licence", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        Else
            MsgBox("Ce code n'est pas valide !", MsgBoxStyle.Critical, Me._AppName.Text)
        End If
    End Sub

    Private Sub _Logo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Logo.DoubleClick

    End Sub

    ''' <summary>
    ''' Works both ways. If Code equals the marker built from the app name and major version, it
    ''' returns the octal code for NomSoc. If Code equals that octal code, it returns "True".
    ''' Otherwise it returns an empty result.
    ''' </summary>
    Private Function Tool_ReturnOrCheckCode(ByVal NomSoc As String, ByVal Code As String) As String
        On Error Resume Next
        On Error Resume Next
        Dim lngCompteur As Integer
        Dim lngNbLettre As Integer
        Dim strLetre As String
        Dim sngTotal As Single
        Dim strCode As String


        sngTotal = 0
        strCode = "infoinfoinfo" & Trim(Me._AppName.Text) & Me._RegMajorVer.ToString.Trim
        strLetre = NomSoc
        lngNbLettre = Len(strLetre)
        ' Sums the character codes of NomSoc. Example: "AB" gives 65+66=131, and with offset 2
        ' that is 133, which Oct turns into "205".
        For lngCompteur = 1 To lngNbLettre
            sngTotal = sngTotal + Asc(Mid(strLetre, lngCompteur, 1))
        Next


        ' Both checks run one after the other. When a code matches, the second check replaces the
        ' octal result with "True".
        Select Case Me._RegCoderVer
            Case 3
                If Code = strCode Then
                    Tool_ReturnOrCheckCode = Oct(sngTotal + 3)
                End If
                If Oct(sngTotal + 3) = Code Then
                    Tool_ReturnOrCheckCode = "True"
                End If

            Case 2
                If Code = strCode Then
                    Tool_ReturnOrCheckCode = Oct(sngTotal + 2)
                End If
                If Oct(sngTotal + 2) = Code Then
                    Tool_ReturnOrCheckCode = "True"
                End If
            Case Else
                If Code = strCode Then
                    Tool_ReturnOrCheckCode = Oct(sngTotal + 2)
                End If
                If Oct(sngTotal + 2) = Code Then
                    Tool_ReturnOrCheckCode = "True"
                End If
        End Select


    End Function

    ''' <summary>
    ''' Returns a string of the same length as Texte, built from pseudo-random characters.
    ''' </summary>
    Private Function Tool_RamdomizeText(ByVal Texte As String) As String
        On Error Resume Next
        Dim lngCompteur As Integer
        Dim lngNbLettre As Integer

        lngNbLettre = Len(Texte)
        For lngCompteur = 1 To lngNbLettre
            ' CInt rounds Rnd() to 0 or 1, so each character is Chr(33) or Chr(125).
            Tool_RamdomizeText = Tool_RamdomizeText & Chr(Int(92 * CInt(Rnd()) + 33))
        Next

    End Function

    ''' <summary>
    ''' Confirms registration from the registry value and the stored name. It returns True only for
    ''' a valid name that does not start with "yskf-", and only while the use counter stays within
    ''' limit.
    ''' </summary>
    Protected Friend Function Tool_RefreshRegistered() As Boolean
        If Me._LicIsRegistered Then
            ' Once registered in this session, later calls do nothing and return False.
            Exit Function
        End If

        Dim HKeyCode As String
        Dim SubKey As Microsoft.Win32.RegistryKey
        Dim Key As String
        Key = "SOFTWARE\\Clients\\Intelisens\\Protocols\\shell\\command\\"
        SubKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key, True)

        Dim MajorVerConst As String
        MajorVerConst = "Date" & Trim(Me._AppName.Text) & Me._RegMajorVer.ToString.Trim
        Dim MajorVerCode As String
        Dim MajorVerCodeVar As String
        MajorVerCodeVar = "infoinfoinfo" & Trim(Me._AppName.Text) & Me._RegMajorVer.ToString.Trim
        MajorVerCode = Me.Tool_ReturnOrCheckCode(MajorVerConst, MajorVerCodeVar)

        If Not SubKey Is Nothing Then
            ' "vide" is the default returned when the value is absent, and it means not
            ' registered.
            HKeyCode = CStr(SubKey.GetValue(MajorVerCode & " (Défaut)", "vide"))
            If HKeyCode = "vide" Then
                Exit Function
            Else
                Dim StrRegCode As String
                ' Takes the number after "%" and undoes the +1 added in cmdReg_Click.
                StrRegCode = CStr((Val(Mid(HKeyCode, _
                                InStr(1, HKeyCode, "%") + 1)) - 1))
                Dim SoftCfg As Cfg
                SoftCfg = New Cfg
                Dim RegName As String
                RegName = SoftCfg.Read("Registered-Name", "", Me._RegFlnOfCfg)
                ' The check uses the same name, app and major version joining as cmdReg_Click. If
                ' the config name changes, the check fails.
                If Me.Tool_ReturnOrCheckCode(RegName & Me._AppName.Text & Me._RegMajorVer, StrRegCode) = "True" Then
                    Me._LicIsRegistered = True
                    Me._LicName.Text = RegName.Replace("yskf-", "")
                    Me.TabControl1.TabPages.Remove(Me.tpReg)
                    ' Names with the "yskf-" prefix are shown without it and count as registered,
                    ' but they skip the counter below and the function returns False for them.
                    If Microsoft.VisualBasic.Left(RegName, 5) <> "yskf-" Then
                        Tool_RefreshRegistered = True
                        With SoftCfg
                            ' "Inser" counts successful checks. When it goes past 10, the registry
                            ' value is deleted, the counter is reset to 1 and False is returned.
                            ' _LicIsRegistered stays True until the program restarts.
                            If Val(.Read("Inser", "1", Me._RegFlnOfCfg)) > 10 Then
                                SubKey.DeleteValue(MajorVerCode & " (Défaut)")
                                .Write("Inser", "1", Me._RegFlnOfCfg)
                                MessageBox.Show("La licence que vous avez saisie pour cette application n'est pas valable ! Merci de respecter le principe du Shareware.", "Licence", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                                Tool_RefreshRegistered = False
                            Else
                                .Write("Inser", CStr((Val(.Read("Inser", "1", Me._RegFlnOfCfg)) + 1)), Me._RegFlnOfCfg)
                            End If
                        End With
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Reads the install date from the registry, or writes today's date on the first run. It counts
    ''' days from that date to the last write time of the folder above the system folder, then
    ''' updates _LicIsValidEvaluationPeriod and the licence label. It returns the day count as text.
    ''' </summary>
    Private Function Tool_RefreshDate() As String
        On Error Resume Next
        Dim SubKey As Microsoft.Win32.RegistryKey

        Dim FlnDateC As Date

        Dim MajorVerConst As String
        MajorVerConst = "Date" & Me._AppName.Text.Trim & Me._RegMajorVer.ToString.Trim
        Dim MajorVerCode As String
        Dim MajorVerCodeVar As String
        MajorVerCodeVar = "infoinfoinfo" & Me._AppName.Text.Trim & Me._RegMajorVer.ToString.Trim
        MajorVerCode = Me.Tool_ReturnOrCheckCode(MajorVerConst, MajorVerCodeVar)

        Dim Key As String = "SOFTWARE\\Clients\\Intelisens\\Protocols\\shell\\command\\"
        SubKey = Registry.LocalMachine.OpenSubKey(Key, True)

        If SubKey Is Nothing Then
            SubKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Clients\\Protocols\\shell\\command")
        End If
        Dim RegDate As String
        ' This value is named with the bare octal code, while the registration value adds "
        ' (défaut)" to the same code.
        RegDate = SubKey.GetValue(MajorVerCode, "")

        ' The stored text is "%" then one random digit from 1 to 6, then the month, the two-digit
        ' year and the day, each two digits.
        If RegDate = "" Then
            Dim strMonth As String
            Dim strDay As String
            strMonth = Format(System.DateTime.Today.Month, "00")
            strMonth += Microsoft.VisualBasic.Right(System.DateTime.Today.Year.ToString, 2)
            strMonth += Format(System.DateTime.Today.Day, "00")
            strDay = Int(6 * Rnd() + 1)
            RegDate = "rundll32.exe intsens.dll,callsens %" & strDay & strMonth
            SubKey.SetValue(MajorVerCode, RegDate)
        End If

        Dim StrDateCrypted As String
        ' The +2 skips the "%" and the random digit, leaving six digits in month, year, day order.
        StrDateCrypted = Mid(RegDate, InStr(1, RegDate, "%") + 2)

        Dim FlnDateP As Date
        ' Substring(2,2) is the year, (0,2) the month and (4,2) the day. The strings are converted
        ' to integers for the Date constructor.
        FlnDateP = New Date("20" & StrDateCrypted.Substring(2, 2), StrDateCrypted.Substring(0, 2), StrDateCrypted.Substring(4, 2))

        Dim pathDir As System.IO.DirectoryInfo
        pathDir = System.IO.Directory.GetParent((System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)))
        ' The reference date comes from this folder's timestamp, not from the system clock.
        FlnDateC = pathDir.LastWriteTime.ToString("yyyy/MM/dd")

        Dim regnum As Long
        regnum = DateDiff(DateInterval.Day, FlnDateP, FlnDateC, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
        Tool_RefreshDate = regnum.ToString
        ' Over 30 days ends the evaluation. Otherwise the label shows 30 minus the count, so a
        ' count of 12 leaves 18 days.
        If Val(Tool_RefreshDate) > 30 Then
            Me._LicIsValidEvaluationPeriod = False
            Me._LicName.Text = "Utilisateur non enregistré. L'application est installée depuis le " & FlnDateP.ToLongDateString & " et le délai d'évaluation à expiré."
        Else
            Me._LicIsValidEvaluationPeriod = True
            Me._LicName.Text = "Utilisateur non enregistré. L'application est installée depuis le " & FlnDateP.ToLongDateString & " et il reste " & 30 - Val(Tool_RefreshDate) & " jour(s) d'évaluation gratuite."
        End If

    End Function

    ''' <summary>
    ''' The date check runs first. When registration is confirmed, Tool_RefreshRegistered then
    ''' overwrites the label and removes the registration tab.
    ''' </summary>
    Public Sub _RefreshLic()
        Tool_RefreshDate()
        Tool_RefreshRegistered()
    End Sub

    Private Sub _Logo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Logo.Click

    End Sub

    Private Sub Lic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Three lines, OS, CLR and the running assembly's file version, used for the support prompt
    ''' and the clipboard.
    ''' </summary>
    Private Function Tool_VersionInfoComplementaires() As String
        Dim tmpStr As String
        tmpStr = tmpStr & System.Environment.OSVersion.ToString & vbCrLf
        tmpStr = tmpStr & "CLR Version " & System.Environment.Version.ToString & vbCrLf
        tmpStr = tmpStr & "SUP Version " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        Tool_VersionInfoComplementaires = tmpStr
    End Function

    Private Sub chkAutoVerif_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoVerif.CheckedChanged
        Dim srl As Cfg
        srl = New Cfg

        If Me.DRP_CHARGEMENT_EN_COURS = True Then
            Exit Sub
        End If
        If Me.chkAutoVerif.Checked Then
            ' "1" and "0" are what CheckUpdate reads back through CBool.
            srl.Write("ChkUpdateAuto", "1", Me._RegFlnOfCfg)
        Else
            srl.Write("ChkUpdateAuto", "0", Me._RegFlnOfCfg)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the downloaded version number is greater than the current one. With
    ''' bQuiet False, it runs only if automatic checks are on and at least eight days have passed,
    ''' and only then does it show a message box.
    ''' </summary>
    Public Function CheckUpdate(ByVal bQuiet As Boolean) As Boolean
        Dim AreAccessibleWebSite As Boolean
        Dim cfgUpdateDate As Date
        If bQuiet = False Then
            With New Cfg
                ' The default "1" makes automatic checks on until the user turns them off.
                If CBool(.Read("ChkUpdateAuto", "1", Me._RegFlnOfCfg)) = True Then
                    If .Read("ChkUpdate", "", Me._RegFlnOfCfg) = "" Then
                        .Write("ChkUpdate", Date.Now.ToString("yyyy/MM/dd"), Me._RegFlnOfCfg)
                    End If
                    cfgUpdateDate = CDate(.Read("ChkUpdate", Date.Now.ToString("yyyy/MM/dd"), Me._RegFlnOfCfg))
                    ' A stored date in the future is reset to now, so the eight-day wait cannot be
                    ' pushed forward without end.
                    If cfgUpdateDate > Date.Now Then
                        .Write("ChkUpdate", Date.Now.ToString("yyyy/MM/dd"), Me._RegFlnOfCfg)
                        cfgUpdateDate = Date.Now
                    End If
                    ' The new date is saved before the download, so a failed check still waits
                    ' another eight days.
                    If Date.Now >= cfgUpdateDate.AddDays(8) Then
                        .Write("ChkUpdate", Date.Now.ToString("yyyy/MM/dd"), Me._RegFlnOfCfg)
                    Else
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End With
        End If
        Me._UpdateResult.Text = "Vérification en cours ..."
        Me._UpdateResult.Refresh()
        Dim strRunPath As String
        Dim strfln As String
        Dim SitVerNum As String
        Dim netTool As Net
        netTool = New Net
        ' Internet access is tested against a public host, not against _UpdateDns.
        AreAccessibleWebSite = netTool.IsAccessibleWebSite("www.yahoo.com")
        If AreAccessibleWebSite = False Then
            Me._UpdateResult.Text = "Le site de mise à jour n'est pas accessible, veuillez vous connecter à l'Internet ou réessayer dans quelques instants."
            Me._UpdateResult.Refresh()
            Exit Function
        End If
        strRunPath = "C:\"
        strfln = strRunPath & Me._UpdateFlN
        Me.Cursor = Cursors.AppStarting
        ' The download result is not used. The existence and size checks below decide whether it
        ' worked.
        If Not netTool.Dwnl_FileByHttp("http://updates.example/" & Me._UpdateDir & "/" & Me._UpdateFlN, strfln).Equals("") Then
        End If
        Me.Cursor = Cursors.Default
        If System.IO.File.Exists(strfln) = False Then
            Me._UpdateResult.Text = "La vérification à échouée. Veuillez réessayer dans quelques instants."
            Exit Function
        End If
        If FileLen(strfln) < 1 Then
            Me._UpdateResult.Text = "La vérification à échouée. Veuillez réessayer dans quelques instants."
            Exit Function
        End If
        With New Cfg
            SitVerNum = .Read("Version", "", strfln)
            Me._UpdateResult.Text = "Version disponible : " & SitVerNum
            ' Val compares the text as numbers, not as version parts. For example, "1.9" against
            ' "1.10" gives 1.9 against 1.1, so no update is reported.
            If Val(Me._AppVersion.Text) < Val(SitVerNum) Then
                Me._UpdateResult.Text = Me._UpdateResult.Text & vbNewLine & "Une mise à jour est requise."
                CheckUpdate = True
                If bQuiet = False Then
                    MessageBox.Show(Me._UpdateResult.Text, Me._AppName.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                End If
            Else
                Me._UpdateResult.Text = Me._UpdateResult.Text & vbNewLine & "Une mise à jour n'est pas requise."
            End If
        End With
        ' The downloaded file is deleted in every case that reaches this point, and a failed
        ' delete is ignored.
        If System.IO.File.Exists(strfln) = True Then
            Try
                System.IO.File.Delete(strfln)
            Catch
            End Try
        End If
    End Function

    Private Sub btnSuggerer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuggerer.Click
        Dim Url As String = "http://support.example/xml/content/fr/contact.htm"
        Try
            System.Diagnostics.Process.Start(Url)
        Catch ex As System.Exception
            ' A failure to open the page is reported to the user instead of being raised.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
