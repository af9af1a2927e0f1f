Imports Microsoft.Win32

''' <summary>
''' Session de l'utilisateur.
''' </summary>
Public NotInheritable Class SystemTools

    ''' <summary>
    ''' True quand l'utilisateur travaille dans une session distante (SESSIONNAME renseigné et autre
    ''' que "Console") ou dans plus d'une session (ce programme lancé par lui dans une autre session).
    ''' </summary>
    Public Shared Function MultiSession() As Boolean
        If Session_Distante() Then Return True
        Dim lMoi As Process = Process.GetCurrentProcess
        Return Process.GetProcessesByName(lMoi.ProcessName).Any(Function(p) p.SessionId <> lMoi.SessionId)
    End Function

    Friend Shared Function Session_Distante() As Boolean
        Dim lNom As String = Environment.GetEnvironmentVariable("SESSIONNAME")
        Return Not String.IsNullOrEmpty(lNom) AndAlso Not lNom.StartsWith("Console", StringComparison.OrdinalIgnoreCase)
    End Function

End Class

''' <summary>
''' Dates à la minute (secondes et fractions mises à zéro).
''' </summary>
Public NotInheritable Class DateTimeTools

    Public Shared Function NowInMinutes() As Date
        Return DateTimeInMinutes(Now)
    End Function

    Public Shared Function DateTimeInMinutes(ByVal p_Date As Date) As Date
        Return New Date(p_Date.Year, p_Date.Month, p_Date.Day, p_Date.Hour, p_Date.Minute, 0, p_Date.Kind)
    End Function

End Class

Public NotInheritable Class StringTools

    ''' <summary>
    ''' Compare deux versions "2.0.5" partie par partie (une partie non numérique vaut 0) et rend le
    ''' signe de p_Version2 - p_Version1 : &lt; 0 quand p_Version1 est plus récente, 0 quand elles sont
    ''' égales, &gt; 0 quand p_Version2 est plus récente. p_Niveau &gt; 0 limite la comparaison à ce nombre
    ''' de parties (0 = toutes).
    ''' </summary>
    Public Shared Function Comparer_Versions(ByVal p_Version1 As String, ByVal p_Version2 As String, ByVal p_Niveau As Integer) As Integer
        Dim lV1 As String() = If(p_Version1, "").Split("."c)
        Dim lV2 As String() = If(p_Version2, "").Split("."c)
        Dim lNb As Integer = Math.Max(lV1.Length, lV2.Length)
        If p_Niveau > 0 Then lNb = Math.Min(lNb, p_Niveau)
        For i As Integer = 0 To lNb - 1
            Dim lP1, lP2 As Integer
            If i >= lV1.Length OrElse Not Integer.TryParse(lV1(i), lP1) Then lP1 = 0
            If i >= lV2.Length OrElse Not Integer.TryParse(lV2(i), lP2) Then lP2 = 0
            If lP1 <> lP2 Then Return Math.Sign(lP2 - lP1)
        Next
        Return 0
    End Function

End Class

