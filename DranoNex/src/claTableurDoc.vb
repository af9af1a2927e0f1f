Imports System.IO
Imports System
Imports Volume_Artios_Server_AppData

Public Class claTableurDoc

#Region "Déclarations des variables"

    Private _oBag As claBag
    Private _oLocal As CalreVo.Kernel.ClaLocalisation
    Private _oGlobalSettings As claGlobalSettings

    ' Données à exporter
    Private _Tab_Titres As List(Of claTableurTitre)
    Private _Tab_Entetes_Colonnes As List(Of claTableurEntete)
    Private _Tab_Entetes_Lignes As List(Of claTableurEntete)
    Private _Dic_Lignes As Dictionary(Of String, claTableurLigne)
    Private _Tab_Donnees As List(Of String)
    Private _Tab_Macros As List(Of String)
    Private _Max_Lignes_Totaux As Integer

    ' Couleurs par défaut du document
    Private _CouleurDefaut_FondTitreColonne As System.Drawing.Color
    Private _CouleurDefaut_FondCellule As System.Drawing.Color
    Private _CouleurDefaut_FondCellule_Argb As Integer
    Private _CouleurDefaut_FondTotalGeneral As System.Drawing.Color
    Private _CouleurDefaut_FondTotalNiveau(99) As System.Drawing.Color
    Private _CouleurDefaut_TexteCellule As System.Drawing.Color
    Private _CouleurDefaut_TexteCellule_Argb As Integer

    ' Styles par défaut du document
    Private _StyleDefaut_TitreColonne As claTableurStyle
    Private _StyleDefaut_Cellule As claTableurStyle

    ' Options du document
    Private _Option_Nouveau_Document As String = ""
    Private _Option_Fin_Document As String = ""
    Private _Option_Nb_Niveaux_Entetes_Colonne As Integer
    Private _Option_Nb_Niveaux_Entetes_Ligne As Integer
    Private _Option_Mode_Formatage_Donnees As String
    Private _Option_Traits_Interieurs_Entetes As String
    Private _Option_Mode_Colorisation_Donnees As String

    ' Format de fichier de sortie
    Private _Format_Sortie_Fichier As String
    Private _Chemin_Fichier_Sortie As String

