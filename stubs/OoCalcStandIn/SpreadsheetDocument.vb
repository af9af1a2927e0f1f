''' <summary>
''' Part of the stand-in for OpenOffice Calc (outside program, not available here): a spreadsheet
''' document, its sheets and number formats, and its window (made visible, it writes the document to
''' its text file).
''' </summary>
Public Class SpreadsheetDocument

    Private _Desktop As Desktop
    Friend _Titre As String
    Friend _Cache As Boolean
    Private _Verrous As Integer = 0
    Private _Feuilles As New List(Of Spreadsheet)
    Friend _Formats As New NumberFormats

    Friend Sub New(ByVal p_Desktop As Desktop, ByVal p_Titre As String, ByVal p_Cache As Boolean)
        _Desktop = p_Desktop
        _Titre = p_Titre
        _Cache = p_Cache
        _Feuilles.Add(New Spreadsheet(Me, "Feuille1"))
    End Sub

    Public Function getSheets() As Spreadsheets
        Return New Spreadsheets(_Feuilles)
    End Function

    Public Function getNumberFormats() As NumberFormats
        Return _Formats
    End Function

    Public Sub LockControllers()
        _Verrous += 1
    End Sub

    Public Sub UnlockControllers()
        If _Verrous > 0 Then _Verrous -= 1
    End Sub

    Public Function getCurrentController() As Controller
        Return New Controller(Me)
    End Function

    ''' <summary>
    ''' Closes the document (not written).
    ''' </summary>
    Public Sub close(ByVal DeliverOwnership As Boolean)
        _Desktop._Documents.Remove(Me)
    End Sub

    ''' <summary>
    ''' Shows or hides the document's window; shown, the document is written to its text file.
    ''' </summary>
    Friend Sub f_Afficher(ByVal p_Visible As Boolean)
        _Cache = Not p_Visible
        If _Cache Then Exit Sub
        Dim w_Repertoire As String = IO.Path.Combine(IO.Path.GetTempPath(), "OoCalcStandIn")
        IO.Directory.CreateDirectory(w_Repertoire)
        Using w_Fichier As New IO.StreamWriter(IO.Path.Combine(w_Repertoire, _Titre & ".txt"), False, New Text.UTF8Encoding(False))
            For Each w_Feuille As Spreadsheet In _Feuilles
                w_Feuille.f_Ecrire(w_Fichier)
            Next
        End Using
    End Sub

End Class

''' <summary>
''' Calc stand-in: the document's controller, frame and container window.
''' </summary>
Public Class Controller

    Private _Document As SpreadsheetDocument

    Friend Sub New(ByVal p_Document As SpreadsheetDocument)
        _Document = p_Document
    End Sub

    Public Function getFrame() As Frame
        Return New Frame(_Document)
    End Function

End Class

Public Class Frame

    Private _Document As SpreadsheetDocument

    Friend Sub New(ByVal p_Document As SpreadsheetDocument)
        _Document = p_Document
    End Sub

    Public Function getContainerWindow() As ContainerWindow
        Return New ContainerWindow(_Document)
    End Function

End Class

Public Class ContainerWindow

    Private _Document As SpreadsheetDocument

    Friend Sub New(ByVal p_Document As SpreadsheetDocument)
        _Document = p_Document
    End Sub

    Public Sub setVisible(ByVal Visible As Boolean)
        _Document.f_Afficher(Visible)
    End Sub

End Class

''' <summary>
''' Calc stand-in: the sheets of a document, by index from 0.
''' </summary>
Public Class Spreadsheets

    Private _Feuilles As List(Of Spreadsheet)

    Friend Sub New(ByVal p_Feuilles As List(Of Spreadsheet))
        _Feuilles = p_Feuilles
    End Sub

    Public Function getByIndex(ByVal Index As Integer) As Spreadsheet
        Return _Feuilles(Index)
    End Function

End Class

''' <summary>
''' Calc stand-in: the number formats of a document, by key. Key 0 is the standard format (an
''' empty format string means it too) and key 100 the text format "@", as in Calc; added formats
''' take the next keys.
''' </summary>
Public Class NumberFormats

    Private _Formats As New Dictionary(Of Integer, String) From {{0, "General"}, {100, "@"}}

    Public Function queryKey(ByVal aFormat As String, ByVal nLocale As Object, ByVal bScan As Boolean) As Integer
        If aFormat = "" Then Return 0
        For Each w_Format As KeyValuePair(Of Integer, String) In _Formats
            If w_Format.Value = aFormat Then Return w_Format.Key
        Next
        Return -1
    End Function

    Public Function addNew(ByVal aFormat As String, ByVal nLocale As Object) As Integer
        If queryKey(aFormat, nLocale, False) <> -1 Then Throw New ArgumentException("Format déjà présent : " & aFormat)
        Dim w_Cle As Integer = _Formats.Keys.Max() + 1
        _Formats.Add(w_Cle, aFormat)
        Return w_Cle
    End Function

    Friend Function f_Format(ByVal p_Cle As Integer) As String
        Dim w_Format As String = "General"
        _Formats.TryGetValue(p_Cle, w_Format)
        Return w_Format
    End Function

End Class
