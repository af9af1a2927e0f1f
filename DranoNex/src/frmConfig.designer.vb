Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.btn_Annuler = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.pan_Bas = New System.Windows.Forms.Panel()
        Me.ongr_Config = New System.Windows.Forms.TabControl()
        Me.ong_General = New System.Windows.Forms.TabPage()
        Me.grp_Specifique = New System.Windows.Forms.GroupBox()
        Me.chk_Config_Utilisateur = New CalreVo.Controls.VSCheckBox()
        Me.lbl_Infos_Fichier_Commun = New System.Windows.Forms.Label()
        Me.lbl_Infos_Fichier_Introuvable = New System.Windows.Forms.Label()
        Me.grp_Utilisateur = New System.Windows.Forms.GroupBox()
        Me.lbl_Infos_Utilisateur = New System.Windows.Forms.Label()
        Me.txt_User_Name = New CalreVo.Controls.VSTextBox()
        Me.txt_User_eMail = New CalreVo.Controls.VSTextBox()
        Me.grp_General = New System.Windows.Forms.GroupBox()
        Me.txt_Num_Port_Serveur = New CalreVo.Controls.VSTextBox()
        Me.chk_DemarrageAuto = New CalreVo.Controls.VSCheckBox()
        Me.chk_Num_Port_Serveur = New CalreVo.Controls.VSCheckBox()
        Me.txt_SMTP_NumPort = New CalreVo.Controls.VSTextBox()
        Me.txt_Nom_Societe = New CalreVo.Controls.VSTextBox()
        Me.txt_SMTP_Server = New CalreVo.Controls.VSTextBox()
        Me.cbo_Language = New CalreVo.Controls.VSLanguageBox()
        Me.ong_VoluEdit = New System.Windows.Forms.TabPage()
        Me.txt_VoluEdit_Editions = New CalreVo.Controls.VSTextBox()
        Me.txt_VoluEdit_Catalogues = New CalreVo.Controls.VSTextBox()
        Me.txt_VoluEdit_Documents = New CalreVo.Controls.VSTextBox()
        Me.chk_VoluEdit_Documents = New CalreVo.Controls.VSCheckBox()
        Me.txt_VoluEdit_Repertoire = New CalreVo.Controls.VSTextBox()
        Me.chk_VoluEdit_Maj = New CalreVo.Controls.VSCheckBox()
        Me.ong_Genero = New System.Windows.Forms.TabPage()
        Me.txt_Genero_Pics = New CalreVo.Controls.VSTextBox()
        Me.txt_Genero_Reference = New CalreVo.Controls.VSTextBox()
        Me.chk_Genero_Maj = New CalreVo.Controls.VSCheckBox()
        Me.ong_Artios = New System.Windows.Forms.TabPage()
        Me.gri_ListeConfigArtios = New CalreVo.Controls.VSDataGrid()
        Me.ts_popr_ListeConfigArtios = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_pop_ListeConfigArtios_Nouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeConfigArtios_Dupliquer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeConfigArtios_Modifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeConfigArtios_Supprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.pan_ArtiosHaut = New System.Windows.Forms.Panel()
        Me.txt_RepertoireArtios = New CalreVo.Controls.VSTextBox()
        Me.chk_ActiverArtios = New CalreVo.Controls.VSCheckBox()
        Me.ts_bar_ListeConfigArtios = New System.Windows.Forms.ToolStrip()
        Me.ts_btn_ListeConfigArtios_Supprimer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeConfigArtios_Modifier = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeConfigArtios_Dupliquer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeConfigArtios_Nouveau = New System.Windows.Forms.ToolStripButton()
        Me.ts_label_ListeConfigArtios_Titre = New System.Windows.Forms.ToolStripLabel()
        Me.ong_Excel = New System.Windows.Forms.TabPage()
        Me.grp_Tableur_Fichier = New System.Windows.Forms.GroupBox()
        Me.txt_Tableur_Repertoire_Sortie = New CalreVo.Controls.VSTextBox()
        Me.grp_Excel_Macro = New System.Windows.Forms.GroupBox()
        Me.txt_Excel_Macro_Fichier = New CalreVo.Controls.VSTextBox()
        Me.grp_oo = New System.Windows.Forms.GroupBox()
        Me.txt_OpenOffice_Jour = New CalreVo.Controls.VSTextBox()
        Me.txt_OpenOffice_Mois = New CalreVo.Controls.VSTextBox()
        Me.txt_OpenOffice_DateDefaut = New CalreVo.Controls.VSTextBox()
        Me.txt_OpenOffice_Annee = New CalreVo.Controls.VSTextBox()
        Me.grp_Tableur = New System.Windows.Forms.GroupBox()
        Me.rad_OpenOffice = New System.Windows.Forms.RadioButton()
        Me.rad_Excel = New System.Windows.Forms.RadioButton()
        Me.grp_MultiPoste = New System.Windows.Forms.GroupBox()
        Me.btn_test_cnx_VMC = New System.Windows.Forms.Button()
        Me.chk_Tableur_Relais = New CalreVo.Controls.VSCheckBox()
        Me.grp_Excel = New System.Windows.Forms.GroupBox()
        Me.txt_Excel_Jour = New CalreVo.Controls.VSTextBox()
        Me.txt_Excel_CouleurNegatif = New CalreVo.Controls.VSTextBox()
        Me.txt_Excel_Mois = New CalreVo.Controls.VSTextBox()
        Me.txt_Excel_DateDefaut = New CalreVo.Controls.VSTextBox()
        Me.txt_Excel_Annee = New CalreVo.Controls.VSTextBox()
        Me.ong_Observateur = New System.Windows.Forms.TabPage()
        Me.gri_ListeObservateur = New CalreVo.Controls.VSDataGrid()
        Me.ts_popr_ListeObservateur = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_pop_ListeObservateur_Nouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeObservateur_Dupliquer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeObservateur_Modifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeObservateur_Supprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.pan_ObservateurHaut = New System.Windows.Forms.Panel()
        Me.txt_PDFReader_Path = New CalreVo.Controls.VSTextBox()
        Me.chk_ActiverObservateur = New CalreVo.Controls.VSCheckBox()
        Me.ts_bar_ListeObservateur = New System.Windows.Forms.ToolStrip()
        Me.ts_btn_ListeObservateur_Supprimer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeObservateur_Modifier = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeObservateur_Dupliquer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeObservateur_Nouveau = New System.Windows.Forms.ToolStripButton()
        Me.ts_label_ListeObservateur_Titre = New System.Windows.Forms.ToolStripLabel()
        Me.ong_Sons = New System.Windows.Forms.TabPage()
        Me.pic_son01 = New System.Windows.Forms.PictureBox()
        Me.lbl_son01 = New System.Windows.Forms.Label()
        Me.lbl_son06 = New System.Windows.Forms.Label()
        Me.pic_son06 = New System.Windows.Forms.PictureBox()
        Me.lbl_son07 = New System.Windows.Forms.Label()
        Me.pic_son07 = New System.Windows.Forms.PictureBox()
        Me.lbl_son02 = New System.Windows.Forms.Label()
        Me.pic_son02 = New System.Windows.Forms.PictureBox()
        Me.lbl_son08 = New System.Windows.Forms.Label()
        Me.pic_son08 = New System.Windows.Forms.PictureBox()
        Me.lbl_son03 = New System.Windows.Forms.Label()
        Me.pic_son03 = New System.Windows.Forms.PictureBox()
        Me.lbl_son09 = New System.Windows.Forms.Label()
        Me.pic_son09 = New System.Windows.Forms.PictureBox()
        Me.lbl_son04 = New System.Windows.Forms.Label()
        Me.pic_son04 = New System.Windows.Forms.PictureBox()
        Me.lbl_son10 = New System.Windows.Forms.Label()
        Me.pic_son10 = New System.Windows.Forms.PictureBox()
        Me.lbl_son05 = New System.Windows.Forms.Label()
        Me.pic_son05 = New System.Windows.Forms.PictureBox()
        Me.pan_Bas.SuspendLayout()
        Me.ongr_Config.SuspendLayout()
        Me.ong_General.SuspendLayout()
        Me.grp_Specifique.SuspendLayout()
        Me.grp_Utilisateur.SuspendLayout()
        Me.grp_General.SuspendLayout()
        Me.ong_VoluEdit.SuspendLayout()
        Me.ong_Genero.SuspendLayout()
        Me.ong_Artios.SuspendLayout()
        CType(Me.gri_ListeConfigArtios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_popr_ListeConfigArtios.SuspendLayout()
        Me.pan_ArtiosHaut.SuspendLayout()
        Me.ts_bar_ListeConfigArtios.SuspendLayout()
        Me.ong_Excel.SuspendLayout()
        Me.grp_Tableur_Fichier.SuspendLayout()
        Me.grp_Excel_Macro.SuspendLayout()
        Me.grp_oo.SuspendLayout()
        Me.grp_Tableur.SuspendLayout()
        Me.grp_MultiPoste.SuspendLayout()
        Me.grp_Excel.SuspendLayout()
        Me.ong_Observateur.SuspendLayout()
        CType(Me.gri_ListeObservateur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_popr_ListeObservateur.SuspendLayout()
        Me.pan_ObservateurHaut.SuspendLayout()
        Me.ts_bar_ListeObservateur.SuspendLayout()
        Me.ong_Sons.SuspendLayout()
        CType(Me.pic_son01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_son05, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Annuler
        '
        Me.btn_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Annuler.Location = New System.Drawing.Point(610, 7)
        Me.btn_Annuler.Name = "btn_Annuler"
        Me.btn_Annuler.Size = New System.Drawing.Size(75, 23)
        Me.btn_Annuler.TabIndex = 6
        Me.btn_Annuler.Text = "Annuler"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.BackColor = System.Drawing.SystemColors.Control
        Me.btn_OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_OK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_OK.Location = New System.Drawing.Point(527, 7)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 5
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'pan_Bas
        '
        Me.pan_Bas.Controls.Add(Me.btn_OK)
        Me.pan_Bas.Controls.Add(Me.btn_Annuler)
        Me.pan_Bas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pan_Bas.Location = New System.Drawing.Point(0, 473)
        Me.pan_Bas.Name = "pan_Bas"
        Me.pan_Bas.Size = New System.Drawing.Size(695, 36)
        Me.pan_Bas.TabIndex = 7
        '
        'ongr_Config
        '
        Me.ongr_Config.Controls.Add(Me.ong_General)
        Me.ongr_Config.Controls.Add(Me.ong_VoluEdit)
        Me.ongr_Config.Controls.Add(Me.ong_Genero)
        Me.ongr_Config.Controls.Add(Me.ong_Artios)
        Me.ongr_Config.Controls.Add(Me.ong_Excel)
        Me.ongr_Config.Controls.Add(Me.ong_Observateur)
        Me.ongr_Config.Controls.Add(Me.ong_Sons)
        Me.ongr_Config.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ongr_Config.Location = New System.Drawing.Point(0, 0)
        Me.ongr_Config.Name = "ongr_Config"
        Me.ongr_Config.SelectedIndex = 0
        Me.ongr_Config.Size = New System.Drawing.Size(695, 473)
        Me.ongr_Config.TabIndex = 0
        '
        'ong_General
        '
        Me.ong_General.Controls.Add(Me.grp_Specifique)
        Me.ong_General.Controls.Add(Me.grp_Utilisateur)
        Me.ong_General.Controls.Add(Me.grp_General)
        Me.ong_General.Location = New System.Drawing.Point(4, 22)
        Me.ong_General.Name = "ong_General"
        Me.ong_General.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_General.Size = New System.Drawing.Size(687, 447)
        Me.ong_General.TabIndex = 0
        Me.ong_General.Text = "xxx"
        '
        'grp_Specifique
        '
        Me.grp_Specifique.Controls.Add(Me.chk_Config_Utilisateur)
        Me.grp_Specifique.Controls.Add(Me.lbl_Infos_Fichier_Commun)
        Me.grp_Specifique.Controls.Add(Me.lbl_Infos_Fichier_Introuvable)
        Me.grp_Specifique.Location = New System.Drawing.Point(9, 6)
        Me.grp_Specifique.Name = "grp_Specifique"
        Me.grp_Specifique.Size = New System.Drawing.Size(667, 86)
        Me.grp_Specifique.TabIndex = 15
        Me.grp_Specifique.TabStop = False
        '
        'chk_Config_Utilisateur
        '
        Me.chk_Config_Utilisateur.ImageList = Nothing
        Me.chk_Config_Utilisateur.LabelText = "xxx"
        Me.chk_Config_Utilisateur.LabelUnderLine = False
        Me.chk_Config_Utilisateur.Location = New System.Drawing.Point(6, 19)
        Me.chk_Config_Utilisateur.Name = "chk_Config_Utilisateur"
        Me.chk_Config_Utilisateur.RbtnButtonEnabled = False
        Me.chk_Config_Utilisateur.Size = New System.Drawing.Size(633, 20)
        Me.chk_Config_Utilisateur.TabIndex = 0
        '
        'lbl_Infos_Fichier_Commun
        '
        Me.lbl_Infos_Fichier_Commun.AutoSize = True
        Me.lbl_Infos_Fichier_Commun.Location = New System.Drawing.Point(28, 42)
        Me.lbl_Infos_Fichier_Commun.Name = "lbl_Infos_Fichier_Commun"
        Me.lbl_Infos_Fichier_Commun.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Infos_Fichier_Commun.TabIndex = 1
        Me.lbl_Infos_Fichier_Commun.Text = "xxxxxxxxx"
        '
        'lbl_Infos_Fichier_Introuvable
        '
        Me.lbl_Infos_Fichier_Introuvable.AutoSize = True
        Me.lbl_Infos_Fichier_Introuvable.ForeColor = System.Drawing.Color.Red
        Me.lbl_Infos_Fichier_Introuvable.Location = New System.Drawing.Point(28, 63)
        Me.lbl_Infos_Fichier_Introuvable.Name = "lbl_Infos_Fichier_Introuvable"
        Me.lbl_Infos_Fichier_Introuvable.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Infos_Fichier_Introuvable.TabIndex = 2
        Me.lbl_Infos_Fichier_Introuvable.Text = "xxxxxxxxx"
        '
        'grp_Utilisateur
        '
        Me.grp_Utilisateur.Controls.Add(Me.lbl_Infos_Utilisateur)
        Me.grp_Utilisateur.Controls.Add(Me.txt_User_Name)
        Me.grp_Utilisateur.Controls.Add(Me.txt_User_eMail)
        Me.grp_Utilisateur.Location = New System.Drawing.Point(9, 269)
        Me.grp_Utilisateur.Name = "grp_Utilisateur"
        Me.grp_Utilisateur.Size = New System.Drawing.Size(667, 121)
        Me.grp_Utilisateur.TabIndex = 17
        Me.grp_Utilisateur.TabStop = False
        Me.grp_Utilisateur.Text = "xxx"
        '
        'lbl_Infos_Utilisateur
        '
        Me.lbl_Infos_Utilisateur.AutoSize = True
        Me.lbl_Infos_Utilisateur.Location = New System.Drawing.Point(6, 18)
        Me.lbl_Infos_Utilisateur.Name = "lbl_Infos_Utilisateur"
        Me.lbl_Infos_Utilisateur.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Infos_Utilisateur.TabIndex = 12
        Me.lbl_Infos_Utilisateur.Text = "xxxxxxxxx"
        '
        'txt_User_Name
        '
        Me.txt_User_Name.Autoscaling = True
        Me.txt_User_Name.BoxWidth = 300
        Me.txt_User_Name.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_User_Name.LabelText = "xxx"
        Me.txt_User_Name.Location = New System.Drawing.Point(9, 55)
        Me.txt_User_Name.MaxLength = 32767
        Me.txt_User_Name.MaxValue = 65535
        Me.txt_User_Name.MinValue = 1025
        Me.txt_User_Name.Name = "txt_User_Name"
        Me.txt_User_Name.Size = New System.Drawing.Size(485, 20)
        Me.txt_User_Name.TabIndex = 13
        '
        'txt_User_eMail
        '
        Me.txt_User_eMail.Autoscaling = True
        Me.txt_User_eMail.BoxWidth = 300
        Me.txt_User_eMail.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_User_eMail.LabelText = "xxx"
        Me.txt_User_eMail.Location = New System.Drawing.Point(9, 81)
        Me.txt_User_eMail.MaxLength = 32767
        Me.txt_User_eMail.MaxValue = 65535
        Me.txt_User_eMail.MinValue = 1025
        Me.txt_User_eMail.Name = "txt_User_eMail"
        Me.txt_User_eMail.Size = New System.Drawing.Size(485, 20)
        Me.txt_User_eMail.TabIndex = 14
        '
        'grp_General
        '
        Me.grp_General.Controls.Add(Me.txt_Num_Port_Serveur)
        Me.grp_General.Controls.Add(Me.chk_DemarrageAuto)
        Me.grp_General.Controls.Add(Me.chk_Num_Port_Serveur)
        Me.grp_General.Controls.Add(Me.txt_SMTP_NumPort)
        Me.grp_General.Controls.Add(Me.txt_Nom_Societe)
        Me.grp_General.Controls.Add(Me.txt_SMTP_Server)
        Me.grp_General.Controls.Add(Me.cbo_Language)
        Me.grp_General.Location = New System.Drawing.Point(8, 101)
        Me.grp_General.Name = "grp_General"
        Me.grp_General.Size = New System.Drawing.Size(668, 159)
        Me.grp_General.TabIndex = 16
        Me.grp_General.TabStop = False
        Me.grp_General.Text = "xxx"
        '
        'txt_Num_Port_Serveur
        '
        Me.txt_Num_Port_Serveur.Autoscaling = True
        Me.txt_Num_Port_Serveur.BoxDataType = CalreVo.Controls.eTextBoxDataType.Int
        Me.txt_Num_Port_Serveur.BoxText = "00000"
        Me.txt_Num_Port_Serveur.BoxWidth = 60
        Me.txt_Num_Port_Serveur.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Num_Port_Serveur.Location = New System.Drawing.Point(193, 45)
        Me.txt_Num_Port_Serveur.MaxLength = 32767
        Me.txt_Num_Port_Serveur.MaxValue = 65535
        Me.txt_Num_Port_Serveur.MinValue = 1025
        Me.txt_Num_Port_Serveur.Name = "txt_Num_Port_Serveur"
        Me.txt_Num_Port_Serveur.Size = New System.Drawing.Size(60, 20)
        Me.txt_Num_Port_Serveur.TabIndex = 6
        Me.txt_Num_Port_Serveur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chk_DemarrageAuto
        '
        Me.chk_DemarrageAuto.ImageList = Nothing
        Me.chk_DemarrageAuto.LabelText = "xxx"
        Me.chk_DemarrageAuto.Location = New System.Drawing.Point(9, 19)
        Me.chk_DemarrageAuto.Name = "chk_DemarrageAuto"
        Me.chk_DemarrageAuto.RbtnButtonEnabled = False
        Me.chk_DemarrageAuto.Size = New System.Drawing.Size(346, 20)
        Me.chk_DemarrageAuto.TabIndex = 4
        '
        'chk_Num_Port_Serveur
        '
        Me.chk_Num_Port_Serveur.ImageList = Nothing
        Me.chk_Num_Port_Serveur.Location = New System.Drawing.Point(9, 45)
        Me.chk_Num_Port_Serveur.Name = "chk_Num_Port_Serveur"
        Me.chk_Num_Port_Serveur.RbtnButtonEnabled = False
        Me.chk_Num_Port_Serveur.Size = New System.Drawing.Size(189, 20)
        Me.chk_Num_Port_Serveur.TabIndex = 5
        '
        'txt_SMTP_NumPort
        '
        Me.txt_SMTP_NumPort.Autoscaling = True
        Me.txt_SMTP_NumPort.BoxDataType = CalreVo.Controls.eTextBoxDataType.Int
        Me.txt_SMTP_NumPort.BoxWidth = 60
        Me.txt_SMTP_NumPort.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SMTP_NumPort.LabelText = "xxx"
        Me.txt_SMTP_NumPort.Location = New System.Drawing.Point(505, 97)
        Me.txt_SMTP_NumPort.MaxLength = 32767
        Me.txt_SMTP_NumPort.MaxValue = 65535
        Me.txt_SMTP_NumPort.Name = "txt_SMTP_NumPort"
        Me.txt_SMTP_NumPort.Size = New System.Drawing.Size(153, 20)
        Me.txt_SMTP_NumPort.TabIndex = 9
        Me.txt_SMTP_NumPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Nom_Societe
        '
        Me.txt_Nom_Societe.Autoscaling = True
        Me.txt_Nom_Societe.BoxWidth = 300
        Me.txt_Nom_Societe.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nom_Societe.LabelText = "xxx"
        Me.txt_Nom_Societe.Location = New System.Drawing.Point(9, 71)
        Me.txt_Nom_Societe.MaxLength = 32767
        Me.txt_Nom_Societe.MaxValue = 65535
        Me.txt_Nom_Societe.MinValue = 1025
        Me.txt_Nom_Societe.Name = "txt_Nom_Societe"
        Me.txt_Nom_Societe.Size = New System.Drawing.Size(485, 20)
        Me.txt_Nom_Societe.TabIndex = 7
        '
        'txt_SMTP_Server
        '
        Me.txt_SMTP_Server.Autoscaling = True
        Me.txt_SMTP_Server.BoxWidth = 300
        Me.txt_SMTP_Server.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SMTP_Server.LabelText = "xxx"
        Me.txt_SMTP_Server.Location = New System.Drawing.Point(9, 97)
        Me.txt_SMTP_Server.MaxLength = 32767
        Me.txt_SMTP_Server.MaxValue = 65535
        Me.txt_SMTP_Server.MinValue = 1025
        Me.txt_SMTP_Server.Name = "txt_SMTP_Server"
        Me.txt_SMTP_Server.Size = New System.Drawing.Size(485, 20)
        Me.txt_SMTP_Server.TabIndex = 8
        '
        'cbo_Language
        '
        Me.cbo_Language.BoxWidth = 160
        Me.cbo_Language.DropDownHeight = 106
        Me.cbo_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Language.DropDownWidth = 160
        Me.cbo_Language.ImageList = Nothing
        Me.cbo_Language.Item0ForeColor = System.Drawing.Color.Blue
        Me.cbo_Language.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Language.LabelText = "xxx"
        Me.cbo_Language.Location = New System.Drawing.Point(9, 123)
        Me.cbo_Language.Name = "cbo_Language"
        Me.cbo_Language.SelectedKey = Nothing
        Me.cbo_Language.Size = New System.Drawing.Size(346, 21)
        Me.cbo_Language.TabIndex = 10
        '
        'ong_VoluEdit
        '
        Me.ong_VoluEdit.Controls.Add(Me.txt_VoluEdit_Editions)
        Me.ong_VoluEdit.Controls.Add(Me.txt_VoluEdit_Catalogues)
        Me.ong_VoluEdit.Controls.Add(Me.txt_VoluEdit_Documents)
        Me.ong_VoluEdit.Controls.Add(Me.chk_VoluEdit_Documents)
        Me.ong_VoluEdit.Controls.Add(Me.txt_VoluEdit_Repertoire)
        Me.ong_VoluEdit.Controls.Add(Me.chk_VoluEdit_Maj)
        Me.ong_VoluEdit.Location = New System.Drawing.Point(4, 22)
        Me.ong_VoluEdit.Name = "ong_VoluEdit"
        Me.ong_VoluEdit.Size = New System.Drawing.Size(687, 447)
        Me.ong_VoluEdit.TabIndex = 2
        Me.ong_VoluEdit.Text = "xxx"
        Me.ong_VoluEdit.UseVisualStyleBackColor = True
        '
        'txt_VoluEdit_Editions
        '
        Me.txt_VoluEdit_Editions.Autoscaling = True
        Me.txt_VoluEdit_Editions.BoxWidth = 370
        Me.txt_VoluEdit_Editions.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Editions.Location = New System.Drawing.Point(31, 172)
        Me.txt_VoluEdit_Editions.MaxLength = 32767
        Me.txt_VoluEdit_Editions.Name = "txt_VoluEdit_Editions"
        Me.txt_VoluEdit_Editions.RbtnImage = CType(resources.GetObject("txt_VoluEdit_Editions.RbtnImage"), System.Drawing.Image)
        Me.txt_VoluEdit_Editions.RbtnVisible = True
        Me.txt_VoluEdit_Editions.Size = New System.Drawing.Size(648, 20)
        Me.txt_VoluEdit_Editions.TabIndex = 8
        '
        'txt_VoluEdit_Catalogues
        '
        Me.txt_VoluEdit_Catalogues.Autoscaling = True
        Me.txt_VoluEdit_Catalogues.BoxWidth = 370
        Me.txt_VoluEdit_Catalogues.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Catalogues.Location = New System.Drawing.Point(31, 146)
        Me.txt_VoluEdit_Catalogues.MaxLength = 32767
        Me.txt_VoluEdit_Catalogues.Name = "txt_VoluEdit_Catalogues"
        Me.txt_VoluEdit_Catalogues.RbtnImage = CType(resources.GetObject("txt_VoluEdit_Catalogues.RbtnImage"), System.Drawing.Image)
        Me.txt_VoluEdit_Catalogues.RbtnVisible = True
        Me.txt_VoluEdit_Catalogues.Size = New System.Drawing.Size(648, 20)
        Me.txt_VoluEdit_Catalogues.TabIndex = 7
        '
        'txt_VoluEdit_Documents
        '
        Me.txt_VoluEdit_Documents.Autoscaling = True
        Me.txt_VoluEdit_Documents.BoxWidth = 370
        Me.txt_VoluEdit_Documents.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Documents.Location = New System.Drawing.Point(31, 120)
        Me.txt_VoluEdit_Documents.MaxLength = 32767
        Me.txt_VoluEdit_Documents.Name = "txt_VoluEdit_Documents"
        Me.txt_VoluEdit_Documents.RbtnImage = CType(resources.GetObject("txt_VoluEdit_Documents.RbtnImage"), System.Drawing.Image)
        Me.txt_VoluEdit_Documents.RbtnVisible = True
        Me.txt_VoluEdit_Documents.Size = New System.Drawing.Size(648, 20)
        Me.txt_VoluEdit_Documents.TabIndex = 6
        '
        'chk_VoluEdit_Documents
        '
        Me.chk_VoluEdit_Documents.ImageList = Nothing
        Me.chk_VoluEdit_Documents.LabelText = "xxx"
        Me.chk_VoluEdit_Documents.Location = New System.Drawing.Point(8, 94)
        Me.chk_VoluEdit_Documents.Name = "chk_VoluEdit_Documents"
        Me.chk_VoluEdit_Documents.RbtnButtonEnabled = False
        Me.chk_VoluEdit_Documents.Size = New System.Drawing.Size(346, 20)
        Me.chk_VoluEdit_Documents.TabIndex = 5
        '
        'txt_VoluEdit_Repertoire
        '
        Me.txt_VoluEdit_Repertoire.Autoscaling = True
        Me.txt_VoluEdit_Repertoire.BoxWidth = 370
        Me.txt_VoluEdit_Repertoire.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Repertoire.Location = New System.Drawing.Point(31, 42)
        Me.txt_VoluEdit_Repertoire.MaxLength = 32767
        Me.txt_VoluEdit_Repertoire.Name = "txt_VoluEdit_Repertoire"
        Me.txt_VoluEdit_Repertoire.RbtnImage = CType(resources.GetObject("txt_VoluEdit_Repertoire.RbtnImage"), System.Drawing.Image)
        Me.txt_VoluEdit_Repertoire.RbtnVisible = True
        Me.txt_VoluEdit_Repertoire.Size = New System.Drawing.Size(648, 20)
        Me.txt_VoluEdit_Repertoire.TabIndex = 4
        '
        'chk_VoluEdit_Maj
        '
        Me.chk_VoluEdit_Maj.ImageList = Nothing
        Me.chk_VoluEdit_Maj.LabelText = "xxx"
        Me.chk_VoluEdit_Maj.Location = New System.Drawing.Point(8, 16)
        Me.chk_VoluEdit_Maj.Name = "chk_VoluEdit_Maj"
        Me.chk_VoluEdit_Maj.RbtnButtonEnabled = False
        Me.chk_VoluEdit_Maj.Size = New System.Drawing.Size(346, 20)
        Me.chk_VoluEdit_Maj.TabIndex = 3
        '
        'ong_Genero
        '
        Me.ong_Genero.Controls.Add(Me.txt_Genero_Pics)
        Me.ong_Genero.Controls.Add(Me.txt_Genero_Reference)
        Me.ong_Genero.Controls.Add(Me.chk_Genero_Maj)
        Me.ong_Genero.Location = New System.Drawing.Point(4, 22)
        Me.ong_Genero.Name = "ong_Genero"
        Me.ong_Genero.Size = New System.Drawing.Size(687, 447)
        Me.ong_Genero.TabIndex = 3
        Me.ong_Genero.Text = "xxx"
        Me.ong_Genero.UseVisualStyleBackColor = True
        '
        'txt_Genero_Pics
        '
        Me.txt_Genero_Pics.Autoscaling = True
        Me.txt_Genero_Pics.BoxWidth = 370
        Me.txt_Genero_Pics.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Genero_Pics.Location = New System.Drawing.Point(31, 68)
        Me.txt_Genero_Pics.MaxLength = 32767
        Me.txt_Genero_Pics.Name = "txt_Genero_Pics"
        Me.txt_Genero_Pics.RbtnImage = CType(resources.GetObject("txt_Genero_Pics.RbtnImage"), System.Drawing.Image)
        Me.txt_Genero_Pics.RbtnVisible = True
        Me.txt_Genero_Pics.Size = New System.Drawing.Size(648, 20)
        Me.txt_Genero_Pics.TabIndex = 7
        '
        'txt_Genero_Reference
        '
        Me.txt_Genero_Reference.Autoscaling = True
        Me.txt_Genero_Reference.BoxWidth = 370
        Me.txt_Genero_Reference.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Genero_Reference.Location = New System.Drawing.Point(31, 42)
        Me.txt_Genero_Reference.MaxLength = 32767
        Me.txt_Genero_Reference.Name = "txt_Genero_Reference"
        Me.txt_Genero_Reference.RbtnImage = CType(resources.GetObject("txt_Genero_Reference.RbtnImage"), System.Drawing.Image)
        Me.txt_Genero_Reference.RbtnVisible = True
        Me.txt_Genero_Reference.Size = New System.Drawing.Size(648, 20)
        Me.txt_Genero_Reference.TabIndex = 6
        '
        'chk_Genero_Maj
        '
        Me.chk_Genero_Maj.ImageList = Nothing
        Me.chk_Genero_Maj.LabelText = "xxx"
        Me.chk_Genero_Maj.Location = New System.Drawing.Point(8, 16)
        Me.chk_Genero_Maj.Name = "chk_Genero_Maj"
        Me.chk_Genero_Maj.RbtnButtonEnabled = False
        Me.chk_Genero_Maj.Size = New System.Drawing.Size(346, 20)
        Me.chk_Genero_Maj.TabIndex = 5
        '
        'ong_Artios
        '
        Me.ong_Artios.Controls.Add(Me.gri_ListeConfigArtios)
        Me.ong_Artios.Controls.Add(Me.pan_ArtiosHaut)
        Me.ong_Artios.Controls.Add(Me.ts_bar_ListeConfigArtios)
        Me.ong_Artios.Location = New System.Drawing.Point(4, 22)
        Me.ong_Artios.Name = "ong_Artios"
        Me.ong_Artios.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_Artios.Size = New System.Drawing.Size(687, 447)
        Me.ong_Artios.TabIndex = 1
        Me.ong_Artios.Text = "xxx"
        Me.ong_Artios.UseVisualStyleBackColor = True
        '
        'gri_ListeConfigArtios
        '
        Me.gri_ListeConfigArtios.AlternatingBackColor = System.Drawing.Color.Aqua
        Me.gri_ListeConfigArtios.BackgroundColor = System.Drawing.Color.White
        Me.gri_ListeConfigArtios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gri_ListeConfigArtios.CaptionVisible = False
        Me.gri_ListeConfigArtios.ContextMenuStrip = Me.ts_popr_ListeConfigArtios
        Me.gri_ListeConfigArtios.DataMember = ""
        Me.gri_ListeConfigArtios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_ListeConfigArtios.ExportBusyMessage = "Excel is busy. Please try later after closing Excel application."
        Me.gri_ListeConfigArtios.ExportColumnHeaders = True
        Me.gri_ListeConfigArtios.ExportLinesStepMessage = "Transfert des lignes #1 à #2"
        Me.gri_ListeConfigArtios.ExportStartStepMessage = "Ouverture du tableur"
        Me.gri_ListeConfigArtios.ExportWriteStepMessage = "Enregistrement du fichier sur disque dur"
        Me.gri_ListeConfigArtios.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gri_ListeConfigArtios.Location = New System.Drawing.Point(3, 117)
        Me.gri_ListeConfigArtios.Name = "gri_ListeConfigArtios"
        Me.gri_ListeConfigArtios.PreferredColumnWidth = 50
        Me.gri_ListeConfigArtios.PreferredRowHeight = 15
        Me.gri_ListeConfigArtios.ReadOnly = True
        Me.gri_ListeConfigArtios.RowSelectionEnabled = False
        Me.gri_ListeConfigArtios.Size = New System.Drawing.Size(681, 327)
        Me.gri_ListeConfigArtios.TabIndex = 38
        '
        'ts_popr_ListeConfigArtios
        '
        Me.ts_popr_ListeConfigArtios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_pop_ListeConfigArtios_Nouveau, Me.ts_pop_ListeConfigArtios_Dupliquer, Me.ts_pop_ListeConfigArtios_Modifier, Me.ts_pop_ListeConfigArtios_Supprimer})
        Me.ts_popr_ListeConfigArtios.Name = "ts_popr_Liste"
        Me.ts_popr_ListeConfigArtios.Size = New System.Drawing.Size(90, 92)
        '
        'ts_pop_ListeConfigArtios_Nouveau
        '
        Me.ts_pop_ListeConfigArtios_Nouveau.Name = "ts_pop_ListeConfigArtios_Nouveau"
        Me.ts_pop_ListeConfigArtios_Nouveau.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeConfigArtios_Nouveau.Text = "xxx"
        '
        'ts_pop_ListeConfigArtios_Dupliquer
        '
        Me.ts_pop_ListeConfigArtios_Dupliquer.CheckOnClick = False
        Me.ts_pop_ListeConfigArtios_Dupliquer.Name = "ts_pop_ListeConfigArtios_Dupliquer"
        Me.ts_pop_ListeConfigArtios_Dupliquer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeConfigArtios_Dupliquer.Text = "xxx"
        '
        'ts_pop_ListeConfigArtios_Modifier
        '
        Me.ts_pop_ListeConfigArtios_Modifier.Name = "ts_pop_ListeConfigArtios_Modifier"
        Me.ts_pop_ListeConfigArtios_Modifier.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeConfigArtios_Modifier.Text = "xxx"
        '
        'ts_pop_ListeConfigArtios_Supprimer
        '
        Me.ts_pop_ListeConfigArtios_Supprimer.Name = "ts_pop_ListeConfigArtios_Supprimer"
        Me.ts_pop_ListeConfigArtios_Supprimer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeConfigArtios_Supprimer.Text = "xxx"
        '
        'pan_ArtiosHaut
        '
        Me.pan_ArtiosHaut.Controls.Add(Me.txt_RepertoireArtios)
        Me.pan_ArtiosHaut.Controls.Add(Me.chk_ActiverArtios)
        Me.pan_ArtiosHaut.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan_ArtiosHaut.Location = New System.Drawing.Point(3, 28)
        Me.pan_ArtiosHaut.Name = "pan_ArtiosHaut"
        Me.pan_ArtiosHaut.Size = New System.Drawing.Size(681, 89)
        Me.pan_ArtiosHaut.TabIndex = 2
        '
        'txt_RepertoireArtios
        '
        Me.txt_RepertoireArtios.Autoscaling = True
        Me.txt_RepertoireArtios.BoxWidth = 400
        Me.txt_RepertoireArtios.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireArtios.Location = New System.Drawing.Point(23, 51)
        Me.txt_RepertoireArtios.MaxLength = 32767
        Me.txt_RepertoireArtios.Name = "txt_RepertoireArtios"
        Me.txt_RepertoireArtios.RbtnImage = CType(resources.GetObject("txt_RepertoireArtios.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireArtios.RbtnVisible = True
        Me.txt_RepertoireArtios.Size = New System.Drawing.Size(641, 20)
        Me.txt_RepertoireArtios.TabIndex = 2
        '
        'chk_ActiverArtios
        '
        Me.chk_ActiverArtios.ImageList = Nothing
        Me.chk_ActiverArtios.LabelText = "xxx"
        Me.chk_ActiverArtios.Location = New System.Drawing.Point(23, 25)
        Me.chk_ActiverArtios.Name = "chk_ActiverArtios"
        Me.chk_ActiverArtios.RbtnButtonEnabled = False
        Me.chk_ActiverArtios.Size = New System.Drawing.Size(346, 20)
        Me.chk_ActiverArtios.TabIndex = 1
        '
        'ts_bar_ListeConfigArtios
        '
        Me.ts_bar_ListeConfigArtios.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_bar_ListeConfigArtios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_btn_ListeConfigArtios_Supprimer, Me.ts_btn_ListeConfigArtios_Modifier, Me.ts_btn_ListeConfigArtios_Dupliquer, Me.ts_btn_ListeConfigArtios_Nouveau, Me.ts_label_ListeConfigArtios_Titre})
        Me.ts_bar_ListeConfigArtios.Location = New System.Drawing.Point(3, 3)
        Me.ts_bar_ListeConfigArtios.Name = "ts_bar_ListeConfigArtios"
        Me.ts_bar_ListeConfigArtios.Size = New System.Drawing.Size(681, 25)
        Me.ts_bar_ListeConfigArtios.TabIndex = 35
        Me.ts_bar_ListeConfigArtios.Text = "aa"
        '
        'ts_btn_ListeConfigArtios_Supprimer
        '
        Me.ts_btn_ListeConfigArtios_Supprimer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeConfigArtios_Supprimer.Image = CType(resources.GetObject("ts_btn_ListeConfigArtios_Supprimer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeConfigArtios_Supprimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeConfigArtios_Supprimer.Margin = New System.Windows.Forms.Padding(0)
        Me.ts_btn_ListeConfigArtios_Supprimer.Name = "ts_btn_ListeConfigArtios_Supprimer"
        Me.ts_btn_ListeConfigArtios_Supprimer.Size = New System.Drawing.Size(82, 25)
        Me.ts_btn_ListeConfigArtios_Supprimer.Text = "Supprimer"
        '
        'ts_btn_ListeConfigArtios_Modifier
        '
        Me.ts_btn_ListeConfigArtios_Modifier.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeConfigArtios_Modifier.Image = CType(resources.GetObject("ts_btn_ListeConfigArtios_Modifier.Image"), System.Drawing.Image)
        Me.ts_btn_ListeConfigArtios_Modifier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeConfigArtios_Modifier.Name = "ts_btn_ListeConfigArtios_Modifier"
        Me.ts_btn_ListeConfigArtios_Modifier.Size = New System.Drawing.Size(72, 22)
        Me.ts_btn_ListeConfigArtios_Modifier.Text = "Modifier"
        '
        'ts_btn_ListeConfigArtios_Dupliquer
        '
        Me.ts_btn_ListeConfigArtios_Dupliquer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeConfigArtios_Dupliquer.Image = CType(resources.GetObject("ts_btn_ListeConfigArtios_Dupliquer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeConfigArtios_Dupliquer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeConfigArtios_Dupliquer.Name = "ts_btn_ListeConfigArtios_Dupliquer"
        Me.ts_btn_ListeConfigArtios_Dupliquer.Size = New System.Drawing.Size(79, 22)
        Me.ts_btn_ListeConfigArtios_Dupliquer.Text = "Dupliquer"
        '
        'ts_btn_ListeConfigArtios_Nouveau
        '
        Me.ts_btn_ListeConfigArtios_Nouveau.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeConfigArtios_Nouveau.Image = CType(resources.GetObject("ts_btn_ListeConfigArtios_Nouveau.Image"), System.Drawing.Image)
        Me.ts_btn_ListeConfigArtios_Nouveau.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeConfigArtios_Nouveau.Name = "ts_btn_ListeConfigArtios_Nouveau"
        Me.ts_btn_ListeConfigArtios_Nouveau.Size = New System.Drawing.Size(75, 22)
        Me.ts_btn_ListeConfigArtios_Nouveau.Text = "Nouveau"
        '
        'ts_label_ListeConfigArtios_Titre
        '
        Me.ts_label_ListeConfigArtios_Titre.Name = "ts_label_ListeConfigArtios_Titre"
        Me.ts_label_ListeConfigArtios_Titre.Size = New System.Drawing.Size(22, 22)
        Me.ts_label_ListeConfigArtios_Titre.Text = "xxx"
        '
        'ong_Excel
        '
        Me.ong_Excel.Controls.Add(Me.grp_Tableur_Fichier)
        Me.ong_Excel.Controls.Add(Me.grp_Excel_Macro)
        Me.ong_Excel.Controls.Add(Me.grp_oo)
        Me.ong_Excel.Controls.Add(Me.grp_Tableur)
        Me.ong_Excel.Controls.Add(Me.grp_MultiPoste)
        Me.ong_Excel.Controls.Add(Me.grp_Excel)
        Me.ong_Excel.Location = New System.Drawing.Point(4, 22)
        Me.ong_Excel.Name = "ong_Excel"
        Me.ong_Excel.Size = New System.Drawing.Size(687, 447)
        Me.ong_Excel.TabIndex = 4
        Me.ong_Excel.Text = "xxx"
        Me.ong_Excel.UseVisualStyleBackColor = True
        '
        'grp_Tableur_Fichier
        '
        Me.grp_Tableur_Fichier.Controls.Add(Me.txt_Tableur_Repertoire_Sortie)
        Me.grp_Tableur_Fichier.Location = New System.Drawing.Point(8, 399)
        Me.grp_Tableur_Fichier.Name = "grp_Tableur_Fichier"
        Me.grp_Tableur_Fichier.Size = New System.Drawing.Size(671, 41)
        Me.grp_Tableur_Fichier.TabIndex = 5
        Me.grp_Tableur_Fichier.TabStop = False
        Me.grp_Tableur_Fichier.Text = "xxx"
        '
        'txt_Tableur_Repertoire_Sortie
        '
        Me.txt_Tableur_Repertoire_Sortie.Autoscaling = True
        Me.txt_Tableur_Repertoire_Sortie.BoxWidth = 424
        Me.txt_Tableur_Repertoire_Sortie.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tableur_Repertoire_Sortie.Location = New System.Drawing.Point(6, 15)
        Me.txt_Tableur_Repertoire_Sortie.MaxLength = 32767
        Me.txt_Tableur_Repertoire_Sortie.Name = "txt_Tableur_Repertoire_Sortie"
        Me.txt_Tableur_Repertoire_Sortie.RbtnImage = CType(resources.GetObject("txt_Tableur_Repertoire_Sortie.RbtnImage"), System.Drawing.Image)
        Me.txt_Tableur_Repertoire_Sortie.RbtnVisible = True
        Me.txt_Tableur_Repertoire_Sortie.Size = New System.Drawing.Size(657, 20)
        Me.txt_Tableur_Repertoire_Sortie.TabIndex = 3
        '
        'grp_Excel_Macro
        '
        Me.grp_Excel_Macro.Controls.Add(Me.txt_Excel_Macro_Fichier)
        Me.grp_Excel_Macro.Location = New System.Drawing.Point(8, 352)
        Me.grp_Excel_Macro.Name = "grp_Excel_Macro"
        Me.grp_Excel_Macro.Size = New System.Drawing.Size(671, 41)
        Me.grp_Excel_Macro.TabIndex = 4
        Me.grp_Excel_Macro.TabStop = False
        Me.grp_Excel_Macro.Text = "xxx"
        '
        'txt_Excel_Macro_Fichier
        '
        Me.txt_Excel_Macro_Fichier.Autoscaling = True
        Me.txt_Excel_Macro_Fichier.BoxWidth = 424
        Me.txt_Excel_Macro_Fichier.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_Macro_Fichier.Location = New System.Drawing.Point(6, 15)
        Me.txt_Excel_Macro_Fichier.MaxLength = 32767
        Me.txt_Excel_Macro_Fichier.Name = "txt_Excel_Macro_Fichier"
        Me.txt_Excel_Macro_Fichier.RbtnImage = CType(resources.GetObject("txt_Excel_Macro_Fichier.RbtnImage"), System.Drawing.Image)
        Me.txt_Excel_Macro_Fichier.RbtnVisible = True
        Me.txt_Excel_Macro_Fichier.Size = New System.Drawing.Size(657, 20)
        Me.txt_Excel_Macro_Fichier.TabIndex = 3
        '
        'grp_oo
        '
        Me.grp_oo.Controls.Add(Me.txt_OpenOffice_Jour)
        Me.grp_oo.Controls.Add(Me.txt_OpenOffice_Mois)
        Me.grp_oo.Controls.Add(Me.txt_OpenOffice_DateDefaut)
        Me.grp_oo.Controls.Add(Me.txt_OpenOffice_Annee)
        Me.grp_oo.Location = New System.Drawing.Point(348, 171)
        Me.grp_oo.Name = "grp_oo"
        Me.grp_oo.Size = New System.Drawing.Size(333, 174)
        Me.grp_oo.TabIndex = 3
        Me.grp_oo.TabStop = False
        Me.grp_oo.Text = "xxx"
        '
        'txt_OpenOffice_Jour
        '
        Me.txt_OpenOffice_Jour.Autoscaling = True
        Me.txt_OpenOffice_Jour.BoxWidth = 25
        Me.txt_OpenOffice_Jour.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OpenOffice_Jour.LabelText = "xxx"
        Me.txt_OpenOffice_Jour.Location = New System.Drawing.Point(6, 19)
        Me.txt_OpenOffice_Jour.MaxLength = 1
        Me.txt_OpenOffice_Jour.MaxValue = 65535
        Me.txt_OpenOffice_Jour.MinValue = 1025
        Me.txt_OpenOffice_Jour.Name = "txt_OpenOffice_Jour"
        Me.txt_OpenOffice_Jour.Size = New System.Drawing.Size(242, 20)
        Me.txt_OpenOffice_Jour.TabIndex = 0
        Me.txt_OpenOffice_Jour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_OpenOffice_Mois
        '
        Me.txt_OpenOffice_Mois.Autoscaling = True
        Me.txt_OpenOffice_Mois.BoxWidth = 25
        Me.txt_OpenOffice_Mois.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OpenOffice_Mois.LabelText = "xxx"
        Me.txt_OpenOffice_Mois.Location = New System.Drawing.Point(6, 45)
        Me.txt_OpenOffice_Mois.MaxLength = 1
        Me.txt_OpenOffice_Mois.MaxValue = 65535
        Me.txt_OpenOffice_Mois.MinValue = 1025
        Me.txt_OpenOffice_Mois.Name = "txt_OpenOffice_Mois"
        Me.txt_OpenOffice_Mois.Size = New System.Drawing.Size(242, 20)
        Me.txt_OpenOffice_Mois.TabIndex = 1
        Me.txt_OpenOffice_Mois.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_OpenOffice_DateDefaut
        '
        Me.txt_OpenOffice_DateDefaut.Autoscaling = True
        Me.txt_OpenOffice_DateDefaut.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OpenOffice_DateDefaut.LabelText = "xxx"
        Me.txt_OpenOffice_DateDefaut.Location = New System.Drawing.Point(6, 97)
        Me.txt_OpenOffice_DateDefaut.MaxLength = 32767
        Me.txt_OpenOffice_DateDefaut.MaxValue = 65535
        Me.txt_OpenOffice_DateDefaut.MinValue = 1025
        Me.txt_OpenOffice_DateDefaut.Name = "txt_OpenOffice_DateDefaut"
        Me.txt_OpenOffice_DateDefaut.Size = New System.Drawing.Size(317, 20)
        Me.txt_OpenOffice_DateDefaut.TabIndex = 3
        '
        'txt_OpenOffice_Annee
        '
        Me.txt_OpenOffice_Annee.Autoscaling = True
        Me.txt_OpenOffice_Annee.BoxWidth = 25
        Me.txt_OpenOffice_Annee.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OpenOffice_Annee.LabelText = "xxx"
        Me.txt_OpenOffice_Annee.Location = New System.Drawing.Point(6, 71)
        Me.txt_OpenOffice_Annee.MaxLength = 1
        Me.txt_OpenOffice_Annee.MaxValue = 65535
        Me.txt_OpenOffice_Annee.MinValue = 1025
        Me.txt_OpenOffice_Annee.Name = "txt_OpenOffice_Annee"
        Me.txt_OpenOffice_Annee.Size = New System.Drawing.Size(242, 20)
        Me.txt_OpenOffice_Annee.TabIndex = 2
        Me.txt_OpenOffice_Annee.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_Tableur
        '
        Me.grp_Tableur.Controls.Add(Me.rad_OpenOffice)
        Me.grp_Tableur.Controls.Add(Me.rad_Excel)
        Me.grp_Tableur.Location = New System.Drawing.Point(8, 99)
        Me.grp_Tableur.Name = "grp_Tableur"
        Me.grp_Tableur.Size = New System.Drawing.Size(673, 66)
        Me.grp_Tableur.TabIndex = 1
        Me.grp_Tableur.TabStop = False
        Me.grp_Tableur.Text = "xxx"
        '
        'rad_OpenOffice
        '
        Me.rad_OpenOffice.AutoSize = True
        Me.rad_OpenOffice.Location = New System.Drawing.Point(15, 41)
        Me.rad_OpenOffice.Name = "rad_OpenOffice"
        Me.rad_OpenOffice.Size = New System.Drawing.Size(40, 17)
        Me.rad_OpenOffice.TabIndex = 1
        Me.rad_OpenOffice.TabStop = True
        Me.rad_OpenOffice.Text = "xxx"
        Me.rad_OpenOffice.UseVisualStyleBackColor = True
        '
        'rad_Excel
        '
        Me.rad_Excel.AutoSize = True
        Me.rad_Excel.Location = New System.Drawing.Point(15, 19)
        Me.rad_Excel.Name = "rad_Excel"
        Me.rad_Excel.Size = New System.Drawing.Size(40, 17)
        Me.rad_Excel.TabIndex = 0
        Me.rad_Excel.TabStop = True
        Me.rad_Excel.Text = "xxx"
        Me.rad_Excel.UseVisualStyleBackColor = True
        '
        'grp_MultiPoste
        '
        Me.grp_MultiPoste.Controls.Add(Me.btn_test_cnx_VMC)
        Me.grp_MultiPoste.Controls.Add(Me.chk_Tableur_Relais)
        Me.grp_MultiPoste.Location = New System.Drawing.Point(8, 12)
        Me.grp_MultiPoste.Name = "grp_MultiPoste"
        Me.grp_MultiPoste.Size = New System.Drawing.Size(673, 81)
        Me.grp_MultiPoste.TabIndex = 0
        Me.grp_MultiPoste.TabStop = False
        Me.grp_MultiPoste.Text = "xxx"
        '
        'btn_test_cnx_VMC
        '
        Me.btn_test_cnx_VMC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_test_cnx_VMC.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_test_cnx_VMC.Location = New System.Drawing.Point(551, 51)
        Me.btn_test_cnx_VMC.Name = "btn_test_cnx_VMC"
        Me.btn_test_cnx_VMC.Size = New System.Drawing.Size(112, 24)
        Me.btn_test_cnx_VMC.TabIndex = 7
        Me.btn_test_cnx_VMC.Text = "Tester la connexion"
        '
        'chk_Tableur_Relais
        '
        Me.chk_Tableur_Relais.ImageList = Nothing
        Me.chk_Tableur_Relais.LabelText = "xxx"
        Me.chk_Tableur_Relais.Location = New System.Drawing.Point(15, 19)
        Me.chk_Tableur_Relais.Name = "chk_Tableur_Relais"
        Me.chk_Tableur_Relais.RbtnButtonEnabled = False
        Me.chk_Tableur_Relais.Size = New System.Drawing.Size(648, 20)
        Me.chk_Tableur_Relais.TabIndex = 6
        '
        'grp_Excel
        '
        Me.grp_Excel.Controls.Add(Me.txt_Excel_Jour)
        Me.grp_Excel.Controls.Add(Me.txt_Excel_CouleurNegatif)
        Me.grp_Excel.Controls.Add(Me.txt_Excel_Mois)
        Me.grp_Excel.Controls.Add(Me.txt_Excel_DateDefaut)
        Me.grp_Excel.Controls.Add(Me.txt_Excel_Annee)
        Me.grp_Excel.Location = New System.Drawing.Point(8, 171)
        Me.grp_Excel.Name = "grp_Excel"
        Me.grp_Excel.Size = New System.Drawing.Size(333, 174)
        Me.grp_Excel.TabIndex = 2
        Me.grp_Excel.TabStop = False
        Me.grp_Excel.Text = "xxx"
        '
        'txt_Excel_Jour
        '
        Me.txt_Excel_Jour.Autoscaling = True
        Me.txt_Excel_Jour.BoxWidth = 25
        Me.txt_Excel_Jour.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_Jour.LabelText = "xxx"
        Me.txt_Excel_Jour.Location = New System.Drawing.Point(8, 19)
        Me.txt_Excel_Jour.MaxLength = 1
        Me.txt_Excel_Jour.MaxValue = 65535
        Me.txt_Excel_Jour.MinValue = 1025
        Me.txt_Excel_Jour.Name = "txt_Excel_Jour"
        Me.txt_Excel_Jour.Size = New System.Drawing.Size(238, 20)
        Me.txt_Excel_Jour.TabIndex = 0
        Me.txt_Excel_Jour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Excel_CouleurNegatif
        '
        Me.txt_Excel_CouleurNegatif.Autoscaling = True
        Me.txt_Excel_CouleurNegatif.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_CouleurNegatif.LabelText = "xxx"
        Me.txt_Excel_CouleurNegatif.Location = New System.Drawing.Point(8, 144)
        Me.txt_Excel_CouleurNegatif.MaxLength = 32767
        Me.txt_Excel_CouleurNegatif.MaxValue = 65535
        Me.txt_Excel_CouleurNegatif.MinValue = 1025
        Me.txt_Excel_CouleurNegatif.Name = "txt_Excel_CouleurNegatif"
        Me.txt_Excel_CouleurNegatif.Size = New System.Drawing.Size(313, 20)
        Me.txt_Excel_CouleurNegatif.TabIndex = 4
        '
        'txt_Excel_Mois
        '
        Me.txt_Excel_Mois.Autoscaling = True
        Me.txt_Excel_Mois.BoxWidth = 25
        Me.txt_Excel_Mois.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_Mois.LabelText = "xxx"
        Me.txt_Excel_Mois.Location = New System.Drawing.Point(8, 45)
        Me.txt_Excel_Mois.MaxLength = 1
        Me.txt_Excel_Mois.MaxValue = 65535
        Me.txt_Excel_Mois.MinValue = 1025
        Me.txt_Excel_Mois.Name = "txt_Excel_Mois"
        Me.txt_Excel_Mois.Size = New System.Drawing.Size(238, 20)
        Me.txt_Excel_Mois.TabIndex = 1
        Me.txt_Excel_Mois.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Excel_DateDefaut
        '
        Me.txt_Excel_DateDefaut.Autoscaling = True
        Me.txt_Excel_DateDefaut.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_DateDefaut.LabelText = "xxx"
        Me.txt_Excel_DateDefaut.Location = New System.Drawing.Point(8, 97)
        Me.txt_Excel_DateDefaut.MaxLength = 32767
        Me.txt_Excel_DateDefaut.MaxValue = 65535
        Me.txt_Excel_DateDefaut.MinValue = 1025
        Me.txt_Excel_DateDefaut.Name = "txt_Excel_DateDefaut"
        Me.txt_Excel_DateDefaut.Size = New System.Drawing.Size(313, 20)
        Me.txt_Excel_DateDefaut.TabIndex = 3
        '
        'txt_Excel_Annee
        '
        Me.txt_Excel_Annee.Autoscaling = True
        Me.txt_Excel_Annee.BoxWidth = 25
        Me.txt_Excel_Annee.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Excel_Annee.LabelText = "xxx"
        Me.txt_Excel_Annee.Location = New System.Drawing.Point(8, 71)
        Me.txt_Excel_Annee.MaxLength = 1
        Me.txt_Excel_Annee.MaxValue = 65535
        Me.txt_Excel_Annee.MinValue = 1025
        Me.txt_Excel_Annee.Name = "txt_Excel_Annee"
        Me.txt_Excel_Annee.Size = New System.Drawing.Size(238, 20)
        Me.txt_Excel_Annee.TabIndex = 2
        Me.txt_Excel_Annee.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ong_Observateur
        '
        Me.ong_Observateur.Controls.Add(Me.gri_ListeObservateur)
        Me.ong_Observateur.Controls.Add(Me.pan_ObservateurHaut)
        Me.ong_Observateur.Controls.Add(Me.ts_bar_ListeObservateur)
        Me.ong_Observateur.Location = New System.Drawing.Point(4, 22)
        Me.ong_Observateur.Name = "ong_Observateur"
        Me.ong_Observateur.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_Observateur.Size = New System.Drawing.Size(687, 447)
        Me.ong_Observateur.TabIndex = 5
        Me.ong_Observateur.Text = "xxx"
        Me.ong_Observateur.UseVisualStyleBackColor = True
        '
        'gri_ListeObservateur
        '
        Me.gri_ListeObservateur.AlternatingBackColor = System.Drawing.Color.Aqua
        Me.gri_ListeObservateur.BackgroundColor = System.Drawing.Color.White
        Me.gri_ListeObservateur.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gri_ListeObservateur.CaptionVisible = False
        Me.gri_ListeObservateur.ContextMenuStrip = Me.ts_popr_ListeObservateur
        Me.gri_ListeObservateur.DataMember = ""
        Me.gri_ListeObservateur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_ListeObservateur.ExportBusyMessage = "Excel is busy. Please try later after closing Excel application."
        Me.gri_ListeObservateur.ExportColumnHeaders = True
        Me.gri_ListeObservateur.ExportLinesStepMessage = "Transfert des lignes #1 à #2"
        Me.gri_ListeObservateur.ExportStartStepMessage = "Ouverture du tableur"
        Me.gri_ListeObservateur.ExportWriteStepMessage = "Enregistrement du fichier sur disque dur"
        Me.gri_ListeObservateur.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gri_ListeObservateur.Location = New System.Drawing.Point(3, 92)
        Me.gri_ListeObservateur.Name = "gri_ListeObservateur"
        Me.gri_ListeObservateur.PreferredColumnWidth = 50
        Me.gri_ListeObservateur.PreferredRowHeight = 15
        Me.gri_ListeObservateur.ReadOnly = True
        Me.gri_ListeObservateur.RowSelectionEnabled = False
        Me.gri_ListeObservateur.Size = New System.Drawing.Size(681, 352)
        Me.gri_ListeObservateur.TabIndex = 39
        '
        'ts_popr_ListeObservateur
        '
        Me.ts_popr_ListeObservateur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_pop_ListeObservateur_Nouveau, Me.ts_pop_ListeObservateur_Dupliquer, Me.ts_pop_ListeObservateur_Modifier, Me.ts_pop_ListeObservateur_Supprimer})
        Me.ts_popr_ListeObservateur.Name = "ts_popr_Liste"
        Me.ts_popr_ListeObservateur.Size = New System.Drawing.Size(90, 92)
        '
        'ts_pop_ListeObservateur_Nouveau
        '
        Me.ts_pop_ListeObservateur_Nouveau.Name = "ts_pop_ListeObservateur_Nouveau"
        Me.ts_pop_ListeObservateur_Nouveau.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeObservateur_Nouveau.Text = "xxx"
        '
        'ts_pop_ListeObservateur_Dupliquer
        '
        Me.ts_pop_ListeObservateur_Dupliquer.Name = "ts_pop_ListeObservateur_Dupliquer"
        Me.ts_pop_ListeObservateur_Dupliquer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeObservateur_Dupliquer.Text = "xxx"
        '
        'ts_pop_ListeObservateur_Modifier
        '
        Me.ts_pop_ListeObservateur_Modifier.Name = "ts_pop_ListeObservateur_Modifier"
        Me.ts_pop_ListeObservateur_Modifier.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeObservateur_Modifier.Text = "xxx"
        '
        'ts_pop_ListeObservateur_Supprimer
        '
        Me.ts_pop_ListeObservateur_Supprimer.Name = "ts_pop_ListeObservateur_Supprimer"
        Me.ts_pop_ListeObservateur_Supprimer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeObservateur_Supprimer.Text = "xxx"
        '
        'pan_ObservateurHaut
        '
        Me.pan_ObservateurHaut.Controls.Add(Me.txt_PDFReader_Path)
        Me.pan_ObservateurHaut.Controls.Add(Me.chk_ActiverObservateur)
        Me.pan_ObservateurHaut.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan_ObservateurHaut.Location = New System.Drawing.Point(3, 28)
        Me.pan_ObservateurHaut.Name = "pan_ObservateurHaut"
        Me.pan_ObservateurHaut.Size = New System.Drawing.Size(681, 64)
        Me.pan_ObservateurHaut.TabIndex = 37
        '
        'txt_PDFReader_Path
        '
        Me.txt_PDFReader_Path.Autoscaling = True
        Me.txt_PDFReader_Path.BoxWidth = 350
        Me.txt_PDFReader_Path.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PDFReader_Path.Location = New System.Drawing.Point(18, 25)
        Me.txt_PDFReader_Path.MaxLength = 32767
        Me.txt_PDFReader_Path.Name = "txt_PDFReader_Path"
        Me.txt_PDFReader_Path.RbtnImage = CType(resources.GetObject("txt_PDFReader_Path.RbtnImage"), System.Drawing.Image)
        Me.txt_PDFReader_Path.RbtnVisible = True
        Me.txt_PDFReader_Path.Size = New System.Drawing.Size(641, 20)
        Me.txt_PDFReader_Path.TabIndex = 1
        '
        'chk_ActiverObservateur
        '
        Me.chk_ActiverObservateur.ImageList = Nothing
        Me.chk_ActiverObservateur.LabelText = "xxx"
        Me.chk_ActiverObservateur.Location = New System.Drawing.Point(23, 25)
        Me.chk_ActiverObservateur.Name = "chk_ActiverObservateur"
        Me.chk_ActiverObservateur.RbtnButtonEnabled = False
        Me.chk_ActiverObservateur.Size = New System.Drawing.Size(346, 20)
        Me.chk_ActiverObservateur.TabIndex = 0
        Me.chk_ActiverObservateur.Visible = False
        '
        'ts_bar_ListeObservateur
        '
        Me.ts_bar_ListeObservateur.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_bar_ListeObservateur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_btn_ListeObservateur_Supprimer, Me.ts_btn_ListeObservateur_Modifier, Me.ts_btn_ListeObservateur_Dupliquer, Me.ts_btn_ListeObservateur_Nouveau, Me.ts_label_ListeObservateur_Titre})
        Me.ts_bar_ListeObservateur.Location = New System.Drawing.Point(3, 3)
        Me.ts_bar_ListeObservateur.Name = "ts_bar_ListeObservateur"
        Me.ts_bar_ListeObservateur.Size = New System.Drawing.Size(681, 25)
        Me.ts_bar_ListeObservateur.TabIndex = 36
        Me.ts_bar_ListeObservateur.Text = "aa"
        '
        'ts_btn_ListeObservateur_Supprimer
        '
        Me.ts_btn_ListeObservateur_Supprimer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeObservateur_Supprimer.Image = CType(resources.GetObject("ts_btn_ListeObservateur_Supprimer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeObservateur_Supprimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeObservateur_Supprimer.Margin = New System.Windows.Forms.Padding(0)
        Me.ts_btn_ListeObservateur_Supprimer.Name = "ts_btn_ListeObservateur_Supprimer"
        Me.ts_btn_ListeObservateur_Supprimer.Size = New System.Drawing.Size(82, 25)
        Me.ts_btn_ListeObservateur_Supprimer.Text = "Supprimer"
        '
        'ts_btn_ListeObservateur_Modifier
        '
        Me.ts_btn_ListeObservateur_Modifier.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeObservateur_Modifier.Image = CType(resources.GetObject("ts_btn_ListeObservateur_Modifier.Image"), System.Drawing.Image)
        Me.ts_btn_ListeObservateur_Modifier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeObservateur_Modifier.Name = "ts_btn_ListeObservateur_Modifier"
        Me.ts_btn_ListeObservateur_Modifier.Size = New System.Drawing.Size(72, 22)
        Me.ts_btn_ListeObservateur_Modifier.Text = "Modifier"
        '
        'ts_btn_ListeObservateur_Dupliquer
        '
        Me.ts_btn_ListeObservateur_Dupliquer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeObservateur_Dupliquer.Image = CType(resources.GetObject("ts_btn_ListeObservateur_Dupliquer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeObservateur_Dupliquer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeObservateur_Dupliquer.Name = "ts_btn_ListeObservateur_Dupliquer"
        Me.ts_btn_ListeObservateur_Dupliquer.Size = New System.Drawing.Size(79, 22)
        Me.ts_btn_ListeObservateur_Dupliquer.Text = "Dupliquer"
        '
        'ts_btn_ListeObservateur_Nouveau
        '
        Me.ts_btn_ListeObservateur_Nouveau.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeObservateur_Nouveau.Image = CType(resources.GetObject("ts_btn_ListeObservateur_Nouveau.Image"), System.Drawing.Image)
        Me.ts_btn_ListeObservateur_Nouveau.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeObservateur_Nouveau.Name = "ts_btn_ListeObservateur_Nouveau"
        Me.ts_btn_ListeObservateur_Nouveau.Size = New System.Drawing.Size(75, 22)
        Me.ts_btn_ListeObservateur_Nouveau.Text = "Nouveau"
        '
        'ts_label_ListeObservateur_Titre
        '
        Me.ts_label_ListeObservateur_Titre.Name = "ts_label_ListeObservateur_Titre"
        Me.ts_label_ListeObservateur_Titre.Size = New System.Drawing.Size(22, 22)
        Me.ts_label_ListeObservateur_Titre.Text = "xxx"
        '
        'ong_Sons
        '
        Me.ong_Sons.Controls.Add(Me.lbl_son10)
        Me.ong_Sons.Controls.Add(Me.pic_son10)
        Me.ong_Sons.Controls.Add(Me.lbl_son05)
        Me.ong_Sons.Controls.Add(Me.pic_son05)
        Me.ong_Sons.Controls.Add(Me.lbl_son09)
        Me.ong_Sons.Controls.Add(Me.pic_son09)
        Me.ong_Sons.Controls.Add(Me.lbl_son04)
        Me.ong_Sons.Controls.Add(Me.pic_son04)
        Me.ong_Sons.Controls.Add(Me.lbl_son08)
        Me.ong_Sons.Controls.Add(Me.pic_son08)
        Me.ong_Sons.Controls.Add(Me.lbl_son03)
        Me.ong_Sons.Controls.Add(Me.pic_son03)
        Me.ong_Sons.Controls.Add(Me.lbl_son07)
        Me.ong_Sons.Controls.Add(Me.pic_son07)
        Me.ong_Sons.Controls.Add(Me.lbl_son02)
        Me.ong_Sons.Controls.Add(Me.pic_son02)
        Me.ong_Sons.Controls.Add(Me.lbl_son06)
        Me.ong_Sons.Controls.Add(Me.pic_son06)
        Me.ong_Sons.Controls.Add(Me.lbl_son01)
        Me.ong_Sons.Controls.Add(Me.pic_son01)
        Me.ong_Sons.Location = New System.Drawing.Point(4, 22)
        Me.ong_Sons.Name = "ong_Sons"
        Me.ong_Sons.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_Sons.Size = New System.Drawing.Size(687, 447)
        Me.ong_Sons.TabIndex = 6
        Me.ong_Sons.Text = "xxx"
        Me.ong_Sons.UseVisualStyleBackColor = True
        '
        'pic_son01
        '
        Me.pic_son01.Image = CType(resources.GetObject("pic_son01.Image"), System.Drawing.Image)
        Me.pic_son01.Location = New System.Drawing.Point(236, 87)
        Me.pic_son01.Name = "pic_son01"
        Me.pic_son01.Size = New System.Drawing.Size(24, 24)
        Me.pic_son01.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son01.TabIndex = 6
        Me.pic_son01.TabStop = False
        Me.pic_son01.Tag = "1"
        '
        'lbl_son01
        '
        Me.lbl_son01.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son01.Location = New System.Drawing.Point(127, 88)
        Me.lbl_son01.Name = "lbl_son01"
        Me.lbl_son01.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son01.TabIndex = 7
        Me.lbl_son01.Text = "xxx"
        Me.lbl_son01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_son06
        '
        Me.lbl_son06.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son06.Location = New System.Drawing.Point(367, 88)
        Me.lbl_son06.Name = "lbl_son06"
        Me.lbl_son06.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son06.TabIndex = 9
        Me.lbl_son06.Text = "xxx"
        Me.lbl_son06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son06
        '
        Me.pic_son06.Image = CType(resources.GetObject("pic_son06.Image"), System.Drawing.Image)
        Me.pic_son06.Location = New System.Drawing.Point(476, 87)
        Me.pic_son06.Name = "pic_son06"
        Me.pic_son06.Size = New System.Drawing.Size(24, 24)
        Me.pic_son06.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son06.TabIndex = 8
        Me.pic_son06.TabStop = False
        Me.pic_son06.Tag = "6"
        '
        'lbl_son07
        '
        Me.lbl_son07.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son07.Location = New System.Drawing.Point(367, 143)
        Me.lbl_son07.Name = "lbl_son07"
        Me.lbl_son07.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son07.TabIndex = 13
        Me.lbl_son07.Text = "xxx"
        Me.lbl_son07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son07
        '
        Me.pic_son07.Image = CType(resources.GetObject("pic_son07.Image"), System.Drawing.Image)
        Me.pic_son07.Location = New System.Drawing.Point(476, 142)
        Me.pic_son07.Name = "pic_son07"
        Me.pic_son07.Size = New System.Drawing.Size(24, 24)
        Me.pic_son07.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son07.TabIndex = 12
        Me.pic_son07.TabStop = False
        Me.pic_son07.Tag = "7"
        '
        'lbl_son02
        '
        Me.lbl_son02.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son02.Location = New System.Drawing.Point(127, 143)
        Me.lbl_son02.Name = "lbl_son02"
        Me.lbl_son02.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son02.TabIndex = 11
        Me.lbl_son02.Text = "xxx"
        Me.lbl_son02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son02
        '
        Me.pic_son02.Image = CType(resources.GetObject("pic_son02.Image"), System.Drawing.Image)
        Me.pic_son02.Location = New System.Drawing.Point(236, 142)
        Me.pic_son02.Name = "pic_son02"
        Me.pic_son02.Size = New System.Drawing.Size(24, 24)
        Me.pic_son02.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son02.TabIndex = 10
        Me.pic_son02.TabStop = False
        Me.pic_son02.Tag = "2"
        '
        'lbl_son08
        '
        Me.lbl_son08.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son08.Location = New System.Drawing.Point(367, 202)
        Me.lbl_son08.Name = "lbl_son08"
        Me.lbl_son08.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son08.TabIndex = 17
        Me.lbl_son08.Text = "xxx"
        Me.lbl_son08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son08
        '
        Me.pic_son08.Image = CType(resources.GetObject("pic_son08.Image"), System.Drawing.Image)
        Me.pic_son08.Location = New System.Drawing.Point(476, 201)
        Me.pic_son08.Name = "pic_son08"
        Me.pic_son08.Size = New System.Drawing.Size(24, 24)
        Me.pic_son08.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son08.TabIndex = 16
        Me.pic_son08.TabStop = False
        Me.pic_son08.Tag = "8"
        '
        'lbl_son03
        '
        Me.lbl_son03.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son03.Location = New System.Drawing.Point(127, 202)
        Me.lbl_son03.Name = "lbl_son03"
        Me.lbl_son03.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son03.TabIndex = 15
        Me.lbl_son03.Text = "xxx"
        Me.lbl_son03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son03
        '
        Me.pic_son03.Image = CType(resources.GetObject("pic_son03.Image"), System.Drawing.Image)
        Me.pic_son03.Location = New System.Drawing.Point(236, 201)
        Me.pic_son03.Name = "pic_son03"
        Me.pic_son03.Size = New System.Drawing.Size(24, 24)
        Me.pic_son03.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son03.TabIndex = 14
        Me.pic_son03.TabStop = False
        Me.pic_son03.Tag = "3"
        '
        'lbl_son09
        '
        Me.lbl_son09.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son09.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son09.Location = New System.Drawing.Point(367, 259)
        Me.lbl_son09.Name = "lbl_son09"
        Me.lbl_son09.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son09.TabIndex = 21
        Me.lbl_son09.Text = "xxx"
        Me.lbl_son09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son09
        '
        Me.pic_son09.Image = CType(resources.GetObject("pic_son09.Image"), System.Drawing.Image)
        Me.pic_son09.Location = New System.Drawing.Point(476, 258)
        Me.pic_son09.Name = "pic_son09"
        Me.pic_son09.Size = New System.Drawing.Size(24, 24)
        Me.pic_son09.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son09.TabIndex = 20
        Me.pic_son09.TabStop = False
        Me.pic_son09.Tag = "9"
        '
        'lbl_son04
        '
        Me.lbl_son04.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son04.Location = New System.Drawing.Point(127, 259)
        Me.lbl_son04.Name = "lbl_son04"
        Me.lbl_son04.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son04.TabIndex = 19
        Me.lbl_son04.Text = "xxx"
        Me.lbl_son04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son04
        '
        Me.pic_son04.Image = CType(resources.GetObject("pic_son04.Image"), System.Drawing.Image)
        Me.pic_son04.Location = New System.Drawing.Point(236, 258)
        Me.pic_son04.Name = "pic_son04"
        Me.pic_son04.Size = New System.Drawing.Size(24, 24)
        Me.pic_son04.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son04.TabIndex = 18
        Me.pic_son04.TabStop = False
        Me.pic_son04.Tag = "4"
        '
        'lbl_son10
        '
        Me.lbl_son10.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son10.Location = New System.Drawing.Point(367, 312)
        Me.lbl_son10.Name = "lbl_son10"
        Me.lbl_son10.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son10.TabIndex = 25
        Me.lbl_son10.Text = "xxx"
        Me.lbl_son10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son10
        '
        Me.pic_son10.Image = CType(resources.GetObject("pic_son10.Image"), System.Drawing.Image)
        Me.pic_son10.Location = New System.Drawing.Point(476, 311)
        Me.pic_son10.Name = "pic_son10"
        Me.pic_son10.Size = New System.Drawing.Size(24, 24)
        Me.pic_son10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son10.TabIndex = 24
        Me.pic_son10.TabStop = False
        Me.pic_son10.Tag = "10"
        '
        'lbl_son05
        '
        Me.lbl_son05.BackColor = System.Drawing.Color.LemonChiffon
        Me.lbl_son05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_son05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_son05.Location = New System.Drawing.Point(127, 312)
        Me.lbl_son05.Name = "lbl_son05"
        Me.lbl_son05.Size = New System.Drawing.Size(100, 20)
        Me.lbl_son05.TabIndex = 23
        Me.lbl_son05.Text = "xxx"
        Me.lbl_son05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_son05
        '
        Me.pic_son05.Image = CType(resources.GetObject("pic_son05.Image"), System.Drawing.Image)
        Me.pic_son05.Location = New System.Drawing.Point(236, 311)
        Me.pic_son05.Name = "pic_son05"
        Me.pic_son05.Size = New System.Drawing.Size(24, 24)
        Me.pic_son05.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_son05.TabIndex = 22
        Me.pic_son05.TabStop = False
        Me.pic_son05.Tag = "5"
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(695, 509)
        Me.Controls.Add(Me.ongr_Config)
        Me.Controls.Add(Me.pan_Bas)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pan_Bas.ResumeLayout(False)
        Me.ongr_Config.ResumeLayout(False)
        Me.ong_General.ResumeLayout(False)
        Me.grp_Specifique.ResumeLayout(False)
        Me.grp_Specifique.PerformLayout()
        Me.grp_Utilisateur.ResumeLayout(False)
        Me.grp_Utilisateur.PerformLayout()
        Me.grp_General.ResumeLayout(False)
        Me.ong_VoluEdit.ResumeLayout(False)
        Me.ong_Genero.ResumeLayout(False)
        Me.ong_Artios.ResumeLayout(False)
        Me.ong_Artios.PerformLayout()
        CType(Me.gri_ListeConfigArtios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_popr_ListeConfigArtios.ResumeLayout(False)
        Me.pan_ArtiosHaut.ResumeLayout(False)
        Me.ts_bar_ListeConfigArtios.ResumeLayout(False)
        Me.ts_bar_ListeConfigArtios.PerformLayout()
        Me.ong_Excel.ResumeLayout(False)
        Me.grp_Tableur_Fichier.ResumeLayout(False)
        Me.grp_Excel_Macro.ResumeLayout(False)
        Me.grp_oo.ResumeLayout(False)
        Me.grp_Tableur.ResumeLayout(False)
        Me.grp_Tableur.PerformLayout()
        Me.grp_MultiPoste.ResumeLayout(False)
        Me.grp_Excel.ResumeLayout(False)
        Me.ong_Observateur.ResumeLayout(False)
        Me.ong_Observateur.PerformLayout()
        CType(Me.gri_ListeObservateur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_popr_ListeObservateur.ResumeLayout(False)
        Me.pan_ObservateurHaut.ResumeLayout(False)
        Me.ts_bar_ListeObservateur.ResumeLayout(False)
        Me.ts_bar_ListeObservateur.PerformLayout()
        Me.ong_Sons.ResumeLayout(False)
        Me.ong_Sons.PerformLayout()
        CType(Me.pic_son01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_son05, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents ongr_Config As System.Windows.Forms.TabControl
    Friend WithEvents ong_General As System.Windows.Forms.TabPage
    Friend WithEvents ong_Artios As System.Windows.Forms.TabPage
    Friend WithEvents chk_DemarrageAuto As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_Num_Port_Serveur As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_Num_Port_Serveur As CalreVo.Controls.VSCheckBox
    Friend WithEvents chk_ActiverArtios As CalreVo.Controls.VSCheckBox
    Friend WithEvents pan_ArtiosHaut As System.Windows.Forms.Panel
    Friend WithEvents txt_RepertoireArtios As CalreVo.Controls.VSTextBox
    Protected WithEvents gri_ListeConfigArtios As CalreVo.Controls.VSDataGrid
    Protected WithEvents ts_bar_ListeConfigArtios As System.Windows.Forms.ToolStrip
    Protected WithEvents ts_btn_ListeConfigArtios_Supprimer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Modifier As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Dupliquer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeConfigArtios_Nouveau As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_popr_ListeConfigArtios As System.Windows.Forms.ContextMenuStrip
    Protected WithEvents ts_pop_ListeConfigArtios_Nouveau As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Dupliquer As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Modifier As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeConfigArtios_Supprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_label_ListeConfigArtios_Titre As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ong_VoluEdit As System.Windows.Forms.TabPage
    Friend WithEvents ong_Genero As System.Windows.Forms.TabPage
    Friend WithEvents txt_VoluEdit_Editions As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_VoluEdit_Catalogues As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_VoluEdit_Documents As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_VoluEdit_Documents As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_VoluEdit_Repertoire As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_VoluEdit_Maj As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_Genero_Pics As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Genero_Reference As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_Genero_Maj As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_SMTP_Server As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_User_eMail As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_User_Name As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Nom_Societe As CalreVo.Controls.VSTextBox
    Friend WithEvents ong_Excel As System.Windows.Forms.TabPage
    Friend WithEvents txt_Excel_DateDefaut As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Annee As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Mois As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_Jour As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Excel_CouleurNegatif As CalreVo.Controls.VSTextBox
    Friend WithEvents cbo_Language As CalreVo.Controls.VSLanguageBox
    Friend WithEvents grp_MultiPoste As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Tableur_Relais As CalreVo.Controls.VSCheckBox
    Friend WithEvents grp_Excel As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Tableur As System.Windows.Forms.GroupBox
    Friend WithEvents grp_oo As System.Windows.Forms.GroupBox
    Friend WithEvents txt_OpenOffice_Jour As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_OpenOffice_Mois As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_OpenOffice_DateDefaut As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_OpenOffice_Annee As CalreVo.Controls.VSTextBox
    Friend WithEvents rad_OpenOffice As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Excel As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Infos_Utilisateur As System.Windows.Forms.Label
    Friend WithEvents chk_Config_Utilisateur As CalreVo.Controls.VSCheckBox
    Friend WithEvents lbl_Infos_Fichier_Commun As System.Windows.Forms.Label
    Friend WithEvents lbl_Infos_Fichier_Introuvable As System.Windows.Forms.Label
    Friend WithEvents btn_test_cnx_VMC As System.Windows.Forms.Button
    Friend WithEvents grp_Excel_Macro As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Excel_Macro_Fichier As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_SMTP_NumPort As CalreVo.Controls.VSTextBox
    Friend WithEvents grp_Utilisateur As System.Windows.Forms.GroupBox
    Friend WithEvents grp_General As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Specifique As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Tableur_Fichier As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Tableur_Repertoire_Sortie As CalreVo.Controls.VSTextBox
    Friend WithEvents ong_Observateur As System.Windows.Forms.TabPage
    Protected WithEvents gri_ListeObservateur As CalreVo.Controls.VSDataGrid
    Friend WithEvents pan_ObservateurHaut As System.Windows.Forms.Panel
    Protected WithEvents ts_bar_ListeObservateur As System.Windows.Forms.ToolStrip
    Protected WithEvents ts_btn_ListeObservateur_Supprimer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeObservateur_Modifier As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeObservateur_Dupliquer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeObservateur_Nouveau As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_label_ListeObservateur_Titre As System.Windows.Forms.ToolStripLabel
    Protected WithEvents ts_popr_ListeObservateur As System.Windows.Forms.ContextMenuStrip
    Protected WithEvents ts_pop_ListeObservateur_Nouveau As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeObservateur_Dupliquer As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeObservateur_Modifier As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeObservateur_Supprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_PDFReader_Path As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_ActiverObservateur As CalreVo.Controls.VSCheckBox
    Friend WithEvents ong_Sons As System.Windows.Forms.TabPage
    Friend WithEvents lbl_son01 As System.Windows.Forms.Label
    Friend WithEvents pic_son01 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son10 As System.Windows.Forms.Label
    Friend WithEvents pic_son10 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son05 As System.Windows.Forms.Label
    Friend WithEvents pic_son05 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son09 As System.Windows.Forms.Label
    Friend WithEvents pic_son09 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son04 As System.Windows.Forms.Label
    Friend WithEvents pic_son04 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son08 As System.Windows.Forms.Label
    Friend WithEvents pic_son08 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son03 As System.Windows.Forms.Label
    Friend WithEvents pic_son03 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_son07 As System.Windows.Forms.Label

End Class
