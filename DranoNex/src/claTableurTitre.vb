''' <summary>
''' Holds the text of one title line and the style used to render it; Text starts empty, and each
''' instance gets its own default claTableurStyle that no other title shares.
''' </summary>
Public Class claTableurTitre
    Private _Text As String = ""
    Private _Style As New claTableurStyle

    Public Sub New()
        _Style = New claTableurStyle
    End Sub

    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
        End Set
    End Property

    Public Property Style() As claTableurStyle
        Get
            Return _Style
        End Get
        Set(ByVal value As claTableurStyle)
            _Style = value
        End Set
    End Property
End Class
