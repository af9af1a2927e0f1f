' Edits one parameterised field row of the CONFIG_CHAMPS table for the configuration number given
' to the constructor, in a modal dialog. The caller builds the form, which localises its labels
' and fills the combo lists, then calls Formulaire_Configurer to create, duplicate or load a row
' before showing it. Radio buttons choose whether the field is a user field number or a
' calculation code, and whether its destination is a plain zone code, an LCO zone or a TSC zone;
' Formulaire_Agencer keeps the inputs consistent with that choice. On OK, OnClosing validates the
' input, builds the zone code string and adds or updates the row. If that fails, the close is
' cancelled.
Imports Volume_Artios_Server.dsConfigArtios0

Public Class frmArtiosChamp
#Region "Variables"
    Private _FormulaireCharge As Boolean = False   ' True si le formulaire a été chargé
    Private _SaisieEnregistree As Boolean = False  ' True si une saisie a été validée
    ''' <summary>
    ''' Set by Formulaire_Configurer; Duplication is changed to Creation there, so at save time only
    ''' Creation adds a row and any other value updates _RowModif.
    ''' </summary>
    Private _ModeSaisie As eModeSaisie     ' Mode de saisie
    ''' <summary>
    ''' Set only by the OK button; OnClosing uses it to tell a save request from an Escape, Cancel
    ''' or window close.
    ''' </summary>
    Private _Btn_OK_clic As Boolean = False
    Private _Btn_Escape_clic As Boolean = False
    Private _oBag As claBag
    Private _oGlobalSettings As claGlobalSettings
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    ''' <summary>
    ''' Row being edited: found by key when loading, or created by InitNewRow when adding;
    ''' Champ_Parametrable_Modifier_Row writes into it.
    ''' </summary>
    Private _RowModif As CONFIG_CHAMPSRow
    Private _DataConfigArtios As Volume_Artios_Server.claDataConfigArtios
    Private _Num_Config As Integer
    ''' <summary>
    ''' 0 for a new or duplicated entry, otherwise the loaded row's order; passed to the name
    ''' uniqueness check so the row being edited can be told apart from the others.
    ''' </summary>
    Private _Num_Order As Integer
    ''' <summary>
    ''' Zone code string in one of three shapes: a plain code, "LCO_FI_&lt;code&gt;_&lt;zone&gt;" or
    ''' "TSC_&lt;dest&gt;_&lt;code&gt;_&lt;zone&gt;"; parsed on load and rebuilt on save.
    ''' </summary>
    Private _Zone_Volume As String = ""
#End Region

#Region "Initialisation et fermeture"

    ''' <summary>
    ''' Only prepares the form; no row is loaded until Formulaire_Configurer is called, so the
    ''' caller must make that call before showing the dialog.
    ''' </summary>
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Num_Config As Integer)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _Num_Config = p_Num_Config
        Formulaire_Localiser()
    End Sub
#End Region

#Region "Evénements"

    '----------------------------------------------------------------------------
    ' Evénement   : Gère les touches du clavier pour rendre la fenêtre "modale"
    '----------------------------------------------------------------------------
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Escape takes the same path as the Cancel button: OnClosing sees that OK was not clicked
        ' and saves nothing.
        If e.KeyCode = Keys.Escape Then
            ' Escape
            _Btn_Escape_clic = True
            Me.Close()
        End If
    End Sub

    '----------------------------------------------------------------------------
    ' Evénement   : Gère la fermeture de la fenêtre
    '----------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Without OK the result is OK only if a save already succeeded during this session;
        ' Formulaire_Configurer resets that flag, so a plain Escape gives Cancel.
        If Not _Btn_OK_clic Then
            Me.DialogResult = IIf(_SaisieEnregistree, DialogResult.OK, DialogResult.Cancel)
        Else
            ' Validation and saving run here, inside the close, so that a failed check can still
            ' keep the window open.
            If Formulaire_Saisie_Enregistrer(Not _Btn_OK_clic) Then
                Me.DialogResult = IIf(_SaisieEnregistree, DialogResult.OK, DialogResult.Cancel)
            Else
                ' Clearing the flag means a later Escape or window close is treated as a cancel
                ' and does not try to save again; e.Cancel keeps the form open so the user can
                ' correct the input shown in the message.
                _Btn_OK_clic = False
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

