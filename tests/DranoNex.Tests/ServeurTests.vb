Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports CalreVo.Kernel

''' <summary>
''' The program's TCP server (claServeurVMC, opened as frmMain opens it) answering a client program
''' over a loopback connection.
''' </summary>
Public Class ServeurTests

    Private Shared Function Port_Libre() As Integer
        Dim lEcoute As New TcpListener(IPAddress.Loopback, 0)
        lEcoute.Start()
        Dim lPort As Integer = CType(lEcoute.LocalEndpoint, IPEndPoint).Port
        lEcoute.Stop()
        Return lPort
    End Function

    Private Shared Function Ouvrir_Serveur(ByRef p_Port As Integer) As DranoNex.claServeurVMC
        Dim lBag As New DranoNex.claBag
        p_Port = Port_Libre()
        lBag.UserGlobalSettings.Vmc_Listening_port = p_Port
        Dim lServeur As New DranoNex.claServeurVMC(lBag)
        lServeur.Serveur_Ouvrir()
        For i As Integer = 1 To 50
            If lServeur.Serveur_Ouvert Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lServeur
    End Function

    Private Shared Function Connecter(ByVal p_Port As Integer) As TcpClient
        Dim lClient As New TcpClient()
        lClient.Connect(IPAddress.Loopback, p_Port)
        lClient.ReceiveTimeout = 10000
        Return lClient
    End Function

    ''' <summary>
    ''' Sends one request line and returns the whole reply (all that arrives until the line is quiet).
    ''' </summary>
    Private Shared Function Echanger(ByVal p_Client As TcpClient, ByVal p_Demande As String) As String
        Dim lFlux As NetworkStream = p_Client.GetStream()
        Dim lOctets As Byte() = Encoding.ASCII.GetBytes(p_Demande & vbCrLf)
        lFlux.Write(lOctets, 0, lOctets.Length)
        Dim lRecu(4095) As Byte
        Dim lReponse As New StringBuilder
        Do
            Dim lNb As Integer = lFlux.Read(lRecu, 0, lRecu.Length)
            If lNb = 0 Then Exit Do
            lReponse.Append(Encoding.GetEncoding("windows-1252").GetString(lRecu, 0, lNb))
            Threading.Thread.Sleep(300)
        Loop While lFlux.DataAvailable
        Return lReponse.ToString
    End Function

    <Fact>
    Public Sub Requetes_Test_JeuDeCaracteres_Version_Son_Clients_Successifs()
        Dim lPort As Integer
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(lPort)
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
            Using lClient As TcpClient = Connecter(lPort)
                Assert.Equal("0OK_000#" & vbCrLf, Echanger(lClient, "03020000"))
            End Using
        Finally
            lServeur.Serveur_Fermer()
        End Try
    End Sub

    <Fact>
    Public Sub Requetes_En_Erreur()
        Dim lPort As Integer
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(lPort)
        Try
            Using lClient As TcpClient = Connecter(lPort)
                Assert.StartsWith("ERROR_616 ", Echanger(lClient, "0302"))
                Assert.StartsWith("ERROR_601 ", Echanger(lClient, "09020000"))
                Assert.StartsWith("ERROR_602 ", Echanger(lClient, "03070000"))
                Dim lReponse As String = Echanger(lClient, "03020555")
                Assert.StartsWith("ERROR_603 ", lReponse)
                Assert.EndsWith("#" & vbCrLf, lReponse)
            End Using
        Finally
            lServeur.Serveur_Fermer()
        End Try
    End Sub

    <Fact>
    Public Sub Requete_Cryptee()
        Dim lPort As Integer
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(lPort)
        Try
            ' Request: flag "1", four key characters, then the request code encrypted with them + "EGKJ"
            Dim lCrypto As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "K7P2" & "EGKJ")
            Assert.True(lCrypto.EncrypteChaine("000"))
            Using lClient As TcpClient = Connecter(lPort)
                Dim lReponse As String = Echanger(lClient, "03021K7P2" & lCrypto.ChaineEncryptee)
                ' Reply: "1" + the first key character in clear, the rest encrypted
                Assert.StartsWith("1K", lReponse)
                Assert.EndsWith("#" & vbCrLf, lReponse)
                Dim lDecrypto As New ClaCryptographie(eDomaineCrypto.Service_Utilisateur, "7P2O" & "dtc4")
                Assert.True(lDecrypto.DecrypteChaine(lReponse.Substring(2, lReponse.Length - 5)))
                Assert.Equal("7P2OK_000", lDecrypto.ChaineDecryptee)
            End Using
        Finally
            lServeur.Serveur_Fermer()
        End Try
    End Sub

End Class
