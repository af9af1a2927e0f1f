''' <summary>
''' Case à cocher dont le libellé (LabelText) peut être souligné (LabelUnderLine).
''' </summary>
Public Class VSCheckBox
    Inherits CheckBox

    Public Property LabelText() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public Property LabelUnderLine() As Boolean
        Get
            Return Font.Underline
        End Get
        Set(ByVal value As Boolean)
            If Font.Underline <> value Then Font = New Font(Font, Font.Style Xor FontStyle.Underline)
        End Set
    End Property

    ''' <summary>Etat du bouton de droite ; la case n'en affiche pas, la valeur est seulement gardée.</summary>
    Public Property RbtnButtonEnabled As Boolean

End Class
