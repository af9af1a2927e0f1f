<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsole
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.pan_Bas = New System.Windows.Forms.Panel
        Me.btn_Verbeux = New System.Windows.Forms.Button
        Me.btn_Journal = New System.Windows.Forms.Button
        Me.btn_Annuler = New System.Windows.Forms.Button
        Me.btn_Effacer = New System.Windows.Forms.Button
        Me.lvw_Messages = New System.Windows.Forms.ListView
        Me.iml_Messages = New System.Windows.Forms.ImageList(Me.components)
        Me.pan_Haut = New System.Windows.Forms.Panel
        Me.btn_Copier = New System.Windows.Forms.Button
        Me.btn_Rafraichir = New System.Windows.Forms.Button
        Me.bar_Status = New System.Windows.Forms.StatusStrip
        Me.bar_Status_pan_0 = New System.Windows.Forms.ToolStripStatusLabel
        Me.bar_Status_pan_1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.bar_Status_pan_3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.pan_Bas.SuspendLayout()
        Me.pan_Haut.SuspendLayout()
        Me.bar_Status.SuspendLayout()
        Me.SuspendLayout()
        '
        'pan_Bas
        '
        Me.pan_Bas.Controls.Add(Me.bar_Status)
        Me.pan_Bas.Controls.Add(Me.btn_Verbeux)
        Me.pan_Bas.Controls.Add(Me.btn_Journal)
        Me.pan_Bas.Controls.Add(Me.btn_Annuler)
        Me.pan_Bas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pan_Bas.Location = New System.Drawing.Point(0, 346)
        Me.pan_Bas.Name = "pan_Bas"
        Me.pan_Bas.Size = New System.Drawing.Size(530, 59)
        Me.pan_Bas.TabIndex = 8
        '
        'btn_Verbeux
        '
        Me.btn_Verbeux.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Verbeux.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Verbeux.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Verbeux.Location = New System.Drawing.Point(172, 7)
        Me.btn_Verbeux.Name = "btn_Verbeux"
        Me.btn_Verbeux.Size = New System.Drawing.Size(144, 23)
        Me.btn_Verbeux.TabIndex = 8
        Me.btn_Verbeux.Text = "[X] Verbeux"
        '
        'btn_Journal
        '
        Me.btn_Journal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Journal.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Journal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Journal.Location = New System.Drawing.Point(10, 7)
        Me.btn_Journal.Name = "btn_Journal"
        Me.btn_Journal.Size = New System.Drawing.Size(144, 23)
        Me.btn_Journal.TabIndex = 7
        Me.btn_Journal.Text = "[X] Journal"
        '
        'btn_Annuler
        '
        Me.btn_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Annuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Annuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Annuler.Location = New System.Drawing.Point(443, 8)
        Me.btn_Annuler.Name = "btn_Annuler"
        Me.btn_Annuler.Size = New System.Drawing.Size(75, 23)
        Me.btn_Annuler.TabIndex = 6
        Me.btn_Annuler.Text = "[X] Annuler"
        '
        'btn_Effacer
        '
        Me.btn_Effacer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Effacer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Effacer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Effacer.Location = New System.Drawing.Point(349, 7)
        Me.btn_Effacer.Name = "btn_Effacer"
        Me.btn_Effacer.Size = New System.Drawing.Size(75, 23)
        Me.btn_Effacer.TabIndex = 6
        Me.btn_Effacer.Text = "[X] Effacer"
        '
        'lvw_Messages
        '
        Me.lvw_Messages.AutoArrange = False
        Me.lvw_Messages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvw_Messages.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvw_Messages.Location = New System.Drawing.Point(0, 36)
        Me.lvw_Messages.MultiSelect = False
        Me.lvw_Messages.Name = "lvw_Messages"
        Me.lvw_Messages.Size = New System.Drawing.Size(530, 310)
        Me.lvw_Messages.SmallImageList = Me.iml_Messages
        Me.lvw_Messages.TabIndex = 9
        Me.lvw_Messages.UseCompatibleStateImageBehavior = False
        Me.lvw_Messages.View = System.Windows.Forms.View.Details
        '
        'iml_Messages
        '
        Me.iml_Messages.ImageStream = CType(resources.GetObject("iml_Messages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iml_Messages.TransparentColor = System.Drawing.Color.Transparent
        Me.iml_Messages.Images.SetKeyName(0, "Info.ico")
        Me.iml_Messages.Images.SetKeyName(1, "Warning.ico")
        Me.iml_Messages.Images.SetKeyName(2, "Erreur.ico")
        Me.iml_Messages.Images.SetKeyName(3, "artioscad.ico")
        '
        'pan_Haut
        '
        Me.pan_Haut.Controls.Add(Me.btn_Copier)
        Me.pan_Haut.Controls.Add(Me.btn_Effacer)
        Me.pan_Haut.Controls.Add(Me.btn_Rafraichir)
        Me.pan_Haut.Dock = System.Windows.Forms.DockStyle.Top
        Me.pan_Haut.Location = New System.Drawing.Point(0, 0)
        Me.pan_Haut.Name = "pan_Haut"
        Me.pan_Haut.Size = New System.Drawing.Size(530, 36)
        Me.pan_Haut.TabIndex = 10
        '
        'btn_Copier
        '
        Me.btn_Copier.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Copier.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Copier.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Copier.Location = New System.Drawing.Point(254, 7)
        Me.btn_Copier.Name = "btn_Copier"
        Me.btn_Copier.Size = New System.Drawing.Size(75, 23)
        Me.btn_Copier.TabIndex = 7
        Me.btn_Copier.Text = "[X] Copier"
        '
        'btn_Rafraichir
        '
        Me.btn_Rafraichir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Rafraichir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Rafraichir.Location = New System.Drawing.Point(445, 7)
        Me.btn_Rafraichir.Name = "btn_Rafraichir"
        Me.btn_Rafraichir.Size = New System.Drawing.Size(75, 23)
        Me.btn_Rafraichir.TabIndex = 0
        Me.btn_Rafraichir.Text = "[X] Rafraîchir"
        Me.btn_Rafraichir.UseVisualStyleBackColor = True
        '
        'bar_Status
        '
        Me.bar_Status.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.bar_Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bar_Status_pan_0, Me.bar_Status_pan_1, Me.bar_Status_pan_3})
        Me.bar_Status.Location = New System.Drawing.Point(0, 37)
        Me.bar_Status.Name = "bar_Status"
        Me.bar_Status.Size = New System.Drawing.Size(530, 22)
        Me.bar_Status.SizingGrip = False
        Me.bar_Status.TabIndex = 9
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
        Me.bar_Status_pan_1.Size = New System.Drawing.Size(515, 17)
        Me.bar_Status_pan_1.Spring = True
        Me.bar_Status_pan_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Status_pan_3
        '
        Me.bar_Status_pan_3.ForeColor = System.Drawing.Color.Blue
        Me.bar_Status_pan_3.Name = "bar_Status_pan_3"
        Me.bar_Status_pan_3.Size = New System.Drawing.Size(0, 17)
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Annuler
        Me.ClientSize = New System.Drawing.Size(530, 405)
        Me.Controls.Add(Me.lvw_Messages)
        Me.Controls.Add(Me.pan_Haut)
        Me.Controls.Add(Me.pan_Bas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmConsole"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmConsole"
        Me.pan_Bas.ResumeLayout(False)
        Me.pan_Bas.PerformLayout()
        Me.pan_Haut.ResumeLayout(False)
        Me.bar_Status.ResumeLayout(False)
        Me.bar_Status.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents btn_Annuler As System.Windows.Forms.Button
    Friend WithEvents lvw_Messages As System.Windows.Forms.ListView
    Friend WithEvents pan_Haut As System.Windows.Forms.Panel
    Friend WithEvents btn_Rafraichir As System.Windows.Forms.Button
    Friend WithEvents iml_Messages As System.Windows.Forms.ImageList
    Friend WithEvents btn_Effacer As System.Windows.Forms.Button
    Friend WithEvents btn_Journal As System.Windows.Forms.Button
    Friend WithEvents btn_Verbeux As System.Windows.Forms.Button
    Friend WithEvents btn_Copier As System.Windows.Forms.Button
    Friend WithEvents bar_Status As System.Windows.Forms.StatusStrip
    Friend WithEvents bar_Status_pan_0 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Status_pan_1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Status_pan_3 As System.Windows.Forms.ToolStripStatusLabel
End Class
