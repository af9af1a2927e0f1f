<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArtiosProprietes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArtiosProprietes))
        Me.pan_Bas = New System.Windows.Forms.Panel
        Me.btn_Fermer = New System.Windows.Forms.Button
        Me.gri_Proprietes = New System.Windows.Forms.DataGridView
        Me.pan_Bas.SuspendLayout()
        CType(Me.gri_Proprietes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pan_Bas
        '
        Me.pan_Bas.Controls.Add(Me.btn_Fermer)
        Me.pan_Bas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pan_Bas.Location = New System.Drawing.Point(0, 536)
        Me.pan_Bas.Name = "pan_Bas"
        Me.pan_Bas.Size = New System.Drawing.Size(817, 36)
        Me.pan_Bas.TabIndex = 41
        '
        'btn_Fermer
        '
        Me.btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Fermer.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Fermer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Fermer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btn_Fermer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fermer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Fermer.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Fermer.Location = New System.Drawing.Point(730, 7)
        Me.btn_Fermer.Name = "btn_Fermer"
        Me.btn_Fermer.Size = New System.Drawing.Size(75, 23)
        Me.btn_Fermer.TabIndex = 5
        Me.btn_Fermer.Text = "[X] Fermer"
        Me.btn_Fermer.UseVisualStyleBackColor = False
        '
        'gri_Proprietes
        '
        Me.gri_Proprietes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gri_Proprietes.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gri_Proprietes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gri_Proprietes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gri_Proprietes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gri_Proprietes.Location = New System.Drawing.Point(0, 0)
        Me.gri_Proprietes.Name = "gri_Proprietes"
        Me.gri_Proprietes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.gri_Proprietes.Size = New System.Drawing.Size(817, 536)
        Me.gri_Proprietes.TabIndex = 42
        '
        'frmArtiosProprietes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(817, 572)
        Me.Controls.Add(Me.gri_Proprietes)
        Me.Controls.Add(Me.pan_Bas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArtiosProprietes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmArtiosProprietes"
        Me.pan_Bas.ResumeLayout(False)
        CType(Me.gri_Proprietes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pan_Bas As System.Windows.Forms.Panel
    Friend WithEvents btn_Fermer As System.Windows.Forms.Button
    Friend WithEvents gri_Proprietes As System.Windows.Forms.DataGridView
End Class
