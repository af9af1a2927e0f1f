''' <summary>
''' Test screen that sends each editor line to the server's protocol handler, plus a small text/RTF
''' editor for the command lines.
''' </summary>
Public Class frmTestProtocole

    Private _Info_Fichier As System.IO.DirectoryInfo
    Private _Path_Fichier As String
    Public _oBag As DranoNex.claBag
    ''' <summary>
    ''' Both fields must be assigned by the caller before GO is clicked, because Test_Export uses
    ''' them directly.
    ''' </summary>
    Public _oServeurVMC As DranoNex.claServeurVMC

    'Exécution du protocole
    Private Sub Test_Export()
        Dim Ligne As String = ""
        ' Built up front so the checks after the loop still have a dialogue when the editor holds
        ' no lines; in that case it was never passed to Format_Reponse_Serveur.
        Dim DI As DranoNex.claDialogue = New DranoNex.claDialogue("")

        ' One handler is built for the whole run and reused for every line.
        Dim o As DranoNex.claProtocoleServeurVMC = New DranoNex.claProtocoleServeurVMC(_oBag, _oServeurVMC)

        For Each Ligne In txt_Editeur.Lines
            ' Each line is traced before it is processed, so the trace ends with the line that
            ' stopped the run.
            _oServeurVMC.Console_Ecrire_Trace("TEST:" + Ligne)
            DI = New DranoNex.claDialogue(Ligne)
            o.Format_Reponse_Serveur(DI)

            ' Only the exact reply "0OK_000#" lets the run continue; any other reply stops it, and
            ' DI then holds that line's result.
            If DI.Reponse_Serveur <> "0OK_000#" Then Exit For

        Next

        ' Here a reply counts as success if it contains "OK" anywhere, so a line that stopped the
        ' loop with another OK reply shows no message.
        If DI.Reponse_Serveur.Contains("OK") = False Then
            MsgBox(DI.Reponse_Serveur + vbCrLf + DI.Message_Console)
        Else
            ' Deferred processing is run only for the last line processed, and only when its code
            ' is "101".
            If DI.Traitement_Differe = "101" Then
                DI = New DranoNex.claDialogue(DI.Traitement_Differe)
                o.Executer_Traitement_Differe(DI)
                If DI.Message_Console.Length > 0 Then
                    MsgBox(DI.Reponse_Serveur + vbCrLf + DI.Message_Console)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty path sends the next Enregistrer through Enregistrer sous.
    ''' </summary>
    Private Sub Fichier_Nouveau()
        Me.txt_Editeur.Text = ""
        _Path_Fichier = ""
        _Info_Fichier = Nothing
    End Sub
    Public Sub Fichier_Ouvrir()
        'Déclarer une variable pour récupérer les informations
        'que retournera OpenFileDialog
        Dim Boite_Dialogue_Ouvrir As New OpenFileDialog

        Try
            'Déclaration d'une variable pour des commodités
            With Boite_Dialogue_Ouvrir
                'Vérifier l'existence du fichier avant de continuer
                .CheckFileExists = True

                'Vérifier que le chemin existe
                .CheckPathExists = True

                'Extention par défault à utiliser
                ' si l'utilisateur ne donne pas d'extension
                .DefaultExt = "txt"

                'Déterminer les vrais chemins vers les
                ' fichiers, plutôt que de passer par les 
                ' raccourcis Windows (.lnk)
                .DereferenceLinks = True

                'Filtres selon les extensions des fichiers
                .Filter = "Document texte (*.txt)|*.txt|Document au format RTF (*.rtf)|*.rtf|Tous les documents (*.*)|*.*"

                'N'accepter la sélection que d'un seul fichier
                .Multiselect = False

                'Restaurer la bonne mémoire du répertoire
                ' initial lorsque la boîte de dialogue est 
                ' fermée
                .RestoreDirectory = True

                'Ne pas afficher le bouton d'aide
                .ShowHelp = False

                'Ne pas afficher le bouton "lecture seule"
                .ShowReadOnly = False

                'Ne pas cocher le bouton "lecture seule"
                'par défaut
                .ReadOnlyChecked = False

                'Titre de la boîte de dialogue
                .Title = "Choisir un fichier à ouvrir..."

                'Vérifier la validité du nom de fichier
                .ValidateNames = True

                'Afficher la boîte de dialogue
                If .ShowDialog() = DialogResult.OK Then
                    Try
                        ' The file is checked again after the dialog, since it may be gone by the
                        ' time it is read.
                        If My.Computer.FileSystem.FileExists(Boite_Dialogue_Ouvrir.FileName) Then
                            ' Only Extension and Name are read from this object.
                            _Info_Fichier = New System.IO.DirectoryInfo(Boite_Dialogue_Ouvrir.FileName)
                            ' The comparison is case-sensitive, so a file ending in ".TXT" falls
                            ' to the unrecognised-format branch.
                            If _Info_Fichier.Extension = ".txt" Then
                                Me.txt_Editeur.Text = My.Computer.FileSystem.ReadAllText(.FileName)
                                ' The path is kept only for a recognised format; otherwise the
                                ' previous path and editor content stay as they were.
                                _Path_Fichier = Boite_Dialogue_Ouvrir.FileName
                                Me.Text = _Info_Fichier.Name
                            ElseIf _Info_Fichier.Extension = ".rtf" Then
                                'C'est du RichText
                                Me.txt_Editeur.LoadFile(Boite_Dialogue_Ouvrir.FileName)
                                _Path_Fichier = Boite_Dialogue_Ouvrir.FileName
                                Me.Text = _Info_Fichier.Name
                            Else
                                ' ...inutile de tenter d'ouvrir un format non reconnu...
                                MessageBox.Show("Ce format de fichier ne peut être ouvert, désolé", "Attention ...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Catch Ex As Exception
                        Throw Ex
                    End Try
                End If

            End With
        Catch Ex As Exception
            'Gestion d'erreur
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Public Sub Fichier_Enregistrer()
        Dim Ext As String

        ' No path yet means the user must choose one first.
        If _Path_Fichier <> "" Then
            ' si c'est déjà été enregistré...
            Try
                ' A file deleted since it was opened is not recreated here; the user must use
                ' Enregistrer sous.
                If My.Computer.FileSystem.FileExists(_Path_Fichier) Then
                    _Info_Fichier = New System.IO.DirectoryInfo(_Path_Fichier)
                    Ext = _Info_Fichier.Extension
                    ' The extension of the stored path decides the format, so saving to a .txt
                    ' file writes plain text and drops any formatting.
                    Select Case Ext
                        Case ".txt"

                            Try
                                'Enregistrer le contenu du RichTextBox dans
                                ' le fichier choisi par l'utilisateur.
                                My.Computer.FileSystem.WriteAllText(_Path_Fichier, Me.txt_Editeur.Text, False)

                                Me.Text = _Info_Fichier.Name
                                MsgBox("Fichier enregistré.", MsgBoxStyle.OkOnly)
                            Catch Ex As Exception
                                MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                            End Try
                        Case ".rtf"
                            Try
                                ' SaveFile with only a path writes rich text.
                                Me.txt_Editeur.SaveFile(_Path_Fichier)
                                Me.Text = _Info_Fichier.Name
                                MsgBox("Fichier enregistré.", MsgBoxStyle.OkOnly)
                            Catch Ex As Exception
                                MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                            End Try
                        Case Else
                            MessageBox.Show("format fichier non reconnu")
                    End Select
                Else
                    MessageBox.Show("le fichier n'existe pas ou a été supprimé, sélectionner Enregistrer sous pour resauvegarder le fichier")
                End If
            Catch Ex As Exception
                Throw Ex
            End Try
        Else
            ' on choisit le nom du fichier
            Fichier_Enregistrer_Sous()
        End If
    End Sub

    Public Sub Fichier_Enregistrer_Sous()

        Dim bdEnregistrerSous As New SaveFileDialog
        Dim Ext As String

        'configurer la boîte de dialogue
        Try
            With bdEnregistrerSous
                'Ajouter automatique l'extension de fichier
                .AddExtension = True

                'Vérifier le nom du fichier
                .CheckPathExists = True

                'Configurer
                .CreatePrompt = False

                'Avertir en cas d'écriture par dessus
                ' un fichier déjà existant
                .OverwritePrompt = True

                'Vérifie la validité du nom de fichier
                .ValidateNames = True

                'Ne pas vérifier l'existence du fichier
                ' pour pouvoir le créer plus loin...
                .CheckFileExists = False

                'Ne pas vérifier que le chemin de fichier
                ' appartient à un dossier existant
                .CheckPathExists = False

                'Utiliser les vrais chemins de fichiers,
                ' pas les raccourcis Windows
                .DereferenceLinks = True

                'Filtres habituels
                .Filter = "Document texte (*.txt)|*.txt|Document au format RTF (*.rtf)|*.rtf|Tous les documents (*.*)|*.*"

                'Ne pas restaurer le répertoire initial
                .RestoreDirectory = False

                'Protéger notre curiosité naturelle masochiste
                .ShowHelp = False

                'Titre
                .Title = "Sauvergarder sous..."

                .ValidateNames = True

                'Affichages
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'Obtenir l'extension, on va vérifier que 
                    ' c'est bien un fichier que notre contrôle 
                    ' sait reconnaître
                    Try
                        ' The chosen name's extension decides the format; with "Tous les
                        ' documents" and any other extension nothing is written and the previous
                        ' path is kept.
                        _Info_Fichier = New System.IO.DirectoryInfo(bdEnregistrerSous.FileName)
                        Ext = _Info_Fichier.Extension
                        Select Case Ext
                            Case ".txt"

                                'Enregistrer le contenu du RichTextBox dans
                                ' le fichier choisi par l'utilisateur.
                                Try
                                    My.Computer.FileSystem.WriteAllText(.FileName, Me.txt_Editeur.Text, False)
                                    ' The path is recorded only after the write succeeds, so a
                                    ' failed write leaves the previous target in place.
                                    _Path_Fichier = bdEnregistrerSous.FileName
                                    Me.Text = _Info_Fichier.Name
                                Catch Ex As Exception
                                    MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                                End Try

                            Case ".rtf"
                                'rich text format. On enregistre
                                Try
                                    ' SaveFile with only a path writes rich text, which matches
                                    ' the .rtf extension.
                                    Me.txt_Editeur.SaveFile(bdEnregistrerSous.FileName)
                                    _Path_Fichier = bdEnregistrerSous.FileName
                                    Me.Text = _Info_Fichier.Name
                                Catch Ex As Exception
                                    MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
                                End Try

                            Case Else
                                'Ce format n'existe pas!
                                MessageBox.Show("format fichier non reconnu", "Attention ...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Select
                    Catch Ex As Exception
                        Throw Ex
                    End Try
                End If

            End With
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    Public Sub Edition_Annuler()
        Try
            Me.txt_Editeur.Undo()
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub Edition_Retablir()
        Try
            Me.txt_Editeur.Redo()
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub Edition_Couper()
        Try
            'Ici, on vérifie qu'il y a une sélection de texte
            ' car sinon, l'opération... ne sert à rien
            If Me.txt_Editeur.SelectionLength > 0 Then
                Me.txt_Editeur.Cut()
            End If
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub Edition_Copier()
        Try
            Me.txt_Editeur.Copy()
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub Edition_Coller()
        Try
            Me.txt_Editeur.Paste()
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub Edition_selectionner_tout()
        Try
            Me.txt_Editeur.SelectAll()
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub indenter()
        Try
            ' Each step moves the selection by 30 pixels.
            Me.txt_Editeur.SelectionIndent += 30
        Catch Ex As Exception
        End Try
    End Sub
    Public Sub deindenter()
        Try
            ' At zero indentation nothing is removed.
            If Me.txt_Editeur.SelectionIndent <> 0 Then
                Me.txt_Editeur.SelectionIndent -= 30
            End If
        Catch Ex As Exception
        End Try
    End Sub
    Private Sub ts_btn_Nouveau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Nouveau.Click
        Fichier_Nouveau()
    End Sub

    ''' <summary>
    ''' The form opens on an empty document with no file path.
    ''' </summary>
    Private Sub frmTestProtocole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fichier_Nouveau()
    End Sub
    Private Sub ts_btn_Ouvrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Ouvrir.Click
        Fichier_Ouvrir()
    End Sub

    Private Sub ts_btn_Enregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Enregistrer.Click
        Fichier_Enregistrer()
    End Sub

    Private Sub ts_btn_EnregistrerSous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_EnregistrerSous.Click
        Fichier_Enregistrer_Sous()
    End Sub

    Private Sub ts_btn_Couper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Couper.Click
        Edition_Couper()
    End Sub

    Private Sub ts_btn_Copier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Copier.Click
        Edition_Copier()
    End Sub

    Private Sub ts_btn_Coller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Coller.Click
        Edition_Coller()
    End Sub

    Private Sub ts_btn_Annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Annuler.Click
        Edition_Annuler()
    End Sub

    Private Sub ts_btn_Retablir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_btn_Retablir.Click
        Edition_Retablir()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Test_Export()
    End Sub
End Class
