''' <summary>
''' Exemple de la bibliothèque CalreVo.Controls : une zone de saisie (VSTextBox) et une zone
''' d'adresse électronique (VSEmailTextBox), vérifiée quand l'utilisateur la quitte.
''' </summary>
Public Class frmExemple
    Inherits Form

    Friend WithEvents txt_Nom As New VSTextBox
    Friend WithEvents txt_eMail As New VSEmailTextBox
    Private lbl_Etat As New Label
    Private WithEvents btn_Fermer As New Button

    Public Sub New()
        Text = "CalreVo.Controls - exemple"
        ClientSize = New Size(420, 120)
        txt_Nom.SetBounds(10, 10, 400, 20)
        txt_Nom.LabelText = "Nom"
        ' With no right buttons shown, the layout gives the 400-pixel control a 260-pixel box at
        ' its right edge and leaves 400 - 260 - 3 = 137 pixels for the label.
        txt_Nom.BoxWidth = 260
        txt_eMail.SetBounds(10, 40, 400, 20)
        txt_eMail.LabelText = "Adresse e-mail"
        txt_eMail.BoxWidth = 260
        lbl_Etat.SetBounds(10, 70, 400, 20)
        btn_Fermer.SetBounds(335, 90, 75, 23)
        btn_Fermer.Text = "Fermer"
        ' The order added here is the tab order, so Tab moves from the name to the e-mail to the
        ' button.
        Controls.AddRange(New Control() {txt_Nom, txt_eMail, lbl_Etat, btn_Fermer})
    End Sub

    Private Sub txt_eMail_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txt_eMail.Validated
        ' This runs only after the e-mail entry has passed its check, so BoxText is the accepted
        ' address.
        lbl_Etat.Text = "Adresse acceptée : " & txt_eMail.BoxText
    End Sub

    Private Sub btn_Fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Fermer.Click
        Close()
    End Sub

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for dialogs and the clipboard.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        Application.Run(New frmExemple())
    End Sub

End Class
