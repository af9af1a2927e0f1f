Imports System.IO
Imports System.Threading

''' <summary>
''' The folder observer (claObservateur): a new file handed to the PDF reader, the purge of old
''' files, a row with an unknown printer skipped. A watched row needs the CUPS printer "PDF"
''' (stubs/PdfReaderStandIn/setup-cups.sh).
''' </summary>
Public Class ObservateurTests
    Implements IDisposable

    Private ReadOnly _Racine As String = Path.Combine(Path.GetTempPath(), "obs_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly _Repertoire As String = Path.Combine(_Racine, "surveille")

    Public Sub New()
        Directory.CreateDirectory(_Repertoire)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_Racine, True)
    End Sub

    ''' <summary>
    ''' A bag whose observer settings hold one row (number 7, mask *.pdf) for the watched folder and
    ''' the given printer; nothing is saved.
    ''' </summary>
    Private Function f_Bag(ByVal p_Imprimante As String) As claBag
        Dim w_Bag As New claBag
        Dim w_Table = w_Bag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur
        w_Table.Clear()
        Dim w_Row = w_Table.NewdtConfigObservateurRow()
        w_Row.num_config = 7
        w_Row.directory = _Repertoire
        w_Row.file_mask = "*.pdf"
        w_Row.printer_name = p_Imprimante
        w_Table.AdddtConfigObservateurRow(w_Row)
        Return w_Bag
    End Function

    <Fact>
    Public Sub Nouveau_Fichier_Passe_Une_Fois_Au_Lecteur_PDF()
        ' The reader: a script that writes down each command line it gets, one line per run.
        Dim w_Trace As String = Path.Combine(_Racine, "lecteur.txt")
        Dim w_Lecteur As String = Path.Combine(_Racine, "lecteur.sh")
        File.WriteAllText(w_Lecteur, "#!/bin/sh" & vbLf & "echo ""$1|$2|$3"" >> '" & w_Trace & "'" & vbLf)
        Process.Start("chmod", "+x " & w_Lecteur).WaitForExit()
        Dim w_Bag As claBag = f_Bag("PDF")
        w_Bag.UserGlobalSettings.Observateur_PDFReader_Path = w_Lecteur
        Dim w_Observateur As New claObservateur(w_Bag)
        Dim w_Erreurs As New List(Of String)
        AddHandler w_Observateur.SendMessage, Sub(s As Object, ByRef e As VMCMessageEventArgs)
                                                  If e.Niveau = "?" Then SyncLock w_Erreurs : w_Erreurs.Add(e.Message) : End SyncLock
                                              End Sub
        w_Observateur.Demarrer_Surveillance()
        Try
            ' Two files arriving together are each printed.
            Dim w_Fichier As String = Path.Combine(_Repertoire, "a.pdf")
            Dim w_Second As String = Path.Combine(_Repertoire, "c.pdf")
            File.WriteAllText(w_Fichier, "%PDF-1.4")
            File.WriteAllText(w_Second, "%PDF-1.4")
            File.WriteAllText(Path.Combine(_Repertoire, "b.txt"), "hors masque")
            Dim w_Limite As Date = Now.AddSeconds(20)
            While Not (File.Exists(w_Trace) AndAlso File.ReadAllLines(w_Trace).Length >= 2) AndAlso Now < w_Limite
                Thread.Sleep(200)
            End While
            ' Time for a further, unwanted run to show.
            Thread.Sleep(3000)
            Assert.Equal({"/t|" & w_Fichier & "|PDF", "/t|" & w_Second & "|PDF"}, File.ReadAllLines(w_Trace).OrderBy(Function(l) l))

            ' A reader that cannot be started is reported.
            w_Bag.UserGlobalSettings.Observateur_PDFReader_Path = Path.Combine(_Racine, "absent.sh")
            Dim w_Troisieme As String = Path.Combine(_Repertoire, "d.pdf")
            File.WriteAllText(w_Troisieme, "%PDF-1.4")
            w_Limite = Now.AddSeconds(20)
            While w_Erreurs.Count = 0 AndAlso Now < w_Limite
                Thread.Sleep(200)
            End While
            Assert.StartsWith("[Observateur] Erreur au lancement de l'impression du fichier : " & w_Troisieme, Assert.Single(w_Erreurs))
        Finally
            w_Observateur.Arreter_Surveillance()
        End Try
    End Sub

    <Fact>
    Public Sub Purge_Supprime_Seulement_Les_Fichiers_Du_Masque_Crees_Il_Y_A_Plus_D_Un_Jour()
        Dim w_Nouveau As String = Path.Combine(_Repertoire, "nouveau.pdf")
        Dim w_Ancien As String = Path.Combine(_Repertoire, "ancien.pdf")
        Dim w_Autre As String = Path.Combine(_Repertoire, "ancien.txt")
        For Each w_Fichier As String In {w_Nouveau, w_Ancien, w_Autre}
            File.WriteAllText(w_Fichier, "x")
        Next
        For Each w_Fichier As String In {w_Ancien, w_Autre}
            ' Linux has no settable creation time: Mono ignores SetCreationTime there and reads the
            ' creation time as the earlier of the change and modification times, so the
            ' modification time is set back too.
            File.SetCreationTime(w_Fichier, Now.AddDays(-2))
            File.SetLastWriteTime(w_Fichier, Now.AddDays(-2))
        Next
        Dim w_Observateur As New claObservateur(f_Bag("PDF"))
        w_Observateur.Purger_Repertoires()
        Assert.False(File.Exists(w_Ancien))
        Assert.True(File.Exists(w_Nouveau))
        Assert.True(File.Exists(w_Autre))
    End Sub

    <Fact>
    Public Sub Ligne_Avec_Imprimante_Inconnue_Est_Signalee_Et_Ignoree()
        Dim w_Messages As New List(Of VMCMessageEventArgs)
        Dim w_Observateur As New claObservateur(f_Bag("ImprimanteInconnue"))
        AddHandler w_Observateur.SendMessage, Sub(s As Object, ByRef e As VMCMessageEventArgs)
                                                  SyncLock w_Messages
                                                      w_Messages.Add(e)
                                                  End SyncLock
                                              End Sub
        w_Observateur.Demarrer_Surveillance()
        w_Observateur.Arreter_Surveillance()
        Dim w_Erreur = w_Messages.Single(Function(m) m.Niveau = "?")
        Assert.Equal("[Observateur] Erreur Config #7 : Imprimante inconnue : ImprimanteInconnue", w_Erreur.Message)
        Assert.DoesNotContain(w_Messages, Function(m) m.Message.Contains("Config #7 : Répertoire ="))
    End Sub

End Class