#Region "Gestion du Formulaire"

    ''' <summary>
    ''' Runs once from the constructor, so the combo lists are filled only once per form instance.
    ''' </summary>
    Private Sub Formulaire_Localiser()
        ' Localise les données du formulaire dans la langue de l'utilisateur
        lin_Libelle.Text = _oLocal.GetText(Asy.IdRes, "_#0078", "Libellé")
        txt_Nom_Champ.LabelText = _oLocal.GetText(Asy.IdRes, "_#0079", "Libellé du champ")
        lin_Mode_Application.Text = _oLocal.GetText(Asy.IdRes, "_#0080", "Mode d'application")
        chk_For_Layout.Text = _oLocal.GetText(Asy.IdRes, "_#0081", "Concerne les layouts (MFG)")
        chk_For_Design.Text = _oLocal.GetText(Asy.IdRes, "_#0082", "Concerne les designs (ARD)")
        lin_Origine.Text = _oLocal.GetText(Asy.IdRes, "_#0083", "Origine Artios")
        txt_Champ_Utilisateur.LabelText = _oLocal.GetText(Asy.IdRes, "_#0084", "Numéro du champ utilisateur")
        txt_Code_Artios.LabelText = _oLocal.GetText(Asy.IdRes, "_#0085", "Code calcul Artios")
        lin_VoluPack.Text = _oLocal.GetText(Asy.IdRes, "_#0086", "Mise à jour de données dans VoluPack")
        txt_Zone_Volume.LabelText = _oLocal.GetText(Asy.IdRes, "_#0087", "Code de la zone Volupack correspondante")
        btn_Annuler.Text = _oLocal.GetText(Asy.IdRes, "_#0088", "Annuler")
        txt_Code_LCO.LabelText = _oLocal.GetText(Asy.IdRes, "_#0089", "Code de LCO sur entité")
        cmb_Zone_LCO.LabelText = _oLocal.GetText(Asy.IdRes, "_#0090", "Zone")
        txt_Code_TSC.LabelText = _oLocal.GetText(Asy.IdRes, "_#0091", "Code et destination de TSC")
        cmb_Zone_TSC.LabelText = _oLocal.GetText(Asy.IdRes, "_#0090", "Zone")
        ' Paramétrage de la liste des zones LCO
        cmb_Zone_LCO.Items.Add("Numérique 1")
        ' The position of each item in this list is the SelectedIndex that
        ' Formulaire_Saisie_Charger and Creer_Zone_Volume map to a one-letter or one-digit zone
        ' code, for example index 6 to "M". Inserting or reordering items would change the stored
        ' codes.
        cmb_Zone_LCO.Items.Add("Numérique 2")
        cmb_Zone_LCO.Items.Add("Alphanumérique de 3 caractères 1")
        cmb_Zone_LCO.Items.Add("Alphanumérique de 3 caractères 2")
        cmb_Zone_LCO.Items.Add("Code difficulté")
        cmb_Zone_LCO.Items.Add("Code fournisseur")
        cmb_Zone_LCO.Items.Add("Code matière")
        cmb_Zone_LCO.Items.Add("Code machine")
        cmb_Zone_LCO.Items.Add("Code section")
        cmb_Zone_LCO.Items.Add("Code opération")
        cmb_Zone_LCO.Items.Add("Code sous-opération")
        ' Paramétrage de la liste des destinations de TSC
        cmb_Dest_TSC.Items.Add("Entité")
        ' Indexes 0 to 2 map to "FI", "MP" and "MP/ARC" in the TSC code, so this order must match
        ' the Select Case blocks.
        cmb_Dest_TSC.Items.Add("Produit fini")
        cmb_Dest_TSC.Items.Add("Architecture")
        ' Paramétrage de la liste des zones TSC
        cmb_Zone_TSC.Items.Add("Date 1")
        ' Indexes 0 to 7 map to the letters "A" to "H", in this order.
        cmb_Zone_TSC.Items.Add("Date 2")
        cmb_Zone_TSC.Items.Add("Numérique 1")
        cmb_Zone_TSC.Items.Add("Numérique 2")
        cmb_Zone_TSC.Items.Add("Numérique 3")
        cmb_Zone_TSC.Items.Add("Alphanumérique de 3 caractères 1")
        cmb_Zone_TSC.Items.Add("Alphanumérique de 30 caractères")
        cmb_Zone_TSC.Items.Add("Alphanumérique de 3 caractères 2")
    End Sub

    ''' <summary>
    ''' Called after every radio change. Each input is editable only when its own radio is checked,
    ''' and the values of the options that were not chosen are cleared, so the saved row holds only
    ''' the chosen option.
    ''' </summary>
    Private Sub Formulaire_Agencer()
        txt_Code_Artios.ReadOnly = Not rad_Code_Artios.Checked
        txt_Champ_Utilisateur.ReadOnly = Not rad_Champ_Utilisateur.Checked
        txt_Code_LCO.ReadOnly = Not rad_Zone_LCO.Checked
        cmb_Zone_LCO.Enabled = rad_Zone_LCO.Checked
        txt_Code_TSC.ReadOnly = Not rad_Zone_TSC.Checked
        cmb_Dest_TSC.Enabled = rad_Zone_TSC.Checked
        cmb_Zone_TSC.Enabled = rad_Zone_TSC.Checked
        '
        If rad_Code_Artios.Checked Then
            txt_Champ_Utilisateur.Text = ""
        Else
            txt_Code_Artios.Text = ""
        End If
        '
        If rad_Zone_Volume.Checked Then
            txt_Code_LCO.Text = ""
            cmb_Zone_LCO.SelectedIndex = -1
            txt_Code_TSC.Text = ""
            cmb_Dest_TSC.SelectedIndex = -1
            cmb_Zone_TSC.SelectedIndex = -1
        End If
        '
        If rad_Zone_LCO.Checked Then
            txt_Zone_Volume.Text = ""
            txt_Code_TSC.Text = ""
            cmb_Dest_TSC.SelectedIndex = -1
            cmb_Zone_TSC.SelectedIndex = -1
        End If
        '
        If rad_Zone_TSC.Checked Then
            txt_Zone_Volume.Text = ""
            txt_Code_LCO.Text = ""
            cmb_Zone_LCO.SelectedIndex = -1
        End If
        ' 
        txt_Zone_Volume.ReadOnly = True
    End Sub