#End Region
#Region "Déclarations des propriétés publiques"

    Public ReadOnly Property Tab_Titres() As List(Of claTableurTitre)
        Get
            Tab_Titres = _Tab_Titres
        End Get
    End Property

    Public ReadOnly Property Tab_Entetes_Colonnes() As List(Of claTableurEntete)
        Get
            Tab_Entetes_Colonnes = _Tab_Entetes_Colonnes
        End Get
    End Property

    Public ReadOnly Property Tab_Entetes_Lignes() As List(Of claTableurEntete)
        Get
            Tab_Entetes_Lignes = _Tab_Entetes_Lignes
        End Get
    End Property

    Public ReadOnly Property Dic_Lignes() As Dictionary(Of String, claTableurLigne)
        Get
            Dic_Lignes = _Dic_Lignes
        End Get
    End Property

    Public ReadOnly Property Tab_Donnees() As List(Of String)
        Get
            Tab_Donnees = _Tab_Donnees
        End Get
    End Property

    Public ReadOnly Property Tab_Macros() As List(Of String)
        Get
            Tab_Macros = _Tab_Macros
        End Get
    End Property

    Public ReadOnly Property Max_Lignes_Totaux() As Integer
        Get
            Max_Lignes_Totaux = _Max_Lignes_Totaux
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_FondTitreColonne() As System.Drawing.Color
        Get
            CouleurDefaut_FondTitreColonne = _CouleurDefaut_FondTitreColonne
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_FondCellule() As System.Drawing.Color
        Get
            CouleurDefaut_FondCellule = _CouleurDefaut_FondCellule
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_FondCellule_Argb() As Integer
        Get
            CouleurDefaut_FondCellule_Argb = _CouleurDefaut_FondCellule_Argb
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_FondTotalGeneral() As System.Drawing.Color
        Get
            CouleurDefaut_FondTotalGeneral = _CouleurDefaut_FondTotalGeneral
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_FondTotalNiveau() As System.Drawing.Color()
        Get
            CouleurDefaut_FondTotalNiveau = _CouleurDefaut_FondTotalNiveau
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_TexteCellule() As System.Drawing.Color
        Get
            CouleurDefaut_TexteCellule = _CouleurDefaut_TexteCellule
        End Get
    End Property

    Public ReadOnly Property CouleurDefaut_TexteCellule_Argb() As Integer
        Get
            CouleurDefaut_TexteCellule_Argb = _CouleurDefaut_TexteCellule_Argb
        End Get
    End Property

    Public ReadOnly Property StyleDefaut_TitreColonne() As claTableurStyle
        Get
            StyleDefaut_TitreColonne = _StyleDefaut_TitreColonne
        End Get
    End Property

    Public ReadOnly Property StyleDefaut_Cellule() As claTableurStyle
        Get
            StyleDefaut_Cellule = _StyleDefaut_Cellule
        End Get
    End Property

    Public ReadOnly Property Option_Nouveau_Document() As String
        Get
            Option_Nouveau_Document = _Option_Nouveau_Document
        End Get
    End Property

    Public ReadOnly Property Option_Fin_Document() As String
        Get
            Option_Fin_Document = _Option_Fin_Document
        End Get
    End Property

    Public ReadOnly Property Option_Nb_Niveaux_Entetes_Colonne() As Integer
        Get
            Option_Nb_Niveaux_Entetes_Colonne = _Option_Nb_Niveaux_Entetes_Colonne
        End Get
    End Property

    Public ReadOnly Property Option_Nb_Niveaux_Entetes_Ligne() As Integer
        Get
            Option_Nb_Niveaux_Entetes_Ligne = _Option_Nb_Niveaux_Entetes_Ligne
        End Get
    End Property

    Public ReadOnly Property Option_Mode_Formatage_Donnees() As String
        Get
            Option_Mode_Formatage_Donnees = _Option_Mode_Formatage_Donnees
        End Get
    End Property

    Public ReadOnly Property Option_Traits_Interieurs_Entetes() As String
        Get
            Option_Traits_Interieurs_Entetes = _Option_Traits_Interieurs_Entetes
        End Get
    End Property

    Public ReadOnly Property Option_Mode_Colorisation_Donnees() As String
        Get
            Option_Mode_Colorisation_Donnees = _Option_Mode_Colorisation_Donnees
        End Get
    End Property

    Public ReadOnly Property Format_Sortie_Fichier() As String
        Get
            Format_Sortie_Fichier = _Format_Sortie_Fichier
        End Get
    End Property

    Public ReadOnly Property Chemin_Fichier_Sortie() As String
        Get
            Chemin_Fichier_Sortie = _Chemin_Fichier_Sortie
        End Get
    End Property

#End Region
#Region "Constructeur(s)"

    Public Sub New(ByVal p_Bag As claBag, ByVal p_Serveur As claServeurVMC)
        ' --------------------------------------------------------------------------
        ' Procédure    : New
        ' Paramètre(s) : p_Serveur : contexte du serveur d'exports VMC
        ' --------------------------------------------------------------------------
        ' Commentaires : Constructeur de la classe de gestion du document Tableur
        '                Renseigne dans le contexte global les propriétés associées
        ' --------------------------------------------------------------------------

        _oBag = p_Bag
        _oLocal = _oBag.Local
        _oGlobalSettings = _oBag.GlobalSettings
        _Tab_Titres = New List(Of claTableurTitre)
        _Tab_Entetes_Colonnes = New List(Of claTableurEntete)
        _Tab_Entetes_Lignes = New List(Of claTableurEntete)
        _Dic_Lignes = New Dictionary(Of String, claTableurLigne)
        _Tab_Donnees = New List(Of String)
        _Tab_Macros = New List(Of String)

        _Option_Nouveau_Document = ""
        _Option_Nb_Niveaux_Entetes_Colonne = 1
        _Option_Nb_Niveaux_Entetes_Ligne = 0
        _Option_Mode_Formatage_Donnees = "C"
        _Option_Traits_Interieurs_Entetes = "0"
        _Option_Mode_Colorisation_Donnees = "C"

        _Format_Sortie_Fichier = String.Empty
        _Chemin_Fichier_Sortie = String.Empty

        _Max_Lignes_Totaux = 0

        ' Stockage des caractéristiques du tableur de sortie
        Call f_Initialiser_Couleurs_Defaut()
        Call f_Initialiser_Styles_Defaut()

    End Sub

#End Region

