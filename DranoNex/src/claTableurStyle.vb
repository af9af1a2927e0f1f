''' <summary>
''' Classe pour export Tableur (apparence du curseur, etc.)
''' </summary>
''' <remarks></remarks>

Public Class claTableurStyle
    Private _FontSize As Integer = 10
    Private _FontStyle As String = "N"
    Private _FontItalic As Boolean = False
    Private _FontBold As Boolean = False
    ''' <summary>
    ''' Black text on white matches the colours the export gives a cell when the colour mode is not
    ''' "D" or an encoded colour has length 0.
    ''' </summary>
    Private _FontColor As System.Drawing.Color = Drawing.Color.Black
    Private _BackColor As System.Drawing.Color = Drawing.Color.White
    Private _FormatVMC As String = ""
    ''' <summary>
    ''' The default "T" is the value f_Convertir_DataType returns for an empty or unknown format;
    ''' the export sets it to "" when a cell has no format.
    ''' </summary>
    Private _DataType As String = "T"

    Public Property BackColor() As System.Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _BackColor = value
        End Set
    End Property

    Public Property FontColor() As System.Drawing.Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _FontColor = value
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return _FontSize
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative sizes are ignored and the previous size is kept, so setting 0 on a
            ' new style still leaves 10.
            If value > 0 Then
                _FontSize = value
            End If
        End Set
    End Property

    Public Property FontStyle() As String
        Get
            Return _FontStyle
        End Get
        Set(ByVal value As String)
            ' "D" is ignored and leaves both the style and its flags as they were; "I" sets italic
            ' only, "G" sets bold only, and any other value, such as "N" or "", clears both.
            If Not value = "D" Then
                _FontStyle = value
                If _FontStyle = "I" Then
                    _FontItalic = True
                    _FontBold = False
                ElseIf _FontStyle = "G" Then
                    _FontItalic = False
                    _FontBold = True
                Else
                    _FontItalic = False
                    _FontBold = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value is read-only and changes only through the FontStyle setter.
    ''' </summary>
    ReadOnly Property FontItalic() As Boolean
        Get
            Return _FontItalic
        End Get
    End Property

    ReadOnly Property FontBold() As Boolean
        Get
            Return _FontBold
        End Get
    End Property

    ''' <summary>
    ''' Le format de données tel que défini dans le modèle Volume (N3, M2B,S2 - pour Numérique, Monétaire, Texte)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormatVMC() As String
        Get
            Return _FormatVMC
        End Get
        Set(ByVal Value As String)
            ' The first letter picks the type (S, N, M, P, D, T, F) and the rest holds its
            ' parameters, such as the number of decimals in "N2".
            _FormatVMC = Value
        End Set
    End Property

    ''' <summary>
    ''' Le Data Type tel que proposé / standardisé dans l'objet Excel
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataType() As String
        Get
            Return _DataType
        End Get
        Set(ByVal Value As String)
            _DataType = Value
        End Set
    End Property
End Class
