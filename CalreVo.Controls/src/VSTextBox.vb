Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' Zone de saisie avec libellé : le libellé à gauche, la zone TextBox1 (largeur BoxWidth) à droite,
''' suivie des boutons de droite facultatifs (RbtnVisible, Rbtn2Visible).
''' La saisie est vérifiée par f_Valider_Saisie quand l'utilisateur quitte la zone ; une saisie
''' refusée garde le focus dans la zone.
''' </summary>
Public Class VSTextBox
    Inherits UserControl

#Region "Declarations"
    Friend WithEvents TextBox1 As New TextBox
    Private WithEvents lbl_Libelle As New Label
    Private WithEvents btn_Droite As New Button
    Private WithEvents btn_Droite2 As New Button
    Private _BoxWidth As Integer = 100
    Private _RbtnVisible As Boolean
    Private _Rbtn2Visible As Boolean

    Public Event RightButtonClick As EventHandler
    Public Event RightButton2Click As EventHandler
#End Region

    Public Sub New()
        lbl_Libelle.TextAlign = ContentAlignment.MiddleLeft
        Preparer_Bouton(btn_Droite, "...")
        Preparer_Bouton(btn_Droite2, "X")
        Controls.AddRange(New Control() {lbl_Libelle, TextBox1, btn_Droite, btn_Droite2})
        Size = New Size(200, TextBox1.Height)
    End Sub

#Region "Proprietes"
    ''' <summary>Texte de la zone, tel qu'il est à l'écran.</summary>
    Public Overrides Property Text() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal value As String)
            TextBox1.Text = value
        End Set
    End Property

    ''' <summary>Texte de la zone, tel qu'il est à l'écran (même valeur que Text).</summary>
    Public Property BoxText() As String
        Get
            Return TextBox1.Text
        End Get
        Set(ByVal value As String)
            TextBox1.Text = value
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return lbl_Libelle.Text
        End Get
        Set(ByVal value As String)
            lbl_Libelle.Text = value
        End Set
    End Property

    Public Property LabelFont() As Font
        Get
            Return lbl_Libelle.Font
        End Get
        Set(ByVal value As Font)
            lbl_Libelle.Font = value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return TextBox1.MaxLength
        End Get
        Set(ByVal value As Integer)
            TextBox1.MaxLength = value
        End Set
    End Property

    Public Property TextAlign() As HorizontalAlignment
        Get
            Return TextBox1.TextAlign
        End Get
        Set(ByVal value As HorizontalAlignment)
            TextBox1.TextAlign = value
        End Set
    End Property

    Public Property CharacterCasing() As CharacterCasing
        Get
            Return TextBox1.CharacterCasing
        End Get
        Set(ByVal value As CharacterCasing)
            TextBox1.CharacterCasing = value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return TextBox1.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            TextBox1.ReadOnly = value
        End Set
    End Property

    Public Property BoxBackColor() As Color
        Get
            Return TextBox1.BackColor
        End Get
        Set(ByVal value As Color)
            TextBox1.BackColor = value
        End Set
    End Property

    ''' <summary>Largeur de la zone de saisie (sans les boutons de droite) ; le libellé prend le reste.</summary>
    Public Property BoxWidth() As Integer
        Get
            Return _BoxWidth
        End Get
        Set(ByVal value As Integer)
            _BoxWidth = value
            PerformLayout()
        End Set
    End Property

    ''' <summary>BoxWidth suit la mise à l'échelle du formulaire (police, résolution).</summary>
    Public Property Autoscaling As Boolean

    Public Property RbtnVisible() As Boolean
        Get
            Return _RbtnVisible
        End Get
        Set(ByVal value As Boolean)
            _RbtnVisible = value
            btn_Droite.Visible = value
            PerformLayout()
        End Set
    End Property

    Public Property Rbtn2Visible() As Boolean
        Get
            Return _Rbtn2Visible
        End Get
        Set(ByVal value As Boolean)
            _Rbtn2Visible = value
            btn_Droite2.Visible = value
            PerformLayout()
        End Set
    End Property

    Public Property RbtnImage() As Image
        Get
            Return btn_Droite.Image
        End Get
        Set(ByVal value As Image)
            btn_Droite.Image = value
        End Set
    End Property

    Public Property Rbtn2Image() As Image
        Get
            Return btn_Droite2.Image
        End Get
        Set(ByVal value As Image)
            btn_Droite2.Image = value
        End Set
    End Property

    ''' <summary>Type de donnée saisie : les types numériques sont vérifiés (MinValue, MaxValue, DecimalDigits).</summary>
    Public Property BoxDataType As eTextBoxDataType = eTextBoxDataType.String

    Public Property MinValue As Decimal = Decimal.MinValue

    Public Property MaxValue As Decimal = Decimal.MaxValue

    Public Property DecimalDigits As Integer

    ''' <summary>Etat du bouton d'action de gauche (une saisie valide l'active, voir VSEmailTextBox).</summary>
    Public Property LbtnEnabled As Boolean = True
