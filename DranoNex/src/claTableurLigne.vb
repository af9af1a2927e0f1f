''' <summary>
''' Classe pour export Tableur 
''' Stocke les infos lignes du tableur (type de ligne, style...)
''' </summary>
''' <remarks></remarks>

Public Class claTableurLigne
    Private _TypeLigne As String = ""
    Private _Level As Integer = 0
    ''' <summary>
    ''' Each line gets its own claTableurStyle instance with that class's defaults (size 10, black
    ''' on white, DataType "T"), so changing one line's style leaves other lines unchanged.
    ''' </summary>
    Private _CellStyle As New claTableurStyle
    Private _FontStyleChanged As Boolean = False

    Public Property TypeLigne() As String
        Get
            Return _TypeLigne
        End Get
        Set(ByVal Value As String)
            _TypeLigne = Value
        End Set
    End Property

    Public Property Level() As Integer
        Get
            Return _Level
        End Get
        Set(ByVal Value As Integer)
            _Level = Value
        End Set
    End Property

    Public Property CellStyle() As claTableurStyle
        Get
            Return _CellStyle
        End Get
        Set(ByVal Value As claTableurStyle)
            _CellStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given: setting it does not change CellStyle, and changing CellStyle's
    ''' font style does not set it.
    ''' </summary>
    Public Property FontStyleChanged() As Boolean
        Get
            Return _FontStyleChanged
        End Get
        Set(ByVal Value As Boolean)
            _FontStyleChanged = Value
        End Set
    End Property

End Class
