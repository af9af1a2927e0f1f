''' <summary>
''' Langue de l'utilisateur et textes du programme. Le programme porte ses textes dans l'argument
''' par défaut de chaque appel à GetText : il n'y a pas de fichier de ressources de textes.
''' La langue choisie est gardée dans le dossier de l'utilisateur (fichier
''' "&lt;produit&gt;.localisation.xml", section "localisation", clé "language").
''' </summary>
Public Class ClaLocalisation

    Private Const SECTION_LOCALISATION As String = "localisation"
    Private Const KEY_LANGUAGE As String = "language"

    Private _oXmlManager As New claXmlIniManager
    Private _Language As String

    ''' <summary>
    ''' La langue enregistrée, sinon celle de la culture de l'interface, sinon "fr".
    ''' </summary>
    Public Sub New()
        _oXmlManager.Load_ThisPath(IO.Path.Combine(claXmlIniManager.Get_UserAppData_Path(), claXmlIniManager.Nom_Produit & ".localisation.xml"))
        Dim lDefaut As String = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        If String.IsNullOrEmpty(lDefaut) OrElse lDefaut = "iv" Then lDefaut = "fr"
        _Language = _oXmlManager.GetValue(SECTION_LOCALISATION, KEY_LANGUAGE, lDefaut)
    End Sub

    ''' <summary>
    ''' Code de langue de l'utilisateur ("fr", "en"...). Une nouvelle valeur est enregistrée.
    ''' </summary>
    Public Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal Value As String)
            If String.IsNullOrEmpty(Value) OrElse Value = _Language Then Exit Property
            _Language = Value
            _oXmlManager.SetValue(SECTION_LOCALISATION, KEY_LANGUAGE, Value)
        End Set
    End Property

    ''' <summary>
    ''' Renvoie p_Texte_Defaut dont %1, %2... sont remplacés par les arguments. Un tableau passé seul
    ''' (par exemple New String() {...} ou un tableau d'Integer) donne ses éléments un par un.
    ''' </summary>
    Public Function GetText(ByVal p_IdRes As String, ByVal p_Code As String, ByVal p_Texte_Defaut As String, ByVal ParamArray p_Arguments() As Object) As String
        Dim lTexte As String = If(p_Texte_Defaut, "")
        Dim lArgs As IList = p_Arguments
        If p_Arguments IsNot Nothing AndAlso p_Arguments.Length = 1 AndAlso TypeOf p_Arguments(0) Is Array Then lArgs = CType(p_Arguments(0), Array)
        If lArgs Is Nothing Then Return lTexte
        ' Du dernier au premier, pour que %1 ne prenne pas le début de %10
        For i As Integer = lArgs.Count To 1 Step -1
            lTexte = lTexte.Replace("%" & i.ToString, Convert.ToString(lArgs(i - 1)))
        Next
        Return lTexte
    End Function

End Class
