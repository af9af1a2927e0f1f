' Handles the ArtiosCAD part of the VMC request protocol. Each public Demande_ method receives a
' claDialogue whose Demande_Client carries the request body, and writes the outcome into
' Reponse_Serveur and Message_Console as OK_, WARNING_ or ERROR_ codes. Generation requests go to
' Volume Artios Server through VAS_Generer_Etude_Artios, which connects the shared TCP client,
' negotiates version and character set, sends the study request and disconnects. Load requests
' resolve an XML data file under the configuration's XMLDATA_DIRECTORY and store it in
' _oBag.XmlEtudeArtios, and the variable, display and close requests depend on that stored study.
' Configuration rows come from _oBag.dsConfigArtios, found either by a composed identifier string
' or by the three-digit configuration number at the start of the request body.
Imports CalreVo.Kernel
Imports Volume_Artios_Server

Public Class claClientArtios

#Region "Déclaration"
    ''' <summary>
    ''' Shared state holder used throughout: localisation, configuration dataset, the loaded study
    ''' XML, the database-modified flag, the main form and the user's Artios switch all come from
    ''' here.
    ''' </summary>
    Private _oBag As claBag
    Private _oLocal As ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings
    ''' <summary>
    ''' One TCP client is reused by every VAS exchange. Server name, port and code page are
    ''' overwritten before each connection, so no connection target survives between calls.
    ''' </summary>
    Private _oClientTCP As ClaTcpClient
    ''' <summary>
    ''' Formats outgoing requests and interprets server replies. Its identification values are
    ''' filled once in the constructor, before any request is formatted.
    ''' </summary>
    Private _oProtocole_client As Volume_Artios_Server.claProtocoleClientArtios
    ''' <summary>
    ''' Console and journal sink for Artios messages. VAS_Envoi_Demande_Client checks it for Nothing
    ''' before logging; the other methods call it directly.
    ''' </summary>
    Private _oServeurVMC As claServeurVMC
    ''' <summary>
    ''' Holds the version parsed from the last 0303002 reply, with "?" meaning unknown.
    ''' f_Extraire_Reponse_Version resets it to "?" before each parse.
    ''' </summary>
    Private _Version_Serveur_VAS As String = "?"

#End Region

#Region "Constructeur"
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _oServeurVMC = p_Serveur

        ' Retry counts, pauses and timeouts come from claGlobalInfo defaults. The server name and
        ' port are not set here; each VAS method sets them just before connecting.
        _oClientTCP = New ClaTcpClient
        _oClientTCP.Nb_Essais_Connexion = claGlobalInfo.VAS_NB_ESSAIS_CONNEXION_DEFAUT
        _oClientTCP.Pause_Entre_Essais_Connexion = claGlobalInfo.VAS_PAUSE_CONNEXION_DEFAUT
        _oClientTCP.Duree_Timer_Connexion = claGlobalInfo.VAS_DUREE_TIMER_CONNEXION_DEFAUT
        _oClientTCP.Nb_Essais_Lecture_Ecriture = claGlobalInfo.VAS_NB_ESSAIS_LECTURE_ECRITURE_DEFAUT
        _oClientTCP.Pause_Entre_Essais_Lecture_Ecriture = claGlobalInfo.VAS_PAUSE_LECTURE_ECRITURE_DEFAUT
        _oClientTCP.ReceiveTimeout = claGlobalInfo.VAS_TIMEOUT_RECEPTION_DEFAUT

        ' The protocol object takes the localisation and resource id, then receives the VL values
        ' and the station, user and GUID identifiers that belong to this session.
        _oProtocole_client = New Volume_Artios_Server.claProtocoleClientArtios(_oBag.Local, Asy.IdRes)

        With _oProtocole_client
            .VL1 = _oBag.GlobalInfo.VL1
            .VL2 = _oBag.GlobalInfo.VL2
            .VL3 = _oBag.GlobalInfo.VL3
            .Id_Poste = _oBag.UserProfile.Id_Poste
            .Id_User = _oBag.UserProfile.Id_User
            .Id_GUID = _oBag.UserProfile.Id_GUID
        End With
    End Sub
#End Region

#Region "Accesseurs"
    ''' <summary>
    ''' Exposes the version found by the last generation. A value set from outside is replaced as
    ''' soon as the next generation parses a 0303002 reply.
    ''' </summary>
    Public Property Version_Serveur_VAS() As String
        Get
            Return _Version_Serveur_VAS
        End Get
        Set(ByVal value As String)
            _Version_Serveur_VAS = value
        End Set
    End Property
#End Region

#Region "Protocole Artios"

#Region "1- Demandes client - Serveur"

#Region "Demande_Init_Environnement"
    '0303 001 - Vérifie si l'environnement ARTIOS  (p_Dialogue.Demande_Client) existe
    '       Cette commande ne lance pas le moteur ArtiosCad
    '       Afin d'initialiser un environnement dans ArtiosCAD, il faut imperativement faire suivre cette demande 
    '       par « 0303220 » (Vid and load database)
    Public Sub Demande_Init_Environnement(ByRef p_Dialogue As claDialogue)
        ' The request body is parsed by f_Composer_Id_String into a "#...#" identifier, and that
        ' identifier selects the configuration row. No VAS exchange takes place.
        Dim oRowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow
        Dim sMessageErreur As String = ""
        Dim sId_String_Config As String = ""

        ' When the Artios interface is disabled, f_Controle_Artios_Active has already written
        ' ERROR_2006 into the dialogue.
        If Not f_Controle_Artios_Active(p_Dialogue) Then Return

        ' An empty result means the body was too short for one of its length-prefixed fields, and
        ' ERROR_2007 is already in the dialogue.
        sId_String_Config = f_Composer_Id_String(p_Dialogue)
        If sId_String_Config.Length = 0 Then Return

        oRowConfigArtios = _oBag.dsConfigArtios.CONFIG_ARTIOS.FindByID_STRING_CONFIG(sId_String_Config, 0)
        '-- Si l'environnement n'est pas identifié, on stoppe le traitement
        If oRowConfigArtios Is Nothing Then
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0297", "L'environnement %1 (%2) n'existe pas", _
                                                      sId_String_Config, p_Dialogue.Demande_Client)
            p_Dialogue.Reponse_Serveur = "ERROR_2001 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2001] " & sMessageErreur
            Exit Sub
        End If

        ' The reply has the same shape as a variable reply: OK_, a three-digit length, then the
        ' value. NUM_CONFIG 7 gives "OK_003007". The text is appended to whatever Reponse_Serveur
        ' held before.
        p_Dialogue.Reponse_Serveur += "OK_003" & _
                                       CStr(oRowConfigArtios.NUM_CONFIG).PadLeft(3, "0"c)

        p_Dialogue.Message_Console = ""
        p_Dialogue.Niveau_Message = ""

    End Sub
#End Region

#Region "Demande_Generation_Chargement"

    '0303 011 - Génère et charge une étude dans ArtiosCAD (p_Dialogue.Demande_Client), place le focus sur l'interface
    '       Si la génération de la mise en page échoue, cet échec est annonce a VMC. Pas de chargement de la maquette
    '       Si la génération de la mise en page réussit mais que la chargement de la maquette échoue, il ne se passe rien
    '       p_Standard = True : Le standard sera charge dans ArtiosCAD
    '       p_With_Quote = True : les données de l'étude à charger seront piochées dans un répertoire de devis

    'La variable p_Dialogue.Demande_Client va contenir le nom du design suivi de la quantité a commander
    Public Sub Demande_Generation_Chargement(ByRef p_Dialogue As claDialogue, Optional ByVal p_Standard As Boolean = False, _
                                  Optional ByVal p_With_Quote As Boolean = False)
        ' Generates the study through VAS, then loads its XML. The body starts with the
        ' three-digit configuration number, so the minimum length of 4 means that number plus at
        ' least one character of design or quote data.
        Dim oRowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow
        Dim sQuote_Name As String = ""
        Dim sDesign_Name As String = ""
        Dim sNbre_Caract_Qte As Short = 0
        Dim sMessageErreur As String = ""

        If Not f_Controle_Artios_Active(p_Dialogue) Then Return
        If p_Dialogue.Demande_Client.Length < 4 Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Exit Sub
        End If

        ' Looks up the row from the first three characters. When nothing is found, ERROR_2001 has
        ' been written and the method stops.
        oRowConfigArtios = f_Lire_Row_Config_Artios(p_Dialogue)
        If oRowConfigArtios Is Nothing Then Exit Sub

        If p_Standard Then

            If p_With_Quote Then
                ' After the 3-digit config number, a quote request holds 8 characters of quote
                ' base at 3..10, then two 3-digit numbers at 11..13 and 14..16, written without
                ' leading zeros. "ABCDEFGH" + "002" + "010" gives "ABCDEFGH.2.10". A request that
                ' does not reach these offsets and its quantity field is incomplete.
                If p_Dialogue.Demande_Client.Length < 43 OrElse _
                   p_Dialogue.Demande_Client.Length < 43 + Val(p_Dialogue.Demande_Client.Substring(41, 2)) Then
                    f_Message_Chaine_incomplete(p_Dialogue)
                    Exit Sub
                End If
                sQuote_Name = p_Dialogue.Demande_Client.Substring(3, 8) & "." & _
                    Format(Val(p_Dialogue.Demande_Client.Substring(11, 3)), "##0") & _
                    "." & Format(Val(p_Dialogue.Demande_Client.Substring(14, 3)), "##0")
                ' The two digits at 41..42 give the quantity's length, and the design name follows
                ' the quantity. "05" puts the quantity at 43..47 and the design name from 48
                ' onward.
                sNbre_Caract_Qte = CShort(Val(p_Dialogue.Demande_Client.Substring(41, 2)))
                sDesign_Name = p_Dialogue.Demande_Client.Substring(43 + sNbre_Caract_Qte)
                ' The two flag characters placed in front are the standard and quote indicators
                ' that VAS_Generer_Etude_Artios forwards after the 0303020 request type. "11"
                ' means standard with quote.
                p_Dialogue.Demande_Client = "11" & p_Dialogue.Demande_Client
            Else
                sDesign_Name = p_Dialogue.Demande_Client.Substring(3)
                p_Dialogue.Demande_Client = "10" & p_Dialogue.Demande_Client
            End If
        Else
            sDesign_Name = p_Dialogue.Demande_Client.Substring(3)
            p_Dialogue.Demande_Client = "00" & p_Dialogue.Demande_Client

        End If

        ' Generation must succeed before any load is attempted. On failure,
        ' VAS_Generer_Etude_Artios has already written the ERROR code and console message.
        If VAS_Generer_Etude_Artios(oRowConfigArtios, p_Dialogue) Then
            ' Replaces the reply left by the last VAS exchange, so that the load outcome is added
            ' to a known value.
            p_Dialogue.Reponse_Serveur = "0"
            If f_Charger_Etude_Artios(oRowConfigArtios, sDesign_Name, p_Standard, p_With_Quote, sQuote_Name) Then
                p_Dialogue.Reponse_Serveur += "OK_000"
                p_Dialogue.Message_Console = ""
                p_Dialogue.Niveau_Message = ""
                Exit Sub
            Else
                ' The study was generated, but its XML could not be found or read. The generation
                ' is not undone, and ERROR_2002 is returned.
                sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0298", _
                     "L'etude demandee est introuvable ou une anomalie a ete rencontree lors de son ouverture")
                p_Dialogue.Reponse_Serveur = "ERROR_2002 (" & sMessageErreur & ")"
                p_Dialogue.Message_Console = "[2002] " & sMessageErreur
            End If
        End If
    End Sub
#End Region

#Region "Demande_Chargement"
    '0303 012 - Charge une étude dans ArtiosCAD (p_Dialogue.Demande_Client), place le focus sur l'interface
    '       Si le chargement de la maquette échoue, il ne se passe rien
    '       Si le standard demandé existe, il est charge dans ArtiosCAD
    Public Sub Demande_Chargement(ByRef p_Dialogue As claDialogue, Optional ByVal p_Standard As Boolean = False, _
                                  Optional ByVal p_With_Quote As Boolean = False)
        ' Loads an already generated study's XML without contacting VAS. It parses the body in the
        ' same way as Demande_Generation_Chargement, but adds no flag prefix because nothing is
        ' forwarded.
        Dim oRowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow
        Dim sDesign_Name As String = ""
        Dim sQuote_Name As String = ""
        Dim sNbre_Caract_Qte As Short = 0
        Dim sMessageErreur As String = ""

        If Not f_Controle_Artios_Active(p_Dialogue) Then Return
        If p_Dialogue.Demande_Client.Length < 4 Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Exit Sub
        End If

        oRowConfigArtios = f_Lire_Row_Config_Artios(p_Dialogue)
        If oRowConfigArtios Is Nothing Then Exit Sub

        If p_Standard Then

            If p_With_Quote Then
                If p_Dialogue.Demande_Client.Length < 43 OrElse _
                   p_Dialogue.Demande_Client.Length < 43 + Val(p_Dialogue.Demande_Client.Substring(41, 2)) Then
                    f_Message_Chaine_incomplete(p_Dialogue)
                    Exit Sub
                End If
                sQuote_Name = p_Dialogue.Demande_Client.Substring(3, 8) & "." & _
                    Format(Val(p_Dialogue.Demande_Client.Substring(11, 3)), "##0") & _
                    "." & Format(Val(p_Dialogue.Demande_Client.Substring(14, 3)), "##0")
                sNbre_Caract_Qte = CShort(Val(p_Dialogue.Demande_Client.Substring(41, 2)))
                sDesign_Name = p_Dialogue.Demande_Client.Substring(43 + sNbre_Caract_Qte)
            Else
                sDesign_Name = p_Dialogue.Demande_Client.Substring(3)
            End If

            ' In the standard-with-quote case, f_Charger_Etude_Artios uses the quote name and
            ' ignores sDesign_Name.
            If f_Charger_Etude_Artios(oRowConfigArtios, sDesign_Name, p_Standard, p_With_Quote, sQuote_Name) Then
                p_Dialogue.Reponse_Serveur += "OK_000"
                p_Dialogue.Message_Console = ""
                p_Dialogue.Niveau_Message = ""
                Exit Sub
            End If

            ' The same message is used for both standard paths. In the quote case it names the
            ' design part, not the quote file.
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0300", "Le fichier xml pour le standard %1 n'existe pas", _
                                             sDesign_Name)
            p_Dialogue.Reponse_Serveur = "ERROR_2002 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2002] " & sMessageErreur
            Exit Sub
        End If

        ' Non-standard load: everything after the configuration number is the design name. Default
        ' flags let f_Charger_Etude_Artios add or guess the .MFG/.ARD extension.
        sDesign_Name = p_Dialogue.Demande_Client.Substring(3)
        If f_Charger_Etude_Artios(oRowConfigArtios, sDesign_Name) Then
            p_Dialogue.Reponse_Serveur += "OK_000"
            p_Dialogue.Message_Console = ""
            p_Dialogue.Niveau_Message = ""
            Exit Sub
        End If

        sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0301", "Le fichier xml pour l'etude %1 n'existe pas", _
                                         sDesign_Name)
        p_Dialogue.Reponse_Serveur = "ERROR_2002 (" & sMessageErreur & ")"
        p_Dialogue.Message_Console = "[2002] " & sMessageErreur
    End Sub
#End Region

#Region "Demande_Generation"

    '0303 021 - Génère une étude dans ArtiosCAD (p_Dialogue.Demande_Client), ne charge ni ne visualise l'étude
    '           Renvoi juste l'info que la demande a été faite
    '           p_Standard = True : le standard sera charge dans ArtiosCAD
    '           p_With_Quote = True : si p_Standard=True, les données de l'étude à charger seront piochées dans un répertoire de devis
    'La variable p_Dialogue.Demande_Client va contenir le nom du design suivi de la quantité a commander
    Public Sub Demande_Generation(ByRef p_Dialogue As claDialogue, Optional ByVal p_Standard As Boolean = False, _
                                   Optional ByVal p_With_Quote As Boolean = False)


        ' Generation only, without loading. The request body is prefixed with the two flag
        ' characters and forwarded as it is to VAS.
        If Not f_Controle_Artios_Active(p_Dialogue) Then Return

        If p_Dialogue.Demande_Client.Length < 4 Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Exit Sub
        End If

        Dim oRowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow = f_Lire_Row_Config_Artios(p_Dialogue)
        If oRowConfigArtios Is Nothing Then Exit Sub

        ' Prepending twice puts the standard flag first and the quote flag second, as
        ' Demande_Generation_Chargement sends them. Standard only gives "10", standard with quote
        ' gives "11", and neither gives "00". The quote flag is 1 only together with p_Standard.
        If p_Standard And p_With_Quote Then
            p_Dialogue.Demande_Client = "1" & p_Dialogue.Demande_Client
        Else
            p_Dialogue.Demande_Client = "0" & p_Dialogue.Demande_Client
        End If

        If p_Standard Then
            p_Dialogue.Demande_Client = "1" & p_Dialogue.Demande_Client
        Else
            p_Dialogue.Demande_Client = "0" & p_Dialogue.Demande_Client
        End If


        ' On success, "OK_000" is appended to whatever reply the final VAS exchange left in
        ' Reponse_Serveur. On failure, the generation routine has already filled in the error.
        If VAS_Generer_Etude_Artios(oRowConfigArtios, p_Dialogue) Then
            p_Dialogue.Reponse_Serveur += "OK_000"
            p_Dialogue.Message_Console = ""
            p_Dialogue.Niveau_Message = ""
        End If

    End Sub

#End Region

#Region "Demande_Variable"

    ' 0303 031 - Retourne la valeur de la variable XML ARTIOS p_Dialogue.Demande_Client
    '            Cette commande doit obligatoirement faire suite à un « 0303012 » ou « 0303021 »
    'Sinon l'erreur 2005 est déclarée
    Public Sub Demande_Variable(ByRef p_Dialogue As claDialogue)
        ' Reads one value from the loaded study XML. The body may carry a numeric reference before
        ' a dot, which chooses between the layout section (0) and a numbered design section.
        Dim sValeurVariable As String = ""
        Dim iLenValeur As Integer = 0
        Dim sNumRef As String = ""
        Dim iPosPoint As Integer = 0
        Dim sMessageErreur As String = ""

        If Not f_Controle_Artios_Active(p_Dialogue) Then Exit Sub

        If p_Dialogue.Demande_Client.Length < 4 Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Exit Sub
        End If

        ' Without a loaded study there is nothing to search. The method relies on
        ' f_Charger_Etude_Artios having succeeded earlier and returns ERROR_2005 otherwise.
        If _oBag.XmlEtudeArtios Is Nothing Then
            'L'erreur 2005 ne peut apparaitre que si le chargement de l'etude = demande artios 0303012 a ete effectue.
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0303", "Aucun fichier xml n'est actuellement chargé en mémoire")
            p_Dialogue.Reponse_Serveur = "ERROR_2005 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2005] " & sMessageErreur
            Exit Sub
        End If

        'on cherche à voir si la demande contien un préfixe (0. 1num_champ_parametrable=la pose ou 2. dimensions_largeur=autres champs)
        iPosPoint = InStr(p_Dialogue.Demande_Client, ".")
        ' InStr is 1-based, so the 1-based dot position is also the 0-based index of the character
        ' after the dot. For "2.dimensions_largeur", InStr gives 2, the prefix is "2" and the
        ' variable name is "dimensions_largeur".
        If iPosPoint > 0 Then
            sNumRef = p_Dialogue.Demande_Client.Substring(0, iPosPoint - 1)
            p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(iPosPoint)
        Else
            ' With no dot, the whole body is the variable name and reference 0 selects
            ' layout_data.
            sNumRef = "0"
        End If

        'Si la variable exist dans le fichier XML chargé
        ' Val reads an empty or non-numeric prefix as reference 0.
        If f_Lire_Variable_XML(p_Dialogue.Demande_Client, sValeurVariable, CInt(Val(sNumRef))) Then
            iLenValeur = sValeurVariable.Length
            ' The value is returned with a three-digit length prefix. "350" gives "OK_003350".
            ' PadLeft does not truncate, so a value of 1000 characters or more gets a longer
            ' length field.
            p_Dialogue.Reponse_Serveur += "OK_" & _
                CStr(iLenValeur).PadLeft(3, "0"c) & _
                sValeurVariable
            p_Dialogue.Message_Console = ""
            p_Dialogue.Niveau_Message = ""
            Exit Sub
        Else
            'La variable demandée n'existe pas dans le fichier xml : un avertissement 2004 est retourne
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0302", "La variable <%1> n'existe pas dans le fichier xml", _
                                            p_Dialogue.Demande_Client)
            ' A missing variable is a warning (2004), not an error. The message names the variable
            ' with its reference prefix removed.
            p_Dialogue.Reponse_Serveur = "WARNING_2004 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2004] " & sMessageErreur
        End If

    End Sub

#End Region

#Region "Demande_Visualisation_Etude"

    ' 0303 040 - Visualiser l'etude charge. Erreur si aucun fichier xml est charge
    '           Cette commande effectue une action sur l'interface VMC pour charger l'etude dans ArtiosCad
    Public Sub Demande_Visualisation_Etude(ByRef p_Dialogue As claDialogue)
        ' Shows the loaded study in ArtiosCAD. It requires a loaded study XML but does not check
        ' the Artios switch.
        Dim sMessageErreur As String = ""

        If _oBag.XmlEtudeArtios Is Nothing Then
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0303", "Aucun fichier xml n'est actuellement chargé en mémoire")
            p_Dialogue.Reponse_Serveur = "ERROR_2005 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2005] " & sMessageErreur
            Exit Sub
        End If

        Try
            ' Control.Invoke runs the delegate on the form's UI thread and waits for it to finish.
            ' An exception raised inside the delegate comes back here and becomes ERROR_2010.
            _oBag.frmMain.Invoke(_oBag.frmMain.Delegate_Artios_OpenForm)
        Catch ex As Exception
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0409", "Ouverture impossible de l'interface ArtiosCAD : ") & ex.Message
            p_Dialogue.Reponse_Serveur = "ERROR_2010 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2010] " & sMessageErreur
            Exit Sub
        End Try

        p_Dialogue.Reponse_Serveur += "OK_000"
    End Sub

#End Region

#Region "Demande_Fermeture_Etude"

    '0303 090 - Fermer l'etude charge. Erreur si aucun fichier xml est charge
    '           Cette commande effectue une action sur l'interface VMC pour fermer l'interface ArtiosCad
    Public Sub Demande_Fermeture_Etude(ByRef p_Dialogue As claDialogue)
        ' Closes the ArtiosCAD interface through the main form, under the same loaded-study
        ' requirement as the display request. Failures become ERROR_2011.
        Dim sMessageErreur As String = ""

        If _oBag.XmlEtudeArtios Is Nothing Then
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0303", "Aucun fichier xml n'est actuellement chargé en mémoire")
            p_Dialogue.Reponse_Serveur = "ERROR_2005 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2005] " & sMessageErreur
            Exit Sub
        End If

        Try
            ' Runs on the form's UI thread through Invoke. Exceptions from the delegate are caught
            ' below.
            _oBag.frmMain.Invoke(_oBag.frmMain.Delegate_Artios_CloseForm)
        Catch ex As Exception
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0410", "Fermeture impossible de l'interface ArtiosCAD : ") & ex.Message
            p_Dialogue.Reponse_Serveur = "ERROR_2011 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2011] " & sMessageErreur
            Exit Sub
        End Try

        p_Dialogue.Reponse_Serveur += "OK_000"
    End Sub

#End Region

#End Region

#End Region

#Region "VAS"

    ''' <summary>
    ''' Checks that a VAS server answers: it connects to the given host and port, sends the 0303000
    ''' request and disconnects. The reply text is returned through p_reponse_serveur and is not
    ''' parsed for a version.
    ''' </summary>
    Public Function VAS_Tester_Connexion(ByVal p_Nom_Serveur As String, ByVal p_Num_Port As Integer, ByRef p_Message As String, ByRef p_reponse_serveur As String) As Boolean
        Dim sDemandeClient As String

        p_Message = ""
        p_reponse_serveur = ""

        ' Overwrites the shared client's target. A later generation sets its own host and port
        ' from the configuration row, so this does not affect it.
        _oClientTCP.Nom_serveur = p_Nom_Serveur
        _oClientTCP.Numero_Port = p_Num_Port

        If Not _oClientTCP.Connexion_Serveur() Then
            p_Message = _oLocal.GetText(Asy.IdRes, "_#0304", "Le serveur ne répond pas, veuillez paramétrer un autre serveur ou vérifier le numéro de port.")
            Return False
        End If

        'Controle Version Serveur VAS
        sDemandeClient = "0303000"
        ' The connection is closed on both the failure and success paths, because the TCP client
        ' is shared with later calls.
        If Not VAS_Envoi_Demande_Client(sDemandeClient, p_Message, p_reponse_serveur) Then
            _oClientTCP.Deconnexion_Serveur()
            Return False
        End If

        ' Echange OK
        _oClientTCP.Deconnexion_Serveur()
        Return True

    End Function

