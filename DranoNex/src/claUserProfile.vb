''' <summary>
''' Every value below is captured once, when the profile object is created, and is never refreshed
''' afterwards, including MultiSession.
''' </summary>
Public Class claUserProfile

    ''' <summary>
    ''' A new identifier is generated for each profile instance.
    ''' </summary>
    Private _Id_GUID As String = System.Guid.NewGuid.ToString
    ReadOnly Property Id_GUID() As String
        Get
            Return _Id_GUID
        End Get
    End Property

    Private _Id_Poste As String = System.Environment.MachineName
    ReadOnly Property Id_Poste() As String
        Get
            Return _Id_Poste
        End Get
    End Property

    Private _Id_User As String = System.Environment.UserName
    ReadOnly Property Id_User() As String
        Get
            Return _Id_User
        End Get
    End Property

    Private _MultiSession As Boolean = CalreVo.Kernel.SystemTools.MultiSession
    ''' <summary>Indique s'il y a eu plusieurs connexions avec le même identifiant utilisateur</summary>
    ''' <value>Précisé lors de la connexion</value>
    ''' <returns>Vrai s'il y a plusieurs connexions</returns>
    ReadOnly Property MultiSession() As Boolean
        Get
            Return _MultiSession
        End Get
    End Property

End Class