#End Region

#Region "Gestion de la saisie"

    ' Gère la configuration de la saisie en fonction du mode de saisie
    Public Function Formulaire_Configurer(ByVal p_Mode As eModeSaisie, ByVal p_Num_Order As Integer) As Boolean
        ' Sauver le mode de saisie pour utilisation pendant l'enregistrement
        _ModeSaisie = p_Mode
        ' Every mode other than Creation and Duplication loads the row given by p_Num_Order for
        ' editing.
        If p_Mode = eModeSaisie.Creation Then
            Formulaire_Saisie_Initialiser()
        ElseIf p_Mode = eModeSaisie.Duplication Then
            Formulaire_Saisie_Dupliquer(p_Num_Order)
        Else
            Formulaire_Saisie_Charger(p_Num_Order)
        End If
        ' Layout is applied after the inputs are filled, so the enabled and read-only state
        ' matches the radio buttons that were set while loading.
        Formulaire_Agencer()
        _FormulaireCharge = True
        _SaisieEnregistree = False
        Return True
    End Function

    ' Initialise le formulaire en vue de créer une nouvelle saisie
    Private Sub Formulaire_Saisie_Initialiser()
        ' Vide les zones de saisie.
        _Num_Order = 0
        ' Defaults for a new entry: both scope boxes checked, user field number mode, and a plain
        ' zone destination with an empty code.
        txt_Nom_Champ.BoxText = ""
        txt_Zone_Volume.BoxText = ""
        chk_For_Layout.Checked = True
        chk_For_Design.Checked = True
        rad_Champ_Utilisateur.Checked = True
        txt_Champ_Utilisateur.BoxText = ""
        txt_Code_Artios.BoxText = ""
        rad_Code_Artios.Checked = False
        rad_Zone_Volume.Checked = True
        Text = _oLocal.GetText(Asy.IdRes, "_#0092", "Nouveau champ paramétrable")
        txt_Nom_Champ.Focus()
    End Sub

    ''' <summary>
    ''' Loads the source row into the inputs and then switches to Creation with order 0, so OK adds
    ''' a new row built from a copy of the values and leaves the source row unchanged.
    ''' </summary>
    Private Sub Formulaire_Saisie_Dupliquer(ByVal p_Num_Order As Integer)
        Formulaire_Saisie_Charger(p_Num_Order)
        _ModeSaisie = eModeSaisie.Creation
        _Num_Order = 0
        Text = _oLocal.GetText(Asy.IdRes, "_#0092", "Nouveau champ paramétrable")
        txt_Nom_Champ.Focus()
    End Sub

    ''' <summary>
    ''' If no row matches (_Num_Config, p_Num_Order), nothing is filled and _Num_Order keeps its
    ''' earlier value.
    ''' </summary>
    Private Sub Formulaire_Saisie_Charger(ByVal p_Num_Order As Integer)
        Dim v_CodTypDest As String = ""
        Dim v_CodLieu As String = ""
        Dim v_CodZone As String = ""
        '
        ' Charge l'enregistrement (CONFIG_CHAMPS.NUM_CONFIG = _Num_Config AND CONFIG_CHAMPS.NUM_ORDER = _Num_Order) 
        _RowModif = _oBag.dsConfigArtios.CONFIG_CHAMPS.FindByNUM_CONFIGNUM_ORDER(_Num_Config, p_Num_Order)
        If (_RowModif IsNot Nothing) Then
            With _RowModif
                _Num_Order = p_Num_Order
                ' Désérialise la ligne chargée
                txt_Nom_Champ.BoxText = _RowModif.NOM_CHAMP
                chk_For_Layout.Checked = _RowModif.FOR_LAYOUT
                chk_For_Design.Checked = _RowModif.FOR_DESIGN
                ' An empty CODE_ARTIOS is what marks a user field row; in that case ID_ARTIOS is
                ' shown as text in the user field number box.
                If String.IsNullOrEmpty(_RowModif.CODE_ARTIOS) Then
                    rad_Champ_Utilisateur.Checked = True
                    rad_Code_Artios.Checked = False
                    txt_Champ_Utilisateur.BoxText = CStr(_RowModif.ID_ARTIOS)
                Else
                    rad_Champ_Utilisateur.Checked = False
                    rad_Code_Artios.Checked = True
                    txt_Code_Artios.BoxText = _RowModif.CODE_ARTIOS
                End If
                _Zone_Volume = _RowModif.ZONE_VOLUME
                ' Plain zone is the default; the TSC and LCO branches below switch the radio when
                ' the stored code has their prefix.
                rad_Zone_Volume.Checked = True
                ' Example: "TSC_MP/ARC_X1_E" splits on "_" into TSC, MP/ARC, X1, E. This gives
                ' destination index 2, code X1 and zone index 4. A part that is not in a Case list
                ' leaves that combo unchanged.
                If _Zone_Volume.StartsWith("TSC_") Then
                    Dim v_Strings() As String = _Zone_Volume.Split("_")
                    v_CodTypDest = v_Strings(1)
                    v_CodLieu = v_Strings(2)
                    v_CodZone = v_Strings(3)
                    Select Case v_CodTypDest
                        Case "FI"
                            cmb_Dest_TSC.SelectedIndex = 0
                        Case "MP"
                            cmb_Dest_TSC.SelectedIndex = 1
                        Case "MP/ARC"
                            cmb_Dest_TSC.SelectedIndex = 2
                    End Select
                    txt_Code_TSC.BoxText = v_CodLieu
                    Select Case v_CodZone
                        Case "A"
                            cmb_Zone_TSC.SelectedIndex = 0
                        Case "B"
                            cmb_Zone_TSC.SelectedIndex = 1
                        Case "C"
                            cmb_Zone_TSC.SelectedIndex = 2
                        Case "D"
                            cmb_Zone_TSC.SelectedIndex = 3
                        Case "E"
                            cmb_Zone_TSC.SelectedIndex = 4
                        Case "F"
                            cmb_Zone_TSC.SelectedIndex = 5
                        Case "G"
                            cmb_Zone_TSC.SelectedIndex = 6
                        Case "H"
                            cmb_Zone_TSC.SelectedIndex = 7
                    End Select
                    rad_Zone_TSC.Checked = True
                ElseIf _Zone_Volume.StartsWith("LCO_") Then
                    Dim v_Strings() As String = _Zone_Volume.Split("_")
                    v_CodLieu = v_Strings(2)
                    v_CodZone = v_Strings(3)
                    txt_Code_LCO.BoxText = v_CodLieu
                    Select Case v_CodZone
                        Case "1"
                            cmb_Zone_LCO.SelectedIndex = 0
                        Case "2"
                            cmb_Zone_LCO.SelectedIndex = 1
                        Case "A"
                            cmb_Zone_LCO.SelectedIndex = 2
                        Case "B"
                            cmb_Zone_LCO.SelectedIndex = 3
                        Case "D"
                            cmb_Zone_LCO.SelectedIndex = 4
                        Case "F"
                            cmb_Zone_LCO.SelectedIndex = 5
                        Case "M"
                            cmb_Zone_LCO.SelectedIndex = 6
                        Case "N"
                            cmb_Zone_LCO.SelectedIndex = 7
                        Case "S"
                            cmb_Zone_LCO.SelectedIndex = 8
                        Case "O"
                            cmb_Zone_LCO.SelectedIndex = 9
                        Case "P"
                            cmb_Zone_LCO.SelectedIndex = 10
                    End Select
                    rad_Zone_LCO.Checked = True
                Else
                    ' Any other value, including an empty string, is shown as a plain zone code.
                    txt_Zone_Volume.BoxText = _Zone_Volume
                    rad_Zone_Volume.Checked = True
                End If
                '
                Text = _oLocal.GetText(Asy.IdRes, "_#0093", "Détail du champ paramétrable #%1", CStr(_RowModif.NUM_ORDER))
                txt_Nom_Champ.Focus()
            End With
        End If
    End Sub

    ' Gère l'enregistrement de la saisie
    Private Function Formulaire_Saisie_Enregistrer(ByVal p_Confirmer As Boolean) As Boolean
        ' The confirmation argument is not read. Validation comes first, so nothing is written to
        ' the row unless every check passes.
        If Not Formulaire_Saisie_Valider() Then Return False
        '
        If rad_Zone_LCO.Checked Then
            ' Creer_Zone_Volume returns "" when the code or the zone is missing, but validation
            ' has already required both for the checked destination.
            _Zone_Volume = Creer_Zone_Volume("LCO")
        ElseIf rad_Zone_TSC.Checked Then
            _Zone_Volume = Creer_Zone_Volume("TSC")
        Else
            _Zone_Volume = txt_Zone_Volume.BoxText
        End If
        '
        If _ModeSaisie = eModeSaisie.Creation Then
            ' In Creation mode a new row is built; otherwise the loaded _RowModif is changed in
            ' place in the dataset.
            Champ_Parametrable_Ajouter_Row()
        Else
            Champ_Parametrable_Modifier_Row()
        End If
        _SaisieEnregistree = True
        Return True
    End Function

    ' Contrôle de validité de l'enregistrement à insérer ou à modifier.
    Private Function Formulaire_Saisie_Valider() As Boolean
        '
        'Le libelle doit être renseigné
        If txt_Nom_Champ.BoxText.Length = 0 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0094", "Le libellé du champ doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Nom_Champ.Focus()
            Return False
        End If
        '
        'Le libelle doit être unique
        If _oBag.dsConfigArtios.CONFIG_CHAMPS.ExistsLibelle(txt_Nom_Champ.BoxText, _Num_Config, _Num_Order) Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0095", "Un champ paramétrable avec le même nom existe déjà"), MsgBoxStyle.Critical, Text)
            txt_Nom_Champ.Focus()
            Return False
        End If
        '
        'Le domaine d'application
        If Not chk_For_Layout.Checked And Not chk_For_Design.Checked Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0096", "Le domaine d'application doit être renseigné (MFG et/ou ARD)"), MsgBoxStyle.Critical, Text)
            chk_For_Layout.Focus()
            Return False
        End If
        '
        'Le numéro du champ utilisateur ou le code Artios
        If rad_Champ_Utilisateur.Checked And txt_Champ_Utilisateur.BoxText.Length = 0 Then
            ' The user field and code checks apply only to the checked radio, because
            ' Formulaire_Agencer has already emptied the other input.
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0097", "Le numéro de champ utilisateur doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Champ_Utilisateur.Focus()
            Return False
        End If
        '
        If rad_Code_Artios.Checked And txt_Code_Artios.BoxText.Length = 0 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0098", "Le code calcul Artios doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Code_Artios.Focus()
            Return False
        End If
        '
        If rad_Zone_LCO.Checked And txt_Code_LCO.BoxText.Length = 0 Then
            ' LCO needs both a code and a zone. TSC below needs a destination, a code and a zone,
            ' in the same order as the parts of the string Creer_Zone_Volume builds.
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0099", "Le code LCO de destination doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Code_LCO.Focus()
            Return False
        End If
        '
        If rad_Zone_LCO.Checked And cmb_Zone_LCO.SelectedIndex = -1 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0100", "La zone LCO de destination doit être renseignée"), MsgBoxStyle.Critical, Text)
            cmb_Zone_LCO.Focus()
            Return False
        End If
        '
        If rad_Zone_TSC.Checked And cmb_Dest_TSC.SelectedIndex = -1 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0101", "La destination TSC doit être renseignée"), MsgBoxStyle.Critical, Text)
            cmb_Dest_TSC.Focus()
            Return False
        End If
        '
        If rad_Zone_TSC.Checked And txt_Code_TSC.BoxText.Length = 0 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0102", "Le code TSC de destination doit être renseigné"), MsgBoxStyle.Critical, Text)
            txt_Code_TSC.Focus()
            Return False
        End If
        '
        If rad_Zone_TSC.Checked And cmb_Zone_TSC.SelectedIndex = -1 Then
            MsgBox(_oLocal.GetText(Asy.IdRes, "_#0103", "La zone TSC de destination doit être renseignée"), MsgBoxStyle.Critical, Text)
            cmb_Zone_TSC.Focus()
            Return False
        End If
        '
        Return True
    End Function

    ' Créer une CONFIG_CHAMPSROW depuis le formulaire de saisie et l'ajoute dans le ds.
    Private Sub Champ_Parametrable_Ajouter_Row()
        ' The new row is filled through the same method as an update before it is added to the
        ' table, so add and update write the same columns.
        _RowModif = _oBag.dsConfigArtios.CONFIG_CHAMPS.InitNewRow(_Num_Config)
        Champ_Parametrable_Modifier_Row()
        _oBag.dsConfigArtios.CONFIG_CHAMPS.AddCONFIG_CHAMPSRow(_RowModif)
    End Sub

    ' Met à jour la CONFIG_CHAMPSROW courante depuis le formulaire de saisie.
    Private Sub Champ_Parametrable_Modifier_Row()
        ' Copies the form into _RowModif. _Zone_Volume must already be rebuilt by
        ' Formulaire_Saisie_Enregistrer, because it is written as it stands.
        With _RowModif
            '.NUM_CONFIG -- KEY
            '.NUM_ORDER -- MAINTAINED BY TRIGGER
            If String.IsNullOrEmpty(txt_Champ_Utilisateur.Text) = True Then
                ' In code mode this box has been emptied by Formulaire_Agencer, so code rows store
                ' ID_ARTIOS 0.
                .ID_ARTIOS = 0
            Else
                ' Val reads the leading number of the text, so "12" gives 12 and "7b" gives 7.
                .ID_ARTIOS = Val(txt_Champ_Utilisateur.Text)
            End If
            .NOM_CHAMP = txt_Nom_Champ.BoxText
            .FOR_LAYOUT = chk_For_Layout.Checked
            .FOR_DESIGN = chk_For_Design.Checked
            .CODE_ARTIOS = txt_Code_Artios.BoxText
            .ZONE_VOLUME = _Zone_Volume
        End With
    End Sub

    ''' <summary>
    ''' The reverse of the parsing in Formulaire_Saisie_Charger: it maps combo indexes back to the
    ''' same codes and returns "" for an unknown type or a missing part.
    ''' </summary>
    Private Function Creer_Zone_Volume(ByVal Type_Destination As String) As String
        ' Fonction permettant de construire le code de zone VoluPack en fonction
        '   des paramètres saisis par l'utilisateur dans le formulaire
        Dim v_ZoneVolume As String = ""
        Dim v_CodTypDest As String = ""
        Dim v_CodZone As String = ""
        '
        ' Ajout de la destination dans le code de zone
        Select Case Type_Destination
            Case "LCO"
                Select Case cmb_Zone_LCO.SelectedIndex
                    Case 0
                        v_CodZone = "1"
                    Case 1
                        v_CodZone = "2"
                    Case 2
                        v_CodZone = "A"
                    Case 3
                        v_CodZone = "B"
                    Case 4
                        v_CodZone = "D"
                    Case 5
                        v_CodZone = "F"
                    Case 6
                        v_CodZone = "M"
                    Case 7
                        v_CodZone = "N"
                    Case 8
                        v_CodZone = "S"
                    Case 9
                        v_CodZone = "O"
                    Case 10
                        v_CodZone = "P"
                End Select
                '
                If txt_Code_LCO.BoxText.Length > 0 And v_CodZone.Length > 0 Then
                    ' Example: code 123 with zone index 6 gives "LCO_FI_123_M"; the destination
                    ' part is always FI for LCO.
                    v_ZoneVolume = "LCO_FI_" & txt_Code_LCO.BoxText & "_" & v_CodZone
                End If
                '
            Case "TSC"
                Select Case cmb_Dest_TSC.SelectedIndex
                    Case 0
                        v_CodTypDest = "FI"
                    Case 1
                        v_CodTypDest = "MP"
                    Case 2
                        v_CodTypDest = "MP/ARC"
                End Select
                Select Case cmb_Zone_TSC.SelectedIndex
                    Case 0
                        v_CodZone = "A"
                    Case 1
                        v_CodZone = "B"
                    Case 2
                        v_CodZone = "C"
                    Case 3
                        v_CodZone = "D"
                    Case 4
                        v_CodZone = "E"
                    Case 5
                        v_CodZone = "F"
                    Case 6
                        v_CodZone = "G"
                    Case 7
                        v_CodZone = "H"
                End Select
                '
                If txt_Code_TSC.BoxText.Length > 0 And v_CodZone.Length > 0 Then
                    ' Example: destination index 2, code X1 and zone index 4 give
                    ' "TSC_MP/ARC_X1_E". With no destination selected, the result would be
                    ' "TSC__X1_E", but validation prevents that.
                    v_ZoneVolume = "TSC_" & v_CodTypDest & "_" & txt_Code_TSC.BoxText & "_" & v_CodZone
                End If
                '
        End Select
        Return v_ZoneVolume
    End Function

