Option Explicit On
Option Infer Off


''' <summary>
''' Keeps a reference to the server so handlers can write console traces and pass it to the helpers
''' they create.
''' </summary>
Public Class claProtocoleServeurVMC


#Region " Constantes "

    ' Identifiant VMC
    Private _GUID As String = "dtc4e1d6dg5j1q98u1y6f1s872e1c6e6r2fe"

#End Region ' "Constantes"

#Region " Variables membres "

    ''' <summary>
    ''' Shared context: it supplies the localization object, the global version info and the user
    ''' settings, plus the DocTableur, Relais and frmMain members that outlive a single request.
    ''' </summary>
    Private _oBag As claBag
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    Private _oServeurVMC As claServeurVMC
    ''' <summary>
    ''' Created on the first Artios request (010–099) and reused for later ones on this instance.
    ''' </summary>
    Private _oClientArtios As claClientArtios
    ''' <summary>
    ''' Created on the first geolocation request and reused afterwards.
    ''' </summary>
    Private _oGeolocalisation As claGeolocalisation


#End Region ' "Variables membres"

#Region " Variables statiques "

  Private _ctBufferSize As Integer = 1024

#End Region ' "Variables statiques"

#Region " Constructeur "

  Public Sub New(ByVal p_Bag As claBag, _
                 ByVal p_Serveur As claServeurVMC)

    _oBag = p_Bag

    ' Localization is taken once here, and every protocol error text below comes from it.
    _oLocal = _oBag.Local

    _oServeurVMC = p_Serveur

  End Sub

#End Region ' "Constructeur"

#Region " Traitement du dialogue avec l'application cliente "

  ''' <summary>
  ''' Every output field is reset first, so an early return keeps no value from a previous request.
  ''' Niveau_Message starts as "?", and only some handlers set it to an empty string.
  ''' </summary>
  Public Sub Format_Reponse_Serveur(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    p_Dialogue.Code_Protocole = ""
    p_Dialogue.Code_Logiciel = ""
    p_Dialogue.Code_Demande = ""

    p_Dialogue.Reponse_Serveur = ""

    p_Dialogue.Message_Console = ""
    p_Dialogue.Niveau_Message = "?"

    ' 8 is the length of the shortest unencrypted request: 2 protocol digits, 2 software digits, 1
    ' flag character and 3 request digits. For example, "03010000" gives protocol 03, software 01,
    ' flag 0 and request 000. The "#" is written here because this exit skips the terminator that
    ' f_protocole_03 appends.
    If p_Dialogue.Demande_Client.Length < 8 Then
      ' Chaine de longueur insuffisante
      szMessage = _oLocal.GetText(Asy.IdRes, _
                                  "_#0316", _
                                  "Erreur protocole : Chaîne incomplète (%1)", _
                                  New String() {p_Dialogue.Demande_Client})
      p_Dialogue.Reponse_Serveur = "ERROR_616 (" & szMessage & ")#"
      p_Dialogue.Message_Console = "[616] " & szMessage
      Exit Sub
    End If

    ' Demande Code Protocole 02 chiffres
    p_Dialogue.Code_Protocole = p_Dialogue.Demande_Client.Substring(0, 2)
    ' Each parsing step removes the part it has read, so the next step always reads from the start
    ' of Demande_Client.
    p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(2)

    ' Only protocol 03 is understood. Any other code gets ERROR_601, again with its own "#",
    ' because f_protocole_03 is never reached.
    Select Case p_Dialogue.Code_Protocole
      Case "03"
        f_protocole_03(p_Dialogue)
      Case Else
        ' Code protocole inconnu
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0317", _
                                    "Erreur protocole : Code Protocole inconnu (%1)", _
                                    New String() {p_Dialogue.Code_Protocole})
        p_Dialogue.Reponse_Serveur = "ERROR_601 (" & szMessage & ")#"
        p_Dialogue.Message_Console = "[601] " & szMessage
    End Select

  End Sub

#End Region ' "Traitement du dialogue avec l'application cliente"

