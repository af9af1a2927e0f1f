Imports System.IO

''' <summary>
''' Classe parente ancêtre des classes d'export VMC
''' </summary>
''' <remarks></remarks>
Public MustInherit Class claTableurExport

    ''' <summary>
    ''' Set in the constructor from the bag; the derived export reads the document, the settings and
    ''' the localisation only through these fields.
    ''' </summary>
    Friend _oBag As claBag
    Friend _oLocal As CalreVo.Kernel.ClaLocalisation
    Friend _oServeurVMC As claServeurVMC
    Friend _oGlobalSettings As claGlobalSettings
    Friend _oDoc As claTableurDoc
    Friend _Nom_Tableur As String = ""
    ''' <summary>
    ''' _PointDecimal, _SepMilliers and _FormatCouleurNegatif must be assigned before
    ''' f_Convertir_Format_Excel handles N, M or P codes. A Nothing _FormatCouleurNegatif makes its
    ''' .Length call throw.
    ''' </summary>
    Friend _PointDecimal As String
    Friend _SepMilliers As String
    Friend _FormatCouleurNegatif As String
    ''' <summary>
    ''' When True, date formats are turned back into plain d, m and y tokens after the user tokens
    ''' have been applied.
    ''' </summary>
    Friend _flag_FormatDateInvariant As Boolean

    ' Pour la génération du tableau : 
    Friend _Gen_IdxRow As Integer = 0 ' Index de la ligne d'entrée en cours d'export
    Friend _Gen_IdxCol As Integer = 0 ' Index de la colonne d'entrée en cours d'export
    Friend _Gen_Lig As Integer = 0 ' Index de la ligne de sortie en cours d'export
    Friend _Gen_Col As Integer = 0 ' Index de la colonne de sortie en cours d'export
    Friend _Gen_LigneDonnees As String = "" ' Ligne brut de données en cours de traitement
    Friend _Gen_Donnees_Restantes As String = "" ' Données restant à traiter dans la ligne en cours (par exemple valeur + style)
    Friend _Gen_Donnees_Cellule As String = "" ' Donnée de cellule en cours de traitement
    Friend _Gen_Tab_Donnees_Ligne As New List(Of String) ' Tableau des données de la ligne de l'image en cours de traitement, chaque case stocke une cellule


    Friend _Prem_col_tableau As Integer ' numéro de la 1ère colonne du tableau (entêtes de colonne) - incluant les entêtes de ligne et les colonnes de totaux
    Friend _Dern_col_tableau As Integer ' numéro de la dernière colonne du tableau
    Friend _Prem_lig_tableau As Integer ' numéro de la première ligne du tableau (entêtes de ligne)
    Friend _Dern_lig_tableau As Integer ' numéro de la dernière ligne du tableau

    Friend _Prem_col_entete_ligne As Integer ' numéro de la première colonne d'entête de ligne (niveau le plus vers la gauche)
    Friend _Prem_lig_entete_colonne As Integer ' numéro de la 1ère ligne d'entêtes de colonne

    Friend _Phase_Tableur As String = ""

    Friend Const _ctSautLigne As String = "&CR"

    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _oDoc = _oBag.DocTableur
        _oServeurVMC = p_Serveur
    End Sub

    ReadOnly Property Nom_Tableur() As String
        Get
            Return _Nom_Tableur
        End Get
    End Property

    ''' <summary>
    ''' Cette regénère l'image et enregistre le fichier dans le répertoire cible
    ''' </summary>
    ''' <param name="p_Dialogue"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Exporter(ByRef p_Dialogue As claDialogue)

    End Sub

    ''' <summary>
    ''' Ouvre le fichier correspondant a l'option demandée (selon l'extension)
    ''' </summary>
    ''' <param name="p_Dialogue"></param>
    ''' <remarks></remarks>
    Public Overridable Sub Ouvrir_Fichier(ByRef p_Dialogue As claDialogue)

    End Sub

    ''' <summary>
    ''' Traduit le code datatype VMC en valeur datatype compatible Excel
    ''' </summary>
    ''' <param name="p_CodeVMC"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Convertir_DataType(ByVal p_CodeVMC As String) As String

        ' An empty code, an unknown first letter, "S" (text) and "T" give "T". Only "D" gives "D",
        ' and every other listed letter gives "N".
        Dim d_Resultat As String = "T" ' type par défaut
        Dim d_CodeTypeVMC As String = "S" ' type de donnée VMC

        If p_CodeVMC.Length = 0 Then Return d_Resultat

        ' Only the first character decides the type, without regard to case. Any parameters after
        ' it are ignored here.
        d_CodeTypeVMC = p_CodeVMC.Substring(0, 1).ToUpper

        Select Case d_CodeTypeVMC
            Case "S" ' Texte
                d_Resultat = "T"
            Case "N" 'Numérique
                d_Resultat = "N"
            Case "M" 'Monétaire
                d_Resultat = "N"
            Case "P" 'Pourcentage
                d_Resultat = "N"
            Case "D" ' Date
                d_Resultat = "D"
            Case "T" ' Heure
                d_Resultat = "T"
            Case "F" 'Format
                d_Resultat = "N"

        End Select

        Return d_Resultat

    End Function


    ''' <summary>
    ''' Initialise les compteurs d'export / Génération du tableau
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub f_Initialiser_Generation_Tableau()
        ' A value of -1 means no input row or column has been processed yet.
        ' f_Formater_Message_Trace adds 1, so it then reports row 0 and column 0.
        _Gen_IdxRow = -1
        _Gen_IdxCol = -1

        _Gen_Lig = -1
        _Gen_Col = -1

        _Gen_LigneDonnees = ""
        _Gen_Donnees_Cellule = ""
        _Gen_Donnees_Restantes = ""
        _Gen_Tab_Donnees_Ligne = New List(Of String)

        ' Sheet layout. For example, with 2 titles, 2 row-header levels, 1 total column, 3
        ' column-header levels, 12 columns and 40 data rows: header row 5, first table column 5,
        ' first data row 8, last column 16, last row 47.
        _Prem_col_entete_ligne = 2
        _Prem_lig_entete_colonne = _oDoc.Tab_Titres.Count + 3
        _Prem_col_tableau = _Prem_col_entete_ligne + _oDoc.Option_Nb_Niveaux_Entetes_Ligne + _oDoc.Max_Lignes_Totaux

        _Prem_lig_tableau = _Prem_lig_entete_colonne + _oDoc.Option_Nb_Niveaux_Entetes_Colonne

        ' Max(...,1) keeps the last column and row at or after the first ones even when there are
        ' no columns or data rows.
        _Dern_col_tableau = _Prem_col_tableau + System.Math.Max(_oDoc.Tab_Entetes_Colonnes.Count, 1) - 1
        _Dern_lig_tableau = _Prem_lig_tableau + System.Math.Max(_oDoc.Tab_Donnees.Count, 1) - 1

    End Sub

    ''' <summary>
    ''' Conversion d'une couleur RGB en code couleur VB
    ''' </summary>
    ''' <param name="p_Color"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function f_Convertir_Color_to_RGB(ByVal p_Color As Drawing.Color) As Integer
        ' RGB packs red + green*256 + blue*65536 and drops alpha. Pure red gives 255 and pure blue
        ' gives 16711680.
        Return RGB(p_Color.R, p_Color.G, p_Color.B)
    End Function

    ''' <summary>
    ''' Traduit un code format VMC en format Excel
    ''' </summary>
    ''' <param name="p_CodeVMC"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Convertir_Format_Excel(ByVal p_CodeVMC As String) As String

        Dim d_CodeTypeVMC As String = "" ' type de donnée VMC
        Dim d_Format As String = "" ' Résultat format Excel retourné
        Dim d_Parametres As String = "" ' String contenant les paramètres du format VMC
        Dim d_Decimales As String = ""
        Dim d_Nb_Decimales As Integer = 0
        Dim d_Suffix As String = ""

        ' An empty code gives an empty format string, not "general".
        If p_CodeVMC.Length = 0 Then Return d_Format


        d_CodeTypeVMC = p_CodeVMC.Substring(0, 1).ToUpper

        If p_CodeVMC.Length > 1 Then
            ' Everything after the type letter is the parameter string, for example "2" in "N2".
            d_Parametres = p_CodeVMC.Substring(1)
        End If
        Select Case d_CodeTypeVMC
            Case "S" ' Texte
                d_Format = "general"
            Case "N" 'Numérique
                If d_Parametres.Length > 0 Then
                    ' Val reads only the leading digits, so "2x" gives 2 and a non-numeric
                    ' parameter gives 0 decimals.
                    d_Nb_Decimales = CInt(Val(d_Parametres))
                End If
                If d_Nb_Decimales > 0 Then
                    d_Decimales = _PointDecimal & Microsoft.VisualBasic.StrDup(d_Nb_Decimales, "0")
                End If
                ' The format has three sections: positive;negative;zero. With "." and ",", a
                ' negative colour Red and "N2", this gives "#,##0.00;[Red]-#,##0.00;0.00".
                d_Format = "#" & _SepMilliers & "##0" & d_Decimales & ";"
                If _FormatCouleurNegatif.Length > 0 Then
                    d_Format &= "[" & _FormatCouleurNegatif & "]"
                End If
                d_Format &= "-#" & _SepMilliers & "##0" & d_Decimales & ";0" & d_Decimales

            Case "M" 'Monétaire
                ' With two or more characters, only the first one is the decimal count, so the
                ' count is limited to one digit. The rest becomes the currency tag, so "M2USD"
                ' gives "#,##0.00\ [$USD];...".
                If d_Parametres.Length > 1 Then
                    d_Nb_Decimales = CInt(Val(d_Parametres.Substring(0, 1)))
                    ' "\ " writes a literal space between the number and the currency tag.
                    d_Suffix = "\ [$" & d_Parametres.Substring(1) & "]"
                ElseIf d_Parametres.Length = 1 Then
                    d_Nb_Decimales = CInt(Val(d_Parametres))
                    d_Suffix = "\ [$€]"
                Else
                    d_Nb_Decimales = 2
                    d_Suffix = "\ [$€]"
                End If
                If d_Nb_Decimales > 0 Then
                    d_Decimales = _PointDecimal & Microsoft.VisualBasic.StrDup(d_Nb_Decimales, "0")
                End If
                d_Format = "#" & _SepMilliers & "##0" & d_Decimales & d_Suffix & ";"
                If _FormatCouleurNegatif.Length > 0 Then
                    d_Format &= "[" & _FormatCouleurNegatif & "]"
                End If
                d_Format &= "-#" & _SepMilliers & "##0" & d_Decimales & d_Suffix & ";0" & d_Decimales & d_Suffix

            Case "P" 'Pourcentage
                If d_Parametres.Length > 0 Then
                    d_Nb_Decimales = CInt(Val(d_Parametres))
                End If
                If d_Nb_Decimales > 0 Then
                    d_Decimales = _PointDecimal & Microsoft.VisualBasic.StrDup(d_Nb_Decimales, "0")
                End If
                ' "P1" gives "0.0%;-0.0%;0.0%", with the negative colour inserted before the
                ' second section if one is set.
                d_Format = "0" & d_Decimales & "%;"
                If _FormatCouleurNegatif.Length > 0 Then
                    d_Format &= "[" & _FormatCouleurNegatif & "]"
                End If
                d_Format &= "-0" & d_Decimales & "%;0" & d_Decimales & "%"

            Case "D" ' Date
                If d_Parametres.Length > 0 Then
                    ' The parameters are a d/m/y pattern. Each Replace works on the output of the
                    ' previous one, in the order day, month, year, and replaces every occurrence.
                    d_Format = d_Parametres
                    If _oBag.UserGlobalSettings.Excel_Format_Jour <> "d" Then
                        d_Format = d_Format.Replace("d", _oBag.UserGlobalSettings.Excel_Format_Jour)
                    End If
                    If _oBag.UserGlobalSettings.Excel_Format_Mois <> "m" Then
                        d_Format = d_Format.Replace("m", _oBag.UserGlobalSettings.Excel_Format_Mois)
                    End If
                    If _oBag.UserGlobalSettings.Excel_Format_Annee <> "y" Then
                        d_Format = d_Format.Replace("y", _oBag.UserGlobalSettings.Excel_Format_Annee)
                    End If
                Else
                    ' The user's default date format is used as stored, without the d/m/y token
                    ' replacement. It is still mapped back below when the invariant flag is set.
                    d_Format = _oBag.UserGlobalSettings.Excel_Format_DateDefaut
                End If
                If _flag_FormatDateInvariant Then
                    If _oBag.UserGlobalSettings.Excel_Format_Jour <> "d" Then
                        d_Format = d_Format.Replace(_oBag.UserGlobalSettings.Excel_Format_Jour, "d")
                    End If
                    If _oBag.UserGlobalSettings.Excel_Format_Mois <> "m" Then
                        d_Format = d_Format.Replace(_oBag.UserGlobalSettings.Excel_Format_Mois, "m")
                    End If
                    If _oBag.UserGlobalSettings.Excel_Format_Annee <> "y" Then
                        d_Format = d_Format.Replace(_oBag.UserGlobalSettings.Excel_Format_Annee, "y")
                    End If
                End If
            Case "T" ' Heure
                ' Time values are written with the text format "@".
                d_Format = "@"

            Case "F" 'Format
                ' The parameters are passed through verbatim as the spreadsheet format. "F" alone
                ' gives an empty format.
                If d_Parametres.Length > 0 Then
                    d_Format = d_Parametres
                End If


            Case Else
                d_Format = "general"
        End Select


        Return d_Format

    End Function

    ''' <summary>
    ''' Traduit une chaine de caractère date en objet Date
    ''' - Le paramètre p_Date sert pour l'assignation de la date, ainsi que pour le passage de la date par défaut en cas de valeur nulle en entrée
    ''' </summary>
    ''' <param name="p_DateVMC"></param>
    ''' <param name="p_Date"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Convertir_Date(ByVal p_DateVMC As String, ByRef p_Date As Date) As Boolean
        f_Convertir_Date = True

        ' IsDate and CDate parse with the current culture settings.
        If IsDate(p_DateVMC) Then
            p_Date = CDate(p_DateVMC)
            f_Convertir_Date = True
        Else
            ' On failure p_Date is always overwritten with 1 January 1900, so the value the caller
            ' passed in is lost.
            p_Date = New Date(1900, 1, 1)
            f_Convertir_Date = False
        End If

    End Function


    ''' <summary>
    ''' Décomposer une chaine de caractère en valeur de cellule pour export tableur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Decomposer_Valeur_Cellule_Donnees() As Boolean

        Dim d_Longueur As Integer
        Dim d_Longueur_Prefixe As Integer
        _Gen_Donnees_Cellule = ""


        ' A leading "L" marks a long value with a 4-digit decimal length, for example "L0300"
        ' followed by 300 characters. "L" is not a hex digit, so it cannot be confused with a
        ' 2-digit length.
        If _Gen_Donnees_Restantes.StartsWith("L") Then
            ' La valeur est encodée sur 4 chiffres en décimal 
            If _Gen_Donnees_Restantes.Length < 5 Then ' la valeur sur 4 chiffres est manquante
                ' On every False return, _Gen_Donnees_Restantes is left unchanged.
                Return False
            End If
            d_Longueur_Prefixe = 5
            d_Longueur = CInt(Val(_Gen_Donnees_Restantes.Substring(1, 4)))
        Else
            ' La valeur est encodée sur 2 chiffres (le cas le plus courant)
            If _Gen_Donnees_Restantes.Length < 2 Then ' la valeur sur 2 chiffres est manquante
                Return False
            End If
            d_Longueur_Prefixe = 2
            ' The short length is 2 hex digits, so the maximum is 255. "0A" followed by ten
            ' characters gives a 10-character value.
            d_Longueur = CInt(Val("&H" & _Gen_Donnees_Restantes.Substring(0, 2)))
        End If

        ' A zero length gives an empty cell and consumes only the prefix.
        If d_Longueur > 0 Then
            If _Gen_Donnees_Restantes.Length < d_Longueur_Prefixe + d_Longueur Then ' la valeur est manquante
                Return False
            End If
            _Gen_Donnees_Cellule = _Gen_Donnees_Restantes.Substring(d_Longueur_Prefixe, d_Longueur)
        End If

        ' Supprimer du reste la valeur traitée
        _Gen_Donnees_Restantes = _Gen_Donnees_Restantes.Substring(d_Longueur_Prefixe + d_Longueur)

        Return True

    End Function

    ''' <summary>
    ''' Décomposer une chaine de caractère en options de style pour export tableur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Decomposer_Options_Cellule_Donnees() As claTableurStyle
        Dim d_Style As New claTableurStyle
        Dim d_Longueur As Integer
        Dim d_Entete As claTableurEntete
        Dim d_BackColor As System.Drawing.Color = System.Drawing.Color.White
        Dim d_ForeColor As System.Drawing.Color = System.Drawing.Color.Black

        ' Décomposer le format (paramètres)
        If _oDoc.Option_Mode_Formatage_Donnees = "D" Then
            If _Gen_Donnees_Restantes.Length < 2 Then ' la longueur sur 2 caractères n'est pas encodée ou manquante
                Return Nothing
            End If

            d_Longueur = CInt(Val(_Gen_Donnees_Restantes.Substring(0, 2)))
            If d_Longueur > 0 Then
                If _Gen_Donnees_Restantes.Length < 2 + d_Longueur Then ' le format est manquant
                    Return Nothing
                End If
                d_Style.FormatVMC = _Gen_Donnees_Restantes.Substring(2, d_Longueur)
                ' Traduire le format VMC en Data Type pour formater plus tard la cellule sur base de la VALEUR des données
                d_Style.DataType = f_Convertir_DataType(d_Style.FormatVMC)
            Else
                d_Style.FormatVMC = ""
                d_Style.DataType = ""
            End If
            ' Supprimer du reste les données du format
            _Gen_Donnees_Restantes = _Gen_Donnees_Restantes.Substring(2 + d_Longueur)
        Else
            d_Style.FormatVMC = ""
            ' Outside data-driven mode the type comes from the column header. An index outside the
            ' header list gives an empty type.
            If _Gen_IdxCol < 0 OrElse _Gen_IdxCol >= _oDoc.Tab_Entetes_Colonnes.Count Then
                d_Style.DataType = ""
            Else
                d_Entete = _oDoc.Tab_Entetes_Colonnes(_Gen_IdxCol)
                d_Style.DataType = d_Entete.CellStyle.DataType
            End If
        End If

        ' Décomposer la couleur (paramètres)
        If _oDoc.Option_Mode_Colorisation_Donnees = "D" Then
            ' Chercher la couleur de fond
            If Not f_Decomposer_Couleur_Cellule_Donnees(d_Style.BackColor, d_BackColor) Then Return Nothing
            ' Chercher la couleur de front
            If Not f_Decomposer_Couleur_Cellule_Donnees(d_Style.FontColor, d_ForeColor) Then Return Nothing
        Else
            d_Style.BackColor = d_BackColor
            d_Style.FontColor = d_ForeColor
        End If

        Return d_Style

    End Function

    ''' <summary>
    ''' Décomposer une chaine de caractère en couleur de style pour export tableur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Decomposer_Couleur_Cellule_Donnees(ByRef p_Color As Color, ByVal p_DefaultColor As Color) As Boolean
        Dim d_Longueur As Integer

        If _Gen_Donnees_Restantes.Length < 2 Then ' la longueur sur 2 caractères n'est pas encodée ou manquante
            Return False
        End If

        ' A zero length applies the default colour and consumes only the 2-digit prefix.
        d_Longueur = CInt(Val(_Gen_Donnees_Restantes.Substring(0, 2)))
        If d_Longueur > 0 Then
            If _Gen_Donnees_Restantes.Length < 2 + d_Longueur Then ' la couleur est manquante
                Return False
            End If
            p_Color = _oDoc.Convertir_CouleurVMC_to_Color(_Gen_Donnees_Restantes.Substring(2, d_Longueur))
        Else
            p_Color = p_DefaultColor
        End If
        ' Supprimer du reste les données du format
        _Gen_Donnees_Restantes = _Gen_Donnees_Restantes.Substring(2 + d_Longueur)

        Return True

    End Function


    ''' <summary>
    ''' Vérification du répertoire pour export tableur
    ''' Si le répertoire n'existe pas il est créer
    ''' </summary>
    ''' <param name="p_dialogue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function f_Verifier_Dossier_Sortie(ByRef p_dialogue As claDialogue) As Boolean
        Dim d_Repertoire As String = ""
        Dim d_Message As String = ""

        Try
            ' The folder is the one holding the output file.
            d_Repertoire = System.IO.Path.GetDirectoryName(_oDoc.Chemin_Fichier_Sortie)

            If Not My.Computer.FileSystem.DirectoryExists(d_Repertoire) Then
                ' CreateDirectory also creates any missing parent folders.
                My.Computer.FileSystem.CreateDirectory(d_Repertoire)
            End If

        Catch ex As Exception
            d_Message = _oLocal.GetText(Asy.IdRes, "_#0396", "Erreur Export : Impossible de créer le répertoire %1", New String() {d_Repertoire})
            ' Error responses follow the pattern "ERROR_nnnn (message)" for the client and "[nnnn]
            ' message" for the console.
            p_dialogue.Reponse_Serveur = "ERROR_3012 (" & d_Message & ")"
            p_dialogue.Message_Console = "[3012] " & d_Message & " " & ex.Message
            f_Formater_Message_Trace(p_dialogue)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Ecrire un message dans la console de trace
    ''' </summary>
    ''' <param name="p_Texte"></param>
    ''' <remarks></remarks>
    Friend Sub f_Ecrire_Trace(ByVal p_Texte As String)

        ' Nothing is written unless Mode_Trace is on.
        If _oBag.UserGlobalSettings.Mode_Trace Then
            _oServeurVMC.Console_Ecrire_Trace(p_Texte)
        End If

    End Sub

    ''' <summary>
    ''' Ajoute un message de trace sur erreur export(Traduction de message standard + données dernier traitement)
    ''' </summary>
    ''' <param name="p_dialogue"></param>
    ''' <remarks></remarks>
    Friend Sub f_Formater_Message_Trace(ByVal p_dialogue As claDialogue)

        With p_dialogue
            ' Appends to Message_Console, so the caller must set it first, while Message_Trace is
            ' replaced. Indices are shown 1-based.
            .Message_Console &= " (Ligne " & _Gen_IdxRow + 1 & ", Colonne " & _Gen_IdxCol + 1 & "/" & _oDoc.Tab_Entetes_Colonnes.Count & ")"
            .Message_Trace = "Phase             : " & _Phase_Tableur
            .Message_Trace &= vbCrLf & "Données reçues    : " & _Gen_LigneDonnees
            .Message_Trace &= vbCrLf & "Cellules traitées : "
            For Each d As String In _Gen_Tab_Donnees_Ligne
                .Message_Trace &= "[" & d & "] "
            Next
            ' Unlike the input indices above, this reports the output column and row.
            .Message_Trace &= vbCrLf & "Cellule en cours  : " & CalreVo.Kernel.ExcelTools.ColumnNumber_2_Letter(_Gen_Col) & _Gen_Lig
            .Message_Trace &= " [" & _Gen_Donnees_Cellule & "]"
            .Message_Trace &= vbCrLf & "Données restantes : " & _Gen_Donnees_Restantes
        End With
    End Sub

    ''' <summary>
    ''' Ajoute un message d'erreur interne d'un export dans un dialogue pour envoi client
    ''' </summary>
    ''' <param name="p_Exception"></param>
    ''' <param name="p_Dialogue"></param>
    ''' <remarks></remarks>
    Friend Sub f_Message_Exception(ByVal p_Exception As Exception, ByRef p_Dialogue As claDialogue)
        Dim d_Message As String = ""
        ' Unlike f_Message_Export_Exception, this adds no trace details.
        d_Message = "Internal Error : Export " & _Nom_Tableur & " --> " & _Phase_Tableur & " : " & p_Exception.Message
        p_Dialogue.Reponse_Serveur = "ERROR_3003 (" & d_Message & ")"
        p_Dialogue.Message_Console = "[3003] " & d_Message
    End Sub

    ''' <summary>
    ''' Ajoute un message d'erreur interne d'export dans un dialogue Message_Console pour envoi client
    ''' </summary>
    ''' <param name="p_Dialogue"></param>
    ''' <param name="p_Exception"></param>
    ''' <remarks></remarks>
    Friend Sub f_Message_Export_Exception(ByRef p_Dialogue As claDialogue, ByVal p_Exception As Exception)
        Dim d_Message As String = ""
        d_Message = "Internal Error : Exception during Export : " & p_Exception.Message
        p_Dialogue.Reponse_Serveur = "ERROR_3003 (" & d_Message & ")"
        p_Dialogue.Message_Console = "[3003] " & d_Message
        f_Formater_Message_Trace(p_Dialogue)
    End Sub

    ''' <summary>
    ''' Ajoute un message d'erreur interne d'export dans un dialogue Message_Console : demande incomplete
    ''' </summary>
    ''' <param name="p_Dialogue"></param>
    ''' <remarks></remarks>
    Friend Sub f_Message_Export_Demande_Incomplete(ByRef p_Dialogue As claDialogue)
        Dim d_Message As String = ""
        d_Message = _oLocal.GetText(Asy.IdRes, "_#0314", "Erreur export : Demande incomplete")
        p_Dialogue.Reponse_Serveur = "ERROR_3008 (" & d_Message & ")"
        p_Dialogue.Message_Console = "[3008] " & d_Message
        f_Formater_Message_Trace(p_Dialogue)
    End Sub

    ''' <summary>
    ''' Ajoute un message d'erreur interne d'export dans un dialogue Message_Console : trop de colonnes
    ''' </summary>
    ''' <param name="p_Dialogue"></param>
    ''' <remarks></remarks>
    Friend Sub f_Message_Export_Trop_Colonnes(ByRef p_Dialogue As claDialogue)
        Dim d_Message As String = ""
        d_Message = _oLocal.GetText(Asy.IdRes, "_#0376", "Erreur export : Trop de colonnes sur la ligne")
        p_Dialogue.Reponse_Serveur = "ERROR_3009 (" & d_Message & ")"
        p_Dialogue.Message_Console = "[3009] " & d_Message
        f_Formater_Message_Trace(p_Dialogue)
    End Sub

End Class
