''' <summary>
''' Holds one client request and what is produced while answering it: the original text, a working
''' copy, the parsed codes, the server reply and the console and trace messages. Handlers read
''' fields in order with Extraire_Demande_Longueur_Fixe and Extraire_Demande_Longueur_Variable, and
''' each of them removes from the front of the working copy what it returns. Demande_Origine stays
''' intact so the whole request can be forwarded, while Reponse_Serveur collects the answer.
''' </summary>
Public Class claDialogue

#Region " Variables Globales "

    ' Demande initiale
    Private _Demande_Origine As String

    ' Demande client
    Private _Demande_Client As String

    ' Code protocole
    Private _Code_Protocole As String = ""
    ' Code du logiciel 
    Private _Code_Logiciel As String
    ' Code de la demande 
    Private _Code_Demande As String

    ' Réponse serveur
    Private _Reponse_Serveur As String
    Private _Reponse_Avec_RC As Boolean
    Private _Traitement_Differe As String

    ' Livraison des messages
    Private _Niveau_Message As String

#End Region

#Region " Création "

    ''' <summary>
    ''' Both copies start from the same text. Every other string starts empty so handlers can append
    ''' to Reponse_Serveur, and Niveau_Message starts at "?" until a handler sets it.
    ''' </summary>
    Public Sub New(ByVal p_Demande_Client)

        ' Demande initiale
        _Demande_Origine = p_Demande_Client

        ' Demande Client
        _Demande_Client = p_Demande_Client
        _Code_Protocole = ""
        _Code_Logiciel = ""
        _Code_Demande = ""
        _Traitement_Differe = ""

        ' Réponse serveur
        _Reponse_Serveur = ""
        _Reponse_Avec_RC = False

        ' Livraison des messages
        _Message_Console = ""
        ' Both message fields are declared beside their properties lower in the class but are
        ' initialised here with the others.
        _Message_Trace = ""
        _Niveau_Message = "?"

    End Sub

#End Region

#Region " Propriétés "

    ' Demande initiale
    Public ReadOnly Property Demande_Origine() As String
        Get
            ' Never changes after construction, unlike Demande_Client, which shrinks as fields are
            ' extracted.
            Return _Demande_Origine
        End Get
    End Property

    ' Demande Client
    Public Property Demande_Client() As String
        Get
            Return _Demande_Client
        End Get
        Set(ByVal Value As String)
            ' Setting this replaces the working buffer, so the next extraction starts from the new
            ' value.
            _Demande_Client = Value
        End Set
    End Property
    Public Property Code_Protocole() As String
        Get
            Return _Code_Protocole
        End Get
        Set(ByVal Value As String)
            _Code_Protocole = Value
        End Set
    End Property

    ' Reponse Serveur
    Public Property Code_Logiciel() As String
        Get
            Return _Code_Logiciel
        End Get
        Set(ByVal Value As String)
            _Code_Logiciel = Value
        End Set
    End Property
    Public Property Code_Demande() As String
        Get
            Return _Code_Demande
        End Get
        Set(ByVal Value As String)
            _Code_Demande = Value
        End Set
    End Property
    Public Property Reponse_Serveur() As String
        Get
            Return _Reponse_Serveur
        End Get
        Set(ByVal Value As String)
            _Reponse_Serveur = Value
        End Set
    End Property

    Public Property Reponse_Avec_RC() As Boolean
        Get
            Return _Reponse_Avec_RC
        End Get
        Set(ByVal Value As Boolean)
            _Reponse_Avec_RC = Value
        End Set
    End Property

    Public Property Traitement_Differe() As String
        Get
            Return _Traitement_Differe
        End Get
        Set(ByVal Value As String)
            _Traitement_Differe = Value
        End Set
    End Property

    ' Livraison des messages
    Private _Message_Console As String
    Private _Message_Trace As String
    Public Property Message_Console() As String
        Get
            Return _Message_Console
        End Get
        Set(ByVal Value As String)
            _Message_Console = Value
        End Set
    End Property
    Public Property Message_Trace() As String
        Get
            Return _Message_Trace
        End Get
        Set(ByVal Value As String)
            _Message_Trace = Value
        End Set
    End Property
    Public Property Niveau_Message() As String
        Get
            Return _Niveau_Message
        End Get
        Set(ByVal Value As String)
            _Niveau_Message = Value
        End Set
    End Property

#End Region

#Region " Demande_Client "

    ' Extraction de d'un morceau de demande sur longueur fixée
    Public Function Extraire_Demande_Longueur_Fixe(ByVal p_Nb_caractères As Integer, ByRef p_Extraction As String) As Boolean
        ' The output is reset first, so a caller gets an empty string on failure.
        p_Extraction = String.Empty
        ' Longueur inacceptable
        If _Demande_Client.Length < p_Nb_caractères Then
            Return False
        End If
        ' Traitement
        p_Extraction = _Demande_Client.Substring(0, p_Nb_caractères)
        ' Consumes the returned characters: with "ABCDE" and 2, the extraction is "AB" and the
        ' buffer becomes "CDE"; asking for exactly the remaining length empties it.
        If _Demande_Client.Length <= p_Nb_caractères Then
            _Demande_Client = String.Empty
        Else
            _Demande_Client = _Demande_Client.Substring(p_Nb_caractères)
        End If
        Return True
    End Function


    ' Extraction de d'un morceau de demande sur longueur variable
    Public Function Extraire_Demande_Longueur_Variable(ByRef p_Extraction As String, _
                ByVal p_Longueur_en_Hexa As Boolean, Optional ByVal p_nb_car_longueur As Integer = 2) As Boolean
        ' Reads a length prefix of p_nb_car_longueur characters, then that many data characters,
        ' and removes both from the buffer.
        p_Extraction = String.Empty
        ' longueur inacceptable
        If _Demande_Client.Length < p_nb_car_longueur Then
            Return False
        End If
        ' Traitement
        Dim p_Longueur As Integer
        ' In hex mode the prefix goes through Val with "&H", so "0A" means 10; otherwise "10"
        ' means 10. A prefix that Val reads as 0, such as "00", gives an empty extraction but
        ' still consumes the prefix.
        If p_Longueur_en_Hexa Then
            p_Longueur = Val("&H" & _Demande_Client.Substring(0, p_nb_car_longueur))
        Else
            p_Longueur = Val(_Demande_Client.Substring(0, p_nb_car_longueur))
        End If
        If p_Longueur > 0 Then
            ' If the data is shorter than its prefix says, False is returned and the buffer is not
            ' changed. Example: in hex mode, "05HELLOX" gives "HELLO" and leaves "X".
            If _Demande_Client.Length < p_nb_car_longueur + p_Longueur Then
                Return False
            End If
            p_Extraction = _Demande_Client.Substring(p_nb_car_longueur, p_Longueur)
        End If
        If _Demande_Client.Length <= p_nb_car_longueur + p_Longueur Then
            _Demande_Client = String.Empty
        Else
            _Demande_Client = _Demande_Client.Substring(p_nb_car_longueur + p_Longueur)
        End If
        Return True
    End Function

#End Region

End Class
