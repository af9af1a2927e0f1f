Option Explicit On
Option Strict On

Imports CalreVo.Kernel
Imports CalreVo.Controls
Imports Volume_Artios_Server

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Dispose receives True from an explicit Dispose call and False from the finalizer.
        ' Managed components are released only in the first case, because during finalization they
        ' may already have been collected.
        Try
            If disposing Then
                ' The check guards against components being Nothing, which it is when no
                ' container-owned component was created.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            ' This call sits in Finally so the base form still releases its window handle and
            ' child controls if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pic_son07 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son02 As System.Windows.Forms.Label
    Friend WithEvents pic_son02 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son06 As System.Windows.Forms.Label
    Friend WithEvents pic_son06 As System.Windows.Forms.PictureBox

#End Region

    ''' <summary>
    ''' These fields are declared outside the designer region, so regenerating the designer code
    ''' leaves them untouched. Boolean flags start False and object references start Nothing until
    ''' assigned.
    ''' </summary>
    Private _FormulaireCharge As Boolean
    Private _SaisieEnregistree As Boolean
    Private _ObservateurModifie As Boolean
    ''' <summary>
    ''' Until it is assigned, this holds the eModeSaisie member whose value is zero, or plain zero
    ''' if no member has that value.
    ''' </summary>
    Private _ModeSaisie As eModeSaisie
    Private _Btn_OK_clic As Boolean
    Private _Btn_Escape_clic As Boolean
    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings

    Private _oLocal As ClaLocalisation

    Private _DemAuto_Cle As String
    Private _DemAuto_Existe As Boolean
    ''' <summary>
    ''' A DataView sorts and filters its table without copying rows, so edits made through it change
    ''' the underlying DataTable.
    ''' </summary>
    Private _dv_ListeConfigArtios As DataView
    Private _dv_ListeObservateur As DataView
    ''' <summary>
    ''' This starts as Nothing. The = operator treats Nothing and an empty string as equal, whereas
    ''' String.Equals does not.
    ''' </summary>
    Private _Ancien_Language As String
    Private _DataConfigArtios As claDataConfigArtios

    ' Nom de l'entrée de DranoNex parmi les programmes lancés à l'ouverture de la session
    Private Const DEMAUTO_NOM As String = "DranoNex"
    Private Const PORT_DEFAUT As String = "15000"

#Region " Constructeur et initialisations "

    Public Sub New(ByVal p_Bag As claBag)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings

        ' Stays Inactive until Formulaire_Configurer sets the real mode.
        _ModeSaisie = eModeSaisie.Inactive
        Formulaire_Localiser()

    End Sub

    Private Sub Formulaire_Localiser()

        Text = _oLocal.GetText(Asy.IdRes, "_#0241", "Configuration de DranoNex")

        ' Boutons
        btn_OK.Text = _oLocal.GetText(Asy.IdRes, "_#0104", "OK")
        btn_Annuler.Text = _oLocal.GetText(Asy.IdRes, "_#0088", "Annuler")
        btn_test_cnx_VMC.Text = _oLocal.GetText(Asy.IdRes, "_#0106", "Tester la connexion")

        ' Onglet général
        ong_General.Text = _oLocal.GetText(Asy.IdRes, "_#0126", "Général")
        chk_Config_Utilisateur.LabelText = _oLocal.GetText(Asy.IdRes, "_#0242", "Utiliser une configuration spécifique pour cet utilisateur")
        lbl_Infos_Fichier_Commun.Text = _oLocal.GetText(Asy.IdRes, "_#0243", "Sinon, la configuration est commune à tous les utilisateurs du poste (répertoire %1).", claXmlIniManager.Get_CommonAppData_Path())
        lbl_Infos_Fichier_Introuvable.Text = _oLocal.GetText(Asy.IdRes, "_#0244", "Le fichier de configuration commun n'existe pas encore : il sera créé à l'enregistrement.")
        grp_General.Text = _oLocal.GetText(Asy.IdRes, "_#0245", "Paramètres du poste")
        chk_DemarrageAuto.LabelText = _oLocal.GetText(Asy.IdRes, "_#0246", "Démarrer DranoNex à l'ouverture de la session")
        chk_Num_Port_Serveur.LabelText = _oLocal.GetText(Asy.IdRes, "_#0247", "Port d'écoute (défaut %1)", PORT_DEFAUT)
        txt_Nom_Societe.LabelText = _oLocal.GetText(Asy.IdRes, "_#0248", "Nom de la société")
        txt_SMTP_Server.LabelText = _oLocal.GetText(Asy.IdRes, "_#0249", "Serveur SMTP")
        txt_SMTP_NumPort.LabelText = _oLocal.GetText(Asy.IdRes, "_#0250", "Port")
        cbo_Language.LabelText = _oLocal.GetText(Asy.IdRes, "_#0251", "Langue")
        grp_Utilisateur.Text = _oLocal.GetText(Asy.IdRes, "_#0252", "Utilisateur")
        lbl_Infos_Utilisateur.Text = _oLocal.GetText(Asy.IdRes, "_#0253", "Ces informations sont propres à l'utilisateur courant.")
        txt_User_Name.LabelText = _oLocal.GetText(Asy.IdRes, "_#0254", "Nom")
        txt_User_eMail.LabelText = _oLocal.GetText(Asy.IdRes, "_#0255", "Adresse e-mail")

        ' Onglet VoluEdit
        ong_VoluEdit.Text = "VoluEdit"
        chk_VoluEdit_Maj.LabelText = _oLocal.GetText(Asy.IdRes, "_#0256", "Mettre à jour le programme VoluEdit")
        txt_VoluEdit_Repertoire.LabelText = _oLocal.GetText(Asy.IdRes, "_#0257", "Répertoire de référence du programme")
        chk_VoluEdit_Documents.LabelText = _oLocal.GetText(Asy.IdRes, "_#0258", "Synchroniser les documents VoluEdit")
        txt_VoluEdit_Documents.LabelText = _oLocal.GetText(Asy.IdRes, "_#0259", "Répertoire de référence des documents")
        txt_VoluEdit_Catalogues.LabelText = _oLocal.GetText(Asy.IdRes, "_#0260", "Répertoire de référence des catalogues")
        txt_VoluEdit_Editions.LabelText = _oLocal.GetText(Asy.IdRes, "_#0261", "Répertoire de référence des éditions")

        ' Onglet Genero
        ong_Genero.Text = "Genero"
        chk_Genero_Maj.LabelText = _oLocal.GetText(Asy.IdRes, "_#0262", "Synchroniser les images et icônes Genero")
        txt_Genero_Reference.LabelText = _oLocal.GetText(Asy.IdRes, "_#0263", "Répertoire de référence")
        txt_Genero_Pics.LabelText = _oLocal.GetText(Asy.IdRes, "_#0264", "Répertoire local des images et icônes")

        ' Onglet Artios
        ong_Artios.Text = "Artios"
        chk_ActiverArtios.LabelText = _oLocal.GetText(Asy.IdRes, "_#0265", "Activer l'interface Artios")
        txt_RepertoireArtios.LabelText = _oLocal.GetText(Asy.IdRes, "_#0266", "Répertoire des configurations")
        ts_label_ListeConfigArtios_Titre.Text = _oLocal.GetText(Asy.IdRes, "_#0267", "Environnements Artios")
        ts_btn_ListeConfigArtios_Nouveau.Text = _oLocal.GetText(Asy.IdRes, "_#0131", "Nouveau")
        ts_btn_ListeConfigArtios_Dupliquer.Text = _oLocal.GetText(Asy.IdRes, "_#0132", "Dupliquer")
        ts_btn_ListeConfigArtios_Modifier.Text = _oLocal.GetText(Asy.IdRes, "_#0133", "Modifier")
        ts_btn_ListeConfigArtios_Supprimer.Text = _oLocal.GetText(Asy.IdRes, "_#0134", "Supprimer")
        ts_pop_ListeConfigArtios_Nouveau.Text = _oLocal.GetText(Asy.IdRes, "_#0131", "Nouveau") & "..."
        ts_pop_ListeConfigArtios_Dupliquer.Text = _oLocal.GetText(Asy.IdRes, "_#0132", "Dupliquer") & "..."
        ts_pop_ListeConfigArtios_Modifier.Text = _oLocal.GetText(Asy.IdRes, "_#0133", "Modifier") & "..."
        ts_pop_ListeConfigArtios_Supprimer.Text = _oLocal.GetText(Asy.IdRes, "_#0134", "Supprimer")

        ' Onglet Tableur
        ong_Excel.Text = _oLocal.GetText(Asy.IdRes, "_#0268", "Tableur")
        grp_Tableur.Text = _oLocal.GetText(Asy.IdRes, "_#0269", "Tableur utilisé")
        rad_Excel.Text = "Microsoft Excel"
        rad_OpenOffice.Text = "OpenOffice Calc"
        grp_Excel.Text = "Microsoft Excel"
        grp_oo.Text = "OpenOffice Calc"
        txt_Excel_Jour.LabelText = _oLocal.GetText(Asy.IdRes, "_#0270", "Jour")
        txt_Excel_Mois.LabelText = _oLocal.GetText(Asy.IdRes, "_#0271", "Mois")
        txt_Excel_Annee.LabelText = _oLocal.GetText(Asy.IdRes, "_#0272", "Année")
        txt_Excel_DateDefaut.LabelText = _oLocal.GetText(Asy.IdRes, "_#0273", "Format de date")
        txt_Excel_CouleurNegatif.LabelText = _oLocal.GetText(Asy.IdRes, "_#0274", "Couleur des nombres négatifs")
        txt_OpenOffice_Jour.LabelText = txt_Excel_Jour.LabelText
        txt_OpenOffice_Mois.LabelText = txt_Excel_Mois.LabelText
        txt_OpenOffice_Annee.LabelText = txt_Excel_Annee.LabelText
        txt_OpenOffice_DateDefaut.LabelText = txt_Excel_DateDefaut.LabelText
        grp_MultiPoste.Text = _oLocal.GetText(Asy.IdRes, "_#0275", "Multi-poste")
        chk_Tableur_Relais.LabelText = _oLocal.GetText(Asy.IdRes, "_#0276", "Relayer les exports vers DranoNex sur le poste client")
        grp_Excel_Macro.Text = _oLocal.GetText(Asy.IdRes, "_#0277", "Macro Excel")
        txt_Excel_Macro_Fichier.LabelText = _oLocal.GetText(Asy.IdRes, "_#0278", "Fichier de macros")
        grp_Tableur_Fichier.Text = _oLocal.GetText(Asy.IdRes, "_#0279", "Fichiers produits")
        txt_Tableur_Repertoire_Sortie.LabelText = _oLocal.GetText(Asy.IdRes, "_#0280", "Répertoire de sortie")

        ' Onglet Observateur
        ong_Observateur.Text = _oLocal.GetText(Asy.IdRes, "_#0281", "Observateur")
        txt_PDFReader_Path.LabelText = _oLocal.GetText(Asy.IdRes, "_#0282", "Programme de lecture PDF")
        ts_label_ListeObservateur_Titre.Text = _oLocal.GetText(Asy.IdRes, "_#0283", "Répertoires surveillés")
        ts_btn_ListeObservateur_Nouveau.Text = ts_btn_ListeConfigArtios_Nouveau.Text
        ts_btn_ListeObservateur_Dupliquer.Text = ts_btn_ListeConfigArtios_Dupliquer.Text
        ts_btn_ListeObservateur_Modifier.Text = ts_btn_ListeConfigArtios_Modifier.Text
        ts_btn_ListeObservateur_Supprimer.Text = ts_btn_ListeConfigArtios_Supprimer.Text
        ts_pop_ListeObservateur_Nouveau.Text = ts_pop_ListeConfigArtios_Nouveau.Text
        ts_pop_ListeObservateur_Dupliquer.Text = ts_pop_ListeConfigArtios_Dupliquer.Text
        ts_pop_ListeObservateur_Modifier.Text = ts_pop_ListeConfigArtios_Modifier.Text
        ts_pop_ListeObservateur_Supprimer.Text = ts_pop_ListeConfigArtios_Supprimer.Text

        ' Onglet Sons : le numéro de chaque son est celui de la demande 200 (#01 à #10).
        ong_Sons.Text = _oLocal.GetText(Asy.IdRes, "_#0284", "Sons")
        For Each v_Label As Label In New Label() {lbl_son01, lbl_son02, lbl_son03, lbl_son04, lbl_son05, lbl_son06, lbl_son07, lbl_son08, lbl_son09, lbl_son10}
            v_Label.Text = _oLocal.GetText(Asy.IdRes, "_#0285", "Son %1", "#" & v_Label.Name.Substring(7))
        Next

    End Sub

    ''' <summary>
    ''' Each checkbox governs the boxes below it: they are editable only while it is ticked. An
    ''' unticked port box shows the default port, which is also what the save stores.
    ''' </summary>
    Private Sub Formulaire_Agencer()

        txt_Num_Port_Serveur.ReadOnly = Not chk_Num_Port_Serveur.Checked
        If Not chk_Num_Port_Serveur.Checked Then
            txt_Num_Port_Serveur.BoxText = PORT_DEFAUT
        End If

        ' The common-file notes only matter while the settings are shared.
        lbl_Infos_Fichier_Commun.Visible = Not chk_Config_Utilisateur.Checked
        lbl_Infos_Fichier_Introuvable.Visible = Not chk_Config_Utilisateur.Checked AndAlso Not _oBag.UserGlobalSettings.Flag_Fichier_Commun_Existe

        txt_VoluEdit_Repertoire.ReadOnly = Not chk_VoluEdit_Maj.Checked
        txt_VoluEdit_Documents.ReadOnly = Not chk_VoluEdit_Documents.Checked
        txt_VoluEdit_Catalogues.ReadOnly = Not chk_VoluEdit_Documents.Checked
        txt_VoluEdit_Editions.ReadOnly = Not chk_VoluEdit_Documents.Checked

        txt_Genero_Reference.ReadOnly = Not chk_Genero_Maj.Checked
        txt_Genero_Pics.ReadOnly = Not chk_Genero_Maj.Checked

        txt_RepertoireArtios.ReadOnly = Not chk_ActiverArtios.Checked
        ts_bar_ListeConfigArtios.Enabled = chk_ActiverArtios.Checked
        gri_ListeConfigArtios.Enabled = chk_ActiverArtios.Checked

        btn_test_cnx_VMC.Enabled = chk_Tableur_Relais.Checked

    End Sub

    ''' <summary>
    ''' Called before the form is shown. Loads the current settings, then applies the states that
    ''' depend on the checkboxes. Returns True in every case.
    ''' </summary>
    Public Function Formulaire_Configurer(ByVal p_Mode As eModeSaisie) As Boolean
        _ModeSaisie = p_Mode

        Formulaire_Saisie_Charger()

        Formulaire_Agencer()
        ' Set only now, so that the CheckedChanged raised by the load do not rearrange the form
        ' before every value is in place.
        _FormulaireCharge = True
        _SaisieEnregistree = False
        _ObservateurModifie = False
        Return True
    End Function

    ''' <summary>
    ''' True once OK has saved a change of the observer's settings (folders or PDF reader): frmMain
    ''' then restarts the observer.
    ''' </summary>
    Public ReadOnly Property Observateur_Modifie() As Boolean
        Get
            Return _ObservateurModifie AndAlso _SaisieEnregistree
        End Get
    End Property

#End Region

#Region " Chargement et enregistrement de la saisie "

    Private Sub Formulaire_Saisie_Charger()
        Dim v_oReg As New ClaRegistryBase

        With _oBag.UserGlobalSettings
            ' Général
            chk_Config_Utilisateur.Checked = .Vmc_User_Settings
            txt_Num_Port_Serveur.BoxText = CStr(.Vmc_Listening_port)
            ' The port box is ticked only when the port differs from the default.
            chk_Num_Port_Serveur.Checked = CStr(.Vmc_Listening_port) <> PORT_DEFAUT
            txt_Nom_Societe.BoxText = .Vmc_Nom_Societe
            txt_SMTP_Server.BoxText = .Vmc_SMTP_Server
            txt_SMTP_NumPort.BoxText = CStr(.Vmc_SMTP_NumPort)
            txt_User_Name.BoxText = .Vmc_User_Name
            txt_User_eMail.BoxText = .Vmc_User_eMail

            ' VoluEdit
            chk_VoluEdit_Maj.Checked = .VoluEdit_Update
            txt_VoluEdit_Repertoire.BoxText = .VoluEdit_Update_Directory
            chk_VoluEdit_Documents.Checked = .VoluEdit_Documents_Update
            txt_VoluEdit_Documents.BoxText = .VoluEdit_DVE_Update_Directory
            txt_VoluEdit_Catalogues.BoxText = .VoluEdit_CVE_Update_Directory
            txt_VoluEdit_Editions.BoxText = .VoluEdit_EVE_Update_Directory

            ' Genero : la référence est la source de la synchronisation, les images la destination.
            chk_Genero_Maj.Checked = .Genero_Update
            txt_Genero_Reference.BoxText = .Genero_Source_Directory
            txt_Genero_Pics.BoxText = .Genero_Destination_Directory

            ' Artios
            chk_ActiverArtios.Checked = .Artios_Enable
            txt_RepertoireArtios.BoxText = .Artios_Config_Directory

            ' Tableur
            rad_Excel.Checked = .Tableur_Logiciel = eLogiciel.Excel
            rad_OpenOffice.Checked = .Tableur_Logiciel = eLogiciel.OpenOfficeCalc
            txt_Excel_Jour.BoxText = .Excel_Format_Jour
            txt_Excel_Mois.BoxText = .Excel_Format_Mois
            txt_Excel_Annee.BoxText = .Excel_Format_Annee
            txt_Excel_DateDefaut.BoxText = .Excel_Format_DateDefaut
            txt_Excel_CouleurNegatif.BoxText = .Excel_Format_CouleurNegatif
            txt_Excel_Macro_Fichier.BoxText = .Excel_Macro_Fichier
            txt_OpenOffice_Jour.BoxText = .OpenOffice_Format_Jour
            txt_OpenOffice_Mois.BoxText = .OpenOffice_Format_Mois
            txt_OpenOffice_Annee.BoxText = .OpenOffice_Format_Annee
            txt_OpenOffice_DateDefaut.BoxText = .OpenOffice_Format_DateDefaut
            chk_Tableur_Relais.Checked = .Tableur_Relais
            txt_Tableur_Repertoire_Sortie.BoxText = .Tableur_Output_Directory

            ' Observateur
            txt_PDFReader_Path.BoxText = .Observateur_PDFReader_Path
        End With

        ' La langue est celle de la localisation en cours.
        _Ancien_Language = _oLocal.Language
        cbo_Language.SelectedKey = _oLocal.Language

        ' Démarrage automatique : l'entrée de DranoNex parmi les programmes lancés à l'ouverture
        ' de la session de l'utilisateur.
        _DemAuto_Cle = "Software\Microsoft\Windows\CurrentVersion\Run"
        _DemAuto_Existe = v_oReg.ReadValue(Microsoft.Win32.Registry.CurrentUser, _DemAuto_Cle, DEMAUTO_NOM, "") <> ""
        chk_DemarrageAuto.Checked = _DemAuto_Existe

        Artios_Liste_Charger(True)
        Observateur_Liste_Charger()

    End Sub

    ''' <summary>
    ''' Copies every box into claUserGlobalSettings and saves it, to the user's own file or to the
    ''' common file as chk_Config_Utilisateur says. On a failed save the message is shown and False
    ''' keeps the dialog open.
    ''' </summary>
    Private Function Formulaire_Saisie_Enregistrer() As Boolean
        Dim v_Enregistre As Boolean = False
        Dim v_Message_Erreur As String = ""

        With _oBag.UserGlobalSettings
            ' The PDF reader belongs to the observer's settings, as do its folders.
            If .Observateur_PDFReader_Path <> txt_PDFReader_Path.BoxText Then _ObservateurModifie = True

            ' Général
            .Vmc_User_Settings = chk_Config_Utilisateur.Checked
            If chk_Num_Port_Serveur.Checked Then
                .Vmc_Listening_port = CInt(Val(txt_Num_Port_Serveur.BoxText))
            Else
                .Vmc_Listening_port = CInt(PORT_DEFAUT)
            End If
            .Vmc_Nom_Societe = txt_Nom_Societe.BoxText
            .Vmc_SMTP_Server = txt_SMTP_Server.BoxText
            .Vmc_SMTP_NumPort = CInt(Val(txt_SMTP_NumPort.BoxText))
            .Vmc_User_Name = txt_User_Name.BoxText
            .Vmc_User_eMail = txt_User_eMail.BoxText

            ' VoluEdit
            .VoluEdit_Update = chk_VoluEdit_Maj.Checked
            .VoluEdit_Update_Directory = txt_VoluEdit_Repertoire.BoxText
            .VoluEdit_Documents_Update = chk_VoluEdit_Documents.Checked
            .VoluEdit_DVE_Update_Directory = txt_VoluEdit_Documents.BoxText
            .VoluEdit_CVE_Update_Directory = txt_VoluEdit_Catalogues.BoxText
            .VoluEdit_EVE_Update_Directory = txt_VoluEdit_Editions.BoxText

            ' Genero
            .Genero_Update = chk_Genero_Maj.Checked
            .Genero_Source_Directory = txt_Genero_Reference.BoxText
            .Genero_Destination_Directory = txt_Genero_Pics.BoxText

            ' Artios
            .Artios_Enable = chk_ActiverArtios.Checked
            .Artios_Config_Directory = txt_RepertoireArtios.BoxText

            ' Tableur
            If rad_OpenOffice.Checked Then
                .Tableur_Logiciel = eLogiciel.OpenOfficeCalc
            Else
                .Tableur_Logiciel = eLogiciel.Excel
            End If
            .Excel_Format_Jour = txt_Excel_Jour.BoxText
            .Excel_Format_Mois = txt_Excel_Mois.BoxText
            .Excel_Format_Annee = txt_Excel_Annee.BoxText
            .Excel_Format_DateDefaut = txt_Excel_DateDefaut.BoxText
            .Excel_Format_CouleurNegatif = txt_Excel_CouleurNegatif.BoxText
            .Excel_Macro_Fichier = txt_Excel_Macro_Fichier.BoxText
            .OpenOffice_Format_Jour = txt_OpenOffice_Jour.BoxText
            .OpenOffice_Format_Mois = txt_OpenOffice_Mois.BoxText
            .OpenOffice_Format_Annee = txt_OpenOffice_Annee.BoxText
            .OpenOffice_Format_DateDefaut = txt_OpenOffice_DateDefaut.BoxText
            .Tableur_Relais = chk_Tableur_Relais.Checked
            .Tableur_Output_Directory = txt_Tableur_Repertoire_Sortie.BoxText

            ' Observateur (les répertoires sont déjà dans dsConfigObservateur)
            .Observateur_PDFReader_Path = txt_PDFReader_Path.BoxText

            ' Save returns False on a failed write, but the keys it sets are written at once by the
            ' settings manager, whose failure comes as an exception.
            Try
                v_Enregistre = .Save()
                v_Message_Erreur = .Message_Erreur
            Catch Ex As Exception
                v_Message_Erreur = Ex.Message
            End Try
            If Not v_Enregistre Then
                MsgBox(_oLocal.GetText(Asy.IdRes, "_#0438", "L'écriture du fichier de configuration a échoué") & " : " & vbCrLf & v_Message_Erreur, MsgBoxStyle.Critical, Me.Text)
                Return False
            End If
        End With

        Demarrage_Auto_Enregistrer()

        ' A new language is kept by the localisation. The screens already built keep their texts
        ' until the next start.
        If cbo_Language.SelectedKey <> _Ancien_Language Then
            _oLocal.Language = cbo_Language.SelectedKey
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0286", "La nouvelle langue sera prise en compte au prochain démarrage de DranoNex."), MsgBoxStyle.Information, Me.Text)
        End If

        _SaisieEnregistree = True
        Return True

    End Function

    ''' <summary>
    ''' Annuler: nothing is written, and the settings object is reloaded from its files. This drops
    ''' the edits of the observer list and the Artios folder taken by txt_RepertoireArtios.Validated,
    ''' whose environments are then reloaded from the saved folder. The box gets the saved folder
    ''' back, so a Validated raised while the form closes changes nothing.
    ''' </summary>
    Private Sub Formulaire_Saisie_Annuler()
        Dim v_Repertoire As String = _oBag.UserGlobalSettings.Artios_Config_Directory

        _oBag.UserGlobalSettings.Load()
        txt_RepertoireArtios.BoxText = _oBag.UserGlobalSettings.Artios_Config_Directory
        _ObservateurModifie = False
        If v_Repertoire <> _oBag.UserGlobalSettings.Artios_Config_Directory Then
            Artios_Liste_Charger(True)
        End If
    End Sub

    ''' <summary>
    ''' Adds or removes DranoNex's entry (the program started with /background) among the programs
    ''' the user's session starts, when the box differs from what the registry held.
    ''' </summary>
    Private Sub Demarrage_Auto_Enregistrer()
        If chk_DemarrageAuto.Checked = _DemAuto_Existe Then Exit Sub

        Try
            Using v_Cle As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(_DemAuto_Cle)
                If chk_DemarrageAuto.Checked Then
                    v_Cle.SetValue(DEMAUTO_NOM, """" & Application.ExecutablePath & """ /background")
                Else
                    v_Cle.DeleteValue(DEMAUTO_NOM, False)
                End If
            End Using
            _DemAuto_Existe = chk_DemarrageAuto.Checked
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

#Region " Liste des environnements Artios "

    ''' <summary>
    ''' With p_Recharger, the environments are first read again from the folder of the settings.
    ''' </summary>
    Private Sub Artios_Liste_Charger(ByVal p_Recharger As Boolean)
        If p_Recharger Then
            ' Unbound first, as before any change of the table's rows: under Mono, a DataGrid whose
            ' list gets rows while it is bound stops following the clicks.
            gri_ListeConfigArtios.DataSource = Nothing
            _DataConfigArtios = New claDataConfigArtios(_oBag.UserGlobalSettings.Artios_Config_Directory)
            _DataConfigArtios.Load(_oBag.dsConfigArtios)
            _oBag.Flag_dsConfigArtios_Modifie = True
        End If

        _dv_ListeConfigArtios = New DataView
        With _dv_ListeConfigArtios
            .Table = _oBag.dsConfigArtios.CONFIG_ARTIOS
            .Sort = _oBag.dsConfigArtios.CONFIG_ARTIOS.NUM_CONFIGColumn.ColumnName
            ' Rows are added through frmArtiosConfiguration only; an empty list that allowed new rows
            ' would make the read-only grid edit a row it does not have when it takes the focus.
            .AllowNew = False
        End With

        Liste_Init_Grille(gri_ListeConfigArtios, _oBag.dsConfigArtios.CONFIG_ARTIOS.TableName,
                          ("#", _oBag.dsConfigArtios.CONFIG_ARTIOS.NUM_CONFIGColumn.ColumnName, 40, False),
                          (_oLocal.GetText(Asy.IdRes, "_#0110", "Nom de l'environnement"), _oBag.dsConfigArtios.CONFIG_ARTIOS.NOM_ENVColumn.ColumnName, 200, True),
                          (_oLocal.GetText(Asy.IdRes, "_#0111", "Machine hôte (hostname)"), _oBag.dsConfigArtios.CONFIG_ARTIOS.VOLUME_HOSTNAMEColumn.ColumnName, 200, False),
                          (_oLocal.GetText(Asy.IdRes, "_#0116", "Nom du serveur (ou adresse IP)"), _oBag.dsConfigArtios.CONFIG_ARTIOS.ARTIOS_HOSTNAMEColumn.ColumnName, 200, False))
        With gri_ListeConfigArtios
            .DataSource = _dv_ListeConfigArtios
            .DataMember = "" ' Rafraîchit la grille quand elle a déjà été liée une fois.
            If _dv_ListeConfigArtios.Count > 0 Then .Select(0)
        End With
    End Sub

    ''' <summary>
    ''' Table style of the two lists: read-only, solid lines, column headers and no row headers; one
    ''' column per (header, field, width, autosize), drawn in the grid's row colours.
    ''' </summary>
    Private Shared Sub Liste_Init_Grille(ByVal p_Grille As VSDataGrid, ByVal p_Table As String, ByVal ParamArray p_Colonnes() As (Entete As String, Champ As String, Largeur As Integer, Autosize As Boolean))
        Dim v_TableStyle As New DataGridTableStyle
        Dim i_Column As Integer = 0
        Dim v_tab_Columns(p_Colonnes.Length - 1) As VSDataGridTextBoxColumn

        For i_Column = 0 To p_Colonnes.Length - 1
            v_tab_Columns(i_Column) = New VSDataGridTextBoxColumn(i_Column)
            AddHandler v_tab_Columns(i_Column).CellFormat, Sub(sender As Object, e As VSFormatCellEventArgs) p_Grille.SetRowBrushes(e)
        Next

        p_Grille.TableStyles.Clear()
        With v_TableStyle
            .GridColumnStyles.AddRange(v_tab_Columns)
            .GridLineStyle = DataGridLineStyle.Solid
            .MappingName = p_Table
            .ReadOnly = True
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .AllowSorting = False
        End With

        p_Grille.TableStyles.Add(v_TableStyle)
        For i_Column = 0 To p_Colonnes.Length - 1
            With v_tab_Columns(i_Column)
                .HeaderText = p_Colonnes(i_Column).Entete
                .MappingName = p_Colonnes(i_Column).Champ
                .Width = p_Colonnes(i_Column).Largeur
                .Autosize = p_Colonnes(i_Column).Autosize
            End With
        Next
        p_Grille.CalcAutosize()
    End Sub

    Private Sub Artios_Config_Nouveau()
        Dim v_Form As New frmArtiosConfiguration(_oBag)

        v_Form.Formulaire_Configurer(eModeSaisie.Creation, 0)
        gri_ListeConfigArtios.DataSource = Nothing ' The form reloads dsConfigArtios.
        v_Form.ShowDialog()
        v_Form.Dispose()
        Artios_Liste_Charger(False)
    End Sub

    Private Sub Artios_Config_Modifier(ByVal p_Dupliquer As Boolean)
        Dim v_Form As frmArtiosConfiguration
        Dim v_Mode As eModeSaisie
        Dim v_Num_Config As Integer

        If gri_ListeConfigArtios.CurrentRowIndex = -1 Then Exit Sub

        If p_Dupliquer Then
            v_Mode = eModeSaisie.Duplication
        Else
            v_Mode = eModeSaisie.Modification
        End If
        v_Num_Config = CType(_dv_ListeConfigArtios(gri_ListeConfigArtios.CurrentRowIndex).Row, dsConfigArtios0.CONFIG_ARTIOSRow).NUM_CONFIG

        v_Form = New frmArtiosConfiguration(_oBag)
        v_Form.Formulaire_Configurer(v_Mode, v_Num_Config)
        gri_ListeConfigArtios.DataSource = Nothing ' The form reloads dsConfigArtios.
        v_Form.ShowDialog()
        v_Form.Dispose()
        Artios_Liste_Charger(False)
    End Sub

    Private Sub Artios_Config_Supprimer()
        Dim v_Row As dsConfigArtios0.CONFIG_ARTIOSRow

        ' Demande si l'utilisateur est sûr de vouloir supprimer l'environnement sélectionné.
        If gri_ListeConfigArtios.CurrentRowIndex = -1 Then Exit Sub
        v_Row = CType(_dv_ListeConfigArtios(gri_ListeConfigArtios.CurrentRowIndex).Row, dsConfigArtios0.CONFIG_ARTIOSRow)
        If MsgBox(_oLocal.GetText(Asy.IdRes, "_#0287", "Êtes-vous sûr de vouloir supprimer l'environnement Artios '%1' ?", v_Row.NOM_ENV), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, _oLocal.GetText(Asy.IdRes, "_#0288", "Suppression d'un environnement Artios")) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Suppression du fichier de l'environnement (config_artios_NNN.xml, le nom que lui donne
        ' claDataConfigArtios), puis rechargement de la liste depuis le répertoire.
        Try
            IO.File.Delete(IO.Path.Combine(_oBag.UserGlobalSettings.Artios_Config_Directory, "config_artios_" & v_Row.NUM_CONFIG.ToString("000") & ".xml"))
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
        Artios_Liste_Charger(True)
    End Sub

#End Region

#Region " Liste de l'observateur de répertoires "

    Private Sub Observateur_Liste_Charger()
        _dv_ListeObservateur = New DataView
        With _dv_ListeObservateur
            .Table = _oBag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur
            .Sort = "num_config"
            .AllowNew = False ' Rows are added through frmConfigObservateur only.
        End With

        Liste_Init_Grille(gri_ListeObservateur, _dv_ListeObservateur.Table.TableName,
                          ("#", "num_config", 40, False),
                          (_oLocal.GetText(Asy.IdRes, "_#0289", "Répertoire"), "directory", 300, True),
                          (_oLocal.GetText(Asy.IdRes, "_#0290", "Masque"), "file_mask", 100, False),
                          (_oLocal.GetText(Asy.IdRes, "_#0440", "Imprimante"), "printer_name", 200, False))
        With gri_ListeObservateur
            .DataSource = _dv_ListeObservateur
            .DataMember = "" ' Rafraîchit la grille quand elle a déjà été liée une fois.
            If _dv_ListeObservateur.Count > 0 Then .Select(0)
        End With
    End Sub

    ''' <summary>
    ''' Opens the row editor. Creation passes no number; duplication and modification pass the
    ''' num_config of the selected row. A row saved by the editor marks the observer as changed.
    ''' </summary>
    Private Sub Observateur_Config_Editer(ByVal p_Mode As eModeSaisie)
        Dim v_Form As frmConfigObservateur
        Dim v_Num_Config As Integer = 0

        If p_Mode <> eModeSaisie.Creation Then
            If gri_ListeObservateur.CurrentRowIndex = -1 Then Exit Sub
            v_Num_Config = CInt(_dv_ListeObservateur(gri_ListeObservateur.CurrentRowIndex).Row("num_config"))
        End If

        v_Form = New frmConfigObservateur(_oBag)
        v_Form.Formulaire_Configurer(p_Mode, v_Num_Config)
        gri_ListeObservateur.DataSource = Nothing ' See Artios_Liste_Charger.
        If v_Form.ShowDialog() = Windows.Forms.DialogResult.OK Then _ObservateurModifie = True
        v_Form.Dispose()
        Observateur_Liste_Charger()
    End Sub

    Private Sub Observateur_Config_Supprimer()
        Dim v_Row As DataRow

        If gri_ListeObservateur.CurrentRowIndex = -1 Then Exit Sub
        v_Row = _dv_ListeObservateur(gri_ListeObservateur.CurrentRowIndex).Row
        If MsgBox(_oLocal.GetText(Asy.IdRes, "_#0441", "Êtes-vous sûr de ne plus surveiller le répertoire '%1' ?", CStr(v_Row("directory"))), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, _oLocal.GetText(Asy.IdRes, "_#0442", "Suppression d'un répertoire surveillé")) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The row leaves the table at once; OK saves the table, Annuler reloads it from the file.
        gri_ListeObservateur.DataSource = Nothing ' See Artios_Liste_Charger.
        v_Row.Table.Rows.Remove(v_Row)
        _ObservateurModifie = True
        Observateur_Liste_Charger()
    End Sub

#End Region

#Region " Evénements du formulaire "

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' KeyPreview is on, so Escape reaches the form even while a field has focus.
        If e.KeyCode = Keys.Escape Then
            _Btn_Escape_clic = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Every way of closing comes through here. Only OK saves, and a failed save cancels the
    ''' close. Any other close undoes the edits.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not _Btn_OK_clic Then
            If Not _SaisieEnregistree Then Formulaire_Saisie_Annuler()
            Me.DialogResult = If(_SaisieEnregistree, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Cancel)
        ElseIf Formulaire_Saisie_Enregistrer() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            _Btn_OK_clic = False
            e.Cancel = True
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        _Btn_OK_clic = True
        Me.Close()
    End Sub

    Private Sub btn_Annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Annuler.Click
        _Btn_Escape_clic = True
        Me.Close()
    End Sub

    Private Sub chk_xxx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_Num_Port_Serveur.CheckedChanged, chk_Config_Utilisateur.CheckedChanged, chk_VoluEdit_Maj.CheckedChanged, chk_VoluEdit_Documents.CheckedChanged, chk_Genero_Maj.CheckedChanged, chk_ActiverArtios.CheckedChanged, chk_Tableur_Relais.CheckedChanged
        If _FormulaireCharge Then Formulaire_Agencer()
    End Sub

    Private Sub btn_test_cnx_VMC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_test_cnx_VMC.Click
        Dim v_Relais As New claClientRelais(_oBag, Nothing)
        Dim v_Reussi As Boolean

        ' DoEvents lets the wait cursor appear before the connection test blocks the UI thread.
        Application.UseWaitCursor = True
        Application.DoEvents()
        v_Reussi = v_Relais.Tester_Connexion()
        Application.UseWaitCursor = False

        If v_Reussi Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0187", "Connexion réussie."), MsgBoxStyle.Information, Me.Text)
        Else
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0443", "La connexion a échoué.") & vbCrLf & v_Relais.Message_Erreur, MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' The Tag of each picture holds its sound's number: the picture of sound N plays
    ''' sons\sonNN.wav, the file that request 200 plays for #NN.
    ''' </summary>
    Private Sub pic_son_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_son01.Click, pic_son02.Click, pic_son03.Click, pic_son04.Click, pic_son05.Click, pic_son06.Click, pic_son07.Click, pic_son08.Click, pic_son09.Click, pic_son10.Click
        Dim v_Fichier As String = My.Application.Info.DirectoryPath & "\sons\" & String.Format("son{0:00}.wav", CInt(CType(sender, PictureBox).Tag))

        If Not My.Computer.FileSystem.FileExists(v_Fichier) Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0444", "Le fichier son '%1' n'existe pas.", v_Fichier), MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        Try
            My.Computer.Audio.Play(v_Fichier, AudioPlayMode.Background)
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

#Region " Evénements des zones de saisie "

    ''' <summary>
    ''' Opens the folder dialog on the box's folder and puts the chosen folder in the box. Returns
    ''' True when a folder was chosen.
    ''' </summary>
    Private Function Choisir_Repertoire(ByVal p_Zone As VSTextBox) As Boolean
        Dim v_FolderBrowserDialog As New FolderBrowserDialog
        v_FolderBrowserDialog.SelectedPath = p_Zone.BoxText
        v_FolderBrowserDialog.Description = p_Zone.LabelText
        If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            p_Zone.BoxText = v_FolderBrowserDialog.SelectedPath
            Return True
        End If
        Return False
    End Function

    Private Sub Choisir_Fichier(ByVal p_Zone As VSTextBox, ByVal p_Filtre As String)
        Dim v_OpenFileDialog As New OpenFileDialog
        v_OpenFileDialog.FileName = p_Zone.BoxText
        v_OpenFileDialog.Title = p_Zone.LabelText
        v_OpenFileDialog.Filter = p_Filtre
        If v_OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            p_Zone.BoxText = v_OpenFileDialog.FileName
        End If
    End Sub

    ' Choosing a folder for a box ticks its checkbox, which makes the box editable.
    Private Sub txt_VoluEdit_Repertoire_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoluEdit_Repertoire.RightButtonClick
        If Choisir_Repertoire(txt_VoluEdit_Repertoire) Then chk_VoluEdit_Maj.Checked = True
    End Sub

    Private Sub txt_VoluEdit_Documents_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoluEdit_Documents.RightButtonClick
        If Choisir_Repertoire(txt_VoluEdit_Documents) Then chk_VoluEdit_Documents.Checked = True
    End Sub

    Private Sub txt_VoluEdit_Catalogues_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoluEdit_Catalogues.RightButtonClick
        If Choisir_Repertoire(txt_VoluEdit_Catalogues) Then chk_VoluEdit_Documents.Checked = True
    End Sub

    Private Sub txt_VoluEdit_Editions_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoluEdit_Editions.RightButtonClick
        If Choisir_Repertoire(txt_VoluEdit_Editions) Then chk_VoluEdit_Documents.Checked = True
    End Sub

    Private Sub txt_Genero_Reference_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Genero_Reference.RightButtonClick
        If Choisir_Repertoire(txt_Genero_Reference) Then chk_Genero_Maj.Checked = True
    End Sub

    Private Sub txt_Genero_Pics_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Genero_Pics.RightButtonClick
        If Choisir_Repertoire(txt_Genero_Pics) Then chk_Genero_Maj.Checked = True
    End Sub

    Private Sub txt_RepertoireArtios_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RepertoireArtios.RightButtonClick
        If Choisir_Repertoire(txt_RepertoireArtios) Then
            chk_ActiverArtios.Checked = True
            Artios_Repertoire_Changer()
        End If
    End Sub

    Private Sub txt_Tableur_Repertoire_Sortie_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tableur_Repertoire_Sortie.RightButtonClick
        Choisir_Repertoire(txt_Tableur_Repertoire_Sortie)
    End Sub

    Private Sub txt_Excel_Macro_Fichier_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Excel_Macro_Fichier.RightButtonClick
        Choisir_Fichier(txt_Excel_Macro_Fichier, "Excel (*.xls;*.xlsm;*.xla;*.xlam)|*.xls;*.xlsm;*.xla;*.xlam|*.*|*.*")
    End Sub

    Private Sub txt_PDFReader_Path_RightButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PDFReader_Path.RightButtonClick
        Choisir_Fichier(txt_PDFReader_Path, "*.exe|*.exe|*.*|*.*")
    End Sub

    Private Sub txt_RepertoireArtios_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RepertoireArtios.Validated
        Artios_Repertoire_Changer()
    End Sub

    ''' <summary>
    ''' A new Artios folder loads its environments into the list. The folder goes into the settings
    ''' at once, because frmArtiosConfiguration writes to the folder of the settings; Annuler
    ''' reloads the saved one.
    ''' </summary>
    Private Sub Artios_Repertoire_Changer()
        If txt_RepertoireArtios.BoxText = _oBag.UserGlobalSettings.Artios_Config_Directory Then Exit Sub
        _oBag.UserGlobalSettings.Artios_Config_Directory = txt_RepertoireArtios.BoxText
        Artios_Liste_Charger(True)
    End Sub

#End Region

#Region " Evénements des listes "

    Private Sub ts_btn_ListeConfigArtios_Nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeConfigArtios_Nouveau.Click, ts_pop_ListeConfigArtios_Nouveau.Click
        Artios_Config_Nouveau()
    End Sub

    Private Sub ts_btn_ListeConfigArtios_Dupliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeConfigArtios_Dupliquer.Click, ts_pop_ListeConfigArtios_Dupliquer.Click
        Artios_Config_Modifier(True)
    End Sub

    Private Sub ts_btn_ListeConfigArtios_Modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeConfigArtios_Modifier.Click, ts_pop_ListeConfigArtios_Modifier.Click
        Artios_Config_Modifier(False)
    End Sub

    Private Sub ts_btn_ListeConfigArtios_Supprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeConfigArtios_Supprimer.Click, ts_pop_ListeConfigArtios_Supprimer.Click
        Artios_Config_Supprimer()
    End Sub

    Private Sub gri_ListeConfigArtios_DoubleClick(ByVal sender As Object, ByVal e As VSCellPositionEventArgs) Handles gri_ListeConfigArtios.DoubleClick
        Artios_Config_Modifier(False)
    End Sub

    Private Sub ts_btn_ListeObservateur_Nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeObservateur_Nouveau.Click, ts_pop_ListeObservateur_Nouveau.Click
        Observateur_Config_Editer(eModeSaisie.Creation)
    End Sub

    Private Sub ts_btn_ListeObservateur_Dupliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeObservateur_Dupliquer.Click, ts_pop_ListeObservateur_Dupliquer.Click
        Observateur_Config_Editer(eModeSaisie.Duplication)
    End Sub

    Private Sub ts_btn_ListeObservateur_Modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeObservateur_Modifier.Click, ts_pop_ListeObservateur_Modifier.Click
        Observateur_Config_Editer(eModeSaisie.Modification)
    End Sub

    Private Sub ts_btn_ListeObservateur_Supprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeObservateur_Supprimer.Click, ts_pop_ListeObservateur_Supprimer.Click
        Observateur_Config_Supprimer()
    End Sub

    Private Sub gri_ListeObservateur_DoubleClick(ByVal sender As Object, ByVal e As VSCellPositionEventArgs) Handles gri_ListeObservateur.DoubleClick
        Observateur_Config_Editer(eModeSaisie.Modification)
    End Sub

#End Region

End Class
