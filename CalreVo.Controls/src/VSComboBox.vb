''' <summary>
''' Liste déroulante avec libellé : le libellé à gauche, la liste ComboBox1 (largeur BoxWidth) à droite,
''' suivie d'un bouton de droite facultatif (RbtnButtonVisible). Le premier élément s'écrit en
''' Item0ForeColor.
''' </summary>
Public Class VSComboBox
    Inherits UserControl

#Region "Declarations"
    Friend WithEvents ComboBox1 As New ComboBox
    Private lbl_Libelle As New Label
    Private WithEvents btn_Droite As New Button
    Private _BoxWidth As Integer = 100
    Private _RbtnButtonVisible As Boolean

    Public Event SelectedIndexChanged As EventHandler
    Public Event RightButtonClick As EventHandler
#End Region

    Public Sub New()
        lbl_Libelle.TextAlign = ContentAlignment.MiddleLeft
        ComboBox1.DrawMode = DrawMode.OwnerDrawFixed
        Preparer_Bouton(btn_Droite, "...")
        Controls.AddRange(New Control() {lbl_Libelle, ComboBox1, btn_Droite})
        Size = New Size(200, ComboBox1.Height)
    End Sub

#Region "Proprietes"
    Public ReadOnly Property Items() As ComboBox.ObjectCollection
        Get
            Return ComboBox1.Items
        End Get
    End Property

    Public Property SelectedIndex() As Integer
        Get
            Return ComboBox1.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            ComboBox1.SelectedIndex = value
        End Set
    End Property

    ''' <summary>Clé de l'élément choisi (son texte pour un élément simple) ; Nothing quand rien n'est choisi.</summary>
    Public Property SelectedKey() As String
        Get
            If ComboBox1.SelectedItem Is Nothing Then Return Nothing
            Return If(TypeOf ComboBox1.SelectedItem Is VSComboItem, DirectCast(ComboBox1.SelectedItem, VSComboItem).Key, ComboBox1.SelectedItem.ToString())
        End Get
        Set(ByVal value As String)
            ComboBox1.SelectedIndex = -1
            For i As Integer = 0 To ComboBox1.Items.Count - 1
                Dim v_Item As Object = ComboBox1.Items(i)
                If If(TypeOf v_Item Is VSComboItem, DirectCast(v_Item, VSComboItem).Key, v_Item.ToString()) = value Then
                    ComboBox1.SelectedIndex = i
                    Exit For
                End If
            Next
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

    Public Property BoxWidth() As Integer
        Get
            Return _BoxWidth
        End Get
        Set(ByVal value As Integer)
            _BoxWidth = value
            PerformLayout()
        End Set
    End Property

    Public Property DropDownStyle() As ComboBoxStyle
        Get
            Return ComboBox1.DropDownStyle
        End Get
        Set(ByVal value As ComboBoxStyle)
            ComboBox1.DropDownStyle = value
        End Set
    End Property

    Public Property DropDownHeight() As Integer
        Get
            Return ComboBox1.DropDownHeight
        End Get
        Set(ByVal value As Integer)
            ComboBox1.DropDownHeight = value
        End Set
    End Property

    Public Property DropDownWidth() As Integer
        Get
            Return ComboBox1.DropDownWidth
        End Get
        Set(ByVal value As Integer)
            ComboBox1.DropDownWidth = value
        End Set
    End Property

    Public Property Item0ForeColor As Color = SystemColors.WindowText

    ''' <summary>Images des éléments : l'image N s'affiche devant l'élément N.</summary>
    Public Property ImageList As ImageList

    Public Property RbtnButtonVisible() As Boolean
        Get
            Return _RbtnButtonVisible
        End Get
        Set(ByVal value As Boolean)
            _RbtnButtonVisible = value
            btn_Droite.Visible = value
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
#End Region

#Region "Methodes"
    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Agencer_Zone(Me, lbl_Libelle, ComboBox1, _BoxWidth, If(_RbtnButtonVisible, btn_Droite, Nothing))
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Atteinte par tabulation, la zone ne choisit pas ComboBox1 elle-même : OnGotFocus le fait. Sous
    ''' Mono, la choisir quand le formulaire vient de refuser la sortie d'une autre zone ferait de
    ''' celle-ci le contrôle actif de cette zone, qui la resélectionnerait en vain au focus suivant.
    ''' </summary>
    Protected Overrides Sub [Select](ByVal directed As Boolean, ByVal forward As Boolean)
        MyBase.Select(False, forward)
    End Sub
#End Region

#Region "Evenements"
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ComboBox1.DrawItem
        e.DrawBackground()
        If e.Index < 0 Then Return
        Dim w_X As Integer = e.Bounds.X
        If ImageList IsNot Nothing AndAlso e.Index < ImageList.Images.Count Then
            ImageList.Draw(e.Graphics, w_X, e.Bounds.Y, e.Index)
            w_X += ImageList.ImageSize.Width
        End If
        Dim w_Couleur As Color = If(e.Index = 0 AndAlso (e.State And DrawItemState.Selected) = 0, Item0ForeColor, e.ForeColor)
        TextRenderer.DrawText(e.Graphics, ComboBox1.GetItemText(ComboBox1.Items(e.Index)), e.Font, New Point(w_X, e.Bounds.Y), w_Couleur)
        e.DrawFocusRectangle()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub btn_Droite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Droite.Click
        RaiseEvent RightButtonClick(Me, e)
    End Sub
#End Region

End Class

''' <summary>
''' Elément de VSComboBox portant une clé (SelectedKey) et un texte affiché.
''' </summary>
Friend Class VSComboItem
    Friend ReadOnly Key As String
    Private ReadOnly _Texte As String

    Friend Sub New(ByVal p_Key As String, ByVal p_Texte As String)
        Key = p_Key
        _Texte = p_Texte
    End Sub

    Public Overrides Function ToString() As String
        Return _Texte
    End Function
End Class

''' <summary>
''' Liste des langues de l'application ; SelectedKey est le code de la langue ("fr", "en").
''' </summary>
Public Class VSLanguageBox
    Inherits VSComboBox

    Public Sub New()
        Items.Add(New VSComboItem("fr", "Français"))
        Items.Add(New VSComboItem("en", "English"))
    End Sub
End Class
