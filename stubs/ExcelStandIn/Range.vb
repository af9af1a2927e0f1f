''' <summary>
''' Part of the stand-in for Excel (outside program, not available here): a rectangular range of a
''' sheet (one cell, a block, whole columns). What is set on it is kept in each of its cells.
''' </summary>
Public Class Range

    Friend _Feuille As Worksheet
    Friend _Lig1 As Integer
    Friend _Col1 As Integer
    Friend _Lig2 As Integer
    Friend _Col2 As Integer

    Friend Sub New(ByVal p_Feuille As Worksheet, ByVal p_Lig1 As Integer, ByVal p_Col1 As Integer, ByVal p_Lig2 As Integer, ByVal p_Col2 As Integer)
        _Feuille = p_Feuille
        _Lig1 = p_Lig1
        _Col1 = p_Col1
        _Lig2 = p_Lig2
        _Col2 = p_Col2
    End Sub

    Friend Iterator Function f_Cellules() As IEnumerable(Of Cellule)
        For w_Ligne As Integer = _Lig1 To _Lig2
            For w_Colonne As Integer = _Col1 To _Col2
                Yield _Feuille.f_Cellule(w_Ligne, w_Colonne)
            Next
        Next
    End Function

    Friend Function f_Premiere() As Cellule
        Return _Feuille.f_Cellule(_Lig1, _Col1)
    End Function

    ''' <summary>
    ''' Cells(row, column) relative to the range's top-left cell (1, 1).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Range
        Get
            ' CInt rejects a column given as a letter, such as Cells(1, "B"), which Excel accepts.
            Dim w_Ligne As Integer = _Lig1 + CInt(RowIndex) - 1
            Dim w_Colonne As Integer = _Col1 + CInt(ColumnIndex) - 1
            Return New Range(_Feuille, w_Ligne, w_Colonne, w_Ligne, w_Colonne)
        End Get
    End Property

    Public Property Value() As Object
        Get
            ' Only the top-left cell is read, here and in every getter of this file. For a block,
            ' Excel gives a two-dimensional array for Value and Null where the cells differ. An
            ' array that is written is stored whole in each cell rather than spread over the
            ' cells.
            Return f_Premiere().Valeur
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In f_Cellules()
                w_Cellule.Valeur = value
            Next
        End Set
    End Property

    Public Property NumberFormatLocal() As Object
        Get
            Return f_Premiere().Format
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In f_Cellules()
                w_Cellule.Format = If(CStr(value) = "", "General", CStr(value))
            Next
        End Set
    End Property

    Public Property HorizontalAlignment() As Object
        Get
            Return f_Premiere().Alignement_Horizontal
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In f_Cellules()
                w_Cellule.Alignement_Horizontal = value
            Next
        End Set
    End Property

    Public Property VerticalAlignment() As Object
        Get
            Return f_Premiere().Alignement_Vertical
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In f_Cellules()
                w_Cellule.Alignement_Vertical = value
            Next
        End Set
    End Property

    Public Property WrapText() As Object
        Get
            Return f_Premiere().Retour_Ligne
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In f_Cellules()
                w_Cellule.Retour_Ligne = value
            Next
        End Set
    End Property

    Public ReadOnly Property Font() As Font
        Get
            Return New Font(Me)
        End Get
    End Property

    Public ReadOnly Property Interior() As Interior
        Get
            Return New Interior(Me)
        End Get
    End Property

    Public ReadOnly Property Borders() As Borders
        Get
            Return New Borders(Me)
        End Get
    End Property

    Public ReadOnly Property EntireColumn() As Range
        Get
            Return New Range(_Feuille, 1, _Col1, Worksheet._ctMax_Lignes, _Col2)
        End Get
    End Property

    ''' <summary>
    ''' Width in characters of the standard font (8.43 when never set).
    ''' </summary>
    Public Property ColumnWidth() As Object
        Get
            Dim w_Largeur As Double = 8.43
            _Feuille._Largeurs.TryGetValue(_Col1, w_Largeur)
            Return w_Largeur
        End Get
        Set(ByVal value As Object)
            For w_Colonne As Integer = _Col1 To _Col2
                _Feuille._Largeurs(w_Colonne) = CDbl(value)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Fits each column of the range to its longest text line (in characters of an 11-point font).
    ''' A column with no value keeps its width.
    ''' </summary>
    Public Function AutoFit() As Object
        ' Excel fails on AutoFit of a range that is not whole columns or rows; here any range fits
        ' its columns. The width is estimated from the character count, not measured from glyphs:
        ' 10 characters at size 11 give 10 × 11 / 11 + 0.71 = 10.71.
        For w_Colonne As Integer = _Col1 To _Col2
            Dim w_Largeur As Double = 0
            For Each w_Cellule As Cellule In _Feuille._Cellules.Values
                If w_Cellule.Colonne <> w_Colonne OrElse w_Cellule.Ligne < _Lig1 OrElse w_Cellule.Ligne > _Lig2 Then Continue For
                For Each w_Ligne As String In w_Cellule.f_Texte().Split(ControlChars.Lf)
                    w_Largeur = Math.Max(w_Largeur, w_Ligne.Length * CDbl(w_Cellule.Police_Taille) / 11 + 0.71)
                Next
            Next
            If w_Largeur > 0.71 Then _Feuille._Largeurs(w_Colonne) = Math.Min(w_Largeur, 255)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Merges the range: the top-left cell keeps its value, the others are emptied.
    ''' </summary>
    Public Function Merge(Optional ByVal Across As Object = Nothing) As Object
        ' Across is ignored: with Across True, Excel merges each row of the range apart, while
        ' here the whole block is merged as one.
        _Feuille._Fusions.Add(Me)
        For Each w_Cellule As Cellule In f_Cellules()
            If w_Cellule.Ligne <> _Lig1 OrElse w_Cellule.Colonne <> _Col1 Then w_Cellule.Valeur = Nothing
        Next
        Return True
    End Function

