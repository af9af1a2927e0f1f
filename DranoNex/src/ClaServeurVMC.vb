' Runs a request/response TCP server on its own thread and routes its messages to a journal and to
' a bounded queue read by a window. Serveur_Ouvrir prepares the localised status texts, sets the
' listening port from user settings and starts the thread. That thread starts the listener, sets
' the running flag, then loops: it waits for a client, reads requests one at a time, has a
' protocol object build each reply, sends it, and runs any deferred work once the reply is out. A
' failed read, process or send ends the current client session and goes back to waiting.
' Serveur_Fermer clears the flag and stops the listener so both loops end, while StatusChanged
' reports the waiting, communicating, processing and disconnected states.
#Region " Imports "

Imports System
Imports System.Threading
Imports CalreVo.Kernel

#End Region

Public Class claServeurVMC
#Region "Membres"
    ''' <summary>
    ''' Listening thread, created anew on each Serveur_Ouvrir call by f_Creation_thread_Ecoute and
    ''' set to Nothing by f_Destruction_thread_Ecoute.
    ''' </summary>
    Private _Thread_ecoute As Thread
    ''' <summary>
    ''' TCP wrapper that does the socket work; its port is set in Serveur_Ouvrir before the listener
    ''' is started on the thread, and its CodePageUTF8 flag follows Set_CodePage.
    ''' </summary>
    Private _oServeurTCP As New ClaTcpServeur
    ''' <summary>
    ''' Window queue filled by f_Console_Ecrire_Fenetre; the setter can replace it, and the lock is
    ''' taken on whichever instance the field holds at that moment.
    ''' </summary>
    Private _Queue_Messages As New Queue
    ''' <summary>
    ''' Running flag: set True only after a successful Start_listener in f_Listener_Start; set False
    ''' by Serveur_Fermer, f_Listener_Stop or a failed start. Both loops of f_thread_Ecoute test it.
    ''' </summary>
    Private _Serveur_Ouvert As Boolean = False
    ''' <summary>
    ''' Port reported by the TCP wrapper after a start attempt, successful or not; stays 0 before
    ''' the first attempt.
    ''' </summary>
    Private _Numero_Port As Integer = 0
    ''' <summary>
    ''' Last code page string passed to Set_CodePage; it is emptied before each new client
    ''' connection.
    ''' </summary>
    Private _Codepage_Protocole As String = String.Empty
    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings
    ''' <summary>
    ''' The three status texts are filled only by Serveur_Ouvrir, so they stay Nothing until it has
    ''' run; the listening thread sends them through StatusChanged.
    ''' </summary>
    Private _Status_Attente As String               'Status_Attente ="En attente"
    Private _Status_Communication As String         'Status_Communication="...Communication en cours..."
    Private _Status_Traitement As String            'Status_Traitement="...Traitement en cours..."
#End Region
#Region "Constructeur"
    ''' <summary>
    ''' Keeps the shared bag and caches its localisation and global settings; no port is opened and
    ''' no thread starts here.
    ''' </summary>
    Sub New(ByVal p_Bag As claBag)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _Serveur_Ouvert = False
    End Sub
#End Region

#Region "Attributs"
    ''' <summary>
    ''' f_Console_Ecrire_Fenetre locks this instance while it writes, so a reader dequeuing from
    ''' another thread needs the same lock.
    ''' </summary>
    Public Property Queue_Messages() As Queue
        Get
            Return _Queue_Messages
        End Get

        Set(ByVal Value As Queue)
            _Queue_Messages = Value
        End Set
    End Property

    ''' <summary>
    ''' Serveur_Ouvrir returns before this turns True, because the listener is started on the
    ''' listening thread, not by the caller.
    ''' </summary>
    Public ReadOnly Property Serveur_Ouvert() As Boolean
        Get
            Return _Serveur_Ouvert
        End Get
    End Property

    ''' <summary>
    ''' Port value copied from the TCP wrapper by f_Listener_Start.
    ''' </summary>
    Public ReadOnly Property Numero_Port() As Integer
        Get
            Return _Numero_Port
        End Get
    End Property

    ''' <summary>
    ''' The string exactly as received, not the code page name the TCP wrapper uses.
    ''' </summary>
    Public ReadOnly Property Codepage_Protocole() As String
        Get
            Return _Codepage_Protocole
        End Get
    End Property