#Region " Protocole 03 "

  Private Sub f_protocole_03(ByRef p_Dialogue As claDialogue)

    Dim bCrypte As Boolean = False
    Dim szCodeDemande As String
    Dim szMessage As String = ""

    ' Demande Code Logiciel 02 chiffres
    p_Dialogue.Code_Logiciel = p_Dialogue.Demande_Client.Substring(0, 2)
    p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(2)

    ' Caractère protocole demande cryptée ou non
    bCrypte = (Not p_Dialogue.Demande_Client.StartsWith("0"))

    If bCrypte = True Then
      p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(1)

      ' The four characters after the flag serve as the clear reply prefix and as part of the
      ' decryption key. For "1ABCD<cipher>" the reply starts with "1ABCD".
      szCodeDemande = p_Dialogue.Demande_Client.Substring(0, 4)
      ' On failure, f_Decryptage_Demande has already set ERROR_617 with its "#" delimiter, and the
      ' sub exits.
      If Not f_Decryptage_Demande(p_Dialogue) Then
        Exit Sub
      End If
      ' Reply prefix: "1" plus the four-character code when the request is encrypted, "0"
      ' otherwise. Successful handlers append to it with &=.
      p_Dialogue.Reponse_Serveur = "1" & szCodeDemande

    Else
      p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(1)
      p_Dialogue.Reponse_Serveur = "0"

    End If

    ' Demande Code Demande 03 chiffres
    p_Dialogue.Code_Demande = p_Dialogue.Demande_Client.Substring(0, 3)
    ' After decryption this reads the decrypted text, so an encrypted request carries its request
    ' code inside the ciphertext. A remainder of exactly three characters leaves an empty argument
    ' string for the handler.
    If p_Dialogue.Demande_Client.Length > 3 Then
      p_Dialogue.Demande_Client = p_Dialogue.Demande_Client.Substring(3)
    Else
      p_Dialogue.Demande_Client = ""
    End If

    ' Routes by software code. Each branch accepts its own set of request codes, and codes outside
    ' that set get ERROR_603.
    Select Case p_Dialogue.Code_Logiciel
      Case "01" ' Direct-Planning
        f_logiciel_DirectPlanning(p_Dialogue)
      Case "02" ' Volupack
        f_logiciel_Volupack(p_Dialogue)
      Case "04" ' Relais VMC
        f_logiciel_Relais_VMC(p_Dialogue)
      Case "05" ' Reflex Client
          f_logiciel_ReflexClient(p_Dialogue)
      Case Else
        ' Code logiciel inconnu
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0318", _
                                    "Erreur protocole : Code Logiciel inconnu (%1)", _
                                    New String() {p_Dialogue.Code_Logiciel})
        ' This error carries no "#" of its own, because the terminator below is appended on every
        ' path that reaches the end of this sub.
        p_Dialogue.Reponse_Serveur = "ERROR_602 (" & szMessage & ")"
        p_Dialogue.Message_Console = "[602] " & szMessage
    End Select

    ' Error replies assign Reponse_Serveur outright and drop the "0"/"1" prefix. They therefore
    ' start with "ERROR_", and f_Cryptage_Reponse leaves them unencrypted.
    If bCrypte = True Then
      f_Cryptage_Reponse(p_Dialogue)
    End If

    ' Délimiteur fin Réponse Serveur
    p_Dialogue.Reponse_Serveur &= "#"

    ' Within this class only the Volupack router sets Reponse_Avec_RC, so in the code shown only
    ' its replies end with CR/LF after the "#".
    If p_Dialogue.Reponse_Avec_RC Then
      p_Dialogue.Reponse_Serveur &= vbCrLf
    End If
  End Sub

#End Region ' "Protocole 03"

