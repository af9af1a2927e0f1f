' Holds the program's global settings in memory and moves them between two XML settings files
' through claXmlIniManager: a per-user file and a common file with a fixed name under the common
' application data path. Load reads the user file first for a few per-user keys, including the
' Vmc_User_Settings switch. Depending on that switch, and on whether the common file exists, it
' then reads all remaining settings from either the user file or the common file. Save follows the
' same switch in reverse, and the two manager fields that Load creates are shared by every other
' method.
#Region " Option "

Option Strict On
Option Explicit On
Option Infer On

#End Region

#Region " Imports "

Imports CalreVo.Kernel

Imports System.IO
Imports System.Xml
Imports System.Management

#End Region

''' <summary>
''' Each instance loads itself in its constructor, so a fresh object already reflects the files.
''' Callers then change properties and call Save, or call Load again to reread the files into the
''' fields.
''' </summary>
Public Class claUserGlobalSettings

#Region " Membres "

    ' Gestionnaires des fichiers XML
    Private _oXmlManager_User As claXmlIniManager
    ''' <summary>
    ''' Manager for the common file, alongside _oXmlManager_User for the per-user file. Both are
    ''' replaced with new instances on every Load, and Save, Reset_Excel, Reset_OpenOffice and the
    ''' trace switch all write through these same instances.
    ''' </summary>
    Private _oXmlManager_All As claXmlIniManager

    ''' <summary>
    ''' Set only by Load, from a FileExists check on the common path made before either file is
    ''' loaded. Save does not refresh it, so it keeps the value seen at the last Load even after the
    ''' common file has been written.
    ''' </summary>
    Private _Flag_Fichier_Commun_Existe As Boolean          ' Si oui => les paramètres utilisateurs ont été sauvegardés dans le fichier commun

    ''' <summary>
    ''' Cleared at the start of Save and Reload_All_Users_Settings. It is set True by Save only in
    ''' the shared-settings branch, after the user file was written and before the common file is
    ''' written. A failed common write therefore returns False with this flag already True.
    ''' </summary>
    Private _Flag_Fichier_User_Enregistre As Boolean        ' Si oui => les paramètres des autres utilisateurs ont été remis à blanc dans le fichier commun

    ' Chemin et noms des fichiers XML
    Private _Chemin_Fichier As String = ""
    ''' <summary>
    ''' Holds the exception message of the last failed save. Load, Save and
    ''' Reload_All_Users_Settings clear it first, but Switch_And_Save_Mode_Trace does not, so an
    ''' older message can remain after that method succeeds.
    ''' </summary>
    Private _Message_Erreur As String = ""

    ''' <summary>
    ''' Supplies Language to Reset_Excel and Reset_OpenOffice when Load_Settings finds no stored
    ''' date format. It must be assigned before Load runs, which is why the constructor sets it
    ''' first.
    ''' </summary>
    Private _oLocal As ClaLocalisation

#End Region '	Membres

