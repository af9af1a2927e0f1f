Imports System.IO

''' <summary>
''' Journal d'activité : un fichier texte, une ligne datée par message
''' ("2025-01-31 14:05:09 [I] message", [W] pour un avertissement), dans le dossier de
''' l'utilisateur : Get_UserAppData_Path()/&lt;application&gt;.journal.txt. Le fichier naît au premier
''' message. Utilisable depuis plusieurs threads.
''' </summary>
Public Class ClaJournal

    Private ReadOnly _Verrou As New Object

    Public ReadOnly Property CheminFichier As String

    Public Sub New(ByVal p_Nom_Application As String)
        _CheminFichier = Path.Combine(claXmlIniManager.Get_UserAppData_Path(), p_Nom_Application & ".journal.txt")
    End Sub

    Public Sub AjouterInfo(ByVal p_Message As String)
        f_Ajouter("I", p_Message)
    End Sub

    Public Sub AjouterWarning(ByVal p_Message As String)
        f_Ajouter("W", p_Message)
    End Sub

    ''' <summary>
    ''' Ouvre le journal dans une fenêtre de lecture.
    ''' </summary>
    Public Sub AfficherJournal()
        Dim lTexte As String
        SyncLock _Verrou
            lTexte = If(File.Exists(_CheminFichier), File.ReadAllText(_CheminFichier), "")
        End SyncLock
        Dim lFenetre As New Form With {.Text = _CheminFichier, .Size = New Size(900, 600), .StartPosition = FormStartPosition.CenterScreen}
        Dim lZone As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                       .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .Text = lTexte}
        lFenetre.Controls.Add(lZone)
        lFenetre.Show()
        lZone.SelectionStart = lTexte.Length
        lZone.ScrollToCaret()
    End Sub

    Private Sub f_Ajouter(ByVal p_Niveau As String, ByVal p_Message As String)
        SyncLock _Verrou
            Directory.CreateDirectory(Path.GetDirectoryName(_CheminFichier))
            File.AppendAllText(_CheminFichier, Now.ToString("yyyy-MM-dd HH:mm:ss") & " [" & p_Niveau & "] " & p_Message & Environment.NewLine)
        End SyncLock
    End Sub

End Class
