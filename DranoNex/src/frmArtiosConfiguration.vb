Imports CalreVo.Controls
Imports CalreVo.Kernel
Imports Volume_Artios_Server

Public Class frmArtiosConfiguration
  Private _FormulaireCharge As Boolean = False
  Private _SaisieEnregistree As Boolean = False
  Private _SaisieValidee As Boolean = False
  Private _ModeSaisie As eModeSaisie
  Private _Btn_OK_clic As Boolean = False
  Public _Btn_Escape_clic As Boolean = False
  Private _oBag As claBag
  Private _oGlobalSettings As claGlobalSettings
  Private _oLocal As ClaLocalisation
  Private _RowModif As dsConfigArtios0.CONFIG_ARTIOSRow
  Private _DataConfigArtios As claDataConfigArtios
  Private _dv_ListeOverlays As DataView
  Private _dv_ListeChamps As DataView
  Private _tab_chk_StandardOverlay() As VSCheckBox
  Private _tab_chk_EtudeOverlay() As VSCheckBox
  Private _Num_Config As Integer
  Private _Id_String_Config As String
  Private _Type_Base As String

#Region " Constructeur et initialisations "
  Public Sub New(ByVal p_Bag As claBag)

    ' Cet appel est requis par le concepteur de formulaires Windows.
    InitializeComponent()

    ' Une initialisation quelconque est soumise après l'appel InitializeComponent().
    _oBag = p_Bag
    _oLocal = _oBag.Local
    _oGlobalSettings = _oBag.GlobalSettings
    _DataConfigArtios = New claDataConfigArtios(_oBag.UserGlobalSettings.Artios_Config_Directory)

    lbl_Message.Text = ""
    gri_ListeChamps.ContextMenuStrip = ts_popr_ListeChamps

    ' Stays Inactive until Formulaire_Configurer sets the real mode.
    _ModeSaisie = eModeSaisie.Inactive
    Formulaire_Charger_Valeurs_Fixes()
    Formulaire_Localiser()

  End Sub

  Private Sub Formulaire_Localiser()

    ' Boutons
    btn_OK.Text = _oLocal.GetText(Asy.IdRes, "_#0104", "OK")
    btn_Annuler.Text = _oLocal.GetText(Asy.IdRes, "_#0088", "Annuler")
    btn_Appliquer.Text = _oLocal.GetText(Asy.IdRes, "_#0105", "Appliquer")
    btn_Test_Port.Text = _oLocal.GetText(Asy.IdRes, "_#0106", "Tester la connexion")

    ' Lignes de titre
    lin_Volume.Text = _oLocal.GetText(Asy.IdRes, "_#0107", "Environnement Volume Software")
    lin_Artios.Text = _oLocal.GetText(Asy.IdRes, "_#0108", "Volume Artios Server")
    lin_VoluEdit.Text = _oLocal.GetText(Asy.IdRes, "_#0109", "Génération d'images pour VoluEdit")

    ' Champs
    With txt_Nom_Env
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0110", "Nom de l'environnement")
    End With
    With txt_Volume_Hostname
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0111", "Machine hôte (hostname)")
    End With
    With cbo_Type_Base
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0112", "Type de base")
    End With
    With txt_Id_base
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0113", "Identifiant de la base")
    End With
    With txt_Id_societe
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0114", "Code société Volume")
    End With
    With txt_Id_site
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0115", "Code site Volume")
    End With
    With txt_Artios_Hostname
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0116", "Nom du serveur (ou adresse IP)")
    End With
    With chk_Num_Port_Serveur
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0117", "Port du serveur")
    End With
    With txt_RepertoireSTD
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0118", "Répertoire des standards FEFCO Artios")
    End With
    With chk_MFG
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0119", "Rechercher les études MFG à partir du répertoire racine")
    End With
    With chk_ARD
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0120", "Rechercher les études ARD à partir du répertoire racine")
    End With
    With txt_RepertoireXML
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0121", "Répertoire de création des données XML des études")
    End With
    With txt_RepertoireIMAGE
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0122", "Répertoire de création des images 2D des études")
    End With
    With txt_RepertoireVRML
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0123", "Répertoire de création des images 3D des études")
    End With
    With chk_Image_wihout_dim
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0432", "Générer des images supplémentaires sans cotation")
    End With
    With chk_VoluEdit
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0124", "Générer les images des études dans le répertoire")
    End With
    With txt_VoluEdit_Width
      .LabelText = _oLocal.GetText(Asy.IdRes, "_#0125", "Largeur d'une image (en pixels)")
    End With

    ' Onglets
    ong_General.Text = _oLocal.GetText(Asy.IdRes, "_#0126", "Général")
    ong_Overlays.Text = _oLocal.GetText(Asy.IdRes, "_#0127", "Calques")
    ong_Champs.Text = _oLocal.GetText(Asy.IdRes, "_#0128", "Champs paramétrables")

    ' Boutons toolbar et éléments du menu contextuel pour le page de configuration des champs artios.
    ts_btn_ListeChamp_OrdreUp.Text = _oLocal.GetText(Asy.IdRes, "_#0129", "Monter d'un niveau")
    ts_btn_ListeChamp_OrdreDown.Text = _oLocal.GetText(Asy.IdRes, "_#0130", "Descendre d'un niveau")
    ts_btn_ListeChamp_Nouveau.Text = _oLocal.GetText(Asy.IdRes, "_#0131", "Nouveau")
    ts_btn_ListeChamp_Dupliquer.Text = _oLocal.GetText(Asy.IdRes, "_#0132", "Dupliquer")
    ts_btn_ListeChamp_Modifier.Text = _oLocal.GetText(Asy.IdRes, "_#0133", "Modifier")
    ts_btn_ListeChamp_Supprimer.Text = _oLocal.GetText(Asy.IdRes, "_#0134", "Supprimer")
    ts_pop_ListeChamps_OrdreUp.Text = _oLocal.GetText(Asy.IdRes, "_#0135", "Monter")
    ts_pop_ListeChamps_OrdreDown.Text = _oLocal.GetText(Asy.IdRes, "_#0136", "Descendre")
    ts_pop_ListeChamps_Nouveau.Text = _oLocal.GetText(Asy.IdRes, "_#0131", "Nouveau") & "..."
    ts_pop_ListeChamps_Dupliquer.Text = _oLocal.GetText(Asy.IdRes, "_#0132", "Dupliquer") & "..."
    ts_pop_ListeChamps_Modifier.Text = _oLocal.GetText(Asy.IdRes, "_#0133", "Modifier") & "..."
    ts_pop_ListeChamps_Supprimer.Text = _oLocal.GetText(Asy.IdRes, "_#0134", "Supprimer")

    ' Lignes de titre des overlays
    lin_Standards.Text = _oLocal.GetText(Asy.IdRes, "_#0137", "Sélection des calques à afficher pour les standards Artios")
    lin_Etudes.Text = _oLocal.GetText(Asy.IdRes, "_#0138", "Sélection des calques à afficher pour les études Artios")

  End Sub

  ''' <summary>
  ''' Builds the 18 overlay checkboxes of each list once. Tag holds the index 0 to 17 that the
  ''' handlers use. Box 0 is "all classes" in bold, and the number in each label is the class, not
  ''' the index. Standard boxes copy label and font from the study boxes.
  ''' </summary>
  Private Sub Formulaire_Charger_Valeurs_Fixes()
    Dim i_CheckBox As Short = 0

    ' Création des contrôles sur l'onglet overlay.
    ReDim _tab_chk_StandardOverlay(17)
    ReDim _tab_chk_EtudeOverlay(17)

    cbo_Type_Base.Items.Add("Informix")
    cbo_Type_Base.Items.Add("Oracle")

    For i_CheckBox = 0 To 17
      Dim v_chk_StandardOverlay As New VSCheckBox
      Dim v_chk_EtudeOverlay As New VSCheckBox

      v_chk_StandardOverlay.Name = "chk_StandardOverlay" & i_CheckBox
      v_chk_StandardOverlay.Width = 200
      v_chk_StandardOverlay.Tag = i_CheckBox
      v_chk_EtudeOverlay.Name = "chk_EtudeOverlay" & i_CheckBox
      v_chk_EtudeOverlay.Width = 200
      v_chk_EtudeOverlay.Tag = i_CheckBox

      ' Choix des libellés utilisés pour les checkbox.
      ' La libellé est reporté pour le texte du checkbox de standard.
      ' Le premier libellé (classe '0', tous les calques) est mis en gras.

      Select Case i_CheckBox
        Case 0
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0139", "%1. All Classes", {Correspondance_CheckBox_Overlay(i_CheckBox)})
          v_chk_EtudeOverlay.Font = New Font(v_chk_EtudeOverlay.Font.Name, v_chk_EtudeOverlay.Font.Size, FontStyle.Bold)
        Case 1
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0140", "%1. Windows and cutouts", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 2
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0141", "%1. Dimensions", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 3
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0142", "%1. Overall Dimensions", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 4
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0143", "%1. Annotations", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 5
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0144", "%1. Print registration", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 6
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0145", "%1. Bleed outline", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 7
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0146", "%1. Graphics", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 8
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0147", "%1. Counter", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 9
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0148", "%1. Varnish or coating", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 10
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0149", "%1. Varnish or coating (2)", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 11
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0150", "%1. Varnish or coating (3)", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 12
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0151", "%1. Inside bleed outline", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 13
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0152", "%1. Inside graphics", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 14
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0153", "%1. Inside varnish or coating", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 15
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0154", "%1. Horizontal cross section", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 16
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0155", "%1. Label graphics", {Correspondance_CheckBox_Overlay(i_CheckBox)})
        Case 17
          v_chk_EtudeOverlay.LabelText = _oLocal.GetText(Asy.IdRes, "_#0156", "%1. Shrink wrap graphics", {Correspondance_CheckBox_Overlay(i_CheckBox)})
      End Select
      v_chk_StandardOverlay.LabelText = v_chk_EtudeOverlay.LabelText
      v_chk_StandardOverlay.Font = v_chk_EtudeOverlay.Font

      _tab_chk_StandardOverlay(i_CheckBox) = v_chk_StandardOverlay
      _tab_chk_EtudeOverlay(i_CheckBox) = v_chk_EtudeOverlay

      ' Ajout des contrôles créés aux container flowlayoutpanel dédiés aux standards et aux études.
      flp_Standards.Controls.Add(v_chk_StandardOverlay)
      flp_Etudes.Controls.Add(v_chk_EtudeOverlay)

      ' Traitement des événements des contrôles.
      ' Les écritures et suppressions des enregistrements table <config_overlays> sont réalisées ici,
      ' au fur et à mesure des cochages et décochages des checkboxes.
      ' Un enregistrement est créé ou supprimé dans la table des données sous-jacentes à la table
      ' selon que le checkbox est coché ou décoché.
      AddHandler _tab_chk_StandardOverlay(i_CheckBox).CheckedChanged, AddressOf chk_StandardOverlay_CheckChanged
      AddHandler _tab_chk_EtudeOverlay(i_CheckBox).CheckedChanged, AddressOf chk_EtudeOverlay_CheckChanged
    Next
  End Sub

  Private Sub Formulaire_Agencer()

    ' Each optional field is editable only while its checkbox is ticked.
    txt_Num_Port_Serveur.ReadOnly = Not chk_Num_Port_Serveur.Checked
    txt_RepertoireMFG.ReadOnly = Not chk_MFG.Checked
    txt_RepertoireARD.ReadOnly = Not chk_ARD.Checked
    txt_VoluEdit_Repertoire.ReadOnly = Not chk_VoluEdit.Checked
    txt_VoluEdit_Width.ReadOnly = Not chk_VoluEdit.Checked

    ' Indexes 0 and 1 are Informix and Oracle, in the order they were added. The label names the
    ' identifier each database type uses.
    Select Case cbo_Type_Base.SelectedIndex
      Case 0
        txt_Id_base.LabelText = _oLocal.GetText(Asy.IdRes, "_#0157", "Identifiant de la base (%1)", {"Informix_SERVER"})
      Case 1
        txt_Id_base.LabelText = _oLocal.GetText(Asy.IdRes, "_#0157", "Identifiant de la base (%1)", {"Oracle_SID"})
      Case Else
        txt_Id_base.LabelText = _oLocal.GetText(Asy.IdRes, "_#0113", "Identifiant de la base")
    End Select

    ' With the box off, the default port 16000 is shown, and DetailConfig_Modifier_Row stores
    ' 16000 whatever the field holds.
    If Not chk_Num_Port_Serveur.Checked Then
      txt_Num_Port_Serveur.Text = claGlobalInfo.LISTENING_PORT_ARTIOS_SERVER_DEFAUT
    End If

    ' A width of "0" stands for no VoluEdit images. Ticking the box turns 0 into the default 800,
    ' and unticking writes 0 back.
    If chk_VoluEdit.Checked Then
      If txt_VoluEdit_Width.BoxText = "0" Then txt_VoluEdit_Width.BoxText = claGlobalInfo.LARGEUR_IMAGE_VOLUEDIT_DEFAUT
    Else
      txt_VoluEdit_Width.BoxText = "0"
    End If

  End Sub

  ''' <summary>
  ''' Called before the form is shown. It loads an empty, duplicated or existing configuration, then
  ''' applies the states that depend on the checkboxes. Returns True in every case.
  ''' </summary>
  Public Function Formulaire_Configurer(ByVal p_Mode As eModeSaisie, ByVal p_Num_Config As Integer) As Boolean
    _ModeSaisie = p_Mode

    If p_Mode = eModeSaisie.Creation Then
      Formulaire_Saisie_Initialiser()
    ElseIf p_Mode = eModeSaisie.Duplication Then
      Formulaire_Saisie_Dupliquer(p_Num_Config)
    Else
      Formulaire_Saisie_Charger(p_Num_Config)
    End If

    Formulaire_Agencer()
    ' Checked after loading so the values stay visible. Without write rights, every tab is
    ' disabled and OK and Apply are hidden, leaving only Cancel.
    If Not _DataConfigArtios.Verifier_Possibilite_Ecriture_Fichier(_Num_Config) Then
      tab_Config.Enabled = False
      lbl_Message.Text = _oLocal.GetText(Asy.IdRes, "_#0437", "Vous ne disposez pas des droits suffisants pour enregistrer un fichier de configuration.")
      btn_OK.Visible = False
      btn_Appliquer.Visible = False
    End If
    ' This flag is set only now, after loading has checked the overlay boxes, because the overlay
    ' handlers do nothing while it is False. Otherwise the load itself would add or delete overlay
    ' records.
    _FormulaireCharge = True
    _SaisieEnregistree = False
    Return True
  End Function

#End Region

#Region " Saisie de configuration Artios"
  Private Sub Formulaire_Saisie_Initialiser()
    _dv_ListeOverlays = New DataView
    _dv_ListeChamps = New DataView
    _Num_Config = 0

    txt_Nom_Env.BoxText = ""
    txt_Volume_Hostname.BoxText = ""
    cbo_Type_Base.SelectedIndex = 0
    txt_Id_base.BoxText = ""
    txt_Id_societe.BoxText = ""
    txt_Id_site.BoxText = ""
    txt_Artios_Hostname.BoxText = ""
    txt_Num_Port_Serveur.BoxText = claGlobalInfo.LISTENING_PORT_ARTIOS_SERVER_DEFAUT
    txt_RepertoireSTD.BoxText = ""
    txt_RepertoireMFG.BoxText = ""
    txt_RepertoireARD.BoxText = ""
    txt_RepertoireXML.BoxText = ""
    txt_RepertoireIMAGE.BoxText = ""
    txt_RepertoireVRML.BoxText = ""
    txt_VoluEdit_Repertoire.BoxText = ""
    txt_VoluEdit_Width.BoxText = ""

    chk_Num_Port_Serveur.Checked = False
    chk_MFG.Checked = False
    chk_ARD.Checked = False
    chk_Image_wihout_dim.Checked = False
    chk_VoluEdit.Checked = False
    Text = _oLocal.GetText(Asy.IdRes, "_#0158", "Nouvelle configuration Artios")

    btn_Appliquer.Enabled = True
    _SaisieValidee = False
    txt_Nom_Env.Focus()

  End Sub

  Private Sub Formulaire_Saisie_Dupliquer(ByVal p_Num_Config As Integer)
    ' Pour faire une duplication il faut: - charger le contenu de la configuration à dupliquer,
    '                                     - mettre le mode de saisie à 'Creation',
    '                                     - annuler le numéro de config
    '                                     - modifier le titre
    '                                     - tout cela réalisé par la procédure 'Formulaire_Saisie_Charger', moyennant ensuite un 'Select Case' dans 'Formulaire_Saisie_Valider'

    Formulaire_Saisie_Charger(p_Num_Config)
    _ModeSaisie = eModeSaisie.Creation
    ' Number 0 together with Creation mode makes the save add a new row instead of overwriting the
    ' source configuration.
    _Num_Config = 0
    Text = _oLocal.GetText(Asy.IdRes, "_#0158", "Nouvelle configuration Artios")
    btn_Appliquer.Enabled = True
    ' Left False so that changing tab forces a save before overlays and fields are edited.
    _SaisieValidee = False
    txt_Nom_Env.Focus()

  End Sub

  Private Sub Formulaire_Saisie_Charger(ByVal p_Num_Config As Integer)
    _RowModif = _oBag.dsConfigArtios.CONFIG_ARTIOS.FindByNUM_CONFIG(p_Num_Config)
    ' When no row has this number, nothing is loaded, and the fields, views and title keep their
    ' previous state.
    If _RowModif Is Nothing Then Exit Sub

    With _RowModif
      _Num_Config = .NUM_CONFIG

      txt_Nom_Env.BoxText = .NOM_ENV
      txt_Volume_Hostname.BoxText = .VOLUME_HOSTNAME
      ' Only "O" selects Oracle (index 1); any other stored value shows Informix.
      Select Case .VOLUME_DATABASE_TYPE
        Case "O"
          cbo_Type_Base.SelectedIndex = 1
        Case Else
          cbo_Type_Base.SelectedIndex = 0
      End Select
      txt_Id_base.BoxText = .VOLUME_ID_BASE
      txt_Id_societe.BoxText = .VOLUME_ID_SOCIETE
      txt_Id_site.BoxText = .VOLUME_ID_SITE
      txt_Artios_Hostname.BoxText = .ARTIOS_HOSTNAME
      txt_Num_Port_Serveur.BoxText = .ARTIOS_PORT
      ' The port box is ticked only when the stored port differs from the default 16000. A
      ' configuration on the default port therefore reopens with the port field read-only.
      ' Ticked before chk_VoluEdit, whose change lays the form out and would otherwise put the
      ' default port into the unticked field.
      chk_Num_Port_Serveur.Checked = .ARTIOS_PORT <> claGlobalInfo.LISTENING_PORT_ARTIOS_SERVER_DEFAUT
      txt_RepertoireSTD.BoxText = .STD_ROOT_DIRECTORY
      txt_RepertoireMFG.BoxText = .MFG_ROOT_DIRECTORY
      txt_RepertoireARD.BoxText = .ARD_ROOT_DIRECTORY
      txt_RepertoireXML.BoxText = .XMLDATA_DIRECTORY
      txt_RepertoireIMAGE.BoxText = .IMAGE_DIRECTORY
      txt_RepertoireVRML.BoxText = .VRML_DIRECTORY
      chk_Image_wihout_dim.Checked = .IMAGE_WITHOUT_DIM
      txt_VoluEdit_Repertoire.BoxText = .VOLUEDIT_DIRECTORY
      chk_VoluEdit.Checked = .VOLUEDIT_IMAGE
      txt_VoluEdit_Width.BoxText = .VOLUEDIT_WIDTH
      chk_MFG.Checked = .MFG_SEARCH
      chk_ARD.Checked = .ARD_SEARCH

    End With

    Text = _oLocal.GetText(Asy.IdRes, "_#0159", "Détail de la configuration Artios #%1", {_RowModif.NUM_CONFIG})

    ' Initialisation et chargement de la liste des overlays utilisés par les études de la configuration Artios.
    _dv_ListeOverlays = New DataView
    With _dv_ListeOverlays
      .Table = _oBag.dsConfigArtios.CONFIG_OVERLAYS
      ' This sort is also the key that Artios_Overlay_Supprimer_Enregistrement passes to Find.
      ' Changing the columns or their order breaks that lookup.
      .Sort = _oBag.dsConfigArtios.CONFIG_OVERLAYS.TYPE_OVERLAYColumn.ColumnName & ", " & _oBag.dsConfigArtios.CONFIG_OVERLAYS.CLASSE_OVERLAYColumn.ColumnName
      .RowFilter = "NUM_CONFIG = " & _Num_Config
    End With
    Artios_Overlays_Charger()

    ' Initialisation et chargement de la liste des champs paramétrables pour la configuration Artios.
    _dv_ListeChamps = New DataView
    With _dv_ListeChamps
      .Table = _oBag.dsConfigArtios.CONFIG_CHAMPS
      .Sort = _oBag.dsConfigArtios.CONFIG_CHAMPS.NUM_ORDERColumn.ColumnName
      .RowFilter = "NUM_CONFIG = " & _Num_Config
    End With
    Artios_Champs_Parametrables_Charger()

    ' A freshly loaded configuration has nothing to apply. The Validated handlers and the overlay
    ' changes enable the button again.
    btn_Appliquer.Enabled = False
    _SaisieValidee = True
    txt_Nom_Env.Focus()

  End Sub

  Private Function Formulaire_Saisie_Valider() As Boolean

    If txt_Nom_Env.BoxText.Length = 0 Then
      ' Test 1: Le nom de l'environnement est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0160", "Le nom de l'environnement doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Nom_Env.Focus()
      Return False
    End If
    If _oBag.dsConfigArtios.CONFIG_ARTIOS.ExistsLibelle(txt_Nom_Env.BoxText, _Num_Config) Then
      ' Test 2: Le libellé de la config est unique.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0161", "Une configuration avec le même nom existe déjà"), MsgBoxStyle.Critical, Me.Text)
      txt_Nom_Env.Focus()
      Return False
    End If
    If txt_Volume_Hostname.BoxText.Length = 0 Then
      ' Test 3: Le hostname est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0162", "Le nom de la machine hôte doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Volume_Hostname.Focus()
      Return False
    End If
    If txt_Id_base.BoxText.Length = 0 Then
      ' Test 4: Le nom data est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0163", "L'identifiant de la base doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Id_base.Focus()
      Return False
    End If
    If txt_Id_societe.BoxText.Length = 0 Then
      ' Test 5: Le code société est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0164", "Le code société doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Id_societe.Focus()
      Return False
    End If
    If txt_Artios_Hostname.BoxText.Length = 0 Then
      ' Test 7: Le hostname est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0165", "Le nom de la machine Artios doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Artios_Hostname.Focus()
      Return False
    End If
    ' The key string comes from Formulaire_Saisie_Enregistrer, which builds it just before this
    ' validation.
    If _oBag.dsConfigArtios.CONFIG_ARTIOS.FindByID_STRING_CONFIG(_Id_String_Config, _Num_Config) IsNot Nothing Then
      ' Test 9: La combinaison Hostname Volume + base unique.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0166", "Une configuration avec le même environnement Volume Software existe déjà"), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireSTD.Focus()
      Return False
    End If
    If txt_RepertoireSTD.BoxText.Length = 0 Then
      ' Test 12: Le répertoire des standards est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0167", "Le répertoire des standards FEFCO Artios doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireSTD.Focus()
      Return False
    End If
    ' Existence is tested on the path as typed. Verifier_Repertoire_Reseau then rewrites a mapped
    ' drive path in the box to its UNC form.
    If Not My.Computer.FileSystem.DirectoryExists(txt_RepertoireSTD.BoxText) Then
      ' Test 13: Le répertoire des standards existe sur le disque.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_RepertoireSTD.BoxText}), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireSTD.Focus()
      Return False
    End If
    If Not Verifier_Repertoire_Reseau(txt_RepertoireSTD.BoxText) Then
      ' Test 14: Le répertoire des standards référence un répertoire réseau au format UNC.
      txt_RepertoireSTD.Focus()
      Return False
    End If
    If Not chk_MFG.Checked AndAlso Not chk_ARD.Checked Then
      ' Test 15: Il faut cocher au moins 1 recherche d'études.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0169", "Il faut cocher au moins 1 recherche d'études"), MsgBoxStyle.Critical, Me.Text)
      chk_MFG.Focus()
      Return False
    End If
    If chk_MFG.Checked Then
      If txt_RepertoireMFG.BoxText.Length = 0 Then
        ' Test 17: Le répertoire des études MFG est saisi.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0170", "Le répertoire des études MFG doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
        txt_RepertoireMFG.Focus()
        Return False
      End If
      If Not My.Computer.FileSystem.DirectoryExists(txt_RepertoireMFG.BoxText) Then
        ' Test 18: Le répertoire des études MFG existe sur le disque.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_RepertoireMFG.BoxText}), MsgBoxStyle.Critical, Me.Text)
        txt_RepertoireMFG.Focus()
        Return False
      End If
      If Not Verifier_Repertoire_Reseau(txt_RepertoireMFG.BoxText) Then
        ' Test 19: Le répertoire des études MFG référence un répertoire réseau au format UNC.
        txt_RepertoireMFG.Focus()
        Return False
      End If
    End If
    If chk_ARD.Checked Then
      If txt_RepertoireARD.BoxText.Length = 0 Then
        ' Test 20: Le répertoire des études ARD est saisi.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0171", "Le répertoire des études ARD doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
        txt_RepertoireARD.Focus()
        Return False
      End If
      If Not My.Computer.FileSystem.DirectoryExists(txt_RepertoireARD.BoxText) Then
        ' Test 21: Le répertoire des études ARD existe sur le disque.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_RepertoireARD.BoxText}), MsgBoxStyle.Critical, Me.Text)
        txt_RepertoireARD.Focus()
        Return False
      End If
      If Not Verifier_Repertoire_Reseau(txt_RepertoireARD.BoxText) Then
        ' Test 22: Le répertoire des études ARD référence un répertoire réseau au format UNC.
        txt_RepertoireARD.Focus()
        Return False
      End If
    End If
    If txt_RepertoireXML.BoxText.Length = 0 Then
      ' Test 23: Le répertoire des données XML est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0172", "Le répertoire des données XML doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireXML.Focus()
      Return False
    End If
    If Not My.Computer.FileSystem.DirectoryExists(txt_RepertoireXML.BoxText) Then
      ' Test 24: Le répertoire des données XML existe sur le disque.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_RepertoireXML.BoxText}), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireXML.Focus()
      Return False
    End If
    If Not Verifier_Repertoire_Reseau(txt_RepertoireXML.BoxText) Then
      ' Test 25: Le répertoire des données XML référence un répertoire réseau au format UNC.
      txt_RepertoireXML.Focus()
      Return False
    End If
    If txt_RepertoireIMAGE.BoxText.Length = 0 Then
      ' Test 26: Le répertoire des images 2D est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0173", "Le répertoire des images 2D doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireIMAGE.Focus()
      Return False
    End If
    If Not My.Computer.FileSystem.DirectoryExists(txt_RepertoireIMAGE.BoxText) Then
      ' Test 27: Le répertoire des images 2D existe sur le disque.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_RepertoireIMAGE.BoxText}), MsgBoxStyle.Critical, Me.Text)
      txt_RepertoireIMAGE.Focus()
      Return False
    End If
    If Not Verifier_Repertoire_Reseau(txt_RepertoireIMAGE.BoxText) Then
      ' Test 28: Le répertoire des données des images 2D référence un répertoire réseau au format UNC.
      txt_RepertoireIMAGE.Focus()
      Return False
    End If
    If chk_VoluEdit.Checked Then
      If txt_VoluEdit_Repertoire.BoxText.Length = 0 Then
        ' Test 31: Le répertoire des images VoluEdit est saisi.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0174", "Le répertoire des images VoluEdit doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
        txt_VoluEdit_Repertoire.Focus()
        Return False
      End If
      If Not My.Computer.FileSystem.DirectoryExists(txt_VoluEdit_Repertoire.BoxText) Then
        ' Test 32: Le répertoire des images VoluEdit existe sur le disque.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0168", "Le répertoire '%1' n'existe pas", {txt_VoluEdit_Repertoire.BoxText}), MsgBoxStyle.Critical, Me.Text)
        txt_VoluEdit_Repertoire.Focus()
        Return False
      End If
      If Not Verifier_Repertoire_Reseau(txt_VoluEdit_Repertoire.BoxText) Then
        ' Test 33: Le répertoire des images Voluedit référence un répertoire réseau au format UNC.
        txt_VoluEdit_Repertoire.Focus()
        Return False
      End If
      ' "0" is also what Formulaire_Agencer writes when the box is unticked, so a ticked box with
      ' no width, empty or 0, is rejected here.
      If Val(txt_VoluEdit_Width.BoxText) = 0 Then
        ' Test 36: La largeur de l'image VoluEdit est saisie.
        MsgBox(_oLocal.GetText(Asy.IdRes, "_#0175", "La largeur de l'image VoluEdit doit être renseignée"), MsgBoxStyle.Critical, Me.Text)
        txt_VoluEdit_Width.Focus()
        Return False
      End If
    End If

    _SaisieValidee = True
    Return True

  End Function

  Private Function Formulaire_Saisie_Enregistrer(ByVal p_Confirmer As Boolean) As Boolean
    ' Reverse of the mapping in Formulaire_Saisie_Charger: index 1 is stored as "O", anything else
    ' as "I". The indexes follow the order of Items.Add in Formulaire_Charger_Valeurs_Fixes.
    Select Case cbo_Type_Base.SelectedIndex
      Case 1 : _Type_Base = "O"
      Case Else : _Type_Base = "I"
    End Select

    ' The key is built before validation because test 9 looks it up. Example: host "srv", Oracle,
    ' base "orcl", company "AB", site "01" gives "#srv#O#orcl#AB #01#". The company code is padded
    ' to 3 characters, its maximum length, while the other parts are trimmed.
    _Id_String_Config = "#" & txt_Volume_Hostname.BoxText.Trim & "#" & _
                        _Type_Base & "#" & _
                        txt_Id_base.BoxText.Trim & "#" & _
                        txt_Id_societe.BoxText.PadRight(3) & "#" & _
                        txt_Id_site.BoxText.Trim & "#"

    If Not Formulaire_Saisie_Valider() Then Return False

    If _ModeSaisie = eModeSaisie.Creation Then
      DetailConfig_Ajouter_Row()
    Else
      DetailConfig_Modifier_Row()
    End If

    Try
      _DataConfigArtios.Save_Fichier(_RowModif, _dv_ListeOverlays, _dv_ListeChamps)
    Catch Ex As Exception
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0438", "L'écriture du fichier de configuration a échoué") & " : " & vbCrLf & Ex.Message, MsgBoxStyle.Critical, Me.Text)
      Return False
    End Try

    ' La config a été créée ou modifiée:
    ' On met à jour _Num_config et _ModeSaisie, on détache les objets qui contiennent les vues sur dsConfigArtios, on recharge dsConfigArtios
    '  pour garder les bases en synchro, puis on recharge l'enfer i.e. on appelle Formulaire_Saisie_Charger() qui re-remplit la table
    '  _dv_ListeChamps à partir du dataset source désormais à jour et met à jour l'affichage de la grille mais qui recharge aussi la vue 
    '  _dv_ListeOverlays depuis la base pendant qu'on y est!!

    _Num_Config = _RowModif.NUM_CONFIG

    ' The grid is unbound and the views dropped before Load refills dsConfigArtios, so the grid
    ' does not stay bound to views over replaced rows.
    gri_ListeChamps.DataSource = Nothing
    _dv_ListeOverlays = Nothing
    _dv_ListeChamps = Nothing
    _DataConfigArtios.Load(_oBag.dsConfigArtios)
    ' From here on, a further Apply or OK updates this row instead of adding another, including
    ' after a creation or duplication.
    _ModeSaisie = eModeSaisie.Modification
    Formulaire_Saisie_Charger(_Num_Config)
    _oBag.Flag_dsConfigArtios_Modifie = True
    _SaisieEnregistree = True
    Return True

  End Function

  Private Sub DetailConfig_Ajouter_Row()
    ' Créé une ligne à la fin de la table CONFIG_ARTIOS et y enregistre les valeurs sans AcceptChanges(). Rappelée à l'init de m_RowModif 
    '   par Formulaire_Saisie_Enregistrer().

    _RowModif = _oBag.dsConfigArtios.CONFIG_ARTIOS.InitNewRow()
    ' The fields are filled before the row is added, so it enters the table complete.
    DetailConfig_Modifier_Row()
    _oBag.dsConfigArtios.CONFIG_ARTIOS.AddCONFIG_ARTIOSRow(_RowModif)

  End Sub

  Private Sub DetailConfig_Modifier_Row()
    ' Bascule les valeurs de m_RowModif dans la table CONFIG_ARTIOS en vue d'un AcceptChanges() ultérieur rappelé par Formulaire_Saisie_Enregistrer.

    With _RowModif
      .NOM_ENV = txt_Nom_Env.BoxText
      .VOLUME_HOSTNAME = txt_Volume_Hostname.BoxText
      .VOLUME_DATABASE_TYPE = _Type_Base
      .VOLUME_ID_BASE = txt_Id_base.BoxText
      .VOLUME_ID_SOCIETE = txt_Id_societe.BoxText
      .VOLUME_ID_SITE = txt_Id_site.BoxText
      .ID_STRING_CONFIG = _Id_String_Config
      .ARTIOS_HOSTNAME = txt_Artios_Hostname.BoxText
      .ARTIOS_PORT = txt_Num_Port_Serveur.BoxText
      .STD_ROOT_DIRECTORY = txt_RepertoireSTD.BoxText
      .MFG_ROOT_DIRECTORY = txt_RepertoireMFG.BoxText
      .ARD_ROOT_DIRECTORY = txt_RepertoireARD.BoxText
      .XMLDATA_DIRECTORY = txt_RepertoireXML.BoxText
      .IMAGE_DIRECTORY = txt_RepertoireIMAGE.BoxText
      .IMAGE_WITHOUT_DIM = chk_Image_wihout_dim.Checked
      .VOLUEDIT_IMAGE = chk_VoluEdit.Checked
      .VOLUEDIT_DIRECTORY = txt_VoluEdit_Repertoire.BoxText
      .MFG_SEARCH = chk_MFG.Checked
      .ARD_SEARCH = chk_ARD.Checked
      .REVISION_SEARCH = "without_letter"
      ' The width is stored only when VoluEdit is ticked; otherwise the row keeps its former
      ' value.
      If chk_VoluEdit.Checked Then
        .VOLUEDIT_WIDTH = txt_VoluEdit_Width.BoxText
      End If
      ' Overrides the value set above: an unticked port box always stores 16000.
      If chk_Num_Port_Serveur.Checked Then
        .ARTIOS_PORT = txt_Num_Port_Serveur.BoxText
      Else
        .ARTIOS_PORT = claGlobalInfo.LISTENING_PORT_ARTIOS_SERVER_DEFAUT
      End If
      ' The counts come from the filtered views at save time.
      .OVERLAYS = _dv_ListeOverlays.Count
      .CUSTOM_FIELDS = _dv_ListeChamps.Count
    End With

  End Sub

  Private Sub Artios_Overlays_Charger()
    Dim v_IndexFor As Integer = 0
    Dim v_IndexCom As Integer = 0
    Dim v_RowOverlay As dsConfigArtios0.CONFIG_OVERLAYSRow

    ' Chargement de l'affichage des overlays.
    ' 1. Les overlays sont lus depuis la table qu'ils  ont été stockés dans le dataset.
    ' 2. Prise en compte de la classe de l'overlay pour sélectionner le bon checkbox de l'interface.
    ' 3. On prend le soin d'afficher les overlays pour les standards ET pour les études
    ' 4. On fait le tri sur le type d'overlay
    If _dv_ListeOverlays.Count > 0 Then
      For v_IndexFor = 0 To _dv_ListeOverlays.Count - 1
        v_RowOverlay = _dv_ListeOverlays(v_IndexFor).Row
        v_IndexCom = Correspondance_Overlay_CheckBox(v_RowOverlay.CLASSE_OVERLAY)

        Select Case v_RowOverlay.TYPE_OVERLAY
          Case "STD"
            _tab_chk_StandardOverlay(v_IndexCom).Checked = True
          Case "ETU"
            _tab_chk_EtudeOverlay(v_IndexCom).Checked = True
        End Select
      Next
    End If

    ' Comme il peut y avoir une incohérence dans les données, on force le cochage des checkbox
    ' suivants si le checkbox tous les overlays est coché. Idem pour les standards.
    If _tab_chk_StandardOverlay(0).Checked Then
      For v_IndexCom = 1 To 17
        _tab_chk_StandardOverlay(v_IndexCom).Checked = True
      Next
    End If
    If _tab_chk_EtudeOverlay(0).Checked Then
      For v_IndexCom = 1 To 17
        _tab_chk_EtudeOverlay(v_IndexCom).Checked = True
      Next
    End If

  End Sub

  ''' <summary>
  ''' Maps a stored class number to its checkbox index (0 to 17). Classes 1 and 11 to 13 have no
  ''' checkbox. Any unlisted class falls to 0, the "all classes" box, which the loader then turns
  ''' into every box checked.
  ''' </summary>
  Private Function Correspondance_Overlay_CheckBox(ByVal p_Num_Classe As Integer) As Integer
    Dim v_Num_Checkbox As Integer = 0

    Select Case p_Num_Classe
      Case 0 : v_Num_Checkbox = 0
      Case 2 : v_Num_Checkbox = 1
      Case 3 : v_Num_Checkbox = 2
      Case 4 : v_Num_Checkbox = 3
      Case 5 : v_Num_Checkbox = 4
      Case 6 : v_Num_Checkbox = 5
      Case 7 : v_Num_Checkbox = 6
      Case 8 : v_Num_Checkbox = 7
      Case 9 : v_Num_Checkbox = 8
      Case 10 : v_Num_Checkbox = 9
      Case 14 : v_Num_Checkbox = 10
      Case 15 : v_Num_Checkbox = 11
      Case 16 : v_Num_Checkbox = 12
      Case 17 : v_Num_Checkbox = 13
      Case 18 : v_Num_Checkbox = 14
      Case 19 : v_Num_Checkbox = 15
      Case 20 : v_Num_Checkbox = 16
      Case 21 : v_Num_Checkbox = 17
    End Select

    Return v_Num_Checkbox
  End Function

  ''' <summary>
  ''' Inverse of Correspondance_Overlay_CheckBox. The class number it returns is written to
  ''' CONFIG_OVERLAYS and shown as "%1" in the label; for example, index 10 gives class 14. Any
  ''' other index gives 0. Both tables must be changed together.
  ''' </summary>
  Private Function Correspondance_CheckBox_Overlay(ByVal p_Num_CheckBox As Integer) As Integer
    Dim v_Num_Classe As Integer = 0

    Select Case p_Num_CheckBox
      Case 0 : v_Num_Classe = 0
      Case 1 : v_Num_Classe = 2
      Case 2 : v_Num_Classe = 3
      Case 3 : v_Num_Classe = 4
      Case 4 : v_Num_Classe = 5
      Case 5 : v_Num_Classe = 6
      Case 6 : v_Num_Classe = 7
      Case 7 : v_Num_Classe = 8
      Case 8 : v_Num_Classe = 9
      Case 9 : v_Num_Classe = 10
      Case 10 : v_Num_Classe = 14
      Case 11 : v_Num_Classe = 15
      Case 12 : v_Num_Classe = 16
      Case 13 : v_Num_Classe = 17
      Case 14 : v_Num_Classe = 18
      Case 15 : v_Num_Classe = 19
      Case 16 : v_Num_Classe = 20
      Case 17 : v_Num_Classe = 21
    End Select

    Return v_Num_Classe
  End Function

  Private Sub Artios_Overlay_Ajouter_Enregistrement(ByVal p_TypeOverlay As String, ByVal p_Num_Checkbox As Integer)
    Dim v_Row As DataRowView

    ' Création d'un nouvel enregistrement overlay à partir de l'état d'un checkbox.
    v_Row = _dv_ListeOverlays.AddNew
    v_Row.Item("NUM_CONFIG") = _Num_Config
    v_Row.Item("TYPE_OVERLAY") = p_TypeOverlay
    v_Row.Item("CLASSE_OVERLAY") = Correspondance_CheckBox_Overlay(p_Num_Checkbox)
    Select Case p_TypeOverlay
      Case "STD"
        v_Row.Item("NAME_OVERLAY") = _tab_chk_StandardOverlay(p_Num_Checkbox).LabelText
      Case "ETU"
        v_Row.Item("NAME_OVERLAY") = _tab_chk_EtudeOverlay(p_Num_Checkbox).LabelText
    End Select
    ' EndEdit commits the new row into the view's table.
    v_Row.EndEdit()
  End Sub

  Private Sub Artios_Overlay_Supprimer_Enregistrement(ByVal p_TypeOverlay As String, ByVal p_Num_Checkbox As Integer)
    Dim v_CleRecherche(1) As Object
    Dim v_IndexRow As Integer = 0

    ' Suppression d'un enregistrement overlay à partir de l'état d'un checkbox.
    v_CleRecherche(0) = p_TypeOverlay
    v_CleRecherche(1) = Correspondance_CheckBox_Overlay(p_Num_Checkbox)

    ' DataView.Find searches the sort columns, so the key must list type then class, matching the
    ' view's Sort. When there is no match, Find returns -1 and nothing is deleted.
    v_IndexRow = _dv_ListeOverlays.Find(v_CleRecherche)
    If v_IndexRow >= 0 Then _dv_ListeOverlays.Delete(v_IndexRow)

  End Sub

  Private Sub Artios_Champs_Parametrables_Charger()
    Artios_Champs_Parametrables_Init_Grille()
    With gri_ListeChamps
      .DataSource = _dv_ListeChamps
      .DataMember = "" 'Cette affectation un peu incongrue est faite pour rafraichir l'affichage de la grille.
                       'Sans cet accroc, l'affectation de la propriété datasource ci-dessus n'a jamais lieu quand la grille
                       '   a déjà été affectée une fois.
      If _dv_ListeChamps.Count > 0 Then .Select(0)
    End With
  End Sub

  Private Sub Artios_Champs_Parametrables_Init_Grille()
    Dim v_TableStyle As New DataGridTableStyle
    Dim i_Column As Integer = 0
    Dim v_tab_Columns(5) As VSDataGridTextBoxColumn

    ' Définit l'affichage de la datagrid de la configuration en cours.
    For i_Column = 0 To 5
      v_tab_Columns(i_Column) = New VSDataGridTextBoxColumn(i_Column)
      ' Every column raises CellFormat so the grid can paint its alternating row brushes.
      AddHandler v_tab_Columns(i_Column).CellFormat, AddressOf Artios_Grille_FormatterCellules
    Next

    gri_ListeChamps.TableStyles.Clear()

    ' Définit le style par défaut affecté aux colonnes
    With v_TableStyle
      .GridColumnStyles.AddRange(v_tab_Columns)
      .GridLineStyle = DataGridLineStyle.Solid
      .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.TableName
      .ReadOnly = True
      .RowHeadersVisible = False
      .ColumnHeadersVisible = True
      .AllowSorting = False
    End With

    v_tab_Columns(1).ColumnType = eTextBoxColumnType.Boolean
    v_tab_Columns(2).ColumnType = eTextBoxColumnType.Boolean
    v_tab_Columns(3).ColumnType = eTextBoxColumnType.String

    With gri_ListeChamps
      .TableStyles.Add(v_TableStyle)

      With v_tab_Columns(0)
        .HeaderText = _oLocal.GetText(Asy.IdRes, "_#0078", "Libellé")
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.NOM_CHAMPColumn.ColumnName
        .Width = 75
        .Autosize = True
      End With

      With v_tab_Columns(1)
        .HeaderText = "MFG"
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.FOR_LAYOUTColumn.ColumnName
        .Width = 40
        .Autosize = False
      End With

      With v_tab_Columns(2)
        .HeaderText = "ARD"
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.FOR_DESIGNColumn.ColumnName
        .Width = 40
        .Autosize = False
      End With

      With v_tab_Columns(3)
        .HeaderText = _oLocal.GetText(Asy.IdRes, "_#0176", "Champ utilisateur")
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.ID_ARTIOSColumn.ColumnName
        .Width = 110
        .Autosize = False
        .ZeroValue = eTextBoxZero.Letter
      End With

      With v_tab_Columns(4)
        .HeaderText = _oLocal.GetText(Asy.IdRes, "_#0085", "Code calcul Artios")
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.CODE_ARTIOSColumn.ColumnName
        .Width = 110
        .Autosize = False
      End With

      With v_tab_Columns(5)
        .HeaderText = _oLocal.GetText(Asy.IdRes, "_#0177", "Code zone Volume")
        .MappingName = _oBag.dsConfigArtios.CONFIG_CHAMPS.ZONE_VOLUMEColumn.ColumnName
        .Width = 230
        .Autosize = False
      End With

      .CalcAutosize()
    End With

  End Sub

  Private Sub Artios_Grille_FormatterCellules(ByVal sender As Object, ByVal e As CalreVo.Controls.VSFormatCellEventArgs)
    gri_ListeChamps.SetRowBrushes(e)
  End Sub

  Private Sub Artios_Champ_Parametrable_Nouveau()
    Dim v_Form As frmArtiosChamp

    v_Form = New frmArtiosChamp(_oBag, _Num_Config)
    v_Form.Formulaire_Configurer(eModeSaisie.Creation, -1)
    ' The grid is unbound while the field is added: Mono's DataGrid breaks when a first row comes
    ' into the empty view it shows.
    gri_ListeChamps.DataSource = Nothing
    v_Form.ShowDialog()
    v_Form.Dispose()
    Artios_Champs_Parametrables_Charger()

  End Sub

  Private Sub Artios_Champ_Parametrable_Modifier(ByVal p_Dupliquer As Boolean)
    Dim v_Form As frmArtiosChamp
    Dim v_Mode As eModeSaisie
    Dim v_Num_Champ As Integer

    If gri_ListeChamps.CurrentRowIndex = -1 Then Exit Sub
    v_Form = New frmArtiosChamp(_oBag, _Num_Config)

    If p_Dupliquer Then
      v_Mode = eModeSaisie.Duplication
    Else
      v_Mode = eModeSaisie.Modification
    End If
    ' The child form receives the NUM_ORDER of the selected row as the field's number.
    v_Num_Champ = _dv_ListeChamps(gri_ListeChamps.CurrentRowIndex).Row(_oBag.dsConfigArtios.CONFIG_CHAMPS.NUM_ORDERColumn.ColumnName)
    v_Form.Formulaire_Configurer(v_Mode, v_Num_Champ)
    v_Form.ShowDialog()
    v_Form.Dispose()

  End Sub

  Private Sub Artios_Champ_Parametrable_Supprimer()
    Dim v_RowChamp As dsConfigArtios0.CONFIG_CHAMPSRow
    Dim v_Index_Enr As Integer = 0
    Dim v_ValeurDebut As Integer = 0
    Dim v_ValeurFin As Integer = 0

    ' Demande si l'utilisateur est sur de désirer supprimer le champ sélectionné.
    If gri_ListeChamps.CurrentRowIndex = -1 Then Exit Sub
    v_RowChamp = _dv_ListeChamps(gri_ListeChamps.CurrentRowIndex).Row
    If MsgBox(_oLocal.GetText(Asy.IdRes, "_#0178", "Êtes-vous sûr de vouloir supprimer le champ paramétrable '%1' ?", {v_RowChamp.NOM_CHAMP}), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, _oLocal.GetText(Asy.IdRes, "_#0179", "Suppression d'un champ paramétrable")) = MsgBoxResult.No Then
      Exit Sub
    End If

    ' Suppression de l'enregistrement du champ sélectionné.
    v_ValeurDebut = v_RowChamp.NUM_ORDER + 1
    _oBag.dsConfigArtios.CONFIG_CHAMPS.RemoveCONFIG_CHAMPSRow(v_RowChamp)

    ' Ajustement de la colonne NUM_ORDER pour le reste des enregistrements.
    v_ValeurFin = _dv_ListeChamps.Count + 1
    ' The loop must go upward. Each row moves into the number freed just before it, so no two
    ' fields of the configuration ever share an order number.
    For v_Index_Enr = v_ValeurDebut To v_ValeurFin
      v_RowChamp = _oBag.dsConfigArtios.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(_Num_Config, v_Index_Enr)
      v_RowChamp.NUM_ORDER -= 1
    Next

    ' Sauvegarde du fichier xml.
    _DataConfigArtios.Save_Fichier(_RowModif, _dv_ListeOverlays, _dv_ListeChamps)

  End Sub

  Private Sub Action_Echanger_Ordre(ByVal p_Descendre As Boolean)
    Dim v_Index_Row As Integer = 0
    Dim v_Index_Enr As Integer = 0

    ' Echange les numéros d'ordre des champs 'TOO' et 'TOO - 1' si 'p_Descendre' est Faux.
    ' Echange les numéros d'ordre des champs 'TOO' et 'TOO + 1' si 'p_Descendre' est Vrai.

    ' Mise en place des compteurs.
    If gri_ListeChamps.CurrentRowIndex = -1 Then Exit Sub
    ' The first row cannot move up, and the last row cannot move down.
    If gri_ListeChamps.CurrentRowIndex = 0 And Not p_Descendre Then Exit Sub
    If gri_ListeChamps.CurrentRowIndex = _dv_ListeChamps.Count - 1 And p_Descendre Then Exit Sub
    ' Grid rows are 0-based while NUM_ORDER starts at 1, and the view is sorted on NUM_ORDER, so
    ' row index i holds order i + 1. This relies on orders running from 1 with no gaps, which the
    ' renumbering in Artios_Champ_Parametrable_Supprimer keeps.
    v_Index_Row = gri_ListeChamps.CurrentRowIndex + 1
    v_Index_Enr = IIf(p_Descendre, v_Index_Row + 1, v_Index_Row - 1)

    ' Action elle même.
    _oBag.dsConfigArtios.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(_Num_Config, CShort(v_Index_Row)).NUM_ORDER = -1
    _oBag.dsConfigArtios.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(_Num_Config, CShort(v_Index_Enr)).NUM_ORDER = CShort(v_Index_Row)
    _oBag.dsConfigArtios.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(_Num_Config, -1).NUM_ORDER = CShort(v_Index_Enr)
    gri_ListeChamps.Refresh()

    ' Sauvegarde du fichier xml.
    _DataConfigArtios.Save_Fichier(_RowModif, _dv_ListeOverlays, _dv_ListeChamps)

  End Sub
#End Region

#Region " Evenements du formulaire "

  Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
    ' KeyPreview is on, so Escape reaches the form even while a field has focus.
    If e.KeyCode = Windows.Forms.Keys.Escape Then
      _Btn_Escape_clic = True
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Without OK, the result depends only on _SaisieEnregistree. With OK, the entry is saved first.
  ''' If that fails, the flag is reset and the close is cancelled, so the user can correct the field
  ''' that received focus.
  ''' </summary>
  Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
    If _Btn_OK_clic = False Then
      Me.DialogResult = IIf(_SaisieEnregistree, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Cancel)
    ElseIf Formulaire_Saisie_Enregistrer(Not _Btn_OK_clic) Then
      Me.DialogResult = IIf(_SaisieEnregistree, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Cancel)
    Else
      _Btn_OK_clic = False
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' While the entry is not validated, as for a new or duplicated configuration, leaving the tab
  ''' saves first. If saving fails, the tab does not change. The overlay and field tabs thus work on
  ''' a configuration that already has a saved number.
  ''' </summary>
  Private Sub tab_Config_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tab_Config.Selecting
    If Not _SaisieValidee Then
      If Not Formulaire_Saisie_Enregistrer(True) Then
        e.Cancel = True
        Exit Sub
      Else
        btn_Appliquer.Enabled = False
      End If
    End If
  End Sub

#End Region

#Region " Evénements de l'onglet de saisie des données générales"

  Private Sub chk_xxx_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Num_Port_Serveur.CheckedChanged, chk_MFG.CheckedChanged, chk_ARD.CheckedChanged, chk_VoluEdit.CheckedChanged
    Formulaire_Agencer()
  End Sub

  Private Sub cbo_Type_Base_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbo_Type_Base.SelectedIndexChanged
    Formulaire_Agencer()
  End Sub

  Private Sub txt_RepertoireSTD_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireSTD.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireSTD.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0180", "Choisissez le répertoire des standards FEFCO Artios")

    ' Only a path accepted by Verifier_Repertoire_Reseau is kept, already in UNC form if it was on
    ' a mapped drive.
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireSTD.BoxText = v_FolderBrowserDialog.SelectedPath

      End If
    End If
  End Sub

  Private Sub txt_RepertoireMFG_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireMFG.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireMFG.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0181", "Choisissez le répertoire des études MFG")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireMFG.BoxText = v_FolderBrowserDialog.SelectedPath
        ' Ticking the search box raises chk_xxx_CheckedChanged, which makes the directory field
        ' editable.
        chk_MFG.Checked = True
      End If
    End If
  End Sub

  Private Sub txt_RepertoireARD_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireARD.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireARD.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0182", "Choisissez le répertoire des études ARD")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireARD.BoxText = v_FolderBrowserDialog.SelectedPath
        chk_ARD.Checked = True
      End If
    End If
  End Sub

  Private Sub txt_RepertoireXML_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireXML.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireXML.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0183", "Choisissez le répertoire de création des données XML des études")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireXML.BoxText = v_FolderBrowserDialog.SelectedPath
      End If
    End If
  End Sub

  Private Sub txt_RepertoireIMAGE_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireIMAGE.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireIMAGE.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0184", "Choisissez le répertoire de création des images 2D des études")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireIMAGE.BoxText = v_FolderBrowserDialog.SelectedPath
      End If
    End If
  End Sub

  Private Sub txt_RepertoireVRML_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_RepertoireVRML.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_RepertoireVRML.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0185", "Choisissez le répertoire de création des images 3D des études")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_RepertoireVRML.BoxText = v_FolderBrowserDialog.SelectedPath
      End If
    End If
  End Sub

  Private Sub txt_Voluedit_Repertoire_RightButtonClick(sender As Object, e As System.EventArgs) Handles txt_VoluEdit_Repertoire.RightButtonClick
    Dim v_FolderBrowserDialog As New FolderBrowserDialog
    v_FolderBrowserDialog.SelectedPath = txt_VoluEdit_Repertoire.BoxText
    v_FolderBrowserDialog.Description = _oLocal.GetText(Asy.IdRes, "_#0186", "Choisissez le répertoire de création des images VoluEdit des études")
    If v_FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Verifier_Repertoire_Reseau(v_FolderBrowserDialog.SelectedPath) Then
        txt_VoluEdit_Repertoire.BoxText = v_FolderBrowserDialog.SelectedPath
        chk_VoluEdit.Checked = True
      End If
    End If
  End Sub

#End Region

#Region " Evénements de l'onglet de saisie des overlays et de leur classe "

  '*** Si le checkbox 'Tous les overlays' est coché alors tous les checkboxes doivent être cochés
  '*** Si le checkbox 'Tous les overlays' est déocoché alors tous les checkboxes doivent être décochés
  '*** Si un checkbox quelconques est décoché alors le checkbox 'Tous les overlays' doit être décoché
  '*** Enfin, si à la suite d'un cochage, tous les autres checkboxes sont cochés, alors
  '***              - Le checkbox 'Tous les overlays' doit être coché par programme
  '***              - Seul l'enregistrement du checkbox 'Tous les overlays' est conservé

  Private Sub chk_StandardOverlay_CheckChanged(ByVal sender As Object, evArgs As EventArgs)
    Dim i_CheckBox As Integer = 0
    Dim v_TousOverlayCoches As Boolean = True

    If _FormulaireCharge Then
      ' Overlay records change in the view at once; Apply or OK then writes them to the file.
      btn_Appliquer.Enabled = True
      ' The flag is cleared while the handler runs so that the Checked changes it makes on the
      ' other boxes do not re-enter it. It is set back at the end.
      _FormulaireCharge = False

      If sender.Tag = 0 Then

        '*** 1. Si le checkbox 'Tous les overlays' est coché alors tous les checkboxes doivent être cochés.
        '*** 2. Si le checkbox 'Tous les overlays' est décoché alors tous les checkboxes doivent être décochés.
        '*** 3. Dans les 2 cas, l'enregistrement correspondant au checkbox 'Tous les overlays' est inséré ou supprimé et tous
        '***       les autres enregistrements sont supprimés

        If _tab_chk_StandardOverlay(0).Checked Then
          ' Checking or unchecking "all" leaves at most one record, that of box 0, and sets every
          ' class box to the same state.
          Artios_Overlay_Ajouter_Enregistrement("STD", 0)
        Else
          Artios_Overlay_Supprimer_Enregistrement("STD", 0)
        End If
        For i_CheckBox = 1 To 17
          Artios_Overlay_Supprimer_Enregistrement("STD", i_CheckBox)
          _tab_chk_StandardOverlay(i_CheckBox).Checked = _tab_chk_StandardOverlay(0).Checked
        Next
      Else
        ' This branch is reached when a class box changes while "all" is checked, which can only
        ' be an uncheck. The single "all" record is replaced by one record per remaining box.
        ' Example: unchecking box 5 leaves records for boxes 1 to 4 and 6 to 17, 16 in all.
        If _tab_chk_StandardOverlay(0).Checked Then

          '*** Si un checkbox quelconques est décoché alors le checkbox 'Tous les overlays' doit être décoché

          _tab_chk_StandardOverlay(0).Checked = False
          Artios_Overlay_Supprimer_Enregistrement("STD", 0)
          Artios_Overlay_Supprimer_Enregistrement("STD", sender.Tag)
          For i_CheckBox = 1 To 17
            If i_CheckBox <> sender.Tag Then Artios_Overlay_Ajouter_Enregistrement("STD", i_CheckBox)
          Next
        Else
          If _tab_chk_StandardOverlay(sender.Tag).Checked Then

            '*** On teste si tous les checkboxes de 1 à 17 sont cochés. Si tel est le cas, on coche
            '*** le checkbox 'Tous les overlays', on crée son enregistrement et on supprime ceux des
            '*** autres checkboxes. Sinon, on crée uniquement l'enregistrement du checkbox activé.

            For i_CheckBox = 1 To 17
              If Not _tab_chk_StandardOverlay(i_CheckBox).Checked Then
                v_TousOverlayCoches = False
                Exit For
              End If
            Next
            ' When the last class box gets checked, the 17 records collapse into the single record
            ' of box 0. A fully checked list is thus always stored as one "all classes" record.
            If v_TousOverlayCoches Then

              '*** Tout est coché: création de l'enregistrement correspondant au checkbox 'Tous les overlays' et
              '***              suppression de tous les autres.

              _tab_chk_StandardOverlay(0).Checked = True
              Artios_Overlay_Ajouter_Enregistrement("STD", 0)
              For i_CheckBox = 1 To 17
                Artios_Overlay_Supprimer_Enregistrement("STD", i_CheckBox)
              Next
            Else

              '*** Tous les checkboxes ne sont pas cochés: on crée l'enregistrement du checkbox activé.

              Artios_Overlay_Ajouter_Enregistrement("STD", sender.Tag)
            End If
          Else
            Artios_Overlay_Supprimer_Enregistrement("STD", sender.Tag)
          End If
        End If
      End If
      _FormulaireCharge = True
    End If
  End Sub

  ''' <summary>
  ''' Same rules as chk_StandardOverlay_CheckChanged, with type "ETU" instead of "STD".
  ''' </summary>
  Private Sub chk_EtudeOverlay_CheckChanged(ByVal sender As Object, evArgs As EventArgs)
    Dim i_CheckBox As Integer = 0
    Dim v_TousOverlayCoches As Boolean = True

    If _FormulaireCharge Then
      btn_Appliquer.Enabled = True
      _FormulaireCharge = False

      If sender.Tag = 0 Then

        '*** 1. Si le checkbox 'Tous les overlays' est coché alors tous les checkboxes doivent être cochés.
        '*** 2. Si le checkbox 'Tous les overlays' est décoché alors tous les checkboxes doivent être décochés.
        '*** 3. Dans les 2 cas, l'enregistrement correspondant au checkbox 'Tous les overlays' est inséré ou supprimé et tous
        '***       les autres enregistrements sont supprimés

        If _tab_chk_EtudeOverlay(0).Checked Then
          Artios_Overlay_Ajouter_Enregistrement("ETU", 0)
        Else
          Artios_Overlay_Supprimer_Enregistrement("ETU", 0)
        End If
        For i_CheckBox = 1 To 17
          Artios_Overlay_Supprimer_Enregistrement("ETU", i_CheckBox)
          _tab_chk_EtudeOverlay(i_CheckBox).Checked = _tab_chk_EtudeOverlay(0).Checked
        Next
      Else
        If _tab_chk_EtudeOverlay(0).Checked Then

          '*** Si un checkbox quelconques est décoché alors le checkbox 'Tous les overlays' doit être décoché

          _tab_chk_EtudeOverlay(0).Checked = False
          Artios_Overlay_Supprimer_Enregistrement("ETU", 0)
          Artios_Overlay_Supprimer_Enregistrement("ETU", sender.Tag)
          For i_CheckBox = 1 To 17
            If i_CheckBox <> sender.Tag Then Artios_Overlay_Ajouter_Enregistrement("ETU", i_CheckBox)
          Next
        Else
          If _tab_chk_EtudeOverlay(sender.Tag).Checked Then

            '*** On teste si tous les checkboxes de 1 à 17 sont cochés. Si tel est le cas, on coche
            '*** le checkbox 'Tous les overlays', on crée son enregistrement et on supprime ceux des
            '*** autres checkboxes. Sinon, on crée uniquement l'enregistrement du checkbox activé.

            For i_CheckBox = 1 To 17
              If Not _tab_chk_EtudeOverlay(i_CheckBox).Checked Then
                v_TousOverlayCoches = False
                Exit For
              End If
            Next
            If v_TousOverlayCoches Then

              '*** Tout est coché: création de l'enregistrement correspondant au checkbox 'Tous les overlays' et
              '***              suppression de tous les autres.

              _tab_chk_EtudeOverlay(0).Checked = True
              Artios_Overlay_Ajouter_Enregistrement("ETU", 0)
              For i_CheckBox = 1 To 17
                Artios_Overlay_Supprimer_Enregistrement("ETU", i_CheckBox)
              Next
            Else

              '*** Tous les checkboxes ne sont pas cochés: on crée l'enregistrement du checkbox activé.

              Artios_Overlay_Ajouter_Enregistrement("ETU", sender.Tag)
            End If
          Else
            Artios_Overlay_Supprimer_Enregistrement("ETU", sender.Tag)
          End If
        End If
      End If
      _FormulaireCharge = True
    End If

  End Sub

