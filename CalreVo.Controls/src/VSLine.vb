''' <summary>
''' Ligne de séparation titrée : le texte à gauche puis un trait horizontal jusqu'au bord droit,
''' dans la couleur ForeColor.
''' </summary>
Public Class VSLine
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        TabStop = False
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim w_Taille As Size = TextRenderer.MeasureText(e.Graphics, Text, Font)
        Dim w_Y As Integer = Height \ 2
        TextRenderer.DrawText(e.Graphics, Text, Font, New Point(0, w_Y - w_Taille.Height \ 2), ForeColor)
        Using v_Crayon As New Pen(ForeColor)
            e.Graphics.DrawLine(v_Crayon, If(Text.Length = 0, 0, w_Taille.Width + 2), w_Y, Width, w_Y)
        End Using
    End Sub

End Class
