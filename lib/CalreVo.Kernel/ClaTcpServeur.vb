Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Serveur TCP du protocole : un client à la fois. Une demande est une ligne (terminée par LF ou
''' CR LF) ; la réponse est envoyée telle que le protocole l'a construite.
''' Port de la session : dans la session console (SESSIONNAME vide ou "Console") le port configuré ;
''' dans une session distante ("RDP-Tcp#N") le port configuré + N (+ 1 sans numéro).
''' Jeu de caractères : CodePageName (windows-1252 par défaut), ou UTF-8 quand CodePageUTF8.
''' </summary>
Public Class ClaTcpServeur

    Private _Listener As TcpListener
    Private _Client As Socket
    Private _Tampon As New List(Of Byte)

    Public Property Numero_Port As Integer
    Public Property CodePageUTF8 As Boolean
    Public Property CodePageName As String = ClaTcpOutils.CODEPAGE_DEFAUT
    Public ReadOnly Property Point_Distant As String = ""
    Public ReadOnly Property Message_Erreur As String = ""

#Region " Port de la session "

    ''' <summary>
    ''' Port de la session : la session Windows du processus quand elle est distante et connue
    ''' (Process.SessionId), sinon la règle de SESSIONNAME.
    ''' </summary>
    Public Sub Set_Numero_Port_TSE(ByVal p_Port As Integer)
        Dim lSession As Integer = Process.GetCurrentProcess.SessionId
        If SystemTools.Session_Distante() AndAlso lSession > 0 Then
            Numero_Port = p_Port + lSession
        Else
            Set_Numero_Port_TSE_From_SESSIONNAME(p_Port)
        End If
    End Sub

    ''' <summary>
    ''' Port de la session d'après SESSIONNAME : "Console" ou vide -> p_Port ; "RDP-Tcp#N" -> p_Port + N
    ''' (p_Port + 1 quand le nom ne finit pas par un numéro).
    ''' </summary>
    Public Sub Set_Numero_Port_TSE_From_SESSIONNAME(ByVal p_Port As Integer)
        Numero_Port = p_Port
        If SystemTools.Session_Distante() Then
            Dim lNom As String = Environment.GetEnvironmentVariable("SESSIONNAME")
            Dim lNumero As Integer = CInt(Val(lNom.Substring(lNom.LastIndexOf("#"c) + 1)))
            Numero_Port = p_Port + If(lNumero > 0, lNumero, 1)
        End If
    End Sub

#End Region

#Region " Ecoute "

    ''' <summary>
    ''' Ouvre l'écoute sur Numero_Port (toutes les interfaces) ; lève une exception en cas d'échec.
    ''' </summary>
    Public Sub Start_listener()
        _Message_Erreur = ""
        _Listener = New TcpListener(IPAddress.Any, Numero_Port)
        _Listener.Start()
    End Sub

    ''' <summary>
    ''' Ferme l'écoute et le client en cours : une attente ou une lecture en cours se termine.
    ''' </summary>
    Public Sub Stop_listener()
        f_Fermer_Client()
        If _Listener IsNot Nothing Then _Listener.Stop()
        _Listener = Nothing
    End Sub

    ''' <summary>
    ''' Attend un client (le précédent est fermé). Lève une exception quand l'écoute est arrêtée.
    ''' </summary>
    Public Sub Attente_Demande_Client()
        f_Fermer_Client()
        _Message_Erreur = ""
        _Client = _Listener.AcceptSocket()
        _Point_Distant = _Client.RemoteEndPoint.ToString
    End Sub

#End Region

#Region " Echanges "

    ''' <summary>
    ''' Lit la demande suivante (une ligne, sans sa fin de ligne). False quand le client est parti.
    ''' </summary>
    Public Function Lire_Demande_Client(ByRef p_Demande As String) As Boolean
        _Message_Erreur = ""
        Try
            Dim lRecu(4095) As Byte
            Do
                Dim lFin As Integer = _Tampon.IndexOf(10)
                If lFin >= 0 Then
                    p_Demande = ClaTcpOutils.Encodage(CodePageUTF8, CodePageName).GetString(_Tampon.ToArray, 0, lFin).TrimEnd(ControlChars.Cr)
                    _Tampon.RemoveRange(0, lFin + 1)
                    Return True
                End If
                Dim lNb As Integer = _Client.Receive(lRecu)
                If lNb = 0 Then
                    _Message_Erreur = "Connexion fermée par le client"
                    ' Une dernière demande sans fin de ligne est rendue avant la fin
                    If _Tampon.Count = 0 Then Return False
                    p_Demande = ClaTcpOutils.Encodage(CodePageUTF8, CodePageName).GetString(_Tampon.ToArray)
                    _Tampon.Clear()
                    Return True
                End If
                _Tampon.AddRange(lRecu.Take(lNb))
            Loop
        Catch ex As Exception
            _Message_Erreur = "Lecture de la demande impossible : " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Envoie la réponse telle quelle ; lève une exception en cas d'échec.
    ''' </summary>
    Public Sub Envoi_Reponse_Serveur(ByVal p_Reponse As String)
        _Client.Send(ClaTcpOutils.Encodage(CodePageUTF8, CodePageName).GetBytes(p_Reponse))
    End Sub

#End Region

    Private Sub f_Fermer_Client()
        _Tampon.Clear()
        If _Client Is Nothing Then Exit Sub
        Try
            _Client.Shutdown(SocketShutdown.Both)
        Catch
        End Try
        _Client.Close()
        _Client = Nothing
    End Sub

End Class

''' <summary>
''' Jeu de caractères commun au serveur et au client.
''' </summary>
Friend NotInheritable Class ClaTcpOutils

    Friend Const CODEPAGE_DEFAUT As String = "windows-1252"

    Friend Shared Function Encodage(ByVal p_UTF8 As Boolean, ByVal p_Nom As String) As Text.Encoding
        If p_UTF8 Then Return New Text.UTF8Encoding(False)
        Return Text.Encoding.GetEncoding(p_Nom)
    End Function

End Class
