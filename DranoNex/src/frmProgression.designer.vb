<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgression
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
        Me.pg_Progression = New System.Windows.Forms.ProgressBar()
        Me.lbl_Progression = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pg_Progression
        '
        Me.pg_Progression.Location = New System.Drawing.Point(15, 32)
        Me.pg_Progression.Name = "pg_Progression"
        Me.pg_Progression.Size = New System.Drawing.Size(450, 22)
        Me.pg_Progression.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pg_Progression.TabIndex = 0
        Me.pg_Progression.UseWaitCursor = True
        '
        'lbl_Progression
        '
        Me.lbl_Progression.AutoSize = True
        Me.lbl_Progression.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Progression.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Progression.Name = "lbl_Progression"
        Me.lbl_Progression.Size = New System.Drawing.Size(49, 16)
        Me.lbl_Progression.TabIndex = 1
        Me.lbl_Progression.Text = "Label1"
        Me.lbl_Progression.UseWaitCursor = True
        '
        'frmProgression
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 66)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Progression)
        Me.Controls.Add(Me.pg_Progression)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgression"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmProgression"
        Me.TopMost = True
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pg_Progression As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_Progression As System.Windows.Forms.Label

End Class
