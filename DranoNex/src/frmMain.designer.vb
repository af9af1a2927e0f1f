<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ts_popr_Notify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_pop_Main = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_pop_Config = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_sep_update = New System.Windows.Forms.ToolStripSeparator()
        Me.ts_pop_Apropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_sep_Quitter = New System.Windows.Forms.ToolStripSeparator()
        Me.ts_pop_Quitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.bar_Status = New System.Windows.Forms.StatusStrip()
        Me.bar_Status_pan_0 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Status_pan_1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Status_pan_3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnur_Principal = New System.Windows.Forms.MenuStrip()
        Me.mnut_Fichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Configuration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_sep_Fichier1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Console = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_AfficherJournalActivite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_ModeVerbeux = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_sep_Fichier3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Quitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnut_Edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_VoirEtude = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_VoirStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnut_Maint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Maint_Datasets = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_TestProtocole = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrashTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnut_Aide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Doc_VMC_User = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Doc_VMC_Admin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Doc_VAS_User = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Doc_VAS_Admin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_ReadMe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Site_Volume = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Site_Extranet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Site_FTP2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_SepAide1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_APropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ts_popr_Notify.SuspendLayout()
        Me.bar_Status.SuspendLayout()
        Me.mnur_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.ts_popr_Notify
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Visible = True
        '
        'ts_popr_Notify
        '
        Me.ts_popr_Notify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_pop_Main, Me.ts_pop_Config, Me.ts_sep_update, Me.ts_pop_Apropos, Me.ts_sep_Quitter, Me.ts_pop_Quitter})
        Me.ts_popr_Notify.Name = "pop_Notify"
        Me.ts_popr_Notify.Size = New System.Drawing.Size(97, 104)
        '
        'ts_pop_Main
        '
        Me.ts_pop_Main.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ts_pop_Main.Name = "ts_pop_Main"
        Me.ts_pop_Main.Size = New System.Drawing.Size(96, 22)
        Me.ts_pop_Main.Text = "xxx"
        '
        'ts_pop_Config
        '
        Me.ts_pop_Config.Name = "ts_pop_Config"
        Me.ts_pop_Config.Size = New System.Drawing.Size(96, 22)
        Me.ts_pop_Config.Text = "xxx"
        '
        'ts_sep_update
        '
        Me.ts_sep_update.Name = "ts_sep_update"
        Me.ts_sep_update.Size = New System.Drawing.Size(93, 6)
        '
        'ts_pop_Apropos
        '
        Me.ts_pop_Apropos.Name = "ts_pop_Apropos"
        Me.ts_pop_Apropos.Size = New System.Drawing.Size(96, 22)
        Me.ts_pop_Apropos.Text = "xxx"
        '
        'ts_sep_Quitter
        '
        Me.ts_sep_Quitter.Name = "ts_sep_Quitter"
        Me.ts_sep_Quitter.Size = New System.Drawing.Size(93, 6)
        '
        'ts_pop_Quitter
        '
        Me.ts_pop_Quitter.Name = "ts_pop_Quitter"
        Me.ts_pop_Quitter.Size = New System.Drawing.Size(96, 22)
        Me.ts_pop_Quitter.Text = "xxx"
        '
        'bar_Status
        '
        Me.bar_Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bar_Status_pan_0, Me.bar_Status_pan_1, Me.bar_Status_pan_3})
        Me.bar_Status.Location = New System.Drawing.Point(0, 478)
        Me.bar_Status.Name = "bar_Status"
        Me.bar_Status.Size = New System.Drawing.Size(758, 22)
        Me.bar_Status.SizingGrip = False
        Me.bar_Status.TabIndex = 4
        '
        'bar_Status_pan_0
        '
        Me.bar_Status_pan_0.Name = "bar_Status_pan_0"
        Me.bar_Status_pan_0.Size = New System.Drawing.Size(0, 17)
        '
        'bar_Status_pan_1
        '
        Me.bar_Status_pan_1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bar_Status_pan_1.Name = "bar_Status_pan_1"
        Me.bar_Status_pan_1.Size = New System.Drawing.Size(743, 17)
        Me.bar_Status_pan_1.Spring = True
        Me.bar_Status_pan_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Status_pan_3
        '
        Me.bar_Status_pan_3.ForeColor = System.Drawing.Color.Blue
        Me.bar_Status_pan_3.Name = "bar_Status_pan_3"
        Me.bar_Status_pan_3.Size = New System.Drawing.Size(0, 17)
        '
        'mnur_Principal
        '
        Me.mnur_Principal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnut_Fichier, Me.mnut_Edition, Me.mnut_Maint, Me.mnut_Aide})
        Me.mnur_Principal.Location = New System.Drawing.Point(0, 0)
        Me.mnur_Principal.Name = "mnur_Principal"
        Me.mnur_Principal.Size = New System.Drawing.Size(758, 24)
        Me.mnur_Principal.TabIndex = 5
        '
        'mnut_Fichier
        '
        Me.mnut_Fichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Configuration, Me.mnu_sep_Fichier1, Me.mnu_Console, Me.mnu_AfficherJournalActivite, Me.mnu_ModeVerbeux, Me.mnu_sep_Fichier3, Me.mnu_Quitter})
        Me.mnut_Fichier.MergeIndex = 0
        Me.mnut_Fichier.Name = "mnut_Fichier"
        Me.mnut_Fichier.Size = New System.Drawing.Size(72, 20)
        Me.mnut_Fichier.Text = "[X] Fichier"
        '
        'mnu_Configuration
        '
        Me.mnu_Configuration.Name = "mnu_Configuration"
        Me.mnu_Configuration.Size = New System.Drawing.Size(178, 22)
        Me.mnu_Configuration.Text = "[X] Configuration ..."
        '
        'mnu_sep_Fichier1
        '
        Me.mnu_sep_Fichier1.Name = "mnu_sep_Fichier1"
        Me.mnu_sep_Fichier1.Size = New System.Drawing.Size(175, 6)
        '
        'mnu_Console
        '
        Me.mnu_Console.Name = "mnu_Console"
        Me.mnu_Console.Size = New System.Drawing.Size(178, 22)
        Me.mnu_Console.Text = "[X] Console ..."
        '
        'mnu_AfficherJournalActivite
        '
        Me.mnu_AfficherJournalActivite.Name = "mnu_AfficherJournalActivite"
        Me.mnu_AfficherJournalActivite.Size = New System.Drawing.Size(178, 22)
        Me.mnu_AfficherJournalActivite.Text = "[X] Voir le journal"
        '
        'mnu_ModeVerbeux
        '
        Me.mnu_ModeVerbeux.Name = "mnu_ModeVerbeux"
        Me.mnu_ModeVerbeux.Size = New System.Drawing.Size(178, 22)
        Me.mnu_ModeVerbeux.Text = "[X] Mode verbeux"
        '
        'mnu_sep_Fichier3
        '
        Me.mnu_sep_Fichier3.Name = "mnu_sep_Fichier3"
        Me.mnu_sep_Fichier3.Size = New System.Drawing.Size(175, 6)
        '
        'mnu_Quitter
        '
        Me.mnu_Quitter.MergeIndex = 201
        Me.mnu_Quitter.Name = "mnu_Quitter"
        Me.mnu_Quitter.Size = New System.Drawing.Size(178, 22)
        Me.mnu_Quitter.Text = "[X] Fermer"
        '
        'mnut_Edition
        '
        Me.mnut_Edition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_VoirEtude, Me.mnu_VoirStandard})
        Me.mnut_Edition.MergeIndex = 1
        Me.mnut_Edition.Name = "mnut_Edition"
        Me.mnut_Edition.Size = New System.Drawing.Size(68, 20)
        Me.mnut_Edition.Text = "[X] Artios"
        '
        'mnu_VoirEtude
        '
        Me.mnu_VoirEtude.Name = "mnu_VoirEtude"
        Me.mnu_VoirEtude.Size = New System.Drawing.Size(219, 22)
        Me.mnu_VoirEtude.Text = "[X] Visualiser une étude ..."
        '
        'mnu_VoirStandard
        '
        Me.mnu_VoirStandard.Name = "mnu_VoirStandard"
        Me.mnu_VoirStandard.Size = New System.Drawing.Size(219, 22)
        Me.mnu_VoirStandard.Text = "[X] Visualiser un standard ..."
        '
        'mnut_Maint
        '
        Me.mnut_Maint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Maint_Datasets, Me.mnu_TestProtocole, Me.CrashTestToolStripMenuItem})
        Me.mnut_Maint.MergeIndex = 9
        Me.mnut_Maint.Name = "mnut_Maint"
        Me.mnut_Maint.Size = New System.Drawing.Size(88, 20)
        Me.mnut_Maint.Text = "Maintenance"
        '
        'mnu_Maint_Datasets
        '
        Me.mnu_Maint_Datasets.Name = "mnu_Maint_Datasets"
        Me.mnu_Maint_Datasets.Size = New System.Drawing.Size(180, 22)
        Me.mnu_Maint_Datasets.Text = "Afficher les dataSets"
        '
        'mnu_TestProtocole
        '
        Me.mnu_TestProtocole.Name = "mnu_TestProtocole"
        Me.mnu_TestProtocole.Size = New System.Drawing.Size(180, 22)
        Me.mnu_TestProtocole.Text = "Test Protocole"
        '
        'CrashTestToolStripMenuItem
        '
        Me.CrashTestToolStripMenuItem.Name = "CrashTestToolStripMenuItem"
        Me.CrashTestToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CrashTestToolStripMenuItem.Text = "Crash-Test"
        '
        'mnut_Aide
        '
        Me.mnut_Aide.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Doc_VMC_User, Me.mnu_Doc_VMC_Admin, Me.ToolStripMenuItem1, Me.mnu_Doc_VAS_User, Me.mnu_Doc_VAS_Admin, Me.ToolStripMenuItem2, Me.mnu_ReadMe, Me.ToolStripMenuItem3, Me.mnu_Site_Volume, Me.mnu_Site_Extranet, Me.mnu_Site_FTP2, Me.mnu_SepAide1, Me.mnu_APropos})
        Me.mnut_Aide.MergeIndex = 10
        Me.mnut_Aide.Name = "mnut_Aide"
        Me.mnut_Aide.Size = New System.Drawing.Size(24, 20)
        Me.mnut_Aide.Text = "?"
        '
        'mnu_Doc_VMC_User
        '
        Me.mnu_Doc_VMC_User.Name = "mnu_Doc_VMC_User"
        Me.mnu_Doc_VMC_User.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Doc_VMC_User.Text = "[X] Doc VMC utilisateur..."
        '
        'mnu_Doc_VMC_Admin
        '
        Me.mnu_Doc_VMC_Admin.MergeIndex = 0
        Me.mnu_Doc_VMC_Admin.Name = "mnu_Doc_VMC_Admin"
        Me.mnu_Doc_VMC_Admin.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Doc_VMC_Admin.Text = "[X] Doc VMC administrateur..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_Doc_VAS_User
        '
        Me.mnu_Doc_VAS_User.Name = "mnu_Doc_VAS_User"
        Me.mnu_Doc_VAS_User.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Doc_VAS_User.Text = "[X] Doc VAS utilisateur..."
        '
        'mnu_Doc_VAS_Admin
        '
        Me.mnu_Doc_VAS_Admin.Name = "mnu_Doc_VAS_Admin"
        Me.mnu_Doc_VAS_Admin.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Doc_VAS_Admin.Text = "[X] Doc VAS administrateur..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_ReadMe
        '
        Me.mnu_ReadMe.Name = "mnu_ReadMe"
        Me.mnu_ReadMe.Size = New System.Drawing.Size(231, 22)
        Me.mnu_ReadMe.Text = "[X] Notes Mise à jour ..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_Site_Volume
        '
        Me.mnu_Site_Volume.Name = "mnu_Site_Volume"
        Me.mnu_Site_Volume.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Site_Volume.Text = "[X] Northwind"
        '
        'mnu_Site_Extranet
        '
        Me.mnu_Site_Extranet.Name = "mnu_Site_Extranet"
        Me.mnu_Site_Extranet.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Site_Extranet.Text = "[X] Extranet"
        '
        'mnu_Site_FTP2
        '
        Me.mnu_Site_FTP2.Name = "mnu_Site_FTP2"
        Me.mnu_Site_FTP2.Size = New System.Drawing.Size(231, 22)
        Me.mnu_Site_FTP2.Text = "[X] FTP2"
        '
        'mnu_SepAide1
        '
        Me.mnu_SepAide1.Name = "mnu_SepAide1"
        Me.mnu_SepAide1.Size = New System.Drawing.Size(228, 6)
        '
        'mnu_APropos
        '
        Me.mnu_APropos.MergeIndex = 3
        Me.mnu_APropos.Name = "mnu_APropos"
        Me.mnu_APropos.Size = New System.Drawing.Size(231, 22)
        Me.mnu_APropos.Text = "[X] A propos ..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(758, 500)
        Me.Controls.Add(Me.mnur_Principal)
        Me.Controls.Add(Me.bar_Status)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xxx"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ts_popr_Notify.ResumeLayout(False)
        Me.bar_Status.ResumeLayout(False)
        Me.bar_Status.PerformLayout()
        Me.mnur_Principal.ResumeLayout(False)
        Me.mnur_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ts_popr_Notify As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ts_pop_Quitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_pop_Main As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_pop_Config As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_sep_Quitter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bar_Status As System.Windows.Forms.StatusStrip
    Friend WithEvents bar_Status_pan_0 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Status_pan_1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Status_pan_3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnur_Principal As System.Windows.Forms.MenuStrip
    Friend WithEvents mnut_Fichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Quitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnut_Edition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnut_Maint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Maint_Datasets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnut_Aide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Doc_VMC_Admin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_SepAide1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_APropos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Configuration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Console As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_VoirEtude As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_VoirStandard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_TestProtocole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_sep_update As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_sep_Fichier1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_pop_Apropos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrashTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Doc_VMC_User As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_AfficherJournalActivite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_ModeVerbeux As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_sep_Fichier3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Site_Extranet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Site_FTP2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Site_Volume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Doc_VAS_User As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Doc_VAS_Admin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_ReadMe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
End Class