#End Region

#Region "Methodes"
    Protected Overridable Function f_Valider_Saisie(ByVal p_Text As String) As Boolean
        Return f_Valider_Saisie(p_Text, Nothing)
    End Function

    ''' <summary>
    ''' Une zone texte accepte toute saisie. Une zone numérique accepte le vide ou un nombre (entier
    ''' pour Integer/Int) compris entre MinValue et MaxValue, réécrit avec DecimalDigits décimales ;
    ''' sinon la zone passe en saumon, son texte est sélectionné et la saisie est refusée.
    ''' </summary>
    Protected Overridable Function f_Valider_Saisie(ByVal p_Text As String, ByRef p_Value As Object) As Boolean
        Dim v_Valeur As Decimal
        If BoxDataType = eTextBoxDataType.String OrElse BoxDataType = eTextBoxDataType.MinTimeSpan OrElse p_Text.Trim().Length = 0 Then
            p_Value = p_Text
            Return True
        End If
        If Not Decimal.TryParse(p_Text.Trim(), NumberStyles.Number, CultureInfo.CurrentCulture, v_Valeur) _
           OrElse v_Valeur < MinValue OrElse v_Valeur > MaxValue _
           OrElse (BoxDataType <> eTextBoxDataType.Decimal AndAlso v_Valeur <> Decimal.Truncate(v_Valeur)) Then
            TextBox1.Select(0, TextBox1.Text.Length)
            BoxBackColor = Color.LightSalmon
            Return False
        End If
        BoxBackColor = SystemColors.Window
        If BoxDataType = eTextBoxDataType.Decimal Then
            v_Valeur = Math.Round(v_Valeur, DecimalDigits, MidpointRounding.AwayFromZero)
            BoxText = v_Valeur.ToString("F" & DecimalDigits, CultureInfo.CurrentCulture)
        Else
            BoxText = v_Valeur.ToString("0", CultureInfo.CurrentCulture)
        End If
        p_Value = v_Valeur
        Return True
    End Function

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Agencer_Zone(Me, lbl_Libelle, TextBox1, _BoxWidth, If(_Rbtn2Visible, btn_Droite2, Nothing), If(_RbtnVisible, btn_Droite, Nothing))
    End Sub

    Protected Overrides Sub ScaleControl(ByVal factor As SizeF, ByVal specified As BoundsSpecified)
        If Autoscaling AndAlso (specified And BoundsSpecified.Width) <> 0 Then _BoxWidth = CInt(_BoxWidth * factor.Width)
        MyBase.ScaleControl(factor, specified)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Atteinte par tabulation, la zone ne choisit pas TextBox1 elle-même : OnGotFocus le fait. Sous
    ''' Mono, la choisir quand le formulaire vient de refuser la sortie d'une autre zone ferait de
    ''' celle-ci le contrôle actif de cette zone, qui la resélectionnerait en vain au focus suivant.
    ''' </summary>
    Protected Overrides Sub [Select](ByVal directed As Boolean, ByVal forward As Boolean)
        MyBase.Select(False, forward)
    End Sub
#End Region

#Region "Evenements"
    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TextBox1.Validating
        If Not TextBox1.ReadOnly Then e.Cancel = Not f_Valider_Saisie(TextBox1.Text)
    End Sub

    Private Sub Zone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Click, lbl_Libelle.Click
        OnClick(e)
    End Sub

    Private Sub btn_Droite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Droite.Click
        RaiseEvent RightButtonClick(Me, e)
    End Sub

    Private Sub btn_Droite2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Droite2.Click
        RaiseEvent RightButton2Click(Me, e)
    End Sub
#End Region

End Class