#Region " Propriétés "

    ReadOnly Property Message_Erreur() As String
        Get
            Return _Message_Erreur
        End Get
    End Property

    ''' <summary>
    ''' Path of the last file a save touched. Save_User_Settings sets it to the user file, then
    ''' Save_Settings overwrites it with the path of the manager it was given, so after a
    ''' shared-settings Save it names the common file.
    ''' </summary>
    ReadOnly Property Chemin_Fichier() As String
        Get
            Return _Chemin_Fichier
        End Get
    End Property

    ReadOnly Property Flag_Fichier_Commun_Existe() As Boolean
        Get
            Return _Flag_Fichier_Commun_Existe
        End Get
    End Property

    ReadOnly Property Flag_Fichier_User_Enregistre() As Boolean
        Get
            Return _Flag_Fichier_User_Enregistre
        End Get
    End Property

    ''' <summary>
    ''' Read only from the user file, never from the common one, so each user keeps an own trace
    ''' flag whichever mode is active. Switch_And_Save_Mode_Trace changes and persists it on its
    ''' own.
    ''' </summary>
    Property Mode_Trace() As Boolean
        Get
            Return _Mode_Trace
        End Get
        Set(ByVal Value As Boolean)
            _Mode_Trace = Value
        End Set
    End Property
    Private _Mode_Trace As Boolean = False

    ''' <summary>
    ''' Decides where the remaining settings live. True means this user's file holds them all; False
    ''' means the common file holds them if it exists. Load and Save both branch on it, and the flag
    ''' itself is always read from and written to the user file.
    ''' </summary>
    Property Vmc_User_Settings() As Boolean
        Get
            Return _Vmc_User_Settings
        End Get
        Set(ByVal Value As Boolean)
            _Vmc_User_Settings = Value
        End Set
    End Property
    Private _Vmc_User_Settings As Boolean = False

    Property Vmc_Listening_port() As Integer
        Get
            Return _Vmc_Listening_Port
        End Get
        Set(ByVal Value As Integer)
            ' Values below 1025 or above 65535 fall back to the default constant instead of
            ' raising an error. For example, 80 and 70000 both become the default, while 1025 and
            ' 65535 are kept. Load_Settings assigns the field directly, so a port read from a file
            ' skips this range check.
            If Value < 1025 OrElse Value > 65535 Then
                _Vmc_Listening_Port = CInt(claGlobalInfo.LISTENING_PORT_VMC_DEFAUT) ' Valeur par défaut
            Else
                _Vmc_Listening_Port = Value
            End If
        End Set
    End Property
    Private _Vmc_Listening_Port As Integer

    Property Vmc_Update_Directory() As String
        Get
            Return _Vmc_Update_Directory
        End Get
        Set(ByVal Value As String)
            _Vmc_Update_Directory = Value
        End Set
    End Property
    Private _Vmc_Update_Directory As String = ""

    Property Vmc_Nom_Societe() As String
        Get
            Return _Vmc_Nom_Societe
        End Get
        Set(ByVal Value As String)
            _Vmc_Nom_Societe = Value
        End Set
    End Property
    Private _Vmc_Nom_Societe As String = ""

    Property Vmc_User_Name() As String
        Get
            Return _Vmc_User_Name
        End Get
        Set(ByVal Value As String)
            _Vmc_User_Name = Value
        End Set
    End Property
    Private _Vmc_User_Name As String = ""

    Property Vmc_User_eMail() As String
        Get
            Return _Vmc_User_eMail
        End Get
        Set(ByVal Value As String)
            _Vmc_User_eMail = Value
        End Set
    End Property
    Private _Vmc_User_eMail As String = ""

    Property Vmc_SMTP_Server() As String
        Get
            Return _Vmc_SMTP_Server
        End Get
        Set(ByVal Value As String)
            _Vmc_SMTP_Server = Value
        End Set
    End Property
    Private _Vmc_SMTP_Server As String = ""

    Property Vmc_SMTP_NumPort() As Integer
        Get
            Return _Vmc_SMTP_NumPort
        End Get
        Set(ByVal Value As Integer)
            _Vmc_SMTP_NumPort = Value
        End Set
    End Property
    Private _Vmc_SMTP_NumPort As Integer = 0

    Property Artios_With_Quote() As Boolean
        Get
            Return _Artios_With_Quote
        End Get
        Set(ByVal Value As Boolean)
            _Artios_With_Quote = Value
        End Set
    End Property
    Private _Artios_With_Quote As Boolean

    Property Artios_WindowState() As Integer
        Get
            Return _Artios_WindowState
        End Get
        Set(ByVal Value As Integer)
            _Artios_WindowState = Value
        End Set
    End Property
    ''' <summary>
    ''' The window state and the four bounds are stored as plain integers in the preferences section
    ''' and restored as they are. Load_Settings passes "2" for the state and "0" for each bound as
    ''' the fallback text to GetValue.
    ''' </summary>
    Private _Artios_WindowState As Integer

    Property Artios_Top() As Integer
        Get
            Return _Artios_Top
        End Get
        Set(ByVal Value As Integer)
            _Artios_Top = Value
        End Set
    End Property
    Private _Artios_Top As Integer

    Property Artios_Left() As Integer
        Get
            Return _Artios_Left
        End Get
        Set(ByVal Value As Integer)
            _Artios_Left = Value
        End Set
    End Property
    Private _Artios_Left As Integer

    Property Artios_Width() As Integer
        Get
            Return _Artios_Width
        End Get
        Set(ByVal Value As Integer)
            _Artios_Width = Value
        End Set
    End Property
    Private _Artios_Width As Integer

    Property Artios_Height() As Integer
        Get
            Return _Artios_Height
        End Get
        Set(ByVal Value As Integer)
            _Artios_Height = Value
        End Set
    End Property
    Private _Artios_Height As Integer

    Property Artios_Enable() As Boolean
        Get
            Return _Artios_Enable
        End Get
        Set(ByVal Value As Boolean)
            _Artios_Enable = Value
        End Set
    End Property
    Private _Artios_Enable As Boolean = False

    Property Artios_Config_Directory() As String
        Get
            Return _Artios_Config_Directory
        End Get
        Set(ByVal Value As String)
            _Artios_Config_Directory = Value
        End Set
    End Property
    Private _Artios_Config_Directory As String = ""

    Property VoluEdit_Update() As Boolean
        Get
            Return _VoluEdit_Update
        End Get
        Set(ByVal Value As Boolean)
            _VoluEdit_Update = Value
        End Set
    End Property
    Private _VoluEdit_Update As Boolean = False

    Property VoluEdit_Update_Directory() As String
        Get
            Return _VoluEdit_Update_Directory
        End Get
        Set(ByVal Value As String)
            _VoluEdit_Update_Directory = Value
        End Set
    End Property
    Private _VoluEdit_Update_Directory As String = ""

    Property VoluEdit_Documents_Update() As Boolean
        Get
            Return _VoluEdit_Documents_Update
        End Get
        Set(ByVal Value As Boolean)
            _VoluEdit_Documents_Update = Value
        End Set
    End Property
    Private _VoluEdit_Documents_Update As Boolean = False

    Property VoluEdit_DVE_Update_Directory() As String
        Get
            Return _VoluEdit_DVE_Update_Directory
        End Get
        Set(ByVal Value As String)
            _VoluEdit_DVE_Update_Directory = Value
        End Set
    End Property
    Private _VoluEdit_DVE_Update_Directory As String = ""

    Property VoluEdit_CVE_Update_Directory() As String
        Get
            Return _VoluEdit_CVE_Update_Directory
        End Get
        Set(ByVal Value As String)
            _VoluEdit_CVE_Update_Directory = Value
        End Set
    End Property
    Private _VoluEdit_CVE_Update_Directory As String = ""

    Property VoluEdit_EVE_Update_Directory() As String
        Get
            Return _VoluEdit_EVE_Update_Directory
        End Get
        Set(ByVal Value As String)
            _VoluEdit_EVE_Update_Directory = Value
        End Set
    End Property
    Private _VoluEdit_EVE_Update_Directory As String = ""

    Property Genero_Update() As Boolean
        Get
            Return _Genero_Update
        End Get
        Set(ByVal Value As Boolean)
            _Genero_Update = Value
        End Set
    End Property
    Private _Genero_Update As Boolean = False

    Property Genero_Source_Directory() As String
        Get
            Return _Genero_Source_Directory
        End Get
        Set(ByVal Value As String)
            _Genero_Source_Directory = Value
        End Set
    End Property
    Private _Genero_Source_Directory As String = ""

    Property Genero_Destination_Directory() As String
        Get
            Return _Genero_Destination_Directory
        End Get
        Set(ByVal Value As String)
            _Genero_Destination_Directory = Value
        End Set
    End Property
    Private _Genero_Destination_Directory As String = ""

    ''' <summary>
    ''' Stored in the file as the enum's numeric value through CByte, so only members whose value
    ''' fits in a byte survive a save and reload.
    ''' </summary>
    Property Tableur_Logiciel() As eLogiciel
        Get
            Return _Tableur_Logiciel
        End Get
        Set(ByVal Value As eLogiciel)
            _Tableur_Logiciel = Value
        End Set
    End Property
    Private _Tableur_Logiciel As eLogiciel = eLogiciel.Excel

    ''' <summary>
    ''' Load_Settings reads this from the file only when SystemTools.MultiSession() is True and
    ''' forces it to False otherwise. Save_Settings always writes the in-memory value.
    ''' </summary>
    Property Tableur_Relais() As Boolean
        Get
            Return _Tableur_Relais
        End Get
        Set(ByVal Value As Boolean)
            _Tableur_Relais = Value
        End Set
    End Property
    Private _Tableur_Relais As Boolean = False

    Property Tableur_Output_Directory() As String
        Get
            Return _Tableur_Output_Directory
        End Get
        Set(ByVal Value As String)
            _Tableur_Output_Directory = Value
        End Set
    End Property
    Private _Tableur_Output_Directory As String = ""

    Property Observateur_PDFReader_Path() As String
        Get
            Return _Observateur_PDFReader_Path
        End Get
        Set(ByVal Value As String)
            _Observateur_PDFReader_Path = Value
        End Set
    End Property
    Private _Observateur_PDFReader_Path As String = ""


    ''' <summary>
    ''' The five Excel format strings come either from the excel section or, when that section lacks
    ''' its date-default key, from Reset_Excel's language-based defaults.
    ''' </summary>
    Property Excel_Format_Jour() As String
        Get
            Return _Excel_Format_Jour
        End Get
        Set(ByVal Value As String)
            _Excel_Format_Jour = Value
        End Set
    End Property
    Private _Excel_Format_Jour As String = ""
    Property Excel_Format_Mois() As String
        Get
            Return _Excel_Format_Mois
        End Get
        Set(ByVal Value As String)
            _Excel_Format_Mois = Value
        End Set
    End Property
    Private _Excel_Format_Mois As String = ""
    Property Excel_Format_Annee() As String
        Get
            Return _Excel_Format_Annee
        End Get
        Set(ByVal Value As String)
            _Excel_Format_Annee = Value
        End Set
    End Property
    Private _Excel_Format_Annee As String = ""
    Property Excel_Format_DateDefaut() As String
        Get
            Return _Excel_Format_DateDefaut
        End Get
        Set(ByVal Value As String)
            _Excel_Format_DateDefaut = Value
        End Set
    End Property
    Private _Excel_Format_DateDefaut As String = ""
    Property Excel_Format_CouleurNegatif() As String
        Get
            Return _Excel_Format_CouleurNegatif
        End Get
        Set(ByVal Value As String)
            _Excel_Format_CouleurNegatif = Value
        End Set
    End Property
    Private _Excel_Format_CouleurNegatif As String = ""

    ''' <summary>
    ''' Unlike the format strings, this is not touched by Reset_Excel. When the excel section lacks
    ''' the date-default key, it keeps whatever value the field already had, which is the initial
    ''' empty value on a first load.
    ''' </summary>
    Property Excel_Macro_Fichier() As String
        Get
            Return _Excel_Macro_Fichier
        End Get
        Set(ByVal Value As String)
            _Excel_Macro_Fichier = Value
        End Set
    End Property
    Private _Excel_Macro_Fichier As String = ""


    'TS267

    Property OpenOffice_Format_Jour() As String
        Get
            Return _OpenOffice_Format_Jour
        End Get
        Set(ByVal Value As String)
            _OpenOffice_Format_Jour = Value
        End Set
    End Property
    ''' <summary>
    ''' The four OpenOffice format fields mirror the Excel ones, but their defaults use upper-case
    ''' letters and there is no negative-colour entry. Reset_OpenOffice fills them when the
    ''' openoffice section lacks its date-default key.
    ''' </summary>
    Private _OpenOffice_Format_Jour As String = ""
    Property OpenOffice_Format_Mois() As String
        Get
            Return _OpenOffice_Format_Mois
        End Get
        Set(ByVal Value As String)
            _OpenOffice_Format_Mois = Value
        End Set
    End Property
    Private _OpenOffice_Format_Mois As String = ""
    Property OpenOffice_Format_Annee() As String
        Get
            Return _OpenOffice_Format_Annee
        End Get
        Set(ByVal Value As String)
            _OpenOffice_Format_Annee = Value
        End Set
    End Property
    Private _OpenOffice_Format_Annee As String = ""
    Property OpenOffice_Format_DateDefaut() As String
        Get
            Return _OpenOffice_Format_DateDefaut
        End Get
        Set(ByVal Value As String)
            _OpenOffice_Format_DateDefaut = Value
        End Set
    End Property
    Private _OpenOffice_Format_DateDefaut As String = ""

    ''' <summary>
    ''' Replaced with a new dataset on every Load_User_Settings and filled from the observateur
    ''' configurations section of the user file. Save_User_Settings exports its table back to that
    ''' same section.
    ''' </summary>
    Property dsConfigObservateur() As dsConfigObservateur0
        Get
            Return _dsConfigObservateur
        End Get
        Set(ByVal Value As dsConfigObservateur0)
            _dsConfigObservateur = Value
        End Set
    End Property
    Private _dsConfigObservateur As dsConfigObservateur0

#End Region '	Propriétés

#Region " Constantes publiques "

#End Region '	Constantes publiques

#Region " Constantes "

    ' Sections contenues dans la section principale
    ' ---------------------------------------------
    Private Const SECTION_PREF_ARTIOS As String = "preferences.artios"

    ' Sections du fichier ini
    ' -----------------------
    Private Const SECTION_VMC As String = "vmc"
    Private Const SECTION_ARTIOS As String = "artios"
    Private Const SECTION_VOLUEDIT As String = "voluedit"
    Private Const SECTION_GENERO As String = "genero"
    Private Const SECTION_TABLEUR As String = "tableur"
    Private Const SECTION_OPENOFFICE As String = "openoffice"
    Private Const SECTION_EXCEL As String = "excel"
    Private Const SECTION_OBSERVATEUR As String = "observateur"
    ''' <summary>
    ''' This section holds a list of entries read with GetDataInSection and written with
    ''' SetDataInSection, rather than single keys. RAZ_User_Settings deletes neither it nor the
    ''' observateur section, so both stay in the user file across a reset.
    ''' </summary>
    Private Const SECTION_OBSERVATEUR_CONFIGURATIONS As String = "observateur.configurations"
    Private Const SECTION_UPDATE As String = "update"

    ' Clés du fichier ini
    ' -------------------
    Private Const KEY_AUTO_UPDATE As String = "autoupdate"
    Private Const KEY_LAST_VERSION As String = "last_version"
    Private Const KEY_LAST_UPDATE_NUMBER As String = "last_update"

    Private Const KEY_PREF_ARTIOS_WITH_QUOTE As String = "pref.artios.withquote"

    Private Const KEY_PREF_ARTIOS_WINDOWSTATE As String = "pref.artios.form.windowstate"
    Private Const KEY_PREF_ARTIOS_TOP As String = "pref.artios.form.top"
    Private Const KEY_PREF_ARTIOS_LEFT As String = "pref.artios.form.left"
    Private Const KEY_PREF_ARTIOS_WIDTH As String = "pref.artios.form.width"
    Private Const KEY_PREF_ARTIOS_HEIGHT As String = "pref.artios.form.height"

    ''' <summary>
    ''' These two keys, together with the user name, e-mail and PDF reader path, are the per-user
    ''' keys. They are read only from and written only to the user file, while the other vmc keys
    ''' follow the Vmc_User_Settings switch.
    ''' </summary>
    Private Const KEY_VMC_USER_SETTINGS As String = "vmc.user_settings"
    Private Const KEY_VMC_MODE_TRACE As String = "vmc.mode_trace"

    Private Const KEY_VMC_UPDATE_DIRECTORY As String = "vmc.software.update.directory"
    Private Const KEY_VMC_LISTENING_PORT As String = "vmc.listening.port"
    Private Const KEY_VMC_NOM_SOCIETE As String = "vmc.nom_societe"
    Private Const KEY_VMC_USER_NAME As String = "vmc.user_name"
    Private Const KEY_VMC_USER_EMAIL As String = "vmc.user_email"
    Private Const KEY_VMC_SMTP_SERVER As String = "vmc.smtp_server"
    Private Const KEY_VMC_SMTP_NUMPORT As String = "vmc.smtp_numport"
    Private Const KEY_ARTIOS_ENABLE As String = "artios.enable"
    Private Const KEY_ARTIOS_CONFIG_DIRECTORY As String = "artios.config.directory"

    Private Const KEY_VOLUEDIT_UPDATE As String = "voluedit.update"
    Private Const KEY_VOLUEDIT_UPDATE_DIRECTORY As String = "voluedit.update.directory"

    Private Const KEY_VOLUEDIT_DOCUMENTS_UPDATE As String = "voluedit.documents.update"
    Private Const KEY_VOLUEDIT_DVE_UPDATE_DIRECTORY As String = "voluedit.dve.update.directory"
    Private Const KEY_VOLUEDIT_CVE_UPDATE_DIRECTORY As String = "voluedit.cve.update.directory"
    Private Const KEY_VOLUEDIT_EVE_UPDATE_DIRECTORY As String = "voluedit.eve.update.directory"

    Private Const KEY_GENERO_UPDATE As String = "genero.update"
    Private Const KEY_GENERO_SOURCE_DIRECTORY As String = "genero.source.directory"
    Private Const KEY_GENERO_DESTINATION_DIRECTORY As String = "genero.destination.directory"
    Private Const KEY_TABLEUR_LOGICIEL As String = "tableur.logiciel"
    Private Const KEY_TABLEUR_RELAIS As String = "tableur.relais"
    Private Const KEY_TABLEUR_OUTPUT_DIRECTORY As String = "tableur.output.directory"
    Private Const KEY_OBSERVATEUR_PDFREADER_PATH As String = "observateur.pdfreader.path"

    Private Const KEY_EXCEL_FORMAT_JOUR As String = "excel.format.jour"
    Private Const KEY_EXCEL_FORMAT_MOIS As String = "excel.format.mois"
    Private Const KEY_EXCEL_FORMAT_ANNEE As String = "excel.format.annee"
    Private Const KEY_EXCEL_FORMAT_DATEDEFAUT As String = "excel.format.datedefaut"
    Private Const KEY_EXCEL_FORMAT_COULEURNEGATIF As String = "excel.format.couleurnegatif"

    Private Const KEY_EXCEL_MACRO_FICHIER As String = "excel.macro.fichier"

    ''' <summary>
    ''' French default letters, used by Reset_Excel only when the language is exactly "fr".
    ''' Load_Settings also passes them as fallbacks when single excel keys are missing.
    ''' </summary>
    Private Const DEFAUT_EXCEL_FORMAT_JOUR As String = "j"
    Private Const DEFAUT_EXCEL_FORMAT_MOIS As String = "m"
    Private Const DEFAUT_EXCEL_FORMAT_ANNEE As String = "a"

    Private Const DEFAUT_EXCEL_FORMAT_DATEDEFAUT As String = "jj/mm/aaaa"
    Private Const DEFAUT_EXCEL_FORMAT_COULEURNEGATIF As String = "Rouge"

    ''' <summary>
    ''' English counterparts, used for any other language. The day, month, year and colour values
    ''' are public, while the two date patterns below stay private.
    ''' </summary>
    Public Const DEFAUT_EXCEL_FORMAT_JOUR_EN As String = "d"
    Public Const DEFAUT_EXCEL_FORMAT_MOIS_EN As String = "m"
    Public Const DEFAUT_EXCEL_FORMAT_ANNEE_EN As String = "y"

    ''' <summary>
    ''' Reset_Excel picks the month-first pattern only when the current culture name is exactly
    ''' "en-US", and the day-first pattern for every other culture.
    ''' </summary>
    Private Const DEFAUT_EXCEL_FORMAT_DATEDEFAUT_EN As String = "dd/mm/yyyy"
    Private Const DEFAUT_EXCEL_FORMAT_DATEDEFAUT_EN_US As String = "mm/dd/yyyy"
    Public Const DEFAUT_EXCEL_FORMAT_COULEURNEGATIF_EN As String = "Red"

    Private Const KEY_OPENOFFICE_FORMAT_JOUR As String = "openoffice.format.jour"
    Private Const KEY_OPENOFFICE_FORMAT_MOIS As String = "openoffice.format.mois"
    Private Const KEY_OPENOFFICE_FORMAT_ANNEE As String = "openoffice.format.annee"
    Private Const KEY_OPENOFFICE_FORMAT_DATEDEFAUT As String = "openoffice.format.datedefaut"

    ''' <summary>
    ''' OpenOffice defaults are the same letters in upper case. Reset_OpenOffice picks between the
    ''' French and English sets and the two English date patterns by the same rules as Reset_Excel.
    ''' </summary>
    Private Const DEFAUT_OPENOFFICE_FORMAT_JOUR As String = "J"
    Private Const DEFAUT_OPENOFFICE_FORMAT_MOIS As String = "M"
    Private Const DEFAUT_OPENOFFICE_FORMAT_ANNEE As String = "A"

    Private Const DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT As String = "JJ/MM/AAAA"

    Private Const DEFAUT_OPENOFFICE_FORMAT_JOUR_EN As String = "D"
    Private Const DEFAUT_OPENOFFICE_FORMAT_MOIS_EN As String = "M"
    Private Const DEFAUT_OPENOFFICE_FORMAT_ANNEE_EN As String = "Y"

    Private Const DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT_EN As String = "DD/MM/YYYY"
    Private Const DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT_EN_US As String = "MM/DD/YYYY"

#End Region '	Constantes

#Region " Constructeur - Destructeur "

    ''' <summary>
    ''' Stores the localisation before calling Load, because Load_Settings may call the reset
    ''' methods, which read _oLocal.Language. Any exception from converting stored values, or from a
    ''' reset's Save, propagates out of New.
    ''' </summary>
    Public Sub New(ByVal p_Local As ClaLocalisation)

        MyBase.New()

        ' Ajustement de la langue en cours
        _oLocal = p_Local

        ' Chargement des paramètres utilisateur
        ' -------------------------------------
        Load()

    End Sub

