Imports System.Net.Sockets
Imports CalreVo.Kernel

''' <summary>
''' The program's TCP server (claServeurVMC, opened as frmMain opens it) answering a client program
''' over a loopback connection.
''' </summary>
Public Class ServeurTests

    <Fact>
    Public Sub Requetes_Test_JeuDeCaracteres_Version_Son_Clients_Successifs()
        Dim lPort As Integer = Port_Libre()
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(New DranoNex.claBag, lPort)
        Try
            Using lClient As TcpClient = Connecter(lPort)
                Assert.Equal("0OK_000#" & vbCrLf, Echanger(lClient, "03020000"))
                Assert.Equal("0OK_000#" & vbCrLf, Echanger(lClient, "0302000004UTF8"))
                Assert.Equal("UTF8", lServeur.Codepage_Protocole)
                Dim lVersion As String = Echanger(lClient, "03020001")
                Assert.Matches("^0OK_(\d\d)(\d+\.\d+\.\d+)#\r\n$", lVersion)
                Assert.Equal(CInt(lVersion.Substring(4, 2)), lVersion.Length - 6 - 3)
                Assert.Equal("0OK_000#" & vbCrLf, Echanger(lClient, "03020200#03"))
            End Using
            ' The next client is served once the first has gone
            Assert.Equal("0OK_000#" & vbCrLf, Envoyer(lPort, "03020000")(0))
        Finally
            lServeur.Serveur_Fermer()
        End Try
    End Sub

    <Fact>
    Public Sub Requetes_En_Erreur()
        Dim lReponses As List(Of String) = Interroger(New DranoNex.claBag, "0302", "09020000", "03070000", "03020555", "03020201")
        Assert.StartsWith("ERROR_616 ", lReponses(0))
        Assert.StartsWith("ERROR_601 ", lReponses(1))
        Assert.StartsWith("ERROR_602 ", lReponses(2))
        Assert.StartsWith("ERROR_603 ", lReponses(3))
        Assert.EndsWith("#" & vbCrLf, lReponses(3))
        ' An unknown code of the interface range (200-299)
        Assert.StartsWith("ERROR_603 ", lReponses(4))
    End Sub

    <Fact>
    Public Sub Traitement_Differe_En_Echec_Laisse_Le_Serveur_Ouvert()
        ' Without the main window the deferred close (999) fails after its reply; the server goes on.
        Assert.Equal({"0OK_000#" & vbCrLf, "0OK_000#" & vbCrLf}, Interroger(New DranoNex.claBag, "03020999", "03020000"))
    End Sub

    <Fact>
    Public Sub Requete_Cryptee()
        ' Request: flag "1", four key characters, then the request code encrypted with them + "EGKJ"
        Dim lCrypto As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "K7P2" & "EGKJ")
        Assert.True(lCrypto.EncrypteChaine("000"))
        Dim lReponse As String = Interroger(New DranoNex.claBag, "03021K7P2" & lCrypto.ChaineEncryptee)(0)
        ' Reply: "1" + the first key character in clear, the rest encrypted
        Assert.StartsWith("1K", lReponse)
        Assert.EndsWith("#" & vbCrLf, lReponse)
        Dim lDecrypto As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "7P2O" & "dtc4")
        Assert.True(lDecrypto.DecrypteChaine(lReponse.Substring(2, lReponse.Length - 5)))
        Assert.Equal("7P2OK_000", lDecrypto.ChaineDecryptee)
    End Sub

End Class