#End Region

#Region "Mise à jour du formulaire - mode Saisie"

    ''' <summary>
    ''' Clicking a read-only input first checks its radio and re-applies the layout, so the input
    ''' becomes editable before it takes the focus.
    ''' </summary>
    Private Sub txt_Champ_Utilisateur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Champ_Utilisateur.Click
        rad_Champ_Utilisateur.Checked = True
        Formulaire_Agencer()
        txt_Champ_Utilisateur.Focus()
    End Sub

    Private Sub txt_Code_Artios_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Code_Artios.Click
        rad_Code_Artios.Checked = True
        Formulaire_Agencer()
        txt_Code_Artios.Focus()
    End Sub

    ''' <summary>
    ''' The radio is already checked when Click fires, so only the layout and the focus need
    ''' updating.
    ''' </summary>
    Private Sub rad_Code_Artios_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rad_Code_Artios.Click
        Formulaire_Agencer()
        txt_Code_Artios.Focus()
    End Sub

    Private Sub rad_Champ_Utilisateur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rad_Champ_Utilisateur.Click
        Formulaire_Agencer()
        txt_Champ_Utilisateur.Focus()
    End Sub

    ''' <summary>
    ''' The plain zone box stays read-only after the layout, so the focus goes to the radio and the
    ''' value is changed through the box's buttons.
    ''' </summary>
    Private Sub rad_Zone_Volume_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rad_Zone_Volume.Click
        Formulaire_Agencer()
        rad_Zone_Volume.Focus()
    End Sub

    Private Sub rad_Zone_LCO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rad_Zone_LCO.Click
        Formulaire_Agencer()
        txt_Code_LCO.Focus()
    End Sub

    Private Sub rad_Zone_TSC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rad_Zone_TSC.Click
        Formulaire_Agencer()
        txt_Code_TSC.Focus()
    End Sub

    Private Sub txt_Zone_Volume_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Zone_Volume.Click
        rad_Zone_Volume.Checked = True
        Formulaire_Agencer()
        rad_Zone_Volume.Focus()
    End Sub

    Private Sub txt_Code_LCO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Code_LCO.Click
        rad_Zone_LCO.Checked = True
        Formulaire_Agencer()
        txt_Code_LCO.Focus()
    End Sub

    Private Sub txt_Code_TSC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Code_TSC.Click
        rad_Zone_TSC.Checked = True
        Formulaire_Agencer()
        txt_Code_TSC.Focus()
    End Sub

    ''' <summary>
    ''' Only sets the flag and closes; the save itself happens in OnClosing, which may cancel the
    ''' close.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        _Btn_OK_clic = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without setting the OK flag, so OnClosing does not save.
    ''' </summary>
    Private Sub btn_Annuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Annuler.Click
        _Btn_Escape_clic = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The second button of the zone box empties the read-only field, the only way besides the
    ''' lookup to change its value.
    ''' </summary>
    Private Sub txt_Zone_Volume_RightButton2Click() Handles txt_Zone_Volume.RightButton2Click
        txt_Zone_Volume.Text = ""
    End Sub

    ''' <summary>
    ''' Opens a lookup dialog starting from the current code. Any result other than None, Cancel
    ''' included, copies the dialog's _Zone_Volume back into the box.
    ''' </summary>
    Private Sub txt_Zone_Volume_RightButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Zone_Volume.RightButtonClick
        ' -> Recherche d'un code zone
        Dim oFilter As New frmArtiosZonesVolume(_oBag, txt_Zone_Volume.Text)
        If oFilter.ShowDialog() <> System.Windows.Forms.DialogResult.None Then
            txt_Zone_Volume.Text = oFilter._Zone_Volume
        End If
        ' Forms shown with ShowDialog are not disposed when they close, so the dialog is released
        ' here.
        oFilter.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the LCO destination and falls back to the plain zone mode; the layout then makes the
    ''' LCO inputs read-only again.
    ''' </summary>
    Private Sub cmb_Zone_LCO_RightButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Zone_LCO.RightButtonClick
        txt_Code_LCO.Text = ""
        cmb_Zone_LCO.SelectedIndex = -1
        rad_Zone_Volume.Checked = True
        Formulaire_Agencer()
    End Sub

    ''' <summary>
    ''' Does the same for TSC, clearing the code, the destination and the zone before returning to
    ''' the plain zone mode.
    ''' </summary>
    Private Sub cmb_Zone_TSC_RightButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Zone_TSC.RightButtonClick
        txt_Code_TSC.Text = ""
        cmb_Dest_TSC.SelectedIndex = -1
        cmb_Zone_TSC.SelectedIndex = -1
        rad_Zone_Volume.Checked = True
        Formulaire_Agencer()
    End Sub

#End Region

End Class