#End Region

#Region "Méthodes de manipulation du serveur"
    '=============================================================================
    Public Sub Serveur_Ouvrir()
        '=============================================================================
        '-----------------------------------------------------------------------------

        '@@@@@@@@@@@@@@
        Console_Ecrire_Trace("Démarrage du serveur")
        '@@@@@@@@@@@@@@

        _Status_Attente = _oLocal.GetText(Asy.IdRes, "_#0379", "En attente")
        ' The communication and processing texts are wrapped in "...", e.g. "...Communication en
        ' cours..." when the default text is used.
        _Status_Communication = "..." & _oLocal.GetText(Asy.IdRes, "_#0380", "Communication en cours") & "..."
        _Status_Traitement = "..." & _oLocal.GetText(Asy.IdRes, "_#0381", "Traitement en cours") & "..."


        ' With the version 1 setting, the port goes through the wrapper's _From_SESSIONNAME
        ' method; otherwise the configured listening port is passed to Set_Numero_Port_TSE. Either
        ' way it is fixed before the thread starts the listener.
        If _oBag.GlobalSettings.VMC_Calcul_Num_Port_Version_1 Then
            _oServeurTCP.Set_Numero_Port_TSE_From_SESSIONNAME(_oBag.UserGlobalSettings.Vmc_Listening_port)
            Console_Ecrire_Info("Version 1 du calcul du numéro de port activée")
        Else
            _oServeurTCP.Set_Numero_Port_TSE(_oBag.UserGlobalSettings.Vmc_Listening_port)
        End If


        ' Errors opening the port happen on the new thread and are logged there; they are not
        ' raised to the caller of Serveur_Ouvrir.
        f_Creation_thread_Ecoute()
    End Sub

    '=============================================================================
    Public Sub Serveur_Fermer()
        '=============================================================================
        Dim strMessage As String

        '-----------------------------------------------------------------------------

        _Serveur_Ouvert = False
        ' The flag is cleared first so both loops of the listening thread stop at their next test;
        ' the listener is then stopped and the thread ended.
        f_Destruction_thread_Ecoute()

        strMessage = _oLocal.GetText(Asy.IdRes, "_#0325", "Serveur fermé")

        Console_Ecrire_Warning(strMessage)
    End Sub
    '=============================================================================
    Public Sub Set_CodePage(ByVal p_codepage As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _Codepage_Protocole = p_codepage

        ' Only the exact value "UTF8" turns the wrapper's UTF-8 mode on; any other value,
        ' including an empty string, turns it off.
        If p_codepage = "UTF8" Then
            _oServeurTCP.CodePageUTF8 = True
        Else
            _oServeurTCP.CodePageUTF8 = False
        End If

        Dim strMessage As String
        ' The empty call made before each connection resets the mode without logging; a non-empty
        ' code page is logged as "utf-8" or as the wrapper's CodePageName.
        If Not String.IsNullOrEmpty(p_codepage) Then
            strMessage = _oLocal.GetText(Asy.IdRes, "_#0413", "Jeu de caractères reçu") & " : " & IIf(_oServeurTCP.CodePageUTF8, "utf-8", _oServeurTCP.CodePageName)
            Console_Ecrire_Info_Journal(strMessage)
        End If

    End Sub

#End Region

#Region "Méthodes du thread d'écoute"

    '=============================================================================
    Private Sub f_Creation_thread_Ecoute()
        '=============================================================================
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        Try
            ' The thread runs f_thread_Ecoute; IsBackground is not set, so it is a foreground
            ' thread and keeps the process alive until it ends.
            _Thread_ecoute = New Thread(AddressOf f_thread_Ecoute)
            _Thread_ecoute.Start()
        Catch ex
            ' A failed creation is only logged; the server stays closed because only the thread
            ' sets the running flag.
            Console_Ecrire_Erreur("Internal Error - Creation_thread_Ecoute")
        End Try

    End Sub

    '=============================================================================
    Private Sub f_Destruction_thread_Ecoute()
        '=============================================================================
        '-----------------------------------------------------------------------------

        f_Listener_Stop()

        ' The one-second pause gives the thread time to leave its loops after the listener stop,
        ' before Abort is tried.
        Thread.Sleep(1000)

        Try
            ' Any exception from Abort is swallowed, so closing always goes on to release the
            ' thread and log the closed message.
            _Thread_ecoute.Abort()
        Catch
        End Try
        _Thread_ecoute = Nothing
        Thread.Sleep(1000)
    End Sub

    '=============================================================================
    Private Sub f_thread_Ecoute()
        '=============================================================================
        Dim strDemande_Client As String = ""
        ' Request, reply and deferred-work strings are reused across requests;
        ' f_Traitement_Demande_Client clears the two outputs on every call.
        Dim strReponse_Serveur As String = ""
        Dim strTraitement_Differe As String = ""

        Dim blnCoExist As Boolean = True

        '-----------------------------------------------------------------------------

        Console_Ecrire_Trace("Démarrage du Listener")

        ' If the listener cannot start, the thread ends here with the flag False and no
        ' StatusChanged event.
        If Not f_Listener_Start() Then Exit Sub

        ' Outer loop: one client connection per pass, beginning with a waiting status (Occuped
        ' False).
        Do While _Serveur_Ouvert
            '@@@@@@@@@@@@@@
            RaiseEvent StatusChanged(Me, New VMCStatusEventArgs(False, _Status_Attente))
            Console_Ecrire_Trace("Attente connexion client...")
            '@@@@@@@@@@@@@@

            If Not f_Listener_Attente_Demande_Client() Then Exit Do

            '@@@@@@@@@@@@@@
            RaiseEvent StatusChanged(Me, New VMCStatusEventArgs(True, _Status_Communication))
            ' The flag is tested again because a close during the wait can wake this thread with
            ' the server already shut.
            If _Serveur_Ouvert Then Console_Ecrire_Verbeux("Connexion client depuis " & _oServeurTCP.Point_Distant)
            '@@@@@@@@@@@@@@

            blnCoExist = True
            ' Inner loop: one request per pass. Every failure branch below sets blnCoExist False,
            ' which ends this connection and returns to waiting for the next client.
            Do While blnCoExist AndAlso _Serveur_Ouvert
                Console_Ecrire_Trace("Attente demande client...")

                'Lecture de la demande Client
                If f_Lire_Demande_Client(strDemande_Client) Then
                    ' In trace mode each request is logged here; the failure branches log it
                    ' through Console_Ecrire_NON_Trace, which writes only when trace is off, so a
                    ' failed request appears once in either mode.
                    Console_Ecrire_Trace("Demande reçue   : " & strDemande_Client & "</>")

                    ' A request beginning with "ERROR_" is not processed and ends the connection.
                    If Not strDemande_Client.StartsWith("ERROR_") Then

                        'Traitement de la demande Client
                        If f_Traitement_Demande_Client(strDemande_Client, strReponse_Serveur, strTraitement_Differe) Then

                            'Envoi au client de la reponse serveur
                            If f_Envoi_Reponse_Serveur(strReponse_Serveur) Then
                                ' Only in trace mode, like the request log above.
                                Console_Ecrire_Trace("Réponse envoyée : " & strReponse_Serveur & "</>")

                                'Traitement différé : on le traite immédiatement après l'envoi de la réponse
                                If strTraitement_Differe.Length > 0 Then
                                    ' Deferred work runs only after the reply has been sent, so
                                    ' the client has its answer first; the status switches to
                                    ' processing and back to communicating around it.
                                    RaiseEvent StatusChanged(Me, New VMCStatusEventArgs(True, _Status_Traitement))
                                    f_Executer_Traitement_Differe(strTraitement_Differe)
                                    RaiseEvent StatusChanged(Me, New VMCStatusEventArgs(True, _Status_Communication))
                                End If
                            Else
                                Console_Ecrire_NON_Trace("Demande reçue   : " & strDemande_Client & "</>")
                                Console_Ecrire_Erreur("Echec envoi réponse : " & strReponse_Serveur & "</>")
                                ' A failed send drops this client; the outer loop then waits for a
                                ' new connection.
                                blnCoExist = False
                            End If
                        Else
                            Console_Ecrire_NON_Trace("Demande reçue   : " & strDemande_Client & "</>")
                            Console_Ecrire_Erreur("Echec du traitement de la demande")
                            blnCoExist = False
                        End If
                    Else
                        Console_Ecrire_NON_Trace("Demande reçue   : " & strDemande_Client & "</>")
                        Console_Ecrire_Erreur("Echec interprétation de la demande")
                        blnCoExist = False
                    End If

                Else
                    '@@@@@@@@@@@@@@
                    Console_Ecrire_Verbeux("Déconnexion client")
                    '@@@@@@@@@@@@@@
                    blnCoExist = False
                End If
            Loop

        Loop

        ' Once the outer loop ends, a disconnected status is raised with Occuped False.
        RaiseEvent StatusChanged(Me, New VMCStatusEventArgs(False, _oLocal.GetText(Asy.IdRes, "_#0000", "Déconnecté")))

        Console_Ecrire_Trace("Arret du listener")
        ' Stopping here covers the exit by a failed wait as well as by a close;
        ' f_Destruction_thread_Ecoute also calls f_Listener_Stop, so the stop can run twice.
        f_Listener_Stop()
    End Sub

    '=============================================================================
    Private Function f_Lire_Demande_Client(ByRef p_demande_Client As String) As Boolean
        '=============================================================================
        Dim blnResult As Boolean = False
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        Try
            ' The wrapper fills the ByRef string; False is treated by the thread as the client
            ' disconnecting.
            blnResult = _oServeurTCP.Lire_Demande_Client(p_demande_Client)
        Catch ex
            ' An exception leaves blnResult False, so the thread treats it like a disconnection.
            Console_Ecrire_Erreur("Internal Error - Lire_Demande_Client : " & p_demande_Client & "</> " & ex.Message)
        End Try

        ' Message_Erreur is traced after every read, whether it succeeded or not.
        If _oServeurTCP.Message_Erreur.Length > 0 Then
            Console_Ecrire_Trace(_oServeurTCP.Message_Erreur)
        End If

        Return blnResult
    End Function


    '=============================================================================
    Private Function f_Traitement_Demande_Client(ByRef p_Demande_Client As String, ByRef p_Reponse_Serveur As String, _
                                                 ByRef p_Traitement_Differe As String) As Boolean
        '=============================================================================
        Dim ex As Exception
        ' A new protocol object per request, given the bag and this server so it can log through
        ' the Console_Ecrire methods.
        Dim oProtoServeur As New claProtocoleServeurVMC(_oBag, Me)

        '-----------------------------------------------------------------------------

        Try
            ' Trimmed in place through ByRef, so the caller's request string holds the trimmed
            ' text from here on, as the failure logs show.
            p_Demande_Client = p_Demande_Client.Trim
            ' Outputs are cleared first so a reply or deferred task from the previous request is
            ' never sent again.
            p_Reponse_Serveur = ""
            p_Traitement_Differe = ""

            Dim oDialogue As New claDialogue(p_Demande_Client)

            ' A request that is empty after trimming returns False, which ends the connection.
            If p_Demande_Client.Length = 0 Then
                Return False
            End If

            ' An exception inside Format_Reponse_Serveur is logged only; the method still returns
            ' True, so whatever Reponse_Serveur the dialogue holds is sent.
            Try
                oProtoServeur.Format_Reponse_Serveur(oDialogue)
            Catch ex
                Console_Ecrire_Erreur("Internal Error - ServeurVMC.Format_Reponse_Serveur : " & ex.Message)
            End Try
            p_Reponse_Serveur = oDialogue.Reponse_Serveur
            p_Traitement_Differe = oDialogue.Traitement_Differe
            ' A console message set by the protocol is routed by its level marker through
            ' Console_Ecrire_Message.
            If oDialogue.Message_Console.Length > 0 Then
                Console_Ecrire_Message(oDialogue.Message_Console, oDialogue.Niveau_Message)
            End If

        Catch ex
            ' Any other exception in this method returns False, ending the connection.
            Console_Ecrire_Erreur("Internal Error - Traitement_Demande_Client")
            oProtoServeur = Nothing
            Return False
        End Try

        oProtoServeur = Nothing
        Return True
    End Function

    '=============================================================================
    Private Sub f_Executer_Traitement_Differe(ByVal p_Traitement_Differe As String)
        '=============================================================================
        Dim oDialogue As claDialogue
        ' A new protocol object for the deferred work, built the same way as for a request.
        Dim oProtoServeur As New claProtocoleServeurVMC(_oBag, Me)
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        oDialogue = New claDialogue(p_Traitement_Differe)
        ' A failure is logged, so it never ends the listening thread and the process with it.
        Try
            oProtoServeur.Executer_Traitement_Differe(oDialogue)
        Catch ex
            Console_Ecrire_Erreur("Internal Error - ServeurVMC.Executer_Traitement_Differe : " & ex.Message)
        End Try
        ' Console and trace messages are still written after a logged exception, since the
        ' dialogue object outlives the Try.
        If oDialogue.Message_Console.Length > 0 Then
            Console_Ecrire_Message(oDialogue.Message_Console, oDialogue.Niveau_Message)
        End If
        ' The trace text is written to the journal line by line by
        ' Console_Ecrire_Pile_Erreur_Trace.
        If oDialogue.Message_Trace.Length > 0 Then
            Console_Ecrire_Pile_Erreur_Trace(oDialogue.Message_Trace)
        End If

    End Sub
    '=============================================================================
    Private Function f_Envoi_Reponse_Serveur(ByVal p_Reponse_Serveur As String) As Boolean
        '=============================================================================
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        Try
            ' Success here only means the wrapper raised no exception; nothing else about the send
            ' is checked.
            _oServeurTCP.Envoi_Reponse_Serveur(p_Reponse_Serveur)
        Catch ex
            Console_Ecrire_Erreur("Internal Error - Envoi_Reponse_Serveur")
            Return False
        End Try

        Return True
    End Function

    '=============================================================================
    Private Function f_Listener_Start() As Boolean
        '=============================================================================
        Dim ex As Exception
        Dim strMessage As String

        '-----------------------------------------------------------------------------

        Try
            ' The flag and port are set only if Start_listener raises nothing.
            _oServeurTCP.Start_listener()
            _Serveur_Ouvert = True
            _Numero_Port = _oServeurTCP.Numero_Port
            strMessage = _oLocal.GetText(Asy.IdRes, "_#0324", "Serveur ouvert - port : %1", CStr(_Numero_Port))
            Console_Ecrire_Info(strMessage)
        Catch ex
            _Serveur_Ouvert = False
            ' The port is still read on failure, so the error message names the port that could
            ' not be opened.
            _Numero_Port = _oServeurTCP.Numero_Port
            strMessage = _oLocal.GetText(Asy.IdRes, "_#0393", "ERREUR à l'ouverture du serveur - port : %1", CStr(_Numero_Port))
            Console_Ecrire_Erreur(strMessage)
            _oBag.Journal.AjouterInfo(ex.Message)  ' Sinon le message est coupé dans la console
            Return False
        End Try

        Return True
    End Function

    '=============================================================================
    Private Function f_Listener_Attente_Demande_Client() As Boolean
        '=============================================================================
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        'Effacement du jeu de caractères
        Set_CodePage(String.Empty)

        ' Waits for a client to connect; True lets the thread serve it, while an exception returns
        ' False, which ends the outer loop and the thread.
        Try
            _oServeurTCP.Attente_Demande_Client()
            ' A non-empty Message_Erreur after a successful wait is only traced; the connection
            ' still goes ahead.
            If _oServeurTCP.Message_Erreur.Length > 0 Then
                '@@@@@@@@@@@@@@
                Console_Ecrire_Trace(_oServeurTCP.Message_Erreur)
                '@@@@@@@@@@@@@@
            End If
            Return True
        Catch ex
            ' On an exception the wrapper's message is logged as an error before the exception
            ' text.
            If _oServeurTCP.Message_Erreur.Length > 0 Then
                Console_Ecrire_Erreur(_oServeurTCP.Message_Erreur)
            End If
            Console_Ecrire_Erreur("Internal Error - Listener_Attente_Demande_Client : " & ex.Message)
            Return False
        End Try
    End Function


    '=============================================================================
    Private Sub f_Listener_Stop()
        '=============================================================================
        Dim ex As Exception

        '-----------------------------------------------------------------------------

        Try
            ' A failed stop is only logged; the running flag is cleared below in every case.
            _oServeurTCP.Stop_listener()
        Catch ex
            Console_Ecrire_Erreur("Internal Error - Listener_Stop")
        End Try

        _Serveur_Ouvert = False

    End Sub
#End Region

#Region "Méthodes de gestion de l'affichage"

    '=============================================================================
    Public Sub Console_Ecrire_Info_Artios(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------
        _oBag.Journal.AjouterInfo("[VAS] " & p_Message_Console)
        ' The journal line gets the "[VAS] " prefix while the window line does not; "A" is the
        ' window level marker.
        f_Console_Ecrire_Fenetre(p_Message_Console, "A")
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Erreur_Artios(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _oBag.Journal.AjouterWarning("[VAS] " & p_Message_Console)
        ' Logged to the journal as a warning, but marked "A" in the window, like the info variant.
        f_Console_Ecrire_Fenetre(p_Message_Console, "A")
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Trace(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        If _oBag.UserGlobalSettings.Mode_Trace Then
            ' Trace lines go only to the journal and only in trace mode; DoEvents lets pending
            ' window messages be processed.
            _oBag.Journal.AjouterInfo(p_Message_Console)
            Application.DoEvents()
        End If
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Pile_Erreur_Trace(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------


        Dim aMessageErreur() As String
        ' Split on CR only; for "a" CR LF "b" this gives "a" and LF followed by "b", each written
        ' as its own journal line.
        aMessageErreur = p_Message_Console.Split(ControlChars.Cr)
        For i As Integer = 0 To aMessageErreur.Length - 1
            _oBag.Journal.AjouterInfo(aMessageErreur(i))
        Next
        Application.DoEvents()

    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_NON_Trace(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------


        If Not _oBag.UserGlobalSettings.Mode_Trace Then
            ' The reverse of Console_Ecrire_Trace: written only when trace mode is off.
            _oBag.Journal.AjouterInfo(p_Message_Console)
            Application.DoEvents()
        End If
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Verbeux(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        If _oBag.UserGlobalSettings.Mode_Trace Then
            ' Verbose lines go to both the journal and the window, but only in trace mode.
            _oBag.Journal.AjouterInfo(p_Message_Console)
            f_Console_Ecrire_Fenetre(p_Message_Console, "I")
            Application.DoEvents()
        End If
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Message(ByVal p_Message_Console As String, _
                                      ByVal p_Niveau_Message As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        'Determine le niveau du message
        Select Case p_Niveau_Message
            ' "?" means error and "!" means warning; any other marker, empty included, is written
            ' as info.
            Case "?"
                Console_Ecrire_Erreur(p_Message_Console)
            Case "!"
                Console_Ecrire_Warning(p_Message_Console)
            Case Else
                Console_Ecrire_Info(p_Message_Console)
        End Select
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Info(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _oBag.Journal.AjouterInfo(p_Message_Console)
        ' Info goes to the journal and to the window with marker "I".
        f_Console_Ecrire_Fenetre(p_Message_Console, "I")

    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Info_Journal(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _oBag.Journal.AjouterInfo(p_Message_Console)
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Info_Fenetre(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        f_Console_Ecrire_Fenetre(p_Message_Console, "I")
    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Warning(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _oBag.Journal.AjouterWarning(p_Message_Console)
        ' Warnings and errors are both journaled as warnings; only the window marker, "!" or "?",
        ' tells them apart.
        f_Console_Ecrire_Fenetre(p_Message_Console, "!")

    End Sub

    '=============================================================================
    Public Sub Console_Ecrire_Erreur(ByVal p_Message_Console As String)
        '=============================================================================
        '-----------------------------------------------------------------------------

        _oBag.Journal.AjouterWarning(p_Message_Console)
        ' Marker "?" flags the line as an error in the window queue.
        f_Console_Ecrire_Fenetre(p_Message_Console, "?")

    End Sub

    '=============================================================================
    Private Sub f_Console_Ecrire_Fenetre(ByVal p_Message_Console As String, _
                                      ByVal p_Niveau_Message As String)
        '=============================================================================
        Dim Time As DateTime = Now
        '-----------------------------------------------------------------------------

        If Not String.IsNullOrWhiteSpace(p_Message_Console) Then

            ' The window queue holds at most 500 entries. When it is full, the oldest entry is
            ' dropped before the new one is added. Several threads write here and the window
            ' reads: the queue is locked while it changes.
            SyncLock _Queue_Messages
            ' At 500 entries one is dequeued before the enqueue, so the count stays at 500.
            If _Queue_Messages.Count >= 500 Then
                _Queue_Messages.Dequeue()
            End If

            ' Line layout: one-character level marker, short date, space, short time, ">", then
            ' the message, with no space after the marker.
            _Queue_Messages.Enqueue(p_Niveau_Message & Time.ToShortDateString & " " & Time.ToShortTimeString & ">" & p_Message_Console)
            End SyncLock

        End If
    End Sub

#End Region
#Region "Evènements"


    ''' <summary>
    ''' Raised from f_thread_Ecoute, so handlers run on the listening thread.
    ''' </summary>
    Public Event StatusChanged As VMCStatusEventHandler



#End Region

End Class
''' <summary>
''' Status event data: Occuped is True while a client is connected or being served, False while
''' waiting or disconnected.
''' </summary>
Public Class VMCStatusEventArgs
    Inherits EventArgs

    Dim _Status As String
    Dim _Occuped As Boolean

    Public Sub New(ByVal Occuped As Boolean, ByVal Status As String)
        _Occuped = Occuped
        _Status = Status
    End Sub

    Public ReadOnly Property Status() As String
        Get
            ' Assigning to the property name sets its return value.
            Status = _Status
        End Get
    End Property
    Public ReadOnly Property Occuped() As Boolean
        Get
            Occuped = _Occuped
        End Get
    End Property
End Class
''' <summary>
''' Message event data: the text, its level marker string and a verbose flag, all fixed at
''' construction.
''' </summary>
Public Class VMCMessageEventArgs
    Inherits EventArgs

    Dim _Message As String
    Dim _Niveau As String
    Dim _Verbeux As Boolean

    Public Sub New(ByVal p_Message As String, ByVal p_Niveau As String, ByVal p_Verbeux As Boolean)
        _Message = p_Message
        _Niveau = p_Niveau
        _Verbeux = p_Verbeux
    End Sub
    Public ReadOnly Property Message() As String
        Get
            Message = _Message
        End Get
    End Property
    Public ReadOnly Property Niveau() As String
        Get
            Niveau = _Niveau
        End Get
    End Property
    Public ReadOnly Property Verbeux() As Boolean
        Get
            Verbeux = _Verbeux
        End Get
    End Property
End Class
