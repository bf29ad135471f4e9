Imports System.ComponentModel

''' <summary>
''' The grid selects Opened1Text first because of DefaultProperty.
''' </summary>
<System.ComponentModel.Description("IPotoFix Configuration"), _
 System.ComponentModel.DefaultProperty("Opened1Text")> _
Public Class IPotoFixConfiguration

    '''<summary>Fires when properties values are changed.</summary>
    Public Event PropsDirty()
    '''<summary>Fires when FileFullName is changed.</summary>
    Public Event IOFileNameChange()
    ''' <summary>
    ''' Raised by the App1Name, App2Name and App3Name setters and after a load or CreateNew. The
    ''' path setters do not raise it.
    ''' </summary>
    Public Event PropAppNameChange()
    ''' <summary>
    ''' Raised by the TestFrq and TestUrl setters and after a load or CreateNew, so handlers can
    ''' restart the connection test.
    ''' </summary>
    Public Event PropTestChange()
    '''<summary> names of the file. (i.e. the first opened file name). Should be used to retain the last 
    ''' opened file name accross sessions.</summary>
    Public sCurrentFileName As String

    '''<summary>Indicates if any values changed since opening or saving the last file.</summary>
    Dim bIsDirty As Boolean

    ''' <summary>
    ''' Backing fields for the properties below. Each getter returns its field unchanged and each
    ''' setter writes it, while IOFile and CreateNew assign these fields directly and so bypass the
    ''' setters and their events.
    ''' </summary>
    Private _Opened1Text As String
    Private _Opened1UrlType As String
    ''' <summary>
    ''' Optional extra path text. CreateNew leaves it empty for the first and second entries and
    ''' sets "/tsweb" for the third.
    ''' </summary>
    Private _Opened1UrlAddDir As String
    ''' <summary>
    ''' The second and third entry groups use the same three-field layout as the first: text, scheme
    ''' and added path.
    ''' </summary>
    Private _Opened2Text As String
    Private _Opened2UrlType As String
    Private _Opened2UrlAddDir As String
    Private _Opened3Text As String
    Private _Opened3UrlType As String
    Private _Opened3UrlAddDir As String
    ''' <summary>
    ''' The message text for the state the grid description calls an unavailable connection. Its
    ''' DefaultValue and its CreateNew value are the same string.
    ''' </summary>
    Private _ClosedText As String
    ''' <summary>
    ''' Two text and URL pairs follow. Each pair is edited, saved and loaded independently; no code
    ''' here links a text to its URL.
    ''' </summary>
    Private _Link1Text As String
    Private _Link1Url As String
    Private _Link2Text As String
    Private _Link2Url As String
    ''' <summary>
    ''' A new Color is Color.Empty, meaning no background color was chosen. It is saved as an empty
    ''' string.
    ''' </summary>
    Private _BGColor As Drawing.Color = New Drawing.Color
    ''' <summary>
    ''' Nothing means no font was chosen. It is saved as an empty name.
    ''' </summary>
    Private _FontName As Drawing.Font = Nothing
    ''' <summary>
    ''' The generated page's file name and the URL the description gives for the 'Vérifier' command.
    ''' They are separate values, so changing the name does not update the URL.
    ''' </summary>
    Private _WebPageName As String
    Private _WebPageUrl As String
    ''' <summary>
    ''' The first target group: server, login, password and directory. The fields ending in 2 form a
    ''' backup group with the same layout and the same save and load handling.
    ''' </summary>
    Private _FTPServer As String
    Private _FTPLogin As String
    ''' <summary>
    ''' Handled like every other string field: IOFile writes it under its own key and reads it back
    ''' with an empty fallback.
    ''' </summary>
    Private _FTPPassword As String
    Private _FTPDir As String
    ''' <summary>
    ''' The backup group. Per its grid descriptions, its URL, login and password are required only
    ''' when FTPServer2 is filled in.
    ''' </summary>
    Private _WebPageUrl2 As String
    Private _FTPServer2 As String
    Private _FTPLogin2 As String
    Private _FTPPassword2 As String
    Private _FTPDir2 As String
    ''' <summary>
    ''' IOFile replaces an empty value with the same site CreateNew uses, so after a load this field
    ''' is never empty.
    ''' </summary>
    Private _TestUrl As String
    ''' <summary>
    ''' Kept as text rather than a number, so it is saved and loaded like the other strings. Only
    ''' the setter applies the 5 to 3600 range.
    ''' </summary>
    Private _TestFrq As String
    ''' <summary>
    ''' The four connection fields. Per the descriptions, a name with no spaces enables auto
    ''' connection, and the phone number is required when a login and password are given.
    ''' </summary>
    Private _RASName As String
    Private _RASLogin As String
    Private _RASPassword As String
    Private _RASPhone As String
    ''' <summary>
    ''' Three name and path pairs. Only the name setters raise PropAppNameChange; the path setters
    ''' only mark the object dirty.
    ''' </summary>
    Private _App1Name As String
    Private _App1Path As String
    Private _App2Name As String
    Private _App2Path As String
    Private _App3Name As String
    Private _App3Path As String
    ''' <summary>
    ''' Saved as "1" or "0" text and converted back to Boolean on load.
    ''' </summary>
    Private _Minimize As Boolean

    ''' <summary>
    ''' Both fields are optional, and their CreateNew value is empty. Per the Smtp description, an
    ''' empty server means the default SMTP server is used.
    ''' </summary>
    Private _Email As String
    Private _Smtp As String
    ''' <summary>
    ''' The switch that, per the descriptions, makes the next three fields required. Stored as "1"
    ''' or "0" like _Minimize.
    ''' </summary>
    Private _CheckIPOnLine As Boolean
    Private _CheckIPServeur As String
    ''' <summary>
    ''' The IP address is expected to lie between the _CheckIPHtmlBefore text and this text in the
    ''' page returned by _CheckIPServeur.
    ''' </summary>
    Private _CheckIPHtmlAfter As String
    Private _CheckIPHtmlBefore As String

#Region " Properties "

#Region " 1 - Personnalisation de la page "

    ''' <summary>
    ''' The numbered category prefixes make the grid's alphabetical category order run from 1 to 7.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Requis : indique le texte invitant à la connexion à votre ordinateur."), _
     DefaultValue("ENTREZ"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened1Text() As String
        Get
            ' Getters return the field as it is. Before CreateNew or IOFile runs, string fields
            ' are Nothing, not their DefaultValue, because the attributes only inform the grid.
            Return _Opened1Text
        End Get
        Set(ByVal Value As String)
            ' Every setter marks the object dirty even when the new value equals the old one.
            _Opened1Text = Value
            ' Assigning through the Friend _IsDirty property rather than bIsDirty is what makes
            ' each edit raise PropsDirty.
            _IsDirty = True
        End Set
    End Property

    <Category("1 - Personnalisation de la page"), _
     Description("Requis : indique le type de connexion à votre ordinateur." & vbNewLine & _
                 "Entrez ftp:// ou http:// selon la nature de votre serveur."), _
     DefaultValue("ftp://"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened1UrlType() As String
        Get
            Return _Opened1UrlType
        End Get
        Set(ByVal Value As String)
            ' No trimming or scheme check takes place: whatever text the grid passes is stored.
            _Opened1UrlType = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The empty DefaultValue matches CreateNew, so a new configuration shows this entry as
    ''' unchanged.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique un chemin d'accès s'ajoutant au lien de connexion à votre ordinateur."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened1UrlAddDir() As String
        Get
            Return _Opened1UrlAddDir
        End Get
        Set(ByVal Value As String)
            _Opened1UrlAddDir = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The second entry. Its grid description marks it optional, and its default text differs from
    ''' the first only by the added " 2".
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique le texte invitant à la connexion à votre ordinateur."), _
     DefaultValue("ENTREZ 2"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened2Text() As String
        Get
            Return _Opened2Text
        End Get
        Set(ByVal Value As String)
            _Opened2Text = Value
            _IsDirty = True
        End Set
    End Property

    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique le type de connexion à votre ordinateur." & vbNewLine & _
                 "Entrez ftp:// ou http:// selon la nature de votre serveur."), _
     DefaultValue("http://"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened2UrlType() As String
        Get
            Return _Opened2UrlType
        End Get
        Set(ByVal Value As String)
            _Opened2UrlType = Value
            _IsDirty = True
        End Set
    End Property

    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique un chemin d'accès s'ajoutant au lien de connexion à votre ordinateur."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened2UrlAddDir() As String
        Get
            Return _Opened2UrlAddDir
        End Get
        Set(ByVal Value As String)
            _Opened2UrlAddDir = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The third entry. Its default text differs from the first only by the added " 3".
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique le texte invitant à la connexion à votre ordinateur."), _
     DefaultValue("ENTREZ 3"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened3Text() As String
        Get
            Return _Opened3Text
        End Get
        Set(ByVal Value As String)
            _Opened3Text = Value
            _IsDirty = True
        End Set
    End Property

    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique le type de connexion à votre ordinateur." & vbNewLine & _
                 "Entrez ftp:// ou http:// selon la nature de votre serveur."), _
     DefaultValue("http://"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened3UrlType() As String
        Get
            Return _Opened3UrlType
        End Get
        Set(ByVal Value As String)
            _Opened3UrlType = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The only AddDir with a non-empty default. The attribute and CreateNew both give "/tsweb", so
    ''' a reset in the grid and a new configuration agree.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique un chemin d'accès s'ajoutant au lien de connexion à votre ordinateur."), _
     DefaultValue("/tsweb"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Opened3UrlAddDir() As String
        Get
            Return _Opened3UrlAddDir
        End Get
        Set(ByVal Value As String)
            _Opened3UrlAddDir = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Marked required by its description, yet the setter accepts an empty string like all the
    ''' others.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Requis : indique le texte informant que la connexion n'est pas disponible."), _
     DefaultValue("Connexion fermée pour le moment"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property ClosedText() As String
        Get
            Return _ClosedText
        End Get
        Set(ByVal Value As String)
            _ClosedText = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The visible text of the first free link. It is paired with Link1Url only by the order the
    ''' grid shows them in.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique une ligne de texte libre. Par exemple, 'Obtenir un mot de passe'"), _
     DefaultValue("Obtenir un mot de passe"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Link1Text() As String
        Get
            Return _Link1Text
        End Get
        Set(ByVal Value As String)
            _Link1Text = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Any URL form is accepted, including the mailto: form the default uses, because the value is
    ''' stored as plain text.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique l'URL pour le texte libre. Par exemple, 'mailto:moi@monhebergeur.com'"), _
     DefaultValue("mailto:moi@monhebergeur.com"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Link1Url() As String
        Get
            Return _Link1Url
        End Get
        Set(ByVal Value As String)
            _Link1Url = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The visible text of the second free link.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique une ligne de texte libre. Par exemple, 'Retour à l'accueil'"), _
     DefaultValue("Retour à l'accueil"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Link2Text() As String
        Get
            Return _Link2Text
        End Get
        Set(ByVal Value As String)
            _Link2Text = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The attributes are listed in a different order from the other properties, which has no
    ''' effect on how the grid reads them.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique l'URL pour le texte libre. Par exemple, 'http://www.monhebergeur.com/moi'"), _
     DefaultValue("http://www.monhebergeur.com/moi"), _
     Browsable(True), _
     Bindable(False), _
     [ReadOnly](False), _
     DesignOnly(False)> _
    Public Property Link2Url() As String
        Get
            Return _Link2Url
        End Get
        Set(ByVal Value As String)
            _Link2Url = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Color is a structure, so the getter hands out a copy. Changing a component of the returned
    ''' value never changes the stored color.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique la couleur de fond de la page."), _
     DefaultValue("")> _
    Public Property BgColor() As Drawing.Color
        Get
            Return _BGColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _BGColor = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The whole Font object, including its size and style, stays in memory for the session. Only
    ''' its name reaches the file, so the next load rebuilds the font from that name alone.
    ''' </summary>
    <Category("1 - Personnalisation de la page"), _
     Description("Facultatif : indique la police de caractère de la page. Seul le nom est pris en compte, pas la taille ni le style."), _
     DefaultValue("")> _
    Public Property FontName() As Drawing.Font
        Get
            Return _FontName
        End Get
        Set(ByVal Value As Drawing.Font)
            _FontName = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 2 - Site cible "

    ''' <summary>
    ''' The file name of the generated page. Its attribute default and its CreateNew value are both
    ''' "ipotofix.htm".
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Requis : indique le nom de la page Web générée. Par défaut : ipotofix.htm"), _
     DefaultValue("ipotofix.htm"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
        Public Property WebPageName() As String
        Get
            Return _WebPageName
        End Get
        Set(ByVal Value As String)
            _WebPageName = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from WebPageName. Keeping the two consistent is up to the user, as the
    ''' description's example shows.
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Requis : indique l'URL de la page générée pour la commande 'Vérifier'." & vbNewLine & _
                 "Par exemple : http://www.monhebergeur.com/moi/ipotofix.htm si WebPageName = 'ipotofix.htm'"), _
     DefaultValue("http://www.monhebergeur.com/moi/ipotofix.htm"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property WebPageUrl() As String
        Get
            Return _WebPageUrl
        End Get
        Set(ByVal Value As String)
            _WebPageUrl = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The empty DefaultValue and the CreateNew value agree, so a fresh configuration has no server
    ''' set.
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Requis : indique l'adresse ftp de votre hébergeur (Hostname). Par exemple : ftpperso.monhebergeur.com"), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPServer() As String
        Get
            Return _FTPServer
        End Get
        Set(ByVal Value As String)
            _FTPServer = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Any text is accepted; the setter checks nothing.
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Requis : indique un identifiant"), _
     DefaultValue("login"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPLogin() As String
        Get
            Return _FTPLogin
        End Get
        Set(ByVal Value As String)
            _FTPLogin = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Any text is accepted; the setter checks nothing.
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Requis : indique un mot de passe"), _
     DefaultValue("password"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPPassword() As String
        Get
            Return _FTPPassword
        End Get
        Set(ByVal Value As String)
            _FTPPassword = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' A missing key on load falls back to "/", so every file load yields at least the root.
    ''' </summary>
    <Category("2 - Site cible"), _
     Description("Facultatif : indique le dossier de destination sur le serveur. Par défaut : la racine '/'." & vbNewLine & _
                 "Doit généralement être la racine '/', mais certain serveur impose un dossier de départ tel que '/public_html'."), _
     DefaultValue("/"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPDir() As String
        Get
            Return _FTPDir
        End Get
        Set(ByVal Value As String)
            _FTPDir = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 3 - Site cible de secours "

    ''' <summary>
    ''' The backup counterpart of WebPageUrl, shown in its own grid category.
    ''' </summary>
    <Category("3 - Site cible de secours"), _
     Description("Requis si FTPServer2 est renseigné : indique l'URL de la page générée pour la commande 'Vérifier'." & vbNewLine & _
                 "Par exemple : http://www.monhebergeur.com/moi/ipotofix.htm si WebPageName = 'ipotofix.htm'"), _
     DefaultValue("http://www.monhebergeur.com/moi/ipotofix.htm"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property WebPageUrl2() As String
        Get
            Return _WebPageUrl2
        End Get
        Set(ByVal Value As String)
            _WebPageUrl2 = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' An empty value is the state in which the other backup fields are not required, according to
    ''' their descriptions.
    ''' </summary>
    <Category("3 - Site cible de secours"), _
     Description("Facultatif : indique l'adresse ftp de votre 2eme hébergeur (Hostname). Par exemple : ftpperso.monhebergeur.com"), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPServer2() As String
        Get
            Return _FTPServer2
        End Get
        Set(ByVal Value As String)
            _FTPServer2 = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Mirrors FTPLogin for the backup server.
    ''' </summary>
    <Category("3 - Site cible de secours"), _
     Description("Requis si FTPServer2 est renseigné : indique un identifiant"), _
     DefaultValue("login"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPLogin2() As String
        Get
            Return _FTPLogin2
        End Get
        Set(ByVal Value As String)
            _FTPLogin2 = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Mirrors FTPPassword for the backup server.
    ''' </summary>
    <Category("3 - Site cible de secours"), _
     Description("Requis si FTPServer2 est renseigné  : indique un mot de passe"), _
     DefaultValue("password"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPPassword2() As String
        Get
            Return _FTPPassword2
        End Get
        Set(ByVal Value As String)
            _FTPPassword2 = Value
            _IsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Mirrors FTPDir, including the "/" fallback on load.
    ''' </summary>
    <Category("3 - Site cible de secours"), _
     Description("Facultatif : indique le dossier de destination sur le serveur. Par défaut : la racine '/'." & vbNewLine & _
                 "Doit généralement être la racine '/', mais certain serveur impose un dossier de départ tel que '/public_html'."), _
     DefaultValue("/"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property FTPDir2() As String
        Get
            Return _FTPDir2
        End Get
        Set(ByVal Value As String)
            _FTPDir2 = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 4 - Détection de connexion et d'IP "

    ''' <summary>
    ''' Kept as text and read in seconds. The default "1000" is 16 minutes 40 seconds between tests.
    ''' </summary>
    <Category("4 - Détection de connexion et d'IP"), _
     Description("Requis : indique le delai en seconde entre chaque test de l'état de la connexion. Valeur comprise entre 5 et 3600. Par défaut : 1000 (soit environ 1 quart d'heure)"), _
     DefaultValue("1000"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property TestFrq() As String
        Get
            ' Returns the stored text, so callers must convert it to a number themselves.
            Return _TestFrq
        End Get
        Set(ByVal Value As String)
            ' Val reads the leading number of the text and gives 0 for non-numeric text. So "abc"
            ' and "2" are both below 5 and become "1000", while "12abc" reads as 12 and is kept as
            ' written. The range is 5 to 3600 inclusive. A value out of range shows a message box
            ' and is replaced instead of raising an error.
            If Val(Value) < 5 Then
                ' The message box blocks until it is dismissed. Because the replacement "1000"
                ' lies within range, the second check below cannot fire as well: for "3", Val
                ' gives 3, the text is replaced, and the second test sees 1000 > 3600 as False.
                MsgBox("La valeur doit être inclue entre 5 et 3600.")
                Value = "1000"
            End If
            ' For example, "5000" gives 5000 > 3600 and is replaced. "3600.5" is also replaced
            ' because Val keeps the fraction, while "3600" itself passes.
            If Val(Value) > 3600 Then
                MsgBox("La valeur doit être inclue entre 5 et 3600.")
                Value = "1000"
            End If
            ' The value is stored before PropTestChange is raised, so handlers read the new
            ' interval. The dirty flag is set after the event.
            _TestFrq = Value
            RaiseEvent PropTestChange()
            _IsDirty = True
        End Set
    End Property

    <Category("4 - Détection de connexion et d'IP"), _
     Description("Requis : indique le site sur lequel un test de connexion est effectué. Choisissez un site rarement en panne tel que : www.yahoo.com, www.ibm.com ou www.microsoft.com"), _
     DefaultValue("www.yahoo.com"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property TestUrl() As String
        Get
            ' Returns the site text exactly as last stored by the setter, IOFile or CreateNew.
            Return _TestUrl
        End Get
        Set(ByVal Value As String)
            ' Changing the test site raises PropTestChange before the dirty flag is set, like
            ' TestFrq.
            _TestUrl = Value
            RaiseEvent PropTestChange()
            _IsDirty = True
        End Set
    End Property

    <Category("4 - Détection de connexion et d'IP"), _
     Description("Facultatif : (par défaut False=NON) Indique s'il faut activer la recherche d'IP en interrogant un serveur. Cas des routeurs."), _
     DefaultValue(False), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property CheckIPOnLine() As Boolean
        Get
            ' False unless set. CreateNew sets False, and a missing key on load gives "0", which
            ' converts to False.
            Return _CheckIPOnLine
        End Get
        Set(ByVal Value As Boolean)
            _CheckIPOnLine = Value
            _IsDirty = True
        End Set
    End Property

    <Category("4 - Détection de connexion et d'IP"), _
     Description("Requis si CheckIPOnLine=True : Indique l'URL qui affiche l'adresse IP de cet ordinateur, telle une vue de l'extérieur. (Par défaut http://checkip.dyndns.org)"), _
     DefaultValue("http://checkip.dyndns.org"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property CheckIPServeur() As String
        Get
            ' A missing key on load gives the same URL CreateNew assigns, so older files keep
            ' working.
            Return _CheckIPServeur
        End Get
        Set(ByVal Value As String)
            _CheckIPServeur = Value
            _IsDirty = True
        End Set
    End Property

    <Category("4 - Détection de connexion et d'IP"), _
     Description("Requis si CheckIPOnLine=True : Indique le texte html qui se situe AVANT l'adresse IP. (Par défaut 'Address: ' pour http://checkip.dyndns.org)"), _
     DefaultValue("Address: "), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property CheckIPHtmlBefore() As String
        Get
            ' Used as the start marker in the fetched page. A missing key on load gives "Address:
            ' ", trailing space included.
            Return _CheckIPHtmlBefore
        End Get
        Set(ByVal Value As String)
            _CheckIPHtmlBefore = Value
            _IsDirty = True
        End Set
    End Property

    <Category("4 - Détection de connexion et d'IP"), _
     Description("Requis si CheckIPOnLine=True : Indique le texte html qui se situe APRES l'adresse IP. (Par défaut '</body>' pour http://checkip.dyndns.org)"), _
     DefaultValue("</body>"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property CheckIPHtmlAfter() As String
        Get
            ' The end marker that follows the IP in the fetched page. A missing key on load gives
            ' "</body>".
            Return _CheckIPHtmlAfter
        End Get
        Set(ByVal Value As String)
            _CheckIPHtmlAfter = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 5 - Notification par email "

    <Category("5 - Notification par email"), _
     Description("Facultatif : indique une adresse email pour l'envoi d'une notification à chaque changement d'IP."), _
     DefaultValue("moi@monhebergeur.com"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Email() As String
        Get
            ' The address notified on an IP change, according to the description. CreateNew clears
            ' it, although the attribute gives a sample address.
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
            _IsDirty = True
        End Set
    End Property

    <Category("5 - Notification par email"), _
     Description("Facultatif : indique un server Smtp. Par défaut : aucun (le Smtp par défaut est utilisé)."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Smtp() As String
        Get
            ' Empty in both the attribute and CreateNew.
            Return _Smtp
        End Get
        Set(ByVal Value As String)
            _Smtp = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 6 - Auto connexion "

    <Category("6 - Auto connexion"), _
     Description("Facultatif : indique l'identifiant de connexion à l'Internet."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property RASLogin() As String
        Get
            ' Loaded with an empty fallback, like the other connection fields.
            Return _RASLogin
        End Get
        Set(ByVal Value As String)
            _RASLogin = Value
            _IsDirty = True
        End Set
    End Property

    <Category("6 - Auto connexion"), _
     Description("Facultatif (requis pour activer l'autoconnexion) : indique le nom de la connexion à utiliser identifiable sur : Panneaux de configuration>Connexions réseau ." & vbNewLine & _
                 "Important : le nom ne doit pas comporter de caractères 'espace'. Renommez-la si nécessaire sur le 'Panneaux de configuration>Connexions réseau'"), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
        Public Property RASName() As String
        Get
            ' The grid description asks for a name without spaces, but the setter stores it
            ' without checking.
            Return _RASName
        End Get
        Set(ByVal Value As String)
            _RASName = Value
            _IsDirty = True
        End Set
    End Property

    <Category("6 - Auto connexion"), _
     Description("Facultatif : indique le mot de passe de connexion à l'Internet."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property RASPassword() As String
        Get
            ' Stored and saved like any other string field.
            Return _RASPassword
        End Get
        Set(ByVal Value As String)
            _RASPassword = Value
            _IsDirty = True
        End Set
    End Property

    <Category("6 - Auto connexion"), _
     Description("Facultatif : indique le numéro de téléphone. Requis si 'RASLogin' et 'RASPassword' sont spécifiés."), _
     DefaultValue(""), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property RASPhone() As String
        Get
            ' Loaded with an empty fallback, like the other connection fields.
            Return _RASPhone
        End Get
        Set(ByVal Value As String)
            _RASPhone = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#Region " 7 - Actions personnalisées & divers "

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : indique un nom de d'action personnalisée visible dans les menus. Ceci sert par exemple à accéder rapidement, depuis l'icône système, à un programme de serveur FTP."), _
     DefaultValue("Action personnalisée 1"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App1Name() As String
        Get
            ' Returns the menu name. After a load it may be empty, because its fallback there is
            ' "" and not the CreateNew text.
            Return _App1Name
        End Get
        Set(ByVal Value As String)
            ' Only the name setters raise PropAppNameChange, after the dirty flag is set.
            _App1Name = Value
            _IsDirty = True
            ' PropAppNameChange fires after the dirty flag is set, so PropsDirty handlers run
            ' before the name-change handlers.
            RaiseEvent PropAppNameChange()
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : indique le chemin d'accès à l'application de l'action personnalisée ci-dessus."), _
     DefaultValue("App1Path"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App1Path() As String
        Get
            ' Returns the application path exactly as stored.
            Return _App1Path
        End Get
        Set(ByVal Value As String)
            ' Path changes raise no name event, so handlers of PropAppNameChange are not told when
            ' only a path changes.
            _App1Path = Value
            _IsDirty = True
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : idem que 'App1Name'"), _
     DefaultValue("Action personnalisée 2"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App2Name() As String
        Get
            Return _App2Name
        End Get
        Set(ByVal Value As String)
            ' The same pattern as App1Name: store, mark dirty, then raise PropAppNameChange.
            _App2Name = Value
            _IsDirty = True
            RaiseEvent PropAppNameChange()
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : indique le chemin d'accès à l'application de l'action personnalisée ci-dessus."), _
     DefaultValue("App2Path"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App2Path() As String
        Get
            Return _App2Path
        End Get
        Set(ByVal Value As String)
            ' The same pattern as App1Path: no event beyond PropsDirty.
            _App2Path = Value
            _IsDirty = True
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : idem que 'App1Name'"), _
     DefaultValue("Action personnalisée 3"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App3Name() As String
        Get
            Return _App3Name
        End Get
        Set(ByVal Value As String)
            ' The same pattern as App1Name: store, mark dirty, then raise PropAppNameChange.
            _App3Name = Value
            _IsDirty = True
            RaiseEvent PropAppNameChange()
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : indique le chemin d'accès à l'application de l'action personnalisée ci-dessus."), _
     DefaultValue("App3Path"), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property App3Path() As String
        Get
            Return _App3Path
        End Get
        Set(ByVal Value As String)
            ' The same pattern as App1Path: no event beyond PropsDirty.
            _App3Path = Value
            _IsDirty = True
        End Set
    End Property

    <Category("7 - Actions personnalisées & divers"), _
     Description("Facultatif : au démarrage, indique s'il faut réduire IPotoFix en icône système. (par défaut False=NON)"), _
     DefaultValue(False), _
     Browsable(True), [ReadOnly](False), _
     Bindable(False), _
     DesignOnly(False)> _
    Public Property Minimize() As Boolean
        Get
            ' Read at startup according to its description. CreateNew and a missing key on load
            ' both give False.
            Return _Minimize
        End Get
        Set(ByVal Value As Boolean)
            _Minimize = Value
            _IsDirty = True
        End Set
    End Property

#End Region

#End Region

#Region " Public Library "

    ''' <summary>
    ''' Setting True raises PropsDirty on every call, even when the flag was already True. Setting
    ''' False raises nothing, so clearing the flag after a load, save or CreateNew sends no
    ''' notification.
    ''' </summary>
    Friend Property _IsDirty() As Boolean
        Get
            ' Friend, so only code in this assembly can read or clear the flag. Setters, IOFile
            ' and CreateNew all go through it.
            Return bIsDirty
        End Get
        Set(ByVal Value As Boolean)
            ' The backing field is written before the event, so a PropsDirty handler that reads
            ' _IsDirty sees True.
            bIsDirty = Value
            If bIsDirty = True Then
                RaiseEvent PropsDirty()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads the settings when bOpenFalseSaveTrue is False and saves them when it is True. Returns
    ''' True after either one. An empty sFile does nothing and returns False, the function's default
    ''' value, so the current file name and the dirty flag stay as they were. The key strings such
    ''' as "_Opened1Text" are the names stored in the file, so changing one makes values saved under
    ''' the old key unreadable.
    ''' </summary>
    Friend Function IOFile(ByVal sFile As String, _
                           ByVal bOpenFalseSaveTrue As Boolean) As Boolean
        ' A new Cfg is made on each call. Write takes a key, a value and the file; Read takes a
        ' key, a default and the file.
        Dim C As New Cfg
        ' In Visual Basic, a Nothing string compares equal to "", so a Nothing file name is also
        ' skipped and the function returns False.
        If sFile <> "" Then
            With C
                ' True selects saving and False selects loading. Both branches then share the
                ' bookkeeping at the end of the block.
                If bOpenFalseSaveTrue = True Then
                    ' Each value goes under its own key and is read back by that same key, so the
                    ' order of these writes is not tied to the order of the reads.
                    .Write("_Opened1Text", _Opened1Text, sFile)
                    .Write("_Opened1UrlType", _Opened1UrlType, sFile)
                    .Write("_Opened1UrlAddDir", _Opened1UrlAddDir, sFile)
                    .Write("_Opened2Text", _Opened2Text, sFile)
                    .Write("_Opened2UrlType", _Opened2UrlType, sFile)
                    .Write("_Opened2UrlAddDir", _Opened2UrlAddDir, sFile)
                    .Write("_Opened3Text", _Opened3Text, sFile)
                    .Write("_Opened3UrlType", _Opened3UrlType, sFile)
                    .Write("_Opened3UrlAddDir", _Opened3UrlAddDir, sFile)
                    .Write("_ClosedText", _ClosedText, sFile)
                    .Write("_Link1Text", _Link1Text, sFile)
                    .Write("_Link1Url", _Link1Url, sFile)
                    .Write("_Link2Text", _Link2Text, sFile)
                    .Write("_Link2Url", _Link2Url, sFile)
                    ' ToHtml writes an empty Color as an empty string, a known color by its name,
                    ' and any other color as "#RRGGBB". For example, an ARGB value of
                    ' 255,255,0,128 becomes "#FF0080". Alpha is not kept.
                    .Write("_BGColor", Drawing.ColorTranslator.ToHtml(_BGColor), sFile)
                    ' Only the font name is stored; size and style are dropped. Nothing is written
                    ' as an empty string so that loading can turn it back into Nothing.
                    If IsNothing(_FontName) Then
                        ' An empty string here is the only marker for "no font". The load path
                        ' turns it back into Nothing.
                        .Write("_FontName", "", sFile)
                    Else
                        ' Only Font.Name is written. For example, a 12-point bold font is saved by
                        ' its name alone.
                        .Write("_FontName", _FontName.Name, sFile)
                    End If

                    ' The target-site fields follow, each written under a key equal to its field
                    ' name.
                    .Write("_WebPageName", _WebPageName, sFile)
                    .Write("_WebPageUrl", _WebPageUrl, sFile)
                    .Write("_FTPServer", _FTPServer, sFile)
                    .Write("_FTPLogin", _FTPLogin, sFile)
                    ' Written under its own key like every other string field.
                    .Write("_FTPPassword", _FTPPassword, sFile)
                    .Write("_FTPDir", _FTPDir, sFile)
                    .Write("_WebPageUrl2", _WebPageUrl2, sFile)
                    .Write("_FTPServer2", _FTPServer2, sFile)
                    .Write("_FTPLogin2", _FTPLogin2, sFile)
                    .Write("_FTPPassword2", _FTPPassword2, sFile)
                    .Write("_FTPDir2", _FTPDir2, sFile)
                    .Write("_TestUrl", _TestUrl, sFile)
                    ' Written as the text currently held, which the setter kept between 5 and 3600
                    ' but a direct load may not have.
                    .Write("_TestFrq", _TestFrq, sFile)
                    .Write("_RASName", _RASName, sFile)
                    .Write("_RASLogin", _RASLogin, sFile)
                    .Write("_RASPassword", _RASPassword, sFile)
                    .Write("_RASPhone", _RASPhone, sFile)
                    .Write("_App1Name", _App1Name, sFile)
                    .Write("_App1Path", _App1Path, sFile)
                    .Write("_App2Name", _App2Name, sFile)
                    .Write("_App2Path", _App2Path, sFile)
                    .Write("_App3Name", _App3Name, sFile)
                    .Write("_App3Path", _App3Path, sFile)
                    ' Booleans are stored as "1" or "0" text, the same form the load path passes
                    ' as its default.
                    .Write("_Minimize", IIf(_Minimize = True, "1", "0"), sFile)
                    ' The notification settings, then the IP-check fields further down.
                    .Write("_Email", _Email, sFile)
                    .Write("_Smtp", _Smtp, sFile)
                    ' Written as "1" or "0" like _Minimize, so load converts it the same way.
                    .Write("_CheckIPOnLine", IIf(_CheckIPOnLine, "1", "0"), sFile)
                    .Write("_CheckIPServeur", _CheckIPServeur, sFile)
                    .Write("_CheckIPHtmlAfter", _CheckIPHtmlAfter, sFile)
                    .Write("_CheckIPHtmlBefore", _CheckIPHtmlBefore, sFile)

                Else
                    ' Loading assigns the fields directly and skips the setters. No PropsDirty
                    ' fires per value, and the 5 to 3600 check in TestFrq is not applied, so a
                    ' stored "10000" is kept as it is. The events are raised once, after every
                    ' field is filled.
                    _Opened1Text = .Read("_Opened1Text", "", sFile)
                    ' Each Read here passes "" as its default, unlike the few fields below that
                    ' pass CreateNew values.
                    _Opened1UrlType = .Read("_Opened1UrlType", "", sFile)
                    _Opened1UrlAddDir = .Read("_Opened1UrlAddDir", "", sFile)
                    _Opened2Text = .Read("_Opened2Text", "", sFile)
                    _Opened2UrlType = .Read("_Opened2UrlType", "", sFile)
                    _Opened2UrlAddDir = .Read("_Opened2UrlAddDir", "", sFile)
                    _Opened3Text = .Read("_Opened3Text", "", sFile)
                    _Opened3UrlType = .Read("_Opened3UrlType", "", sFile)
                    _Opened3UrlAddDir = .Read("_Opened3UrlAddDir", "", sFile)
                    _ClosedText = .Read("_ClosedText", "", sFile)
                    _Link1Text = .Read("_Link1Text", "", sFile)
                    _Link1Url = .Read("_Link1Url", "", sFile)
                    _Link2Text = .Read("_Link2Text", "", sFile)
                    _Link2Url = .Read("_Link2Url", "", sFile)
                    ' FromHtml turns an empty string back into an empty Color, so the "no color"
                    ' state survives a save and load.
                    _BGColor = Drawing.ColorTranslator.FromHtml(.Read("_BGColor", "", sFile))
                    ' The Font converter returns Nothing for an empty string, matching the save
                    ' path. A bare name gives a font with the converter's default size and style.
                    _FontName = System.ComponentModel.TypeDescriptor.GetConverter _
                                        (GetType(Drawing.Font)). _
                                        ConvertFromString(.Read("_FontName", "", sFile))

                    ' Loaded with an empty fallback, while CreateNew gives "ipotofix.htm", so a
                    ' file without this key loads an empty page name.
                    _WebPageName = .Read("_WebPageName", "", sFile)
                    _WebPageUrl = .Read("_WebPageUrl", "", sFile)
                    _FTPServer = .Read("_FTPServer", "", sFile)
                    _FTPLogin = .Read("_FTPLogin", "", sFile)
                    ' Loaded with an empty fallback, like the login.
                    _FTPPassword = .Read("_FTPPassword", "", sFile)
                    ' A missing directory key gives the root "/", the same value CreateNew uses.
                    _FTPDir = .Read("_FTPDir", "/", sFile)
                    _WebPageUrl2 = .Read("_WebPageUrl2", "", sFile)
                    _FTPServer2 = .Read("_FTPServer2", "", sFile)
                    _FTPLogin2 = .Read("_FTPLogin2", "", sFile)
                    _FTPPassword2 = .Read("_FTPPassword2", "", sFile)
                    ' The backup directory falls back to "/" as well, matching FTPDir.
                    _FTPDir2 = .Read("_FTPDir2", "/", sFile)
                    _TestUrl = .Read("_TestUrl", "", sFile)
                    ' This covers both a missing key, which reads as "", and a key stored empty:
                    ' either way the field ends up with the CreateNew site.
                    If _TestUrl = "" Then _TestUrl = "www.yahoo.com"
                    ' No range check follows, unlike the empty check on _TestUrl above.
                    _TestFrq = .Read("_TestFrq", "1000", sFile)
                    _RASName = .Read("_RASName", "", sFile)
                    _RASLogin = .Read("_RASLogin", "", sFile)
                    _RASPassword = .Read("_RASPassword", "", sFile)
                    _RASPhone = .Read("_RASPhone", "", sFile)
                    ' The names fall back to "", whereas CreateNew gives "Action personnalisée 1"
                    ' to 3, so a file lacking these keys loads blank menu names.
                    _App1Name = .Read("_App1Name", "", sFile)
                    _App1Path = .Read("_App1Path", "", sFile)
                    _App2Name = .Read("_App2Name", "", sFile)
                    _App2Path = .Read("_App2Path", "", sFile)
                    _App3Name = .Read("_App3Name", "", sFile)
                    _App3Path = .Read("_App3Path", "", sFile)
                    ' The stored "1" or "0" text is turned into a Boolean by Visual Basic's
                    ' implicit conversion. It depends on the file holding a number or True/False.
                    _Minimize = .Read("_Minimize", "0", sFile)
                    _Email = .Read("_Email", "", sFile)
                    _Smtp = .Read("_Smtp", "", sFile)
                    ' Converted from "1" or "0" text in the same way as _Minimize.
                    _CheckIPOnLine = .Read("_CheckIPOnLine", "0", sFile)
                    ' These defaults match CreateNew, so a file saved without these keys loads the
                    ' same values a new configuration would have.
                    _CheckIPServeur = .Read("_CheckIPServeur", "http://checkip.dyndns.org", sFile)
                    _CheckIPHtmlAfter = .Read("_CheckIPHtmlAfter", "</body>", sFile)
                    _CheckIPHtmlBefore = .Read("_CheckIPHtmlBefore", "Address: ", sFile)


                    'Raise these events
                    RaiseEvent PropTestChange()
                    ' Both events fire after every field is filled but before sCurrentFileName
                    ' changes, so these handlers still see the previous file name.
                    RaiseEvent PropAppNameChange()
                End If
                ' The file name is set before IOFileNameChange so handlers read the new name. The
                ' dirty flag is cleared last, after both load and save, because the object now
                ' matches the file.
                sCurrentFileName = sFile
                ' Raised once per successful call, whether it loaded or saved.
                RaiseEvent IOFileNameChange()
                ' Setting False raises no PropsDirty, so listeners learn that the object is clean
                ' only through IOFileNameChange.
                _IsDirty = False
                ' Assigning to the function name sets the return value. Only the non-empty branch
                ' reaches this line.
                IOFile = True
            End With
        End If
    End Function

    ''' <summary>
    ''' Resets every field to its starting value and clears the file name. Always returns True.
    ''' Fields are assigned directly, so PropsDirty does not fire; IOFileNameChange, PropTestChange
    ''' and PropAppNameChange are raised once at the end.
    ''' </summary>
    Friend Function CreateNew() As Boolean
        ' These are plain field assignments, so their order has no effect: no setter, range check
        ' or per-field event runs.
        _Opened1Text = "ENTREZ"
        _Opened1UrlType = "ftp://"
        _Opened1UrlAddDir = ""
        _Opened2Text = "ENTREZ 2"
        _Opened2UrlType = "http://"
        _Opened2UrlAddDir = ""
        _Opened3Text = "ENTREZ 3"
        _Opened3UrlType = "http://"
        _Opened3UrlAddDir = "/tsweb"
        _ClosedText = "Connexion fermée pour le moment"
        _WebPageName = "ipotofix.htm"
        ' The same site IOFile substitutes for an empty value on load.
        _TestUrl = "www.yahoo.com"
        ' A value inside the setter's 5 to 3600 range.
        _TestFrq = "1000"
        _Link1Text = "Obtenir un mot de passe"
        _Link1Url = "mailto:moi@monhebergeur.com"
        _Link2Text = "Retour à l'accueil"
        ' Several values here differ from the DefaultValue attributes: Link2Url, WebPageUrl2,
        ' FTPLogin, FTPPassword and App1Path to App3Path. A property grid shows these as changed
        ' values, and its Reset command restores the attribute value rather than this one.
        _Link2Url = "index.htm"
        ' A new Color is Color.Empty, the "no color" state that the save path writes as an empty
        ' string.
        _BGColor = New Drawing.Color
        ' Nothing is the "no font" state that the save path writes as an empty name.
        _FontName = Nothing
        _WebPageName = "ipotofix.htm"
        _WebPageUrl = "http://www.monhebergeur.com/moi/ipotofix.htm"
        _FTPDir = "/"
        _FTPLogin = ""
        _FTPPassword = ""
        _FTPServer = ""
        ' The backup page URL starts with a sample address of its own, unlike the attribute
        ' default.
        _WebPageUrl2 = "http://www.monhebergeurdesecours.com/moi/ipotofix.htm"
        _FTPDir2 = "/"
        _FTPLogin2 = ""
        _FTPPassword2 = ""
        _FTPServer2 = ""
        _RASName = ""
        _RASLogin = ""
        _RASPassword = ""
        _RASPhone = ""
        _App1Name = "Action personnalisée 1"
        ' The paths start empty, so the custom actions have no target until the user sets one.
        _App1Path = ""
        _App2Name = "Action personnalisée 2"
        _App2Path = ""
        _App3Name = "Action personnalisée 3"
        _App3Path = ""
        ' Both Boolean switches start False, matching their DefaultValue attributes.
        _Minimize = False
        _Email = ""
        _Smtp = ""
        _CheckIPOnLine = False
        ' The three IP-check fields take the same values as the load fallbacks.
        _CheckIPServeur = "http://checkip.dyndns.org"
        _CheckIPHtmlBefore = "Address: "
        _CheckIPHtmlAfter = "</body>"
        ' Cleared after all assignments so a new configuration starts unmodified. Setting False
        ' raises no event.
        _IsDirty = False
        ' An empty name marks a configuration not yet tied to a file. IOFile refuses an empty
        ' name, so it cannot save to it.
        sCurrentFileName = ""
        ' Raised after the name is cleared so handlers read the empty name.
        RaiseEvent IOFileNameChange()
        ' Here IOFileNameChange fires before the test and app-name events, the reverse of IOFile,
        ' so any handler that depends on that order sees it differ between a load and CreateNew.
        RaiseEvent PropTestChange()
        RaiseEvent PropAppNameChange()
        ' No branch in this function returns False.
        Return True
    End Function
#End Region


End Class
