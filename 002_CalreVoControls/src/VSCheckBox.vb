''' <summary>
''' Case à cocher dont le libellé (LabelText) peut être souligné (LabelUnderLine).
''' </summary>
Public Class VSCheckBox
    Inherits CheckBox

    Private _LabelUnderLine As Boolean
    Private _RbtnButtonEnabled As Boolean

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
            Return _LabelUnderLine
        End Get
        Set(ByVal value As Boolean)
            _LabelUnderLine = value
            If Font.Underline <> value Then Font = New Font(Font, Font.Style Xor FontStyle.Underline)
        End Set
    End Property

    ''' <summary>Etat du bouton de droite ; la case n'en affiche pas, la valeur est seulement gardée.</summary>
    Public Property RbtnButtonEnabled() As Boolean
        Get
            Return _RbtnButtonEnabled
        End Get
        Set(ByVal value As Boolean)
            _RbtnButtonEnabled = value
        End Set
    End Property

End Class
