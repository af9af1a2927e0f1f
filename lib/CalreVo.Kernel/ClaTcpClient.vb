Imports System.Net.Sockets

''' <summary>
''' Client TCP du protocole. Une demande part comme une ligne (terminée par CR LF) ; la réponse est
''' lue jusqu'à son "#" final (suivi ou non de CR LF) et rendue sans ce "#" ni la fin de ligne.
''' Durées en secondes. Jeu de caractères : CodePageName (windows-1252 par défaut), ou UTF-8 quand
''' CodePageUTF8.
''' </summary>
Public Class ClaTcpClient

    Private _Socket As Socket

    Public Property Nom_serveur As String = "localhost"
    Public Property Numero_Port As Integer
    Public Property Nb_Essais_Connexion As Integer = 1
    Public Property Pause_Entre_Essais_Connexion As Integer = 1
    Public Property Duree_Timer_Connexion As Integer = 5
    Public Property Nb_Essais_Lecture_Ecriture As Integer = 1
    Public Property Pause_Entre_Essais_Lecture_Ecriture As Integer = 1
    Public Property ReceiveTimeout As Integer = 30
    Public Property CodePageUTF8 As Boolean
    Public Property CodePageName As String = ClaTcpOutils.CODEPAGE_DEFAUT
    Public ReadOnly Property Point_Distant As String = ""
    Public ReadOnly Property Message_Erreur As String = ""

    ''' <summary>
    ''' Nb_Essais_Connexion essais d'au plus Duree_Timer_Connexion secondes chacun.
    ''' </summary>
    Public Function Connexion_Serveur() As Boolean
        Deconnexion_Serveur()
        _Message_Erreur = ""
        For lEssai As Integer = 1 To Math.Max(1, Nb_Essais_Connexion)
            If lEssai > 1 Then Threading.Thread.Sleep(Pause_Entre_Essais_Connexion * 1000)
            Dim lClient As New TcpClient
            Try
                If lClient.ConnectAsync(Nom_serveur, Numero_Port).Wait(Math.Max(1, Duree_Timer_Connexion) * 1000) Then
                    _Socket = lClient.Client
                    _Point_Distant = _Socket.RemoteEndPoint.ToString
                    Return True
                End If
                _Message_Erreur = "Délai de connexion dépassé (" & Nom_serveur & ":" & Numero_Port & ")"
            Catch ex As Exception
                _Message_Erreur = "Connexion impossible (" & Nom_serveur & ":" & Numero_Port & ") : " & If(ex.InnerException, ex).Message
            End Try
            lClient.Close()
        Next
        Return False
    End Function

    Public Sub Deconnexion_Serveur()
        If _Socket Is Nothing Then Exit Sub
        Try
            _Socket.Shutdown(SocketShutdown.Both)
        Catch
        End Try
        _Socket.Close()
        _Socket = Nothing
    End Sub

    ''' <summary>
    ''' Envoie p_Demande suivie de CR LF (Nb_Essais_Lecture_Ecriture essais).
    ''' </summary>
    Public Function Envoi_Demande_Client(ByVal p_Demande As String) As Boolean
        _Message_Erreur = ""
        Dim lOctets As Byte() = ClaTcpOutils.Encodage(CodePageUTF8, CodePageName).GetBytes(p_Demande & vbCrLf)
        For lEssai As Integer = 1 To Math.Max(1, Nb_Essais_Lecture_Ecriture)
            If lEssai > 1 Then Threading.Thread.Sleep(Pause_Entre_Essais_Lecture_Ecriture * 1000)
            Try
                _Socket.Send(lOctets)
                Return True
            Catch ex As Exception
                _Message_Erreur = "Envoi de la demande impossible : " & ex.Message
            End Try
        Next
        Return False
    End Function

    ''' <summary>
    ''' Lit la réponse jusqu'à son "#" final ; chaque essai attend au plus ReceiveTimeout secondes.
    ''' p_Reponse reçoit la réponse sans le "#" final ni les fins de ligne.
    ''' </summary>
    Public Function Lire_Reponse_Serveur(ByRef p_Reponse As String) As Boolean
        _Message_Erreur = ""
        Dim lTampon As New List(Of Byte)
        Dim lRecu(4095) As Byte
        Dim lEssai As Integer = 1
        Try
            Do
                If Not _Socket.Poll(Math.Max(1, ReceiveTimeout) * 1000000, SelectMode.SelectRead) Then
                    If lEssai >= Nb_Essais_Lecture_Ecriture Then
                        _Message_Erreur = "Pas de réponse du serveur (" & Nom_serveur & ":" & Numero_Port & ")"
                        Return False
                    End If
                    lEssai += 1
                    Threading.Thread.Sleep(Pause_Entre_Essais_Lecture_Ecriture * 1000)
                    Continue Do
                End If
                Dim lNb As Integer = _Socket.Receive(lRecu)
                If lNb = 0 Then
                    _Message_Erreur = "Connexion fermée par le serveur (" & Nom_serveur & ":" & Numero_Port & ")"
                    Return False
                End If
                lTampon.AddRange(lRecu.Take(lNb))
                ' Le CR LF d'une réponse précédente, arrivé après son "#", est écarté
                Dim lTexte As String = ClaTcpOutils.Encodage(CodePageUTF8, CodePageName).GetString(lTampon.ToArray).TrimStart(ControlChars.Cr, ControlChars.Lf).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                If lTexte.EndsWith("#") AndAlso _Socket.Available = 0 Then
                    p_Reponse = lTexte.Substring(0, lTexte.Length - 1)
                    Return True
                End If
            Loop
        Catch ex As Exception
            _Message_Erreur = "Lecture de la réponse impossible : " & ex.Message
            Return False
        End Try
    End Function

End Class