#End Region

#Region " Evénements de l'onglet de saisie des champs paramétrables"
  Private Sub gri_ListeChamps_Resize(sender As System.Object, e As System.EventArgs) Handles gri_ListeChamps.Resize
    gri_ListeChamps.CalcAutosize()
  End Sub

  Private Sub ts_btn_ListeChamp_Nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeChamp_Nouveau.Click
    Artios_Champ_Parametrable_Nouveau()
  End Sub

  Private Sub ts_btn_ListeChamp_Dupliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeChamp_Dupliquer.Click
    Artios_Champ_Parametrable_Modifier(True)
  End Sub

  Private Sub ts_btn_ListeChamp_Modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeChamp_Modifier.Click
    Artios_Champ_Parametrable_Modifier(False)
  End Sub

  Private Sub ts_btn_ListeChamp_Supprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_btn_ListeChamp_Supprimer.Click
    Artios_Champ_Parametrable_Supprimer()
  End Sub

  Private Sub gri_ListeChamps_DoubleClick(sender As Object, e As CalreVo.Controls.VSCellPositionEventArgs) Handles gri_ListeChamps.DoubleClick
    Artios_Champ_Parametrable_Modifier(False)
  End Sub

  Private Sub ts_btn_ListeChamp_OrdreUp_Click(sender As System.Object, e As System.EventArgs) Handles ts_btn_ListeChamp_OrdreUp.Click
    Action_Echanger_Ordre(False)
  End Sub

  Private Sub ts_btn_ListeChamp_OrdreDown_Click(sender As System.Object, e As System.EventArgs) Handles ts_btn_ListeChamp_OrdreDown.Click
    Action_Echanger_Ordre(True)
  End Sub

  Private Sub ts_pop_ListeChamps_OrdreUp_Click(sender As System.Object, e As System.EventArgs) Handles ts_pop_ListeChamps_OrdreUp.Click
    Action_Echanger_Ordre(False)
  End Sub

  Private Sub ts_pop_ListeChamps_OrdreDown_Click(sender As System.Object, e As System.EventArgs) Handles ts_pop_ListeChamps_OrdreDown.Click
    Action_Echanger_Ordre(True)
  End Sub

  Private Sub ts_pop_ListeChamps_Nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_pop_ListeChamps_Nouveau.Click
    Artios_Champ_Parametrable_Nouveau()
  End Sub

  Private Sub ts_pop_ListeChamps_Dupliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_pop_ListeChamps_Dupliquer.Click
    Artios_Champ_Parametrable_Modifier(True)
  End Sub

  Private Sub ts_pop_ListeChamps_Modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_pop_ListeChamps_Modifier.Click
    Artios_Champ_Parametrable_Modifier(False)
  End Sub

  Private Sub ts_pop_ListeChamps_Supprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_pop_ListeChamps_Supprimer.Click
    Artios_Champ_Parametrable_Supprimer()
  End Sub

