<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestProtocole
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestProtocole))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.txt_Editeur = New System.Windows.Forms.RichTextBox
        Me.ts_Editeur = New System.Windows.Forms.ToolStrip
        Me.ts_btn_Nouveau = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_Ouvrir = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_Enregistrer = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_EnregistrerSous = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_btn_Couper = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_Copier = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_Coller = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_btn_Annuler = New System.Windows.Forms.ToolStripButton
        Me.ts_btn_Retablir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_CouleurFond = New System.Windows.Forms.ToolStripButton
        Me.btn_CouleurTexte = New System.Windows.Forms.ToolStripButton
        Me.Panel1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ts_Editeur.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(641, 45)
        Me.Panel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(256, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "GO !"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 465)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(641, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.txt_Editeur)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(641, 395)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 45)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(641, 420)
        Me.ToolStripContainer1.TabIndex = 8
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ts_Editeur)
        '
        'txt_Editeur
        '
        Me.txt_Editeur.AcceptsTab = True
        Me.txt_Editeur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Editeur.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Editeur.Location = New System.Drawing.Point(0, 0)
        Me.txt_Editeur.Name = "txt_Editeur"
        Me.txt_Editeur.Size = New System.Drawing.Size(641, 395)
        Me.txt_Editeur.TabIndex = 0
        Me.txt_Editeur.Text = ""
        '
        'ts_Editeur
        '
        Me.ts_Editeur.Dock = System.Windows.Forms.DockStyle.None
        Me.ts_Editeur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_btn_Nouveau, Me.ts_btn_Ouvrir, Me.ts_btn_Enregistrer, Me.ts_btn_EnregistrerSous, Me.toolStripSeparator6, Me.ts_btn_Couper, Me.ts_btn_Copier, Me.ts_btn_Coller, Me.toolStripSeparator7, Me.ts_btn_Annuler, Me.ts_btn_Retablir, Me.ToolStripSeparator10, Me.btn_CouleurFond, Me.btn_CouleurTexte})
        Me.ts_Editeur.Location = New System.Drawing.Point(3, 0)
        Me.ts_Editeur.Name = "ts_Editeur"
        Me.ts_Editeur.Size = New System.Drawing.Size(283, 25)
        Me.ts_Editeur.TabIndex = 7
        Me.ts_Editeur.Text = "ToolStrip1"
        '
        'ts_btn_Nouveau
        '
        Me.ts_btn_Nouveau.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Nouveau.Image = CType(resources.GetObject("ts_btn_Nouveau.Image"), System.Drawing.Image)
        Me.ts_btn_Nouveau.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Nouveau.Name = "ts_btn_Nouveau"
        Me.ts_btn_Nouveau.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Nouveau.Text = "&Nouveau"
        '
        'ts_btn_Ouvrir
        '
        Me.ts_btn_Ouvrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Ouvrir.Image = CType(resources.GetObject("ts_btn_Ouvrir.Image"), System.Drawing.Image)
        Me.ts_btn_Ouvrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Ouvrir.Name = "ts_btn_Ouvrir"
        Me.ts_btn_Ouvrir.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Ouvrir.Text = "&Ouvrir"
        '
        'ts_btn_Enregistrer
        '
        Me.ts_btn_Enregistrer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Enregistrer.Image = CType(resources.GetObject("ts_btn_Enregistrer.Image"), System.Drawing.Image)
        Me.ts_btn_Enregistrer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Enregistrer.Name = "ts_btn_Enregistrer"
        Me.ts_btn_Enregistrer.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Enregistrer.Text = "&Enregistrer"
        '
        'ts_btn_EnregistrerSous
        '
        Me.ts_btn_EnregistrerSous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_EnregistrerSous.Image = CType(resources.GetObject("ts_btn_EnregistrerSous.Image"), System.Drawing.Image)
        Me.ts_btn_EnregistrerSous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_EnregistrerSous.Name = "ts_btn_EnregistrerSous"
        Me.ts_btn_EnregistrerSous.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_EnregistrerSous.Text = "ToolStripButton1"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ts_btn_Couper
        '
        Me.ts_btn_Couper.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Couper.Image = CType(resources.GetObject("ts_btn_Couper.Image"), System.Drawing.Image)
        Me.ts_btn_Couper.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Couper.Name = "ts_btn_Couper"
        Me.ts_btn_Couper.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Couper.Text = "C&ouper"
        '
        'ts_btn_Copier
        '
        Me.ts_btn_Copier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Copier.Image = CType(resources.GetObject("ts_btn_Copier.Image"), System.Drawing.Image)
        Me.ts_btn_Copier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Copier.Name = "ts_btn_Copier"
        Me.ts_btn_Copier.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Copier.Text = "Co&pier"
        '
        'ts_btn_Coller
        '
        Me.ts_btn_Coller.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Coller.Image = CType(resources.GetObject("ts_btn_Coller.Image"), System.Drawing.Image)
        Me.ts_btn_Coller.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Coller.Name = "ts_btn_Coller"
        Me.ts_btn_Coller.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Coller.Text = "Co&ller"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ts_btn_Annuler
        '
        Me.ts_btn_Annuler.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Annuler.Image = CType(resources.GetObject("ts_btn_Annuler.Image"), System.Drawing.Image)
        Me.ts_btn_Annuler.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Annuler.Name = "ts_btn_Annuler"
        Me.ts_btn_Annuler.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Annuler.Text = "ToolStripButton9"
        '
        'ts_btn_Retablir
        '
        Me.ts_btn_Retablir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_btn_Retablir.Image = CType(resources.GetObject("ts_btn_Retablir.Image"), System.Drawing.Image)
        Me.ts_btn_Retablir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_btn_Retablir.Name = "ts_btn_Retablir"
        Me.ts_btn_Retablir.Size = New System.Drawing.Size(23, 22)
        Me.ts_btn_Retablir.Text = "ToolStripButton10"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'btn_CouleurFond
        '
        Me.btn_CouleurFond.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CouleurFond.Image = CType(resources.GetObject("btn_CouleurFond.Image"), System.Drawing.Image)
        Me.btn_CouleurFond.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CouleurFond.Name = "btn_CouleurFond"
        Me.btn_CouleurFond.Size = New System.Drawing.Size(23, 22)
        Me.btn_CouleurFond.Text = "&Ğ"
        '
        'btn_CouleurTexte
        '
        Me.btn_CouleurTexte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CouleurTexte.Image = CType(resources.GetObject("btn_CouleurTexte.Image"), System.Drawing.Image)
        Me.btn_CouleurTexte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CouleurTexte.Name = "btn_CouleurTexte"
        Me.btn_CouleurTexte.Size = New System.Drawing.Size(23, 22)
        Me.btn_CouleurTexte.Text = "ToolStripButton5"
        '
        'frmTestProtocole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(641, 487)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTestProtocole"
        Me.Text = "Test Protocole"
        Me.Panel1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ts_Editeur.ResumeLayout(False)
        Me.ts_Editeur.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Public WithEvents txt_Editeur As System.Windows.Forms.RichTextBox
    Public WithEvents ts_Editeur As System.Windows.Forms.ToolStrip
    Friend WithEvents ts_btn_Nouveau As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_Ouvrir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_Enregistrer As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_btn_Couper As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_Copier As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_Coller As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_btn_Annuler As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_btn_Retablir As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_CouleurFond As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_CouleurTexte As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ts_btn_EnregistrerSous As System.Windows.Forms.ToolStripButton
End Class