''' <summary>
''' Adresses de cellules Excel (lignes et colonnes à partir de 1).
''' </summary>
Public NotInheritable Class ExcelTools

    ''' <summary>
    ''' Plage "B4:C4" de la cellule (ligne 1, colonne 1) à la cellule (ligne 2, colonne 2).
    ''' </summary>
    Public Shared Function GetRangeText(ByVal p_Ligne1 As Integer, ByVal p_Colonne1 As Integer, ByVal p_Ligne2 As Integer, ByVal p_Colonne2 As Integer) As String
        Return ColumnNumber_2_Letter(p_Colonne1) & p_Ligne1 & ":" & ColumnNumber_2_Letter(p_Colonne2) & p_Ligne2
    End Function

    ''' <summary>
    ''' Lettres de la colonne : 1 -> "A", 27 -> "AA" ; "" pour un numéro inférieur à 1.
    ''' </summary>
    Public Shared Function ColumnNumber_2_Letter(ByVal p_Colonne As Integer) As String
        Dim lLettres As String = ""
        Do While p_Colonne > 0
            lLettres = ChrW(AscW("A"c) + (p_Colonne - 1) Mod 26) & lLettres
            p_Colonne = (p_Colonne - 1) \ 26
        Loop
        Return lLettres
    End Function

End Class

''' <summary>
''' Outils de l'export OpenOffice Calc (objets liés tardivement).
''' </summary>
Public NotInheritable Class OoCalcTools

    Private Shared _Locale As Object

    ''' <summary>
    ''' Plage "B4:C4", comme ExcelTools.GetRangeText (lignes et colonnes à partir de 1).
    ''' </summary>
    Public Shared Function GetRangeText(ByVal p_Ligne1 As Integer, ByVal p_Colonne1 As Integer, ByVal p_Ligne2 As Integer, ByVal p_Colonne2 As Integer) As String
        Return ExcelTools.GetRangeText(p_Ligne1, p_Colonne1, p_Ligne2, p_Colonne2)
    End Function

    ''' <summary>
    ''' Numéro du format de nombre p_Format dans le classeur : book.getNumberFormats().queryKey(format,
    ''' locale, False), ajouté par addNew(format, locale) quand il vaut -1. La locale (vide = celle
    ''' du document) est une structure com.sun.star.lang.Locale du gestionnaire de services.
    ''' </summary>
    Public Shared Function GetFormatId(ByVal p_Book As Object, ByVal p_Format As String) As Integer
        If _Locale Is Nothing Then _Locale = CreateObject("com.sun.star.ServiceManager").Bridge_GetStruct("com.sun.star.lang.Locale")
        Dim lFormats As Object = p_Book.getNumberFormats()
        Dim lId As Integer = CInt(lFormats.queryKey(p_Format, _Locale, False))
        If lId = -1 Then lId = CInt(lFormats.addNew(p_Format, _Locale))
        Return lId
    End Function

    ''' <summary>
    ''' Couleur Calc : 0xRRGGBB.
    ''' </summary>
    Public Shared Function Color_to_Integer(ByVal p_Couleur As Color) As Integer
        Return (CInt(p_Couleur.R) << 16) Or (CInt(p_Couleur.G) << 8) Or p_Couleur.B
    End Function

End Class

''' <summary>
''' Lecture du registre (sous Mono, le registre propre à Mono).
''' </summary>
Public Class ClaRegistryBase

    ''' <summary>
    ''' La valeur p_Nom de la clé p_Cle sous p_Racine, ou p_Defaut quand la clé ou la valeur manque.
    ''' </summary>
    Public Function ReadValue(ByVal p_Racine As RegistryKey, ByVal p_Cle As String, ByVal p_Nom As String, ByVal p_Defaut As String) As String
        Using lCle As RegistryKey = p_Racine.OpenSubKey(p_Cle)
            If lCle Is Nothing Then Return p_Defaut
            Dim lValeur As Object = lCle.GetValue(p_Nom)
            Return If(lValeur Is Nothing, p_Defaut, lValeur.ToString)
        End Using
    End Function

End Class

''' <summary>
''' Les imprimantes installées, telles que System.Drawing.Printing les liste (sous Mono : CUPS).
''' </summary>
Public Class claPrinters

    Public Class Printer
        Public Property Name As String = ""
        Public Property DriverName As String = ""
        Public Property PortName As String = ""
    End Class

    ''' <summary>
    ''' L'imprimante de ce nom (casse ignorée), Nothing quand elle n'est pas installée. Le pilote et
    ''' le port ne sont pas exposés par System.Drawing.Printing : DriverName et PortName restent
    ''' vides.
    ''' </summary>
    Public Function FindPrinter(ByVal p_Nom As String) As Printer
        For Each lNom As String In Printing.PrinterSettings.InstalledPrinters
            If String.Equals(lNom, p_Nom, StringComparison.OrdinalIgnoreCase) Then Return New Printer With {.Name = lNom}
        Next
        Return Nothing
    End Function

End Class
