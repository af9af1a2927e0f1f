''' <summary>
''' Part of the stand-in for OpenOffice Calc (outside program, not available here): a sheet, its
''' cells (kept by zero-based column and row), columns and merged areas, and its text form written
''' when the document is shown.
''' </summary>
Public Class Spreadsheet

    Friend _Document As SpreadsheetDocument
    Private _Name As String
    Friend _Cellules As New SortedDictionary(Of Long, CelluleCalc)
    Friend _Largeurs As New Dictionary(Of Integer, Integer)
    Friend _Largeurs_Optimales As New HashSet(Of Integer)
    Friend _Fusions As New List(Of SheetCellRange)

    Friend Sub New(ByVal p_Document As SpreadsheetDocument, ByVal p_Nom As String)
        _Document = p_Document
        _Name = p_Nom
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Function getColumns() As TableColumns
        Return New TableColumns(Me)
    End Function

    ''' <summary>
    ''' "B4" or "B4:C6".
    ''' </summary>
    Public Function getCellRangeByName(ByVal aRange As String) As SheetCellRange
        Dim w_Parties As String() = aRange.Replace("$", "").ToUpper.Split(":"c)
        Dim w_Debut As Integer() = f_Position(w_Parties(0))
        Dim w_Fin As Integer() = If(w_Parties.Length > 1, f_Position(w_Parties(1)), w_Debut)
        Return New SheetCellRange(Me, Math.Min(w_Debut(0), w_Fin(0)), Math.Min(w_Debut(1), w_Fin(1)),
                                  Math.Max(w_Debut(0), w_Fin(0)), Math.Max(w_Debut(1), w_Fin(1)))
    End Function

    ''' <summary>
    ''' The cell at zero-based column nColumn and row nRow.
    ''' </summary>
    Public Function getCellByPosition(ByVal nColumn As Integer, ByVal nRow As Integer) As SheetCell
        If nColumn < 0 OrElse nRow < 0 Then Throw New ArgumentOutOfRangeException("nColumn", "Position de cellule incorrecte : " & nColumn & ", " & nRow)
        Return New SheetCell(Me, nRow, nColumn)
    End Function

    ''' <summary>
    ''' "B4" gives {3, 1} (zero-based row, column).
    ''' </summary>
    Private Shared Function f_Position(ByVal p_Adresse As String) As Integer()
        Dim w_Match As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(p_Adresse, "^([A-Z]{1,3})([0-9]+)$")
        If Not w_Match.Success OrElse CInt(w_Match.Groups(2).Value) < 1 Then Throw New ArgumentException("Nom de plage incorrect : " & p_Adresse)
        Dim w_Colonne As Integer = 0
        For Each w_Lettre As Char In w_Match.Groups(1).Value
            w_Colonne = w_Colonne * 26 + (AscW(w_Lettre) - AscW("A"c) + 1)
        Next
        Return {CInt(w_Match.Groups(2).Value) - 1, w_Colonne - 1}
    End Function

    Friend Shared Function f_Adresse(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer) As String
        Dim w_Lettres As String = ""
        Dim w_Numero As Integer = p_Colonne + 1
        Do While w_Numero > 0
            w_Lettres = ChrW(AscW("A"c) + (w_Numero - 1) Mod 26) & w_Lettres
            w_Numero = (w_Numero - 1) \ 26
        Loop
        Return w_Lettres & (p_Ligne + 1)
    End Function

    Friend Function f_Cellule(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer) As CelluleCalc
        Dim w_Cle As Long = CLng(p_Ligne) * 100000 + p_Colonne
        Dim w_Cellule As CelluleCalc = Nothing
        If Not _Cellules.TryGetValue(w_Cle, w_Cellule) Then
            w_Cellule = New CelluleCalc(p_Ligne, p_Colonne)
            _Cellules.Add(w_Cle, w_Cellule)
        End If
        Return w_Cellule
    End Function

    ''' <summary>
    ''' "[sheet]" then, row by row, each cell holding a text or a value: address, content, format.
    ''' </summary>
    Friend Sub f_Ecrire(ByVal p_Fichier As IO.TextWriter)
        p_Fichier.WriteLine("[" & _Name & "]")
        For Each w_Cellule As CelluleCalc In _Cellules.Values
            If w_Cellule.f_Texte() = "" Then Continue For
            p_Fichier.WriteLine(f_Adresse(w_Cellule.Ligne, w_Cellule.Colonne) & vbTab & w_Cellule.f_Texte().Replace(vbCr, "").Replace(vbLf, "\n") & vbTab & _Document._Formats.f_Format(w_Cellule.Format))
        Next
    End Sub

End Class

''' <summary>
''' Calc stand-in: what one cell holds (text or value, format key, look).
''' </summary>
Friend Class CelluleCalc

    Friend Ligne As Integer
    Friend Colonne As Integer
    Friend Texte As String = Nothing
    Friend Valeur As Double = 0
    Friend Est_Valeur As Boolean = False
    Friend Format As Integer = 0
    Friend HoriJustify As Integer = 0
    Friend VertJustify As Integer = 0
    Friend CharHeight As Single = 10
    Friend CharWeight As Single = 100
    Friend CharPosture As Integer = 0
    Friend CharColor As Integer = -1
    Friend CellBackColor As Integer = -1
    Friend IsTextWrapped As Boolean = False
    Friend Bordures As New Dictionary(Of String, BorderLine)

    Friend Sub New(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer)
        Ligne = p_Ligne
        Colonne = p_Colonne
    End Sub

    ''' <summary>
    ''' The text, or the value with "." as decimal point.
    ''' </summary>
    Friend Function f_Texte() As String
        If Est_Valeur Then Return Valeur.ToString(Globalization.CultureInfo.InvariantCulture)
        Return If(Texte, "")
    End Function

End Class

''' <summary>
''' Calc stand-in: the columns of a sheet, by zero-based index.
''' </summary>
Public Class TableColumns

    Private _Feuille As Spreadsheet

    Friend Sub New(ByVal p_Feuille As Spreadsheet)
        _Feuille = p_Feuille
    End Sub

    Public Function getByIndex(ByVal Index As Integer) As TableColumn
        Return New TableColumn(_Feuille, Index)
    End Function

