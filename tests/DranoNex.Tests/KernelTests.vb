Imports System.IO
Imports System.Threading
Imports CalreVo.Kernel

''' <summary>
''' Les règles du noyau CalreVo.Kernel sur lesquelles reposent les travaux du programme.
''' </summary>
Public Class KernelTests

    Private Shared Function f_Fichier_Temp() As String
        ' Each call gives a unique file name in the temp folder, and each test deletes its file at
        ' the end.
        Return Path.Combine(Path.GetTempPath(), "kernel_" & Guid.NewGuid.ToString("N") & ".xml")
    End Function

    <Fact>
    Public Sub Parametre_Enregistre_Relu_Par_Un_Nouveau_Gestionnaire()
        Dim lFichier As String = f_Fichier_Temp()
        Dim lEcriture As New claXmlIniManager
        lEcriture.Load_ThisPath(lFichier)
        lEcriture.SetValue("vmc", "vmc.nom_societe", "Société A")     ' sauvegarde automatique
        ' Writing Nothing keeps the key: after reloading, KeyExists is True, yet GetValue returns
        ' the default given by the caller, here "15000".
        lEcriture.SetValue("vmc", "vmc.listening.port", Nothing)

        Dim lLecture As New claXmlIniManager
        lLecture.Load_ThisPath(lFichier)
        Assert.Equal("Société A", lLecture.GetValue("vmc", "vmc.nom_societe", ""))
        Assert.True(lLecture.KeyExists("vmc", "vmc.listening.port"))
        Assert.Equal("15000", lLecture.GetValue("vmc", "vmc.listening.port", "15000"))
        File.Delete(lFichier)
    End Sub

    <Fact>
    Public Sub Section_De_Liste_Remplacee_En_Entier()
        Dim lFichier As String = f_Fichier_Temp()
        Dim lXml As New claXmlIniManager
        lXml.Load_ThisPath(lFichier)
        lXml.SetDataInSection("observateur.configurations", New ArrayList From {
            New Dictionary(Of String, String) From {{"num_config", "1"}, {"directory", "/tmp/a"}},
            New Dictionary(Of String, String) From {{"num_config", "2"}, {"directory", "/tmp/b"}}})
        lXml.Save()
        ' The second call passes one row and the reload finds only that row, so the section is
        ' replaced whole and not merged with the earlier two rows.
        lXml.SetDataInSection("observateur.configurations", New ArrayList From {
            New Dictionary(Of String, String) From {{"num_config", "3"}, {"directory", "/tmp/c"}}})
        lXml.Save()

        Dim lRelu As New claXmlIniManager
        lRelu.Load_ThisPath(lFichier)
        Dim lLignes As ArrayList = lRelu.GetDataInSection("observateur.configurations")
        Assert.Single(lLignes)
        Assert.Equal("/tmp/c", CType(lLignes(0), Dictionary(Of String, String))("directory"))
        File.Delete(lFichier)
    End Sub

    <Fact>
    Public Sub Texte_Chiffre_Rendu_Et_Texte_Altere_Refuse()
        Dim lCrypto As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "0302EGKJ")
        Assert.True(lCrypto.EncrypteChaine("000Demande é #03"))
        Dim lChiffre As String = lCrypto.ChaineEncryptee
        ' The encrypted text holds no "#" and no line feed, the characters that mark the end of
        ' fields and of replies in the messages these tests exchange.
        Assert.DoesNotContain("#", lChiffre)
        Assert.DoesNotContain(vbLf, lChiffre)

        ' A second instance with the same domain and key decrypts the text, so nothing but these
        ' two arguments is needed to read it back.
        Dim lAutre As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "0302EGKJ")
        Assert.True(lAutre.DecrypteChaine(lChiffre))
        Assert.Equal("000Demande é #03", lAutre.ChaineDecryptee)
        ' The character at index 10 is swapped for a different letter ("B" if it was "A", else
        ' "A"), so exactly one character differs, and decryption must then fail rather than return
        ' altered text.
        Dim lAltere As String = lChiffre.Substring(0, 10) & If(lChiffre(10) = "A"c, "B", "A") & lChiffre.Substring(11)
        Assert.False(lAutre.DecrypteChaine(lAltere))
    End Sub

    <Fact>
    Public Sub Demande_Et_Reponse_Sur_Une_Connexion_Locale()
        ' Port 0 makes the system pick a free port. The listener is stopped at once so that
        ' ClaTcpServeur can bind that port.
        Dim lLibre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lLibre.Start()
        Dim lPort As Integer = CType(lLibre.LocalEndpoint, Net.IPEndPoint).Port
        lLibre.Stop()

        Dim lServeur As New ClaTcpServeur
        lServeur.Set_Numero_Port_TSE_From_SESSIONNAME(lPort)
        lServeur.Start_listener()
        ' The server side runs on its own thread, so the test thread can act as the client at the
        ' same time.
        Dim lService As New Thread(Sub()
                                       Dim lDemande As String = ""
                                       lServeur.Attente_Demande_Client()
                                       If lServeur.Lire_Demande_Client(lDemande) Then lServeur.Envoi_Reponse_Serveur("0OK_" & lDemande & "#" & vbCrLf)
                                   End Sub)
        lService.Start()

        Dim lClient As New ClaTcpClient With {.Nom_serveur = "localhost", .Numero_Port = lServeur.Numero_Port, .ReceiveTimeout = 10}
        Dim lReponse As String = ""
        Assert.True(lClient.Connexion_Serveur(), lClient.Message_Erreur)
        Assert.True(lClient.Envoi_Demande_Client("03020200#03"))
        Assert.True(lClient.Lire_Reponse_Serveur(lReponse), lClient.Message_Erreur)
        ' The request text came back after "0OK_", which shows it reached the server and its reply
        ' was read.
        Assert.Equal("0OK_03020200#03", lReponse)
        lClient.Deconnexion_Serveur()
        ' The join is limited to 5000 ms, so a stuck server thread cannot hold the test forever
        ' before the listener stops.
        lService.Join(5000)
        lServeur.Stop_listener()
    End Sub

    <Fact>
    Public Sub GetText_Remplace_Les_Arguments()
        Dim lLocal As New ClaLocalisation
        ' %1 and %2 are replaced in order by the extra arguments, "15000" and "a".
        Assert.Equal("Serveur ouvert - port : 15000 (a)", lLocal.GetText("DranoNex", "_#0324", "Serveur ouvert - port : %1 (%2)", "15000", "a"))
    End Sub

End Class
