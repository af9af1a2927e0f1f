''' <summary>
''' Part of the stand-in for Excel (outside program, not available here): a sheet, its cells (kept
''' by row and column), column widths and merged areas, and the text form the application writes
''' when it is shown.
''' </summary>
Public Class Worksheet

    Friend Const _ctMax_Lignes As Integer = 1048576
    Friend Const _ctMax_Colonnes As Integer = 16384

    Private _Name As String
    Friend _Cellules As New SortedDictionary(Of Long, Cellule)
    Friend _Largeurs As New Dictionary(Of Integer, Double)
    Friend _Fusions As New List(Of Range)

    Friend Sub New(ByVal p_Nom As String)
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

    ''' <summary>
    ''' All the cells of the sheet; Cells(row, column) gives one cell.
    ''' </summary>
    Public ReadOnly Property Cells() As Range
        Get
            Return New Range(Me, 1, 1, _ctMax_Lignes, _ctMax_Colonnes)
        End Get
    End Property

    ''' <summary>
    ''' Range("B4"), Range("B4:C6"), or Range(cell1, cell2) with addresses or ranges.
    ''' </summary>
    Public Function Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
        Dim w_Zone1 As Range = f_Zone(Cell1)
        If Cell2 Is Nothing Then Return w_Zone1
        Dim w_Zone2 As Range = f_Zone(Cell2)
        Return New Range(Me, Math.Min(w_Zone1._Lig1, w_Zone2._Lig1), Math.Min(w_Zone1._Col1, w_Zone2._Col1),
                         Math.Max(w_Zone1._Lig2, w_Zone2._Lig2), Math.Max(w_Zone1._Col2, w_Zone2._Col2))
    End Function

    Private Function f_Zone(ByVal p_Cellule As Object) As Range
        If TypeOf p_Cellule Is Range Then Return DirectCast(p_Cellule, Range)
        Dim w_Parties As String() = CStr(p_Cellule).Replace("$", "").ToUpper.Split(":"c)
        Dim w_Debut As Integer() = f_Position(w_Parties(0))
        Dim w_Fin As Integer() = If(w_Parties.Length > 1, f_Position(w_Parties(1)), w_Debut)
        Return New Range(Me, Math.Min(w_Debut(0), w_Fin(0)), Math.Min(w_Debut(1), w_Fin(1)),
                         Math.Max(w_Debut(0), w_Fin(0)), Math.Max(w_Debut(1), w_Fin(1)))
    End Function

    ''' <summary>
    ''' "B4" gives {4, 2} (row, column).
    ''' </summary>
    Private Shared Function f_Position(ByVal p_Adresse As String) As Integer()
        Dim w_Match As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(p_Adresse, "^([A-Z]{1,3})([0-9]+)$")
        If Not w_Match.Success Then Throw New ArgumentException("Adresse de plage incorrecte : " & p_Adresse)
        Dim w_Colonne As Integer = 0
        For Each w_Lettre As Char In w_Match.Groups(1).Value
            w_Colonne = w_Colonne * 26 + (AscW(w_Lettre) - AscW("A"c) + 1)
        Next
        Dim w_Ligne As Integer = CInt(w_Match.Groups(2).Value)
        If w_Ligne < 1 OrElse w_Ligne > _ctMax_Lignes OrElse w_Colonne > _ctMax_Colonnes Then Throw New ArgumentException("Adresse de plage incorrecte : " & p_Adresse)
        Return {w_Ligne, w_Colonne}
    End Function

    Friend Shared Function f_Adresse(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer) As String
        Dim w_Lettres As String = ""
        Do While p_Colonne > 0
            w_Lettres = ChrW(AscW("A"c) + (p_Colonne - 1) Mod 26) & w_Lettres
            p_Colonne = (p_Colonne - 1) \ 26
        Loop
        Return w_Lettres & p_Ligne
    End Function

    ''' <summary>
    ''' The cell at this place, created empty when nothing was kept there yet.
    ''' </summary>
    Friend Function f_Cellule(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer) As Cellule
        Dim w_Cle As Long = CLng(p_Ligne) * 100000 + p_Colonne
        Dim w_Cellule As Cellule = Nothing
        If Not _Cellules.TryGetValue(w_Cle, w_Cellule) Then
            w_Cellule = New Cellule(p_Ligne, p_Colonne)
            _Cellules.Add(w_Cle, w_Cellule)
        End If
        Return w_Cellule
    End Function

    ''' <summary>
    ''' "[sheet]" then, row by row, each cell holding a value: address, value, number format.
    ''' </summary>
    Friend Sub f_Ecrire(ByVal p_Fichier As IO.TextWriter)
        p_Fichier.WriteLine("[" & _Name & "]")
        For Each w_Cellule As Cellule In _Cellules.Values
            If w_Cellule.Valeur Is Nothing OrElse w_Cellule.f_Texte() = "" Then Continue For
            p_Fichier.WriteLine(f_Adresse(w_Cellule.Ligne, w_Cellule.Colonne) & vbTab & w_Cellule.f_Texte().Replace(vbCr, "").Replace(vbLf, "\n") & vbTab & w_Cellule.Format)
        Next
    End Sub

End Class

''' <summary>
''' Excel stand-in: what one cell holds.
''' </summary>
Friend Class Cellule

    Friend Ligne As Integer
    Friend Colonne As Integer
    Friend Valeur As Object = Nothing
    Friend Format As String = "General"
    Friend Alignement_Horizontal As Object = 1 ' xlGeneral
    Friend Alignement_Vertical As Object = -4107 ' xlBottom
    Friend Retour_Ligne As Object = False
    Friend Police_Taille As Object = 11
    Friend Police_Gras As Object = False
    Friend Police_Italique As Object = False
    Friend Police_Couleur As Object = 0
    Friend Fond_Couleur As Object = 16777215
    ''' <summary>
    ''' Edge (7 left, 8 top, 9 bottom, 10 right) -> {LineStyle, Weight}.
    ''' </summary>
    Friend Bordures As New Dictionary(Of Integer, Integer())

    Friend Sub New(ByVal p_Ligne As Integer, ByVal p_Colonne As Integer)
        Ligne = p_Ligne
        Colonne = p_Colonne
    End Sub

    ''' <summary>
    ''' The value as text: numbers with "." as decimal point, dates as yyyy-MM-dd HH:mm:ss.
    ''' </summary>
    Friend Function f_Texte() As String
        If Valeur Is Nothing Then Return ""
        If TypeOf Valeur Is Date Then Return CDate(Valeur).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        If TypeOf Valeur Is IFormattable Then Return DirectCast(Valeur, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture)
        Return CStr(Valeur)
    End Function

End Class
