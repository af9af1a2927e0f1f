' Drives Excel through late-bound COM to turn the document held in _oDoc into a formatted
' worksheet, or to open an existing output file, then optionally runs a VBA macro and either
' leaves the workbook on screen or closes it. Exporter and Ouvrir_Fichier call the steps in a
' fixed order: start or attach to Excel, create the workbook or load the file, fill the table, run
' the macro, finish. Every path, success or failure, ends in f_Fin_Export, which decides between
' quitting Excel and showing it, then releases the COM references. The two flags carry that
' decision between the steps.
Imports CalreVo.Kernel

Public Class claTableurExportExcel
    Inherits claTableurExport

    ''' <summary>
    ''' Application, workbook and sheet references are held as Object, so every member call on them
    ''' is late-bound and is resolved only at run time.
    ''' </summary>
    Private _oExcelApp As Object
    Private _oExcelBook As Object
    Private _oExcelSheet As Object
    ''' <summary>
    ''' True only when f_Excel_Demarrer had to launch a new Excel process instead of attaching to
    ''' one that was already running; only such an instance may be quit by f_Fin_Export.
    ''' </summary>
    Private _flag_Demarrage_Provoque As Boolean = False
    ''' <summary>
    ''' Set when Excel must stay open on screen, either because the document asks for "AFF" or
    ''' because generation failed and the partial sheet is left for the user; it stops f_Fin_Export
    ''' from quitting.
    ''' </summary>
    Private _flag_Ouvrir_Excel As Boolean = False

    ' ** Initialiser le Nom du tableur et génération des formats pour génération Excel
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        MyBase.New(p_Bag, p_Serveur)
        _Nom_Tableur = "Excel"
        ' The separators come from the current culture, which fits the later calls that apply
        ' formats through NumberFormatLocal rather than NumberFormat.
        _PointDecimal = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        _SepMilliers = Globalization.NumberFormatInfo.CurrentInfo.NumberGroupSeparator
        _FormatCouleurNegatif = _oBag.UserGlobalSettings.Excel_Format_CouleurNegatif
        _flag_FormatDateInvariant = False
    End Sub

    ' ** Méthode publique construire un document Excel à partir d'un classeur vierge
    Public Overrides Sub Exporter(ByRef p_Dialogue As claDialogue)
        ' Each step that returns False has already written its error into p_Dialogue; the
        ' remaining steps are skipped, but f_Fin_Export still runs to restore and release Excel.
        If Not f_Excel_Demarrer(p_Dialogue) Then
            f_Fin_Export()
            Exit Sub
        End If
        If Not f_Excel_Nouveau_Document(p_Dialogue) Then
            f_Fin_Export()
            Exit Sub
        End If
        If Not f_Excel_Generer_Tableau(p_Dialogue) Then
            f_Fin_Export()
            Exit Sub
        End If
        ' Macro and finishing errors do not stop the export: their results are not tested, and
        ' f_Fin_Export runs next in every case.
        f_Excel_Executer_Macro(p_Dialogue)
        f_Excel_Terminer(p_Dialogue)
        f_Fin_Export()
        Exit Sub
    End Sub

    ' ** Méthode publique construire un document Excel à partir d'un fichier existant
    Public Overrides Sub Ouvrir_Fichier(ByRef p_Dialogue As claDialogue)
        If Not f_Excel_Demarrer(p_Dialogue) Then
            f_Fin_Export()
            Exit Sub
        End If
        ' No worksheet reference is taken here, and visibility and screen updating are left as
        ' they are, unlike the new-document path.
        If Not f_Excel_Charger_Fichier(p_Dialogue) Then
            f_Fin_Export()
            Exit Sub
        End If
        f_Excel_Executer_Macro(p_Dialogue)
        f_Excel_Terminer(p_Dialogue)
        f_Fin_Export()
        Exit Sub
    End Sub


    ' ** Méthode privée SemiPublique démarrer le tableur
    Public Function f_Excel_Demarrer(ByRef p_Dialogue As claDialogue) As Boolean
        Dim v_err As String = ""
        _flag_Demarrage_Provoque = False
        _flag_Ouvrir_Excel = False
        Try
            ' GetObject with an empty path attaches to an Excel instance that is already running.
            ' When none exists it throws, and the inner Try starts a new one with CreateObject, so
            ' a user's open Excel is reused and is never quit later.
            _Phase_Tableur = "Start Application"
            _oExcelApp = GetObject(, "Excel.Application")
        Catch
            Try
                _oExcelApp = CreateObject("Excel.Application")
                _flag_Demarrage_Provoque = True
            Catch
                _oExcelApp = Nothing
                v_err = _oLocal.GetText(Asy.IdRes, "_#0311", "Démarrage impossible de %1", {_Nom_Tableur})
                p_Dialogue.Reponse_Serveur = "ERROR_3002 (" & v_err & ")"
                p_Dialogue.Message_Console = "[3002] " & v_err
                Return False
            End Try
        End Try
        Return True
    End Function

    ' ** Méthode privée SemiPublique charger le fichier Excel
    Public Function f_Excel_Charger_Fichier(ByRef p_Dialogue As claDialogue) As Boolean
        Dim v_err As String = ""
        Try
            _Phase_Tableur = "Open File"
            ' The file named by Chemin_Fichier_Sortie is opened as is; its success depends on the
            ' path existing and on Excel being able to open it.
            _oExcelBook = _oExcelApp.Workbooks.Open(_oDoc.Chemin_Fichier_Sortie)
        Catch
            ' Excel is kept, so f_Fin_Export still quits the instance this export started.
            _oExcelBook = Nothing
            v_err = _oLocal.GetText(Asy.IdRes, "_#0397", "Echec à l'ouverture du fichier %1", {_oDoc.Chemin_Fichier_Sortie})
            p_Dialogue.Reponse_Serveur = "ERROR_3014 (" & v_err & ")"
            p_Dialogue.Message_Console = "[3014] " & v_err
            Return False
        End Try
        Return True
    End Function

    ' ** Méthode privée SemiPublique crée un nouveau document
    Public Function f_Excel_Nouveau_Document(ByRef p_Dialogue As claDialogue) As Boolean
        Dim v_err As String = ""
        Dim v_NV As Integer = 0
        Dim v_ColMax As Integer = 256
        Try
            _Phase_Tableur = "Excel Version"
            ' Val reads the leading number of the version string, for example "16.0" gives 16. If
            ' the call fails, v_NV stays 0 and the older 256-column limit is used.
            v_NV = CInt(Val(_oExcelApp.Version))
        Catch
        End Try
        If v_NV < 12 Then
            v_ColMax = 256
        Else
            v_ColMax = 16384
        End If
        ' The column count is checked before any sheet is created. For example, 300 column headers
        ' pass on version 16, where the limit is 16384, but fail on version 11 with ERROR_3005.
        If _oDoc.Tab_Entetes_Colonnes.Count > v_ColMax Then
            v_err = _oLocal.GetText(Asy.IdRes, "_#0309", "Erreur Export Excel : Le nombre maximal de colonnes est dépassé", {})
            p_Dialogue.Reponse_Serveur = "ERROR_3005 (" & v_err & ")"
            p_Dialogue.Message_Console = "[3005] " & v_err
            Return False
        End If
        Try
            _Phase_Tableur = "Hide Excel"
            ' Excel is hidden and screen redraws are suspended while the table is built;
            ' f_Fin_Export turns ScreenUpdating back on and makes Excel visible when it is kept.
            _oExcelApp.visible = False
            _Phase_Tableur = "Suspend Screen Updating"
            _oExcelApp.ScreenUpdating = False

            ' "NEW" is the only creation mode accepted; any other value is reported as an
            ' incorrect argument and stops the export.
            Select Case _oDoc.Option_Nouveau_Document
                Case "NEW"
                    _Phase_Tableur = "Add Book"
                    _oExcelBook = _oExcelApp.Workbooks.Add
                    ' COM collections are 1-based, so Worksheets(1) is the first sheet of the new
                    ' workbook.
                    _oExcelSheet = _oExcelBook.Worksheets(1)
                    _oExcelSheet.Name = "Export"
                Case Else
                    _oDoc.Message_Arguments_Incorrects("fin document (option nouveau document)", p_Dialogue)
                    Return False
            End Select
        Catch ex As Exception
            f_Message_Exception(ex, p_Dialogue)
            Return False
        End Try
        Return True
    End Function


    ' ** Méthode privée SemiPublique Terminer
    Public Function f_Excel_Terminer(ByRef p_Dialogue As claDialogue) As Boolean
        Try
            Select Case _oDoc.Option_Fin_Document
                Case "AFF"
                    _Phase_Tableur = "Show Workbook"
                    ' xlMinimized (-4140) is restored to xlNormal (-4143).
                    If _oExcelApp.WindowState = -4140 Then _oExcelApp.WindowState = -4143
                    _flag_Ouvrir_Excel = True
                Case "QUIT"
                    _Phase_Tableur = "Close Workbook"
                    ' Close(False) discards unsaved changes. The Nothing test covers a run in
                    ' which no workbook was created or opened.
                    If Not _oExcelBook Is Nothing Then _oExcelBook.Close(False)
                    ' With "QUIT", f_Fin_Export quits Excel only if this export started it; an
                    ' instance that was already running is made visible instead.
                    _flag_Ouvrir_Excel = False
                Case Else
                    _oDoc.Message_Arguments_Incorrects("fin document", p_Dialogue)
                    Return False
            End Select
        Catch ex As Exception
            f_Message_Exception(ex, p_Dialogue)
            Return False
        End Try
        Return True
    End Function


    ' ** Méthode privée SemiPublique charger et executer la macro VBA
    Private Sub f_Excel_Executer_Macro(ByRef p_Dialogue As claDialogue)
        Dim v_Macro As String = ""
        Dim v_err As String = ""
        _Phase_Tableur = "Macro"
        ' With no macro requested, nothing is checked and no error is set.
        If _oDoc.Tab_Macros.Count = 0 Then Exit Sub

        ' The folder and the file are checked separately so that a missing or unconfigured folder
        ' reports ERROR_3010 and a missing file reports ERROR_3011.
        If String.IsNullOrEmpty(_oBag.UserGlobalSettings.Excel_Macro_Fichier) OrElse Not My.Computer.FileSystem.DirectoryExists(IO.Path.GetDirectoryName(_oBag.UserGlobalSettings.Excel_Macro_Fichier)) Then
            v_err = _oLocal.GetText(Asy.IdRes, "_#0391", "Le répertoire des macros n'est pas configuré ou est inaccessible", {})
            p_Dialogue.Reponse_Serveur = "ERROR_3010 (" & v_err & ")"
            p_Dialogue.Message_Console = "[3010] " & v_err
            Exit Sub
        End If
        If Not My.Computer.FileSystem.FileExists(_oBag.UserGlobalSettings.Excel_Macro_Fichier) Then
            v_err = _oLocal.GetText(Asy.IdRes, "_#0392", "Le fichier des macros n'existe pas", {})
            p_Dialogue.Reponse_Serveur = "ERROR_3011 (" & v_err & ")"
            p_Dialogue.Message_Console = "[3011] " & v_err
            Exit Sub
        End If
        For Each v_NomMacro As String In _oDoc.Tab_Macros
            ' Builds a qualified macro reference for Application.Run from the workbook path and
            ' the macro name, for example "'D:\macros\outils.xlsm'!Main".
            v_Macro = "'" & _oBag.UserGlobalSettings.Excel_Macro_Fichier.Trim & "'!" & v_NomMacro
            _oServeurVMC.Console_Ecrire_Info_Journal("Execution de la macro : " & v_Macro)
            Try
                ' A failure inside the macro is reported to the dialogue but is not passed on, so
                ' the export continues to f_Excel_Terminer.
                _oExcelApp.Run(v_Macro)
            Catch ex As Exception
                f_Message_Exception(ex, p_Dialogue)
            End Try
            Exit For
        Next

    End Sub

    ' ** Méthode pour mettre fin à l'export
    Private Sub f_Fin_Export()
        ' Excel is quit only if it was started here and is not meant to stay open. In every other
        ' case it is made visible, which also reveals an instance hidden by
        ' f_Excel_Nouveau_Document. Errors are ignored because the instance may already be gone.
        If Not _oExcelApp Is Nothing Then
            Try
                _oExcelApp.ScreenUpdating = True
                If _flag_Demarrage_Provoque And Not _flag_Ouvrir_Excel Then
                    _oExcelApp.quit()
                Else
                    _oExcelApp.visible = True
                End If
            Catch
            End Try
        End If
        System.Windows.Forms.Application.DoEvents()
        Threading.Thread.Sleep(250)
        ' References are released from sheet to workbook to application and then set to Nothing,
        ' so that a reused instance of this class does not keep stale COM objects.
        If Not _oExcelSheet Is Nothing Then
            If System.Runtime.InteropServices.Marshal.IsComObject(_oExcelSheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelSheet)
            _oExcelSheet = Nothing
        End If
        If Not _oExcelBook Is Nothing Then
            If System.Runtime.InteropServices.Marshal.IsComObject(_oExcelBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelBook)
            _oExcelBook = Nothing
        End If
        If Not _oExcelApp Is Nothing Then
            If System.Runtime.InteropServices.Marshal.IsComObject(_oExcelApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelApp)
            _oExcelApp = Nothing
        End If
        ' The flags and the phase label are reset so that the next export starts from a clean
        ' state.
        _flag_Demarrage_Provoque = False
        _flag_Ouvrir_Excel = False
        _Phase_Tableur = ""
    End Sub

    ' ** Méthode privée SemiPublique générer les tableaux à partir du document dans le classeur
    Public Function f_Excel_Generer_Tableau(ByRef p_Dialogue As claDialogue) As Boolean

        Dim v_TexteRange As String
        Dim v_RowRange As Object
        Dim v_EnteteColonne As claTableurEntete
        Dim v_EnteteLigne As claTableurEntete
        Dim v_EnteteColonne_Prec As claTableurEntete
        Dim v_EnteteLigne_Prec As claTableurEntete
        Dim v_LigneDonnees As claTableurLigne
        Dim v_DicLigneDonnees As claTableurLigne
        Dim v_StyleCellule As claTableurStyle
        Dim v_DataType As String
        Dim v_Fusionner_Entete_Ligne As Boolean
        Dim v_CellRange As Object

        ' This call runs before any of the _Prem_ and _Dern_ positions are read below.
        f_Initialiser_Generation_Tableau()

        ' création des séparations de colonne et ligne
        Try
            ' With no data lines, only the titles are written: no borders, headers or widths are
            ' applied.
            If _oDoc.Tab_Donnees.Count = 0 Then
                f_Generer_Titres(_Prem_col_entete_ligne)
                Return True

            ElseIf _oDoc.Tab_Entetes_Colonnes.Count > 1 Then
                ' Column-header block, from the first header row down to just above the data,
                ' across the data columns. Border indices 7 to 10 are the outer edges, drawn
                ' medium. Index 11 gives the inner vertical lines and 12 the inner horizontal
                ' lines: both thin when Option_Traits_Interieurs_Entetes is "1", otherwise only
                ' medium verticals.
                v_TexteRange = ExcelTools.GetRangeText(_Prem_lig_entete_colonne, _Prem_col_tableau, _Prem_lig_tableau - 1, _Dern_col_tableau)
                v_RowRange = _oExcelSheet.Range(v_TexteRange)
                For bordure = 7 To 10
                    v_RowRange.borders(bordure).linestyle = 1
                    v_RowRange.borders(bordure).weight = -4138
                Next

                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    v_RowRange.borders(11).linestyle = 1
                    v_RowRange.borders(11).weight = 2
                    v_RowRange.borders(12).linestyle = 1
                    v_RowRange.borders(12).weight = 2
                Else
                    v_RowRange.borders(11).linestyle = 1
                    v_RowRange.borders(11).weight = -4138
                End If
            End If

            'écriture entete ligne
            If _Prem_col_tableau > _Prem_col_entete_ligne Then
                ' Row-header block, from the first row-header column up to the column before the
                ' data. It is drawn only when such columns exist, with the same outline and
                ' optional thin inner grid.
                v_TexteRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Prem_col_entete_ligne, _Dern_lig_tableau, _Prem_col_tableau - 1)
                v_RowRange = _oExcelSheet.Range(v_TexteRange)
                'tracer trait vertical a gauche
                For bordure = 7 To 10
                    v_RowRange.borders(bordure).linestyle = 1
                    v_RowRange.borders(bordure).weight = -4138
                Next

                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    v_RowRange.borders(11).linestyle = 1
                    v_RowRange.borders(11).weight = 2
                    v_RowRange.borders(12).linestyle = 1
                    v_RowRange.borders(12).weight = 2
                End If
            End If

            ' The data block gets a medium outline, plus thin vertical separators only when there
            ' is more than one column.
            v_TexteRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Prem_col_tableau, _Dern_lig_tableau, _Dern_col_tableau)
            v_RowRange = _oExcelSheet.Range(v_TexteRange)

            'tracer trait vertical a gauche
            For bordure = 7 To 10
                v_RowRange.borders(bordure).linestyle = 1
                v_RowRange.borders(bordure).weight = -4138
            Next

            If _oDoc.Tab_Entetes_Colonnes.Count > 1 Then
                v_RowRange.borders(11).linestyle = 1
                v_RowRange.borders(11).weight = 2
            End If

            'génération des nomenclatures 
            '************************************
            'génération des colonnes 
            _Gen_Col = _Prem_col_tableau - 1
            ' Holds the column just written, so that a header repeating the same text at the same
            ' level can lose its left border and read as one group.
            v_EnteteColonne_Prec = Nothing
            For Each v_EnteteColonne In _oDoc.Tab_Entetes_Colonnes
                _Gen_Col += 1
                _Phase_Tableur = "Column Header " & _Gen_Col

                'generation des entetes
                v_DataType = ""
                ' Writes one cell per header level, going down the header rows, as text ("@"),
                ' centred and aligned to the top.
                For Nb = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Colonne - 1
                    v_RowRange = _oExcelSheet.Cells(_Prem_lig_entete_colonne + Nb, _Gen_Col)
                    v_RowRange.value = v_EnteteColonne.Text(Nb)
                    v_RowRange.NumberFormatlocal = "@"
                    v_RowRange.HorizontalAlignment = -4108
                    v_RowRange.VerticalAlignment = -4160
                    ' On a lower level, an empty label removes the top border, so the cell
                    ' visually joins the label above it.
                    If Nb > 0 AndAlso v_EnteteColonne.Text(Nb).Length = 0 Then v_RowRange.borders(8).linestyle = -4142
                    ' For example, if two adjacent columns both read "Ventes" at level 0, the
                    ' second one loses its left edge at that level, so the label spans both
                    ' columns.
                    If v_EnteteColonne_Prec IsNot Nothing AndAlso v_EnteteColonne.Text(Nb).Length > 0 AndAlso v_EnteteColonne.Text(Nb) = v_EnteteColonne_Prec.Text(Nb) Then v_RowRange.borders(7).linestyle = -4142
                    v_RowRange.Font.Size = v_EnteteColonne.HeaderStyle(Nb).FontSize
                    v_RowRange.Font.Bold = v_EnteteColonne.HeaderStyle(Nb).FontBold
                    v_RowRange.Font.Italic = v_EnteteColonne.HeaderStyle(Nb).FontItalic
                    v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_EnteteColonne.HeaderStyle(Nb).BackColor)
                    ' v_DataType is reused here only to build a readable column label for the
                    ' trace line.
                    v_DataType &= v_EnteteColonne.Text(Nb) & " "
                Next

                'formatage des donnees dans la colonne
                _Phase_Tableur = "Column Format"
                v_TexteRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Gen_Col, _Dern_lig_tableau, _Gen_Col)
                v_RowRange = _oExcelSheet.Range(v_TexteRange)
                ' The column's data type and number format come from its VMC format code. They are
                ' stored back into CellStyle and applied to the whole data column, so every cell
                ' inherits them unless a per-cell format overrides them below.
                v_EnteteColonne.CellStyle.DataType = f_Convertir_DataType(v_EnteteColonne.CellStyle.FormatVMC)
                v_RowRange.NumberFormatLocal = f_Convertir_Format_Excel(v_EnteteColonne.CellStyle.FormatVMC)
                v_RowRange.HorizontalAlignment = f_Convertir_Alignement(v_EnteteColonne.CellStyle.FormatVMC)
                v_RowRange.VerticalAlignment = -4160
                v_RowRange.Font.Size = v_EnteteColonne.CellStyle.FontSize
                v_RowRange.Font.Bold = v_EnteteColonne.CellStyle.FontBold
                v_RowRange.Font.Italic = v_EnteteColonne.CellStyle.FontItalic
                ' A background colour is set only when it differs from the document's default, so
                ' default columns keep Excel's plain background.
                If v_EnteteColonne.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_EnteteColonne.CellStyle.BackColor)
                f_Ecrire_Trace("Colonne " & v_DataType & " : Type=" & v_EnteteColonne.CellStyle.DataType & " Format=" & v_RowRange.NumberFormatLocal)
                v_EnteteColonne_Prec = v_EnteteColonne
            Next

            '************************************
            'génération des lignes d'entête 
            _Gen_Lig = _Prem_lig_tableau - 1
            ' Row headers mirror the column headers with the axes swapped: same text as the row
            ' above removes the top border, and an empty lower level removes the left border.
            v_EnteteLigne_Prec = Nothing
            For Each v_EnteteLigne In _oDoc.Tab_Entetes_Lignes
                _Gen_Lig += 1
                _Phase_Tableur = "Row Header " & _Gen_Lig

                'generation des entetes de ligne
                For Nb = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Ligne - 1
                    v_RowRange = _oExcelSheet.Cells(_Gen_Lig, _Prem_col_entete_ligne + Nb)
                    v_RowRange.value = v_EnteteLigne.Text(Nb)
                    v_RowRange.NumberFormatlocal = "@"
                    v_RowRange.HorizontalAlignment = -4131
                    v_RowRange.VerticalAlignment = -4160
                    If Nb > 0 AndAlso v_EnteteLigne.Text(Nb).Length = 0 Then v_RowRange.borders(7).linestyle = -4142
                    If v_EnteteLigne_Prec IsNot Nothing AndAlso v_EnteteLigne.Text(Nb).Length > 0 AndAlso v_EnteteLigne.Text(Nb) = v_EnteteLigne_Prec.Text(Nb) Then v_RowRange.borders(8).linestyle = -4142
                    v_RowRange.Font.Size = v_EnteteLigne.HeaderStyle(Nb).FontSize
                    v_RowRange.Font.Bold = v_EnteteLigne.HeaderStyle(Nb).FontBold
                    v_RowRange.Font.Italic = v_EnteteLigne.HeaderStyle(Nb).FontItalic
                    v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_EnteteLigne.HeaderStyle(Nb).BackColor)
                Next


                'formatage des donnees dans la ligne
                _Phase_Tableur = "Row Format"
                v_TexteRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_tableau, _Gen_Lig, _Dern_col_tableau)
                v_RowRange = _oExcelSheet.Range(v_TexteRange)
                If v_EnteteLigne.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_EnteteLigne.CellStyle.BackColor)
                v_EnteteLigne_Prec = v_EnteteLigne
            Next


            'génération des colonnes de données 
            '************************************
            If _oDoc.Dic_Lignes.ContainsKey("DET") Then
                ' The "DET" style is looked up once, outside the loop. When no "DET" entry exists,
                ' detail rows are written without a row style.
                v_DicLigneDonnees = _oDoc.Dic_Lignes("DET")
            Else
                v_DicLigneDonnees = Nothing
            End If

            'génération des lignes de données 
            _Gen_Lig = _Prem_lig_tableau - 1
            ' Each data line starts with a 3-character type code: "DET" for detail, "TOT" for
            ' total, or another key of Dic_Lignes for a subtotal level. The rest of the line holds
            ' the encoded cells and is consumed piece by piece by
            ' f_Decomposer_Valeur_Cellule_Donnees.
            For Each _Gen_LigneDonnees In _oDoc.Tab_Donnees
                _Gen_Lig += 1
                _Gen_IdxRow += 1
                _Gen_IdxCol = -1
                _Gen_Col = -1
                _Gen_Tab_Donnees_Ligne.Clear()
                v_Fusionner_Entete_Ligne = False
                v_CellRange = Nothing

                _Phase_Tableur = "Type Ligne"
                v_DataType = _Gen_LigneDonnees.Substring(0, 3)
                _Gen_Donnees_Restantes = _Gen_LigneDonnees.Substring(3)
                Select Case v_DataType
                    Case "DET"
                        ' Detail rows start writing at the first data column. A thin line (weight
                        ' 1) is drawn under every detail row except the last, whose edge is
                        ' already the medium outline of the data block.
                        v_LigneDonnees = v_DicLigneDonnees
                        _Gen_Col = _Prem_col_tableau - 1

                        v_TexteRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_tableau, _Gen_Lig, _Dern_col_tableau)
                        v_RowRange = _oExcelSheet.Range(v_TexteRange)
                        If (_Gen_Lig < _Dern_lig_tableau) Then
                            v_RowRange.borders(9).linestyle = 1
                            v_RowRange.borders(9).weight = 1
                        End If

                    Case "TOT"
                        ' Total rows merge all row-header columns into one cell that receives the
                        ' first value of the line. _Gen_Col and _Gen_IdxCol start one step lower,
                        ' so that first value does not count as a data column. For example, with
                        ' _Prem_col_tableau = 4, the label takes the step to column 3 and index
                        ' -1, and the next value goes to column 4 and index 0.
                        v_LigneDonnees = _oDoc.Dic_Lignes(v_DataType)
                        _oExcelSheet.Range(ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Prem_col_tableau - 1)).Merge()
                        v_CellRange = _oExcelSheet.Cells(_Gen_Lig, _Prem_col_entete_ligne)
                        v_Fusionner_Entete_Ligne = True
                        _Gen_Col = _Prem_col_tableau - 2
                        _Gen_IdxCol = -2

                        v_TexteRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Dern_col_tableau)
                        v_RowRange = _oExcelSheet.Range(v_TexteRange)
                        v_RowRange.borders(8).linestyle = 1
                        v_RowRange.borders(8).weight = 2

                    Case Else
                        v_LigneDonnees = _oDoc.Dic_Lignes(v_DataType)
                        ' A subtotal row of level L merges the header cells from column
                        ' _Prem_col_entete_ligne + L - 1 to the last header column. For example,
                        ' with headers in columns 2 to 4 and L = 2, columns 3 and 4 are merged and
                        ' column 2 stays separate for the outer level.
                        _oExcelSheet.Range(ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + v_LigneDonnees.Level - 1, _Gen_Lig, _Prem_col_tableau - 1)).Merge()
                        v_CellRange = _oExcelSheet.Cells(_Gen_Lig, _Prem_col_entete_ligne + v_LigneDonnees.Level - 1)
                        v_Fusionner_Entete_Ligne = True
                        _Gen_Col = _Prem_col_tableau - 2
                        _Gen_IdxCol = -2

                        ' The header columns to the left of the merged cell, which belong to outer
                        ' levels, get only thin top and bottom lines. The rest of the row gets
                        ' medium lines, and a medium left edge when the level is above 1.
                        If v_LigneDonnees.Level > 1 Then
                            'les cellules de droite vont être fusionnés dans la première colonne d'entête ----  
                            v_TexteRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Prem_col_entete_ligne + v_LigneDonnees.Level - 2)
                            v_RowRange = _oExcelSheet.Range(v_TexteRange)
                            v_RowRange.borders(8).linestyle = 1
                            v_RowRange.borders(8).weight = 1
                            If _Gen_Lig < _Dern_lig_tableau Then
                                v_RowRange.borders(9).linestyle = 1
                                v_RowRange.borders(9).weight = 1
                            End If
                        End If

                        v_TexteRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + v_LigneDonnees.Level - 1, _Gen_Lig, _Dern_col_tableau)
                        v_RowRange = _oExcelSheet.Range(v_TexteRange)
                        v_RowRange.borders(8).linestyle = 1
                        v_RowRange.borders(8).weight = 2
                        If (_Gen_Lig < _Dern_lig_tableau) Then
                            v_RowRange.borders(9).linestyle = 1
                            v_RowRange.borders(9).weight = 2
                        End If

                        If v_LigneDonnees.Level > 1 Then
                            v_RowRange.borders(7).linestyle = 1
                            v_RowRange.borders(7).weight = 2
                        End If
                End Select

                ' ** Appliquer des propriétés de style au titre de la ligne
                If Not v_LigneDonnees Is Nothing Then
                    If v_LigneDonnees.FontStyleChanged Then
                        v_RowRange.Font.Bold = v_LigneDonnees.CellStyle.FontBold
                        v_RowRange.Font.Italic = v_LigneDonnees.CellStyle.FontItalic
                    End If
                    If v_LigneDonnees.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_LigneDonnees.CellStyle.BackColor)
                End If

                ' ** Générer les cellules de la ligne en cours
                _Phase_Tableur = "Cellules"
                ' The loop runs until the encoded remainder is empty, taking one cell per pass. A
                ' decoding failure reports an incomplete request and keeps Excel open, showing
                ' what was written so far.
                Do While _Gen_Donnees_Restantes.Length <> 0
                    _Gen_IdxCol += 1
                    _Gen_Col += 1
                    If Not f_Decomposer_Valeur_Cellule_Donnees() Then
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        _flag_Ouvrir_Excel = True
                        v_RowRange = Nothing
                        v_CellRange = Nothing
                        Return False
                    End If
                    v_StyleCellule = f_Decomposer_Options_Cellule_Donnees()
                    If v_StyleCellule Is Nothing Then
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        _flag_Ouvrir_Excel = True
                        v_RowRange = Nothing
                        v_CellRange = Nothing
                        Return False
                    End If

                    ' For "TOT" and subtotal rows, the first decoded value goes into the merged
                    ' header cell; the flag is then cleared, so the following values go into the
                    ' data columns.
                    If v_Fusionner_Entete_Ligne Then
                        v_CellRange.value = _Gen_Donnees_Cellule
                        _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)
                        v_Fusionner_Entete_Ligne = False
                    Else
                        v_RowRange = _oExcelSheet.Cells(_Gen_Lig, _Gen_Col)
                        If Not String.IsNullOrEmpty(_Gen_Donnees_Cellule) Then
                            ' A non-empty value beyond the number of declared column headers
                            ' aborts the export. Empty values beyond that limit are accepted and
                            ' only recorded.
                            If _Gen_IdxCol >= _oDoc.Tab_Entetes_Colonnes.Count Then
                                f_Message_Export_Trop_Colonnes(p_Dialogue)
                                _flag_Ouvrir_Excel = True
                                v_RowRange = Nothing
                                v_CellRange = Nothing
                                Return False
                            End If

                            ' In mode "D", each cell's own format overrides the column format that
                            ' was set above.
                            If _oDoc.Option_Mode_Formatage_Donnees = "D" Then
                                v_RowRange.NumberFormatLocal = f_Convertir_Format_Excel(v_StyleCellule.FormatVMC)
                                v_RowRange.HorizontalAlignment = f_Convertir_Alignement(v_StyleCellule.FormatVMC)
                                f_Ecrire_Trace("Cellule " & _Gen_Lig & ":" & _Gen_Col & " :  Forcage Format=" & v_RowRange.NumberFormatLocal)
                            End If

                            Select Case v_StyleCellule.DataType
                                Case "N"
                                    ' Val parses with a dot as the decimal point and stops at the
                                    ' first character it cannot read: "12.5" gives 12.5, "12,5"
                                    ' gives 12, and an empty remainder gives 0.
                                    v_RowRange.value = Val(_Gen_Donnees_Cellule)
                                Case "D"
                                    v_RowRange.value = _Gen_Donnees_Cellule
                                    f_Ecrire_Trace("Cellule " & _Gen_Lig & ":" & _Gen_Col & " :  Date=" & _Gen_Donnees_Cellule)
                                Case Else
                                    ' A leading apostrophe makes Excel store text starting with
                                    ' "=" as a literal instead of evaluating it as a formula.
                                    If _Gen_Donnees_Cellule.StartsWith("=") Then _Gen_Donnees_Cellule = "'" & _Gen_Donnees_Cellule
                                    ' The document's line-break marker is converted to the line
                                    ' feed Excel uses inside a cell, and the whole column is
                                    ' widened to 255.
                                    If _Gen_Donnees_Cellule.Contains(_ctSautLigne) Then
                                        v_RowRange.entirecolumn.EntireColumn.ColumnWidth = 255
                                        _Gen_Donnees_Cellule = _Gen_Donnees_Cellule.Replace(_ctSautLigne, vbLf)
                                        If _Gen_Donnees_Cellule.Length > 255 Then v_RowRange.NumberFormatLocal = ""
                                    End If
                                    v_RowRange.value = _Gen_Donnees_Cellule
                            End Select
                        End If

                        ' In colour mode "D", per-cell background and text colours are applied
                        ' only inside the declared columns, and only when they differ from the
                        ' document defaults.
                        If _oDoc.Option_Mode_Colorisation_Donnees = "D" Then
                            If _Gen_IdxCol < _oDoc.Tab_Entetes_Colonnes.Count Then
                                If v_StyleCellule.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then v_RowRange.Interior.Color = f_Convertir_Color_to_RGB(v_StyleCellule.BackColor)
                                If v_StyleCellule.FontColor.ToArgb <> _oDoc.CouleurDefaut_TexteCellule_Argb Then v_RowRange.Font.Color = f_Convertir_Color_to_RGB(v_StyleCellule.FontColor)
                            End If
                        End If

                        _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)
                    End If 'v_Fusionner_Entete_Ligne

                Loop 'boucle sur les données de la ligne

            Next 'boucle sur les lignes  

            'positionner la largeur de la colonne 1
            _Phase_Tableur = "Set width Column 1"
            ' Column 1 is narrowed to a thin margin.
            _oExcelSheet.Cells(1, 1).EntireColumn.ColumnWidth = 1

            'autofit
            If _oDoc.Tab_Entetes_Lignes.Count > 1 Then
                ' With more than one row-header entry, every column from the first header column
                ' to the last data column is auto-fitted. Otherwise the outer header columns, all
                ' but the last one, get a fixed width of 5, and auto-fitting starts at the last
                ' header column.
                _Phase_Tableur = "Autofit Column"
                For _Gen_Col = _Prem_col_entete_ligne To _Dern_col_tableau
                    _oExcelSheet.Cells(1, _Gen_Col).EntireColumn.AutoFit()
                Next
            Else
                If _Prem_col_tableau > _Prem_col_entete_ligne Then
                    If _Prem_col_tableau - _Prem_col_entete_ligne > 1 Then
                        For _Gen_Col = _Prem_col_entete_ligne To _Prem_col_tableau - 2
                            _Phase_Tableur = "Set width Column"
                            _oExcelSheet.Cells(1, _Gen_Col).EntireColumn.ColumnWidth = 5
                        Next
                    End If
                    _Phase_Tableur = "Autofit Column"
                    For _Gen_Col = _Prem_col_tableau - 1 To _Dern_col_tableau
                        _oExcelSheet.Cells(1, _Gen_Col).EntireColumn.AutoFit()
                    Next
                Else
                    _Phase_Tableur = "Autofit Column"
                    For _Gen_Col = _Prem_col_tableau To _Dern_col_tableau
                        _oExcelSheet.Cells(1, _Gen_Col).EntireColumn.AutoFit()
                    Next
                End If
            End If

            ' ** Génération des titres 
            f_Generer_Titres(_Prem_col_entete_ligne)
            ' Titles are written after the table so that their rows are not affected by the column
            ' auto-fit above.
            v_RowRange = Nothing
            v_CellRange = Nothing
            Return True
        Catch ex As Exception
            f_Message_Export_Exception(p_Dialogue, ex)
            _flag_Ouvrir_Excel = True
            v_RowRange = Nothing
            v_CellRange = Nothing
            Return False
        End Try
    End Function


    ' ** Générer les titres du document Excel
    Private Sub f_Generer_Titres(ByVal p_prem_col_entete_ligne As Integer)
        Dim v_Rang As Object
        Dim v_Titre As claTableurTitre
        Dim v_RgLig As Integer = 0
        Dim v_RgCol As Integer = 0
        Dim v_NumTitre As Integer = 0

        _Phase_Tableur = "Title"
        v_RgLig = 0
        ' Titles fill rows 1, 2, 3 and so on, one per title. The first one goes in the first
        ' row-header column and each later one goes one column to its right, for example columns
        ' 2, 3, 3 when p_prem_col_entete_ligne is 2.
        v_RgCol = p_prem_col_entete_ligne - 1
        For Each v_Titre In _oDoc.Tab_Titres
            v_RgLig += 1
            v_NumTitre += 1
            If v_NumTitre = 1 Then v_RgCol = p_prem_col_entete_ligne Else v_RgCol = p_prem_col_entete_ligne + 1
            ' The apostrophe is added to the title object itself, so it stays in the document.
            ' Because the text then starts with "'", a second call does not add another one.
            If v_Titre.Text.StartsWith("=") Then v_Titre.Text = "'" & v_Titre.Text
            v_Rang = _oExcelSheet.Cells(v_RgLig, v_RgCol)
            v_Rang.value = v_Titre.Text
            v_Rang.NumberFormatlocal = "@"
            v_Rang.Font.Size = v_Titre.Style.FontSize
            v_Rang.Font.Bold = v_Titre.Style.FontBold
            v_Rang.Font.Italic = v_Titre.Style.FontItalic
            v_Rang.Font.Color = f_Convertir_Color_to_RGB(v_Titre.Style.FontColor)
            v_Rang.WrapText = False
            v_Rang.HorizontalAlignment = -4131
        Next
        v_Rang = Nothing
    End Sub

    ' ** Convertir l'alignemnt VMC en constante Excel
    Private Function f_Convertir_Alignement(ByVal p_CodeVMC As String) As Integer
        Dim v_align As Integer = -4131
        Dim v_FormatVMC As String = "S"
        If p_CodeVMC.Length = 0 Then Return v_align
        ' Only the first letter of the VMC code is used, in upper case. "N", "M", "P" and "F" give
        ' right alignment (-4152); every other letter, and an empty code, gives left alignment
        ' (-4131). For example, "n2" aligns right.
        v_FormatVMC = p_CodeVMC.Substring(0, 1).ToUpper
        Select Case v_FormatVMC
            Case "S" : v_align = -4131
            Case "N" : v_align = -4152
            Case "M" : v_align = -4152
            Case "P" : v_align = -4152
            Case "D" : v_align = -4131
            Case "T" : v_align = -4131
            Case "F" : v_align = -4152
        End Select
        Return v_align
    End Function

End Class
