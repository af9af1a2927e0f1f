''' <summary>
''' Stand-in for Microsoft Excel's automation object "Excel.Application" (outside program, not
''' available here). CreateObject("Excel.Application") finds this class by its ProgId when
''' ExcelStandIn.dll lies beside the program. It keeps what the export gives it (workbooks, sheets,
''' cells with values, number formats, fonts, fills, borders, merges, column widths) and, each time
''' the program shows it (Visible = True), writes every open workbook to
''' &lt;temp folder&gt;/ExcelStandIn/&lt;workbook name&gt;.txt: one "[sheet]" line per sheet, then one line per
''' cell holding a value: address, value, number format, separated by tabs.
''' </summary>
<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application

    Private _Workbooks As Workbooks
    Private _Visible As Boolean = False
    Private _ScreenUpdating As Boolean = True
    Private _WindowState As Integer = -4143 ' xlNormal
    Friend _Macros_Executees As New List(Of String)

    Public Sub New()
        _Workbooks = New Workbooks(Me)
    End Sub

    Public ReadOnly Property Workbooks() As Workbooks
        Get
            Return _Workbooks
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return "16.0"
        End Get
    End Property

    ''' <summary>
    ''' Showing the application writes the open workbooks to their text files.
    ''' </summary>
    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
            If _Visible Then f_Ecrire_Classeurs()
        End Set
    End Property

    Public Property ScreenUpdating() As Boolean
        Get
            Return _ScreenUpdating
        End Get
        Set(ByVal value As Boolean)
            _ScreenUpdating = value
        End Set
    End Property

    ''' <summary>
    ''' xlNormal -4143, xlMinimized -4140, xlMaximized -4137 (the export also writes 0 and reads 2).
    ''' </summary>
    Public Property WindowState() As Integer
        Get
            Return _WindowState
        End Get
        Set(ByVal value As Integer)
            _WindowState = value
        End Set
    End Property

    ''' <summary>
    ''' Runs a macro named as "'macro file'!name". VBA cannot run here: the macro file must exist,
    ''' as Excel must open it, and the run is recorded in the written output ("!Run" line).
    ''' </summary>
    Public Function Run(ByVal Macro As Object) As Object
        Dim w_Macro As String = CStr(Macro)
        Dim w_Pos As Integer = w_Macro.LastIndexOf("'!")
        If w_Macro.StartsWith("'") AndAlso w_Pos > 0 Then
            Dim w_Fichier As String = w_Macro.Substring(1, w_Pos - 1)
            If Not IO.File.Exists(w_Fichier) Then
                Throw New IO.FileNotFoundException("Impossible d'exécuter la macro '" & w_Macro & "' : le classeur est introuvable.", w_Fichier)
            End If
        End If
        _Macros_Executees.Add(w_Macro)
        Return Nothing
    End Function

    ''' <summary>
    ''' Quits: the workbooks are closed without being written.
    ''' </summary>
    Public Sub Quit()
        _Workbooks._Liste.Clear()
        _Visible = False
    End Sub

    Private Sub f_Ecrire_Classeurs()
        Dim w_Repertoire As String = IO.Path.Combine(IO.Path.GetTempPath(), "ExcelStandIn")
        IO.Directory.CreateDirectory(w_Repertoire)
        For Each w_Classeur As Workbook In _Workbooks._Liste
            Using w_Fichier As New IO.StreamWriter(IO.Path.Combine(w_Repertoire, w_Classeur.Name & ".txt"), False, New Text.UTF8Encoding(False))
                For Each w_Feuille As Worksheet In w_Classeur._Feuilles
                    w_Feuille.f_Ecrire(w_Fichier)
                Next
                For Each w_Macro As String In _Macros_Executees
                    w_Fichier.WriteLine("!Run" & vbTab & w_Macro)
                Next
            End Using
        Next
    End Sub

End Class

''' <summary>
''' Excel stand-in: the application's workbooks (Add, Open).
''' </summary>
Public Class Workbooks

    Private _Application As Application
    Private _Compteur As Integer = 0
    Friend _Liste As New List(Of Workbook)

    Friend Sub New(ByVal p_Application As Application)
        _Application = p_Application
    End Sub

    ''' <summary>
    ''' A new workbook "ClasseurN" with one empty sheet "Feuil1".
    ''' </summary>
    Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
        _Compteur += 1
        Dim w_Classeur As New Workbook(Me, "Classeur" & _Compteur)
        w_Classeur._Feuilles.Add(New Worksheet("Feuil1"))
        _Liste.Add(w_Classeur)
        Return w_Classeur
    End Function

    ''' <summary>
    ''' Opens an .xlsx file: its sheets, cell values, number formats and column widths are loaded.
    ''' </summary>
    Public Function Open(ByVal Filename As String) As Workbook
        Dim w_Classeur As New Workbook(Me, IO.Path.GetFileName(Filename))
        Using w_Fichier As New ClosedXML.Excel.XLWorkbook(Filename)
            For Each w_FeuilleXL As ClosedXML.Excel.IXLWorksheet In w_Fichier.Worksheets
                Dim w_Feuille As New Worksheet(w_FeuilleXL.Name)
                For Each w_CelluleXL As ClosedXML.Excel.IXLCell In w_FeuilleXL.CellsUsed()
                    Dim w_Cellule As Cellule = w_Feuille.f_Cellule(w_CelluleXL.Address.RowNumber, w_CelluleXL.Address.ColumnNumber)
                    Select Case w_CelluleXL.DataType
                        Case ClosedXML.Excel.XLDataType.Number : w_Cellule.Valeur = w_CelluleXL.GetDouble()
                        Case ClosedXML.Excel.XLDataType.Boolean : w_Cellule.Valeur = w_CelluleXL.GetBoolean()
                        Case ClosedXML.Excel.XLDataType.DateTime : w_Cellule.Valeur = w_CelluleXL.GetDateTime()
                        Case Else : w_Cellule.Valeur = w_CelluleXL.GetString()
                    End Select
                    If w_CelluleXL.Style.NumberFormat.Format <> "" Then w_Cellule.Format = w_CelluleXL.Style.NumberFormat.Format
                Next
                For Each w_ColonneXL As ClosedXML.Excel.IXLColumn In w_FeuilleXL.ColumnsUsed()
                    w_Feuille._Largeurs(w_ColonneXL.ColumnNumber) = w_ColonneXL.Width
                Next
                w_Classeur._Feuilles.Add(w_Feuille)
            Next
        End Using
        _Liste.Add(w_Classeur)
        Return w_Classeur
    End Function

    Friend Sub f_Fermer(ByVal p_Classeur As Workbook)
        _Liste.Remove(p_Classeur)
    End Sub

End Class

''' <summary>
''' Excel stand-in: a workbook and its sheets.
''' </summary>
Public Class Workbook

    Private _Workbooks As Workbooks
    Private _Name As String
    Friend _Feuilles As New List(Of Worksheet)

    Friend Sub New(ByVal p_Workbooks As Workbooks, ByVal p_Nom As String)
        _Workbooks = p_Workbooks
        _Name = p_Nom
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property Worksheets() As Sheets
        Get
            Return New Sheets(Me)
        End Get
    End Property

    ''' <summary>
    ''' Closes the workbook without saving it (nothing of it is written afterwards).
    ''' </summary>
    Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
        _Workbooks.f_Fermer(Me)
    End Sub

End Class

''' <summary>
''' Excel stand-in: the sheets of a workbook, by number (from 1) or by name.
''' </summary>
Public Class Sheets

    Private _Classeur As Workbook

    Friend Sub New(ByVal p_Classeur As Workbook)
        _Classeur = p_Classeur
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
        Get
            If TypeOf Index Is String Then
                Return _Classeur._Feuilles.First(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
            End If
            Return _Classeur._Feuilles(CInt(Index) - 1)
        End Get
    End Property

End Class
