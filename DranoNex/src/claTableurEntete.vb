''' <summary>
''' Classe pour generation des entetes des tableurs (Excel par ex) 
''' </summary>
''' <remarks></remarks>
Public Class claTableurEntete
    ''' <summary>
    ''' Three slots, indexes 0 to 2, one per header level; the constructor sets each one to an empty
    ''' string, so none starts as Nothing.
    ''' </summary>
    Private _Text(2) As String
    Private _HeaderStyle(2) As claTableurStyle
    Private _CellStyle As claTableurStyle


    Public Sub New()
        For i As Integer = 0 To 2
            _HeaderStyle(i) = New claTableurStyle
            _Text(i) = ""
        Next
        _CellStyle = New claTableurStyle
    End Sub

    Public Property Text() As String()
        Get
            ' The array itself is returned, so changing one of its elements changes this header's
            ' text directly.
            Return _Text
        End Get
        Set(ByVal value As String())
            _Text = value
        End Set
    End Property

    Public Property HeaderStyle() As claTableurStyle()
        Get
            Return _HeaderStyle
        End Get
        Set(ByVal value As claTableurStyle())
            _HeaderStyle = value
        End Set
    End Property

    ''' <summary>
    ''' When the data formatting mode is not "D", the export copies this style's DataType into each
    ''' cell of the column with the same index in Tab_Entetes_Colonnes.
    ''' </summary>
    Public Property CellStyle() As claTableurStyle
        Get
            Return _CellStyle
        End Get
        Set(ByVal value As claTableurStyle)
            _CellStyle = value
        End Set
    End Property

End Class
