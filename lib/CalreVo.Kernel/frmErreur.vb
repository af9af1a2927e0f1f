''' <summary>
''' Fenêtre d'une erreur non traitée : le message, le détail (rapport à copier pour l'administrateur)
''' et le choix de continuer (DialogResult.Ignore) ou d'arrêter le programme (DialogResult.Abort).
''' </summary>
Public Class frmErreur
    Inherits Form

    ''' <summary>
    ''' These values only feed the title and the detail report built by Formulaire_Configurer.
    ''' SmtpServer and SmtpPort appear there as text alone.
    ''' </summary>
    Public Property AppName As String = ""
    Public Property Version As String = ""
    Public Property Organisation As String = ""
    Public Property SmtpServer As String = ""
    Public Property SmtpPort As Integer
    Public Property AdminName As String = ""
    Public Property AdminEmail As String = ""
    Public Property UserName As String = ""
    Public Property UserEmail As String = ""

    Private ReadOnly lbl_Message As New Label With {.Dock = DockStyle.Top, .Height = 60, .Padding = New Padding(8)}
    Private ReadOnly txt_Detail As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .TabStop = False}
    ''' <summary>
    ''' Each button carries its DialogResult, so a click closes a ShowDialog call with Ignore or
    ''' Abort, and the caller acts on it.
    ''' </summary>
    Private ReadOnly btn_Continuer As New Button With {.Text = "Continuer", .DialogResult = DialogResult.Ignore, .Width = 150}
    Private ReadOnly btn_Arreter As New Button With {.Text = "Arrêter l'application", .DialogResult = DialogResult.Abort, .Width = 150}

    Public Sub New()
        Dim lBoutons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        ' RightToLeft flow puts btn_Arreter at the far right, with btn_Continuer to its left.
        lBoutons.Controls.AddRange({btn_Arreter, btn_Continuer})
        ' txt_Detail is added first so it is docked last: the Top label and the Bottom panel take
        ' their edges, and Fill takes the remaining space.
        Controls.AddRange({txt_Detail, lbl_Message, lBoutons})
        Size = New Size(700, 450)
        StartPosition = FormStartPosition.CenterScreen
        ' Enter and Escape both pick Continuer, so a stray key press never stops the application.
        AcceptButton = btn_Continuer
        CancelButton = btn_Continuer
    End Sub

    ''' <summary>
    ''' Prépare l'affichage de l'erreur p_Exception.
    ''' </summary>
    Public Sub Formulaire_Configurer(ByVal p_Exception As Exception)
        ' Reads the properties when called, so they must be set first.
        Text = AppName & " " & Version & " - Erreur"
        lbl_Message.Text = "Une erreur inattendue s'est produite : " & p_Exception.Message & vbCrLf &
                           "Vous pouvez continuer ou arrêter l'application."
        ' Report lines are joined with CR LF, and the local time is in a fixed yyyy-MM-dd HH:mm:ss
        ' format. After a blank line, the exception's ToString adds its type, message and stack
        ' trace.
        txt_Detail.Text = String.Join(vbCrLf, {
            "Application  : " & AppName & " " & Version,
            "Date         : " & Now.ToString("yyyy-MM-dd HH:mm:ss"),
            "Organisation : " & Organisation,
            "Utilisateur  : " & UserName & " <" & UserEmail & ">",
            "Administrateur : " & AdminName & " <" & AdminEmail & ">",
            "SMTP         : " & SmtpServer & ":" & SmtpPort,
            "", p_Exception.ToString})
    End Sub

End Class
