' Writes a table export into a single Excel worksheet with ClosedXML and saves it to the
' document's output path, as a subclass of claTableurExport. Exporter runs three steps in a fixed
' order: f_OpenXML_Demarrer creates the workbook and its "Export" sheet, f_OpenXML_Generer_Tableau
' draws the frames, column and row headers, data rows and titles into that sheet, and
' f_OpenXML_Terminer saves the file. The first two steps return False on failure, which stops the
' chain, so nothing is saved after a failed start or generation. The workbook and worksheet fields
' are shared by the three steps, and the layout positions and parsing counters come from the base
' class. _Phase_Tableur is updated before each stage so that it names the stage reached when an
' error is reported.
Imports ClosedXML.Excel
Imports System.Drawing
Imports CalreVo.Kernel

Public Class claTableurExportOpenXML
    Inherits claTableurExport

    ''' <summary>
    ''' Created by f_OpenXML_Demarrer and saved by f_OpenXML_Terminer; it stays Nothing until a
    ''' start with option "NEW" succeeds.
    ''' </summary>
    Private _WorkBook As XLWorkbook
    ''' <summary>
    ''' The only sheet of the workbook; every cell, range, border and width set in this class
    ''' targets it.
    ''' </summary>
    Private _WorkSheet As IXLWorksheet

    ''' <summary>
    ''' Sets the tableur name and number separators for the base class, and marks dates as
    ''' invariant-format.
    ''' </summary>
    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        MyBase.New(p_Bag, p_Serveur)
        _Nom_Tableur = "Open XML"

        '================================================================================
        'Pas de format Decimal pour OpenXML : on utilise le format US
        '================================================================================
        _PointDecimal = Globalization.NumberFormatInfo.InvariantInfo.NumberDecimalSeparator
        ' With the invariant culture the decimal separator is "." and the group separator is ",",
        ' whatever the machine's regional settings are.
        _SepMilliers = Globalization.NumberFormatInfo.InvariantInfo.NumberGroupSeparator
        ' Stored for the base class; "Red" is one of the colour names that Excel number formats
        ' accept in brackets.
        _FormatCouleurNegatif = "Red"

        '================================================================
        'Format de date propre a OpenXML
        '================================================================
        _flag_FormatDateInvariant = True
    End Sub

    ''' <summary>
    ''' Each step runs only if the previous one returned True; the result of f_OpenXML_Terminer is
    ''' ignored because any error is already written to p_Dialogue.
    ''' </summary>
    Public Overrides Sub Exporter(ByRef p_Dialogue As claDialogue)

        If f_OpenXML_Demarrer(p_Dialogue) = False Then Exit Sub
        If f_OpenXML_Generer_Tableau(p_Dialogue) = False Then Exit Sub
        f_OpenXML_Terminer(p_Dialogue)

    End Sub

    Public Function f_OpenXML_Demarrer(ByRef p_Dialogue As claDialogue) As Boolean
        Try

            ' Only "NEW" is handled; any other value reports incorrect arguments and returns
            ' False, so no workbook is created and Exporter stops.
            Select Case _oDoc.Option_Nouveau_Document
                Case "NEW"
                    _Phase_Tableur = "Create Workbook"
                    _WorkBook = New XLWorkbook()

                    _Phase_Tableur = "Add Sheet"
                    ' The sheet name is fixed; the generation code only ever addresses this one
                    ' sheet.
                    _WorkSheet = _WorkBook.Worksheets.Add("Export")

                Case Else
                    _oDoc.Message_Arguments_Incorrects("fin document (option nouveau document)", p_Dialogue)
                    Return False
            End Select
        Catch ex As Exception
            ' Any library exception during creation is turned into a dialogue message and the
            ' export stops.
            f_Message_Exception(ex, p_Dialogue)
            Return False
        End Try

        Return True

    End Function

