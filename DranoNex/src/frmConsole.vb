' Shows the messages queued by a server object in a one-column list, with an icon picked from each
' message's first character. The constructor localises the captions and builds the column.
' Formulaire_Configurer must then be called with the server before any refresh, because the
' display, clear and verbose paths all read its queue. The queue is locked while it is copied or
' cleared, and the list is rebuilt from scratch on every refresh.
Imports CalreVo.Kernel

Public Class frmConsole

    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _Formulaire_charge As Boolean = False

    Private _oServeurVMC As claServeurVMC

    Public Sub New(ByVal p_bag As claBag)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        _oBag = p_bag
        _oLocal = _oBag.Local

        Formulaire_Localiser()
        Grille_Creation_colonnes()


    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Escape closes the window; no other key is handled here.
        If e.KeyCode = Keys.Escape Then ' ESC
            Me.Close()
        End If

    End Sub

    Private Sub Formulaire_Localiser()
        Me.Text = _oLocal.GetText(Asy.IdRes, "_#0292", "Console %1 SERVEUR", New String() {"DranoNex"})
        btn_Effacer.Text = _oLocal.GetText(Asy.IdRes, "_#0293", "Effacer")
        btn_Rafraichir.Text = _oLocal.GetText(Asy.IdRes, "_#0294", "Rafraîchir")
        btn_Copier.Text = _oLocal.GetText(Asy.IdRes, "_#0361", "Copier")
        btn_Annuler.Text = _oLocal.GetText(Asy.IdRes, "_#0008", "Fermer")
        btn_Journal.Text = _oLocal.GetText(Asy.IdRes, "_#0362", "Ouvrir journal complet")
        ' The status bar shows the GUID of the running instance.
        bar_Status_pan_0.Text = _oLocal.GetText(Asy.IdRes, "_#0000", "Id instance : %1", New String() {_oBag.GlobalInfo.GUID})

    End Sub

    ''' <summary>
    ''' The server must be stored before f_Voir_Messages_Serveur runs, since that method reads its
    ''' queue.
    ''' </summary>
    Public Sub Formulaire_Configurer(ByVal p_Serveur As claServeurVMC)
        Formulaire_Agencer()
        Me._oServeurVMC = p_Serveur
        f_Voir_Messages_Serveur()
    End Sub

    Private Sub Formulaire_Agencer()

        ' The button caption names the opposite of the current trace setting, so it is re-read
        ' after every toggle.
        If _oBag.UserGlobalSettings.Mode_Trace Then
            btn_Verbeux.Text = _oLocal.GetText(Asy.IdRes, "_#0363", "Désactiver mode verbeux")
        Else
            btn_Verbeux.Text = _oLocal.GetText(Asy.IdRes, "_#0364", "Activer mode verbeux")
        End If
    End Sub

    Private Sub Grille_Creation_colonnes()

        ' The width of 1000 lets long messages show unclipped; the header text is set on each
        ' refresh.
        Me.lvw_Messages.Columns.Add("-", 1000, HorizontalAlignment.Left)

    End Sub

    Public Sub f_Voir_Messages_Serveur()

        Dim i As Integer = 0
        Dim itm As New ListViewItem()

        Dim iImage As Integer
        Dim ittr As System.Collections.IEnumerator
        Dim Data As String
        Dim arrMessages As New ArrayList()

        Me.lvw_Messages.SuspendLayout()
        Me.lvw_Messages.Items.Clear()

        Me.lvw_Messages.Columns(0).Text = _oLocal.GetText(Asy.IdRes, "_#0295", "Messages du serveur")

        ' An empty queue leaves the list cleared, with only the header updated.
        If _oServeurVMC.Queue_Messages.Count = 0 Then
        Else

            Try

                ' The server's threads add to the queue while it is copied: it is locked meanwhile.
                SyncLock _oServeurVMC.Queue_Messages
                ittr = _oServeurVMC.Queue_Messages.GetEnumerator()
                While ittr.MoveNext()
                    Data = CStr(ittr.Current)
                    arrMessages.Add(Data)
                End While
                End SyncLock

                ' Items are built from the copy outside the lock, so the server threads are
                ' blocked only while the strings are copied.
                For i = 0 To arrMessages.Count - 1 Step 1
                    itm = New ListViewItem()
                    itm.Text = f_Decompacter_Message(CStr(arrMessages.Item(i)), iImage)
                    itm.ImageIndex = iImage
                    Me.lvw_Messages.Items.Add(itm)

                Next
                ' After the loop itm is the last message added, so the list scrolls to the newest
                ' entry.
                If itm IsNot Nothing Then
                    itm.EnsureVisible()
                End If

            Catch

                lvw_Messages.Items.Clear()
                lvw_Messages.Columns(0).Text = _oLocal.GetText(Asy.IdRes, "_#0295", "Messages du serveur")

            End Try

        End If

        Me.lvw_Messages.ResumeLayout()

    End Sub

    ''' <summary>
    ''' The first character is a type marker and is dropped from the text. For example "!abc&gt;def"
    ''' gives icon 1 and "abc &gt; def", and "Ahost&gt;$" gives icon 3 and "host &gt; Serveur
    ''' démarré". A message shorter than 2 characters leaves p_ImageIndex unchanged, so in the
    ''' refresh loop it keeps the previous message's icon, or 0.
    ''' </summary>
    Private Function f_Decompacter_Message(ByVal p_Message As String,
                                           ByRef p_ImageIndex As Integer) As String

        If p_Message.Length < 2 Then
            Return p_Message

        Else
            ' Langue TEMPORAIRE avant localisation des messages serveur
            ' (au delà de 2 caractères pour savoir s'il s'agit du message 'ERROR_')
            If p_Message.StartsWith("ERROR_") Then
                ' "ERROR_X" becomes "?ERROR_X", taking the error icon, and keeps its full text
                ' once the marker is stripped.
                p_Message = "?" & p_Message
            End If

            If p_Message.StartsWith("A") Then 'Application
                p_ImageIndex = 3
            ElseIf p_Message.StartsWith("?") Then 'Erreur
                p_ImageIndex = 2
            ElseIf p_Message.StartsWith("!") Then 'Warning
                p_ImageIndex = 1
            Else
                p_ImageIndex = 0
            End If

            Dim sData As String = p_Message.Substring(1)
            ' A "<" right after the marker is also removed, and such messages skip the ">$"
            ' substitution.
            If sData.StartsWith("<") Then
                sData = sData.Substring(1)
            Else
                If sData.IndexOf(">$") > -1 Then
                    sData = sData.Replace(">$", ">") & _oLocal.GetText(Asy.IdRes, "_#0296", "Serveur démarré")
                End If

            End If

            sData = sData.Replace(">", " > ")

            Return sData

        End If

    End Function

    Private Sub btn_Copier_Click(sender As Object, e As System.EventArgs) Handles btn_Copier.Click

        Dim SS As String = ""
        For Each itm As ListViewItem In Me.lvw_Messages.Items
            SS &= itm.Text & vbCrLf
        Next
        ' Each line ends with CRLF; an empty list puts an empty string on the clipboard.
        Clipboard.SetDataObject(SS)

    End Sub

    Private Sub btn_Rafraichir_Click(sender As Object, e As System.EventArgs) Handles btn_Rafraichir.Click

        f_Voir_Messages_Serveur()

    End Sub

    Private Sub btn_Effacer_Click(sender As Object, e As System.EventArgs) Handles btn_Effacer.Click

        ' The queue is cleared under the same lock used when copying it, so the server threads
        ' cannot add to it mid-clear.
        SyncLock Me._oServeurVMC.Queue_Messages
            Me._oServeurVMC.Queue_Messages.Clear()
        End SyncLock
        f_Voir_Messages_Serveur()
    End Sub

    Private Sub btn_Journal_Click(sender As Object, e As System.EventArgs) Handles btn_Journal.Click

        Me._oBag.Journal.AfficherJournal()

    End Sub

    Private Sub btn_Verbeux_Click(sender As Object, e As System.EventArgs) Handles btn_Verbeux.Click

        ' The toggle is done by the main form; the caption and list are then refreshed to match
        ' the new mode.
        frmMain.DefInstance.Action_Basculer_Mode_Trace()

        Formulaire_Agencer()
        Me.f_Voir_Messages_Serveur()

    End Sub

    Private Sub btn_Annuler_Click(sender As System.Object, e As System.EventArgs) Handles btn_Annuler.Click

        Me.Close()

    End Sub

End Class
