' STAND-IN for Volume Artios Server (VAS), the outside service that drives the ArtiosCAD system
' (not rebuilt here). This console program listens on localhost and answers the requests of
' Volume_Artios_Server.claProtocoleClientArtios (message format described there): "0303000" test,
' "0303002" version, "030300004UTF8" code page, "0303001" session, "0303020" + flag + generation
' request. For a generation request it finds the design or standard in the environment's folders
' and writes the study file that DranoNex's claClientArtios loads (claXmlIniManager format, in the
' environment's XMLDATA_DIRECTORY) with blank placeholder images.
' Usage: VolumeArtiosServer.exe [port (16000)] [environments directory (DranoNex's Artios one)]

Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml.Linq
Imports Volume_Artios_Server

Module VolumeArtiosServer

    Private Const VERSION_VAS As String = "2.0.5"
    Private _Repertoire_Config As String
    Private ReadOnly _dsConfig As New dsConfigArtios0

    Sub Main(ByVal p_Args() As String)
        Dim iPort As Integer = If(p_Args.Length > 0, CInt(p_Args(0)), 16000)
        _Repertoire_Config = If(p_Args.Length > 1, p_Args(1), Repertoire_Config_DranoNex())
        Charger_Environnements()
        Dim oEcoute As New TcpListener(IPAddress.Loopback, iPort)
        oEcoute.Start()
        Console.WriteLine("Volume Artios Server (stand-in) " & VERSION_VAS & " listening on localhost:" & iPort)
        Do
            Using oClient As Socket = oEcoute.AcceptSocket()
                Servir_Client(oClient)
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' The Artios environments directory that DranoNex keeps in the user's settings.
    ''' </summary>
    Private Function Repertoire_Config_DranoNex() As String
        Dim oXml As New CalreVo.Kernel.claXmlIniManager
        oXml.Load_ThisPath(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "CalreVo", "DranoNex.global.settings.xml"))
        Return oXml.GetValue("artios", "artios.config.directory", "")
    End Function

    Private Sub Charger_Environnements()
        Dim oData As New claDataConfigArtios(_Repertoire_Config)
        oData.Load(_dsConfig)
        Console.WriteLine(_dsConfig.CONFIG_ARTIOS.Rows.Count & " environment(s) read from '" & _Repertoire_Config & "'")
    End Sub

    ''' <summary>
    ''' One request per line; each reply ends with "#" + CR LF. Windows-1252 until the client asks
    ''' for UTF-8 (the switch follows the reply to that request).
    ''' </summary>
    Private Sub Servir_Client(ByVal p_Client As Socket)
        Dim oTampon As New List(Of Byte)
        Dim oRecu(4095) As Byte
        Dim bUTF8 As Boolean = False
        Dim bSession As Boolean = False
        Do
            Dim iFin As Integer = oTampon.IndexOf(10)
            If iFin < 0 Then
                Dim iNb As Integer = p_Client.Receive(oRecu)
                If iNb = 0 Then Exit Sub
                oTampon.AddRange(oRecu.Take(iNb))
                Continue Do
            End If
            Dim oEncodage As System.Text.Encoding = If(bUTF8, New System.Text.UTF8Encoding(False), System.Text.Encoding.GetEncoding(1252))
            Dim sLigne As String = oEncodage.GetString(oTampon.ToArray, 0, iFin).TrimEnd(ControlChars.Cr)
            oTampon.RemoveRange(0, iFin + 1)
            Dim bUTF8_Demande As Boolean = bUTF8
            Dim sReponse As String
            Try
                sReponse = Traiter_Demande(sLigne, bUTF8_Demande, bSession)
            Catch ex As Exception
                sReponse = "?2999 (" & ex.Message & ")"
            End Try
            Console.WriteLine("<< " & sLigne & vbLf & ">> " & sReponse)
            p_Client.Send(oEncodage.GetBytes(sReponse & "#" & vbCrLf))
            bUTF8 = bUTF8_Demande
        Loop
    End Sub

    Private Function Traiter_Demande(ByVal p_Ligne As String, ByRef p_UTF8 As Boolean, ByRef p_Session As Boolean) As String
        ' The last four "|" fields identify the client: version, workstation, user, GUID (a bare
        ' request, typed by hand, comes from an unknown client).
        Dim tParties() As String = p_Ligne.Split("|"c)
        Dim sDemande As String = p_Ligne
        Dim sClient As String = "?"
        If tParties.Length >= 5 Then
            sDemande = String.Join("|", tParties, 0, tParties.Length - 4)
            sClient = tParties(tParties.Length - 2) & "@" & tParties(tParties.Length - 3) & " (" & tParties(tParties.Length - 4) & ")"
        End If
        If sDemande.Length < 7 OrElse Not sDemande.StartsWith("0303") Then Return "?2101 (Demande inconnue : " & sDemande & ")"
        Dim sDonnees As String = sDemande.Substring(7)

        Select Case sDemande.Substring(4, 3)
            Case "000"
                ' Alone: connection test. With a 2-digit length and a name: the code page.
                If sDonnees.Length > 0 Then
                    Dim sJeu As String = sDonnees.Substring(2, Math.Min(CInt(Val(sDonnees.Substring(0, 2))), sDonnees.Length - 2))
                    If sJeu.ToUpper.Replace("-", "") <> "UTF8" Then Return "?2102 (Jeu de caractères inconnu : " & sJeu & ")"
                    p_UTF8 = True
                End If
                Return "0"
            Case "001"
                p_Session = True
                Console.WriteLine("Session opened for " & sClient)
                Return "0"
            Case "002"
                Return VERSION_VAS.Length.ToString("00") & VERSION_VAS
            Case "020"
                If Not p_Session Then Return "?2103 (Session non ouverte : la demande 0303001 doit précéder la génération)"
                Return Generer_Etude(sDonnees, sDemande, sClient)
            Case Else
                Return "?2104 (Code demande inconnu : " & sDemande.Substring(4, 3) & ")"
        End Select
    End Function

    ''' <summary>
    ''' p_Donnees: modified-configuration flag (1 rereads the environments), the two flags (standard,
    ''' quote: "00" design, "10" standard, "11" standard from a quote), the 3-digit
    ''' environment number, then the design name, the standard name, or the quote fields as
    ''' claClientArtios cuts them (quote base at 3, numbers at 11 and 14, quantity length at 41,
    ''' quantity at 43, standard name after it).
    ''' </summary>
    Private Function Generer_Etude(ByVal p_Donnees As String, ByVal p_Demande As String, ByVal p_Client As String) As String
        If p_Donnees.Length < 7 Then Return "?2105 (Demande de génération incomplète : " & p_Demande & ")"
        If p_Donnees(0) = "1"c Then Charger_Environnements()
        Dim sDrapeaux As String = p_Donnees.Substring(1, 2)
        Dim sEtude As String = p_Donnees.Substring(3)
        Dim oEnv As dsConfigArtios0.CONFIG_ARTIOSRow = _dsConfig.CONFIG_ARTIOS.FindByNUM_CONFIG(CInt(Val(sEtude.Substring(0, 3))))
        If oEnv Is Nothing Then Return "?2001 (Environnement " & sEtude.Substring(0, 3) & " inconnu)"

        Dim oDonnees As New XElement("key", New XAttribute("name", "0"))
        Dim sNom As String = sEtude.Substring(3)
        Dim sFichierXml As String
        Dim sFichierEtude As String
        Dim bLayout As Boolean = False
        If sDrapeaux <> "00" Then
            If sDrapeaux = "11" Then
                If sEtude.Length < 43 Then Return "?2105 (Demande de génération incomplète : " & p_Demande & ")"
                Dim sDevis As String = sEtude.Substring(3, 8) & "." & CInt(Val(sEtude.Substring(11, 3))) & "." & CInt(Val(sEtude.Substring(14, 3)))
                Dim iLgQte As Integer = CInt(Val(sEtude.Substring(41, 2)))
                sNom = sEtude.Substring(43 + iLgQte)
                sFichierXml = "devis." & sDevis & ".xml"
                oDonnees.Add(Data("quote", sDevis), Data("quantity", sEtude.Substring(43, iLgQte)))
            Else
                sFichierXml = "standard." & sNom & ".xml"
            End If
            sFichierEtude = Chercher(oEnv.STD_ROOT_DIRECTORY, sNom, True)
        Else
            Dim sExt As String = Path.GetExtension(sNom).ToUpper
            sFichierEtude = Nothing
            If sExt = ".MFG" OrElse sExt = ".ARD" Then
                sFichierEtude = Chercher(If(sExt = ".MFG", oEnv.MFG_ROOT_DIRECTORY, oEnv.ARD_ROOT_DIRECTORY), sNom, False)
                sFichierXml = sNom & ".xml"
            Else
                ' A bare name: the layout (MFG) first, then the design (ARD), as the client loads them.
                If oEnv.MFG_SEARCH Then sFichierEtude = Chercher(oEnv.MFG_ROOT_DIRECTORY, sNom & ".MFG", False)
                If sFichierEtude Is Nothing AndAlso oEnv.ARD_SEARCH Then sFichierEtude = Chercher(oEnv.ARD_ROOT_DIRECTORY, sNom & ".ARD", False)
                sFichierXml = sNom & If(sFichierEtude Is Nothing, "", Path.GetExtension(sFichierEtude).ToUpper) & ".xml"
            End If
            bLayout = sFichierEtude IsNot Nothing AndAlso Path.GetExtension(sFichierEtude).ToUpper = ".MFG"
        End If
        If sFichierEtude Is Nothing Then Return "?2002 (Etude ou standard '" & sNom & "' introuvable dans l'environnement " & oEnv.NOM_ENV & ")"

        ' The images: plain and with its dimension overlays (".cotes.png"), and the VoluEdit one.
        Dim sImage As String = Path.GetFileNameWithoutExtension(sFichierXml) & ".png"
        Image_Vierge(oEnv.IMAGE_DIRECTORY, sImage, 400)
        Image_Vierge(oEnv.IMAGE_DIRECTORY, sImage.Replace(".png", ".cotes.png"), 400)
        If oEnv.VOLUEDIT_IMAGE Then Image_Vierge(oEnv.VOLUEDIT_DIRECTORY, sImage, oEnv.VOLUEDIT_WIDTH)

        oDonnees.Add(Data("design_etude_standard", If(sDrapeaux = "00", "ETU", "STD")),
                     Data("design_path", Path.GetDirectoryName(sFichierEtude)),
                     Data("design_file_name", Path.GetFileName(sFichierEtude)),
                     Data("design_creation_datetime", File.GetCreationTime(sFichierEtude).ToString("yyyy-MM-dd HH:mm:ss")),
                     Data("design_update_datetime", File.GetLastWriteTime(sFichierEtude).ToString("yyyy-MM-dd HH:mm:ss")),
                     Data("revision", ""),
                     Data("image_path", oEnv.IMAGE_DIRECTORY),
                     Data("image_file_name", sImage),
                     Data("nb_references", "0"))
        ' The environment's custom fields for a layout or a design; ArtiosCAD's values are not
        ' known to this stand-in, so each is written empty.
        For Each oChamp As dsConfigArtios0.CONFIG_CHAMPSRow In _dsConfig.CONFIG_CHAMPS.Select("NUM_CONFIG = " & oEnv.NUM_CONFIG, "NUM_ORDER")
            If If(bLayout, oChamp.FOR_LAYOUT, oChamp.FOR_DESIGN) Then
                oDonnees.Add(Data("custom_field_" & oChamp.NUM_ORDER & "_" & If(oChamp.CODE_ARTIOS = "", CStr(oChamp.ID_ARTIOS), oChamp.CODE_ARTIOS), ""))
            End If
        Next

        Directory.CreateDirectory(oEnv.XMLDATA_DIRECTORY)
        Dim oDocument As New XDocument(New XComment(" Study file written by the Volume Artios Server stand-in "),
            New XElement("configuration",
                New XElement("section", New XAttribute("name", "query"),
                    Cle("query_datetime", Now.ToString("yyyy-MM-dd HH:mm:ss")), Cle("request", p_Demande), Cle("client", p_Client)),
                New XElement("section", New XAttribute("name", "layout_data"), oDonnees)))
        oDocument.Save(Path.Combine(oEnv.XMLDATA_DIRECTORY, sFichierXml))
        Console.WriteLine("Study file written: " & Path.Combine(oEnv.XMLDATA_DIRECTORY, sFichierXml))
        Return "0"
    End Function

    ''' <summary>
    ''' The first file under p_Racine (subfolders included) named p_Nom, case ignored; with
    ''' p_Sans_Extension, the name without its extension is compared. Nothing when none.
    ''' </summary>
    Private Function Chercher(ByVal p_Racine As String, ByVal p_Nom As String, ByVal p_Sans_Extension As Boolean) As String
        If String.IsNullOrEmpty(p_Racine) OrElse Not Directory.Exists(p_Racine) Then Return Nothing
        Return Directory.EnumerateFiles(p_Racine, "*", SearchOption.AllDirectories).FirstOrDefault(
            Function(f) String.Equals(If(p_Sans_Extension, Path.GetFileNameWithoutExtension(f), Path.GetFileName(f)), p_Nom, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Sub Image_Vierge(ByVal p_Repertoire As String, ByVal p_Nom As String, ByVal p_Largeur As Integer)
        If String.IsNullOrEmpty(p_Repertoire) OrElse p_Largeur <= 0 Then Exit Sub
        Directory.CreateDirectory(p_Repertoire)
        Using oImage As New Bitmap(p_Largeur, p_Largeur * 3 \ 4), oDessin As Graphics = Graphics.FromImage(oImage)
            oDessin.Clear(Color.White)
            oImage.Save(Path.Combine(p_Repertoire, p_Nom), Imaging.ImageFormat.Png)
        End Using
    End Sub

    Private Function Data(ByVal p_Nom As String, ByVal p_Valeur As String) As XElement
        Return New XElement("data", New XAttribute("name", p_Nom), p_Valeur)
    End Function

    Private Function Cle(ByVal p_Nom As String, ByVal p_Valeur As String) As XElement
        Return New XElement("key", New XAttribute("name", p_Nom), p_Valeur)
    End Function

End Module
