''' <summary>
''' Mise en page et boutons de droite communs aux zones avec libellé (VSTextBox, VSComboBox).
''' </summary>
Friend Module VSOutils

    ''' <summary>
    ''' Place les boutons de droite (donnés de droite à gauche, Nothing pour un bouton caché) au bord
    ''' droit, la zone de largeur p_BoxWidth à leur gauche et le libellé sur le reste de la largeur.
    ''' </summary>
    Friend Sub Agencer_Zone(ByVal p_Conteneur As Control, ByVal p_Libelle As Label, ByVal p_Zone As Control, ByVal p_BoxWidth As Integer, ByVal ParamArray p_Boutons() As Button)
        Dim w_Hauteur As Integer = p_Zone.Height
        Dim w_X As Integer = p_Conteneur.ClientSize.Width
        For Each v_Bouton As Button In p_Boutons
            If v_Bouton IsNot Nothing Then
                w_X -= w_Hauteur
                v_Bouton.SetBounds(w_X, 0, w_Hauteur, w_Hauteur)
            End If
        Next
        Dim w_Largeur As Integer = Math.Min(p_BoxWidth, w_X)
        p_Zone.SetBounds(w_X - w_Largeur, 0, w_Largeur, w_Hauteur)
        p_Libelle.SetBounds(0, 0, Math.Max(0, w_X - w_Largeur - 3), w_Hauteur)
    End Sub

    ''' <summary>
    ''' Prépare un bouton de droite sans image : il dessine lui-même son signe (Tag), que Mono
    ''' n'écrit pas dans un bouton aussi petit.
    ''' </summary>
    Friend Sub Preparer_Bouton(ByVal p_Bouton As Button, ByVal p_Signe As String)
        p_Bouton.Tag = p_Signe
        p_Bouton.TabStop = False
        p_Bouton.Visible = False
        AddHandler p_Bouton.Paint, AddressOf Bouton_Paint
    End Sub

    Private Sub Bouton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim v_Bouton As Button = DirectCast(sender, Button)
        If v_Bouton.Image Is Nothing Then TextRenderer.DrawText(e.Graphics, CStr(v_Bouton.Tag), v_Bouton.Font, v_Bouton.ClientRectangle, v_Bouton.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
    End Sub

End Module
