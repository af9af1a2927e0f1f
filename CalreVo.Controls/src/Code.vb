''' <summary>
''' Interface pour un formulaire réalisant choix de code dans une bibliothèque de codes
''' </summary>
''' <remarks>Interface du formulaire frmPickerCodeLib</remarks>
Public Interface IfrmPickerCodeLib

#Region "Propriétés"

#Region "Propriétés de choix des codes/libellés"

    ''' <summary>Définit les codes choisis par l'utilisateur.</summary>
    Property Code_Choisi As String()

    ''' <summary>Définit les libellés des codes choisis par l'utilisateur.</summary>
    Property Libelle_Choisi As String()

#End Region

#Region "Filtrage des codes"

    ''' <summary>Définit le "sort" du DataTable des codes ( Code Like 'xxx'*)</summary>
    Property FiltreGrille As String

#End Region

#Region "Liste des codes"

    ''' <summary>Nom de la colonne code dans le DataTable.</summary>
    Property Nom_Colonne_Code As String

    ''' <summary>Nom de la colonne libellé dans le DataTable.</summary>
    Property Nom_Colonne_Libelle As String

#End Region

#Region "Code de départ"

    ''' <summary>Définit le code initial recherché dans la bibliothèque (nécessité de le chercher dans ds_ListeCodes).</summary>
    Property Code_Initial As String

#End Region

#Region "Bibliothèque de codes"

    ''' <summary>Facultatif lorsqu'il y a un dataset lors de la déclaration. Définit la liste des codes dont on pourra choisir. Nécessite de d'abord initialiser Nom_DataTable</summary>
    Property ds_ListeCodes As DataSet

    ''' <summary>Nom du DataTable dans le DataSet. Nécessite d'avoir défini auparavant le DataSet</summary>
    Property Nom_DataTable As String
#End Region

#Region "Affichage des options"

    ''' <summary>Montrer ou pas les options à l'utilisateur.</summary>
    Property Options_Visible As Boolean

#End Region

#Region "Affichage de l'écran"

    ''' <summary>Titre de l'écran.</summary>
    Property Titre As String

    ''' <summary>Position de l'écran.</summary>
    Property Location As Point

#End Region

#End Region

#Region "Propriétés ajout à chaud"

    ''' <summary>
    ''' Sits in the on-the-fly adding region together with Ajoute_Element, Nouvel_Element and
    ''' Duplique_Element below, which are the members that carry the adding itself.
    ''' </summary>
    Property Autorise_Ajout As Boolean

#End Region

#Region "Evènements"

    ''' <summary>
    ''' Both parameters are ByRef, so every handler gets the raiser's own variables. A handler that
    ''' assigns a new sender or EventArgs changes what the raiser and any later handler see once it
    ''' returns.
    ''' </summary>
    Event Ajoute_Element(ByRef sender As Object, ByRef e As System.EventArgs)

    ''' <summary>
    ''' This is declared in the Events region but is not an event, so implementers must supply it as
    ''' an ordinary method. It takes the new code and its label as plain strings, and the Boolean
    ''' result is the only outcome the signature gives back to a caller.
    ''' </summary>
    Function Nouvel_Element(p_strCode As String, p_strLabel As String) As Boolean

    ''' <summary>
    ''' Unlike Ajoute_Element, this passes a CodeEventArg rather than a plain EventArgs. Because e
    ''' is ByRef, a handler can hand a different CodeEventArg instance back to the raiser.
    ''' </summary>
    Event Duplique_Element(ByRef sender As Object, ByRef e As CodeEventArg)

#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Elle permet de déclarer les options disponibles lui donner son libellé et le filtre spécifique. Elle ajoute aussi des relation de filtre si nécessaire.
    ''' </summary>
    ''' <param name="p_blnEtat">Si c'est un bouton radio, l'état sélectionné ou non. Si c'est une checkbox, l'état de départ.</param>
    ''' <param name="p_strFiltre">Condition que l'on doit appliquer lorsque l'état est coché. Elle n'est pas requis lorsqu'il agit uniquement pour créer des relations de filtres.</param>
    ''' <param name="p_strRelationFiltreLier">Format: Props.Nom_Relation. Cette propriété définit quelle relation de filtrage on veut mettre à jour.</param>
    ''' <param name="p_strColonneLier">Format: NomTable.NomColonne. Cette propriété définit vers quelle colonne l'option veut filter.</param>
    ''' <param name="p_strFiltreLier">Condition que l'on doit appliquer lorsque l'état est coché. Les valeurs ajoutées à la fin de la chaîne seront forcément avec un AND.</param>
    ''' <remarks>Accepte jusqu'à 3 relations de filtres.</remarks>
    Function Ajoute_Option(p_intCode As Integer,
                           p_strLabel As String,
                           p_blnEtat As Boolean,
                           Optional p_strFiltre As String = "",
                           Optional p_strRelationFiltreLier As String = "",
                           Optional p_strColonneLier As String = "",
                           Optional p_strFiltreLier As String = "") As Boolean

    ''' <summary>
    ''' Avec cette méthode, il est possible d'ajouter les composants nécessaires à l'affichage mais aussi ajouter une relation de filtrage que lorsque sélectionné, doit filtrer sur un autre composant en cascade. Le filtrage peut être simple ou double.
    ''' </summary>
    ''' <remarks>Ajoute facultativement les filtres suivants: 
    ''' 1- Sélection dans la grille
    ''' 2- Filtre prédéfini sur la touche F7</remarks>
    Function Ajoute_Filtre_Code_Libelle(p_intCode As Integer,
                                         p_strLabel As String,
                                         p_strNomChampCodeFiltrage As String,
                                         p_strNomChampLibFiltrage As String,
                                         p_strLibelleChampCode As String,
                                         p_strLibelleChampLibelle As String,
                                         Optional p_strFiltreCodeDefaut As String = "",
                                         Optional p_strFiltreLibelleDefaut As String = "",
                                         Optional p_strFiltreOptionnel As String = "") As Boolean

    ''' <summary>
    ''' Construit l'aspect graphique du formulaire.
    ''' </summary>
    ''' <remarks>Construit les componsants. Il faut indiquer les filtres avant d'appeler cette méthode pour que tout se construise correctement</remarks>
    Sub Formulaire_Configurer()

    ''' <summary>
    ''' Lance l'exécution du formulaire. 
    ''' </summary>
    ''' <remarks>Il faut indiquer les filtres avant d'appeler cette méthode pour que tout se construise correctement</remarks>
    Function ShowDialog(ByRef Owner As Object) As System.Windows.Forms.DialogResult

    ''' <summary>
    ''' Permet de filtrer les codes affichés à l'utilisateur via le treeview et le treeview.
    ''' </summary>
    Sub Codes_Filtrer_Liste()

#End Region

End Interface
