' Answers a geocoding request. It parses an address from the claDialogue buffer, computes its GPS
' coordinates with claCalculCoordonnees and appends a fixed-format OK_021 reply to the dialogue.
' Parsing fills one row of a typed DataSet that the class keeps and clears at the start of each
' call, so the row from a previous request is discarded. If a field cannot be read, parsing stops
' and Message_Arguments_Incorrects turns the reply into an ERROR_3004 message.
Imports CalreVo.Map
Imports CalreVo.Map.Classes

Public Class claGeolocalisation

#Region " Variables globales "

    ' BAG
    Private _oBag As claBag

    ' Objets locaux
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings

    ' Data Set
    Private ds_MapSociete As dsMapSociete1

#End Region


#Region " Méthodes Standard "

    ''' <summary>
    ''' The dataset is created once here and reused; f_Get_New_Row_MapSociete clears it for each
    ''' request.
    ''' </summary>
    Public Sub New(ByVal p_Bag As claBag)
        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings

        ds_MapSociete = New dsMapSociete1()

    End Sub

#End Region

#Region " Actions "

#Region " Calculer les coordonnées GPS d'une adresse "

    ''' <summary>
    ''' Expects the buffer to hold a one-character addressing type followed by five fields: address,
    ''' postal code, city, state or province, and country. Each field has a two-character
    ''' hexadecimal length prefix, e.g. "05" followed by five characters.
    ''' </summary>
    Public Sub Demande_Calcul_Coordonnees(ByRef p_Dialogue As claDialogue)

        Dim p_nom_methode As String = "calcul coordonnées"
        Dim p_longueur_a_lire As String = String.Empty
        Dim p_Extraction As String = String.Empty
        Dim p_ligne As dsMapSociete1.liste_societesRow

        ' Initialisation
        p_ligne = f_Get_New_Row_MapSociete()

        ' Lire le type d'adressage
        If Not p_Dialogue.Extraire_Demande_Longueur_Fixe(1, p_Extraction) Then
            ' A failed read leaves the buffer where that read began, so the error text shows the
            ' unparsed remainder.
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If

        If p_Extraction = "1" Then
            ' type d'adresse 
        End If


        ' Lire l'adresse physique
        If Not p_Dialogue.Extraire_Demande_Longueur_Variable(p_Extraction, True, 2) Then
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If
        ' Only the phy_ columns receive the parsed values; the other address columns keep the
        ' empty strings set when the row was created.
        p_ligne.phy_adresse = p_Extraction

        ' Lire le code postal
        If Not p_Dialogue.Extraire_Demande_Longueur_Variable(p_Extraction, True, 2) Then
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If
        p_ligne.phy_code_postal = p_Extraction

        ' Lire la ville
        If Not p_Dialogue.Extraire_Demande_Longueur_Variable(p_Extraction, True, 2) Then
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If
        p_ligne.phy_ville = p_Extraction

        ' Lire l'état_province
        If Not p_Dialogue.Extraire_Demande_Longueur_Variable(p_Extraction, True, 2) Then
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If
        p_ligne.phy_etat_province = p_Extraction

        ' Lire le pays
        If Not p_Dialogue.Extraire_Demande_Longueur_Variable(p_Extraction, True, 2) Then
            Message_Arguments_Incorrects(p_nom_methode, p_Dialogue)
            Exit Sub
        End If
        p_ligne.phy_pays = p_Extraction

        ' Lancer le Calcul d'une seule adresse
        Dim oUneSociete As New claCalculCoordonnees(p_ligne)
        Dim p_Adresse_clef As String = String.Empty
        Dim p_Adresse_formatee As String = String.Empty
        oUneSociete.lancerCalculUneSociete(True, True, p_Adresse_clef, p_Adresse_formatee)

        ' Essayer de prevenir le vmc_syncronys sur l'autre serveur si besoin
        p_ligne.modifications_apportees = True

        ' Créer la réponse à la requete du vmc_relais
        p_Dialogue.Reponse_Serveur &= "OK_021"
        ' The text is appended to the existing Reponse_Serveur: "OK_021", then the status with
        ' format "0", then each coordinate as an explicit sign plus its absolute value with two
        ' integer digits and six decimals in invariant culture. Latitude 48.8566 and longitude
        ' -2.35 thus give "+48.856600-02.350000".
        p_Dialogue.Reponse_Serveur &= oUneSociete.Coordonnees_a_rechercher.id_statut_geocod.ToString("0")
        p_Dialogue.Reponse_Serveur &= If(oUneSociete.Coordonnees_a_rechercher.latitude >= 0.0, "+", "-")
        p_Dialogue.Reponse_Serveur &= Math.Abs(oUneSociete.Coordonnees_a_rechercher.latitude).ToString("00.000000", System.Globalization.CultureInfo.InvariantCulture)
        p_Dialogue.Reponse_Serveur &= If(oUneSociete.Coordonnees_a_rechercher.longitude >= 0.0, "+", "-")
        p_Dialogue.Reponse_Serveur &= Math.Abs(oUneSociete.Coordonnees_a_rechercher.longitude).ToString("00.000000", System.Globalization.CultureInfo.InvariantCulture)
        ' Clearing the console message and the level marks a success with nothing to print,
        ' replacing the "?" level set when the dialogue was created.
        p_Dialogue.Message_Console = ""
        p_Dialogue.Niveau_Message = ""

    End Sub

    Private Function f_Get_New_Row_MapSociete() As dsMapSociete1.liste_societesRow

        ' Clearing first leaves only the new row in liste_societes.
        ds_MapSociete.Clear()

        ' Préparation d'une ligne vide
        Dim p_Row As dsMapSociete1.liste_societesRow = ds_MapSociete.liste_societes.Newliste_societesRow
        ' Every column gets a value so no typed accessor meets DBNull when the row is read later.
        p_Row.est_etablis = False
        p_Row.id_societe = 0
        p_Row.id_etablissement = 0
        p_Row.lib_societe = ""
        p_Row.adresse_1 = ""
        p_Row.adresse_2 = ""
        p_Row.adresse_3 = ""
        p_Row.phy_adresse = ""
        p_Row.code_postal = ""
        p_Row.phy_code_postal = ""
        p_Row.ville = ""
        p_Row.phy_ville = ""
        p_Row.cod_pays = ""
        p_Row.phy_pays = ""
        p_Row.etat_province = ""
        p_Row.phy_etat_province = ""
        p_Row.telephone = ""
        p_Row.id_type_relation = 0
        p_Row.liste_points = True
        p_Row.modifications_apportees = False

        ' Chargement de la ligne dans le DataSet
        ds_MapSociete.liste_societes.Addliste_societesRow(p_Row)
        ' AcceptChanges marks the new row Unchanged, so the address values the caller assigns
        ' afterwards mark it Modified.
        ds_MapSociete.AcceptChanges()

        ' Fourniture de la ligne à l'appelant
        Return p_Row

    End Function

#End Region

#End Region

#Region " Messages d'erreur standard "

    ' Demande avec arguments incorrects
    Public Sub Message_Arguments_Incorrects(ByVal p_Methode As String, ByRef p_Dialogue As claDialogue)
        Dim p_Message As String = ""
        ' The text includes Demande_Client, the part still unread when parsing stopped. The reply
        ' is overwritten rather than appended, and the console line carries the code in brackets.
        p_Message = _oLocal.GetText(Asy.IdRes, "_#0313", "Erreur protocole : Arguments demande %1 incorrects (%2)", p_Methode, p_Dialogue.Demande_Client)
        p_Dialogue.Reponse_Serveur = "ERROR_3004 (" & p_Message & ")"
        p_Dialogue.Message_Console = "[3004] " & p_Message
    End Sub
    ' Demande non entièrement soumise
    Public Sub Message_Demande_Incomplete(ByVal p_Methode As String, ByRef p_Dialogue As claDialogue)
        Dim p_Message As String = ""
        ' Same layout as the ERROR_3004 message, but with code 3008 and its own localised text.
        p_Message = _oLocal.GetText(Asy.IdRes, "_#0377", "Erreur protocole : Demande '%1' incomplete (%2)", p_Methode, p_Dialogue.Demande_Client)
        p_Dialogue.Reponse_Serveur = "ERROR_3008 (" & p_Message & ")"
        p_Dialogue.Message_Console = "[3008] " & p_Message
    End Sub
#End Region

End Class