#Region "Terminaison"

    ''' <summary>
    ''' Saves the workbook built by the earlier steps, so it needs f_OpenXML_Demarrer to have run
    ''' first.
    ''' </summary>
    Public Function f_OpenXML_Terminer(ByRef p_Dialogue As claDialogue) As Boolean
        Dim msg As String = ""

        '===================================================================
        'Enregistrer le classeur
        '===================================================================
        _Phase_Tableur = "Save File"
        ' The output folder is checked before the existing file is touched, so a bad folder leaves
        ' that file in place.
        If f_Verifier_Dossier_Sortie(p_Dialogue) = False Then Return False

        Try

            ' An existing file is deleted before SaveAs. If the delete or the save throws, for
            ' example because the file is open elsewhere, the error is reported as 3013.
            If My.Computer.FileSystem.FileExists(_oDoc.Chemin_Fichier_Sortie) Then My.Computer.FileSystem.DeleteFile(_oDoc.Chemin_Fichier_Sortie)
            _WorkBook.SaveAs(_oDoc.Chemin_Fichier_Sortie)

        Catch ex As Exception
            ' The localized text replaces %1 with the output path; the third argument is the text
            ' used as the default.
            msg = _oLocal.GetText(Asy.IdRes, "_#0398", "Erreur Export : Impossible d'enregistrer le fichier %1", New String() {_oDoc.Chemin_Fichier_Sortie})
            ' The server reply carries the code and the localized message, while the console
            ' message also adds the exception text.
            p_Dialogue.Reponse_Serveur = "ERROR_3013 (" & msg & ")"
            p_Dialogue.Message_Console = "[3013] " & msg & " " & ex.Message
            f_Formater_Message_Trace(p_Dialogue)
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Generation des hd,dm, titres et données"
    'Number formats : https://msdn.microsoft.com/fr-FR/library/dd542912%28v=office.12%29.aspx

    Public Function f_OpenXML_Generer_Tableau(ByRef p_Dialogue As claDialogue) As Boolean
        ' Three-character type code at the start of each data line, such as "DET" or "TOT".
        Dim idr As String
        Dim rngCell As IXLCell
        Dim rngRow As IXLCell
        Dim rng As IXLRange
        Dim strRange As String
        Dim FlagFonteDM As Boolean

        ' Base-class initialisation runs before any position field or generation counter below is
        ' read.
        f_Initialiser_Generation_Tableau()

        '===========================================================================================
        'Mise en forme des bordures
        'Le plus rapide ici semble de mettre les bordures avant de poser les titres ou les DM !
        'Les bordures sont d'abord posées sur les hd, puis ensuite complétées par les bordures des données
        'Les bordures des DM sont gérées avec la création de la DM
        '============================================================================================
        Try

            ' With no data lines only the titles are written: no frames, no headers, no column
            ' widths.
            If _oDoc.Tab_Donnees.Count = 0 Then
                f_Generer_Titres(_Prem_col_entete_ligne)
                Return True
            End If

            '=========================================================================
            'Cadres externes aux entetes de colonnes et de lignes
            '=========================================================================
            If _oDoc.Tab_Entetes_Colonnes.Count > 1 Then

                '=============== Cadre hd de colonne ===========
                strRange = ExcelTools.GetRangeText(_Prem_lig_entete_colonne, _Prem_col_tableau, _Prem_lig_tableau - 1, _Dern_col_tableau)
                ' The column header frame spans from the first header row down to the row above
                ' the data, across the data columns. It is drawn only when there is more than one
                ' column header, with thin inside lines when option "1" is set and medium ones
                ' otherwise.
                rng = _WorkSheet.Range(strRange)
                rng.Style.Border.SetOutsideBorder(XLBorderStyleValues.Medium)
                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    rng.Style.Border.SetInsideBorder(XLBorderStyleValues.Thin)
                Else
                    rng.Style.Border.SetInsideBorder(XLBorderStyleValues.Medium)
                End If
            End If

            '=============== Cadre hd de lignes ===========
            If _Prem_col_tableau > _Prem_col_entete_ligne Then
                ' A row header block exists only when the data starts to the right of the first
                ' row header column; its inside lines are drawn only with option "1".
                strRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Prem_col_entete_ligne, _Dern_lig_tableau, _Prem_col_tableau - 1)
                rng = _WorkSheet.Range(strRange)
                rng.Style.Border.SetOutsideBorder(XLBorderStyleValues.Medium)
                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    rng.Style.Border.SetInsideBorder(XLBorderStyleValues.Thin)
                End If
            End If

            '========== Cadre du tableau de donnees ===============
            strRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Prem_col_tableau, _Dern_lig_tableau, _Dern_col_tableau)
            ' The outer frame of the data area is drawn before the cells are filled, as the
            ' comment above explains.
            rng = _WorkSheet.Range(strRange)
            rng.Style.Border.SetOutsideBorder(XLBorderStyleValues.Medium)


            '=========================================================================
            'Cadres internes du tableau de donnees : 
            'Les bordures internes des hd et des données sont mises en un seul appel de fonction
            'si elles sont identiques (épaisseur fine codée : Thin)
            '=========================================================================
            If _oDoc.Tab_Entetes_Colonnes.Count > 1 Then    'plusieurs hd de colonnes : traits verticaux
                ' Every data column except the last gets a thin right border, because the outer
                ' frame already closes the last one. With data in columns 3 to 6, columns 3, 4 and
                ' 5 get one.
                For idc As Integer = _Prem_col_tableau To _Dern_col_tableau - 1
                    strRange = ExcelTools.GetRangeText(_Prem_lig_tableau, idc, _Dern_lig_tableau, idc)
                    rng = _WorkSheet.Range(strRange)
                    rng.Style.Border.SetRightBorder(XLBorderStyleValues.Thin)
                Next
            End If


            '============================================================
            'Génération des entêtes de colonnes
            'Saisie sur tous les niveaux de hd par colonne
            '============================================================
            Me._Gen_Col = _Prem_col_tableau - 1
            ' Each column header fills one worksheet column, starting at _Prem_col_tableau;
            ' entetePrec keeps the previous header so that repeated labels can be joined.
            Dim idn As Integer
            Dim entetePrec As claTableurEntete
            entetePrec = Nothing
            For Each entete As claTableurEntete In _oDoc.Tab_Entetes_Colonnes
                Me._Gen_Col += 1
                _Phase_Tableur = "Column Header " & _Gen_Col
                For idn = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Colonne - 1
                    ' Header level idn goes to row _Prem_lig_entete_colonne + idn, so level 0 is
                    ' the top row.
                    rngCell = _WorkSheet.Cell(_Prem_lig_entete_colonne + idn, _Gen_Col)
                    rngCell.SetValue(entete.Text(idn))
                    ' The "@" text format keeps header labels from being read as numbers or dates.
                    rngCell.Style.NumberFormat.SetFormat("@")
                    rngCell.Style.Alignment.SetHorizontal(XLAlignmentHorizontalValues.Center)
                    rngCell.Style.Alignment.SetVertical(XLAlignmentVerticalValues.Top)

                    ' An empty label below level 0 loses its top border, so the cell reads as part
                    ' of the label above it.
                    If idn > 0 AndAlso entete.Text(idn).Length = 0 Then
                        rngCell.Style.Border.SetTopBorder(XLBorderStyleValues.None)
                    End If

                    ' When the label at a level is the same as the previous column's, the left
                    ' border is removed so that adjacent identical labels look like one group;
                    ' empty labels are never joined this way.
                    If entetePrec IsNot Nothing AndAlso entete.Text(idn).Length > 0 Then
                        If entete.Text(idn) = entetePrec.Text(idn) Then
                            rngCell.Style.Border.SetLeftBorder(XLBorderStyleValues.None)
                        End If
                    End If

                    rngCell.Style.Font.FontSize = entete.HeaderStyle(idn).FontSize
                    rngCell.Style.Font.Bold = entete.HeaderStyle(idn).FontBold
                    rngCell.Style.Font.Italic = entete.HeaderStyle(idn).FontItalic
                    rngCell.Style.Fill.SetBackgroundColor(XLColor.FromColor(entete.HeaderStyle(idn).BackColor))
                    rngCell.Style.Font.FontColor = XLColor.FromColor(entete.HeaderStyle(idn).FontColor)

                Next


                _Phase_Tableur = "Column Format"
                ' The column format applies to the whole data column. The converted DataType is
                ' also written back onto the header's CellStyle.
                strRange = ExcelTools.GetRangeText(_Prem_lig_tableau, _Gen_Col, _Dern_lig_tableau, _Gen_Col)
                rng = _WorkSheet.Range(strRange)
                entete.CellStyle.DataType = f_Convertir_DataType(entete.CellStyle.FormatVMC)
                rng.Style.NumberFormat.SetFormat(f_Convertir_Format_Excel(entete.CellStyle.FormatVMC))
                rng.Style.Alignment.SetHorizontal(f_Convertir_Alignement(entete.CellStyle.FormatVMC))
                rng.Style.Alignment.SetVertical(XLAlignmentVerticalValues.Top)
                rng.Style.Font.FontSize = entete.CellStyle.FontSize
                rng.Style.Font.Bold = entete.CellStyle.FontBold
                rng.Style.Font.Italic = entete.CellStyle.FontItalic

                ' Background and font colour are applied only when the background differs from the
                ' document default, so a font colour alone is not applied.
                If entete.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then
                    rng.Style.Fill.SetBackgroundColor(XLColor.FromColor(entete.CellStyle.BackColor))
                    rng.Style.Font.FontColor = XLColor.FromColor(entete.CellStyle.FontColor)
                End If

                entetePrec = entete

            Next

            '============================================================
            'Entêtes de lignes
            'Saisie des feuilles niveau par niveau
            '============================================================
            Me._Gen_Lig = _Prem_lig_tableau - 1
            entetePrec = Nothing
            ' Each row header fills one worksheet row; level idn goes to column
            ' _Prem_col_entete_ligne + idn, mirroring the column header logic with left and top
            ' borders swapped.
            For Each entete As claTableurEntete In _oDoc.Tab_Entetes_Lignes
                Me._Gen_Lig += 1
                _Phase_Tableur = "Row Header " & _Gen_Lig
                For idn = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Ligne - 1
                    rngCell = _WorkSheet.Cell(_Gen_Lig, _Prem_col_entete_ligne + idn)
                    rngCell.SetValue(entete.Text(idn))
                    rngCell.Style.NumberFormat.SetFormat("@")
                    rngCell.Style.Alignment.SetHorizontal(XLAlignmentHorizontalValues.Left)
                    rngCell.Style.Alignment.SetVertical(XLAlignmentVerticalValues.Top)

                    ' An empty deeper level loses its left border, and a label equal to the
                    ' previous row's label at the same level loses its top border.
                    If idn > 0 AndAlso entete.Text(idn).Length = 0 Then
                        rngCell.Style.Border.SetLeftBorder(XLBorderStyleValues.None)
                    End If

                    If entetePrec IsNot Nothing AndAlso entete.Text(idn).Length > 0 Then
                        If entete.Text(idn) = entetePrec.Text(idn) Then
                            rngCell.Style.Border.SetTopBorder(XLBorderStyleValues.None)
                        End If
                    End If

                    rngCell.Style.Font.FontSize = entete.HeaderStyle(idn).FontSize
                    rngCell.Style.Font.Bold = entete.HeaderStyle(idn).FontBold
                    rngCell.Style.Font.Italic = entete.HeaderStyle(idn).FontItalic
                    rngCell.Style.Fill.SetBackgroundColor(XLColor.FromColor(entete.HeaderStyle(idn).BackColor))
                    rngCell.Style.Font.FontColor = XLColor.FromColor(entete.HeaderStyle(idn).FontColor)
                Next

                _Phase_Tableur = "Row Format"
                ' The row colour covers only the data columns of this row, not its header cells.
                strRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_tableau, _Gen_Lig, _Dern_col_tableau)
                rng = _WorkSheet.Range(strRange)

                If entete.CellStyle.BackColor.ToArgb() <> _oDoc.CouleurDefaut_FondCellule_Argb Then
                    rng.Style.Fill.SetBackgroundColor(XLColor.FromColor(entete.CellStyle.BackColor))
                    rng.Style.Font.FontColor = XLColor.FromColor(entete.CellStyle.FontColor)
                End If

                entetePrec = entete

            Next

            '============================================================
            'Constitution du tableau de données 
            '   - boucle sur les lignes, cad sur toute la colonne de gauche servie au serveur sous la forme "DET,1,0" "DET,0,0" etc...
            '============================================================
            Dim ld As claTableurLigne
            Dim ldDet As claTableurLigne
            ldDet = Nothing
            ' The "DET" line style is looked up once. If it is absent, ld stays Nothing for detail
            ' lines and the row style block below is skipped.
            If _oDoc.Dic_Lignes.ContainsKey("DET") Then
                ldDet = _oDoc.Dic_Lignes("DET")
            End If

            Me._Gen_Lig = _Prem_lig_tableau - 1
            ' Each data string is a type code followed by the cell data. The remainder goes into
            ' _Gen_Donnees_Restantes and is consumed cell by cell in the loop below.
            For Each _Gen_LigneDonnees In _oDoc.Tab_Donnees    'table des lignes
                Me._Gen_Lig += 1
                Me._Gen_IdxRow += 1
                Me._Gen_IdxCol = -1
                ' Both counters are reset here; each case then sets where the first cell goes.
                Me._Gen_Col = -1

                _Gen_Tab_Donnees_Ligne.Clear()
                FlagFonteDM = False
                rngRow = Nothing
                _Phase_Tableur = "Type Ligne"

                ' Substring(0, 3) needs the line to be at least three characters long.
                idr = _Gen_LigneDonnees.Substring(0, 3)
                _Gen_Donnees_Restantes = _Gen_LigneDonnees.Substring(3)

                Select Case idr
                    Case "DET"
                        ld = ldDet

                        ' After the increment in the cell loop, the first value of a detail line
                        ' lands in _Prem_col_tableau.
                        _Gen_Col = _Prem_col_tableau - 1
                        strRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_tableau, _Gen_Lig, _Dern_col_tableau)
                        rng = _WorkSheet.Range(strRange)

                        ' Detail rows get a hairline below them except on the last data row, whose
                        ' bottom edge is the outer frame.
                        If _Gen_Lig < _Dern_lig_tableau Then
                            rng.Style.Border.SetBottomBorder(XLBorderStyleValues.Hair)
                        End If

                    Case "TOT"
                        ld = _oDoc.Dic_Lignes(idr)

                        ' On a total line the row header columns are merged into one label cell;
                        ' rngRow is its top-left cell and receives the line's first value.
                        _WorkSheet.Range(ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Prem_col_tableau - 1)).Merge()
                        rngRow = _WorkSheet.Cell(_Gen_Lig, _Prem_col_entete_ligne)
                        FlagFonteDM = True
                        ' Starting two columns early makes the first loop pass land on column
                        ' _Prem_col_tableau - 1, where the label is written. With
                        ' _Prem_col_tableau = 3, the label pass is column 2 with index -1, and the
                        ' first data value goes to column 3 with index 0.
                        _Gen_Col = _Prem_col_tableau - 2
                        _Gen_IdxCol = -2

                        strRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Dern_col_tableau)
                        rng = _WorkSheet.Range(strRange)
                        ' The thin top border runs across the whole row, from the row header
                        ' columns to the last data column.
                        rng.Style.Border.SetTopBorder(XLBorderStyleValues.Thin)

                    Case Else
                        ld = _oDoc.Dic_Lignes(idr)

                        ' Other line codes are grouped by level. The label is merged from column
                        ' _Prem_col_entete_ligne + Level - 1 up to the last header column: with
                        ' header columns 2 to 4 and Level 2, columns 3 and 4 are merged and the
                        ' label sits in column 3.
                        _WorkSheet.Range(ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + ld.Level - 1, _Gen_Lig, _Prem_col_tableau - 1)).Merge()
                        rngRow = _WorkSheet.Cell(_Gen_Lig, _Prem_col_entete_ligne + ld.Level - 1)

                        FlagFonteDM = True
                        _Gen_Col = _Prem_col_tableau - 2
                        _Gen_IdxCol = -2

                        If ld.Level > 1 Then
                            ' The columns to the left of the label, which are the outer grouping
                            ' levels, get only hairlines, so the outer groups look continuous.
                            ' With Level 2 and a first header column of 2, that is column 2 alone.
                            strRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne, _Gen_Lig, _Prem_col_entete_ligne + ld.Level - 2)
                            rng = _WorkSheet.Range(strRange)
                            rng.Style.Border.SetTopBorder(XLBorderStyleValues.Hair)
                            If _Gen_Lig < _Dern_lig_tableau Then
                                rng.Style.Border.SetBottomBorder(XLBorderStyleValues.Hair)
                            End If
                        End If

                        ' The label and data part of the row is framed with thin lines top and
                        ' bottom, except the bottom on the last data row, plus a left line when
                        ' the label is indented.
                        strRange = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + ld.Level - 1, _Gen_Lig, _Dern_col_tableau)
                        rng = _WorkSheet.Range(strRange)
                        rng.Style.Border.SetTopBorder(XLBorderStyleValues.Thin)
                        If _Gen_Lig < _Dern_lig_tableau Then
                            rng.Style.Border.SetBottomBorder(XLBorderStyleValues.Thin)
                        End If

                        If ld.Level > 1 Then
                            rng.Style.Border.SetLeftBorder(XLBorderStyleValues.Thin)
                        End If

                End Select

                'Style général de la ligne
                If ld IsNot Nothing Then
                    ' rng is the last range built in the Select: the data columns for DET, the
                    ' whole row for TOT, and from the label to the last column for other codes.
                    ' The row style applies to that range.
                    If ld.FontStyleChanged Then
                        rng.Style.Font.Bold = ld.CellStyle.FontBold
                        rng.Style.Font.Italic = ld.CellStyle.FontItalic
                    End If

                    If ld.CellStyle.BackColor.ToArgb() <> _oDoc.CouleurDefaut_FondCellule_Argb Then
                        rng.Style.Fill.SetBackgroundColor(XLColor.FromColor(ld.CellStyle.BackColor))
                        rng.Style.Font.FontColor = XLColor.FromColor(ld.CellStyle.FontColor)
                    End If
                End If

                '============================================================
                'BOUCLE SUR LES CELLULES DE DONNEES de la ligne : colonnes suivantes
                '============================================================
                _Phase_Tableur = "Cellules"
                ' Loops while cell data remains; each pass relies on the two decomposition calls
                ' to take one cell off _Gen_Donnees_Restantes.
                Do While _Gen_Donnees_Restantes.Length <> 0
                    Me._Gen_IdxCol += 1
                    Me._Gen_Col += 1

                    ' A value that cannot be parsed aborts the whole table with an
                    ' incomplete-request message, so Exporter never saves the file.
                    If f_Decomposer_Valeur_Cellule_Donnees() = False Then
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        rng = Nothing
                        rngRow = Nothing
                        Return False
                    End If

                    Dim cellStyle As claTableurStyle

                    ' The cell options must parse too; a Nothing style aborts in the same way.
                    cellStyle = f_Decomposer_Options_Cellule_Donnees()
                    If cellStyle Is Nothing Then
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        rng = Nothing
                        rngRow = Nothing
                        Return False
                    End If


                    ' The first value of a total or group line goes into the merged label cell
                    ' without any formatting. The flag is then cleared so the following values go
                    ' to data cells.
                    If FlagFonteDM = True Then
                        rngRow.Value = _Gen_Donnees_Cellule
                        _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)
                        FlagFonteDM = False
                        Continue Do
                    End If

                    rngCell = _WorkSheet.Cell(_Gen_Lig, _Gen_Col)

                    ' An empty value leaves the cell blank, but the cell colouring below still
                    ' applies.
                    If String.IsNullOrEmpty(_Gen_Donnees_Cellule) = False Then

                        ' In mode "D" each cell gets its own number format and alignment;
                        ' otherwise the column formats set from the headers stay in force.
                        If _oDoc.Option_Mode_Formatage_Donnees = "D" Then
                            rngCell.Style.NumberFormat.SetFormat(f_Convertir_Format_Excel(cellStyle.FormatVMC))
                            rngCell.Style.Alignment.SetHorizontal(f_Convertir_Alignement(cellStyle.FormatVMC))
                        End If

                        Select Case cellStyle.DataType
                            Case "N"
                                ' Val reads leading digits with "." as the decimal separator
                                ' regardless of culture, so "12.5" gives 12.5 and "1,5" gives 1.
                                rngCell.Value = Val(_Gen_Donnees_Cellule)
                            Case "D"
                                rngCell.Value = _Gen_Donnees_Cellule
                            Case Else
                                ' A leading "=" gets an apostrophe prefix so the text is not taken
                                ' as a formula.
                                If _Gen_Donnees_Cellule.StartsWith("=") Then
                                    _Gen_Donnees_Cellule = "'" & _Gen_Donnees_Cellule
                                End If

                                ' The line-break marker becomes a real line feed and the column is
                                ' widened to 255. Text longer than 255 characters has its number
                                ' format cleared.
                                If _Gen_Donnees_Cellule.Contains(_ctSautLigne) Then
                                    rngCell.WorksheetColumn.Width = 255
                                    _Gen_Donnees_Cellule = _Gen_Donnees_Cellule.Replace(_ctSautLigne, vbLf)
                                    If _Gen_Donnees_Cellule.Length > 255 Then
                                        rngCell.Style.NumberFormat.SetFormat("")
                                    End If
                                End If

                                rngCell.SetValue(_Gen_Donnees_Cellule)
                        End Select

                    End If

                    ' Per-cell colours apply only in mode "D" and only to indices covered by a
                    ' column header, so surplus cells keep the row colouring. Each colour is
                    ' applied only if it differs from its document default.
                    If _oDoc.Option_Mode_Colorisation_Donnees = "D" Then
                        If Me._Gen_IdxCol < _oDoc.Tab_Entetes_Colonnes.Count Then
                            If cellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then
                                rngCell.Style.Fill.SetBackgroundColor(XLColor.FromColor(cellStyle.BackColor))
                            End If

                            If cellStyle.FontColor.ToArgb <> _oDoc.CouleurDefaut_TexteCellule_Argb Then
                                rngCell.Style.Font.FontColor = XLColor.FromColor(cellStyle.FontColor)
                            End If
                        End If
                    End If

                    ' Every value of the row, including the label, is collected in
                    ' _Gen_Tab_Donnees_Ligne, which is cleared at the start of each row.
                    _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)

                Loop  'FIN BOUCLE LIGNE DE COLONNES

            Next    'FIN BOUCLE LIGNES


            '================================================
            'AutoFit des colonnes sauf 1ère pour la rendre étroite si premier niveau de hd de lignes
            '================================================
            _Phase_Tableur = "Set width Column 1"
            ' Column 1 is always made narrow, whatever the layout.
            _WorkSheet.Cell(1, 1).WorksheetColumn.Width = 1

            ' With more than one row header, every column from the first header column to the last
            ' data column is autofitted.
            If _oDoc.Tab_Entetes_Lignes.Count > 1 Then
                _Phase_Tableur = "Autofit Column"
                For Me._Gen_Col = _Prem_col_entete_ligne To _Dern_col_tableau
                    _WorkSheet.Cell(1, _Gen_Col).WorksheetColumn.AdjustToContents()
                Next

            ElseIf _Prem_col_tableau > _Prem_col_entete_ligne Then
                ' With several header columns but a single row header, all header columns except
                ' the last get width 5, and autofit starts at the last one. With header columns 2
                ' to 4 and data from column 5, columns 2 and 3 get width 5 and columns 4 onward
                ' are autofitted.
                If _Prem_col_tableau - _Prem_col_entete_ligne > 1 Then
                    For Me._Gen_Col = _Prem_col_entete_ligne To _Prem_col_tableau - 2
                        _Phase_Tableur = "Set width Column"
                        _WorkSheet.Cell(1, _Gen_Col).WorksheetColumn.Width = 5
                    Next
                End If
                _Phase_Tableur = "Autofit Column"
                For Me._Gen_Col = _Prem_col_tableau - 1 To _Dern_col_tableau
                    _WorkSheet.Cell(1, _Gen_Col).WorksheetColumn.AdjustToContents()
                Next
            Else
                ' With no row header columns only the data columns are autofitted.
                _Phase_Tableur = "Autofit Column"
                For Me._Gen_Col = _Prem_col_tableau To _Dern_col_tableau
                    _WorkSheet.Cell(1, _Gen_Col).WorksheetColumn.AdjustToContents()
                Next
            End If


            '================================================
            'Génération des titres
            '================================================
            f_Generer_Titres(_Prem_col_entete_ligne)

            rng = Nothing
            rngRow = Nothing

            Return True

        Catch ex As Exception
            ' Any library exception ends the generation with an export error message and False, so
            ' nothing is saved.
            f_Message_Export_Exception(p_Dialogue, ex)
            rng = Nothing
            rngRow = Nothing
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Titles are written after the column widths are set, so they do not change them. The first
    ''' title goes in row 1 at p_prem_col_entete_ligne and every later title goes one column to the
    ''' right, one row each: with p = 2, titles land in B1, C2, C3.
    ''' </summary>
    Private Sub f_Generer_Titres(p_prem_col_entete_ligne As Integer)
        Dim idt As Integer

        '================================================================================
        'Titres du tableau : la colonne à gauche de la première ligne de hd est réservée aux titres
        '================================================================================
        Dim compteur_col As Integer = 0
        _Phase_Tableur = "Title"
        idt = 0
        Dim i As Integer = p_prem_col_entete_ligne - 1   'colonne courante
        For Each titre As claTableurTitre In _oDoc.Tab_Titres
            idt += 1
            compteur_col += 1
            If compteur_col = 1 Then
                i = p_prem_col_entete_ligne
            Else
                i = p_prem_col_entete_ligne + 1

            End If

            ' The apostrophe is added to the title object itself, so its Text is changed in place.
            If titre.Text.StartsWith("=") Then titre.Text = "'" & titre.Text

            Dim rngTitre As IXLCell
            rngTitre = _WorkSheet.Cell(idt, i)
            rngTitre.Value = titre.Text
            rngTitre.Style.NumberFormat.SetFormat("@")
            rngTitre.Style.Font.FontSize = titre.Style.FontSize
            rngTitre.Style.Font.Bold = titre.Style.FontBold
            rngTitre.Style.Font.Italic = titre.Style.FontItalic
            rngTitre.Style.Font.FontColor = XLColor.FromColor(titre.Style.FontColor)
            ' Wrapping is turned off so that a long title spills over the empty cells to its
            ' right.
            rngTitre.Style.Alignment.SetWrapText(False)
            rngTitre.Style.Alignment.SetHorizontal(XLAlignmentHorizontalValues.Left)
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Only the first character of the code is used, case-insensitively: S, D and T align left, N,
    ''' M, P and F align right.
    ''' </summary>
    Private Function f_Convertir_Alignement(ByVal p_CodeVMC As String) As XLAlignmentHorizontalValues
        Dim ah As XLAlignmentHorizontalValues

        ah = XLAlignmentHorizontalValues.Left
        Dim id As String = "S"

        ' An empty code and any unlisted letter both give left alignment.
        If p_CodeVMC.Length = 0 Then Return ah

        id = p_CodeVMC.Substring(0, 1).ToUpper
        Select Case id
            Case "S"
                ah = XLAlignmentHorizontalValues.Left
            Case "N"
                ah = XLAlignmentHorizontalValues.Right
            Case "M"
                ah = XLAlignmentHorizontalValues.Right
            Case "P"
                ah = XLAlignmentHorizontalValues.Right
            Case "D"
                ah = XLAlignmentHorizontalValues.Left
            Case "T"
                ah = XLAlignmentHorizontalValues.Left
            Case "F"
                ah = XLAlignmentHorizontalValues.Right
        End Select
        Return ah
    End Function

End Class