#Region "Procedure(s) et fonction(s) des opérations"


    Public Sub Nouveau_Document(ByRef p_Dialogue As claDialogue)

        Dim w_Valeur_Option As String

        w_Valeur_Option = p_Dialogue.Demande_Client

        If w_Valeur_Option <> "NEW" Then
            Call Message_Arguments_Incorrects("nouveau document", p_Dialogue)
            Exit Sub
        End If

        _Option_Nouveau_Document = p_Dialogue.Demande_Client

    End Sub

    Public Sub Fin_Document(ByRef p_Dialogue As claDialogue)

        _Option_Fin_Document = p_Dialogue.Demande_Client

        Select Case p_Dialogue.Demande_Client

            Case "AFF"

            Case "QUIT"
                If _oBag.DocTableur.Format_Sortie_Fichier = String.Empty AndAlso _Tab_Macros.Count = 0 Then
                    _Option_Fin_Document = "AFF"
                End If

            Case Else
                Call Message_Arguments_Incorrects("fin document", p_Dialogue)

        End Select

    End Sub

    Public Sub Configuration(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "configuration"
        Dim w_Flux_A_Traiter As String

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 4 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        _Option_Nb_Niveaux_Entetes_Colonne = Val(w_Flux_A_Traiter.Substring(0, 1))
        _Option_Nb_Niveaux_Entetes_Ligne = Val(w_Flux_A_Traiter.Substring(1, 1))
        _Option_Mode_Formatage_Donnees = w_Flux_A_Traiter.Substring(2, 1)
        _Option_Traits_Interieurs_Entetes = w_Flux_A_Traiter.Substring(3, 1)

        If w_Flux_A_Traiter.Length > 4 Then
            _Option_Mode_Colorisation_Donnees = w_Flux_A_Traiter.Substring(4, 1)
        End If

    End Sub

    Public Sub Ajout_Ligne_Titre(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "ajout ligne titre"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        Dim w_Titre As New claTableurTitre

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 3 Then
            Call Message_Arguments_Incorrects(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Calcul des caractéristiques de la ligne titre
        w_Titre.Style.FontSize = 12
        If _Tab_Titres.Count = 0 Then w_Titre.Style.FontStyle = "G"

        w_Titre.Style.FontSize = Val(w_Flux_A_Traiter.Substring(0, 2))
        w_Titre.Style.FontStyle = w_Flux_A_Traiter.Substring(2, 1)

        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(3)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' on a un format (police)
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            w_Titre.Style.FontColor = Convertir_CouleurVMC_to_Color(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))

        End If
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(2 + w_Longueur_Donnee)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 3 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If
        ' Texte de la ligne titre
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 3))
        If w_Longueur_Donnee > 0 Then
            If w_Flux_A_Traiter.Length < 3 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            w_Titre.Text = w_Flux_A_Traiter.Substring(3, w_Longueur_Donnee)
        End If

        _Tab_Titres.Add(w_Titre)

    End Sub

    Public Sub Valeurs_Defaut(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "configuration"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 3 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Stockage de la taille et du style pour le titre colonne
        _StyleDefaut_TitreColonne.FontSize = Val(w_Flux_A_Traiter.Substring(0, 2))
        _StyleDefaut_TitreColonne.FontStyle = w_Flux_A_Traiter.Substring(2, 1)
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(3)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Stockage de la longueur & caractéristics de la couleur de fond pour le titre colonne
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' on a un format de couleur
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            ' Stockage des caractéristiques du titre colonne
            _StyleDefaut_TitreColonne.BackColor = Convertir_CouleurVMC_to_Color(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))
        End If
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(2 + w_Longueur_Donnee)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Stockage de la taille de police pour la cellule
        _StyleDefaut_Cellule.FontSize = Val(w_Flux_A_Traiter.Substring(0, 2))

    End Sub

    Public Sub Ajout_Entete(ByRef p_Dialogue As claDialogue, ByVal p_Entete_Colonne As Boolean)

        Dim w_Nom_Methode As String = "ajout colonne"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        Dim w_Entete As New claTableurEntete
        Dim w_Nb_Niveaux_Entetes As Integer

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' Création de l'entête de colonne avec valeurs par défaut
        ' Valeurs par défaut des entetes
        For wi_Index = 0 To w_Entete.HeaderStyle.GetUpperBound(0)
            w_Entete.HeaderStyle(wi_Index).FontSize = _StyleDefaut_TitreColonne.FontSize
            w_Entete.HeaderStyle(wi_Index).FontStyle = _StyleDefaut_TitreColonne.FontStyle
            w_Entete.HeaderStyle(wi_Index).BackColor = _StyleDefaut_TitreColonne.BackColor
        Next

        ' valeurs par défaut pour la cellule
        w_Entete.CellStyle.FontSize = _StyleDefaut_Cellule.FontSize

        ' Traduction des niveaux du flux en niveaux dans le tableau des titres
        If p_Entete_Colonne Then
            w_Nb_Niveaux_Entetes = _Option_Nb_Niveaux_Entetes_Colonne
        Else
            w_Nb_Niveaux_Entetes = _Option_Nb_Niveaux_Entetes_Ligne
        End If

        ' Récupération de la propriété couleur de fond & texte du titre
        For wi_Index = 0 To w_Nb_Niveaux_Entetes - 1

            ' contrôle que le flux possède bien le nombre de bytes minimum
            If w_Flux_A_Traiter.Length < 1 Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If

            w_Entete.HeaderStyle(wi_Index).FontStyle = w_Flux_A_Traiter.Substring(0, 1)
            w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(1)

            ' contrôle que le flux possède bien le nombre de bytes minimum
            If w_Flux_A_Traiter.Length < 2 Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If

            ' Longueur de la description de couleur de fond
            w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
            If w_Longueur_Donnee > 0 Then
                ' on a un format (couleur de fond)
                If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                    Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                    Exit Sub
                End If
                w_Entete.HeaderStyle(wi_Index).BackColor = Convertir_CouleurVMC_to_Color(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))
            End If
            ' Modification du flux
            w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(2 + w_Longueur_Donnee)

            ' contrôle que le flux possède bien le nombre de bytes minimum
            If w_Flux_A_Traiter.Length < 3 Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            ' Texte du titre
            w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 3))
            If w_Longueur_Donnee > 0 Then
                If w_Flux_A_Traiter.Length < 3 + w_Longueur_Donnee Then
                    Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                    Exit Sub
                End If
                w_Entete.Text(wi_Index) = w_Flux_A_Traiter.Substring(3, w_Longueur_Donnee)
            End If

            w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(3 + w_Longueur_Donnee)

        Next

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Récupération de la donnée du niveau 01 correspondant à la largeur de la colonne

        ' Longueur du format de la cellule
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' on a un format de cellule
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            w_Entete.CellStyle.FormatVMC = w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee)
        End If
        ' Modification du flux
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(2 + w_Longueur_Donnee)

        ' Récupération du style de la cellule
        If w_Flux_A_Traiter.Length < 1 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        w_Entete.CellStyle.FontStyle = w_Flux_A_Traiter.Substring(0, 1)
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(1)

        ' Récupération de la couleur de fond de la cellule
        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Longueur de la description de couleur de fond
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' on a un format (couleur de fond)
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            w_Entete.CellStyle.BackColor = Convertir_CouleurVMC_to_Color(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))
        End If

        ' Ajout de l'en-tête dans la collection
        If p_Entete_Colonne Then
            _Tab_Entetes_Colonnes.Add(w_Entete)
        Else
            _Tab_Entetes_Lignes.Add(w_Entete)
        End If

    End Sub

    Public Sub Ajout_Type_Ligne(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "ajout type ligne"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        Dim w_Ligne As claTableurLigne
        Dim w_Ligne_Type As String

        Dim w_Erreur As String = ""

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 3 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' gère le type de la ligne
        w_Ligne_Type = w_Flux_A_Traiter.Substring(0, 3)

        ' contrôle qu'il existe pas déjà une description de ligne
        If _Dic_Lignes.ContainsKey(w_Ligne_Type) = True Then
            w_Erreur = _oLocal.GetText(Asy.IdRes, "_#0310", "Erreur Export %2 : Le type de ligne %1 est en double", {w_Ligne_Type, String.Empty})

            p_Dialogue.Reponse_Serveur = "ERROR_3006 (" & w_Erreur & ")"
            p_Dialogue.Message_Console = "[3006] " & w_Erreur
            Exit Sub
        End If

        ' Création pure et simple d'une ligne ordinaire
        w_Ligne = New claTableurLigne
        w_Ligne.TypeLigne = w_Ligne_Type

        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(3)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 1 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Récupération du style de la ligne
        If w_Flux_A_Traiter.Substring(0, 1) <> "D" Then
            w_Ligne.CellStyle.FontStyle = w_Flux_A_Traiter.Substring(0, 1)
            w_Ligne.FontStyleChanged = True
        End If

        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(1)

        ' Récupération de la couleur de fond de la cellule
        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Longueur de la description de couleur de fond
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' on a un format (couleur de fond)
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If
            w_Ligne.CellStyle.BackColor = Convertir_CouleurVMC_to_Color(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))
        Else
            ' Récupération de la couleur de fond par défaut
            Select Case w_Ligne_Type
                Case "DET"
                    w_Ligne.CellStyle.BackColor = _CouleurDefaut_FondCellule

                Case "TOT"
                    w_Ligne.CellStyle.BackColor = _CouleurDefaut_FondTotalGeneral

                Case "T01" To "T99"
                    w_Ligne.CellStyle.BackColor = _CouleurDefaut_FondTotalNiveau(w_Ligne_Type.Substring(1))
            End Select
        End If

        Call f_Add_Ligne(w_Ligne)

    End Sub

    Public Sub Ajout_Ligne_Donnees(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "ajout ligne donnee"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        Dim w_Ligne As claTableurLigne
        Dim w_Ligne_Type As String

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 4 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' gère le type de la ligne
        w_Ligne_Type = w_Flux_A_Traiter.Substring(0, 3)
        If w_Flux_A_Traiter.EndsWith("</>") Then
            w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(0, w_Flux_A_Traiter.Length - 3)
        End If

        If w_Ligne_Type = "CON" Then
            ' regroupement des donnees avec la ligne precédente
            _Tab_Donnees(_Tab_Donnees.Count - 1) += w_Flux_A_Traiter.Substring(3)
            Exit Sub
        Else
            If w_Ligne_Type <> "DET" AndAlso Not _Dic_Lignes.ContainsKey(w_Ligne_Type) Then
                ' Création pure et simple d'une ligne ordinaire
                w_Ligne = New claTableurLigne
                w_Ligne.TypeLigne = w_Ligne_Type

                ' Récupération de la couleur de fond par défaut
                Select Case w_Ligne_Type
                    Case "TOT"
                        w_Ligne.CellStyle.BackColor = _CouleurDefaut_FondTotalGeneral

                    Case "T01" To "T99"
                        w_Ligne.CellStyle.BackColor = _CouleurDefaut_FondTotalNiveau(w_Ligne_Type.Substring(1))
                End Select

                Call f_Add_Ligne(w_Ligne)
            End If
        End If

        _Tab_Donnees.Add(w_Flux_A_Traiter)

    End Sub

    Public Sub Ajout_Macro(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "ajout macro"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' Récupération de la longueur de la macro
        w_Longueur_Donnee = Val(w_Flux_A_Traiter.Substring(0, 2))
        If w_Longueur_Donnee > 0 Then
            ' la macro est décrite dans le flux
            If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
                Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
                Exit Sub
            End If

            _Tab_Macros.Add(w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee))
        End If

    End Sub

    Public Sub Ajout_Sortie_Fichier(ByRef p_Dialogue As claDialogue)

        Dim w_Nom_Methode As String = "sortie fichier"
        Dim w_Flux_A_Traiter As String
        Dim w_Longueur_Donnee As Integer

        Dim w_Extension As String = ""

        Dim w_Nom_Fichier_Sortie As String = ""

        Dim w_Erreur As String = ""

        w_Flux_A_Traiter = p_Dialogue.Demande_Client

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 4 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        ' le format de génération du fichier
        _Format_Sortie_Fichier = w_Flux_A_Traiter.Substring(0, 4).ToUpper
        Select Case _Format_Sortie_Fichier
            Case "XLSX"
                w_Extension = ".xlsx"
            Case Else
                w_Erreur = _oLocal.GetText(Asy.IdRes, "_#0394", "Erreur Export : Le format de fichier %1 est inconnu", {_Format_Sortie_Fichier})
                p_Dialogue.Reponse_Serveur = "ERROR_3006 (" & w_Erreur & ")"
                p_Dialogue.Message_Console = "[3006] " & w_Erreur
                Exit Sub
        End Select

        ' nom du fichier de sortie
        w_Flux_A_Traiter = w_Flux_A_Traiter.Substring(4)

        ' contrôle que le flux possède bien le nombre de bytes minimum
        If w_Flux_A_Traiter.Length < 2 Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        w_Longueur_Donnee = Val("&H" & w_Flux_A_Traiter.Substring(0, 2))

        If w_Longueur_Donnee = 0 Then
            w_Erreur = _oLocal.GetText(Asy.IdRes, "_#0395", "Erreur Export : Le nom du fichier est manquant")
            p_Dialogue.Reponse_Serveur = "ERROR_3006 (" & w_Erreur & ")"
            p_Dialogue.Message_Console = "[3006] " & w_Erreur
            Exit Sub
        End If

        If w_Flux_A_Traiter.Length < 2 + w_Longueur_Donnee Then
            Call Message_Demande_Incomplete(w_Nom_Methode, p_Dialogue)
            Exit Sub
        End If

        w_Nom_Fichier_Sortie = w_Flux_A_Traiter.Substring(2, w_Longueur_Donnee)
        ' Remplacement des majuscules par des minuscules dans le nom du fichier
        w_Nom_Fichier_Sortie = w_Nom_Fichier_Sortie.ToLower

        ' Chemin du fichier de sortie
        If w_Nom_Fichier_Sortie.StartsWith("\\") OrElse (w_Nom_Fichier_Sortie.Length >= 3 AndAlso w_Nom_Fichier_Sortie.Substring(1, 2) = ":\") Then
            ' Le chemin est complet
            _Chemin_Fichier_Sortie = w_Nom_Fichier_Sortie
        Else ' Le chemin est incomplet (absence de nom de lecteur & de répertoire)
            If _oBag.UserGlobalSettings.Tableur_Output_Directory = String.Empty Then
                ' Le chemin de sortie n'est pas précisé sur le poste client
                ' Utilisation du répertoire "Mes documents" par défaut
                _Chemin_Fichier_Sortie = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "DranoNex")
                ' Concaténation avec le nom de fichier
                _Chemin_Fichier_Sortie = IO.Path.Combine(_Chemin_Fichier_Sortie, w_Nom_Fichier_Sortie)
            Else
                ' Le chemin de sortie est précisé sur le poste client. On l'utilise pour la constitution du fichier de sortie
                _Chemin_Fichier_Sortie = IO.Path.Combine(_oBag.UserGlobalSettings.Tableur_Output_Directory, w_Nom_Fichier_Sortie)
            End If
        End If

        ' On veille à ce que le chemin du fichier de sortie ait une extension
        If Not _Chemin_Fichier_Sortie.ToLower.EndsWith(w_Extension) Then
            _Chemin_Fichier_Sortie &= w_Extension
        End If

    End Sub

    Friend Sub f_Initialiser_Couleurs_Defaut()

        _CouleurDefaut_FondCellule = System.Drawing.Color.White
        _CouleurDefaut_FondCellule_Argb = _CouleurDefaut_FondCellule.ToArgb
        _CouleurDefaut_FondTitreColonne = System.Drawing.Color.FromArgb(255, 255, 204, 153)
        _CouleurDefaut_FondTotalGeneral = System.Drawing.Color.FromArgb(255, 255, 204, 153)
        _CouleurDefaut_FondTotalNiveau(1) = System.Drawing.Color.FromArgb(255, 153, 204, 255) ' Bleu
        _CouleurDefaut_FondTotalNiveau(2) = System.Drawing.Color.FromArgb(255, 204, 255, 204) ' Vert clair
        _CouleurDefaut_FondTotalNiveau(3) = System.Drawing.Color.FromArgb(255, 204, 255, 255) ' Bleu clair
        _CouleurDefaut_FondTotalNiveau(4) = System.Drawing.Color.FromArgb(255, 255, 255, 153) ' Jaune clair

        For wi_Niveau As Integer = 5 To 99
            _CouleurDefaut_FondTotalNiveau(wi_Niveau) = _CouleurDefaut_FondTotalNiveau(4) ' Jaune clair
        Next

        _CouleurDefaut_TexteCellule = System.Drawing.Color.Black
        _CouleurDefaut_TexteCellule_Argb = _CouleurDefaut_TexteCellule.ToArgb

    End Sub

    Friend Sub f_Initialiser_Styles_Defaut()

        ' Style par défaut du titre colonne
        _StyleDefaut_TitreColonne = New claTableurStyle
        _StyleDefaut_TitreColonne.FontSize = 12
        _StyleDefaut_TitreColonne.BackColor = _CouleurDefaut_FondTitreColonne

        ' Style par défaut de la cellule
        _StyleDefaut_Cellule = New claTableurStyle
        _StyleDefaut_Cellule.FontSize = 10
        _StyleDefaut_Cellule.BackColor = _CouleurDefaut_FondCellule

    End Sub

    Private Sub f_Add_Ligne(ByVal w_Ligne As claTableurLigne)

        Select Case w_Ligne.TypeLigne

            Case "TOT"
                If _Max_Lignes_Totaux = 0 Then _Max_Lignes_Totaux = 1

            Case "T01" To "T99"
                w_Ligne.Level = Val(w_Ligne.TypeLigne.Substring(1))
                If w_Ligne.Level > _Max_Lignes_Totaux Then _Max_Lignes_Totaux = w_Ligne.Level

            Case Else


        End Select

        _Dic_Lignes.Add(w_Ligne.TypeLigne, w_Ligne)

    End Sub

    Public Function Convertir_CouleurVMC_to_Color(ByVal p_CodeVMC As String) As System.Drawing.Color
        '********************************************************************************
        '*   Fonction    : Convertir_CouleurVMC_to_Color
        '*   Paramètre(s):
        '*                 p_CodeVMC : code couleur VMC (type R, H ou V suivi de la couleur)
        '********************************************************************************
        Dim w_Couleur As System.Drawing.Color = System.Drawing.Color.White

        Dim w_Type_Couleur As String = "R"
        Dim w_Codage_Couleur As String = "255255255"

        Dim w_Rouge As Integer = 255
        Dim w_Vert As Integer = 255

        If p_CodeVMC.Length < 2 Then Return w_Couleur

        ' Récupération du type de programmation (RVB ou HTML ou Véritable)
        w_Type_Couleur = p_CodeVMC.Substring(0, 1).ToUpper
        ' Récupération de la couleur
        w_Codage_Couleur = p_CodeVMC.Substring(1).ToUpper

        Select Case w_Type_Couleur
            Case "R" ' Couleur en R/V/B
                If w_Codage_Couleur.Length < 9 Then Return w_Couleur

                w_Rouge = Math.Min(Val(w_Codage_Couleur.Substring(0, 3)), 255)
                w_Vert = Math.Min(Val(w_Codage_Couleur.Substring(3, 3)), 255)
                Dim w_Bleu As Integer = Math.Min(Val(w_Codage_Couleur.Substring(6, 3)), 255)

                w_Couleur = System.Drawing.Color.FromArgb(w_Rouge, w_Vert, w_Bleu)
            Case "H" ' Couleur en format HTML
                w_Couleur = System.Drawing.ColorTranslator.FromHtml(w_Codage_Couleur)
            Case "V"
                Select Case w_Codage_Couleur
                    Case "FONDTITRECOLONNE"
                        w_Couleur = _CouleurDefaut_FondTitreColonne
                    Case "FONDCELLULE"
                        w_Couleur = _CouleurDefaut_FondCellule
                    Case "FONDTOTALGENERAL"
                        w_Couleur = _CouleurDefaut_FondTotalGeneral
                    Case "FONDTOTALNIVEAU01" To "FONDTOTALNIVEAU99"
                        w_Couleur = _CouleurDefaut_FondTotalNiveau(Val(w_Codage_Couleur.Substring(15)))
                End Select

        End Select

        Convertir_CouleurVMC_to_Color = w_Couleur

    End Function

    Sub Message_Arguments_Incorrects(ByVal p_Methode As String, ByRef p_Dialogue As claDialogue)

        Dim w_Erreur As String = ""

        w_Erreur = _oLocal.GetText(Asy.IdRes, "_#0313", "Erreur protocole : Arguments demande %1 incorrects (%2)", {p_Methode, p_Dialogue.Demande_Client})

        p_Dialogue.Reponse_Serveur = "ERROR_3004 (" & w_Erreur & ")"
        p_Dialogue.Message_Console = "[3004] " & w_Erreur

    End Sub

    Sub Message_Demande_Incomplete(ByVal p_Methode As String, ByRef p_Dialogue As claDialogue)

        Dim w_Erreur As String = ""

        w_Erreur = _oLocal.GetText(Asy.IdRes, "_#0377", "Erreur protocole : Demande '%1' incomplete (%2)", {p_Methode, p_Dialogue.Demande_Client})

        p_Dialogue.Reponse_Serveur = "ERROR_3008 (" & w_Erreur & ")"
        p_Dialogue.Message_Console = "[3008] " & w_Erreur

    End Sub

#End Region


End Class
