Imports System.Net
Imports System.Text

' Jobs 5 to 8: the page published through the menus and the auto-verification, to local servers.
Public Class PublishTests
    Implements IClassFixture(Of LocalServers)

    ''' <summary>
    ''' xUnit builds one LocalServers for all tests of this class and disposes it after the last
    ''' one, so the servers are shared.
    ''' </summary>
    Private ReadOnly S As LocalServers
    Private ReadOnly Page As String

    Public Sub New(ByVal servers As LocalServers)
        S = servers
        Page = Path.Combine(S.Root, "ipotofix.htm")
        ' xUnit makes a new instance for each test, so deleting the page here gives every test a
        ' clean start.
        File.Delete(Page)
        ' The program writes its C:\ files in its working folder, and runs ftp from PATH
        Environment.CurrentDirectory = NewFolder()
        StubsOnPath()
    End Sub

    ' The main window with a configuration that points at the local servers
    Private Function Publisher() As IPotoFixFrmMain
        ' With the exe's .cfg gone, the window starts a new configuration rather than one named
        ' under Fic.
        File.Delete(ExeCfg())
        Dim f As IPotoFixFrmMain = OpenMainWindow()
        With Settings(f)
            ' The FTP server is given as host then port, separated by a space.
            .FTPServer = "127.0.0.1 " & S.FtpPort
            .FTPLogin = "moi"
            .FTPPassword = "secret"
            .WebPageUrl = S.Url("ipotofix.htm")
            ' The test address answers, so the check sees a connection; tests that need "Non
            ' connecté" point it at a free port where nothing listens.
            .TestUrl = "127.0.0.1:" & S.HttpPort
            ' With CheckIPOnLine the IP is read from the check page rather than from the local
            ' address.
            .CheckIPOnLine = True
            .CheckIPServeur = S.Url("checkip.html")
        End With
        Return f
    End Function

    <Fact>
    Public Sub ConnexionOuvertePublishesTheIPReadOnlineAndMailsIt()
        Dim f As IPotoFixFrmMain = Publisher()
        Settings(f).Email = "moi@localhost"
        Settings(f).Smtp = "127.0.0.1"
        Assert.Empty(Boxes(Sub() f.mnuActionUpdateOpen.PerformClick()))
        Assert.Contains("<a href=""ftp://203.0.113.9"" target=""_blank"">ENTREZ</a>", File.ReadAllText(Page, Encoding.Unicode))
        Assert.Contains("Page ipotofix.htm transférée avec succés : connexion ouverte (" & S.Url("ipotofix.htm") & ")", LogText())
        ' The mail can arrive after the menu returns, so the test polls the sink, with encoded
        ' headers decoded by Mail.
        Assert.True(Within(10, Function() S.Mail().Contains("] IPotoFix IP = 203.0.113.9")), S.Mail())
        Assert.Contains("Email envoyé à moi@localhost", LogText())
        ' On this system a C:\ path is a plain file name in the working folder, so this checks
        ' that the staged copy is gone after the upload.
        Assert.False(File.Exists("C:\ipotofix.htm"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ConnexionFermeePublishesTheClosedTextWithoutLink()
        Dim f As IPotoFixFrmMain = Publisher()
        ' The toolbar's "MàJ en 'Fermé'" button, as a click raises it
        Dim click As Reflection.MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Invoking the protected OnButtonClick with ToolBarButton2 raises ButtonClick; no message
        ' box is shown.
        Assert.Empty(Boxes(Sub() click.Invoke(f.ToolBar1, {New ToolBarButtonClickEventArgs(f.ToolBarButton2)})))
        Dim sPage As String = File.ReadAllText(Page, Encoding.Unicode)
        Assert.Contains("<H2 align=center>Connexion fermée pour le moment</H2>", sPage)
        ' The closed page carries neither a link nor the IP.
        Assert.DoesNotContain("203.0.113.9", sPage)
        Assert.Contains("transférée avec succés : connexion fermée", LogText())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PageServedDifferentlyIsPublishedAgainOnTheNextCheck()
        Dim f As IPotoFixFrmMain = Publisher()
        File.WriteAllText(Path.Combine(S.Root, "autre.htm"), "autre")
        ' WebPageUrl now names a different page, so reading it back after the upload gives "autre"
        ' and the first server's upload counts as failed.
        Settings(f).WebPageUrl = S.Url("autre.htm")
        ' The second server's page is served right, which must not cancel the first one's retry
        With Settings(f)
            .FTPServer2 = .FTPServer
            .FTPLogin2 = .FTPLogin
            .FTPPassword2 = .FTPPassword
            .WebPageUrl2 = S.Url("ipotofix.htm")
        End With
        Boxes(Sub() f.mnuActionUpdateOpen.PerformClick())
        ' The mismatch is logged as a retry rather than a success.
        Assert.Contains("Page ipotofix.htm non transférée (retente dans qq instant). (" & S.Url("autre.htm") & ")", LogText())

        Settings(f).WebPageUrl = S.Url("ipotofix.htm")
        File.Delete(Page)
        ' Setting _AutoVerifEnabled runs a check before returning, since the page exists right
        ' after this line; the pending retry uploads it again.
        f._AutoVerifEnabled = True
        Assert.True(File.Exists(Page))
        Assert.Contains("transférée avec succés : connexion ouverte", LogText())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FailedIPLookupIsTriedAgainOnTheNextCheck()
        Dim f As IPotoFixFrmMain = Publisher()
        Settings(f).CheckIPServeur = S.Url("absent.html")
        ' A missing check page makes the lookup fail; the failure is logged, nothing is uploaded,
        ' and the next check tries again.
        Assert.Empty(Boxes(Sub() f._AutoVerifEnabled = True))
        Assert.Contains("Recherche d'IP : ", LogText())
        Assert.False(File.Exists(Page))

        Settings(f).CheckIPServeur = S.Url("checkip.html")
        f._AutoVerifEnabled = True
        Assert.True(File.Exists(Page))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub WithoutFTPServerTheQuietCheckPublishesNothing()
        Dim f As IPotoFixFrmMain = Publisher()
        Settings(f).FTPServer = ""
        ' Without CheckIPOnLine the IP is the first address of the host's DNS entry.
        Settings(f).CheckIPOnLine = False
        Assert.Empty(Boxes(Sub() f._AutoVerifEnabled = True))
        Assert.Contains("Connecté - IP " & Dns.GetHostByName(Dns.GetHostName()).AddressList(0).ToString(), LogText())
        ' With no FTP server nothing is uploaded or staged.
        Assert.DoesNotContain("transférée", LogText())
        Assert.False(File.Exists(Page))
        Assert.False(File.Exists("C:\ipotofix.htm"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub NotConnectedIsLoggedOncePerOutageAndDials()
        Dim rasdial As String = Recorder("Rasdial.exe")
        Dim f As IPotoFixFrmMain = Publisher()
        With Settings(f)
            ' Nothing listens on a newly freed port, so the connection test fails.
            .TestUrl = "127.0.0.1:" & LocalServers.FreePort()
            .RASName = "Maison"
            .RASLogin = "moi"
            .RASPassword = "secret"
            .RASPhone = "0123"
        End With
        ' Two checks both fail: " Non connecté" is logged once for the outage, but Rasdial runs on
        ' each check with the name, login, password and /phone: number.
        Assert.Empty(Boxes(Sub()
                               f._AutoVerifEnabled = True
                               f._AutoVerifEnabled = True
                           End Sub))
        Assert.Equal(" Non connecté", f.StatusBarPanel1.Text)
        Assert.Single(File.ReadAllLines(modIpotoFix.sCurrentLogFile), Function(l) l.EndsWith("]  Non connecté"))
        Assert.Equal({"Maison moi secret /phone:0123", "Maison moi secret /phone:0123"}, File.ReadAllLines(rasdial))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CountdownStartsTheChecksAndTheButtonStopsAndResumesThem()
        Dim f As IPotoFixFrmMain = Publisher()
        Settings(f).TestUrl = "127.0.0.1:" & LocalServers.FreePort()
        Dim texts As New List(Of String)
        AddHandler f.btnIPotoFixEnable.TextChanged, Sub() texts.Add(f.btnIPotoFixEnable.Text)
        ' A 10 ms interval speeds up the countdown: each tick lowers the shown count from 5 to 0,
        ' then the checks start and the button shows the stop text.
        f.tmStartup.Interval = 10
        f.tmStartup.Enabled = True
        ' DoEvents lets the timer ticks run while the test polls.
        Assert.True(Within(10, Function()
                                   Application.DoEvents()
                                   Return Not f.tmStartup.Enabled
                               End Function))
        Assert.Equal({"Auto-vérification dans 5 secondes - Annuler", "Auto-vérification dans 4 secondes - Annuler",
                      "Auto-vérification dans 3 secondes - Annuler", "Auto-vérification dans 2 secondes - Annuler",
                      "Auto-vérification dans 1 seconde - Annuler", "Auto-vérification dans 0 seconde - Annuler",
                      "Arrêter l'auto-vérification"}, texts)
        Assert.Equal(" Non connecté", f.StatusBarPanel1.Text)
        Assert.True(f.tmVerifChangeIP.Enabled)

        ' The button toggles: stopping disables the poll timer and resuming enables it again.
        f.btnIPotoFixEnable.PerformClick()
        Assert.Equal("Reprendre l'auto-vérification", f.btnIPotoFixEnable.Text)
        Assert.False(f.tmVerifChangeIP.Enabled)
        f.btnIPotoFixEnable.PerformClick()
        Assert.True(f.tmVerifChangeIP.Enabled)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub ClickDuringTheCountdownCancelsIt()
        Dim f As IPotoFixFrmMain = Publisher()
        f.tmStartup.Enabled = True
        ' A click during the countdown stops it before any check runs, so nothing "Connecté" is
        ' logged.
        f.btnIPotoFixEnable.PerformClick()
        Assert.False(f.tmStartup.Enabled)
        Assert.False(f.tmVerifChangeIP.Enabled)
        Assert.Equal("Reprendre l'auto-vérification", f.btnIPotoFixEnable.Text)
        Assert.DoesNotContain("Connecté", LogText())
        f.Dispose()
    End Sub

    ' Job 19: the reserved tool of the About box puts the version file on the update FTP server
    <Fact>
    Public Sub ReservedToolSendsTheVersionFileOnlyWithThePassword()
        Dim sSent As String = Path.Combine(S.Root, "zip", "ver", "ipotofix2.dat")
        ' The test creates the target folder under the FTP root, and the upload writes into it.
        Directory.CreateDirectory(Path.GetDirectoryName(sSent))
        Dim dlg As New Lic()
        dlg._AppVersion.Text = "2.1"
        ' The update settings take host:port.
        dlg._UpdateDns = "127.0.0.1:" & S.HttpPort
        dlg._UpdateFtp = "127.0.0.1:" & S.FtpPort
        dlg._UpdateLog = "moi"
        dlg._UpdatePas = "secret"
        dlg._UpdateDir = "zip/ver"
        dlg._UpdateFlN = "ipotofix2.dat"
        dlg.Show()
        dlg.TabControl1.SelectedTab = dlg.tbSupport

        ' A wrong password sends nothing.
        InputBoxAnswered("faux", Sub() dlg.cmdMettreSurSite.PerformClick())
        Assert.False(File.Exists(sSent))

        InputBoxAnswered("<ADMIN_PASSWORD>", Sub() dlg.cmdMettreSurSite.PerformClick())
        Assert.Equal("Fin de l'envoi sur internet.", dlg._UpdateResult.Text)
        ' The version file holds one line, "Version=" followed by the text of _AppVersion.
        Assert.Equal({"Version=2.1"}, File.ReadAllLines(sSent))
        ' The copy staged in the working folder is gone after sending.
        Assert.False(File.Exists("c:\ipotofix2.dat"))
        dlg.Dispose()
    End Sub

End Class
