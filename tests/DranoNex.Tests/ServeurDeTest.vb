Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The program's server (claServeurVMC) as the tests open it on loopback, and a client that sends it
''' request lines.
''' </summary>
Friend Module ServeurDeTest

    ''' <summary>
    ''' A free port whose next port (the one of the remote session RDP-Tcp#1) is free too.
    ''' </summary>
    Friend Function Port_Libre() As Integer
        Do
            Dim lEcoute As New TcpListener(IPAddress.Loopback, 0)
            lEcoute.Start()
            Dim lPort As Integer = CType(lEcoute.LocalEndpoint, IPEndPoint).Port
            Dim lSuivant As New TcpListener(IPAddress.Any, lPort + 1)
            Try
                lSuivant.Start()
                lSuivant.Stop()
                Return lPort
            Catch ex As SocketException
            Finally
                lEcoute.Stop()
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Opens the server with the settings of p_Bag on p_Port, as frmMain opens it.
    ''' </summary>
    Friend Function Ouvrir_Serveur(ByVal p_Bag As DranoNex.claBag, ByVal p_Port As Integer) As DranoNex.claServeurVMC
        p_Bag.UserGlobalSettings.Vmc_Listening_port = p_Port
        Dim lServeur As New DranoNex.claServeurVMC(p_Bag)
        lServeur.Serveur_Ouvrir()
        For i As Integer = 1 To 50
            If lServeur.Serveur_Ouvert Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lServeur
    End Function

    Friend Function Connecter(ByVal p_Port As Integer) As TcpClient
        Dim lClient As New TcpClient()
        lClient.Connect(IPAddress.Loopback, p_Port)
        lClient.ReceiveTimeout = 60000
        Return lClient
    End Function

    ''' <summary>
    ''' Sends one request line and returns the whole reply, read up to its "#" (and line end).
    ''' </summary>
    Friend Function Echanger(ByVal p_Client As TcpClient, ByVal p_Demande As String) As String
        Dim lFlux As NetworkStream = p_Client.GetStream()
        Dim lOctets As Byte() = Encoding.GetEncoding("windows-1252").GetBytes(p_Demande & vbCrLf)
        lFlux.Write(lOctets, 0, lOctets.Length)
        Dim lReponse As String = ""
        Dim lRecu(4095) As Byte
        Do
            Dim lNb As Integer = lFlux.Read(lRecu, 0, lRecu.Length)
            If lNb = 0 Then Exit Do
            lReponse &= Encoding.GetEncoding("windows-1252").GetString(lRecu, 0, lNb)
        Loop Until lReponse.TrimEnd(ControlChars.Cr, ControlChars.Lf).EndsWith("#") AndAlso Not lFlux.DataAvailable
        Return lReponse
    End Function

    ''' <summary>
    ''' Sends each request line on one connection to the server listening on p_Port and returns the replies.
    ''' </summary>
    Friend Function Envoyer(ByVal p_Port As Integer, ByVal ParamArray p_Demandes As String()) As List(Of String)
        Using lClient As TcpClient = Connecter(p_Port)
            Return p_Demandes.Select(Function(d) Echanger(lClient, d)).ToList()
        End Using
    End Function

    ''' <summary>
    ''' Opens the server with the settings of p_Bag on a free port, sends it the request lines on one
    ''' connection, closes it and returns the replies.
    ''' </summary>
    Friend Function Interroger(ByVal p_Bag As DranoNex.claBag, ByVal ParamArray p_Demandes As String()) As List(Of String)
        Dim lPort As Integer = Port_Libre()
        Dim lServeur As DranoNex.claServeurVMC = Ouvrir_Serveur(p_Bag, lPort)
        Try
            Return Envoyer(lPort, p_Demandes)
        Finally
            lServeur.Serveur_Fermer()
        End Try
    End Function

End Module
