Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Spreadsheet export over the protocol (requests 100-199, then the deferred 101) as the program's
''' server (claServeurVMC) runs it for a client: the OpenXML file, and Excel and OpenOffice Calc
''' through their stand-ins (stubs/ExcelStandIn, stubs/OoCalcStandIn, beside the program).
''' </summary>
Public Class TableurTests

    ''' <summary>
    ''' The worked sequence: a title, two columns (text, number with 2 decimals), two data lines.
    ''' </summary>
    Private Shared ReadOnly _Sequence As String() = {
        "03020100NEW",
        "0302010210C0C",
        "0302010512G00014Rapport ventes",
        "03020115D00007Produit01TN00",
        "03020115D00007Montant02N2N00",
        "03020130DET06Chaise0512.50",
        "03020130DET05Table06199.90"}

    ''' <summary>
    ''' Sends each request line to the server, exporting with p_Logiciel into p_Repertoire, and returns
    ''' the replies. A last test request (000) is answered only once the deferred export of 101 has run.
    ''' </summary>
    Private Shared Function Envoyer(ByVal p_Logiciel As DranoNex.eLogiciel, ByVal p_Repertoire As String, ByVal ParamArray p_Demandes As String()) As List(Of String)
        ' The relay is off, so the server carries out the export itself rather than handing
        ' requests 100-199 to a workstation.
        Dim lBag As New DranoNex.claBag
        lBag.UserGlobalSettings.Tableur_Relais = False
        lBag.UserGlobalSettings.Tableur_Logiciel = p_Logiciel
        lBag.UserGlobalSettings.Tableur_Output_Directory = p_Repertoire
        ' The appended 03020000 goes last on the same connection, so its reply, and this method's
        ' return, wait for the deferred export of 101. Its OK reply is part of the list the tests
        ' check.
        Return Interroger(lBag, p_Demandes.Concat({"03020000"}).ToArray)
    End Function

    Private Shared Function Repertoire_Vide(ByVal p_Nom As String) As String
        Dim lRepertoire As String = Path.Combine(Path.GetTempPath(), p_Nom)
        ' Removes what an earlier run left but does not recreate the folder, so a workbook found
        ' there afterwards comes from this export.
        If Directory.Exists(lRepertoire) Then Directory.Delete(lRepertoire, True)
        Return lRepertoire
    End Function

    <Fact>
    Public Sub Export_OpenXML_Fichier_Xlsx()
        Dim lRepertoire As String = Repertoire_Vide("DranoNex.Tests.OpenXML")
        ' 195 asks for an XLSX file named by the length-prefixed Ventes, and the test expects
        ' ventes.xlsx, in lower case.
        Dim lReponses As List(Of String) = Envoyer(DranoNex.eLogiciel.Excel, lRepertoire, _Sequence.Concat({"03020195XLSX06Ventes", "03020101QUIT"}).ToArray)
        Assert.All(lReponses, Sub(r) Assert.Equal("0OK_000#" & vbCrLf, r))
        ' Layout traced from the sequence: title in B1, column headings on row 4 from column B,
        ' and the data lines Chaise and Table on rows 5 and 6.
        Using lClasseur As New XLWorkbook(Path.Combine(lRepertoire, "ventes.xlsx"))
            Dim lFeuille As IXLWorksheet = lClasseur.Worksheet("Export")
            Assert.Equal("Rapport ventes", lFeuille.Cell("B1").GetString())
            Assert.Equal("Produit", lFeuille.Cell("B4").GetString())
            Assert.Equal("Montant", lFeuille.Cell("C4").GetString())
            Assert.Equal("Table", lFeuille.Cell("B6").GetString())
            Assert.Equal(12.5, lFeuille.Cell("C5").GetDouble())
            Assert.Equal(199.9, lFeuille.Cell("C6").GetDouble())
            ' The Montant column was declared with two decimals, which gives this format with
            ' negatives in red.
            Assert.Equal("#,##0.00;[Red]-#,##0.00;0.00", lFeuille.Cell("C6").Style.NumberFormat.Format)
        End Using
    End Sub

    <Fact>
    Public Sub Export_OpenXML_Format_Par_Cellule_Texte()
        ' Formats given with each data cell (mode "D"): "0012" under the text format S stays text.
        Dim lRepertoire As String = Repertoire_Vide("DranoNex.Tests.OpenXML.D")
        ' 10D0C instead of 10C0C switches on per-cell formats. The data request carries the value
        ' 0012 behind its length 04, then the format S behind 01.
        Dim lReponses As List(Of String) = Envoyer(DranoNex.eLogiciel.Excel, lRepertoire, "03020100NEW", "0302010210D0C",
                                                   "03020115D00004Code01TN00", "03020130DET04001201S", "03020195XLSX04code", "03020101QUIT")
        Assert.All(lReponses, Sub(r) Assert.Equal("0OK_000#" & vbCrLf, r))
        Using lClasseur As New XLWorkbook(Path.Combine(lRepertoire, "code.xlsx"))
            Dim lCellule As IXLCell = lClasseur.Worksheet("Export").Cell("B4")
            ' Because the cell is stored as text, its leading zeros survive.
            Assert.Equal(XLDataType.Text, lCellule.DataType)
            Assert.Equal("0012", lCellule.GetString())
        End Using
    End Sub

    <Fact>
    Public Sub Export_Excel_Stand_In()
        Dim lFichier As String = Path.Combine(Path.GetTempPath(), "ExcelStandIn", "Classeur1.txt")
        If File.Exists(lFichier) Then File.Delete(lFichier)
        Dim lReponses As List(Of String) = Envoyer(DranoNex.eLogiciel.Excel, "", _Sequence.Concat({"03020101AFF"}).ToArray)
        Assert.All(lReponses, Sub(r) Assert.Equal("0OK_000#" & vbCrLf, r))
        Dim lLignes As String() = File.ReadAllLines(lFichier)
        Assert.Equal("[Export]", lLignes(0))
        Assert.Contains("B1" & vbTab & "Rapport ventes" & vbTab & "@", lLignes)
        Assert.Contains("C4" & vbTab & "Montant" & vbTab & "@", lLignes)
        Assert.Contains("B5" & vbTab & "Chaise" & vbTab & "@", lLignes)
        ' Text cells carry the format @ and numbers a format starting with #. The value 199.90 is
        ' written as 199.9.
        Assert.Contains(lLignes, Function(l) l.StartsWith("C6" & vbTab & "199.9" & vbTab & "#"))
    End Sub

    <Fact>
    Public Sub Export_OoCalc_Stand_In()
        Dim lFichier As String = Path.Combine(Path.GetTempPath(), "OoCalcStandIn", "SansNom1.txt")
        If File.Exists(lFichier) Then File.Delete(lFichier)
        Dim lReponses As List(Of String) = Envoyer(DranoNex.eLogiciel.OpenOfficeCalc, "", _Sequence.Concat({"03020101AFF"}).ToArray)
        Assert.All(lReponses, Sub(r) Assert.Equal("0OK_000#" & vbCrLf, r))
        Dim lLignes As String() = File.ReadAllLines(lFichier)
        Assert.Equal("[Export]", lLignes(0))
        Assert.Contains("B1" & vbTab & "Rapport ventes" & vbTab & "@", lLignes)
        Assert.Contains("B4" & vbTab & "Produit" & vbTab & "@", lLignes)
        Assert.Contains("B6" & vbTab & "Table" & vbTab & "@", lLignes)
        Assert.Contains(lLignes, Function(l) l.StartsWith("C5" & vbTab & "12.5" & vbTab & "#"))
    End Sub

    <Fact>
    Public Sub Export_Requetes_En_Erreur()
        ' 102 before any 100 gives 3001, and an unknown keyword after 100 gives 3004. NEW then
        ' succeeds, while 150, unknown within 100-199, gives the generic 603. The reply to the
        ' appended 000 is not checked.
        Dim lReponses As List(Of String) = Envoyer(DranoNex.eLogiciel.Excel, "", "0302010210C0C", "03020100NOUVEAU", "03020100NEW", "03020150")
        Assert.StartsWith("ERROR_3001 ", lReponses(0))
        Assert.StartsWith("ERROR_3004 ", lReponses(1))
        Assert.Equal("0OK_000#" & vbCrLf, lReponses(2))
        Assert.StartsWith("ERROR_603 ", lReponses(3))
    End Sub

End Class
