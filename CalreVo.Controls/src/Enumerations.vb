''' <summary>
''' Type d'animation du filtre.
''' </summary>
Public Enum AnimationType
    ''' <summary>Liste la moitié rapidement puis de façon plus lente.</summary>
    FastSlow
    ''' <summary>Liste de façon plus lente puis accélère.</summary>
    SlowFast
    ''' <summary>Pas d'animation.</summary>
    None
End Enum

''' <summary>
''' Type de représentation dans les catégories. 
''' </summary>
Public Enum CategoryLayoutType

    ''' <summary>Texte à droite de l'image.</summary>
    TextRight

    ''' <summary>Texte au-dessous de l'image.</summary>
    TextBelow

End Enum

''' <summary>
''' Type d'aggrandissement par rapport au zoom du formulaire
''' </summary>
Public Enum VSDataGridViewImageTextCellType
    ''' <summary>
    ''' Members number 0, 1, 2 in declaration order, so inserting or reordering changes any stored
    ''' integer value.
    ''' </summary>
    Image
    ImageText
    TextImage
End Enum

''' <summary>
''' Type de DataGridViewCellStyle BackgroundColor
''' </summary>
Public Enum VSDataGridViewBackGroundColorType
    Automatique
    Standard
End Enum

Public Enum VSDataGridViewBackGroundColorReference
    Field
    Column
End Enum

''' <summary>
''' Type de TextBox
''' </summary>
Public Enum eTextBoxDataType
    ''' <summary>
    ''' The brackets are required because String, Integer and Decimal are VB keywords. MinTimeSpan
    ''' is 3 here, and Duree is also 3 in eUniteBoxDataType.
    ''' </summary>
    [String]
    [Integer]
    [Decimal]
    MinTimeSpan
    Int = [Integer]
End Enum

''' <summary>
''' Date needs brackets because it is a VB keyword.
''' </summary>
Public Enum eDateTimeBoxDataType
    [Date]
    Time
    DateTime
End Enum

''' <summary>
''' Zero.
''' </summary>
Public Enum eTextBoxZero
    ''' <summary>Le zéro ne s'affiche pas.</summary>
    ZeroNo
    ''' <summary>Le 0 s'affiche.</summary>
    ZeroYes
    ''' <summary>Le 0 ne s'affiche pas mais le champ garde la possibilité de stocker 0 sans retourner nothing.</summary>
    ZeroYesHide
    ''' <summary>Le 0 s'affiche en gris.</summary>
    ZeroYesGray
    ZeroEmptyYes
    Letter
End Enum

''' <summary>
''' Signe
''' </summary>
Public Enum eTextBoxSign
    ''' <summary>Signe qui s'affiche correctement.</summary>
    SignNormal
    ''' <summary>Signe qui affiche en rouge.</summary>
    SignNegaRed
    ''' <summary>Affiche avec 1 espace en négatif et 1 + en positif</summary>
    SignBoth
    ''' <summary>Affiche avec 1 espace en négatif et 1 + en positif sauf qu'un négatif s'affiche en rouge.</summary>
    SignBothNegaRed
End Enum

''' <summary>
''' Integer is 2 here but 1 in eTextBoxDataType, so convert between these enums by name, not by
''' casting the value. The first eight members match eFilterTextBoxColumnType value for value
''' (String 0 through Text 7). DateTime 8, TimeSpan 9 and intTimeSpan 10 have no counterpart there.
''' </summary>
Public Enum eTextBoxColumnType
    [String]
    [Boolean]
    [Integer]
    [Decimal]
    [Date]
    [MinTimeSpan]
    [Pourcent]
    [Text]
    [DateTime]
    [TimeSpan]
    [intTimeSpan]
End Enum

Public Enum eFilterTextBoxEngine
    DataSet
    SQLServer
End Enum

''' <summary>
''' Like needs brackets because it is a VB operator keyword.
''' </summary>
Public Enum eFilterTextBoxOperator
    Equal
    StartsWith
    [Like]
End Enum

''' <summary>
''' Only eight members, 0 to 7, so an eTextBoxColumnType value of 8 to 10 cast to this type names no
''' member.
''' </summary>
Public Enum eFilterTextBoxColumnType
    [String]
    [Boolean]
    [Integer]
    [Decimal]
    [Date]
    [MinTimeSpan]
    [Pourcent]
    [Text]
End Enum

Public Enum eUniteBoxDataType
    [String]
    [Integer]
    [Decimal]
    [Duree]
End Enum

''' <summary>
''' Unité de la durée
''' </summary>
Public Enum eDurationBoxUnit
    ''' <summary>Heures et minutes.</summary>
    HourMinute
    ''' <summary>Jour(s).</summary>
    Day
End Enum

''' <summary>
''' Type de texte à la position 0;0 (A1)
''' </summary>
Public Enum eDataGridViewTypeSaisie
    Standard
    ComboBox
    TreeView
    Liste
    Bascule
    ImageComboBox
End Enum

''' <summary>
''' Type de sélection
''' </summary>
Public Enum eDataGridViewTypeSelection
    ''' <summary>Il n'y a pas de sélection.</summary>
    Aucun
    ''' <summary>Toutes les cellules sont sélectionnées.</summary>
    Tout
    ''' <summary>Toutes les cellules de la ligne sont sélectionnées (AllCell++ et RowHead).</summary>
    Ligne
    ''' <summary>Toutes les cellules de la colonne sont sélectionnées (AllCell++ et ColumnHead).</summary>
    Colonne
    ''' <summary>Seulement une cellule, RowHead et/ou ColumnHead est sélectionnée (AllCell++ et ColumnHead).</summary>
    Cellule
End Enum

Public Enum eSplitButtonType
    ''' <summary>Un bouton simple.</summary>
    SimpleButton
    ''' <summary>Un bouton à scroll.</summary>
    ScrollButton
    ''' <summary>Un bouton qui scroll mais comprend aussi un menu.</summary>
    SplitButton
End Enum

''' <summary>
''' Etat d'une ligne dans la grille.
''' </summary>
Public Enum eDataGridRowState
    ''' <summary>La ligne est normal.</summary>
    Normal
    ''' <summary>La ligne est sélectionnée.</summary>
    Selected
    ''' <summary>La ligne est courante.</summary>
    Current
End Enum