End Class

''' <summary>
''' Excel stand-in: the font of a range.
''' </summary>
Public Class Font

    Private _Zone As Range

    Friend Sub New(ByVal p_Zone As Range)
        _Zone = p_Zone
    End Sub

    Public Property Size() As Object
        Get
            Return _Zone.f_Premiere().Police_Taille
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In _Zone.f_Cellules()
                w_Cellule.Police_Taille = value
            Next
        End Set
    End Property

    Public Property Bold() As Object
        Get
            Return _Zone.f_Premiere().Police_Gras
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In _Zone.f_Cellules()
                w_Cellule.Police_Gras = value
            Next
        End Set
    End Property

    Public Property Italic() As Object
        Get
            Return _Zone.f_Premiere().Police_Italique
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In _Zone.f_Cellules()
                w_Cellule.Police_Italique = value
            Next
        End Set
    End Property

    Public Property Color() As Object
        Get
            Return _Zone.f_Premiere().Police_Couleur
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In _Zone.f_Cellules()
                w_Cellule.Police_Couleur = value
            Next
        End Set
    End Property

End Class

''' <summary>
''' Excel stand-in: the fill of a range.
''' </summary>
Public Class Interior

    Private _Zone As Range

    Friend Sub New(ByVal p_Zone As Range)
        _Zone = p_Zone
    End Sub

    Public Property Color() As Object
        Get
            Return _Zone.f_Premiere().Fond_Couleur
        End Get
        Set(ByVal value As Object)
            For Each w_Cellule As Cellule In _Zone.f_Cellules()
                w_Cellule.Fond_Couleur = value
            Next
        End Set
    End Property

End Class

''' <summary>
''' Excel stand-in: the borders of a range, Borders(index) with index 7 left, 8 top, 9 bottom,
''' 10 right edge, 11 inner vertical and 12 inner horizontal lines.
''' </summary>
Public Class Borders

    Private _Zone As Range

    Friend Sub New(ByVal p_Zone As Range)
        _Zone = p_Zone
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Border
        Get
            Return New Border(_Zone, Index)
        End Get
    End Property

End Class

''' <summary>
''' Excel stand-in: one border of a range, kept on the edges of the cells it runs along.
''' </summary>
Public Class Border

    Private _Zone As Range
    Private _Index As Integer

    Friend Sub New(ByVal p_Zone As Range, ByVal p_Index As Integer)
        _Zone = p_Zone
        _Index = p_Index
    End Sub

    ''' <summary>
    ''' The cell edge (7 to 10) this border draws on the given cell, or 0 when it draws none there.
    ''' </summary>
    Private Function f_Cote(ByVal p_Cellule As Cellule) As Integer
        Select Case _Index
            Case 7 : Return If(p_Cellule.Colonne = _Zone._Col1, 7, 0)
            Case 8 : Return If(p_Cellule.Ligne = _Zone._Lig1, 8, 0)
            Case 9 : Return If(p_Cellule.Ligne = _Zone._Lig2, 9, 0)
            Case 10 : Return If(p_Cellule.Colonne = _Zone._Col2, 10, 0)
            Case 11 : Return If(p_Cellule.Colonne < _Zone._Col2, 10, 0)
            Case 12 : Return If(p_Cellule.Ligne < _Zone._Lig2, 9, 0)
        End Select
        ' Excel's diagonal border indexes 5 and 6 throw here.
        Throw New ArgumentException("Index de bordure incorrect : " & _Index)
    End Function

    Private Sub f_Affecter(ByVal p_Rang As Integer, ByVal p_Valeur As Integer)
        For Each w_Cellule As Cellule In _Zone.f_Cellules()
            Dim w_Cote As Integer = f_Cote(w_Cellule)
            If w_Cote = 0 Then Continue For
            ' Each cell keeps its own edges, so a right border set on B1 and a left border set on
            ' C1 are stored apart and neither is seen by reading the other, whereas Excel shares
            ' that edge.
            If Not w_Cellule.Bordures.ContainsKey(w_Cote) Then w_Cellule.Bordures(w_Cote) = {-4142, 2}
            w_Cellule.Bordures(w_Cote)(p_Rang) = p_Valeur
        Next
    End Sub

    Private Function f_Lire(ByVal p_Rang As Integer, ByVal p_Defaut As Integer) As Integer
        For Each w_Cellule As Cellule In _Zone.f_Cellules()
            Dim w_Cote As Integer = f_Cote(w_Cellule)
            If w_Cote <> 0 AndAlso w_Cellule.Bordures.ContainsKey(w_Cote) Then Return w_Cellule.Bordures(w_Cote)(p_Rang)
            If w_Cote <> 0 Then Return p_Defaut
        Next
        Return p_Defaut
    End Function

    Public Property LineStyle() As Integer
        Get
            Return f_Lire(0, -4142)
        End Get
        Set(ByVal value As Integer)
            f_Affecter(0, value)
        End Set
    End Property

    Public Property Weight() As Integer
        Get
            Return f_Lire(1, 2)
        End Get
        Set(ByVal value As Integer)
            f_Affecter(1, value)
        End Set
    End Property

End Class
