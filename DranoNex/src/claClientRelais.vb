' Relays a client request to the VMC server running on the machine named by the CLIENTNAME
' environment variable, using one TCP client whose retry counts, pauses and timeouts are set from
' claGlobalInfo defaults in the constructor. Connexion_Serveur opens the connection and then,
' through f_Set_CodePage, sends the protocol code page and reads the reply. Envoi_Demande_Client
' sends one request and stores the reply in the shared claDialogue. Tester_Connexion opens, probes
' and closes a connection on its own. On a failure the error text goes into _Message_Erreur and,
' where a dialogue is passed, into an ERROR_62x reply and a console line.
Imports CalreVo.Kernel
Public Class claClientRelais

#Region " Variables Globales "

    ' Bag
    Private _oBag As claBag

    ' Objets locaux
    Private _oLocal As ClaLocalisation

    ' Objet Client TCP
    Private _oClientTCP As ClaTcpClient

    ' Serveur VMC
    Private _oServeurVMC As claServeurVMC

    ' Message d'erreur 
    Friend _Message_Erreur As String = ""

    ' Préfixe message d'erreur
    Private _Msg_Prefixe As String

#End Region

#Region " Méthodes Standard "

    ' Constructeur
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)

        ' The bag supplies localisation, the user settings (listening port) and the global
        ' settings (relay client version); the VMC server object receives console output and
        ' supplies the protocol code page.
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oServeurVMC = p_Serveur
        _oClientTCP = New ClaTcpClient()
        _oClientTCP.Nb_Essais_Connexion = claGlobalInfo.RELAIS_NB_ESSAIS_CONNEXION_DEFAUT
        _oClientTCP.Pause_Entre_Essais_Connexion = claGlobalInfo.RELAIS_PAUSE_CONNEXION_DEFAUT
        _oClientTCP.Duree_Timer_Connexion = claGlobalInfo.RELAIS_DUREE_TIMER_CONNEXION_DEFAUT
        _oClientTCP.Nb_Essais_Lecture_Ecriture = claGlobalInfo.RELAIS_NB_ESSAIS_LECTURE_ECRITURE_DEFAUT
        _oClientTCP.Pause_Entre_Essais_Lecture_Ecriture = claGlobalInfo.RELAIS_PAUSE_LECTURE_ECRITURE_DEFAUT
        _oClientTCP.ReceiveTimeout = claGlobalInfo.RELAIS_TIMEOUT_RECEPTION_DEFAUT

    End Sub

#End Region

#Region " Propriétés "

    ' Les messages d'erreur
    Public ReadOnly Property Message_Erreur() As String
        Get
            Message_Erreur = _Message_Erreur
        End Get
    End Property

    ' Nom du serveur VMC auquel le client est connecté
    Public ReadOnly Property Nom_Serveur() As String
        Get
            Nom_Serveur = _oClientTCP.Nom_serveur
        End Get
    End Property

#End Region


