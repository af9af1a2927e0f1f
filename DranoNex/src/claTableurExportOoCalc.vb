' Exports the base class's document to an OpenOffice Calc spreadsheet through the COM automation
' bridge. Exporter runs a fixed sequence: f_OoCalc_Demarrer creates the service manager, the
' desktop and a hidden new book. f_OoCalc_Generer_Tableau then writes borders, headers, data rows,
' column widths and titles into that book's first sheet, and f_OoCalc_Terminer shows or closes the
' book. f_Fin_Export always runs last, on success or failure. The five UNO object fields are
' shared by every step and hold live objects only between Demarrer and Fin_Export. Two flags
' record whether this export started the application and whether the book stays open, which
' decides whether the desktop is terminated.
Option Explicit On
Option Infer Off

Imports CalreVo.Kernel

''' <summary>
''' Number, currency and percentage formats are built from separators captured in the constructor.
''' Format and alignment codes read from column and cell styles are translated by f_Convertir_Format
''' and f_Convertir_Alignement.
''' </summary>
Public Class claTableurExportOoCalc
    Inherits claTableurExport

    ''' <summary>
    ''' Root automation object returned by CreateObject. The desktop and every UNO struct used here
    ''' (PropertyValue, BorderLine, TableBorder) are obtained from it, so it is released last.
    ''' </summary>
    Private _ooServiceManager As Object = Nothing
    Private _ooDesktop As Object = Nothing
    ''' <summary>
    ''' Hidden Calc document created by f_OoCalc_Demarrer. Its controllers stay locked from creation
    ''' until f_Fin_Export, which unlocks them only when the book is kept open.
    ''' </summary>
    Private _ooBook As Object = Nothing
    Private _ooSheet As Object = Nothing
    ''' <summary>
    ''' Column collection of the export sheet, addressed by zero-based index when setting Width or
    ''' OptimalWidth.
    ''' </summary>
    Private _ooColumns As Object = Nothing
    ''' <summary>
    ''' True once this export has itself created the service manager; only then may f_Fin_Export
    ''' call Terminate on the desktop.
    ''' </summary>
    Private _flag_Demarrage_Provoque As Boolean = False
    ''' <summary>
    ''' True when the book must stay open, either after AFF or after a generation failure. It stops
    ''' f_Fin_Export from terminating the desktop and makes it unlock the controllers.
    ''' </summary>
    Private _flag_Ouvrir_OpenOffice As Boolean = False

    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        MyBase.New(p_Bag, p_Serveur)

        _Nom_Tableur = "OpenOffice"

        ' The culture is rebuilt with useUserOverride set to False, so the separators are the
        ' culture's defaults rather than any customised regional settings. For example, with fr-FR
        ' the decimal separator is a comma.
        Dim nom_culture_actuelle As String = Globalization.CultureInfo.CurrentCulture.Name
        Dim mon_objet_culture As New Globalization.CultureInfo(nom_culture_actuelle, False)

        _PointDecimal = mon_objet_culture.NumberFormat.NumberDecimalSeparator
        _SepMilliers = mon_objet_culture.NumberFormat.NumberGroupSeparator
        ' Placed between square brackets in the negative section of number formats, for example
        ' "[RED]-#,##0".
        _FormatCouleurNegatif = "RED"
        _flag_FormatDateInvariant = False

    End Sub

    ' EXPORT
    Public Overrides Sub Exporter(ByRef p_Dialogue As claDialogue)
        ' Every early exit still calls f_Fin_Export, so COM references are released and the flags
        ' reset even when a step fails.
        If Not f_OoCalc_Demarrer(p_Dialogue) Then f_Fin_Export() : Exit Sub
        If Not f_OoCalc_Generer_Tableau(p_Dialogue) Then f_Fin_Export() : Exit Sub
        f_OoCalc_Terminer(p_Dialogue)
        f_Fin_Export()
    End Sub

    ''' <summary>
    ''' Checks the column limit, creates the automation objects and opens a hidden new book with its
    ''' first sheet named "Export". Returns False with the error already written into p_Dialogue;
    ''' the caller must still run f_Fin_Export.
    ''' </summary>
    Public Function f_OoCalc_Demarrer(ByRef p_Dialogue As claDialogue) As Boolean
        Dim message_erreur As String = ""
        Dim oo_arguments() As Object = Nothing
        Dim limite_colonnes As Integer = 256

        _flag_Demarrage_Provoque = False
        _flag_Ouvrir_OpenOffice = False

        ' The column count is checked before any COM object exists, so a document with more than
        ' 256 column headers fails with ERROR_3005 and nothing to clean up.
        If _oDoc.Tab_Entetes_Colonnes.Count > limite_colonnes Then
            message_erreur = _oLocal.GetText(Asy.IdRes, "_#0382", "Erreur Export OpenOffice : Le nombre maximal de colonnes est dépassé", New String() {})
            p_Dialogue.Reponse_Serveur = "ERROR_3005 (" & message_erreur & ")"
            p_Dialogue.Message_Console = "[3005] " & message_erreur
            Return False
        End If

        Try
            _Phase_Tableur = "Start Application"
            ' CreateObject throws when no automation server is registered under this ProgID, which
            ' leads to ERROR_3002 below.
            _ooServiceManager = CreateObject("com.sun.star.ServiceManager")
            ' Set only after a successful creation, so a failed start never leads f_Fin_Export to
            ' terminate an application it did not start.
            _flag_Demarrage_Provoque = True
        Catch
            _ooServiceManager = Nothing
            message_erreur = _oLocal.GetText(Asy.IdRes, "_#0311", "Démarrage impossible de %1", New String() {_Nom_Tableur})
            p_Dialogue.Reponse_Serveur = "ERROR_3002 (" & message_erreur & ")"
            p_Dialogue.Message_Console = "[3002] " & message_erreur
            Return False
        End Try

        Try
            _Phase_Tableur = "Get Desktop OpenOffice"
            _ooDesktop = _ooServiceManager.createInstance("com.sun.star.frame.Desktop")

            ' "NEW" is the only supported option; any other value is reported as an incorrect
            ' argument and makes the export fail.
            Select Case _oDoc.Option_Nouveau_Document
                Case "NEW"
                    _Phase_Tableur = "Add Book"
                    ReDim oo_arguments(0)
                    ' Bridge_GetStruct builds a UNO PropertyValue through the bridge. Hidden=True
                    ' loads the new document without showing its window, which f_OoCalc_Terminer
                    ' opens later for AFF.
                    oo_arguments(0) = _ooServiceManager.Bridge_GetStruct("com.sun.star.beans.PropertyValue")
                    oo_arguments(0).Name = "Hidden"
                    oo_arguments(0).value = True
                    ' The "private:factory/scalc" URL with target "_blank" creates a new empty
                    ' Calc document in a new frame, with no search flags.
                    _ooBook = _ooDesktop.loadComponentFromURL("private:factory/scalc", "_blank", 0, oo_arguments)

                    _ooSheet = _ooBook.getSheets().getByIndex(0)
                    _ooColumns = _ooSheet.GetColumns

                    _ooSheet.Name = "Export"

                    ' Locking the controllers suspends screen updates during the many cell writes.
                    ' f_Fin_Export unlocks them only when the book is kept open.
                    _ooBook.LockControllers()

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
    ''' <summary>
    ''' Applies the end-of-document option once generation has succeeded. AFF keeps the book open
    ''' and visible, QUIT closes it, and any other value fails.
    ''' </summary>
    Public Function f_OoCalc_Terminer(ByRef p_Dialogue As claDialogue) As Boolean

        Try
            Select Case _oDoc.Option_Fin_Document
                Case "AFF"
                    _Phase_Tableur = "Show Book"

                    ' The frame's container window is made visible, which undoes the Hidden
                    ' property used at load time.
                    _ooBook.getCurrentController().getFrame.getContainerWindow.setVisible(True)
                    ' Keeps f_Fin_Export from terminating the desktop, which would close the book
                    ' just shown.
                    _flag_Ouvrir_OpenOffice = True

                Case "QUIT"

                    _Phase_Tableur = "Close Book"
                    ' close(False) closes the book without passing ownership. With the flag False,
                    ' f_Fin_Export then terminates the desktop if this export started it.
                    If _ooBook IsNot Nothing Then _ooBook.close(False)
                    _flag_Ouvrir_OpenOffice = False

                Case Else ' Argument manquant ou incorrect
                    _oDoc.Message_Arguments_Incorrects("fin document", p_Dialogue)
                    Return False

            End Select

        Catch ex As Exception
            f_Message_Exception(ex, p_Dialogue)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Final cleanup, always called by Exporter. It unlocks or terminates as the flags require,
    ''' releases every COM reference from the innermost to the outermost and clears all fields, so a
    ''' following export starts with no state.
    ''' </summary>
    Private Sub f_Fin_Export()
        If _ooDesktop IsNot Nothing Then
            Try
                ' Only a book left open is unlocked: the one closed by QUIT would throw, and
                ' Terminate would be skipped.
                If _ooBook IsNot Nothing AndAlso _flag_Ouvrir_OpenOffice Then _ooBook.UnlockControllers()
                ' Terminate runs only when this export started the application and the book is not
                ' kept open. Errors here are swallowed so the COM references below are still
                ' released.
                If _flag_Demarrage_Provoque And Not _flag_Ouvrir_OpenOffice Then _ooDesktop.Terminate()

            Catch
            End Try
        End If

        ' Pending Windows messages are processed and the thread waits 250 ms before the COM
        ' references are released.
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(250)
        ' Order matters: columns, sheet, book, desktop, then service manager, each released only
        ' if it is a real COM object.
        If _ooColumns IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_ooColumns) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_ooColumns)
        If _ooSheet IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_ooSheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_ooSheet)
        If _ooBook IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_ooBook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_ooBook)
        If _ooDesktop IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_ooDesktop) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_ooDesktop)
        If _ooServiceManager IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_ooServiceManager) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(_ooServiceManager)
        ' Fields are cleared after release so no later call reaches a released object.
        _ooColumns = Nothing : _ooSheet = Nothing : _ooBook = Nothing : _ooDesktop = Nothing : _ooServiceManager = Nothing
        _flag_Demarrage_Provoque = False
        _flag_Ouvrir_OpenOffice = False

        _Phase_Tableur = ""
    End Sub

    ''' <summary>
    ''' Writes the whole table into _ooSheet and returns True on success. On any failure it reports
    ''' into p_Dialogue and sets _flag_Ouvrir_OpenOffice so f_Fin_Export keeps the application
    ''' running. Order: borders, column headers, row headers, data rows, column widths, then titles.
    ''' Row and column counters are 1-based and become 0-based UNO positions through "- 1".
    ''' </summary>
    Public Function f_OoCalc_Generer_Tableau(ByRef p_Dialogue As claDialogue) As Boolean
        Dim Valeur_Cellule_Date As Date
        Dim Cellule_Excel As Object
        Dim Objet_Cellules As Object
        Dim Cellule_Libelle As Object

        Dim Format_id_String As Integer = -1

        Dim Adresse_Plage As String
        Dim Gen_Donnees_CodeLigne As String
        Dim Cellule_fusionnee As Boolean

        Dim ooBorderThin As Object = Nothing
        Dim ooBorderThick As Object = Nothing
        Dim ooTableBorderEntete As Object = Nothing
        Dim ooTableBorderDonnees As Object = Nothing
        Dim ooTableBorderEntete_Massif As Object = Nothing

        f_Initialiser_Generation_Tableau()

        Try
            ' Définition des parties horizontales (de la ligne masquée)
            ooBorderThin = _ooServiceManager.Bridge_GetStruct("com.sun.star.table.BorderLine")
            ooBorderThick = _ooServiceManager.Bridge_GetStruct("com.sun.star.table.BorderLine")

            Dim Ligne_Donnees As claTableurLigne
            Dim LigneModele As claTableurLigne
            Dim Style_Cellule As claTableurStyle

            With ooBorderThin
                .Color = 0
                .InnerLineWidth = 0
                .OuterLineWidth = 40
                .LineDistance = 0
            End With

            With ooBorderThick
                .Color = 0
                .InnerLineWidth = 0
                .OuterLineWidth = 60
                .LineDistance = 0
            End With

            ' Définition des parties horizontales (des entêtes)
            ooTableBorderEntete = _ooServiceManager.Bridge_GetStruct("com.sun.star.table.TableBorder")
            ' Thick outline with thin inner horizontal and vertical lines, used for header blocks
            ' when inner lines are requested and for the data grid.
            With ooTableBorderEntete
                .TopLine = ooBorderThick
                .IsTopLineValid = True
                .BottomLine = ooBorderThick
                .IsBottomLineValid = True
                .LeftLine = ooBorderThick
                .IsLeftLineValid = True
                .RightLine = ooBorderThick
                .IsRightLineValid = True
                .HorizontalLine = ooBorderThin
                .IsHorizontalLineValid = True
                .VerticalLine = ooBorderThin
                .IsVerticalLineValid = True
            End With

            ' Définition des parties horizontales (des donnees)
            ooTableBorderDonnees = _ooServiceManager.Bridge_GetStruct("com.sun.star.table.TableBorder")
            ' Thick outline with thin inner horizontal lines only. The vertical flag stays unset,
            ' so inner vertical lines keep whatever the range already had.
            With ooTableBorderDonnees
                .TopLine = ooBorderThick
                .IsTopLineValid = True
                .BottomLine = ooBorderThick
                .IsBottomLineValid = True
                .LeftLine = ooBorderThick
                .IsLeftLineValid = True
                .RightLine = ooBorderThick
                .IsRightLineValid = True
                .HorizontalLine = ooBorderThin
                .IsHorizontalLineValid = True
            End With

            ' Définition des parties verticales (entêtes)
            ooTableBorderEntete_Massif = _ooServiceManager.Bridge_GetStruct("com.sun.star.table.TableBorder")
            ' Thick outline and thick inner vertical lines, with no inner horizontal lines, so
            ' stacked column header levels appear as one block per column.
            With ooTableBorderEntete_Massif
                .TopLine = ooBorderThick
                .IsTopLineValid = True
                .BottomLine = ooBorderThick
                .IsBottomLineValid = True
                .LeftLine = ooBorderThick
                .IsLeftLineValid = True
                .RightLine = ooBorderThick
                .IsRightLineValid = True
                .VerticalLine = ooBorderThick
                .IsVerticalLineValid = True
            End With

            ' Choix du format des colonnes (24 ?)

            Format_id_String = OoCalcTools.GetFormatId(_ooBook, "@")

            ' With no data rows only the titles are written; no borders, headers or column widths
            ' are applied.
            If _oDoc.Tab_Donnees.Count = 0 Then
                f_Generer_Titres(_Prem_col_entete_ligne, Format_id_String)
                Return True
            End If

            ' Bordures des entêtes de colonnes
            If _oDoc.Tab_Entetes_Colonnes.Count > 1 Then
                ' Column header borders are applied only when there is more than one column
                ' header. The range runs from the first header row to the row just above the data.
                Adresse_Plage = OoCalcTools.GetRangeText(_Prem_lig_entete_colonne, _Prem_col_tableau, _Prem_lig_tableau - 1, _Dern_col_tableau)

                Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)

                ' Option "1" draws thin inner lines between header cells; otherwise the headers
                ' use the solid variant (Massif for columns, Donnees for rows).
                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    Objet_Cellules.TableBorder = ooTableBorderEntete
                Else
                    Objet_Cellules.TableBorder = ooTableBorderEntete_Massif
                End If
            End If

            ' Bordures des entêtes de lignes
            If _Prem_col_tableau > _Prem_col_entete_ligne Then

                ' Row header block, from the first row header column to the column just left of
                ' the data, across every data row. It exists only when the data does not start in
                ' the row header column.
                Adresse_Plage = OoCalcTools.GetRangeText(
                                        _Prem_lig_tableau,
                                        _Prem_col_entete_ligne,
                                        _Dern_lig_tableau,
                                        _Prem_col_tableau - 1)

                Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
                If _oDoc.Option_Traits_Interieurs_Entetes = "1" Then
                    Objet_Cellules.TableBorder = ooTableBorderEntete
                Else
                    Objet_Cellules.TableBorder = ooTableBorderDonnees
                End If
            End If

            ' Définition de la zone globale où l'on va poser les bordures horizontales et verticales (type "cadrillage" d'une feuille)
            Adresse_Plage = OoCalcTools.GetRangeText(
                                    _Prem_lig_tableau, _Prem_col_tableau,
                                    _Dern_lig_tableau, _Dern_col_tableau)
            ' The data grid gets the thick outline with thin inner lines in both directions.
            Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
            Objet_Cellules.TableBorder = ooTableBorderEntete

            ' Définition des entetes de colonnes
            ' Boucle 1 : les entêtes de colonnes
            ' -----------------------------------

            _Gen_Col = _Prem_col_tableau - 1

            ' _Gen_Col starts one before the first data column, so the first header lands on
            ' _Prem_col_tableau. For example, with data starting in column 3 and 2 header levels
            ' starting at row 4, the first header writes cells C4 and C5.
            For Each claCol As claTableurEntete In _oDoc.Tab_Entetes_Colonnes
                _Gen_Col += 1

                _Phase_Tableur = "Column Header"

                ' On boucle sur les niveaux de regroupement en colonnes ...
                For i As Integer = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Colonne - 1

                    ' Travail sur la Cellule du niveau
                    Cellule_Excel = _ooSheet.GetCellByPosition(_Gen_Col - 1, _Prem_lig_entete_colonne + i - 1)

                    With Cellule_Excel

                        ' Header cells use the text format found above, centred (HoriJustify 2).
                        ' CharWeight 150 is the UNO bold weight and CharPosture 2 is italic.
                        .String = claCol.Text(i) ' <=== IMPORTANT : C'EST ICI QU'IL FAUT ALIMENTER LA CELLULE !! Passez par claCol.Text(i)

                        ' NumberFormat et alignement :
                        .NumberFormat = Format_id_String
                        .HoriJustify = 2 ' => centré

                        ' Style Police :
                        .CharHeight = claCol.HeaderStyle(i).FontSize

                        If claCol.HeaderStyle(i).FontBold Then .CharWeight = 150
                        If claCol.HeaderStyle(i).FontItalic Then .CharPosture = 2

                        ' Couleur de fonds du RESTE de la Cellule
                        .CellBackColor = OoCalcTools.Color_to_Integer(claCol.HeaderStyle(i).BackColor)
                    End With

                Next

                ' Style de la colonne de données, dont on applique le style à toute la colonne!
                _Phase_Tableur = "Column Format"

                ' The column style applies to the whole data column, from the first to the last
                ' data row, before any cell values are written.
                Adresse_Plage = OoCalcTools.GetRangeText(_Prem_lig_tableau, _Gen_Col,
                                                          _Dern_lig_tableau, _Gen_Col
                                          )

                Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)

                With Objet_Cellules
                    ' Records on the column style the data type derived from its format code.
                    ' VertJustify 1 aligns the data to the top of the cell.
                    claCol.CellStyle.DataType = f_Convertir_DataType(claCol.CellStyle.FormatVMC)
                    .NumberFormat = OoCalcTools.GetFormatId(_ooBook, f_Convertir_Format(claCol.CellStyle.FormatVMC))
                    .HoriJustify = f_Convertir_Alignement(claCol.CellStyle.FormatVMC)
                    .VertJustify = 1

                    .CharHeight = claCol.CellStyle.FontSize

                    If claCol.CellStyle.FontBold Then .CharWeight = 150
                    If claCol.CellStyle.FontItalic Then .CharPosture = 2

                    ' The background is set only when it differs from the document default, so
                    ' default cells keep the sheet's own background.
                    If claCol.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then .CellBackColor = OoCalcTools.Color_to_Integer(claCol.CellStyle.BackColor)

                End With

            Next

            ' Définition des entetes de lignes
            ' ---------------------------------
            _Gen_Lig = _Prem_lig_tableau - 1
            ' Row headers are placed like column headers but across levels: level i goes in column
            ' _Prem_col_entete_ligne + i, left-aligned (HoriJustify 1).
            For Each claLig As claTableurEntete In _oDoc.Tab_Entetes_Lignes
                _Gen_Lig += 1
                _Phase_Tableur = "Row Header " & _Gen_Lig

                ' On boucle sur les niveaux de regroupement en lignes ...
                For i As Integer = 0 To _oDoc.Option_Nb_Niveaux_Entetes_Ligne - 1
                    ' Travail sur la Cellule du niveau
                    Cellule_Excel = _ooSheet.GetCellByPosition(_Prem_col_entete_ligne + i - 1, _Gen_Lig - 1)

                    With Cellule_Excel
                        .String = claLig.Text(i) ' <=== IMPORTANT : C'EST ICI QU'IL FAUT ALIMENTER LA CELLULE !! Passez par claLig.Text(i)

                        ' NumberFormat et alignement :
                        .NumberFormat = Format_id_String
                        .HoriJustify = 1 ' => à gauche

                        ' Style Police :
                        .CharHeight = claLig.HeaderStyle(i).FontSize

                        If claLig.HeaderStyle(i).FontBold Then .CharWeight = 150
                        If claLig.HeaderStyle(i).FontItalic Then .CharPosture = 2

                        ' Couleur de fonds du RESTE de la Cellule
                        .CellBackColor = OoCalcTools.Color_to_Integer(claLig.HeaderStyle(i).BackColor)
                    End With
                Next

                ' Style de la ligne de données, appliqué à toute la ligne
                _Phase_Tableur = "Row Format"

                ' Only a non-default background of the row header style is applied, across the
                ' data columns of that row.
                Adresse_Plage = ExcelTools.GetRangeText(_Gen_Lig, _Prem_col_tableau,
                                                         _Gen_Lig, _Dern_col_tableau
                                          )

                Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)

                With Objet_Cellules
                    If claLig.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then .CellBackColor = OoCalcTools.Color_to_Integer(claLig.CellStyle.BackColor)

                End With
            Next

            ' Only the DET line definition is looked up once. When it is absent, Ligne_Donnees
            ' stays Nothing for DET rows and the row style block below is skipped.
            If _oDoc.Dic_Lignes.ContainsKey("DET") Then
                LigneModele = _oDoc.Dic_Lignes("DET")
            Else
                LigneModele = Nothing ' avec lazy ligneDET n'existe pas par defaut!
            End If

            _Gen_Lig = _Prem_lig_tableau - 1

            ' définition des données (lignes DET, TOT et ruptures)
            ' ------------------------------------------------------
            For Each _Gen_LigneDonnees In _oDoc.Tab_Donnees
                ' _Gen_Lig counts data rows from _Prem_lig_tableau in the same order as the row
                ' header loop above. _Gen_IdxCol is the 0-based index into Tab_Entetes_Colonnes.
                _Gen_Lig += 1
                _Gen_IdxRow += 1
                _Gen_IdxCol = -1
                _Gen_Col = -1
                _Gen_Tab_Donnees_Ligne.Clear()

                Cellule_fusionnee = False
                Cellule_Libelle = Nothing

                ' ==============   DEBUT DU TRAITEMENT D'UNE LIGNE DE DONNEES ================

                ' 1) Décomposer le type de ligne de données (1ers caractères de la ligne)
                _Phase_Tableur = "Type Ligne"
                ' The first three characters select the row kind and the rest holds the encoded
                ' cells. An entry shorter than three characters throws here and is handled by the
                ' outer Catch.
                Gen_Donnees_CodeLigne = _Gen_LigneDonnees.Substring(0, 3)
                _Gen_Donnees_Restantes = _Gen_LigneDonnees.Substring(3)
                Select Case Gen_Donnees_CodeLigne

                    ' Detail rows have no label; their first value goes straight to the first data
                    ' column with index 0, and the style range covers only the data columns.
                    Case "DET"
                        ' Ligne DETAIL

                        Ligne_Donnees = LigneModele


                        '  Lignes Donnees
                        ' ---------------
                        ' Cas particulier de la ligne donnees : pseudo fusion des entetes Lignes
                        ' + demarrage des données dès la 1ere colonne

                        _Gen_Col = _Prem_col_tableau - 1
                        Adresse_Plage = OoCalcTools.GetRangeText(_Gen_Lig, _Prem_col_tableau, _Gen_Lig, _Dern_col_tableau)
                        Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)

                    ' Total rows merge every row header column of the row into one label cell. The
                    ' first value decoded is the label, and the following values fill the data
                    ' columns.
                    Case "TOT"
                        ' Ligne TOTAL
                        Ligne_Donnees = _oDoc.Dic_Lignes(Gen_Donnees_CodeLigne)

                        ' Lignes TOTAL
                        ' -------------
                        Adresse_Plage = OoCalcTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne,
                                                              _Gen_Lig, _Prem_col_tableau - 1
                                                  )
                        Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
                        ' Merge(True) joins the range into one cell whose content lives in its
                        ' top-left cell, which is why the label is written to the first header
                        ' column.
                        Objet_Cellules.Merge(True)
                        ' Le fusionner est vital! A ce stade de la conception de _oExcelFeuille, on ne s'explique pas trop pourquoi
                        Cellule_Libelle = _ooSheet.GetCellByPosition(_Prem_col_entete_ligne - 1, _Gen_Lig - 1)
                        ' Counters start two steps back because the label consumes the first
                        ' increment. For example, with data starting in column 3, the label step
                        ' moves _Gen_Col to 2 and _Gen_IdxCol to -1, and the first value then
                        ' lands in column 3 with index 0.
                        Cellule_fusionnee = True

                        ' Les données commencent en deçà de la colonne de titre
                        _Gen_Col = _Prem_col_tableau - 2

                        ' on ajoute un pas de décalage
                        _Gen_IdxCol = -2

                        Adresse_Plage = OoCalcTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne,
                            _Gen_Lig, _Dern_col_tableau
                        )

                        Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
                        ' ======= FIN SECTION de traitement des lignes TOTAL ======

                    Case Else
                        ' Cas des lignes dites RUPTURE (appelé défaut, ou else)

                        Ligne_Donnees = _oDoc.Dic_Lignes(Gen_Donnees_CodeLigne)

                        ' Lignes "RUP...." remplissant les colonnes sur plusieurs colonnes
                        ' -------------------------------------------
                        ' on fusionne les cellules sur le Niveau de la ligne de rupture (level), jusqu'aux colonnes de données
                        Adresse_Plage = OoCalcTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + Ligne_Donnees.Level - 1,
                            _Gen_Lig, _Prem_col_tableau - 1
                        )
                        ' Break rows merge from the column of their level to the last header
                        ' column. For example, with headers from column 1, data from column 4 and
                        ' Level 2, columns 2 to 3 are merged and the label goes in column 2. A
                        ' code absent from Dic_Lignes throws, and the outer Catch handles it.
                        Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
                        Objet_Cellules.Merge(True)

                        ' Le fusionner est vital! A ce stade de la conception de _oExcelFeuille, on ne s'explique pas trop pourquoi
                        Cellule_Libelle = _ooSheet.GetCellByPosition(_Prem_col_entete_ligne + Ligne_Donnees.Level - 2, _Gen_Lig - 1)
                        Cellule_fusionnee = True

                        ' Dans le cas d'une indentation (niveau de ligne > 1), on maquette la ligne
                        If Ligne_Donnees.Level > 1 Then
                            ' Levels above 1 get a thin left border on the label cell.
                            Cellule_Libelle.LeftBorder = ooBorderThin
                        End If


                        ' Les données commencent en deçà de la colonne de titre
                        _Gen_Col = _Prem_col_tableau - 2

                        ' on ajoute un pas de décalage
                        _Gen_IdxCol = -2

                        ' The style range starts at the level column, so the indented part to its
                        ' left keeps the row header styling.
                        Adresse_Plage = OoCalcTools.GetRangeText(_Gen_Lig, _Prem_col_entete_ligne + Ligne_Donnees.Level - 1,
                            _Gen_Lig, _Dern_col_tableau
                        )
                        Objet_Cellules = _ooSheet.getCellRangeByName(Adresse_Plage)
                        ' ======= FIN traitement des lignes de rupture ("RUP") ======

                End Select

                ' Gérer la couleur de fond de ligne APRES le traitement de chacun des types de lignes
                ' (surtout rupture, mais aussi détail et total)

                With Objet_Cellules
                    ' Bold and italic are applied only when the line definition marks its font
                    ' style as changed. The range was chosen by the row kind above.
                    If Ligne_Donnees IsNot Nothing Then
                        If Ligne_Donnees.FontStyleChanged Then
                            If Ligne_Donnees.CellStyle.FontBold Then .CharWeight = 150
                            If Ligne_Donnees.CellStyle.FontItalic Then .CharPosture = 2
                        End If

                        ' Uniquement si la couleur de fond de ligne est autre que celle par defaut
                        If Ligne_Donnees.CellStyle.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then .CellBackColor = OoCalcTools.Color_to_Integer(Ligne_Donnees.CellStyle.BackColor)

                    End If
                End With


                ' 2) Exporter le libelle
                _Phase_Tableur = "Cellules"

                ' The loop depends on f_Decomposer_Valeur_Cellule_Donnees consuming
                ' _Gen_Donnees_Restantes; each pass decodes one value into _Gen_Donnees_Cellule
                ' and moves one column right.
                While _Gen_Donnees_Restantes.Length <> 0

                    _Gen_IdxCol += 1
                    _Gen_Col += 1

                    ' 3) Décomposer l'information Cellule et sa valeur
                    If Not f_Decomposer_Valeur_Cellule_Donnees() Then
                        ' Incomplete data stops the export. The flag keeps the partly filled book
                        ' and the application open when f_Fin_Export runs.
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        _flag_Ouvrir_OpenOffice = True
                        Objet_Cellules = Nothing : Cellule_Libelle = Nothing
                        Return False
                    End If

                    ' The cell options must decode into a style; Nothing is treated like
                    ' incomplete data.
                    Style_Cellule = f_Decomposer_Options_Cellule_Donnees()
                    If Style_Cellule Is Nothing Then
                        f_Message_Export_Demande_Incomplete(p_Dialogue)
                        _flag_Ouvrir_OpenOffice = True
                        Objet_Cellules = Nothing : Cellule_Libelle = Nothing
                        Return False
                    End If

                    ' Only the first value of a merged (TOT or break) row goes into the label
                    ' cell. The flag is then cleared so the remaining values fill the data
                    ' columns.
                    If Cellule_fusionnee Then
                        ' Exporter le libellé d'une fusion de colonnes (c'est aussi valable pour une ligne de rupture)
                        Cellule_Libelle.String = _Gen_Donnees_Cellule

                        'ajout à la liste : mais pas de colonne ajoutée a la dataTable
                        _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)
                        Cellule_fusionnee = False

                    Else
                        ' Exporter une Donnee vers une cellule valeur ou texte

                        Cellule_Excel = _ooSheet.GetCellByPosition(_Gen_Col - 1, _Gen_Lig - 1)

                        ' Ici, on alimente REELLEMENT la cellule avec la valeur calculée auparavant
                        If String.IsNullOrEmpty(_Gen_Donnees_Cellule) Then

                        Else

                            ' Vérifier que _gen_col ne sorte pas du domaine des entetes colonnes (si on reste bien dans la plage de colonnes)
                            If _Gen_IdxCol >= _oDoc.Tab_Entetes_Colonnes.Count Then
                                ' Checked only for non-empty values: a value whose index reaches
                                ' the number of column headers fails the export, while an empty
                                ' value beyond the last column is ignored.
                                f_Message_Export_Trop_Colonnes(p_Dialogue)
                                _flag_Ouvrir_OpenOffice = True
                                Objet_Cellules = Nothing : Cellule_Libelle = Nothing
                                Return False
                            End If

                            ' In mode "D" each cell takes the number format and alignment of its
                            ' own style, overriding the column format set in the header loop.
                            If _oDoc.Option_Mode_Formatage_Donnees = "D" Then
                                Cellule_Excel.NumberFormat = OoCalcTools.GetFormatId(_ooBook, f_Convertir_Format(Style_Cellule.FormatVMC))
                                Cellule_Excel.HoriJustify = f_Convertir_Alignement(Style_Cellule.FormatVMC)
                            End If

                            Select Case Style_Cellule.DataType
                                Case "N" ' Format Nombre
                                    ' Val parses with the period as decimal separator whatever the
                                    ' culture, and returns 0 when the text does not start with a
                                    ' number.
                                    Cellule_Excel.value = Val(_Gen_Donnees_Cellule)

                                Case "D" ' Format Date
                                    ' d'abord tenter de convertir _gen_donnees_cellule en date

                                    If f_Convertir_Date(_Gen_Donnees_Cellule, Valeur_Cellule_Date) Then
                                        ' A converted date is stored as a date value, so the
                                        ' format applied above displays it.
                                        Cellule_Excel.value = Valeur_Cellule_Date
                                    Else
                                        ' A value that cannot be read as a date is written as
                                        ' text, with the text format, instead of being lost.
                                        Cellule_Excel.NumberFormat = Format_id_String
                                        Cellule_Excel.String = _Gen_Donnees_Cellule
                                    End If

                                Case Else ' Format Texte
                                    ' Traitement du format texte pour sortir une eventuelle mise a la ligne
                                    ' Detection du Saut de ligne dans la cellule

                                    If _Gen_Donnees_Cellule.Contains(_ctSautLigne) Then
                                        ' The separator constant becomes a line feed so Calc shows
                                        ' a line break inside the cell, and that column's width is
                                        ' set to 255.
                                        _ooColumns.getByIndex(_Gen_Col - 1).Width = 255
                                        _Gen_Donnees_Cellule = _Gen_Donnees_Cellule.Replace(_ctSautLigne, vbLf)

                                    End If
                                    Cellule_Excel.String = _Gen_Donnees_Cellule

                            End Select

                        End If

                        ' Traitement de la couleur de police et de la couleur de fond
                        If _oDoc.Option_Mode_Colorisation_Donnees = "D" Then

                            ' Per-cell colours apply only to cells within the header range, and
                            ' only when they differ from the document's default background and
                            ' text colours.
                            If _Gen_IdxCol < _oDoc.Tab_Entetes_Colonnes.Count Then
                                If Style_Cellule.BackColor.ToArgb <> _oDoc.CouleurDefaut_FondCellule_Argb Then
                                    Cellule_Excel.CellBackColor = OoCalcTools.Color_to_Integer(Style_Cellule.BackColor)
                                End If

                                If Style_Cellule.FontColor.ToArgb <> _oDoc.CouleurDefaut_TexteCellule_Argb Then
                                    Cellule_Excel.CharColor = OoCalcTools.Color_to_Integer(Style_Cellule.FontColor)
                                End If
                            End If
                        End If

                        ' Empty cells are recorded as well, so _Gen_Tab_Donnees_Ligne keeps one
                        ' entry per decoded data value in column order (the label of a merged row
                        ' is added above).
                        _Gen_Tab_Donnees_Ligne.Add(_Gen_Donnees_Cellule)

                    End If

                End While

            Next


            ' Paramétrages colonnes
            ' ---------------------

            ' Largeur PREMIERE colonne


            _Phase_Tableur = "Set width Column oo 1"
            ' The first sheet column always gets width 500 (5 mm), whatever its content.
            _ooColumns.getByIndex(0).Width = 500

            ' With more than one row header, every column from the first row header column to the
            ' last data column is auto-fitted.
            If _oDoc.Tab_Entetes_Lignes.Count > 1 Then
                _Phase_Tableur = "Autofit Column"

                For _Gen_Col = _Prem_col_entete_ligne To _Dern_col_tableau
                    _ooColumns.getByIndex(_Gen_Col - 1).OptimalWidth = True
                Next

            ElseIf _Prem_col_tableau > _Prem_col_entete_ligne Then
                ' With several row header columns, all but the last get a fixed width of 1000 (1
                ' cm). Auto-fit then starts at the last header column and runs to the last data
                ' column.
                If _Prem_col_tableau - _Prem_col_entete_ligne > 1 Then
                    _Phase_Tableur = "Set width Column"

                    For _Gen_Col = _Prem_col_entete_ligne To _Prem_col_tableau - 2
                        _ooColumns.getByIndex(_Gen_Col - 1).Width = 1000
                    Next
                End If

                _Phase_Tableur = "Autofit Column"

                For _Gen_Col = _Prem_col_tableau - 1 To _Dern_col_tableau
                    _ooColumns.getByIndex(_Gen_Col - 1).OptimalWidth = True
                Next

            Else
                _Phase_Tableur = "Autofit Column"

                ' With no row header columns only the data columns are auto-fitted.
                For _Gen_Col = _Prem_col_tableau To _Dern_col_tableau
                    _ooColumns.getByIndex(_Gen_Col - 1).OptimalWidth = True
                Next

            End If

            ' ------- Génération des titres en dehors  ---------------
            f_Generer_Titres(_Prem_col_entete_ligne, Format_id_String)

            ' Titles are written after the widths are set. The local COM references are then
            ' dropped; their release is left to the runtime.
            Objet_Cellules = Nothing : Cellule_Excel = Nothing : Cellule_Libelle = Nothing


        Catch ex As Exception
            ' Any COM or data error ends generation here. The flag keeps the application open and
            ' f_Fin_Export unlocks the book.
            f_Message_Export_Exception(p_Dialogue, ex)
            _flag_Ouvrir_OpenOffice = True
            Objet_Cellules = Nothing : Cellule_Excel = Nothing : Cellule_Libelle = Nothing
            Return False
        End Try

        Return True


    End Function

    ''' <summary>
    ''' Writes each title on its own row starting at the top of the sheet. The first title goes in
    ''' the first row header column and the others one column to the right, left-aligned, unwrapped,
    ''' in text format and in the title's font colour.
    ''' </summary>
    Private Sub f_Generer_Titres(ByVal p_prem_col_entete_ligne As Integer, ByVal p_FormatId_String As Integer)
        Dim gen_lig As Integer

        Dim gen_col As Integer

        Dim idx_ligne_titre As Integer = 0

        Dim Cellule_Excel As Object

        _Phase_Tableur = "Title"
        gen_lig = 0
        gen_col = p_prem_col_entete_ligne - 1
        For Each claTitre As claTableurTitre In _oDoc.Tab_Titres
            gen_lig += 1
            idx_ligne_titre += 1

            ' For example, with the row header column at 2, title 1 goes in B1, title 2 in C2 and
            ' title 3 in C3.
            If idx_ligne_titre = 1 Then
                gen_col = p_prem_col_entete_ligne
            Else
                gen_col = p_prem_col_entete_ligne + 1
            End If


            Cellule_Excel = _ooSheet.GetCellByPosition(gen_col - 1, gen_lig - 1)
            With Cellule_Excel
                .String = claTitre.Text

                .NumberFormat = p_FormatId_String

                ' Style Police :
                .CharHeight = claTitre.Style.FontSize

                If claTitre.Style.FontItalic Then .CharPosture = 2
                If claTitre.Style.FontBold Then .CharWeight = 150
                .CharColor = OoCalcTools.Color_to_Integer(claTitre.Style.FontColor)
                .IsTextWrapped = False
                .HoriJustify = 1 ' => à gauche
            End With
        Next
        Cellule_Excel = Nothing
    End Sub

    ''' <summary>
    ''' Turns a style code (a letter followed by options) into a Calc number format string. Empty,
    ''' "S" and unknown codes give "", and "F" without options also gives "". Separators come from
    ''' the culture captured in the constructor.
    ''' </summary>
    Private Function f_Convertir_Format(ByVal p_CodeVMC As String) As String


        Dim _Resultat As String = ""
        Dim _code_format As String = ""
        Dim _format As String = ""
        Dim _syntaxe_decimales As String = ""
        Dim _nb_decimales As Integer = 0
        Dim _suffixe_ooc_devise As String = ""

        If p_CodeVMC.Length = 0 Then Return _Resultat

        _code_format = p_CodeVMC.Substring(0, 1).ToUpper
        If p_CodeVMC.Length > 1 Then _format = p_CodeVMC.Substring(1)

        Select Case _code_format
            Case "S"   ' Standard
                _Resultat = ""


            Case "N"    ' Nombre

                ' For example, "N2" with comma decimals and space grouping gives "# ##0,00;[RED]-#
                ' ##0,00;0,00" (positive, red negative, zero). "N" alone gives no decimal part.
                If _format.Length > 0 Then _nb_decimales = CInt(Val(_format))
                If _nb_decimales > 0 Then _syntaxe_decimales = _PointDecimal & StrDup(_nb_decimales, "0")

                _Resultat = "#" & _SepMilliers & "##0" & _syntaxe_decimales & ";"
                _Resultat &= "[" & _FormatCouleurNegatif & "]"
                _Resultat &= "-#" & _SepMilliers & "##0" & _syntaxe_decimales & ";" & "0" & _syntaxe_decimales

            Case "M"    ' Monnaie
                ' Devise par defaut en Euro et 2 décimales
                If _format.Length > 1 Then
                    ' With two or more option characters, the first gives the decimals and the
                    ' rest the currency symbol; for example, "M2USD" gives 2 decimals and the
                    ' suffix "\ [$USD]".
                    _nb_decimales = CInt(Val(_format.Substring(0, 1)))
                    _suffixe_ooc_devise = "\ [$" & _format.Substring(1) & "]"
                ElseIf _format.Length = 1 Then
                    _nb_decimales = CInt(Val(_format))
                    ' A single option character gives only the decimals, and the euro symbol is
                    ' kept.
                    _suffixe_ooc_devise = "\ [$€]"
                Else
                    ' "M" alone means 2 decimals in euro.
                    _nb_decimales = 2
                    _suffixe_ooc_devise = "\ [$€]"
                End If
                If _nb_decimales > 0 Then _syntaxe_decimales = _PointDecimal & StrDup(_nb_decimales, "0")


                _Resultat = "#" & _SepMilliers & "##0" & _syntaxe_decimales & _suffixe_ooc_devise & ";"
                _Resultat &= "[" & _FormatCouleurNegatif & "]"
                _Resultat &= "-#" & _SepMilliers & "##0" & _syntaxe_decimales & _suffixe_ooc_devise & ";0" & _syntaxe_decimales & _suffixe_ooc_devise


            Case "P"    ' Pourcentage
                If _format.Length > 0 Then _nb_decimales = CInt(Val(_format))
                If _nb_decimales > 0 Then _syntaxe_decimales = _PointDecimal & StrDup(_nb_decimales, "0")


                _Resultat = "0" & _syntaxe_decimales & "%;"
                _Resultat &= "[" & _FormatCouleurNegatif & "]"
                _Resultat &= "-0" & _syntaxe_decimales & "%;0" & _syntaxe_decimales & "%"

            Case "D"    ' Date
                If _format.Length > 0 Then
                    ' The pattern after "D" is used as given, except that the d, m and y letters
                    ' are replaced by the user's Calc settings when these differ from the plain
                    ' letters.
                    _Resultat = _format

                    ' On prend les réglages par défaut de l'utilisateur
                    If Not _oBag.UserGlobalSettings.OpenOffice_Format_Jour = "d" Then _Resultat = _Resultat.Replace("d", _oBag.UserGlobalSettings.OpenOffice_Format_Jour)
                    If Not _oBag.UserGlobalSettings.OpenOffice_Format_Mois = "m" Then _Resultat = _Resultat.Replace("m", _oBag.UserGlobalSettings.OpenOffice_Format_Mois)
                    If Not _oBag.UserGlobalSettings.OpenOffice_Format_Annee = "y" Then _Resultat = _Resultat.Replace("y", _oBag.UserGlobalSettings.OpenOffice_Format_Annee)

                Else
                    ' "D" with no pattern takes the user's default date format.
                    _Resultat = _oBag.UserGlobalSettings.OpenOffice_Format_DateDefaut
                End If

            Case "T"    ' Texte séquence de saisie ou zone de saisie
                ' "@" is the text format, the same code used for all header and title cells.
                _Resultat = "@"

            Case "F"    ' Format automatique ou personnalisé
                ' "F" passes its options through unchanged as a custom format.
                If _format.Length > 0 Then _Resultat = _format

            Case Else
                _Resultat = ""
        End Select

        Return _Resultat

    End Function

    ''' <summary>
    ''' Maps the first letter of the style code to a UNO horizontal alignment: 1 is left and 3 is
    ''' right. Numeric kinds (N, M, P, F) go right; S, D, T, an empty code and any unknown letter go
    ''' left.
    ''' </summary>
    Private Function f_Convertir_Alignement(ByVal p_CodeVMC As String) As Integer
        Dim _Resultat As Integer = 1
        Dim _code_format As String = "S"

        If p_CodeVMC.Length = 0 Then Return _Resultat
        _code_format = p_CodeVMC.Substring(0, 1).ToUpper

        Select Case _code_format

            Case "S" ' Standard
                _Resultat = 1 ' gauche

            Case "N" ' Nombre
                _Resultat = 3 ' droite!

            Case "M" ' Monnaie
                _Resultat = 3 ' droite!

            Case "P" ' Pourcentage
                _Resultat = 3 ' droite!

            Case "D" ' Date
                _Resultat = 1 ' gauche (gauche=1, droite=3)

            Case "T" ' Texte séquence de saisie ou zone de saisie
                _Resultat = 1 ' gauche (gauche=1, droite=3)

            Case "F" ' Format automatique ou personnalisé
                _Resultat = 3 ' droite!

        End Select

        ' Unknown letters match no Case and keep the initial value 1 (left).
        Return _Resultat
    End Function

End Class
