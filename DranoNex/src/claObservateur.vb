' Watches the configured folders and sends each new file that matches a row's mask to an external
' reader started with a print command for that row's printer, and deletes files in those folders
' that were created more than a day ago. Demarrer_Surveillance starts a thread that builds one
' watcher per usable configuration row, then runs the purge on the calling thread. Each Created
' event hands the path to its own BackgroundWorker, which waits for the file size to settle before
' launching the print. Arreter_Surveillance joins that thread, then disables and disposes the
' watchers it built. Every status and error leaves through SendMessage, which is raised from the
' caller, the watcher callbacks and the worker threads alike.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Drawing.Printing
Imports CalreVo.Kernel

Public Class claObservateur
    ''' <summary>
    ''' Affiche un message à l'application principale
    ''' </summary>
    Public Event SendMessage As VMCMessageEventHandler

    ''' <summary>
    ''' Objet de la classe defini par VMC et contenant des éléments généraux
    ''' comme la localisation ou les settings du user
    ''' </summary>
    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings
    Private _Printers As claPrinters
    ''' <summary>
    ''' Set when watching starts; after a stop it is joined and set back to Nothing.
    ''' </summary>
    Private _Thread As Thread
    ''' <summary>
    ''' Assigned only inside f_thread_Observateur, so it is filled on the watcher thread rather than
    ''' by the caller.
    ''' </summary>
    Private _Watchers As List(Of FileSystemWatcher)

    ''' <summary>
    ''' Prepended to most outgoing messages so the main application can tell where they came from.
    ''' </summary>
    Private Const ctPrefixMsg As String = "[Observateur] "

    ''' <summary>
    ''' Settings are read through the bag each time they are used, so rows changed in the bag take
    ''' effect at the next start or purge.
    ''' </summary>
    Sub New(ByVal p_Bag As claBag)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _Printers = New CalreVo.Kernel.claPrinters
    End Sub

    ''' <summary>
    ''' The second pause lets the watcher thread begin before the purge starts, but the purge does
    ''' not wait for the thread to finish.
    ''' </summary>
    Public Sub Demarrer_Surveillance()
        Threading.Thread.Sleep(1000)
        RaiseEvent SendMessage(Me, New VMCMessageEventArgs("Démarrage de l'Observateur de répertoires", "I", False))
        f_Creation_thread_Surveillance()
        System.Threading.Thread.Sleep(1000)
        Purger_Repertoires()
    End Sub

    Public Sub Arreter_Surveillance()
        Dim Watcher As FileSystemWatcher
        ' The watcher thread may still be building the list (a slow network folder): it is
        ' waited for, so every watcher it adds is released here.
        If _Thread IsNot Nothing Then _Thread.Join()
        For Each Watcher In _Watchers
            Try
                RemoveHandler Watcher.Created, AddressOf f_event_Watcher_Created
            Catch ex As Exception
            End Try
            ' Events are switched off before Dispose so no new Created callback starts;
            ' BackgroundWorkers already started are not tracked here and run to their end.
            Watcher.EnableRaisingEvents = False
            Watcher.Dispose()
            Watcher = Nothing
        Next
        ' After the Join above the thread has already finished, so the Abort inside has nothing
        ' left to stop.
        f_Destruction_thread_Surveillance()
        RaiseEvent SendMessage(Me, New VMCMessageEventArgs("Arrêt de l'Observateur de répertoires", "I", False))
    End Sub

    ''' <summary>
    ''' Walks the same configuration rows as the watcher thread, looking only at top-level files
    ''' that match each row's mask.
    ''' </summary>
    Public Sub Purger_Repertoires()
        Dim NbComptFichDetruits As Integer = 0
        ' Cutoff for the purge: a run at 10:00 deletes a file created at 09:59 the day before and
        ' keeps one created at 10:01 the day before.
        Dim LastCreationTime As DateTime = Now.AddDays(-1)
        RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Purge des répertoires", "I", False))
        Try
            For Each L_Row As dsConfigObservateur0.dtConfigObservateurRow In _oBag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur.Rows
                ' A missing folder is skipped without a message, unlike in f_thread_Observateur.
                If My.Computer.FileSystem.DirectoryExists(L_Row.directory) Then
                    Dim Files As String
                    For Each Files In My.Computer.FileSystem.GetFiles(L_Row.directory, FileIO.SearchOption.SearchTopLevelOnly, L_Row.file_mask)
                        If Not My.Computer.FileSystem.GetFileInfo(Files).CreationTime >= LastCreationTime Then
                            RaiseEvent SendMessage(Me, New VMCMessageEventArgs("suppression de " & Files, "I", False))
                            ' A file that cannot be deleted is reported, and the loop moves on to
                            ' the next file.
                            Try
                                My.Computer.FileSystem.DeleteFile(Files)
                                NbComptFichDetruits += 1
                                RaiseEvent SendMessage(Me, New VMCMessageEventArgs("fichier supprimé", "I", True))
                            Catch ex As Exception
                                RaiseEvent SendMessage(Me, New VMCMessageEventArgs("Erreur suppression fichier " & Files & " :" & vbCrLf & ex.Message, "?", False))
                            End Try
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            RaiseEvent SendMessage(Me, New VMCMessageEventArgs("Erreur boucle purge fichiers : " & vbCrLf & ex.Message, "?", False))
        End Try
        ' The count includes only deletions that succeeded.
        RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & NbComptFichDetruits & " fichiers supprimés", "I", False))
    End Sub

    Private Sub f_Creation_thread_Surveillance()
        Try
            _Thread = New Threading.Thread(AddressOf f_thread_Observateur)
            _Thread.Start()
        Catch ex As exception
            RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Internal Error - Creation_thread_Surveillance", "?", False))
        End Try

    End Sub

    Private Sub f_Destruction_thread_Surveillance()
        Try
            ' Any exception from Abort is ignored, so _Thread is always cleared.
            _Thread.Abort()
        Catch ex As Exception

        End Try
        _Thread = Nothing
    End Sub

    Private Sub f_thread_Observateur()
        ' A fresh list on each start, so a stop and a restart do not reuse watchers that were
        ' disposed.
        _Watchers = New List(Of FileSystemWatcher)
        Dim Watcher As claWatcher
        Dim Printer As claPrinters.Printer
        For Each L_Row As dsConfigObservateur0.dtConfigObservateurRow In _oBag.UserGlobalSettings.dsConfigObservateur.dtConfigObservateur.Rows
            ' A row is watched only if its folder exists and its printer name resolves; otherwise
            ' an error naming num_config is sent and the row is skipped.
            If Not My.Computer.FileSystem.DirectoryExists(L_Row.directory) Then
                RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur Config #" & L_Row.num_config.ToString & " : Répertoire non trouvé : " & L_Row.directory, "?", False))
            Else
                Watcher = New claWatcher(L_Row.num_config)
                Printer = _Printers.FindPrinter(L_Row.printer_name)
                If Printer Is Nothing Then
                    RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur Config #" & L_Row.num_config.ToString & " : Imprimante inconnue : " & L_Row.printer_name, "?", False))
                Else
                    Watcher.Action = L_Row.action
                    Watcher.PrinterName = L_Row.printer_name
                    ' Driver and port are copied from the printer found, not from the row.
                    Watcher.DriverName = Printer.DriverName
                    Watcher.PortName = Printer.PortName
                    Watcher.Path = L_Row.directory
                    Watcher.IncludeSubdirectories = False
                    Watcher.Filter = L_Row.file_mask
                    Watcher.NotifyFilter = IO.NotifyFilters.FileName Or IO.NotifyFilters.Attributes Or IO.NotifyFilters.CreationTime
                    Watcher.EnableRaisingEvents = True
                    AddHandler Watcher.Created, AddressOf f_event_Watcher_Created
                    ' Stored as the base type; Arreter_Surveillance needs only the base members to
                    ' unhook and dispose it.
                    _Watchers.Add(CType(Watcher, FileSystemWatcher))
                    RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & L_Row.ToString, "I", False))
                End If
            End If
        Next
    End Sub

    Private Sub f_event_Watcher_Created(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs)
        ' The sender is the watcher that raised the event, which carries the row's printer name.
        Dim Watcher As claWatcher = CType(sender, claWatcher)
        Watcher.FilePath = e.FullPath
        ' The path of this event goes on by itself: events of one watcher can run at the same time,
        ' and the watcher's FilePath then holds another file.
        f_event_EndOfCreate(Watcher, e.FullPath)
    End Sub

    Private Sub f_event_EndOfCreate(ByVal p_Watcher As claWatcher, ByVal p_FilePath As String)
        RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Nouveau fichier détecté              : " & p_FilePath, "I", True))
        ' One worker per detected file, so a slow file does not hold back the files that follow
        ' it.
        Dim bgw As New BackgroundWorker() With {.WorkerReportsProgress = False, .WorkerSupportsCancellation = True}
        AddHandler bgw.DoWork, AddressOf f_event_WaitForEndOfCreate
        ' The arguments go in a two-slot array, watcher first and path second, matching how
        ' f_event_WaitForEndOfCreate reads them.
        bgw.RunWorkerAsync(New Object() {p_Watcher, p_FilePath})
    End Sub

    Private Sub f_event_WaitForEndOfCreate(sender As Object, e As DoWorkEventArgs)
        Dim Watcher As claWatcher = CType(e.Argument(0), claWatcher)
        Dim FilePath As String = CStr(e.Argument(1))
        ' This runs on the BackgroundWorker thread, so the watcher callback returns at once while
        ' the file is still arriving. The worker has no completion handler: a failure, such as a
        ' file removed while it is watched, is reported here.
        Try
            If f_Wait_EndOfCreate(FilePath) Then Action_Imprimer_PDF(Watcher, FilePath)
        Catch ex As Exception
            RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur sur le fichier : " & FilePath & vbCrLf & ex.Message, "?", False))
        End Try
    End Sub

    ''' <summary>
    ''' Cette fonction traite la fin du processus de création de Fichier : bien que détecté
    ''' par le watcher, la création peut se poursuivre de façon asynchrone (copie de gros
    ''' fichiers par exemple), cet aléa pouvant poser de graves problèmes à l'action finale,
    ''' ici l'impression.
    ''' </summary>
    ''' <param name="p_FilePath"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Il est nécessaire de surveiller le fichier ; à chaque cycle de 250 millisecondes,
    ''' s'il n'y a pas évolution de sa taille pendant 8 cycles (2 secondes), on considère
    ''' que le traitement de création est terminé. Ce control de cycle sera effectué
    ''' pendant au maximum 5 minutes. Au délà, le traitement reçoit un timeout 
    ''' pas d'impression dans ce cas
    ''' </remarks>
    Private Function f_Wait_EndOfCreate(ByVal p_FilePath As String) As Boolean
        ' Stays True unless the timeout is reached, so True means the size was seen stable.
        Dim Res As Boolean = True
        Dim On_Boucle As Boolean = True
        Dim s As New FileInfo(p_FilePath)
        Dim DebutAttente As DateTime = Now
        ' Starting at 0 makes the first non-zero reading count as a change and reset the counter.
        Dim LastValidFileLength As Long = 0
        Dim LastCheckedFileLength As Long = 0
        Dim NbReached As Integer = 0

        Const ctTempoTimeOut As Integer = 5
        Const ctTempoCycle As Integer = 250
        Const ctNbBoucleLimite As Integer = 8

        While On_Boucle
            Threading.Thread.Sleep(ctTempoCycle)
            ' Checked before each reading; once 300 seconds have passed the result is False and
            ' nothing is printed.
            If DateDiff(DateInterval.Second, DebutAttente, Now) >= ctTempoTimeOut * 60 Then
                Res = False
                On_Boucle = False
            Else
                ' FileInfo keeps the size it read before, so without Refresh Length would never
                ' change and the loop would stop too early.
                s.Refresh()
                LastCheckedFileLength = s.Length
                ' Zero-length readings are ignored, so a file that stays empty is never treated as
                ' finished and ends by timeout.
                If LastCheckedFileLength > 0 Then
                    If Not LastCheckedFileLength = LastValidFileLength Then
                        LastValidFileLength = LastCheckedFileLength
                        NbReached = 0
                    Else
                        ' Example: readings 100, 200, then 200 eight times end the loop after ten
                        ' cycles, about 2.5 seconds; a growth in between sets the counter back to
                        ' zero.
                        NbReached += 1
                        If NbReached >= ctNbBoucleLimite Then
                            On_Boucle = False
                        End If
                    End If
                End If
            End If
        End While
        Return Res
    End Function

    ''' <summary>
    ''' The reader's path comes from the user settings; nothing is printed while it is blank.
    ''' </summary>
    Private Sub Action_Imprimer_PDF(ByVal p_Watcher As claWatcher, ByVal p_FilePath As String)
        Try
            Dim LanceurPath As String = _oBag.UserGlobalSettings.Observateur_PDFReader_Path
            If String.IsNullOrWhiteSpace(LanceurPath) Then
                RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur Impression : L'emplacement du programme n'est pas renseigné", "?", False))
            Else
                ' Quotes are removed before wrapping each value in quotes, so a quote inside a
                ' name cannot split the argument: file C:\in\a.pdf and printer P1 give /t
                ' "C:\in\a.pdf" "P1".
                Dim Arguments As String = String.Format("/t {0} {1}", """" & Replace(p_FilePath, """", "") & """", """" & Replace(p_Watcher.PrinterName, """", "") & """")
                ' A reader that cannot be started is reported as an error, not as a launch.
                If f_Executer_Shell("print", LanceurPath, Arguments) Then
                    RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Lancement de l'impression du fichier : " & p_FilePath, "I", True))
                Else
                    RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur au lancement de l'impression du fichier : " & p_FilePath & vbCrLf & LanceurPath, "?", False))
                End If
            End If
        Catch ex As Exception
            RaiseEvent SendMessage(Me, New VMCMessageEventArgs(ctPrefixMsg & "Erreur au lancement de l'impression du fichier : " & p_FilePath & vbCrLf & ex.Message, "?", False))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as the process starts; it does not tell whether the reader printed or
    ''' how it exited.
    ''' </summary>
    Public Function f_Executer_Shell(p_Verb As String, p_Programme As String, p_Arguments As String) As Boolean
        Try
            Dim objProcess As New Process()
            objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            objProcess.StartInfo.Verb = p_Verb
            objProcess.StartInfo.FileName = p_Programme
            objProcess.StartInfo.Arguments = p_Arguments
            objProcess.StartInfo.UseShellExecute = False
            objProcess.StartInfo.CreateNoWindow = True
            objProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            objProcess.Start()
            ' Waits at most one second; Close then releases this object's handle and leaves the
            ' reader running.
            If Not objProcess.HasExited Then objProcess.WaitForExit(1000)
            objProcess.EnableRaisingEvents = True
            objProcess.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stops only the first process whose name begins with the given text and reports whether one
    ''' was found.
    ''' </summary>
    Private Shared Function f_Kill_Processus(ByVal name As String) As Boolean
        For Each p As Process In Process.GetProcesses
            If p.ProcessName.StartsWith(name) Then
                p.Kill()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A FileSystemWatcher that also carries the configuration values of the row it was built for.
    ''' </summary>
    Private Class claWatcher
        Inherits FileSystemWatcher

        Public Property Num_Config As Integer
        Public Property Action As Short
        Public Property PrinterName As String
        Public Property DriverName As String
        Public Property PortName As String
        ''' <summary>
        ''' Overwritten by every Created event, so it holds only the latest path seen by this
        ''' watcher.
        ''' </summary>
        Public Property FilePath As String

        Public Sub New(ByVal p_Num_Config As Integer)
            Num_Config = p_Num_Config
            Action = 0
            PrinterName = ""
            DriverName = ""
            PortName = ""
            FilePath = ""
        End Sub

        ''' <summary>
        ''' Shadows only applies through a claWatcher reference; Arreter_Surveillance calls Dispose
        ''' through FileSystemWatcher, which runs the base Dispose directly.
        ''' </summary>
        Public Shadows Sub Dispose()
            MyBase.Dispose()
        End Sub

    End Class

End Class