#Region " Logiciel Direct-Planning "

  Private Sub f_logiciel_DirectPlanning(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    ' Direct-Planning accepts only the connection test and the export codes. Case ranges on
    ' strings compare text, which for three-digit codes matches the numeric range: "150" falls in
    ' "100" To "199".
    Select Case p_Dialogue.Code_Demande
      Case "000"
        Try
          f_demande_test(p_Dialogue)
        Catch ex As Exception
          ' A failure replaces the reply with ERROR_604, so the client always gets a status.
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_test : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "100" To "199"
        Try
          f_demande_Export_Tableur(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Export_Tableur : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case Else
        ' Code requête inconnu
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0319", _
                                    "Erreur protocole : Code Requete inconnu (%1)", _
                                    New String() {p_Dialogue.Code_Demande})
        p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
        p_Dialogue.Message_Console = "[603] " & szMessage
    End Select

  End Sub

#End Region ' "Logiciel Direct-Planning"

#Region " Logiciel Volupack "

  ''' <summary>
  ''' Volupack accepts the widest set of codes: test, version, Artios 010–099, export 100–199,
  ''' interface 200–299 and shutdown 999.
  ''' </summary>
  Private Sub f_logiciel_Volupack(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    Select Case p_Dialogue.Code_Demande
      Case "000"
        Try
          f_demande_test(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_test : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "001"
        Try
          f_demande_version_VMC(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_version_VMC : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      ' The whole Artios range goes through one Try, so an exception raised inside claClientArtios
      ' becomes ERROR_604 carrying the exception text.
      Case "010" To "099"
        Try
          f_demande_Artios(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Artios : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "100" To "199"
        Try
          f_demande_Export_Tableur(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Export_Tableur : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "200" To "299"
        Try
          f_demande_Interface(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Interface : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "999"
        Try
          f_demande_fermeture_VMC(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_fermeture_VMC : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case Else
        ' Code requête inconnu
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0319", _
                                    "Erreur protocole : Code Requete inconnu (%1)", _
                                    New String() {p_Dialogue.Code_Demande})
        p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
        p_Dialogue.Message_Console = "[603] " & szMessage
    End Select

    ' This is set after every branch, errors included, so every Volupack reply ends with CR/LF.
    p_Dialogue.Reponse_Avec_RC = True

  End Sub

#End Region ' "Logiciel Volupack"

#Region " Logiciel Relais VMC "

  ''' <summary>
  ''' Accepts test, version, export 100–199 and geolocation 300–399, with no CR/LF on the reply.
  ''' </summary>
  Private Sub f_logiciel_Relais_VMC(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    Select Case p_Dialogue.Code_Demande
      Case "000"
        Try
          f_demande_test(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_test : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "001"
        Try
          f_demande_version_VMC(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_version_VMC : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "100" To "199"
        Try
          f_demande_Export_Tableur(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Export_Tableur : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case "300" To "399"
        Try
          f_demande_Geolocalisation(p_Dialogue)
        Catch ex As Exception
          p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Geolocalisation : " & ex.Message
          p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
        End Try
      Case Else
        ' Code requête inconnu
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0319", _
                                    "Erreur protocole : Code Requete inconnu (%1)", _
                                    New String() {p_Dialogue.Code_Demande})
        p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
        p_Dialogue.Message_Console = "[603] " & szMessage
    End Select

  End Sub

#End Region ' "Logiciel Relais VMC"

#Region " Logiciel Reflex Client "

    ''' <summary>
    ''' Accepts test, version and export codes only, with no CR/LF on the reply.
    ''' </summary>
    Private Sub f_logiciel_ReflexClient(ByRef p_Dialogue As claDialogue)

        Dim szMessage As String = ""

        Select Case p_Dialogue.Code_Demande
            Case "000"
                Try
                    f_demande_test(p_Dialogue)
                Catch ex As Exception
                    p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_test : " & ex.Message
                    p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
                End Try
            Case "001"
                Try
                    f_demande_version_VMC(p_Dialogue)
                Catch ex As Exception
                    p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_version_VMC : " & ex.Message
                    p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
                End Try
            Case "100" To "199"
                Try
                    f_demande_Export_Tableur(p_Dialogue)
                Catch ex As Exception
                    p_Dialogue.Message_Console = "[604] Internal Error - ProtocoleServeurVMC.f_demande_Export_Tableur : " & ex.Message
                    p_Dialogue.Reponse_Serveur = "ERROR_604 (Internal Error : " & ex.Message & ")"
                End Try
            Case Else
                ' Code requête inconnu
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0319", _
                                            "Erreur protocole : Code Requete inconnu (%1)", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[603] " & szMessage
        End Select

    End Sub
#End Region ' "Logiciel Reflex Client"

#Region " Cryptage / Décryptage dialogue serveur "

  ''' <summary>
  ''' The key is the four characters after the flag plus a fixed four-character suffix, and the
  ''' ciphertext starts right after those four characters. On success Demande_Client becomes the
  ''' plain text, which must itself begin with the three-digit request code.
  ''' </summary>
  Private Function f_Decryptage_Demande(ByRef p_Dialogue As claDialogue) As Object

    Dim szCodeCrypto As String = p_Dialogue.Demande_Client.Substring(0, 4) & "EGKJ"
    Dim oCrypto As New CalreVo.Kernel.ClaCryptographie(CalreVo.Kernel.eDomaineCrypto.Service_Utilisateur, szCodeCrypto)
    Dim szMessage As String = ""

    If oCrypto.DecrypteChaine(p_Dialogue.Demande_Client.Substring(4)) Then
      p_Dialogue.Demande_Client = oCrypto.ChaineDecryptee
      Return True
    Else
      szMessage = _oLocal.GetText(Asy.IdRes, _
                                  "_#0320", _
                                  "Erreur protocole : Demande incorrecte (%1)", _
                                  New String() {p_Dialogue.Demande_Client})
      p_Dialogue.Reponse_Serveur = "ERROR_617 (" & szMessage & ")#"
      p_Dialogue.Message_Console = "[617] " & szMessage
      Return False
    End If

  End Function

  ''' <summary>
  ''' Encrypts everything after the first two characters of the reply and keeps those two in clear.
  ''' The key joins the four characters starting at index 2 with the first four characters of _GUID.
  ''' For the reply "1ABCDOK_000", "1A" stays in clear, "BCDOK_000" is encrypted, and the key begins
  ''' with "BCDO".
  ''' </summary>
  Private Sub f_Cryptage_Reponse(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    If Not p_Dialogue.Reponse_Serveur.StartsWith("ERROR_") Then

      Dim szCodeCrypto As String = p_Dialogue.Reponse_Serveur.Substring(2, 4) & _GUID.Substring(0, 4)
      Dim oCrypto As New CalreVo.Kernel.ClaCryptographie(CalreVo.Kernel.eDomaineCrypto.Service_Utilisateur, szCodeCrypto)

      If oCrypto.EncrypteChaine(p_Dialogue.Reponse_Serveur.Substring(2)) Then
        p_Dialogue.Reponse_Serveur = p_Dialogue.Reponse_Serveur.Substring(0, 2) & oCrypto.ChaineEncryptee
      Else
        szMessage = _oLocal.GetText(Asy.IdRes, _
                                    "_#0321", _
                                    "Erreur protocole : Formatage Réponse")
        ' If encryption fails, the whole reply, prefix included, becomes ERROR_618 sent in clear.
        p_Dialogue.Reponse_Serveur = "ERROR_618 (" & szMessage & ")"
        p_Dialogue.Message_Console = "[618] " & szMessage
      End If

    End If

  End Sub

#End Region ' "Cryptage / Décryptage dialogue serveur"

#Region " Requêtes directes en synchrone "

  ' Test de connexion
  Private Sub f_demande_test(ByRef p_Dialogue As claDialogue)

    ' Always answers "OK_000". The argument may carry a code page as two digits giving its length
    ' followed by that many characters: "041252" sets code page "1252". Non-numeric length digits
    ' give 0 through Val and are ignored, as is a length longer than the remaining text.
    Dim szDemande As String = p_Dialogue.Demande_Client
    Dim nLg_CodePage As Integer

    Dim szCodePage As String = String.Empty

    p_Dialogue.Reponse_Serveur &= "OK_000"
    p_Dialogue.Message_Console = ""

    If szDemande.Length >= 3 Then
      nLg_CodePage = CInt(Val(szDemande.Substring(0, 2)))
      If nLg_CodePage > 0 Then
        If szDemande.Length >= (2 + nLg_CodePage) Then
          szCodePage = szDemande.Substring(2, nLg_CodePage)
          _oServeurVMC.Set_CodePage(szCodePage)
        End If
      End If
    End If

  End Sub

  ' Version de la version VMC
  Private Sub f_demande_version_VMC(ByRef p_Dialogue As claDialogue)

    ' The version is built from the three global parts and sent with a two-digit length so the
    ' client can cut it out. Parts 2, 10 and 3 give "2.10.3" and the reply "OK_062.10.3".
    Dim szVersionVMC As String = _oBag.GlobalInfo.VL1.ToString & "." & _
                                 _oBag.GlobalInfo.VL2.ToString & "." & _
                                 _oBag.GlobalInfo.VL3.ToString

    p_Dialogue.Reponse_Serveur &= "OK_" & szVersionVMC.Length.ToString("00") & szVersionVMC
    p_Dialogue.Message_Console = ""

  End Sub

#End Region ' "Requêtes directes en synchrone"

#Region " Applications Tierces "

    ''' <summary>
    ''' Codes in the 010–099 range that are not listed below get ERROR_603.
    ''' </summary>
    Private Sub f_demande_Artios(ByRef p_Dialogue As claDialogue)

        Dim szMessage As String = ""

        If _oClientArtios Is Nothing Then
            _oClientArtios = New claClientArtios(_oBag, _oServeurVMC)
        End If

        Select Case p_Dialogue.Code_Demande

            Case "010"
                _oClientArtios.Demande_Init_Environnement(p_Dialogue)
            Case "020"
                _oClientArtios.Demande_Generation_Chargement(p_Dialogue, False, False)
            Case "021"
                _oClientArtios.Demande_Chargement(p_Dialogue, False, False)
            Case "022"
                _oClientArtios.Demande_Generation(p_Dialogue, False, False)
            Case "023" ' ouverture du graphique
                _oClientArtios.Demande_Generation_Chargement(p_Dialogue, True, False)
            Case "024" ' ouverture de l'étude pour modifications
                _oClientArtios.Demande_Generation_Chargement(p_Dialogue, True, True)
            Case "025"
                _oClientArtios.Demande_Chargement(p_Dialogue, True, False)
            Case "026"
                _oClientArtios.Demande_Chargement(p_Dialogue, True, True)
            Case "030"
                _oClientArtios.Demande_Visualisation_Etude(p_Dialogue)
            Case "031"
                _oClientArtios.Demande_Fermeture_Etude(p_Dialogue)
            Case "040"
                _oClientArtios.Demande_Variable(p_Dialogue)
            Case Else
                ' Code requête inconnu
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0319", _
                                            "Erreur protocole : Code Requete inconnu (%1)", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[603] " & szMessage
        End Select

    End Sub

    ''' <summary>
    ''' The user setting Tableur_Relais chooses between two modes. In relay mode the request is
    ''' forwarded through a claClientRelais kept in _oBag.Relais; in local mode a claTableurDoc kept
    ''' in _oBag.DocTableur is built. In both modes "100" starts a session and any other code needs
    ''' one already started, so requests must come as "100", then the content codes, then "101".
    ''' </summary>
    Private Sub f_demande_Export_Tableur(ByRef p_Dialogue As claDialogue)

        Dim szMessage As String = ""

        If _oBag.UserGlobalSettings.Tableur_Relais Then

            If p_Dialogue.Code_Demande = "100" Then
                ' A session left open by an earlier "100" is closed before the new one starts.
                If _oBag.Relais IsNot Nothing Then _oBag.Relais.Deconnexion_Serveur()
                _oBag.Relais = New claClientRelais(_oBag, _oServeurVMC)
                ' If the connection fails, the relay is dropped, nothing is forwarded and this sub
                ' adds nothing to the reply.
                If Not _oBag.Relais.Connexion_Serveur(p_Dialogue) Then
                    _oBag.Relais = Nothing
                    Exit Sub
                End If
            ElseIf _oBag.Relais Is Nothing Then
                ' Client RELAIS non initialisé
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0312", _
                                            "Erreur protocole : Client RELAIS non initialisé - Code Requete : %1", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_620 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[620] " & szMessage
                Exit Sub
            End If

            ' A successful "100" is forwarded as well, so the relay also receives the opening
            ' request.
            _oBag.Relais.Envoi_Demande_Client(p_Dialogue)
            ' "101" ends the relay session right after forwarding, so any following code other
            ' than "100" gets ERROR_620.
            If p_Dialogue.Code_Demande = "101" Then
                _oBag.Relais.Deconnexion_Serveur()
                _oBag.Relais = Nothing
            End If

        Else
            If p_Dialogue.Code_Demande = "100" Then
                ' A new "100" replaces any document still held in the bag.
                _oBag.DocTableur = New claTableurDoc(_oBag, _oServeurVMC)
                _oServeurVMC.Console_Ecrire_Trace("Document Export initialisé")
            ElseIf _oBag.DocTableur Is Nothing Then
                ' Document non initialisé
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0322", _
                                            "Erreur protocole : Document non initialisé - Code Requete : %1", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_3001 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[3001] " & szMessage
                Exit Sub
            End If

            f_traitement_Export_Tableur(p_Dialogue)

        End If

    End Sub

    ''' <summary>
    ''' Only code 200 (sound) is handled in the 200–299 range.
    ''' </summary>
    Private Sub f_demande_Interface(ByRef p_Dialogue As claDialogue)

        Dim szMessage As String = ""

        Select Case p_Dialogue.Code_Demande
            Case "200"
                ' Son
                f_traitement_Son(p_Dialogue)
            Case Else
                ' Code requête inconnu
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0319", _
                                            "Erreur protocole : Code Requete inconnu (%1)", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[603] " & szMessage
        End Select

    End Sub

    ''' <summary>
    ''' Only code 310 is handled in the 300–399 range.
    ''' </summary>
    Private Sub f_demande_Geolocalisation(ByRef p_Dialogue As claDialogue)

        Dim szMessage As String = ""

        If _oGeolocalisation Is Nothing Then
            _oGeolocalisation = New claGeolocalisation(_oBag)
        End If

        Select Case p_Dialogue.Code_Demande
            Case "310"
                _oGeolocalisation.Demande_Calcul_Coordonnees(p_Dialogue)
            Case Else
                ' Code requête inconnu
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0319", _
                                            "Erreur protocole : Code Requete inconnu (%1)", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[603] " & szMessage
        End Select

    End Sub

    ''' <summary>
    ''' Replies at once and leaves the shutdown to Executer_Traitement_Differe through the "999"
    ''' marker, so the reply is built before any shutdown work starts.
    ''' </summary>
    Private Sub f_demande_fermeture_VMC(ByRef p_Dialogue As claDialogue)

        p_Dialogue.Reponse_Serveur &= "OK_000"
        p_Dialogue.Message_Console = ""
        p_Dialogue.Niveau_Message = ""

        p_Dialogue.Traitement_Differe = "999"

    End Sub

#Region " Export vers Tableur "

  ''' <summary>
  ''' OK_000 is appended before dispatch, so each DocTableur call runs with the success reply
  ''' already in place. An unknown code overwrites that reply with ERROR_603.
  ''' </summary>
  Private Sub f_traitement_Export_Tableur(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    p_Dialogue.Reponse_Serveur &= "OK_000"
    p_Dialogue.Message_Console = ""
    p_Dialogue.Niveau_Message = ""

    Select Case p_Dialogue.Code_Demande

      Case "100"
                ' Spécification ouverture et feuille de titre 
                _oBag.DocTableur.Nouveau_Document(p_Dialogue)
      Case "101"
        ' Spécification sortie vers tableur / Fermeture fichier résultat
        _oBag.DocTableur.Fin_Document(p_Dialogue)
        ' "101" only finishes the document here; writing the file is deferred through
        ' Traitement_Differe.
        p_Dialogue.Traitement_Differe = "101"

      Case "102"
                ' Configuration onglet variable
                _oBag.DocTableur.Configuration(p_Dialogue)
      Case "105"
                ' Titre de feuille
                _oBag.DocTableur.Ajout_Ligne_Titre(p_Dialogue)
      Case "110"
        ' Entête tableau - format tableau
        _oBag.DocTableur.Valeurs_Defaut(p_Dialogue)

            Case "115"
                ' Entête tableau - ajout ligne abscisse
                _oBag.DocTableur.Ajout_Entete(p_Dialogue, True)
            Case "120"
                ' Entête tableau - ajout ligne repère ordonnées
                _oBag.DocTableur.Ajout_Type_Ligne(p_Dialogue)
            Case "125"
                ' Entête tableau - ajout ligne type donnée
                _oBag.DocTableur.Ajout_Entete(p_Dialogue, False)

            Case "130", "131"
                ' Ajout ligne valeurs, le code requête n'est qu'une aide pour la génération de la VMC
                _oBag.DocTableur.Ajout_Ligne_Donnees(p_Dialogue)
            Case "190"
                _oBag.DocTableur.Ajout_Macro(p_Dialogue)
            Case "195"
                _oBag.DocTableur.Ajout_Sortie_Fichier(p_Dialogue)

            Case Else
                ' Code requête inconnu
                szMessage = _oLocal.GetText(Asy.IdRes, _
                                            "_#0319", _
                                            "Erreur protocole : Code Requete inconnu (%1)", _
                                            New String() {p_Dialogue.Code_Demande})
                p_Dialogue.Reponse_Serveur = "ERROR_603 (" & szMessage & ")"
                p_Dialogue.Message_Console = "[603] " & szMessage
        End Select

  End Sub

  ''' <summary>
  ''' Runs work that request handlers postponed. It switches on Demande_Client, whose expected
  ''' values "101" and "999" match the markers the export and shutdown handlers put in
  ''' Traitement_Differe. Any other value gets ERROR_619.
  ''' </summary>
  Public Sub Executer_Traitement_Differe(ByRef p_Dialogue As claDialogue)

    Dim szMessage As String = ""

    Select Case p_Dialogue.Demande_Client

      Case "101" ' ouverture du fichier et exportation du tableau
        Traitement_Differe_Export_Tableur(p_Dialogue)

        Case "999" ' fermeture VMC
            Traitement_Differe_Fermeture_VMC(p_Dialogue)

        Case Else
            ' Code traitement différé inconnu
            szMessage = _oLocal.GetText(Asy.IdRes, _
                                        "_#0323", _
                                        "Erreur protocole : Code Traitement différé inconnu (%1)", _
                                        New String() {p_Dialogue.Demande_Client})
            p_Dialogue.Reponse_Serveur = "ERROR_619 (" & szMessage & ")"
            p_Dialogue.Message_Console = "[619] " & szMessage
    End Select

  End Sub

  ''' <summary>
  ''' _oBag.DocTableur must be set, as a finished "100"…"101" sequence leaves it. If the document
  ''' gives no output format, the exporter follows the user's spreadsheet program: OpenOffice Calc
  ''' when that is selected, Excel for any other value. If a format is given, the OpenXML exporter
  ''' is used.
  ''' </summary>
  Public Sub Traitement_Differe_Export_Tableur(ByRef p_Dialogue As claDialogue)

    Dim oTableurExport As claTableurExport

    _oServeurVMC.Console_Ecrire_Verbeux("Traitement différé de l'export tableur")

    If _oBag.DocTableur.Format_Sortie_Fichier = String.Empty Then
      ' Format Excel par défaut
      Select Case _oBag.UserGlobalSettings.Tableur_Logiciel
        Case eLogiciel.OpenOfficeCalc
          oTableurExport = New claTableurExportOoCalc(_oBag, _oServeurVMC)
        Case Else
          oTableurExport = New claTableurExportExcel(_oBag, _oServeurVMC)
      End Select

    Else
      ' Format Excel ou autre spécifié par la VMC via VML
      Select Case _oBag.DocTableur.Format_Sortie_Fichier

        Case Else
          oTableurExport = New claTableurExportOpenXML(_oBag, _oServeurVMC)
      End Select
    End If

    _oServeurVMC.Console_Ecrire_Trace("Export " & oTableurExport.Nom_Tableur & " initialisé")
    oTableurExport.Exporter(p_Dialogue)

    ' When a format was given and the end-of-document option is "AFF", the written file is then
    ' opened through the Excel exporter.
    If _oBag.DocTableur.Format_Sortie_Fichier <> String.Empty AndAlso _
       _oBag.DocTableur.Option_Fin_Document = "AFF" Then

      Select Case _oBag.DocTableur.Format_Sortie_Fichier

        Case Else
          oTableurExport = New claTableurExportExcel(_oBag, _oServeurVMC)
      End Select

      _oServeurVMC.Console_Ecrire_Trace("Export " & oTableurExport.Nom_Tableur & " initialisé")
      oTableurExport.Ouvrir_Fichier(p_Dialogue)

    End If

    _oServeurVMC.Console_Ecrire_Verbeux("Fin de l'export")
    ' Clearing the document means the next export must start again with "100".
    _oBag.DocTableur = Nothing

  End Sub

#End Region ' "Export vers Tableur"

#Region " Son "

  ''' <summary>
  ''' Always replies OK_000, even when no sound is played. "WAT" selects son01.wav, and "#" followed
  ''' by two digits from 01 to 10 selects that file: "#07" gives son07.wav. Anything else, such as
  ''' "#7" or "#11", plays the system asterisk sound instead.
  ''' </summary>
  Private Sub f_traitement_Son(ByVal p_Dialogue As claDialogue)

    Dim szSonFolder As String = My.Application.Info.DirectoryPath & "\sons\"
    Dim szSonFic As String = String.Empty
    Dim nSon As Integer = 0

    p_Dialogue.Reponse_Serveur &= "OK_000"
    p_Dialogue.Message_Console = ""
    p_Dialogue.Niveau_Message = ""

    If p_Dialogue.Demande_Client = "WAT" Then
      ' fichier par défaut : //app/sons/son01.wav
      szSonFic = szSonFolder & "son01.wav"

    ElseIf p_Dialogue.Demande_Client.Length = 3 AndAlso _
           p_Dialogue.Demande_Client.StartsWith("#") AndAlso _
           Integer.TryParse(p_Dialogue.Demande_Client.Substring(1), nSon) AndAlso _
           nSon > 0 AndAlso nSon < 11 Then
      ' fichiers autres : //app/sons/son##.wav
      szSonFic = szSonFolder & String.Format("son{0:00}.wav", nSon)
    End If

    ' Traitement
    If String.IsNullOrWhiteSpace(szSonFic) Then
      _oServeurVMC.Console_Ecrire_Verbeux("Code Son inconnu : " & p_Dialogue.Demande_Client)
      My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
      Exit Sub
    End If

    ' A missing file or a playback exception is only traced on the console, and the reply stays
    ' unchanged.
    If My.Computer.FileSystem.FileExists(szSonFic) Then
      Try
        ' Background mode returns at once, so playback does not hold up the reply.
        My.Computer.Audio.Play(szSonFic, AudioPlayMode.Background)
        _oServeurVMC.Console_Ecrire_Verbeux("Fichier Son joué : " & szSonFic)
      Catch ex As Exception
        _oServeurVMC.Console_Ecrire_Verbeux("Exception Audio Fichier Son : " & szSonFic)
        _oServeurVMC.Console_Ecrire_Verbeux(ex.Message)
      End Try
    Else
      _oServeurVMC.Console_Ecrire_Verbeux("Fichier Son non trouvé : " & szSonFic)
    End If

  End Sub

#End Region ' "Son"

#End Region ' "Applications Tierces"

#Region " Fermeture VMC "

  ''' <summary>
  ''' Waits for any process with "gdc" in its name in this session to go away, with up to ten checks
  ''' 1.5 s apart, about 15 s at most. The main form is closed only if a check finds no such
  ''' process; otherwise a warning is written and the server keeps running.
  ''' </summary>
  Public Sub Traitement_Differe_Fermeture_VMC(ByRef p_Dialogue As claDialogue)

    Dim bAbsenceGDC As Boolean = False
    Dim iTentative As Integer = 1

    While iTentative <= 10
      If Not Presence_Genero_Desktop_Client() Then
        bAbsenceGDC = True
        Exit While
      End If
      Threading.Thread.Sleep(1500)
      iTentative += 1
    End While

    If bAbsenceGDC Then
      _oServeurVMC.Console_Ecrire_Info("Fermeture de VMC demandée par l'application cliente")
      ' The flag is set before Close so that it is already in place while the form closes.
      _oBag.frmMain.Arret_GDC_TSE = True
      _oBag.frmMain.Close()
    Else
      _oServeurVMC.Console_Ecrire_Warning("Echec de la fermeture de VMC demandée par l'application cliente (processus GDC en cours)")
    End If

  End Sub

  ''' <summary>
  ''' Enumerates the processes on the local machine and returns True at the first one in the current
  ''' session whose name contains "gdc". The match is case-sensitive.
  ''' </summary>
  Private Function Presence_Genero_Desktop_Client() As Boolean

    Dim Liste_Processus() As Process = Nothing
    Dim iCpt As Integer = 0
    Dim bPresence As Boolean = False

    Liste_Processus = Process.GetProcesses(System.Environment.MachineName)

    For iCpt = 0 To UBound(Liste_Processus)

      Try
      If Liste_Processus(iCpt).SessionId = Process.GetCurrentProcess.SessionId AndAlso _
         Liste_Processus(iCpt).ProcessName.Contains("gdc") Then
        ' Processus du user VMC de même session que VMC
        ' Nom contenant 'gdc'
        bPresence = True
        Exit For
      End If
      Catch ex As InvalidOperationException
        ' A process that ended since the list was taken (Mono reads its name only now) is skipped.
      End Try
    Next iCpt

    Return bPresence

  End Function

#End Region ' "Fermeture VMC"

End Class