#End Region

#Region " Evénements des boutons de bas "

  Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
    _Btn_OK_clic = True
    Me.Close()
  End Sub

  Private Sub btn_Annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Annuler.Click
    _Btn_Escape_clic = True
    Me.Close()
  End Sub

  Private Sub btn_Appliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Appliquer.Click
    If Formulaire_Saisie_Enregistrer(True) Then btn_Appliquer.Enabled = False
  End Sub

  Private Sub btn_Test_Port_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Test_Port.Click
    Dim v_Client As claClientArtios
    Dim v_LibErr As String = ""
    Dim v_VAS_LibErr As String = ""

    If txt_Artios_Hostname.BoxText.Length = 0 Then
      ' Test 7: Le hostname est saisi.
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0165", "Le nom de la machine Artios doit être renseigné"), MsgBoxStyle.Critical, Me.Text)
      txt_Artios_Hostname.Focus()
      Exit Sub
    End If

    ' DoEvents lets the wait cursor appear before the connection test blocks the UI thread.
    Application.UseWaitCursor = True
    Application.DoEvents()

    ' Tester la présence et le bon fonctionnement du serveur Artios Server à l'adresse et sur le port indiqués.
    v_Client = New claClientArtios(_oBag, Nothing)
    ' The port field holds 16000 when the port box is unticked, so the default port is the one
    ' tested.
    v_Client.VAS_Tester_Connexion(txt_Artios_Hostname.BoxText, txt_Num_Port_Serveur.BoxText, v_LibErr, v_VAS_LibErr)

    ' A local error message takes precedence over the one returned by the server, which is then
    ' not shown. VAS answers "0" when the test succeeds.
    If v_LibErr <> "" Then
      MsgBox(v_LibErr, MsgBoxStyle.OkOnly, Me.Text)
    ElseIf v_VAS_LibErr <> "0" Then
      MsgBox(v_VAS_LibErr, MsgBoxStyle.OkOnly, Me.Text)
    Else
      MsgBox(_oLocal.GetText(Asy.IdRes, "_#0187", "Connexion réussie."), MsgBoxStyle.OkOnly, Me.Text)
    End If

    Application.UseWaitCursor = False
  End Sub

