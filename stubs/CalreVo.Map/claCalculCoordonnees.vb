' STAND-IN for the CalreVo.Map geocoding library and its geocoding service (outside code, not
' available here). Instead of asking the service, it looks the address up in the small place list
' shipped beside the assembly (CalreVo.Map.lieux.csv: country code;country name;postal code;city;
' latitude;longitude). Any other place gets the not-found status.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Classes

    ''' <summary>
    ''' Result of a geocoding. id_statut_geocod: 0 not found, 1 found (postal code and city),
    ''' 2 found approximately (the postal code or the city alone).
    ''' </summary>
    Public Class claCoordonnees
        Public Property id_statut_geocod As Integer
        Public Property latitude As Double
        Public Property longitude As Double
    End Class

    ''' <summary>
    ''' Geocodes the address of one liste_societes row.
    ''' </summary>
    Public Class claCalculCoordonnees

        Private _Row As dsMapSociete1.liste_societesRow

        Public ReadOnly Property Coordonnees_a_rechercher As New claCoordonnees

        Public Sub New(ByVal p_Row As dsMapSociete1.liste_societesRow)
            _Row = p_Row
        End Sub

        ''' <summary>
        ''' Computes Coordonnees_a_rechercher from the physical address (phy_*) or, with
        ''' p_Adresse_Physique False, from the postal one. The country must match (code or name);
        ''' with p_Recherche_Approchee, a postal code or a city alone is enough (status 2).
        ''' p_Adresse_Clef gets the normalised "COUNTRY|POSTAL CODE|CITY", p_Adresse_Formatee the
        ''' address on one line.
        ''' </summary>
        Public Sub lancerCalculUneSociete(ByVal p_Adresse_Physique As Boolean, ByVal p_Recherche_Approchee As Boolean,
                                          ByRef p_Adresse_Clef As String, ByRef p_Adresse_Formatee As String)
            Dim sAdresse As String = If(p_Adresse_Physique, _Row.phy_adresse, _Row.adresse_1)
            Dim sCodePostal As String = If(p_Adresse_Physique, _Row.phy_code_postal, _Row.code_postal)
            Dim sVille As String = If(p_Adresse_Physique, _Row.phy_ville, _Row.ville)
            Dim sEtat As String = If(p_Adresse_Physique, _Row.phy_etat_province, _Row.etat_province)
            Dim sPays As String = If(p_Adresse_Physique, _Row.phy_pays, _Row.cod_pays)

            p_Adresse_Clef = Normaliser(sPays) & "|" & Normaliser(sCodePostal) & "|" & Normaliser(sVille)
            p_Adresse_Formatee = String.Join(", ", {sAdresse, (sCodePostal & " " & sVille).Trim, sEtat, sPays}.Where(Function(s) s.Trim <> ""))

            Coordonnees_a_rechercher.id_statut_geocod = 0
            Coordonnees_a_rechercher.latitude = 0
            Coordonnees_a_rechercher.longitude = 0
            ' CodeBase: the folder the assembly was loaded from, also when a test runner shadow-copies it
            Dim sFichier As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(claCalculCoordonnees).Assembly.CodeBase).LocalPath), "CalreVo.Map.lieux.csv")
            For Each sLigne As String In File.ReadAllLines(sFichier, Encoding.UTF8)
                Dim t() As String = sLigne.Split(";"c)
                If sLigne.StartsWith("#") OrElse t.Length < 6 Then Continue For
                If Normaliser(sPays) <> Normaliser(t(0)) AndAlso Normaliser(sPays) <> Normaliser(t(1)) Then Continue For
                Dim bCodePostal As Boolean = Normaliser(sCodePostal) = Normaliser(t(2))
                Dim bVille As Boolean = Normaliser(sVille) = Normaliser(t(3))
                Dim iStatut As Integer = If(bCodePostal AndAlso bVille, 1, If(p_Recherche_Approchee AndAlso (bCodePostal OrElse bVille), 2, 0))
                ' An exact match wins over an approximate one met earlier in the list.
                If iStatut > 0 AndAlso (Coordonnees_a_rechercher.id_statut_geocod = 0 OrElse iStatut = 1) Then
                    Coordonnees_a_rechercher.id_statut_geocod = iStatut
                    Coordonnees_a_rechercher.latitude = Double.Parse(t(4), CultureInfo.InvariantCulture)
                    Coordonnees_a_rechercher.longitude = Double.Parse(t(5), CultureInfo.InvariantCulture)
                    If iStatut = 1 Then Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Upper case, without accents, spaces or hyphens: "Genève" and "GENEVE" match.
        ''' </summary>
        Private Shared Function Normaliser(ByVal p_Texte As String) As String
            Dim oTexte As New StringBuilder
            For Each c As Char In p_Texte.Normalize(NormalizationForm.FormD).ToUpperInvariant
                If Char.IsLetterOrDigit(c) Then oTexte.Append(c)
            Next
            Return oTexte.ToString
        End Function

    End Class

End Namespace
