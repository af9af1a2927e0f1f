''' <summary>
''' Produit décrit par la fenêtre "A propos".
''' </summary>
Public Class claLicenceManager
    Public Property Nom_Produit As String = ""
    Public Property Nom_Version As String = ""
    ''' <summary>
    ''' Shown only when the form is built with p_Afficher_Licence set, as "Licence : N partie(s)".
    ''' </summary>
    Public Property LIC_NbParties As Integer
End Class

''' <summary>
''' Fenêtre "A propos" : logo, produit, version, copyright et liens (DicUrl : libellé -> adresse).
''' p_Afficher_Licence ajoute le nombre de parties de la licence.
''' </summary>
Public Class frmAProposDe
    Inherits Form

    Private ReadOnly _Licence As claLicenceManager
    Private ReadOnly _Afficher_Licence As Boolean

    Public Property Texte_Copyright As String = ""
    ''' <summary>
    ''' Each entry becomes one LinkLabel captioned "key : value"; the value is kept in the label's
    ''' Tag and opened on click.
    ''' </summary>
    Public Property DicUrl As New Dictionary(Of String, String)
    Public Property Logo As Image
    Public Property IconPng As Image

    ''' <summary>
    ''' Only stores the licence and the flag and sets fixed-dialog behaviour; the controls are built
    ''' in OnLoad, so Logo, IconPng, DicUrl and Texte_Copyright must be set before the form is
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal p_Licence As claLicenceManager, ByVal p_Afficher_Licence As Boolean)
        _Licence = p_Licence
        _Afficher_Licence = p_Afficher_Licence
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(420, 300)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Text = "A propos de " & _Licence.Nom_Produit
        ' IconPng is redrawn as a 32x32 bitmap and its icon handle becomes the window icon.
        If IconPng IsNot Nothing Then Icon = Icon.FromHandle(New Bitmap(IconPng, 32, 32).GetHicon())
        ' TopDown flow with WrapContents off stacks every control in one column, in the order they
        ' are added below.
        Dim lPanneau As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(12), .WrapContents = False}
        If Logo IsNot Nothing Then lPanneau.Controls.Add(New PictureBox With {.Image = Logo, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(64, 64)})
        lPanneau.Controls.Add(New Label With {.AutoSize = True, .Font = New Font(Font, FontStyle.Bold), .Text = _Licence.Nom_Produit})
        lPanneau.Controls.Add(New Label With {.AutoSize = True, .Text = "Version " & _Licence.Nom_Version})
        lPanneau.Controls.Add(New Label With {.AutoSize = True, .Text = "Copyright © " & Texte_Copyright})
        If _Afficher_Licence Then lPanneau.Controls.Add(New Label With {.AutoSize = True, .Text = "Licence : " & _Licence.LIC_NbParties & " partie(s)"})
        For Each lLien As KeyValuePair(Of String, String) In DicUrl
            Dim lLabel As New LinkLabel With {.AutoSize = True, .Text = lLien.Key & " : " & lLien.Value, .Tag = lLien.Value}
            AddHandler lLabel.LinkClicked, AddressOf f_Lien_Clic
            lPanneau.Controls.Add(lLabel)
        Next
        ' OK is both AcceptButton and CancelButton, so Enter and Escape both close the dialog with
        ' DialogResult.OK.
        Dim lOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        lPanneau.Controls.Add(lOK)
        AcceptButton = lOK
        CancelButton = lOK
        Controls.Add(lPanneau)
        ' The base OnLoad runs after the panel is filled, so Load handlers see the finished
        ' layout.
        MyBase.OnLoad(e)
    End Sub

    Private Sub f_Lien_Clic(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Dim lAdresse As String = CStr(CType(sender, LinkLabel).Tag)
        Try
            Process.Start(If(lAdresse.Contains("://"), lAdresse, "http://" & lAdresse))
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