#End Region

#Region " Evénements liés uniquement aux KO "

  ''' <summary>
  ''' Any validated edit of a general field enables Apply again.
  ''' </summary>
  Private Sub txt_Nom_Env_Validated(sender As Object, e As System.EventArgs) Handles txt_Nom_Env.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Volume_Hostname_Validated(sender As Object, e As System.EventArgs) Handles txt_Volume_Hostname.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub cbo_Type_Base_Validated(sender As Object, e As System.EventArgs) Handles cbo_Type_Base.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Id_base_Validated(sender As Object, e As System.EventArgs) Handles txt_Id_base.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Id_societe_Validated(sender As Object, e As System.EventArgs) Handles txt_Id_societe.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Id_site_Validated(sender As Object, e As System.EventArgs) Handles txt_Id_site.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Artios_Hostname_Validated(sender As Object, e As System.EventArgs) Handles txt_Artios_Hostname.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_Num_Port_Serveur_Validated(sender As Object, e As System.EventArgs) Handles txt_Num_Port_Serveur.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireSTD_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireSTD.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireMFG_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireMFG.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireARD_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireARD.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireXML_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireXML.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireIMAGE_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireIMAGE.Validated
    btn_Appliquer.Enabled = True
  End Sub

  Private Sub txt_RepertoireVRML_Validated(sender As Object, e As System.EventArgs) Handles txt_RepertoireVRML.Validated
    btn_Appliquer.Enabled = True
  End Sub

#End Region

#Region " Méthoden Codées KO "

  ''' <summary>
  ''' p_Repertoire is ByRef, so a path on a mapped drive is replaced by its UNC form. When a control
  ''' property is passed, Visual Basic copies the new value back into the box. Paths starting with
  ''' "\\" and drives that are not mapped come back unchanged and count as valid. Only a mapped
  ''' drive with no provider name returns False, after the message.
  ''' </summary>
  Private Function Verifier_Repertoire_Reseau(ByRef p_Repertoire As String) As Boolean
    Dim v_UNC As String = ""
    Dim v_Retour As Boolean = True

    If Not p_Repertoire.StartsWith("\\") Then
      ' Any error from the drive lookup is swallowed, which leaves the path as typed and the
      ' result True.
      Try
        If Chemin_Reseau_Mappe(p_Repertoire, v_UNC) Then
          If v_UNC Is Nothing Then
            v_Retour = False
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0188", "Vous devez spécifier le répertoire réseau au format UNC (de la forme '\\Serveur\Repertoire')"), MsgBoxStyle.Exclamation, "DranoNex")
          Else
            p_Repertoire = v_UNC
          End If
        End If
      Catch Ex As Exception
      End Try
    End If
    Return v_Retour
  End Function

  ''' <summary>
  ''' Returns True when the drive of the path is a mapped network drive. p_RepertoireUNC is then set
  ''' to the share plus the rest of the path, or to Nothing when no provider name is known. Example:
  ''' "z:\Etudes\2D" on Z: mapped to "\\srv\data" gives "\\srv\data\Etudes\2D". Returns False and
  ''' leaves p_RepertoireUNC untouched when no mapped drive matches.
  ''' </summary>
  Private Function Chemin_Reseau_Mappe(ByVal p_RepertoireMappe As String, ByRef p_RepertoireUNC As String) As Boolean
    Using v_Requete_WMI As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_MappedLogicalDisk")
    Using v_Reponses_WMI As System.Management.ManagementObjectCollection = v_Requete_WMI.Get
    Dim v_Enregistrement As System.Management.ManagementObject
    Dim v_Disque As String = ""
    Dim v_Suffixe As String = ""

    Chemin_Reseau_Mappe = False
    ' The first two characters of the root, upper-cased, give the drive name in the form compared
    ' with WMI's Name, such as "Z:". The suffix keeps everything after them, starting at the
    ' backslash.
    v_Disque = System.IO.Path.GetPathRoot(p_RepertoireMappe).Substring(0, 2).ToUpper
    v_Suffixe = p_RepertoireMappe.Substring(2)
    For Each v_Enregistrement In v_Reponses_WMI
      If v_Enregistrement("Name") = v_Disque Then
        If v_Enregistrement("ProviderName") Is Nothing Then
          p_RepertoireUNC = Nothing
        Else
          p_RepertoireUNC = v_Enregistrement("ProviderName") & v_Suffixe
        End If
        Return True
      End If
    Next
    End Using
    End Using
  End Function

#End Region

End Class
