<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArtiosConfiguration
  Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArtiosConfiguration))
        Me.btn_Annuler = New System.Windows.Forms.Button()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.pan_Bas = New System.Windows.Forms.Panel()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.btn_Appliquer = New System.Windows.Forms.Button()
        Me.lin_Volume = New CalreVo.Controls.VSLine()
        Me.lin_Artios = New CalreVo.Controls.VSLine()
        Me.txt_Nom_Env = New CalreVo.Controls.VSTextBox()
        Me.txt_Volume_Hostname = New CalreVo.Controls.VSTextBox()
        Me.txt_Id_base = New CalreVo.Controls.VSTextBox()
        Me.txt_Id_societe = New CalreVo.Controls.VSTextBox()
        Me.txt_Id_site = New CalreVo.Controls.VSTextBox()
        Me.txt_Artios_Hostname = New CalreVo.Controls.VSTextBox()
        Me.chk_Num_Port_Serveur = New CalreVo.Controls.VSCheckBox()
        Me.txt_Num_Port_Serveur = New CalreVo.Controls.VSTextBox()
        Me.btn_Test_Port = New System.Windows.Forms.Button()
        Me.txt_RepertoireMFG = New CalreVo.Controls.VSTextBox()
        Me.chk_MFG = New CalreVo.Controls.VSCheckBox()
        Me.chk_ARD = New CalreVo.Controls.VSCheckBox()
        Me.txt_RepertoireARD = New CalreVo.Controls.VSTextBox()
        Me.txt_RepertoireXML = New CalreVo.Controls.VSTextBox()
        Me.txt_RepertoireIMAGE = New CalreVo.Controls.VSTextBox()
        Me.txt_RepertoireVRML = New CalreVo.Controls.VSTextBox()
        Me.cbo_Type_Base = New CalreVo.Controls.VSComboBox()
        Me.txt_RepertoireSTD = New CalreVo.Controls.VSTextBox()
        Me.lin_VoluEdit = New CalreVo.Controls.VSLine()
        Me.chk_VoluEdit = New CalreVo.Controls.VSCheckBox()
        Me.txt_VoluEdit_Repertoire = New CalreVo.Controls.VSTextBox()
        Me.txt_VoluEdit_Width = New CalreVo.Controls.VSTextBox()
        Me.tab_Config = New System.Windows.Forms.TabControl()
        Me.ong_General = New System.Windows.Forms.TabPage()
        Me.chk_Image_wihout_dim = New CalreVo.Controls.VSCheckBox()
        Me.ong_Overlays = New System.Windows.Forms.TabPage()
        Me.flp_Standards = New System.Windows.Forms.FlowLayoutPanel()
        Me.flp_Etudes = New System.Windows.Forms.FlowLayoutPanel()
        Me.lin_Etudes = New CalreVo.Controls.VSLine()
        Me.lin_Standards = New CalreVo.Controls.VSLine()
        Me.ong_Champs = New System.Windows.Forms.TabPage()
        Me.gri_ListeChamps = New CalreVo.Controls.VSDataGrid()
        Me.ts_bar_ListeConfigArtios = New System.Windows.Forms.ToolStrip()
        Me.ts_btn_ListeChamp_Supprimer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeChamp_Modifier = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeChamp_Dupliquer = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeChamp_Nouveau = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeChamp_OrdreUp = New System.Windows.Forms.ToolStripButton()
        Me.ts_btn_ListeChamp_OrdreDown = New System.Windows.Forms.ToolStripButton()
        Me.ts_popr_ListeChamps = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_pop_ListeChamps_OrdreUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeChamps_OrdreDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ts_pop_ListeChamps_Nouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeChamps_Dupliquer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeChamps_Modifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_ListeChamps_Supprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.pan_Bas.SuspendLayout()
        Me.tab_Config.SuspendLayout()
        Me.ong_General.SuspendLayout()
        Me.ong_Overlays.SuspendLayout()
        Me.ong_Champs.SuspendLayout()
        CType(Me.gri_ListeChamps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_bar_ListeConfigArtios.SuspendLayout()
        Me.ts_popr_ListeChamps.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Annuler
        '
        Me.btn_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Annuler.Location = New System.Drawing.Point(579, 6)
        Me.btn_Annuler.Name = "btn_Annuler"
        Me.btn_Annuler.Size = New System.Drawing.Size(75, 23)
        Me.btn_Annuler.TabIndex = 2
        Me.btn_Annuler.Text = "[X] Annuler"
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
        Me.btn_OK.Location = New System.Drawing.Point(498, 6)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'pan_Bas
        '
        Me.pan_Bas.Controls.Add(Me.lbl_Message)
        Me.pan_Bas.Controls.Add(Me.btn_Appliquer)
        Me.pan_Bas.Controls.Add(Me.btn_OK)
        Me.pan_Bas.Controls.Add(Me.btn_Annuler)
        Me.pan_Bas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pan_Bas.Location = New System.Drawing.Point(0, 597)
        Me.pan_Bas.Name = "pan_Bas"
        Me.pan_Bas.Size = New System.Drawing.Size(747, 36)
        Me.pan_Bas.TabIndex = 0
        '
        'lbl_Message
        '
        Me.lbl_Message.AutoSize = True
        Me.lbl_Message.Location = New System.Drawing.Point(13, 12)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(22, 13)
        Me.lbl_Message.TabIndex = 4
        Me.lbl_Message.Text = "xxx"
        '
        'btn_Appliquer
        '
        Me.btn_Appliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Appliquer.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Appliquer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Appliquer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Appliquer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Appliquer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Appliquer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Appliquer.Location = New System.Drawing.Point(660, 6)
        Me.btn_Appliquer.Name = "btn_Appliquer"
        Me.btn_Appliquer.Size = New System.Drawing.Size(75, 23)
        Me.btn_Appliquer.TabIndex = 3
        Me.btn_Appliquer.Text = "[X] Appliquer"
        Me.btn_Appliquer.UseVisualStyleBackColor = False
        '
        'lin_Volume
        '
        Me.lin_Volume.ForeColor = System.Drawing.Color.Blue
        Me.lin_Volume.Location = New System.Drawing.Point(6, 7)
        Me.lin_Volume.Name = "lin_Volume"
        Me.lin_Volume.Size = New System.Drawing.Size(725, 25)
        Me.lin_Volume.TabIndex = 0
        Me.lin_Volume.TabStop = False
        Me.lin_Volume.Text = "xxx"
        '
        'lin_Artios
        '
        Me.lin_Artios.ForeColor = System.Drawing.Color.Blue
        Me.lin_Artios.Location = New System.Drawing.Point(6, 198)
        Me.lin_Artios.Name = "lin_Artios"
        Me.lin_Artios.Size = New System.Drawing.Size(725, 25)
        Me.lin_Artios.TabIndex = 7
        Me.lin_Artios.TabStop = False
        Me.lin_Artios.Text = "xxx"
        '
        'txt_Nom_Env
        '
        Me.txt_Nom_Env.Autoscaling = True
        Me.txt_Nom_Env.BoxWidth = 414
        Me.txt_Nom_Env.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nom_Env.LabelText = "xxx"
        Me.txt_Nom_Env.Location = New System.Drawing.Point(26, 38)
        Me.txt_Nom_Env.MinValue = -2147483648
        Me.txt_Nom_Env.Name = "txt_Nom_Env"
        Me.txt_Nom_Env.Size = New System.Drawing.Size(705, 20)
        Me.txt_Nom_Env.TabIndex = 1
        '
        'txt_Volume_Hostname
        '
        Me.txt_Volume_Hostname.Autoscaling = True
        Me.txt_Volume_Hostname.BoxWidth = 130
        Me.txt_Volume_Hostname.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Volume_Hostname.LabelText = "xxx"
        Me.txt_Volume_Hostname.Location = New System.Drawing.Point(26, 64)
        Me.txt_Volume_Hostname.MinValue = -2147483648
        Me.txt_Volume_Hostname.Name = "txt_Volume_Hostname"
        Me.txt_Volume_Hostname.Size = New System.Drawing.Size(421, 20)
        Me.txt_Volume_Hostname.TabIndex = 2
        '
        'txt_Id_base
        '
        Me.txt_Id_base.Autoscaling = True
        Me.txt_Id_base.BoxWidth = 130
        Me.txt_Id_base.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Id_base.LabelText = "xxx"
        Me.txt_Id_base.Location = New System.Drawing.Point(26, 118)
        Me.txt_Id_base.MinValue = -2147483648
        Me.txt_Id_base.Name = "txt_Id_base"
        Me.txt_Id_base.Size = New System.Drawing.Size(421, 20)
        Me.txt_Id_base.TabIndex = 4
        '
        'txt_Id_societe
        '
        Me.txt_Id_societe.Autoscaling = True
        Me.txt_Id_societe.BoxWidth = 130
        Me.txt_Id_societe.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Id_societe.LabelText = "xxx"
        Me.txt_Id_societe.Location = New System.Drawing.Point(26, 146)
        Me.txt_Id_societe.MaxLength = 3
        Me.txt_Id_societe.MinValue = -2147483648
        Me.txt_Id_societe.Name = "txt_Id_societe"
        Me.txt_Id_societe.Size = New System.Drawing.Size(421, 20)
        Me.txt_Id_societe.TabIndex = 5
        '
        'txt_Id_site
        '
        Me.txt_Id_site.Autoscaling = True
        Me.txt_Id_site.BoxWidth = 130
        Me.txt_Id_site.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Id_site.LabelText = "xxx"
        Me.txt_Id_site.Location = New System.Drawing.Point(26, 172)
        Me.txt_Id_site.MaxLength = 3
        Me.txt_Id_site.MinValue = -2147483648
        Me.txt_Id_site.Name = "txt_Id_site"
        Me.txt_Id_site.Size = New System.Drawing.Size(421, 20)
        Me.txt_Id_site.TabIndex = 6
        '
        'txt_Artios_Hostname
        '
        Me.txt_Artios_Hostname.Autoscaling = True
        Me.txt_Artios_Hostname.BoxWidth = 130
        Me.txt_Artios_Hostname.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Artios_Hostname.LabelText = "xxx"
        Me.txt_Artios_Hostname.Location = New System.Drawing.Point(27, 229)
        Me.txt_Artios_Hostname.MinValue = -2147483648
        Me.txt_Artios_Hostname.Name = "txt_Artios_Hostname"
        Me.txt_Artios_Hostname.Size = New System.Drawing.Size(420, 20)
        Me.txt_Artios_Hostname.TabIndex = 8
        '
        'chk_Num_Port_Serveur
        '
        Me.chk_Num_Port_Serveur.ImageList = Nothing
        Me.chk_Num_Port_Serveur.Location = New System.Drawing.Point(3, 255)
        Me.chk_Num_Port_Serveur.Name = "chk_Num_Port_Serveur"
        Me.chk_Num_Port_Serveur.RbtnButtonEnabled = False
        Me.chk_Num_Port_Serveur.Size = New System.Drawing.Size(315, 20)
        Me.chk_Num_Port_Serveur.TabIndex = 10
        '
        'txt_Num_Port_Serveur
        '
        Me.txt_Num_Port_Serveur.Autoscaling = True
        Me.txt_Num_Port_Serveur.BoxDataType = CalreVo.Controls.eTextBoxDataType.int
        Me.txt_Num_Port_Serveur.BoxText = "00000"
        Me.txt_Num_Port_Serveur.BoxWidth = 60
        Me.txt_Num_Port_Serveur.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Num_Port_Serveur.LabelText = "xxx"
        Me.txt_Num_Port_Serveur.Location = New System.Drawing.Point(317, 255)
        Me.txt_Num_Port_Serveur.MaxValue = 65535
        Me.txt_Num_Port_Serveur.MinValue = 1025
        Me.txt_Num_Port_Serveur.Name = "txt_Num_Port_Serveur"
        Me.txt_Num_Port_Serveur.Size = New System.Drawing.Size(60, 20)
        Me.txt_Num_Port_Serveur.TabIndex = 11
        Me.txt_Num_Port_Serveur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Test_Port
        '
        Me.btn_Test_Port.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Test_Port.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Test_Port.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Test_Port.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Test_Port.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Test_Port.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Test_Port.Location = New System.Drawing.Point(476, 229)
        Me.btn_Test_Port.Name = "btn_Test_Port"
        Me.btn_Test_Port.Size = New System.Drawing.Size(159, 20)
        Me.btn_Test_Port.TabIndex = 9
        Me.btn_Test_Port.Text = "xxx"
        Me.btn_Test_Port.UseVisualStyleBackColor = False
        '
        'txt_RepertoireMFG
        '
        Me.txt_RepertoireMFG.Autoscaling = True
        Me.txt_RepertoireMFG.BoxWidth = 395
        Me.txt_RepertoireMFG.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireMFG.Location = New System.Drawing.Point(317, 307)
        Me.txt_RepertoireMFG.Name = "txt_RepertoireMFG"
        Me.txt_RepertoireMFG.RbtnImage = CType(resources.GetObject("txt_RepertoireMFG.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireMFG.RbtnVisible = True
        Me.txt_RepertoireMFG.Size = New System.Drawing.Size(414, 20)
        Me.txt_RepertoireMFG.TabIndex = 14
        '
        'chk_MFG
        '
        Me.chk_MFG.ImageList = Nothing
        Me.chk_MFG.Location = New System.Drawing.Point(3, 307)
        Me.chk_MFG.Name = "chk_MFG"
        Me.chk_MFG.RbtnButtonEnabled = False
        Me.chk_MFG.Size = New System.Drawing.Size(315, 20)
        Me.chk_MFG.TabIndex = 13
        '
        'chk_ARD
        '
        Me.chk_ARD.ImageList = Nothing
        Me.chk_ARD.Location = New System.Drawing.Point(3, 333)
        Me.chk_ARD.Name = "chk_ARD"
        Me.chk_ARD.RbtnButtonEnabled = False
        Me.chk_ARD.Size = New System.Drawing.Size(315, 20)
        Me.chk_ARD.TabIndex = 15
        '
        'txt_RepertoireARD
        '
        Me.txt_RepertoireARD.Autoscaling = True
        Me.txt_RepertoireARD.BoxWidth = 395
        Me.txt_RepertoireARD.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireARD.Location = New System.Drawing.Point(317, 333)
        Me.txt_RepertoireARD.Name = "txt_RepertoireARD"
        Me.txt_RepertoireARD.RbtnImage = CType(resources.GetObject("txt_RepertoireARD.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireARD.RbtnVisible = True
        Me.txt_RepertoireARD.Size = New System.Drawing.Size(414, 20)
        Me.txt_RepertoireARD.TabIndex = 16
        '
        'txt_RepertoireXML
        '
        Me.txt_RepertoireXML.Autoscaling = True
        Me.txt_RepertoireXML.BoxWidth = 395
        Me.txt_RepertoireXML.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireXML.Location = New System.Drawing.Point(27, 372)
        Me.txt_RepertoireXML.Name = "txt_RepertoireXML"
        Me.txt_RepertoireXML.RbtnImage = CType(resources.GetObject("txt_RepertoireXML.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireXML.RbtnVisible = True
        Me.txt_RepertoireXML.Size = New System.Drawing.Size(704, 20)
        Me.txt_RepertoireXML.TabIndex = 17
        '
        'txt_RepertoireIMAGE
        '
        Me.txt_RepertoireIMAGE.Autoscaling = True
        Me.txt_RepertoireIMAGE.BoxWidth = 395
        Me.txt_RepertoireIMAGE.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireIMAGE.Location = New System.Drawing.Point(27, 398)
        Me.txt_RepertoireIMAGE.Name = "txt_RepertoireIMAGE"
        Me.txt_RepertoireIMAGE.RbtnImage = CType(resources.GetObject("txt_RepertoireIMAGE.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireIMAGE.RbtnVisible = True
        Me.txt_RepertoireIMAGE.Size = New System.Drawing.Size(704, 20)
        Me.txt_RepertoireIMAGE.TabIndex = 18
        '
        'txt_RepertoireVRML
        '
        Me.txt_RepertoireVRML.Autoscaling = True
        Me.txt_RepertoireVRML.BoxWidth = 395
        Me.txt_RepertoireVRML.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireVRML.Location = New System.Drawing.Point(27, 424)
        Me.txt_RepertoireVRML.Name = "txt_RepertoireVRML"
        Me.txt_RepertoireVRML.RbtnImage = CType(resources.GetObject("txt_RepertoireVRML.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireVRML.RbtnVisible = True
        Me.txt_RepertoireVRML.Size = New System.Drawing.Size(704, 20)
        Me.txt_RepertoireVRML.TabIndex = 19
        Me.txt_RepertoireVRML.Visible = False
        '
        'cbo_Type_Base
        '
        Me.cbo_Type_Base.BoxWidth = 130
        Me.cbo_Type_Base.DropDownHeight = 106
        Me.cbo_Type_Base.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Type_Base.DropDownWidth = 130
        Me.cbo_Type_Base.ImageList = Nothing
        Me.cbo_Type_Base.Item0ForeColor = System.Drawing.Color.Blue
        Me.cbo_Type_Base.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Type_Base.Location = New System.Drawing.Point(26, 90)
        Me.cbo_Type_Base.Name = "cbo_Type_Base"
        Me.cbo_Type_Base.SelectedKey = Nothing
        Me.cbo_Type_Base.Size = New System.Drawing.Size(421, 22)
        Me.cbo_Type_Base.TabIndex = 3
        '
        'txt_RepertoireSTD
        '
        Me.txt_RepertoireSTD.Autoscaling = True
        Me.txt_RepertoireSTD.BoxWidth = 395
        Me.txt_RepertoireSTD.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RepertoireSTD.Location = New System.Drawing.Point(27, 281)
        Me.txt_RepertoireSTD.Name = "txt_RepertoireSTD"
        Me.txt_RepertoireSTD.RbtnImage = CType(resources.GetObject("txt_RepertoireSTD.RbtnImage"), System.Drawing.Image)
        Me.txt_RepertoireSTD.RbtnVisible = True
        Me.txt_RepertoireSTD.Size = New System.Drawing.Size(704, 20)
        Me.txt_RepertoireSTD.TabIndex = 12
        '
        'lin_VoluEdit
        '
        Me.lin_VoluEdit.ForeColor = System.Drawing.Color.Blue
        Me.lin_VoluEdit.Location = New System.Drawing.Point(6, 478)
        Me.lin_VoluEdit.Name = "lin_VoluEdit"
        Me.lin_VoluEdit.Size = New System.Drawing.Size(725, 25)
        Me.lin_VoluEdit.TabIndex = 21
        Me.lin_VoluEdit.TabStop = False
        Me.lin_VoluEdit.Text = "xxx"
        '
        'chk_VoluEdit
        '
        Me.chk_VoluEdit.ImageList = Nothing
        Me.chk_VoluEdit.Location = New System.Drawing.Point(3, 509)
        Me.chk_VoluEdit.Name = "chk_VoluEdit"
        Me.chk_VoluEdit.RbtnButtonEnabled = False
        Me.chk_VoluEdit.Size = New System.Drawing.Size(315, 20)
        Me.chk_VoluEdit.TabIndex = 22
        '
        'txt_VoluEdit_Repertoire
        '
        Me.txt_VoluEdit_Repertoire.Autoscaling = True
        Me.txt_VoluEdit_Repertoire.BoxWidth = 395
        Me.txt_VoluEdit_Repertoire.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Repertoire.Location = New System.Drawing.Point(317, 509)
        Me.txt_VoluEdit_Repertoire.Name = "txt_VoluEdit_Repertoire"
        Me.txt_VoluEdit_Repertoire.RbtnImage = CType(resources.GetObject("txt_VoluEdit_Repertoire.RbtnImage"), System.Drawing.Image)
        Me.txt_VoluEdit_Repertoire.RbtnVisible = True
        Me.txt_VoluEdit_Repertoire.Size = New System.Drawing.Size(414, 20)
        Me.txt_VoluEdit_Repertoire.TabIndex = 23
        '
        'txt_VoluEdit_Width
        '
        Me.txt_VoluEdit_Width.Autoscaling = True
        Me.txt_VoluEdit_Width.BoxDataType = CalreVo.Controls.eTextBoxDataType.int
        Me.txt_VoluEdit_Width.BoxText = "00000"
        Me.txt_VoluEdit_Width.BoxWidth = 60
        Me.txt_VoluEdit_Width.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VoluEdit_Width.LabelText = "xxx"
        Me.txt_VoluEdit_Width.Location = New System.Drawing.Point(28, 535)
        Me.txt_VoluEdit_Width.MaxValue = 9999
        Me.txt_VoluEdit_Width.MinValue = 1
        Me.txt_VoluEdit_Width.Name = "txt_VoluEdit_Width"
        Me.txt_VoluEdit_Width.Size = New System.Drawing.Size(349, 20)
        Me.txt_VoluEdit_Width.TabIndex = 24
        Me.txt_VoluEdit_Width.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tab_Config
        '
        Me.tab_Config.Controls.Add(Me.ong_General)
        Me.tab_Config.Controls.Add(Me.ong_Overlays)
        Me.tab_Config.Controls.Add(Me.ong_Champs)
        Me.tab_Config.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Config.Location = New System.Drawing.Point(0, 0)
        Me.tab_Config.Name = "tab_Config"
        Me.tab_Config.SelectedIndex = 0
        Me.tab_Config.Size = New System.Drawing.Size(747, 597)
        Me.tab_Config.TabIndex = 25
        '
        'ong_General
        '
        Me.ong_General.Controls.Add(Me.chk_Image_wihout_dim)
        Me.ong_General.Controls.Add(Me.cbo_Type_Base)
        Me.ong_General.Controls.Add(Me.txt_VoluEdit_Width)
        Me.ong_General.Controls.Add(Me.lin_Volume)
        Me.ong_General.Controls.Add(Me.txt_VoluEdit_Repertoire)
        Me.ong_General.Controls.Add(Me.txt_Nom_Env)
        Me.ong_General.Controls.Add(Me.txt_Volume_Hostname)
        Me.ong_General.Controls.Add(Me.lin_VoluEdit)
        Me.ong_General.Controls.Add(Me.txt_Id_base)
        Me.ong_General.Controls.Add(Me.txt_RepertoireVRML)
        Me.ong_General.Controls.Add(Me.txt_RepertoireSTD)
        Me.ong_General.Controls.Add(Me.txt_RepertoireIMAGE)
        Me.ong_General.Controls.Add(Me.txt_RepertoireXML)
        Me.ong_General.Controls.Add(Me.txt_Id_societe)
        Me.ong_General.Controls.Add(Me.txt_Id_site)
        Me.ong_General.Controls.Add(Me.txt_RepertoireARD)
        Me.ong_General.Controls.Add(Me.lin_Artios)
        Me.ong_General.Controls.Add(Me.txt_RepertoireMFG)
        Me.ong_General.Controls.Add(Me.txt_Artios_Hostname)
        Me.ong_General.Controls.Add(Me.txt_Num_Port_Serveur)
        Me.ong_General.Controls.Add(Me.btn_Test_Port)
        Me.ong_General.Controls.Add(Me.chk_Num_Port_Serveur)
        Me.ong_General.Controls.Add(Me.chk_VoluEdit)
        Me.ong_General.Controls.Add(Me.chk_MFG)
        Me.ong_General.Controls.Add(Me.chk_ARD)
        Me.ong_General.Location = New System.Drawing.Point(4, 22)
        Me.ong_General.Name = "ong_General"
        Me.ong_General.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_General.Size = New System.Drawing.Size(739, 571)
        Me.ong_General.TabIndex = 0
        Me.ong_General.Text = "[X] Général"
        Me.ong_General.UseVisualStyleBackColor = True
        '
        'chk_Image_wihout_dim
        '
        Me.chk_Image_wihout_dim.ImageList = Nothing
        Me.chk_Image_wihout_dim.Location = New System.Drawing.Point(3, 452)
        Me.chk_Image_wihout_dim.Name = "chk_Image_wihout_dim"
        Me.chk_Image_wihout_dim.RbtnButtonEnabled = False
        Me.chk_Image_wihout_dim.Size = New System.Drawing.Size(315, 20)
        Me.chk_Image_wihout_dim.TabIndex = 20
        '
        'ong_Overlays
        '
        Me.ong_Overlays.Controls.Add(Me.flp_Standards)
        Me.ong_Overlays.Controls.Add(Me.flp_Etudes)
        Me.ong_Overlays.Controls.Add(Me.lin_Etudes)
        Me.ong_Overlays.Controls.Add(Me.lin_Standards)
        Me.ong_Overlays.Location = New System.Drawing.Point(4, 22)
        Me.ong_Overlays.Name = "ong_Overlays"
        Me.ong_Overlays.Padding = New System.Windows.Forms.Padding(3)
        Me.ong_Overlays.Size = New System.Drawing.Size(739, 571)
        Me.ong_Overlays.TabIndex = 1
        Me.ong_Overlays.Text = "[X] Overlays"
        Me.ong_Overlays.UseVisualStyleBackColor = True
        '
        'flp_Standards
        '
        Me.flp_Standards.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flp_Standards.Location = New System.Drawing.Point(7, 38)
        Me.flp_Standards.Name = "flp_Standards"
        Me.flp_Standards.Size = New System.Drawing.Size(723, 170)
        Me.flp_Standards.TabIndex = 4
        '
        'flp_Etudes
        '
        Me.flp_Etudes.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flp_Etudes.Location = New System.Drawing.Point(8, 304)
        Me.flp_Etudes.Name = "flp_Etudes"
        Me.flp_Etudes.Size = New System.Drawing.Size(723, 170)
        Me.flp_Etudes.TabIndex = 4
        '
        'lin_Etudes
        '
        Me.lin_Etudes.ForeColor = System.Drawing.Color.Blue
        Me.lin_Etudes.Location = New System.Drawing.Point(7, 273)
        Me.lin_Etudes.Name = "lin_Etudes"
        Me.lin_Etudes.Size = New System.Drawing.Size(725, 25)
        Me.lin_Etudes.TabIndex = 2
        Me.lin_Etudes.TabStop = False
        Me.lin_Etudes.Text = "xxx"
        '
        'lin_Standards
        '
        Me.lin_Standards.ForeColor = System.Drawing.Color.Blue
        Me.lin_Standards.Location = New System.Drawing.Point(6, 7)
        Me.lin_Standards.Name = "lin_Standards"
        Me.lin_Standards.Size = New System.Drawing.Size(725, 25)
        Me.lin_Standards.TabIndex = 1
        Me.lin_Standards.TabStop = False
        Me.lin_Standards.Text = "xxx"
        '
        'ong_Champs
        '
        Me.ong_Champs.Controls.Add(Me.gri_ListeChamps)
        Me.ong_Champs.Controls.Add(Me.ts_bar_ListeConfigArtios)
        Me.ong_Champs.Location = New System.Drawing.Point(4, 22)
        Me.ong_Champs.Name = "ong_Champs"
        Me.ong_Champs.Size = New System.Drawing.Size(739, 571)
        Me.ong_Champs.TabIndex = 2
        Me.ong_Champs.Text = "[X] Champs"
        Me.ong_Champs.UseVisualStyleBackColor = True
        '
        'gri_ListeChamps
        '
        Me.gri_ListeChamps.AlternatingBackColor = System.Drawing.Color.Aqua
        Me.gri_ListeChamps.BackgroundColor = System.Drawing.Color.White
        Me.gri_ListeChamps.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gri_ListeChamps.CaptionVisible = False
        Me.gri_ListeChamps.DataMember = ""
        Me.gri_ListeChamps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_ListeChamps.ExportBusyMessage = "Excel is busy. Please try later after closing Excel application."
        Me.gri_ListeChamps.ExportColumnHeaders = True
        Me.gri_ListeChamps.ExportLinesStepMessage = "Transfert des lignes #1 à #2"
        Me.gri_ListeChamps.ExportStartStepMessage = "Ouverture du tableur"
        Me.gri_ListeChamps.ExportWriteStepMessage = "Enregistrement du fichier sur disque dur"
        Me.gri_ListeChamps.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.gri_ListeChamps.Location = New System.Drawing.Point(0, 25)
        Me.gri_ListeChamps.Name = "gri_ListeChamps"
        Me.gri_ListeChamps.PreferredColumnWidth = 50
        Me.gri_ListeChamps.PreferredRowHeight = 15
        Me.gri_ListeChamps.ReadOnly = True
        Me.gri_ListeChamps.RowSelectionEnabled = False
        Me.gri_ListeChamps.Size = New System.Drawing.Size(739, 546)
        Me.gri_ListeChamps.TabIndex = 40
        '
        'ts_bar_ListeConfigArtios
        '
        Me.ts_bar_ListeConfigArtios.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_bar_ListeConfigArtios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_btn_ListeChamp_Supprimer, Me.ts_btn_ListeChamp_Modifier, Me.ts_btn_ListeChamp_Dupliquer, Me.ts_btn_ListeChamp_Nouveau, Me.ts_btn_ListeChamp_OrdreUp, Me.ts_btn_ListeChamp_OrdreDown})
        Me.ts_bar_ListeConfigArtios.Location = New System.Drawing.Point(0, 0)
        Me.ts_bar_ListeConfigArtios.Name = "ts_bar_ListeConfigArtios"
        Me.ts_bar_ListeConfigArtios.Size = New System.Drawing.Size(739, 25)
        Me.ts_bar_ListeConfigArtios.TabIndex = 37
        Me.ts_bar_ListeConfigArtios.Text = "aa"
        '
        'ts_btn_ListeChamp_Supprimer
        '
        Me.ts_btn_ListeChamp_Supprimer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeChamp_Supprimer.Image = CType(resources.GetObject("ts_btn_ListeChamp_Supprimer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_Supprimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_Supprimer.Margin = New System.Windows.Forms.Padding(0)
        Me.ts_btn_ListeChamp_Supprimer.Name = "ts_btn_ListeChamp_Supprimer"
        Me.ts_btn_ListeChamp_Supprimer.Size = New System.Drawing.Size(100, 25)
        Me.ts_btn_ListeChamp_Supprimer.Text = "[X] Supprimer"
        '
        'ts_btn_ListeChamp_Modifier
        '
        Me.ts_btn_ListeChamp_Modifier.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeChamp_Modifier.Image = CType(resources.GetObject("ts_btn_ListeChamp_Modifier.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_Modifier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_Modifier.Name = "ts_btn_ListeChamp_Modifier"
        Me.ts_btn_ListeChamp_Modifier.Size = New System.Drawing.Size(90, 22)
        Me.ts_btn_ListeChamp_Modifier.Text = "[X] Modifier"
        '
        'ts_btn_ListeChamp_Dupliquer
        '
        Me.ts_btn_ListeChamp_Dupliquer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeChamp_Dupliquer.Image = CType(resources.GetObject("ts_btn_ListeChamp_Dupliquer.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_Dupliquer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_Dupliquer.Name = "ts_btn_ListeChamp_Dupliquer"
        Me.ts_btn_ListeChamp_Dupliquer.Size = New System.Drawing.Size(97, 22)
        Me.ts_btn_ListeChamp_Dupliquer.Text = "[X] Dupliquer"
        '
        'ts_btn_ListeChamp_Nouveau
        '
        Me.ts_btn_ListeChamp_Nouveau.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ts_btn_ListeChamp_Nouveau.Image = CType(resources.GetObject("ts_btn_ListeChamp_Nouveau.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_Nouveau.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_Nouveau.Name = "ts_btn_ListeChamp_Nouveau"
        Me.ts_btn_ListeChamp_Nouveau.Size = New System.Drawing.Size(93, 22)
        Me.ts_btn_ListeChamp_Nouveau.Text = "[X] Nouveau"
        '
        'ts_btn_ListeChamp_OrdreUp
        '
        Me.ts_btn_ListeChamp_OrdreUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_ListeChamp_OrdreUp.Image = CType(resources.GetObject("ts_btn_ListeChamp_OrdreUp.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_OrdreUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_OrdreUp.Name = "ts_btn_ListeChamp_OrdreUp"
        Me.ts_btn_ListeChamp_OrdreUp.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_ListeChamp_OrdreUp.Text = "ToolStripButton1"
        '
        'ts_btn_ListeChamp_OrdreDown
        '
        Me.ts_btn_ListeChamp_OrdreDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_ListeChamp_OrdreDown.Image = CType(resources.GetObject("ts_btn_ListeChamp_OrdreDown.Image"), System.Drawing.Image)
        Me.ts_btn_ListeChamp_OrdreDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_ListeChamp_OrdreDown.Name = "ts_btn_ListeChamp_OrdreDown"
        Me.ts_btn_ListeChamp_OrdreDown.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_ListeChamp_OrdreDown.Text = "ToolStripButton2"
        '
        'ts_popr_ListeChamps
        '
        Me.ts_popr_ListeChamps.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_pop_ListeChamps_OrdreUp, Me.ts_pop_ListeChamps_OrdreDown, Me.ToolStripSeparator1, Me.ts_pop_ListeChamps_Nouveau, Me.ts_pop_ListeChamps_Dupliquer, Me.ts_pop_ListeChamps_Modifier, Me.ts_pop_ListeChamps_Supprimer})
        Me.ts_popr_ListeChamps.Name = "ts_popr_Liste"
        Me.ts_popr_ListeChamps.Size = New System.Drawing.Size(90, 142)
        '
        'ts_pop_ListeChamps_OrdreUp
        '
        Me.ts_pop_ListeChamps_OrdreUp.Name = "ts_pop_ListeChamps_OrdreUp"
        Me.ts_pop_ListeChamps_OrdreUp.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_OrdreUp.Text = "xxx"
        '
        'ts_pop_ListeChamps_OrdreDown
        '
        Me.ts_pop_ListeChamps_OrdreDown.Name = "ts_pop_ListeChamps_OrdreDown"
        Me.ts_pop_ListeChamps_OrdreDown.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_OrdreDown.Text = "xxx"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(86, 6)
        '
        'ts_pop_ListeChamps_Nouveau
        '
        Me.ts_pop_ListeChamps_Nouveau.Name = "ts_pop_ListeChamps_Nouveau"
        Me.ts_pop_ListeChamps_Nouveau.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_Nouveau.Text = "xxx"
        '
        'ts_pop_ListeChamps_Dupliquer
        '
        Me.ts_pop_ListeChamps_Dupliquer.Name = "ts_pop_ListeChamps_Dupliquer"
        Me.ts_pop_ListeChamps_Dupliquer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_Dupliquer.Text = "xxx"
        '
        'ts_pop_ListeChamps_Modifier
        '
        Me.ts_pop_ListeChamps_Modifier.Name = "ts_pop_ListeChamps_Modifier"
        Me.ts_pop_ListeChamps_Modifier.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_Modifier.Text = "xxx"
        '
        'ts_pop_ListeChamps_Supprimer
        '
        Me.ts_pop_ListeChamps_Supprimer.Name = "ts_pop_ListeChamps_Supprimer"
        Me.ts_pop_ListeChamps_Supprimer.Size = New System.Drawing.Size(89, 22)
        Me.ts_pop_ListeChamps_Supprimer.Text = "xxx"
        '
        'frmArtiosConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 633)
        Me.Controls.Add(Me.tab_Config)
        Me.Controls.Add(Me.pan_Bas)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArtiosConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pan_Bas.ResumeLayout(False)
        Me.pan_Bas.PerformLayout()
        Me.tab_Config.ResumeLayout(False)
        Me.ong_General.ResumeLayout(False)
        Me.ong_Overlays.ResumeLayout(False)
        Me.ong_Champs.ResumeLayout(False)
        Me.ong_Champs.PerformLayout()
        CType(Me.gri_ListeChamps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_bar_ListeConfigArtios.ResumeLayout(False)
        Me.ts_bar_ListeConfigArtios.PerformLayout()
        Me.ts_popr_ListeChamps.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents lin_Volume As CalreVo.Controls.VSLine
    Friend WithEvents lin_Artios As CalreVo.Controls.VSLine
    Friend WithEvents txt_Nom_Env As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Volume_Hostname As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Id_base As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Id_societe As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Id_site As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Artios_Hostname As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_Num_Port_Serveur As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_Num_Port_Serveur As CalreVo.Controls.VSTextBox
    Friend WithEvents btn_Test_Port As System.Windows.Forms.Button
    Friend WithEvents txt_RepertoireMFG As CalreVo.Controls.VSTextBox
    Friend WithEvents chk_MFG As CalreVo.Controls.VSCheckBox
    Friend WithEvents chk_ARD As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_RepertoireARD As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_RepertoireXML As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_RepertoireIMAGE As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_RepertoireVRML As CalreVo.Controls.VSTextBox
    Friend WithEvents cbo_Type_Base As CalreVo.Controls.VSComboBox
    Friend WithEvents txt_RepertoireSTD As CalreVo.Controls.VSTextBox
    Friend WithEvents btn_Appliquer As System.Windows.Forms.Button
    Friend WithEvents lin_VoluEdit As CalreVo.Controls.VSLine
    Friend WithEvents chk_VoluEdit As CalreVo.Controls.VSCheckBox
    Friend WithEvents txt_VoluEdit_Repertoire As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_VoluEdit_Width As CalreVo.Controls.VSTextBox
    Friend WithEvents tab_Config As System.Windows.Forms.TabControl
    Friend WithEvents ong_General As System.Windows.Forms.TabPage
    Friend WithEvents ong_Overlays As System.Windows.Forms.TabPage
    Friend WithEvents ong_Champs As System.Windows.Forms.TabPage
    Protected WithEvents ts_bar_ListeConfigArtios As System.Windows.Forms.ToolStrip
    Protected WithEvents ts_btn_ListeChamp_Supprimer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeChamp_Modifier As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeChamp_Dupliquer As System.Windows.Forms.ToolStripButton
    Protected WithEvents ts_btn_ListeChamp_Nouveau As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_ListeChamp_OrdreUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_ListeChamp_OrdreDown As System.Windows.Forms.ToolStripButton
    Protected WithEvents gri_ListeChamps As CalreVo.Controls.VSDataGrid
    Protected WithEvents ts_popr_ListeChamps As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ts_pop_ListeChamps_OrdreUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_pop_ListeChamps_OrdreDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents ts_pop_ListeChamps_Nouveau As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeChamps_Dupliquer As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeChamps_Modifier As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents ts_pop_ListeChamps_Supprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lin_Etudes As CalreVo.Controls.VSLine
    Friend WithEvents lin_Standards As CalreVo.Controls.VSLine
    Friend WithEvents flp_Etudes As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flp_Standards As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chk_Image_wihout_dim As CalreVo.Controls.VSCheckBox
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
End Class