#Region " - Envois vers Volume Artios Server"

    ''' <summary>
    ''' Runs the whole VAS exchange for one generation: connect, ask for the version (0303002),
    ''' possibly switch to UTF-8, send 0303001, then send 0303020 with the payload, and disconnect.
    ''' Failures return False after writing a specific ERROR code (2008, 2012, 2009, 2003) into the
    ''' dialogue.
    ''' </summary>
    Public Function VAS_Generer_Etude_Artios(ByVal p_RowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow, ByRef p_Dialogue As claDialogue)
        ' The caller's prepared body, flags included, is kept here because the exchanges below
        ' overwrite Reponse_Serveur and Message_Console in the same dialogue.
        Dim sDemande_VAS As String = p_Dialogue.Demande_Client

        Dim sDemandeClient As String = ""
        Dim sMessageErreur As String = ""
        Dim sLog As String = ""

        _oClientTCP.Nom_serveur = p_RowConfigArtios.ARTIOS_HOSTNAME
        _oClientTCP.Numero_Port = p_RowConfigArtios.ARTIOS_PORT
        ' Each generation starts in the default code page. UTF-8 is turned on only after VAS
        ' accepts the UTF8 request below.
        _oClientTCP.CodePageUTF8 = False
        ' A failed connection leaves nothing open. The transport message goes to the console, and
        ' the client receives ERROR_2008.
        If Not _oClientTCP.Connexion_Serveur() Then
            _oServeurVMC.Console_Ecrire_Erreur_Artios(_oClientTCP.Message_Erreur)
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0305", "Communication impossible avec Volume Artios Server - Contactez votre administrateur pour qu'il verifie si VAS est toujours actif.")
            p_Dialogue.Reponse_Serveur = "ERROR_2008 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2008] " & sMessageErreur
            Return False
        End If
        _oServeurVMC.Console_Ecrire_Info_Artios("Connexion au service VAS (" & _
                                                _oClientTCP.Nom_serveur & " / " & _
                                                _oClientTCP.Point_Distant & ")")
        '-- Controle de la version serveur VAS
        sDemandeClient = "0303002"
        ' A failed version request or an unparsable reply is not fatal. The generation continues
        ' in the default code page.
        If VAS_Envoi_Demande_Client(sDemandeClient, p_Dialogue.Message_Console, p_Dialogue.Reponse_Serveur) Then

            If f_Extraire_Reponse_Version(p_Dialogue.Reponse_Serveur) Then

                ' The UTF-8 step runs only when Comparer_Versions returns zero or less for the
                ' parsed version against "2.0.5".
                If StringTools.Comparer_Versions(_Version_Serveur_VAS, "2.0.5", 0) <= 0 Then

                    '-- Nouveaute Utf8 à partir de la version 2.0.5 > on envoi le mode Utf8 à VAS
                    'Ne concerne que les environnements bilingues pour lesquels les données doivent être utf-8
                    'Ne pas informer VAS de l'existence d'un mode utf-8 même si demande utf-8 cote VMC sans connaitre le jeu de caractères 
                    'de base des design voir section 1.2 du mode d'emploi
                    sDemandeClient = "030300004UTF8"
                    ' The request carries the four-character value UTF8 behind the two-digit
                    ' length 04. A refusal aborts the generation with ERROR_2012 and closes the
                    ' connection.
                    If Not VAS_Envoi_Demande_Client(sDemandeClient, p_Dialogue.Message_Console, p_Dialogue.Reponse_Serveur) Then
                        _oServeurVMC.Console_Ecrire_Erreur_Artios(p_Dialogue.Message_Console)
                        sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0299", _
                                        "La demande de generation d'etude transmise à Volume Artios Server a echoue")
                        p_Dialogue.Reponse_Serveur = "ERROR_2012 (" & sMessageErreur & ")"
                        p_Dialogue.Message_Console = "[2012] " & sMessageErreur
                        _oClientTCP.Deconnexion_Serveur()
                        Return False
                    End If

                    ' Set only after VAS accepted the switch, so the 0303001 and 0303020 requests
                    ' that follow are sent in UTF-8.
                    _oClientTCP.CodePageUTF8 = True
                    sLog = _oLocal.GetText(Asy.IdRes, "_#0412", "Jeu de caractères émis") & " : " & IIf(_oClientTCP.CodePageUTF8, "utf-8", _oClientTCP.CodePageName)
                    _oServeurVMC.Console_Ecrire_Info_Journal("[VAS] " & sLog)
                End If
            End If
        End If

        ' This request must succeed before the study request is sent. A failure ends the exchange
        ' with ERROR_2009.
        sDemandeClient = "0303001"
        If Not VAS_Envoi_Demande_Client(sDemandeClient, p_Dialogue.Message_Console, p_Dialogue.Reponse_Serveur) Then
            If p_Dialogue.Reponse_Serveur.StartsWith("?") Then
                p_Dialogue.Reponse_Serveur = Replace(p_Dialogue.Reponse_Serveur, "?", "ERROR_")
            End If

            _oServeurVMC.Console_Ecrire_Erreur_Artios(p_Dialogue.Message_Console)
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0299", _
                            "La demande de generation d'etude transmise à Volume Artios Server a echoue")
            p_Dialogue.Reponse_Serveur = "ERROR_2009 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2009] " & sMessageErreur
            _oClientTCP.Deconnexion_Serveur()
            Return False
        End If

        ' The study request is the type 0303020, one database-modified flag character, then the
        ' payload. With the flag set and payload "10005BOX", the request is "0303020110005BOX".
        sDemandeClient = "0303020"

        '-- Ajout du flag des data base modifiees
        sDemandeClient += IIf(_oBag.Flag_dsConfigArtios_Modifie, "1", "0")
        sDemandeClient += sDemande_VAS

        If Not VAS_Envoi_Demande_Client(sDemandeClient, p_Dialogue.Message_Console, p_Dialogue.Reponse_Serveur) Then
            If p_Dialogue.Reponse_Serveur.StartsWith("?") Then
                p_Dialogue.Reponse_Serveur = Replace(p_Dialogue.Reponse_Serveur, "?", "ERROR_")
            End If
            _oServeurVMC.Console_Ecrire_Erreur_Artios(p_Dialogue.Message_Console)
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0299", _
                            "La demande de generation d'etude transmise à Volume Artios Server a echoue")
            p_Dialogue.Reponse_Serveur = "ERROR_2003 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2003] " & sMessageErreur
            _oClientTCP.Deconnexion_Serveur()
            Return False
        End If

        _oClientTCP.Deconnexion_Serveur()
        _oServeurVMC.Console_Ecrire_Info_Artios("Déconnexion du service VAS")

        ' The transport and protocol checks passed, but the reply can still start with ERROR_. In
        ' that case the method reports failure and keeps the modified flag set.
        If Not p_Dialogue.Reponse_Serveur.StartsWith("ERROR_") Then
            _oServeurVMC.Console_Ecrire_Info_Artios(_oLocal.GetText(Asy.IdRes, "_#0306", "Demande génération %1 OK", _
                                                    sDemande_VAS))
        Else
            _oServeurVMC.Console_Ecrire_Erreur_Artios(p_Dialogue.Message_Console)
            Return False
        End If

        ' The flag is cleared only after VAS accepted a study request. If the request fails, the
        ' next generation still reports "1".
        _oBag.Flag_dsConfigArtios_Modifie = False

        Return True
    End Function


    ''' <summary>
    ''' Sends one request and reads its reply. The protocol object formats the request and rejects a
    ''' malformed one before anything is sent, the TCP client carries it, and the protocol object
    ''' parses the reply. Returns True only when all steps pass without an error message;
    ''' p_Reponse_Serveur then holds the raw server reply.
    ''' </summary>
    Private Function VAS_Envoi_Demande_Client(ByVal p_Type_Demande As String, ByRef p_Message_erreur As String, ByRef p_Reponse_Serveur As String) As Boolean
        Dim sDemande_Client_Format_VAS As String = ""
        Dim sMessage_Erreur As String = ""
        Dim sLog As String

        sDemande_Client_Format_VAS = _oProtocole_client.Format_Demande_Client(p_Type_Demande)
        Dim bCommande_Erreur As Boolean = _oProtocole_client.Gestion_Erreur_Demande_Client(sDemande_Client_Format_VAS, sMessage_Erreur)

        ' When formatting produced a message, the formatted request is returned as the reply so
        ' that the caller can report what was rejected.
        If sMessage_Erreur <> "" Then
            p_Reponse_Serveur = sDemande_Client_Format_VAS
            p_Message_erreur = sMessage_Erreur
        End If

        Dim bAvertissement, bReponse_Complete As Boolean

        If bCommande_Erreur Then
            'le message d'erreur doit etre renvoye au VMC client par la fonction appelante
            Return False
        Else
            ' Transport failures put the TCP client's message into both outputs, so callers see a
            ' reason even without a server reply.
            If Not _oClientTCP.Envoi_Demande_Client(sDemande_Client_Format_VAS) Then
                p_Reponse_Serveur = _oClientTCP.Message_Erreur
                p_Message_erreur = "Erreur communication avec VAS : " & _oClientTCP.Message_Erreur
                Return False
            End If

            If Not _oClientTCP.Lire_Reponse_Serveur(p_Reponse_Serveur) Then
                p_Reponse_Serveur = _oClientTCP.Message_Erreur
                p_Message_erreur = "Erreur communication avec VAS : " & _oClientTCP.Message_Erreur
                Return False
            End If

            _oProtocole_client.Gestion_Reponse_Serveur(p_Reponse_Serveur, sMessage_Erreur, bAvertissement, bReponse_Complete)

            ' A protocol-level error returns False while p_Reponse_Serveur still holds the
            ' server's raw reply, which callers inspect before replacing it.
            If Not sMessage_Erreur = "" Then
                p_Message_erreur = sMessage_Erreur
                Return False
            End If

            'Tout s'est bien passe
            If Not _oServeurVMC Is Nothing Then
                sLog = "[VAS] Demande envoyée : " & sDemande_Client_Format_VAS
                _oServeurVMC.Console_Ecrire_Info_Journal(sLog)
            End If

            Return True

        End If

    End Function

    ''' <summary>
    ''' Parses a version reply made of a two-digit length followed by that many characters.
    ''' "052.0.5" gives length 5 and version "2.0.5". Returns False when the reply is shorter than 3
    ''' characters or shorter than its declared length.
    ''' </summary>
    Private Function f_Extraire_Reponse_Version(ByVal p_Reponse_Serveur As String) As Boolean

        Dim iLenVersion As Integer
        Dim sLenVersion As String
        Dim sReponseServeurTMP As String

        _Version_Serveur_VAS = "?"

        If p_Reponse_Serveur.Length < 3 Then Return False

        sReponseServeurTMP = p_Reponse_Serveur

        sLenVersion = sReponseServeurTMP.Substring(0, 2)
        iLenVersion = CInt(Val(sLenVersion))
        ' A length of 0, or non-numeric digits (Val gives 0), returns True with the version left
        ' at "?".
        If iLenVersion > 0 Then
            'Longueur incorrecte
            If sReponseServeurTMP.Length < (2 + iLenVersion) Then Return False
            _Version_Serveur_VAS = sReponseServeurTMP.Substring(2, iLenVersion)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Gate used by most request handlers. It writes ERROR_2006 into the dialogue when the user's
    ''' Artios switch is off, so callers only need to return.
    ''' </summary>
    Private Function f_Controle_Artios_Active(ByRef p_Dialogue As claDialogue) As Boolean
        Dim sMessageErreur As String = ""
        'on teste si l'integration Artios est bien valide dans les parametres de l'utilisateur ('vmc artios_enable = "1"'pour l'utilisateur)
        '-> ajouter " Artios_Enable=false" pour desactiver l'integration Artios
        If Not _oBag.UserGlobalSettings.Artios_Enable Then
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0307", "L'interface Artios n'est pas activée")
            p_Dialogue.Reponse_Serveur = "ERROR_2006 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2006] " & sMessageErreur
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Resolves the study's XML file under XMLDATA_DIRECTORY and loads it into
    ''' _oBag.XmlEtudeArtios. Standard studies use "standard.&lt;name&gt;.xml", quote studies
    ''' "devis.&lt;quote&gt;.xml", and other designs "&lt;name&gt;.xml" with an .MFG or .ARD
    ''' extension in the name. Returns False, after logging, when the path is outside the directory,
    ''' missing or unreadable.
    ''' </summary>
    Private Function f_Charger_Etude_Artios(ByVal p_RowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow, _
                                            ByVal p_NomDesign As String, Optional ByVal p_Standard As Boolean = False, _
                                            Optional ByVal p_With_Quote As Boolean = False, _
                                            Optional ByVal p_Devis As String = "") As Boolean
        Dim sFichierDesign As String = ""
        Dim sExt As String = ""
        Dim sMessage As String = ""
        If p_Standard Then
            If p_With_Quote Then
                'on prend les donnees xml du devis
                sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, "devis." & p_Devis & ".xml")
            Else
                'on prend les donnees xml du standard designe
                sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, "standard." & p_NomDesign & ".xml")
            End If
        Else
            ' Adds .MFG or .ARD when the configuration searches only one kind. "BOX" with only
            ' MFG_SEARCH becomes "BOX.MFG", and the file becomes "BOX.MFG.xml".
            p_NomDesign = Extension_Automatique(p_RowConfigArtios, p_NomDesign)
            sExt = IO.Path.GetExtension(p_NomDesign).ToUpper
            Select Case sExt
                Case ".MFG"
                    sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, p_NomDesign & ".xml")
                Case ".ARD"
                    'pas encore de design
                    sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, p_NomDesign & ".xml")
                Case Else
                    'l'utilisateur n'a pas rentré d'extension
                    sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, p_NomDesign & ".MFG.xml")
                    If Not My.Computer.FileSystem.FileExists(sFichierDesign) Then sFichierDesign = IO.Path.Combine(p_RowConfigArtios.XMLDATA_DIRECTORY, p_NomDesign & ".ARD.xml")
            End Select
        End If

        'On teste si le fichier xml reste dans le repertoire des donnees xml
        If Not f_Chemin_Dans_Repertoire(p_RowConfigArtios.XMLDATA_DIRECTORY, sFichierDesign) Then
            sMessage = "[f_charger_etude_Artios] File not found : " & sFichierDesign
            _oServeurVMC.Console_Ecrire_Erreur_Artios(sMessage)
            Return False
        End If

        'On teste si le fichier xml existe
        If Not My.Computer.FileSystem.FileExists(sFichierDesign) Then
            sMessage = "[f_charger_etude_Artios] File not found : " & sFichierDesign
            _oServeurVMC.Console_Ecrire_Erreur_Artios(sMessage)
            Return False
        End If
        'on remplie la nouvelle variable oXmlEtudeArtios avec les donnees du fichier xml
        Try
            ' XmlEtudeArtios is replaced before loading. When Load_ThisPath throws, no study is
            ' loaded any more, so a variable request gets ERROR_2005.
            _oBag.XmlEtudeArtios = New claXmlIniManager
            _oBag.XmlEtudeArtios.Load_ThisPath(sFichierDesign)
        Catch
            _oBag.XmlEtudeArtios = Nothing
            sMessage = "[f_charger_etude_Artios] Error loading XML file : " & sFichierDesign
            _oServeurVMC.Console_Ecrire_Erreur_Artios(sMessage)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the file's full path lies inside the directory. GetFullPath resolves ".."
    ''' segments, and the trailing separator stops a sibling such as "xml2" from matching a base
    ''' "xml". An empty directory means the current directory, the comparison ignores case, and any
    ''' path exception gives False.
    ''' </summary>
    Private Function f_Chemin_Dans_Repertoire(ByVal p_Repertoire As String, ByVal p_Fichier As String) As Boolean
        Try
            Dim sBase As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(p_Repertoire), ".", p_Repertoire))
            If Not sBase.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then sBase &= IO.Path.DirectorySeparatorChar
            Dim sFichier As String = IO.Path.GetFullPath(p_Fichier)
            Return sFichier.StartsWith(sBase, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reference 0 reads the layout_data section and any other number reads that numbered
    ''' design_data section. An empty section or a missing key gives False. A study must already be
    ''' loaded in _oBag.XmlEtudeArtios.
    ''' </summary>
    Public Function f_Lire_Variable_XML(ByVal p_Code_Variable As String, ByRef p_Valeur_Variable As String, _
                        Optional ByVal p_Num_Reference As Integer = 0) As Boolean

        Dim oDictionnaire As New Dictionary(Of String, String)

        If p_Num_Reference = 0 Then
            oDictionnaire = _oBag.XmlEtudeArtios.GetData("layout_data", p_Num_Reference.ToString())
        Else
            oDictionnaire = _oBag.XmlEtudeArtios.GetData("design_data", p_Num_Reference.ToString())
        End If

        If Not oDictionnaire.Count > 0 Then Return False

        If Not oDictionnaire.TryGetValue(p_Code_Variable, p_Valeur_Variable) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Reads a custom field from the section chosen by p_Pose: 0 gives layout_data, anything else
    ''' design_data. The key is custom_field_&lt;order&gt;_&lt;code&gt;, so order 2 and code Champ1
    ''' give custom_field_2_Champ1. CDbl throws when p_Pose is not numeric.
    ''' </summary>
    Public Function f_Lire_Champ_Parametrable_XML(ByVal p_Pose As String, ByVal p_Num_Order As Integer, ByVal p_Code_Variable As String, _
                        ByRef p_Valeur_Variable As String) As Boolean

        Dim oDictionnaire As New Dictionary(Of String, String)
        Dim sKey As String = ""
        '   <custom_field_2_Champ1>the value of this custom field</custom_field_2_Champ1>
        '   <custom_field_2_Champ2>another custom field</custom_field_2_Champ2>
        '   <custom_field_3_Champ1>another one</custom_field_3_Champ1>

        If CDbl(p_Pose) = 0 Then
            oDictionnaire = _oBag.XmlEtudeArtios.GetData("layout_data", p_Pose)
        Else
            oDictionnaire = _oBag.XmlEtudeArtios.GetData("design_data", p_Pose)
        End If

        If Not oDictionnaire.Count > 0 Then Return False

        sKey = "custom_field_" & p_Num_Order & "_" & p_Code_Variable

        If Not oDictionnaire.TryGetValue(sKey, p_Valeur_Variable) Then
            Return False
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Builds "#A#B#C#D#E#" from length-prefixed fields: a two-digit length and its text, one
    ''' character, a two-digit length and its text, three characters, then a one-digit length and
    ''' its text. "03ABC" + "X" + "02DE" + "123" + "0" gives "#ABC#X#DE#123##". Any field that runs
    ''' past the end writes ERROR_2007 and returns "". Characters after the last field are ignored.
    ''' </summary>
    Private Function f_Composer_Id_String(ByRef p_Dialogue As claDialogue) As String
        Dim iRang As Integer
        Dim iLen As Integer
        Dim sIdString As String = ""

        If p_Dialogue.Demande_Client.Length < 2 Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        iLen = CInt(Val(p_Dialogue.Demande_Client.Substring(0, 2)))

        If p_Dialogue.Demande_Client.Length < (2 + iLen) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        sIdString = "#"

        sIdString &= p_Dialogue.Demande_Client.Substring(2, iLen) & "#"

        iRang = 2 + iLen

        If p_Dialogue.Demande_Client.Length < (iRang + 1) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        sIdString &= p_Dialogue.Demande_Client.Substring(iRang, 1) & "#"
        iRang += 1

        If p_Dialogue.Demande_Client.Length < (iRang + 2) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        iLen = CInt(Val(p_Dialogue.Demande_Client.Substring(iRang, 2)))
        iRang += 2

        If p_Dialogue.Demande_Client.Length < (iRang + iLen) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        sIdString &= p_Dialogue.Demande_Client.Substring(iRang, iLen) & "#"
        iRang += iLen

        If p_Dialogue.Demande_Client.Length < (iRang + 3) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        sIdString &= p_Dialogue.Demande_Client.Substring(iRang, 3) & "#"
        iRang += 3

        If p_Dialogue.Demande_Client.Length < (iRang + 1) Then
            f_Message_Chaine_incomplete(p_Dialogue)
            Return ""
        End If

        iLen = CInt(Val(p_Dialogue.Demande_Client.Substring(iRang, 1)))
        'quand la longueur = 0, il faut rajouter un # apres Nom_Charge dans Id_string
        If iLen = 0 Then
            ' With a zero length the final field is empty, but its closing "#" is still needed so
            ' that the identifier keeps five fields.
            sIdString &= "#"
        Else
            iRang += 1
            If p_Dialogue.Demande_Client.Length < (iRang + iLen) Then
                f_Message_Chaine_incomplete(p_Dialogue)
                Return ""
            End If

            sIdString &= p_Dialogue.Demande_Client.Substring(iRang, iLen) & "#"
        End If
        Return sIdString

    End Function

    ''' <summary>
    ''' Reads the configuration number from the first three characters (Val makes non-digits 0) and
    ''' returns its row. When no row matches, it writes ERROR_2001 and returns Nothing. Callers
    ''' first check that the body has at least 4 characters.
    ''' </summary>
    Private Function f_Lire_Row_Config_Artios(ByRef p_Dialogue As claDialogue) As dsConfigArtios0.CONFIG_ARTIOSRow
        Dim iNum_Config As Integer
        Dim oRowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow
        Dim sMessageErreur As String = ""

        iNum_Config = CInt(Val(p_Dialogue.Demande_Client.Substring(0, 3)))

        oRowConfigArtios = _oBag.dsConfigArtios.CONFIG_ARTIOS.FindByNUM_CONFIG(iNum_Config)

        '-- Si l'environnement n'est pas identifié, on stoppe le traitement
        If oRowConfigArtios Is Nothing Then
            sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0297", "L'environnement %1 (%2) n'existe pas", _
                                                      CStr(iNum_Config), p_Dialogue.Demande_Client)
            p_Dialogue.Reponse_Serveur = "ERROR_2001 (" & sMessageErreur & ")"
            p_Dialogue.Message_Console = "[2001] " & sMessageErreur
            Return Nothing
        End If

        Return oRowConfigArtios
    End Function

    ''' <summary>
    ''' Writes ERROR_2007 with the whole request body quoted, so the client sees exactly what was
    ''' rejected.
    ''' </summary>
    Private Sub f_Message_Chaine_incomplete(ByRef p_Dialogue As claDialogue)
        Dim sMessageErreur As String = ""
        sMessageErreur = _oLocal.GetText(Asy.IdRes, "_#0308", "La demande [%1] est incomplète", p_Dialogue.Demande_Client)
        p_Dialogue.Reponse_Serveur = "ERROR_2007 (" & sMessageErreur & ")"
        p_Dialogue.Message_Console = "[2007] " & sMessageErreur
    End Sub

    ''' <summary>
    ''' Leaves names already ending in .MFG or .ARD (any case) unchanged. Otherwise it appends the
    ''' one extension the configuration searches for. With both searches or neither, the name stays
    ''' bare and f_Charger_Etude_Artios tries both files.
    ''' </summary>
    Private Function Extension_Automatique(ByVal p_RowConfigArtios As dsConfigArtios0.CONFIG_ARTIOSRow, ByVal p_Design_Name As String)

        If IO.Path.GetExtension(p_Design_Name).ToUpper <> ".MFG" And IO.Path.GetExtension(p_Design_Name).ToUpper <> ".ARD" Then
            If p_RowConfigArtios.MFG_SEARCH And Not p_RowConfigArtios.ARD_SEARCH Then
                p_Design_Name = p_Design_Name & ".MFG"
            ElseIf Not p_RowConfigArtios.MFG_SEARCH And p_RowConfigArtios.ARD_SEARCH Then
                p_Design_Name = p_Design_Name & ".ARD"
            End If
        End If

        Return p_Design_Name

    End Function

#End Region

#End Region

End Class
