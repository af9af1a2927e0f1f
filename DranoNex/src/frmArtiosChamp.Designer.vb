<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArtiosChamp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArtiosChamp))
        Me.txt_Nom_Champ = New CalreVo.Controls.VSTextBox
        Me.rad_Champ_Utilisateur = New System.Windows.Forms.RadioButton
        Me.rad_Code_Artios = New System.Windows.Forms.RadioButton
        Me.txt_Zone_Volume = New CalreVo.Controls.VSTextBox
        Me.pan_Bas = New System.Windows.Forms.Panel
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Annuler = New System.Windows.Forms.Button
        Me.txt_Champ_Utilisateur = New CalreVo.Controls.VSTextBox
        Me.txt_Code_Artios = New CalreVo.Controls.VSTextBox
        Me.lin_Origine = New CalreVo.Controls.VSLine
        Me.lin_Mode_Application = New CalreVo.Controls.VSLine
        Me.chk_For_Layout = New System.Windows.Forms.CheckBox
        Me.chk_For_Design = New System.Windows.Forms.CheckBox
        Me.lin_Libelle = New CalreVo.Controls.VSLine
        Me.lin_VoluPack = New CalreVo.Controls.VSLine
        Me.txt_Code_LCO = New CalreVo.Controls.VSTextBox
        Me.rad_Zone_Volume = New System.Windows.Forms.RadioButton
        Me.rad_Zone_LCO = New System.Windows.Forms.RadioButton
        Me.rad_Zone_TSC = New System.Windows.Forms.RadioButton
        Me.cmb_Zone_LCO = New CalreVo.Controls.VSComboBox
        Me.cmb_Zone_TSC = New CalreVo.Controls.VSComboBox
        Me.txt_Code_TSC = New CalreVo.Controls.VSTextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmb_Dest_TSC = New CalreVo.Controls.VSComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pan_Bas.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Nom_Champ
        '
        Me.txt_Nom_Champ.Autoscaling = True
        Me.txt_Nom_Champ.BoxWidth = 304
        Me.txt_Nom_Champ.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nom_Champ.LabelText = "xxx"
        Me.txt_Nom_Champ.Location = New System.Drawing.Point(30, 40)
        Me.txt_Nom_Champ.MaxLength = 32767
        Me.txt_Nom_Champ.Name = "txt_Nom_Champ"
        Me.txt_Nom_Champ.Size = New System.Drawing.Size(650, 20)
        Me.txt_Nom_Champ.TabIndex = 1
        '
        'rad_Champ_Utilisateur
        '
        Me.rad_Champ_Utilisateur.AutoSize = True
        Me.rad_Champ_Utilisateur.Location = New System.Drawing.Point(30, 199)
        Me.rad_Champ_Utilisateur.Name = "rad_Champ_Utilisateur"
        Me.rad_Champ_Utilisateur.Size = New System.Drawing.Size(14, 13)
        Me.rad_Champ_Utilisateur.TabIndex = 6
        Me.rad_Champ_Utilisateur.TabStop = True
        Me.rad_Champ_Utilisateur.UseVisualStyleBackColor = True
        '
        'rad_Code_Artios
        '
        Me.rad_Code_Artios.AutoSize = True
        Me.rad_Code_Artios.Location = New System.Drawing.Point(30, 225)
        Me.rad_Code_Artios.Name = "rad_Code_Artios"
        Me.rad_Code_Artios.Size = New System.Drawing.Size(14, 13)
        Me.rad_Code_Artios.TabIndex = 8
        Me.rad_Code_Artios.TabStop = True
        Me.rad_Code_Artios.UseVisualStyleBackColor = True
        '
        'txt_Zone_Volume
        '
        Me.txt_Zone_Volume.Autoscaling = True
        Me.txt_Zone_Volume.BoxWidth = 263
        Me.txt_Zone_Volume.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Zone_Volume.LabelText = "xxx"
        Me.txt_Zone_Volume.Location = New System.Drawing.Point(50, 34)
        Me.txt_Zone_Volume.MaxLength = 32767
        Me.txt_Zone_Volume.Name = "txt_Zone_Volume"
        Me.txt_Zone_Volume.Rbtn2Image = CType(resources.GetObject("txt_Zone_Volume.Rbtn2Image"), System.Drawing.Image)
        Me.txt_Zone_Volume.Rbtn2Visible = True
        Me.txt_Zone_Volume.RbtnImage = CType(resources.GetObject("txt_Zone_Volume.RbtnImage"), System.Drawing.Image)
        Me.txt_Zone_Volume.RbtnVisible = True
        Me.txt_Zone_Volume.Size = New System.Drawing.Size(630, 20)
        Me.txt_Zone_Volume.TabIndex = 11
        '
        'pan_Bas
        '
        Me.pan_Bas.Controls.Add(Me.btn_OK)
        Me.pan_Bas.Controls.Add(Me.btn_Annuler)
        Me.pan_Bas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pan_Bas.Location = New System.Drawing.Point(0, 384)
        Me.pan_Bas.Name = "pan_Bas"
        Me.pan_Bas.Size = New System.Drawing.Size(692, 36)
        Me.pan_Bas.TabIndex = 8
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
        Me.btn_OK.Location = New System.Drawing.Point(524, 7)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'btn_Annuler
        '
        Me.btn_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Annuler.Location = New System.Drawing.Point(607, 7)
        Me.btn_Annuler.Name = "btn_Annuler"
        Me.btn_Annuler.Size = New System.Drawing.Size(75, 23)
        Me.btn_Annuler.TabIndex = 1
        Me.btn_Annuler.Text = "[X] Annuler"
        '
        'txt_Champ_Utilisateur
        '
        Me.txt_Champ_Utilisateur.Autoscaling = True
        Me.txt_Champ_Utilisateur.BoxDataType = CalreVo.Controls.eTextBoxDataType.Int
        Me.txt_Champ_Utilisateur.BoxWidth = 50
        Me.txt_Champ_Utilisateur.DecimalDigits = 0
        Me.txt_Champ_Utilisateur.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Champ_Utilisateur.LabelText = "xxx"
        Me.txt_Champ_Utilisateur.Location = New System.Drawing.Point(50, 195)
        Me.txt_Champ_Utilisateur.MaxLength = 5
        Me.txt_Champ_Utilisateur.MaxValue = 9999
        Me.txt_Champ_Utilisateur.MinValue = 1
        Me.txt_Champ_Utilisateur.Name = "txt_Champ_Utilisateur"
        Me.txt_Champ_Utilisateur.Size = New System.Drawing.Size(376, 20)
        Me.txt_Champ_Utilisateur.TabIndex = 7
        Me.txt_Champ_Utilisateur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Code_Artios
        '
        Me.txt_Code_Artios.Autoscaling = True
        Me.txt_Code_Artios.BoxWidth = 304
        Me.txt_Code_Artios.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Code_Artios.LabelText = "xxx"
        Me.txt_Code_Artios.Location = New System.Drawing.Point(50, 221)
        Me.txt_Code_Artios.MaxLength = 32767
        Me.txt_Code_Artios.Name = "txt_Code_Artios"
        Me.txt_Code_Artios.Size = New System.Drawing.Size(630, 20)
        Me.txt_Code_Artios.TabIndex = 9
        '
        'lin_Origine
        '
        Me.lin_Origine.ForeColor = System.Drawing.Color.Blue
        Me.lin_Origine.Location = New System.Drawing.Point(12, 164)
        Me.lin_Origine.Name = "lin_Origine"
        Me.lin_Origine.Size = New System.Drawing.Size(668, 25)
        Me.lin_Origine.TabIndex = 5
        Me.lin_Origine.TabStop = False
        Me.lin_Origine.Text = "xxx"
        '
        'lin_Mode_Application
        '
        Me.lin_Mode_Application.ForeColor = System.Drawing.Color.Blue
        Me.lin_Mode_Application.Location = New System.Drawing.Point(13, 75)
        Me.lin_Mode_Application.Name = "lin_Mode_Application"
        Me.lin_Mode_Application.Size = New System.Drawing.Size(667, 25)
        Me.lin_Mode_Application.TabIndex = 2
        Me.lin_Mode_Application.TabStop = False
        Me.lin_Mode_Application.Text = "xxx"
        '
        'chk_For_Layout
        '
        Me.chk_For_Layout.AutoSize = True
        Me.chk_For_Layout.Location = New System.Drawing.Point(30, 106)
        Me.chk_For_Layout.Name = "chk_For_Layout"
        Me.chk_For_Layout.Size = New System.Drawing.Size(41, 17)
        Me.chk_For_Layout.TabIndex = 3
        Me.chk_For_Layout.Text = "xxx"
        Me.chk_For_Layout.UseVisualStyleBackColor = True
        '
        'chk_For_Design
        '
        Me.chk_For_Design.AutoSize = True
        Me.chk_For_Design.Location = New System.Drawing.Point(30, 129)
        Me.chk_For_Design.Name = "chk_For_Design"
        Me.chk_For_Design.Size = New System.Drawing.Size(41, 17)
        Me.chk_For_Design.TabIndex = 4
        Me.chk_For_Design.Text = "xxx"
        Me.chk_For_Design.UseVisualStyleBackColor = True
        '
        'lin_Libelle
        '
        Me.lin_Libelle.ForeColor = System.Drawing.Color.Blue
        Me.lin_Libelle.Location = New System.Drawing.Point(12, 9)
        Me.lin_Libelle.Name = "lin_Libelle"
        Me.lin_Libelle.Size = New System.Drawing.Size(668, 25)
        Me.lin_Libelle.TabIndex = 0
        Me.lin_Libelle.TabStop = False
        Me.lin_Libelle.Text = "xxx"
        '
        'lin_VoluPack
        '
        Me.lin_VoluPack.ForeColor = System.Drawing.Color.Blue
        Me.lin_VoluPack.Location = New System.Drawing.Point(11, 7)
        Me.lin_VoluPack.Name = "lin_VoluPack"
        Me.lin_VoluPack.Size = New System.Drawing.Size(668, 25)
        Me.lin_VoluPack.TabIndex = 10
        Me.lin_VoluPack.TabStop = False
        Me.lin_VoluPack.Text = "xxx"
        '
        'txt_Code_LCO
        '
        Me.txt_Code_LCO.Autoscaling = True
        Me.txt_Code_LCO.BoxWidth = 40
        Me.txt_Code_LCO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Code_LCO.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Code_LCO.LabelText = "xxx"
        Me.txt_Code_LCO.Location = New System.Drawing.Point(50, 60)
        Me.txt_Code_LCO.MaxLength = 3
        Me.txt_Code_LCO.Name = "txt_Code_LCO"
        Me.txt_Code_LCO.Size = New System.Drawing.Size(257, 20)
        Me.txt_Code_LCO.TabIndex = 12
        '
        'rad_Zone_Volume
        '
        Me.rad_Zone_Volume.AutoSize = True
        Me.rad_Zone_Volume.Location = New System.Drawing.Point(30, 38)
        Me.rad_Zone_Volume.Name = "rad_Zone_Volume"
        Me.rad_Zone_Volume.Size = New System.Drawing.Size(14, 13)
        Me.rad_Zone_Volume.TabIndex = 13
        Me.rad_Zone_Volume.TabStop = True
        Me.rad_Zone_Volume.UseVisualStyleBackColor = True
        '
        'rad_Zone_LCO
        '
        Me.rad_Zone_LCO.AutoSize = True
        Me.rad_Zone_LCO.Location = New System.Drawing.Point(30, 64)
        Me.rad_Zone_LCO.Name = "rad_Zone_LCO"
        Me.rad_Zone_LCO.Size = New System.Drawing.Size(14, 13)
        Me.rad_Zone_LCO.TabIndex = 13
        Me.rad_Zone_LCO.TabStop = True
        Me.rad_Zone_LCO.UseVisualStyleBackColor = True
        '
        'rad_Zone_TSC
        '
        Me.rad_Zone_TSC.AutoSize = True
        Me.rad_Zone_TSC.Location = New System.Drawing.Point(30, 93)
        Me.rad_Zone_TSC.Name = "rad_Zone_TSC"
        Me.rad_Zone_TSC.Size = New System.Drawing.Size(14, 13)
        Me.rad_Zone_TSC.TabIndex = 13
        Me.rad_Zone_TSC.TabStop = True
        Me.rad_Zone_TSC.UseVisualStyleBackColor = True
        '
        'cmb_Zone_LCO
        '
        Me.cmb_Zone_LCO.BoxWidth = 200
        Me.cmb_Zone_LCO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmb_Zone_LCO.DropDownHeight = 106
        Me.cmb_Zone_LCO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Zone_LCO.DropDownWidth = 200
        Me.cmb_Zone_LCO.ImageList = Nothing
        Me.cmb_Zone_LCO.Item0ForeColor = System.Drawing.Color.Blue
        Me.cmb_Zone_LCO.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Zone_LCO.LabelText = "xxx"
        Me.cmb_Zone_LCO.Location = New System.Drawing.Point(422, 60)
        Me.cmb_Zone_LCO.Name = "cmb_Zone_LCO"
        Me.cmb_Zone_LCO.RbtnButtonVisible = True
        Me.cmb_Zone_LCO.RbtnImage = CType(resources.GetObject("cmb_Zone_LCO.RbtnImage"), System.Drawing.Image)
        Me.cmb_Zone_LCO.SelectedKey = Nothing
        Me.cmb_Zone_LCO.Size = New System.Drawing.Size(257, 20)
        Me.cmb_Zone_LCO.TabIndex = 14
        '
        'cmb_Zone_TSC
        '
        Me.cmb_Zone_TSC.BoxWidth = 200
        Me.cmb_Zone_TSC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmb_Zone_TSC.DropDownHeight = 106
        Me.cmb_Zone_TSC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Zone_TSC.DropDownWidth = 200
        Me.cmb_Zone_TSC.ImageList = Nothing
        Me.cmb_Zone_TSC.Item0ForeColor = System.Drawing.Color.Blue
        Me.cmb_Zone_TSC.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Zone_TSC.LabelText = "xxx"
        Me.cmb_Zone_TSC.Location = New System.Drawing.Point(422, 89)
        Me.cmb_Zone_TSC.Name = "cmb_Zone_TSC"
        Me.cmb_Zone_TSC.RbtnButtonVisible = True
        Me.cmb_Zone_TSC.RbtnImage = CType(resources.GetObject("cmb_Zone_TSC.RbtnImage"), System.Drawing.Image)
        Me.cmb_Zone_TSC.SelectedKey = Nothing
        Me.cmb_Zone_TSC.Size = New System.Drawing.Size(257, 20)
        Me.cmb_Zone_TSC.TabIndex = 16
        '
        'txt_Code_TSC
        '
        Me.txt_Code_TSC.Autoscaling = True
        Me.txt_Code_TSC.BoxWidth = 40
        Me.txt_Code_TSC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_Code_TSC.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Code_TSC.LabelText = "xxx"
        Me.txt_Code_TSC.Location = New System.Drawing.Point(50, 89)
        Me.txt_Code_TSC.MaxLength = 3
        Me.txt_Code_TSC.Name = "txt_Code_TSC"
        Me.txt_Code_TSC.Size = New System.Drawing.Size(257, 20)
        Me.txt_Code_TSC.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmb_Dest_TSC)
        Me.Panel1.Controls.Add(Me.lin_VoluPack)
        Me.Panel1.Controls.Add(Me.cmb_Zone_TSC)
        Me.Panel1.Controls.Add(Me.txt_Zone_Volume)
        Me.Panel1.Controls.Add(Me.txt_Code_TSC)
        Me.Panel1.Controls.Add(Me.txt_Code_LCO)
        Me.Panel1.Controls.Add(Me.cmb_Zone_LCO)
        Me.Panel1.Controls.Add(Me.rad_Zone_Volume)
        Me.Panel1.Controls.Add(Me.rad_Zone_TSC)
        Me.Panel1.Controls.Add(Me.rad_Zone_LCO)
        Me.Panel1.Location = New System.Drawing.Point(0, 260)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 121)
        Me.Panel1.TabIndex = 17
        '
        'cmb_Dest_TSC
        '
        Me.cmb_Dest_TSC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmb_Dest_TSC.DropDownHeight = 106
        Me.cmb_Dest_TSC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dest_TSC.DropDownWidth = 100
        Me.cmb_Dest_TSC.ImageList = Nothing
        Me.cmb_Dest_TSC.Item0ForeColor = System.Drawing.Color.Blue
        Me.cmb_Dest_TSC.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Dest_TSC.Location = New System.Drawing.Point(313, 89)
        Me.cmb_Dest_TSC.Name = "cmb_Dest_TSC"
        Me.cmb_Dest_TSC.SelectedKey = Nothing
        Me.cmb_Dest_TSC.Size = New System.Drawing.Size(103, 20)
        Me.cmb_Dest_TSC.TabIndex = 15
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Champ_Utilisateur)
        Me.Panel2.Controls.Add(Me.txt_Nom_Champ)
        Me.Panel2.Controls.Add(Me.lin_Libelle)
        Me.Panel2.Controls.Add(Me.rad_Champ_Utilisateur)
        Me.Panel2.Controls.Add(Me.chk_For_Design)
        Me.Panel2.Controls.Add(Me.rad_Code_Artios)
        Me.Panel2.Controls.Add(Me.chk_For_Layout)
        Me.Panel2.Controls.Add(Me.txt_Code_Artios)
        Me.Panel2.Controls.Add(Me.lin_Mode_Application)
        Me.Panel2.Controls.Add(Me.lin_Origine)
        Me.Panel2.Location = New System.Drawing.Point(0, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(692, 253)
        Me.Panel2.TabIndex = 18
        '
        'frmArtiosChamp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 420)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pan_Bas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArtiosChamp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Champ paramétrable Artios"
        Me.pan_Bas.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txt_Nom_Champ As CalreVo.Controls.VSTextBox
    Friend WithEvents rad_Champ_Utilisateur As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Code_Artios As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Zone_Volume As CalreVo.Controls.VSTextBox
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents txt_Champ_Utilisateur As CalreVo.Controls.VSTextBox
    Friend WithEvents txt_Code_Artios As CalreVo.Controls.VSTextBox
    Friend WithEvents lin_Origine As CalreVo.Controls.VSLine
    Friend WithEvents lin_Mode_Application As CalreVo.Controls.VSLine
    Friend WithEvents chk_For_Layout As System.Windows.Forms.CheckBox
    Friend WithEvents chk_For_Design As System.Windows.Forms.CheckBox
    Friend WithEvents lin_Libelle As CalreVo.Controls.VSLine
    Friend WithEvents lin_VoluPack As CalreVo.Controls.VSLine
    Friend WithEvents txt_Code_LCO As CalreVo.Controls.VSTextBox
    Friend WithEvents rad_Zone_Volume As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Zone_LCO As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Zone_TSC As System.Windows.Forms.RadioButton
    Friend WithEvents cmb_Zone_LCO As CalreVo.Controls.VSComboBox
    Friend WithEvents cmb_Zone_TSC As CalreVo.Controls.VSComboBox
    Friend WithEvents txt_Code_TSC As CalreVo.Controls.VSTextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmb_Dest_TSC As CalreVo.Controls.VSComboBox
End Class
