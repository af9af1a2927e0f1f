''' <summary>
''' Holds product-wide constants and this instance's version numbers and GUID. The constants cover
''' the product name, default ports (kept as strings), connection and read/write retry counts,
''' pauses and timeouts for the VAS and relay links, a default SMTP host, a message cap, error and
''' warning prefixes, and documentation name prefixes. The version parts are captured once per
''' instance from the assembly's major and minor numbers and a project resource, then exposed
''' read-only. The GUID starts empty and changes only through its setter.
''' </summary>
Public Class claGlobalInfo

    Public Const NOM_PRODUIT_ETENDU As String = "DranoNex"
    Public Const LICENCE_COPYRIGHT As String = "2007-2016"
    ''' <summary>
    ''' Port defaults are strings while the retry and timeout defaults are Integers, so callers
    ''' needing a number must convert the port.
    ''' </summary>
    Public Const LISTENING_PORT_VMC_DEFAUT As String = "15000"
    Public Const LISTENING_PORT_ARTIOS_SERVER_DEFAUT As String = "16000"
    Public Const VAS_NB_ESSAIS_CONNEXION_DEFAUT As Integer = 1
    Public Const VAS_PAUSE_CONNEXION_DEFAUT As Integer = 1
    Public Const VAS_DUREE_TIMER_CONNEXION_DEFAUT As Integer = 1
    Public Const VAS_TIMEOUT_RECEPTION_DEFAUT As Integer = 30
    Public Const VAS_NB_ESSAIS_LECTURE_ECRITURE_DEFAUT As Integer = 30
    Public Const VAS_PAUSE_LECTURE_ECRITURE_DEFAUT As Integer = 1
    Public Const RELAIS_NB_ESSAIS_CONNEXION_DEFAUT As Integer = 1
    Public Const RELAIS_PAUSE_CONNEXION_DEFAUT As Integer = 1
    Public Const RELAIS_DUREE_TIMER_CONNEXION_DEFAUT As Integer = 5
    Public Const RELAIS_NB_ESSAIS_LECTURE_ECRITURE_DEFAUT As Integer = 5
    Public Const RELAIS_PAUSE_LECTURE_ECRITURE_DEFAUT As Integer = 1
    Public Const RELAIS_TIMEOUT_RECEPTION_DEFAUT As Integer = 15
    Public Const LARGEUR_IMAGE_VOLUEDIT_DEFAUT As String = "800"
    Public Const SMTP_SERVER_DEFAUT As String = "smtp.mailrelay.example"
    Public Const MAX_MESSAGES As Integer = 500
    ''' <summary>
    ''' These prefixes end with an underscore so that a code can be appended directly to them.
    ''' </summary>
    Public Const CODE_ERREUR As String = "ERROR_"
    Public Const CODE_WARNING As String = "WARNING_"
    Public Const DOCUMENTATION_VMC_ADMIN As String = "VMC_Admin_"
    Public Const DOCUMENTATION_VMC_USER As String = "VMC_User_"
    Public Const DOCUMENTATION_VAS_ADMIN As String = "VAS_Admin_"
    Public Const DOCUMENTATION_VAS_USER As String = "VAS_User_"

    Private _GUID As String = ""
    ''' <summary>
    ''' Field initialisers run on every New, so each instance reads the version at construction. A
    ''' major or minor number above 32767 would fail to fit the Short field.
    ''' </summary>
    Private _VL1 As Short = My.Application.Info.Version.Major
    Private _VL2 As Short = My.Application.Info.Version.Minor
    ''' <summary>
    ''' The third version part comes from the project resources, not the assembly version, so it can
    ''' differ from the assembly's own revision.
    ''' </summary>
    Private _VL3 As Short = My.Resources.Revision

#Region " Accesseurs "
    Public ReadOnly Property VL1() As Short
        Get
            Return Me._VL1
        End Get
    End Property

    Public ReadOnly Property VL2() As Short
        Get
            Return Me._VL2
        End Get
    End Property

    Public ReadOnly Property VL3() As Short
        Get
            Return Me._VL3
        End Get
    End Property

    Public Property GUID() As String
        Get
            Return Me._GUID
        End Get
        Set(ByVal Value As String)
            Me._GUID = Value
        End Set
    End Property
#End Region
End Class