#End Region '	Constructeur - Destructeur

#Region " Méthodes publiques "

    ''' <summary>
    ''' Rebuilds both managers from disk and refills the fields. The user file is read before
    ''' anything else because the switch that picks the source of the other settings lives there.
    ''' Example: with user_settings False and the common file present, the per-user keys come from
    ''' the user file and everything else from the common file.
    ''' </summary>
    Public Sub Load()

        ' RAZ variables internes
        ' ----------------------
        _Message_Erreur = ""
        _Chemin_Fichier = ""

        ' Fichier commun de paramétrage existe ?
        '---------------------------------------
        Dim p_Fichier As String = My.Computer.FileSystem.CombinePath(claXmlIniManager.Get_CommonAppData_Path(), "DranoNex.global.settings.xml")
        _Flag_Fichier_Commun_Existe = My.Computer.FileSystem.FileExists(p_Fichier)

        ' Chargement des 2 fichiers de paramétrages
        ' ------------------------------------------
        _oXmlManager_All = New claXmlIniManager()
        ' The common manager is built whether or not the file exists, and Save later writes
        ' through this same instance in the shared branch.
        _oXmlManager_All.Load_ThisPath(p_Fichier)

        _oXmlManager_User = New claXmlIniManager()
        _oXmlManager_User.Load_UserFolderGlobal()

        ' Must run before the branch below, since it is what sets _Vmc_User_Settings from the user
        ' file.
        Load_User_Settings()

        ' Vérification s'il faut utiliser fichier commun ou fichier spécifique 
        ' --------------------------------------------------------------------
        If _Vmc_User_Settings Then

            ' - Un édition spécifique est activée => charger les paramètres
            '   propres à l'utilisateur (et qui ont écrasé ceux par défaut)
            ' -------------------------------------------------------------
            Load_Settings(_oXmlManager_User)
            Exit Sub

        Else

            ' - Utiliser les paramètres par défaut
            '   => Cela peux venir du fait que :
            '      a) aucun paramétrage n'a été édité
            '      b) le paramétrage utilisateur a été removed
            '      c) le paramétrage utilisateur a été remis à la valeur par défaut
            ' -----------------------------------------------------------------

            ' - Si pas de fichier commun, chargement de l_'IHM utilisateur
            ' ------------------------------------------------------------
            If Not _Flag_Fichier_Commun_Existe Then
                ' No common file exists, so the user file is the only source for the shared
                ' settings even though the switch is off.
                Load_Settings(_oXmlManager_User)

                _Vmc_User_Settings = False
                Exit Sub
            End If

            ' - Si le fichier commun existe, il est lu pour obtenir :
            '   - l_'IHM utilisateur
            '   - Tous les paramètres par défaut
            ' ------------------------------------------------------
            Load_Settings(_oXmlManager_All)

        End If


    End Sub

    ''' <summary>
    ''' Reads only the per-user keys and the observateur configurations from the user file,
    ''' regardless of the switch. Text that is neither a Boolean name nor a number makes the CType
    ''' to Boolean throw InvalidCastException.
    ''' </summary>
    Public Sub Load_User_Settings()

        With _oXmlManager_User

            ' Récupération des paramètres
            ' ---------------------------
            _Mode_Trace = CType(.GetValue(SECTION_VMC, KEY_VMC_MODE_TRACE, False.ToString), Boolean)
            _Vmc_User_Settings = CType(.GetValue(SECTION_VMC, KEY_VMC_USER_SETTINGS, Boolean.FalseString), Boolean)
            _Vmc_User_Name = .GetValue(SECTION_VMC, KEY_VMC_USER_NAME, "")
            _Vmc_User_eMail = .GetValue(SECTION_VMC, KEY_VMC_USER_EMAIL, "")
            _Observateur_PDFReader_Path = .GetValue(SECTION_OBSERVATEUR, KEY_OBSERVATEUR_PDFREADER_PATH, "")

            _dsConfigObservateur = New dsConfigObservateur0

            ' Chargement de la section des configurations
            Dim lAlConfigurations As ArrayList = .GetDataInSection(SECTION_OBSERVATEUR_CONFIGURATIONS)
            ' The list read from the section is imported straight into the table;
            ' Save_User_Settings performs the matching export.
            _dsConfigObservateur.dtConfigObservateur.ImportArrayList(lAlConfigurations)

        End With


    End Sub

    ''' <summary>
    ''' Reads every shared setting from the manager it is given, which Load passes as either the
    ''' user or the common one. Missing Excel or OpenOffice date formats trigger a reset that writes
    ''' into the user file, whichever manager was passed here.
    ''' </summary>
    Public Sub Load_Settings(ByVal p_XmlManager As claXmlIniManager)

        With p_XmlManager

            ' Récupération des paramètres
            ' ---------------------------
            _Vmc_Listening_Port = CType(.GetValue(SECTION_VMC, KEY_VMC_LISTENING_PORT, claGlobalInfo.LISTENING_PORT_VMC_DEFAUT), Integer)
            _Vmc_Update_Directory = .GetValue(SECTION_VMC, KEY_VMC_UPDATE_DIRECTORY, "")
            _Vmc_Nom_Societe = .GetValue(SECTION_VMC, KEY_VMC_NOM_SOCIETE, "")
            _Vmc_SMTP_Server = .GetValue(SECTION_VMC, KEY_VMC_SMTP_SERVER, "smtp.mailhost.example")
            ' Val reads leading digits and stops at the first other character, so "25" gives 25,
            ' "587x" gives 587 and "abc" gives 0. Unlike the CType conversions around it, this one
            ' does not throw on text.
            _Vmc_SMTP_NumPort = CInt(Val(.GetValue(SECTION_VMC, KEY_VMC_SMTP_NUMPORT, "0")))

            _Artios_With_Quote = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WITH_QUOTE, Boolean.TrueString), Boolean)

            _Artios_WindowState = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WINDOWSTATE, "2"), Integer)
            _Artios_Top = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_TOP, "0"), Integer)
            _Artios_Left = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_LEFT, "0"), Integer)
            _Artios_Width = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WIDTH, "0"), Integer)
            _Artios_Height = CType(.GetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_HEIGHT, "0"), Integer)

            _Artios_Enable = CType(.GetValue(SECTION_ARTIOS, KEY_ARTIOS_ENABLE, False.ToString), Boolean)
            _Artios_Config_Directory = .GetValue(SECTION_ARTIOS, KEY_ARTIOS_CONFIG_DIRECTORY, "")

            _VoluEdit_Update = CType(.GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_UPDATE, False.ToString), Boolean)
            _VoluEdit_Documents_Update = CType(.GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_DOCUMENTS_UPDATE, False.ToString), Boolean)

            _VoluEdit_Update_Directory = .GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_UPDATE_DIRECTORY, "")
            _VoluEdit_DVE_Update_Directory = .GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_DVE_UPDATE_DIRECTORY, "")
            _VoluEdit_CVE_Update_Directory = .GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_CVE_UPDATE_DIRECTORY, "")
            _VoluEdit_EVE_Update_Directory = .GetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_EVE_UPDATE_DIRECTORY, "")

            _Genero_Update = CType(.GetValue(SECTION_GENERO, KEY_GENERO_UPDATE, False.ToString), Boolean)
            _Genero_Source_Directory = .GetValue(SECTION_GENERO, KEY_GENERO_SOURCE_DIRECTORY, "")
            _Genero_Destination_Directory = .GetValue(SECTION_GENERO, KEY_GENERO_DESTINATION_DIRECTORY, "")

            ' Read as text, converted to Byte, then cast to the enum, matching the numeric form
            ' Save_Settings writes. Non-numeric text or a value above 255 throws here.
            _Tableur_Logiciel = CType(CByte(.GetValue(SECTION_TABLEUR, KEY_TABLEUR_LOGICIEL, CStr(CByte(eLogiciel.Excel)))), eLogiciel)
            _Tableur_Output_Directory = .GetValue(SECTION_TABLEUR, KEY_TABLEUR_OUTPUT_DIRECTORY, String.Empty)

            ' Only the date-default key is tested. If it is present, any other missing excel key
            ' takes its French default constant, even when the language is not French.
            If .KeyExists(SECTION_EXCEL, KEY_EXCEL_FORMAT_DATEDEFAUT) Then
                _Excel_Format_Jour = .GetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_JOUR, DEFAUT_EXCEL_FORMAT_JOUR)
                _Excel_Format_Mois = .GetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_MOIS, DEFAUT_EXCEL_FORMAT_MOIS)
                _Excel_Format_Annee = .GetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_ANNEE, DEFAUT_EXCEL_FORMAT_ANNEE)
                _Excel_Format_DateDefaut = .GetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_DATEDEFAUT, DEFAUT_EXCEL_FORMAT_DATEDEFAUT)
                _Excel_Format_CouleurNegatif = .GetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_COULEURNEGATIF, DEFAUT_EXCEL_FORMAT_COULEURNEGATIF)

                _Excel_Macro_Fichier = .GetValue(SECTION_EXCEL, KEY_EXCEL_MACRO_FICHIER, "")
            Else
                ' Reset_Excel writes the computed defaults into the user manager and saves it, so
                ' loading can change the user file. Its Save is not inside a Try, so a failure
                ' there propagates out of Load.
                Reset_Excel(_oLocal.Language)
            End If

            ' TS267
            If .KeyExists(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_DATEDEFAUT) Then
                _OpenOffice_Format_Jour = .GetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_JOUR, DEFAUT_OPENOFFICE_FORMAT_JOUR)
                _OpenOffice_Format_Mois = .GetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_MOIS, DEFAUT_OPENOFFICE_FORMAT_MOIS)
                _OpenOffice_Format_Annee = .GetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_ANNEE, DEFAUT_OPENOFFICE_FORMAT_ANNEE)
                _OpenOffice_Format_DateDefaut = .GetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_DATEDEFAUT, DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT)
            Else
                ' Like Reset_Excel, this writes to and saves the user file even when the common
                ' manager is the one being read.
                Reset_OpenOffice(_oLocal.Language)
            End If

            If SystemTools.MultiSession() Then
                _Tableur_Relais = CType(.GetValue(SECTION_TABLEUR, KEY_TABLEUR_RELAIS, False.ToString), Boolean)
            Else
                _Tableur_Relais = False
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the in-memory settings back according to the switch. It returns False at the first
    ''' failed write, with Message_Erreur set, and in both branches the user file is written first.
    ''' </summary>
    Public Function Save() As Boolean    ' Enregistrement du fichier XML

        ' RAZ variables internes
        ' ----------------------
        _Message_Erreur = ""
        _Chemin_Fichier = ""
        _Flag_Fichier_User_Enregistre = False

        ' User mode: the user file receives both the per-user keys and all shared settings, and
        ' the common file is left untouched.
        If _Vmc_User_Settings Then

            ' - Un édition spécifique est activée
            '   => enregistrer les paramètres utilisateur
            ' ---------------------------------------------------
            If Not Save_User_Settings() Then
                Return False
            End If

            If Not Save_Settings(_oXmlManager_User) Then
                Return False
            End If

        Else

            ' - Un édition spécifique est désactivée 
            '   Plusieurs cas :
            '   a) il se peut qu'il n'y ait jamais eu d'édition spécifique
            '      => enregistrer les params par défaut (donc mêlé ceux de l'utilisateur courant)
            '   b) il se peut que l'utilisateur en cours ai désactivé son édition spécifique
            '      => enregistrer les params par défaut
            '      => la section [VMC] pour les paramètres utilisateur est supprimée
            ' -------------------------------------------------------------------------------------
            RAZ_User_Settings()

            ' RAZ_User_Settings has just removed the vmc section and the shared sections from the
            ' user manager. This rewrite therefore leaves the user file holding only the per-user
            ' keys and the observateur data, with user_settings stored as False.
            If Not Save_User_Settings() Then
                Return False
            End If

            _Flag_Fichier_User_Enregistre = True
            ' The common file receives this user's current values for every shared setting. Loads
            ' with the switch off read those values whenever the common file exists.
            If Not Save_Settings(_oXmlManager_All) Then
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Turns the switch off, strips the user file back to its per-user keys and saves it. Nothing
    ''' is read from disk and no field other than the switch changes, so the in-memory settings keep
    ''' their previous values until Load runs.
    ''' </summary>
    Public Function Reload_All_Users_Settings() As Boolean

        ' RAZ variables internes
        ' ----------------------
        _Message_Erreur = ""
        _Chemin_Fichier = ""
        _Flag_Fichier_User_Enregistre = False
        _Vmc_User_Settings = False

        '   => RAZ les paramètres utilisateur
        ' ---------------------------------------------------
        RAZ_User_Settings()

        If Not Save_User_Settings() Then
            Return False
        End If

        Return True

    End Function

#End Region '   Méthodes publiques

#Region " Méthodes privées "

    ''' <summary>
    ''' Writes the per-user keys and the observateur data into the user manager and saves it. Only
    ''' the final Save is inside the Try; exceptions from the SetValue or export calls reach the
    ''' caller instead of producing False.
    ''' </summary>
    Private Function Save_User_Settings() As Boolean

        ' Enregistrement dans le fichier XML
        ' ----------------------------------
        With _oXmlManager_User

            ' Génération des paramètres utilisateur
            ' -------------------------------------
            .SetValue(SECTION_VMC, KEY_VMC_MODE_TRACE, CStr(_Mode_Trace))
            .SetValue(SECTION_VMC, KEY_VMC_USER_SETTINGS, CStr(_Vmc_User_Settings))
            .SetValue(SECTION_VMC, KEY_VMC_USER_NAME, _Vmc_User_Name)
            .SetValue(SECTION_VMC, KEY_VMC_USER_EMAIL, _Vmc_User_eMail)

            ' Mémorisation du chemin, car .SetValue provoque .Save auto
            '------------------------------------------------------------
            _Chemin_Fichier = .FilePath

            .SetValue(SECTION_OBSERVATEUR, KEY_OBSERVATEUR_PDFREADER_PATH, _Observateur_PDFReader_Path)

            ' Sauvegarde des data dans la section des config
            ' ----------------------------------------------
            Dim lAlConfigurations As ArrayList = _dsConfigObservateur.dtConfigObservateur.ExportToArrayList
            ' The table is exported to a list and written as the section's data, the inverse of
            ' the import done in Load_User_Settings.
            .SetDataInSection(SECTION_OBSERVATEUR_CONFIGURATIONS, lAlConfigurations)

            ' Enregistrement du fichier
            ' ------------------------
            Try
                .Save()
            Catch ex As Exception
                _Message_Erreur = ex.Message
                Return False
            End Try

        End With

        Return True

    End Function

    ''' <summary>
    ''' Updates and saves only the trace key in the user file, leaving every other pending change
    ''' unsaved in memory. It does not reset Message_Erreur or Chemin_Fichier before writing.
    ''' </summary>
    Public Function Switch_And_Save_Mode_Trace(ByVal p_Mode_Trace As Boolean) As Boolean

        ' Enregistrement dans le fichier XML
        ' ----------------------------------
        With _oXmlManager_User

            ' Génération des paramètres utilisateur
            ' -------------------------------------
            _Mode_Trace = p_Mode_Trace
            .SetValue(SECTION_VMC, KEY_VMC_MODE_TRACE, CStr(_Mode_Trace))

            ' Enregistrement du fichier
            ' ------------------------
            Try
                .Save()
            Catch ex As Exception
                _Message_Erreur = ex.Message
                Return False
            End Try

        End With

        Return True

    End Function

    ''' <summary>
    ''' Deletes the vmc, update, preferences, artios, voluedit, genero, tableur, excel and
    ''' openoffice sections from the user manager and calls no Save itself. Save and
    ''' Reload_All_Users_Settings follow it with Save_User_Settings, which restores the per-user vmc
    ''' keys and writes the file.
    ''' </summary>
    Public Sub RAZ_User_Settings()


        With _oXmlManager_User

            .DeleteSection(SECTION_VMC)
            .DeleteSection(SECTION_UPDATE)
            .DeleteSection(SECTION_PREF_ARTIOS)
            .DeleteSection(SECTION_ARTIOS)
            .DeleteSection(SECTION_VOLUEDIT)
            .DeleteSection(SECTION_GENERO)
            .DeleteSection(SECTION_TABLEUR)
            .DeleteSection(SECTION_EXCEL)
            .DeleteSection(SECTION_OPENOFFICE)

        End With

    End Sub

    ''' <summary>
    ''' Writes every shared setting into the given manager and saves it: the user manager in user
    ''' mode, the common manager otherwise. Values are written in the text forms that Load_Settings
    ''' converts back.
    ''' </summary>
    Private Function Save_Settings(ByVal p_XmlManager As claXmlIniManager) As Boolean

        ' Enregistrement dans le fichier XML
        ' ----------------------------------
        With p_XmlManager

            ' Génération des paramètres
            ' -------------------------
            If _Vmc_Listening_Port = CDbl(claGlobalInfo.LISTENING_PORT_VMC_DEFAUT) Then
                ' The default port 15000 is written as Nothing instead of "15000". Load_Settings
                ' supplies LISTENING_PORT_VMC_DEFAUT when it reads this key, and the
                ' Vmc_Listening_port setter falls back to the same constant.
                .SetValue(SECTION_VMC, KEY_VMC_LISTENING_PORT, CType(Nothing, String)) ' Valeur par défaut
            Else
                .SetValue(SECTION_VMC, KEY_VMC_LISTENING_PORT, CStr(_Vmc_Listening_Port))
            End If

            .SetValue(SECTION_VMC, KEY_VMC_UPDATE_DIRECTORY, _Vmc_Update_Directory)
            .SetValue(SECTION_VMC, KEY_VMC_NOM_SOCIETE, _Vmc_Nom_Societe)

            .SetValue(SECTION_VMC, KEY_VMC_SMTP_SERVER, _Vmc_SMTP_Server)
            ' Written with CStr and read back through Val, so a stored 25 returns as 25 on the
            ' next load.
            .SetValue(SECTION_VMC, KEY_VMC_SMTP_NUMPORT, CStr(_Vmc_SMTP_NumPort))

            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WITH_QUOTE, CStr(_Artios_With_Quote))
            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WINDOWSTATE, CStr(_Artios_WindowState))
            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_TOP, CStr(_Artios_Top))
            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_LEFT, CStr(_Artios_Left))
            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_WIDTH, CStr(_Artios_Width))
            .SetValue(SECTION_PREF_ARTIOS, KEY_PREF_ARTIOS_HEIGHT, CStr(_Artios_Height))

            .SetValue(SECTION_ARTIOS, KEY_ARTIOS_ENABLE, CStr(_Artios_Enable))
            .SetValue(SECTION_ARTIOS, KEY_ARTIOS_CONFIG_DIRECTORY, _Artios_Config_Directory)

            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_UPDATE, CStr(_VoluEdit_Update))
            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_UPDATE_DIRECTORY, _VoluEdit_Update_Directory)

            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_DOCUMENTS_UPDATE, CStr(_VoluEdit_Documents_Update))
            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_DVE_UPDATE_DIRECTORY, _VoluEdit_DVE_Update_Directory)
            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_CVE_UPDATE_DIRECTORY, _VoluEdit_CVE_Update_Directory)
            .SetValue(SECTION_VOLUEDIT, KEY_VOLUEDIT_EVE_UPDATE_DIRECTORY, _VoluEdit_EVE_Update_Directory)

            .SetValue(SECTION_GENERO, KEY_GENERO_UPDATE, CStr(_Genero_Update))
            .SetValue(SECTION_GENERO, KEY_GENERO_SOURCE_DIRECTORY, _Genero_Source_Directory)
            .SetValue(SECTION_GENERO, KEY_GENERO_DESTINATION_DIRECTORY, _Genero_Destination_Directory)
            ' Written as the enum's byte value, the form Load_Settings converts back with CByte.
            .SetValue(SECTION_TABLEUR, KEY_TABLEUR_LOGICIEL, CStr(CByte(_Tableur_Logiciel)))
            ' Written even when MultiSession was False at load time, in which case the value is
            ' False unless a caller has set it since.
            .SetValue(SECTION_TABLEUR, KEY_TABLEUR_RELAIS, CStr(_Tableur_Relais))
            .SetValue(SECTION_TABLEUR, KEY_TABLEUR_OUTPUT_DIRECTORY, _Tableur_Output_Directory)

            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_JOUR, _Excel_Format_Jour)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_MOIS, _Excel_Format_Mois)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_ANNEE, _Excel_Format_Annee)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_DATEDEFAUT, _Excel_Format_DateDefaut)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_COULEURNEGATIF, _Excel_Format_CouleurNegatif)

            .SetValue(SECTION_EXCEL, KEY_EXCEL_MACRO_FICHIER, _Excel_Macro_Fichier)

            ' TS267
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_JOUR, _OpenOffice_Format_Jour)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_MOIS, _OpenOffice_Format_Mois)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_ANNEE, _OpenOffice_Format_Annee)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_DATEDEFAUT, _OpenOffice_Format_DateDefaut)

            ' Mémorisation du chemin, car .SetValue provoque .Save auto
            '------------------------------------------------------------
            _Chemin_Fichier = .FilePath

            ' Enregistrement du fichier
            ' ------------------------
            Try
                .Save()
            Catch ex As Exception
                _Message_Erreur = ex.Message
                Return False
            End Try

        End With

        Return True

    End Function

    ''' <summary>
    ''' Only the exact text "fr" selects the French letters; any other language, including "FR",
    ''' takes the English set. For example, a non-French language with culture "en-GB" gives
    ''' dd/mm/yyyy, while "en-US" gives mm/dd/yyyy. Excel_Macro_Fichier is not changed.
    ''' </summary>
    Public Sub Reset_Excel(ByVal p_Language As String)

        Select Case p_Language

            Case "fr"

                _Excel_Format_Jour = DEFAUT_EXCEL_FORMAT_JOUR
                _Excel_Format_Mois = DEFAUT_EXCEL_FORMAT_MOIS
                _Excel_Format_Annee = DEFAUT_EXCEL_FORMAT_ANNEE
                _Excel_Format_DateDefaut = DEFAUT_EXCEL_FORMAT_DATEDEFAUT
                _Excel_Format_CouleurNegatif = DEFAUT_EXCEL_FORMAT_COULEURNEGATIF

            Case Else

                ' The pattern choice depends on the current culture of the running thread, not on
                ' the language argument.
                Dim lCurr As String = Globalization.CultureInfo.CurrentCulture.Name

                _Excel_Format_Jour = DEFAUT_EXCEL_FORMAT_JOUR_EN
                _Excel_Format_Mois = DEFAUT_EXCEL_FORMAT_MOIS_EN
                _Excel_Format_Annee = DEFAUT_EXCEL_FORMAT_ANNEE_EN

                _Excel_Format_CouleurNegatif = DEFAUT_EXCEL_FORMAT_COULEURNEGATIF_EN

                If lCurr = "en-US" Then
                    _Excel_Format_DateDefaut = DEFAUT_EXCEL_FORMAT_DATEDEFAUT_EN_US
                Else
                    _Excel_Format_DateDefaut = DEFAUT_EXCEL_FORMAT_DATEDEFAUT_EN
                End If

        End Select

        ' The result is always written to the user manager, never to the common one, and saved at
        ' once. A Save failure throws to the caller rather than setting Message_Erreur.
        With _oXmlManager_User
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_JOUR, _Excel_Format_Jour)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_MOIS, _Excel_Format_Mois)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_ANNEE, _Excel_Format_Annee)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_DATEDEFAUT, _Excel_Format_DateDefaut)
            .SetValue(SECTION_EXCEL, KEY_EXCEL_FORMAT_COULEURNEGATIF, _Excel_Format_CouleurNegatif)
            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Uses the same selection as Reset_Excel: exact "fr" gives the French upper-case letters, and
    ''' anything else gives the English set with a culture-dependent date pattern.
    ''' </summary>
    Public Sub Reset_OpenOffice(ByVal p_Language As String)

        Select Case p_Language

            Case "fr"

                _OpenOffice_Format_Jour = DEFAUT_OPENOFFICE_FORMAT_JOUR
                _OpenOffice_Format_Mois = DEFAUT_OPENOFFICE_FORMAT_MOIS
                _OpenOffice_Format_Annee = DEFAUT_OPENOFFICE_FORMAT_ANNEE
                _OpenOffice_Format_DateDefaut = DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT

            Case Else   ' Language "en"

                Dim lCurr As String = Globalization.CultureInfo.CurrentCulture.Name

                _OpenOffice_Format_Jour = DEFAUT_OPENOFFICE_FORMAT_JOUR_EN
                _OpenOffice_Format_Mois = DEFAUT_OPENOFFICE_FORMAT_MOIS_EN
                _OpenOffice_Format_Annee = DEFAUT_OPENOFFICE_FORMAT_ANNEE_EN

                If lCurr = "en-US" Then
                    _OpenOffice_Format_DateDefaut = DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT_EN_US
                Else
                    _OpenOffice_Format_DateDefaut = DEFAUT_OPENOFFICE_FORMAT_DATEDEFAUT_EN
                End If

        End Select

        ' As in Reset_Excel, the defaults go to the user manager and are saved immediately,
        ' outside any Try.
        With _oXmlManager_User
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_JOUR, _OpenOffice_Format_Jour)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_MOIS, _OpenOffice_Format_Mois)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_ANNEE, _OpenOffice_Format_Annee)
            .SetValue(SECTION_OPENOFFICE, KEY_OPENOFFICE_FORMAT_DATEDEFAUT, _OpenOffice_Format_DateDefaut)
            .Save()
        End With

    End Sub

#End Region '	Méthodes privées

End Class
