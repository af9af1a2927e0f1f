''' <summary>
''' Part of the stand-in for OpenOffice Calc (outside program, not available here): a block of cells
''' of a sheet (zero-based rows and columns). What is set on it is kept in each of its cells.
''' </summary>
Public Class SheetCellRange

    Friend _Feuille As Spreadsheet
    Friend _Lig1 As Integer
    Friend _Col1 As Integer
    Friend _Lig2 As Integer
    Friend _Col2 As Integer

    Friend Sub New(ByVal p_Feuille As Spreadsheet, ByVal p_Lig1 As Integer, ByVal p_Col1 As Integer, ByVal p_Lig2 As Integer, ByVal p_Col2 As Integer)
        _Feuille = p_Feuille
        _Lig1 = p_Lig1
        _Col1 = p_Col1
        _Lig2 = p_Lig2
        _Col2 = p_Col2
    End Sub

    Friend Iterator Function f_Cellules() As IEnumerable(Of CelluleCalc)
        For w_Ligne As Integer = _Lig1 To _Lig2
            For w_Colonne As Integer = _Col1 To _Col2
                Yield _Feuille.f_Cellule(w_Ligne, w_Colonne)
            Next
        Next
    End Function

    Friend Function f_Premiere() As CelluleCalc
        Return _Feuille.f_Cellule(_Lig1, _Col1)
    End Function

    Public Property NumberFormat() As Integer
        Get
            Return f_Premiere().Format
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.Format = value
            Next
        End Set
    End Property

    Public Property HoriJustify() As Integer
        Get
            Return f_Premiere().HoriJustify
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.HoriJustify = value
            Next
        End Set
    End Property

    Public Property VertJustify() As Integer
        Get
            Return f_Premiere().VertJustify
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.VertJustify = value
            Next
        End Set
    End Property

    Public Property CharHeight() As Single
        Get
            Return f_Premiere().CharHeight
        End Get
        Set(ByVal value As Single)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.CharHeight = value
            Next
        End Set
    End Property

    Public Property CharWeight() As Single
        Get
            Return f_Premiere().CharWeight
        End Get
        Set(ByVal value As Single)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.CharWeight = value
            Next
        End Set
    End Property

    Public Property CharPosture() As Integer
        Get
            Return f_Premiere().CharPosture
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.CharPosture = value
            Next
        End Set
    End Property

    Public Property CharColor() As Integer
        Get
            Return f_Premiere().CharColor
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.CharColor = value
            Next
        End Set
    End Property

    Public Property CellBackColor() As Integer
        Get
            Return f_Premiere().CellBackColor
        End Get
        Set(ByVal value As Integer)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.CellBackColor = value
            Next
        End Set
    End Property

    Public Property IsTextWrapped() As Boolean
        Get
            Return f_Premiere().IsTextWrapped
        End Get
        Set(ByVal value As Boolean)
            For Each w_Cellule As CelluleCalc In f_Cellules()
                w_Cellule.IsTextWrapped = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Outer lines go on the edge cells, the horizontal and vertical lines between the cells.
    ''' </summary>
    Public WriteOnly Property TableBorder() As TableBorder
        Set(ByVal value As TableBorder)
            ' TableBorder can only be set on this stub; Calc's cell ranges also let it be read
            ' back.
            For Each w_Cellule As CelluleCalc In f_Cellules()
                If value.IsTopLineValid AndAlso w_Cellule.Ligne = _Lig1 Then w_Cellule.Bordures("Top") = value.TopLine
                If value.IsBottomLineValid AndAlso w_Cellule.Ligne = _Lig2 Then w_Cellule.Bordures("Bottom") = value.BottomLine
                If value.IsLeftLineValid AndAlso w_Cellule.Colonne = _Col1 Then w_Cellule.Bordures("Left") = value.LeftLine
                If value.IsRightLineValid AndAlso w_Cellule.Colonne = _Col2 Then w_Cellule.Bordures("Right") = value.RightLine
                If value.IsHorizontalLineValid AndAlso w_Cellule.Ligne < _Lig2 Then w_Cellule.Bordures("Bottom") = value.HorizontalLine
                If value.IsVerticalLineValid AndAlso w_Cellule.Colonne < _Col2 Then w_Cellule.Bordures("Right") = value.VerticalLine
            Next
        End Set
    End Property

    ''' <summary>
    ''' Merge(True) merges the block, Merge(False) undoes it.
    ''' </summary>
    Public Sub merge(ByVal bMerge As Boolean)
        _Feuille._Fusions.RemoveAll(Function(z) z._Lig1 = _Lig1 AndAlso z._Col1 = _Col1 AndAlso z._Lig2 = _Lig2 AndAlso z._Col2 = _Col2)
        If bMerge Then _Feuille._Fusions.Add(Me)
    End Sub

End Class

''' <summary>
''' Calc stand-in: one cell, with its text (String) or its value (Value, a number; a date is kept as
''' its serial number).
''' </summary>
Public Class SheetCell
    Inherits SheetCellRange

    Friend Sub New(ByVal p_Feuille As Spreadsheet, ByVal p_Ligne As Integer, ByVal p_Colonne As Integer)
        MyBase.New(p_Feuille, p_Ligne, p_Colonne, p_Ligne, p_Colonne)
    End Sub

    Public Property [String]() As String
        Get
            Return f_Premiere().f_Texte()
        End Get
        Set(ByVal value As String)
            f_Premiere().Texte = value
            f_Premiere().Est_Valeur = False
        End Set
    End Property

    Public Property Value() As Object
        Get
            Return If(f_Premiere().Est_Valeur, f_Premiere().Valeur, 0.0)
        End Get
        Set(ByVal value As Object)
            f_Premiere().Valeur = If(TypeOf value Is Date, CDate(value).ToOADate(), CDbl(value))
            f_Premiere().Est_Valeur = True
            f_Premiere().Texte = Nothing
        End Set
    End Property

    Public Property LeftBorder() As BorderLine
        Get
            ' A left border that was never set gives Nothing in this stub, unlike Calc, where
            ' BorderLine is a structure and always comes back, with zero widths when there is no
            ' line.
            Dim w_Ligne As BorderLine = Nothing
            f_Premiere().Bordures.TryGetValue("Left", w_Ligne)
            Return w_Ligne
        End Get
        Set(ByVal value As BorderLine)
            f_Premiere().Bordures("Left") = value
        End Set
    End Property

End Class