#Region " Fonctions "

    Public Function Connexion_Serveur(ByRef p_Dialogue As claDialogue) As Boolean

        ' Cleared on entry so Message_Erreur reflects only this call.
        _Message_Erreur = ""

        ' Lecture du nom d'hôte de la machine
        Try
            ' The host name read here is the one the TCP client connects to; if reading it throws,
            ' the catch sets an ERROR_622 reply and returns before any connection attempt.
            _oClientTCP.Nom_serveur = My.Application.GetEnvironmentVariable("CLIENTNAME")
        Catch
            _Message_Erreur = _Msg_Prefixe & _
            _oLocal.GetText(Asy.IdRes, "_#0346", "La variable d'environnement CLIENTNAME n'existe pas.")
            p_Dialogue.Reponse_Serveur = "ERROR_622 (" & _Message_Erreur & ")"
            p_Dialogue.Message_Console = _Message_Erreur & " : " & _oClientTCP.Message_Erreur
            _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
            Return False
        End Try

        ' Lecture du port destination (paramètre de configuration)
        _oClientTCP.Numero_Port = _oBag.UserGlobalSettings.Vmc_Listening_port

        ' The TCP client's Connexion_Serveur uses the attempt count and pause set in the
        ' constructor; on failure the reply becomes ERROR_623 and the console line appends the TCP
        ' client's own error text.
        If Not _oClientTCP.Connexion_Serveur Then
            _Message_Erreur = _Msg_Prefixe & _
            _oLocal.GetText(Asy.IdRes, "_#0347", "Vérifiez si VMC est actif sur votre poste (%1).", _oClientTCP.Nom_serveur)
            p_Dialogue.Reponse_Serveur = "ERROR_623 (" & _Message_Erreur & ")"
            p_Dialogue.Message_Console = _Message_Erreur & " : " & _oClientTCP.Message_Erreur
            _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
            Return False
        End If

        _oServeurVMC.Console_Ecrire_Verbeux("[Relais] Connexion au VMC local (" & _oClientTCP.Nom_serveur & " / " & _oClientTCP.Point_Distant & ")")

        ' Emettre la page de code VMC vers le relais
        If Not f_Set_CodePage(p_Dialogue, _oServeurVMC.Codepage_Protocole) Then
            ' f_Set_CodePage has already set the ERROR_626 reply and console message, so this
            ' method only passes False on.
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Closes the TCP connection opened by Connexion_Serveur and logs it in verbose mode.
    ''' </summary>
    Public Sub Deconnexion_Serveur()

        _oClientTCP.Deconnexion_Serveur()
        _oServeurVMC.Console_Ecrire_Verbeux("[Relais] Déconnexion du VMC local")

    End Sub

    ''' <summary>
    ''' Checks reachability without a dialogue: it connects, sends a fixed request and disconnects
    ''' without reading a reply, so only _Message_Erreur carries a failure reason. The request is
    ''' the same prefix f_Set_CodePage sends, with no length or name after it.
    ''' </summary>
    Public Function Tester_Connexion() As Boolean

        Dim demande As String = ""

        _Message_Erreur = ""

        ' Lecture du nom d'hôte de la machine
        Try
            _oClientTCP.Nom_serveur = My.Application.GetEnvironmentVariable("CLIENTNAME")
        Catch
            _Message_Erreur = _oLocal.GetText(Asy.IdRes, "_#0346", "La variable d'environnement CLIENTNAME n'existe pas.")
            Return False
        End Try

        ' Lecture du port destination (paramètre de configuration)
        _oClientTCP.Numero_Port = _oBag.UserGlobalSettings.Vmc_Listening_port

        ' The configured attempt count is saved and forced to 1 so a test fails fast. Every return
        ' after this point restores it, so a later Connexion_Serveur keeps the retry behaviour
        ' from the constructor.
        Dim nb_essais As Integer = _oClientTCP.Nb_Essais_Connexion

        _oClientTCP.Nb_Essais_Connexion = 1

        ' Connexion serveur VMC
        If Not _oClientTCP.Connexion_Serveur Then
            _Message_Erreur = _oLocal.GetText(Asy.IdRes, "_#0347", "Vérifiez si VMC est actif sur votre poste (%1).", _oClientTCP.Nom_serveur)
            _oClientTCP.Nb_Essais_Connexion = nb_essais
            Return False
        End If

        ' Déconnexion serveur VMC
        demande = "03040000"
        If Not _oClientTCP.Envoi_Demande_Client(demande) Then
            _oClientTCP.Deconnexion_Serveur()
            _oClientTCP.Nb_Essais_Connexion = nb_essais
            Return False
        End If

        _oClientTCP.Deconnexion_Serveur()
        _oClientTCP.Nb_Essais_Connexion = nb_essais
        Return True

    End Function

    ''' <summary>
    ''' Forwards the dialogue's original request, not the partly consumed Demande_Client. The
    ''' server's reply reaches Reponse_Serveur through the ByRef argument of Lire_Reponse_Serveur.
    ''' </summary>
    Public Sub Envoi_Demande_Client(ByRef p_Dialogue As claDialogue)

        _Message_Erreur = ""
        Dim p_Demande_a_envoyer As String

        ' En version 1.2, le champ du code logiciel à envoyer est 04 (VMC) 
        If _oBag.GlobalSettings.VMC_Version_Client_Relais.StartsWith("1.1") Then
            p_Demande_a_envoyer = p_Dialogue.Demande_Origine
        Else
            p_Demande_a_envoyer = p_Dialogue.Demande_Origine.Substring(0, 2) & "04" & p_Dialogue.Demande_Origine.Substring(4)
        End If

        ' Envoi au serveur VMC local
        If Not _oClientTCP.Envoi_Demande_Client(p_Demande_a_envoyer) Then
            ' A send failure produces ERROR_624 and skips reading; a read failure below produces
            ' ERROR_625, replacing whatever the read may have left in Reponse_Serveur.
            _Message_Erreur = _oClientTCP.Message_Erreur
            p_Dialogue.Reponse_Serveur = "ERROR_624 (" & _Message_Erreur & ")"
            p_Dialogue.Message_Console = _Message_Erreur
            _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
            Exit Sub
        End If

        ' Lecture de la réponse du serveur local
        If Not _oClientTCP.Lire_Reponse_Serveur(p_Dialogue.Reponse_Serveur) Then
            _Message_Erreur = _oClientTCP.Message_Erreur
            p_Dialogue.Reponse_Serveur = "ERROR_625 (" & _Message_Erreur & ")"
            p_Dialogue.Message_Console = _Message_Erreur
            _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
            Exit Sub
        End If

    End Sub


