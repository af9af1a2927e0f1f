Imports CalreVo.Kernel

''' <summary>
''' Holds the objects the whole program shares: the language and texts, the settings, the version
''' information, the user's profile, the journal and the Artios environments. frmMain creates one at
''' start and hands it to every class and form.
''' </summary>
Public Class claBag

#Region "Membres privés"

    Private _oLocal As ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings
    Private _oUserGlobalSettings As claUserGlobalSettings
    Private _oGlobalInfo As claGlobalInfo
    Private _oUserProfile As claUserProfile
    Private _oJournal As ClaJournal
    Private _dsConfigArtios As Volume_Artios_Server.dsConfigArtios0

#End Region

#Region "Constructeur"

    ''' <summary>
    ''' Local comes first: the user settings are built with it.
    ''' </summary>
    Public Sub New()
        _oLocal = New ClaLocalisation
        _oGlobalSettings = New claGlobalSettings
        _oUserGlobalSettings = New claUserGlobalSettings(_oLocal)
        _oGlobalInfo = New claGlobalInfo
        _oUserProfile = New claUserProfile
        _oJournal = New ClaJournal(claGlobalInfo.NOM_PRODUIT_ETENDU)
        _dsConfigArtios = New Volume_Artios_Server.dsConfigArtios0
    End Sub

#End Region

#Region "Propriétés"

    Public ReadOnly Property Local() As ClaLocalisation
        Get
            Return _oLocal
        End Get
    End Property

    Public ReadOnly Property GlobalSettings() As claGlobalSettings
        Get
            Return _oGlobalSettings
        End Get
    End Property

    Public ReadOnly Property UserGlobalSettings() As claUserGlobalSettings
        Get
            Return _oUserGlobalSettings
        End Get
    End Property

    Public ReadOnly Property GlobalInfo() As claGlobalInfo
        Get
            Return _oGlobalInfo
        End Get
    End Property

    Public ReadOnly Property UserProfile() As claUserProfile
        Get
            Return _oUserProfile
        End Get
    End Property

    Public ReadOnly Property Journal() As ClaJournal
        Get
            Return _oJournal
        End Get
    End Property

    ''' <summary>
    ''' Artios environments, filled at start by frmMain when Artios is enabled.
    ''' </summary>
    Public ReadOnly Property dsConfigArtios() As Volume_Artios_Server.dsConfigArtios0
        Get
            Return _dsConfigArtios
        End Get
    End Property

    ''' <summary>
    ''' Set when an Artios environment has been saved, cleared once the Artios client has reloaded
    ''' them.
    ''' </summary>
    Public Property Flag_dsConfigArtios_Modifie() As Boolean

    Public Property frmMain() As frmMain

    ''' <summary>
    ''' Spreadsheet being built through the protocol (request 100 to the deferred export of 101).
    ''' </summary>
    Public Property DocTableur() As claTableurDoc

    ''' <summary>
    ''' Relay client of the spreadsheet requests (Tableur_Relais), from request 100 to 101.
    ''' </summary>
    Public Property Relais() As claClientRelais

    ''' <summary>
    ''' The Artios study file last loaded.
    ''' </summary>
    Public Property XmlEtudeArtios() As claXmlIniManager

#End Region

End Class