End Class

''' <summary>
''' Calc stand-in: one column, its width in 1/100 mm (2258 when never set); OptimalWidth = True
''' fits it to its longest text line.
''' </summary>
Public Class TableColumn

    Private _Feuille As Spreadsheet
    Private _Index As Integer

    Friend Sub New(ByVal p_Feuille As Spreadsheet, ByVal p_Index As Integer)
        _Feuille = p_Feuille
        _Index = p_Index
    End Sub

    Public Property Width() As Integer
        Get
            Dim w_Largeur As Integer = 2258
            _Feuille._Largeurs.TryGetValue(_Index, w_Largeur)
            Return w_Largeur
        End Get
        Set(ByVal value As Integer)
            _Feuille._Largeurs(_Index) = value
            _Feuille._Largeurs_Optimales.Remove(_Index)
        End Set
    End Property

    Public Property OptimalWidth() As Boolean
        Get
            Return _Feuille._Largeurs_Optimales.Contains(_Index)
        End Get
        Set(ByVal value As Boolean)
            If Not value Then
                _Feuille._Largeurs_Optimales.Remove(_Index)
                Exit Property
            End If
            ' About 0.19 mm per character and point of font height, plus the cell margins.
            Dim w_Largeur As Double = 0
            For Each w_Cellule As CelluleCalc In _Feuille._Cellules.Values
                If w_Cellule.Colonne <> _Index Then Continue For
                For Each w_Ligne As String In w_Cellule.f_Texte().Split(ControlChars.Lf)
                    w_Largeur = Math.Max(w_Largeur, w_Ligne.Length * w_Cellule.CharHeight * 19)
                Next
            Next
            If w_Largeur > 0 Then _Feuille._Largeurs(_Index) = CInt(w_Largeur) + 200
            _Feuille._Largeurs_Optimales.Add(_Index)
        End Set
    End Property

End Class