#Region " Choix de la page de code "

    ''' <summary>
    ''' Chooses the TCP client's encoding from the code-page name. When a name is given, it also
    ''' asks the local VMC server to use the same one, and the reply lands in the dialogue's
    ''' Reponse_Serveur. Returns False only when that send or read fails.
    ''' </summary>
    Private Function f_Set_CodePage(ByRef p_Dialogue As claDialogue, ByVal p_codepage As String) As Boolean

        Dim demande As String
        Dim msg As String

        ' Indiquer la page de code à envoyer au client relais
        Select Case p_codepage
            ' Only the exact string "UTF8" turns UTF-8 on; any other value, including "utf8" or an
            ' empty name, leaves CodePageUTF8 False and the client's CodePageName in effect.
            Case "UTF8"
                _oClientTCP.CodePageUTF8 = True
            Case Else
                _oClientTCP.CodePageUTF8 = False
        End Select

        ' Si une page de code est spécifiée pour le serveur VMC, paramétrer le serveur VMC local pour être à la même page de code
        If Not String.IsNullOrEmpty(p_codepage) Then
            ' The request is the fixed prefix, then the name length padded to two digits, then the
            ' name, so "UTF8" gives "0304000004UTF8". A null or empty name sends nothing, but the
            ' encoding is still logged below.
            demande = "03040000" & p_codepage.Length.ToString.PadLeft(2, "0"c) & p_codepage
            If Not _oClientTCP.Envoi_Demande_Client(demande) Then
                _Message_Erreur = _oClientTCP.Message_Erreur
                p_Dialogue.Reponse_Serveur = "ERROR_626 (" & _Message_Erreur & ")"
                p_Dialogue.Message_Console = _Message_Erreur
                _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
                Return False
            End If
            If Not _oClientTCP.Lire_Reponse_Serveur(p_Dialogue.Reponse_Serveur) Then
                _Message_Erreur = _oClientTCP.Message_Erreur
                p_Dialogue.Reponse_Serveur = "ERROR_626 (" & _Message_Erreur & ")"
                p_Dialogue.Message_Console = _Message_Erreur
                _oServeurVMC.Console_Ecrire_Erreur(p_Dialogue.Message_Console)
                Return False
            End If
        End If

        ' Logged to the console journal in both cases; IIf evaluates both branches, so
        ' CodePageName is read even when UTF-8 is on.
        msg = _oLocal.GetText(Asy.IdRes, "_#0412", "Jeu de caractères émis") & " : " & IIf(_oClientTCP.CodePageUTF8, "utf-8", _oClientTCP.CodePageName)
        _oServeurVMC.Console_Ecrire_Info_Journal(msg)

        Return True

    End Function

#End Region

#End Region

End Class
