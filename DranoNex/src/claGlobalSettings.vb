' Reads and maintains settings kept by an XML ini manager in the common folder. The constructor
' calls Load. Load builds a new manager, caches two values from the "vmc" section, then calls
' Save. Save adds any of the two "vas" read-response keys that are absent, each with an empty
' value, and writes the file only when it added one. As a result, an existing file is written back
' only the first time a key is missing.
Imports CalreVo.Kernel

Public Class claGlobalSettings

    Private Const SECTION_VMC As String = "vmc"
    Private Const SECTION_VAS As String = "vas"
    Private Const KEY_VMC_VERSION_CLIENT_RELAIS As String = "vmc.version_client_relais"
    Private Const KEY_VMC_CALCUL_NUM_PORT_VERSION_1 As String = "vmc.calcul_num_port_version_1"
    Private Const KEY_VAS_NB_ESSAIS_CONNEXION As String = "vas.nb_essais_connexion"
    Private Const KEY_VAS_TEMPS_ATTENTE_CONNEXION As String = "vas.temps_attente_connexion"
    Private Const KEY_VAS_NB_ESSAIS_LECTURE_REPONSE As String = "vas.nb_essais_lecture_reponse"
    Private Const KEY_VAS_TEMPS_ATTENTE_LECTURE_REPONSE As String = "vas.temps_attente_lecture_reponse"

    Private _oXmlManager As claXmlIniManager
    Private _VMC_Version_Client_Relais As String
    Private _VMC_Calcul_Num_Port_Version_1 As Boolean
    Private _VAS_Nb_Essais_Connexion As Integer
    Private _VAS_Temps_Attente_Connexion As Integer
    Private _VAS_Nb_Essais_Lecture_Reponse As Integer
    Private _VAS_Temps_Attente_Lecture_Reponse As Integer

#Region " Propriétés "
    ''' <summary>
    ''' Load creates a fresh manager, so a manager assigned here is replaced the next time Load
    ''' runs.
    ''' </summary>
    Public Property XmlManager() As claXmlIniManager
        Get
            Return _oXmlManager
        End Get
        Set(ByVal value As claXmlIniManager)
            _oXmlManager = value
        End Set
    End Property

    Public ReadOnly Property VMC_Version_Client_Relais() As String
        Get
            Return _VMC_Version_Client_Relais
        End Get
    End Property

    Public ReadOnly Property VMC_Calcul_Num_Port_Version_1() As Boolean
        Get
            Return _VMC_Calcul_Num_Port_Version_1
        End Get
    End Property
#End Region

#Region " Constructeurs "
    Public Sub New()
        Me.Load()
    End Sub
#End Region

#Region " Méthodes "
    Public Sub Load()
        _oXmlManager = New claXmlIniManager
        _oXmlManager.Load_CommonFolder()
        ' VMC
        With _oXmlManager
            ' A missing key yields the empty-string fallback passed as the third argument.
            _VMC_Version_Client_Relais = .GetValue(SECTION_VMC, KEY_VMC_VERSION_CLIENT_RELAIS, "")
            ' CBool parses "True"/"False" or a number, so "1" gives True. Any other text throws
            ' InvalidCastException and stops Load before Save runs.
            _VMC_Calcul_Num_Port_Version_1 = CBool(.GetValue(SECTION_VMC, KEY_VMC_CALCUL_NUM_PORT_VERSION_1, "False"))
        End With
        ' Saving right after loading seeds missing keys into the file on first use.
        Me.Save()
    End Sub

    Public Sub Save()
        ' bSave stays False when both keys already exist, which avoids rewriting an unchanged
        ' file. If one key is absent, it becomes True and one write follows.
        Dim bSave As Boolean = False
        With Me._oXmlManager
            If Not .KeyExists(SECTION_VAS, KEY_VAS_NB_ESSAIS_LECTURE_REPONSE) Then
                .SetValue(SECTION_VAS, KEY_VAS_NB_ESSAIS_LECTURE_REPONSE, "")
                bSave = True
            End If
            If Not .KeyExists(SECTION_VAS, KEY_VAS_TEMPS_ATTENTE_LECTURE_REPONSE) Then
                .SetValue(SECTION_VAS, KEY_VAS_TEMPS_ATTENTE_LECTURE_REPONSE, "")
                bSave = True
            End If
            If bSave Then .Save()
        End With
    End Sub
#End Region

End Class
