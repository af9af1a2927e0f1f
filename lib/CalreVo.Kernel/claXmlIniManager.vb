Imports System.IO
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' Paramètres gardés dans un fichier XML de sections et de clés :
''' &lt;configuration&gt;&lt;section name=".."&gt;&lt;key name=".."&gt;valeur&lt;/key&gt;...
''' Une clé peut porter des &lt;data name=".."&gt; (GetData) ; une section de liste porte des
''' &lt;row&gt; de &lt;data&gt; (GetDataInSection / SetDataInSection).
''' Fichier de l'utilisateur : Get_UserAppData_Path()/&lt;produit&gt;.global.settings.xml ;
''' fichier commun : Get_CommonAppData_Path()/&lt;produit&gt;.global.settings.xml
''' (&lt;produit&gt; = nom de l'assembly de démarrage, par exemple DranoNex).
''' SetValue enregistre aussitôt le fichier (sauvegarde automatique) ; DeleteSection et
''' SetDataInSection attendent le Save suivant. Une clé absente ou vide donne la valeur par défaut.
''' </summary>
Public Class claXmlIniManager

    Private Const DOSSIER_EDITEUR As String = "CalreVo"

    Private _Document As XDocument = New XDocument(New XElement("configuration"))
    Private _FilePath As String = ""

    ''' <summary>
    ''' Chemin du fichier chargé (vide avant un Load_*).
    ''' </summary>
    Public ReadOnly Property FilePath() As String
        Get
            Return _FilePath
        End Get
    End Property

#Region " Chemins "

    ''' <summary>
    ''' Dossier commun à tous les utilisateurs de la machine (CommonApplicationData\CalreVo,
    ''' /usr/share/CalreVo sous Mono), créé s'il manque et si les droits le permettent.
    ''' </summary>
    Public Shared Function Get_CommonAppData_Path() As String
        Return f_Dossier(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
    End Function

    ''' <summary>
    ''' Dossier de l'utilisateur (ApplicationData\CalreVo, ~/.config/CalreVo sous Mono).
    ''' </summary>
    Friend Shared Function Get_UserAppData_Path() As String
        Return f_Dossier(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
    End Function

    Friend Shared Function Nom_Produit() As String
        Dim lAssembly As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
        If lAssembly IsNot Nothing Then Return lAssembly.GetName().Name
        Return Process.GetCurrentProcess().ProcessName
    End Function

    Private Shared Function f_Dossier(ByVal p_Racine As String) As String
        Dim lDossier As String = Path.Combine(p_Racine, DOSSIER_EDITEUR)
        Try
            Directory.CreateDirectory(lDossier)
        Catch
            ' Sans droit d'écriture, le dossier est tout de même renvoyé : le Save signalera l'erreur
        End Try
        Return lDossier
    End Function

#End Region

#Region " Chargement / Enregistrement "

    ''' <summary>
    ''' Charge le fichier ; un fichier absent donne une configuration vide, créée au premier Save.
    ''' </summary>
    Public Sub Load_ThisPath(ByVal p_Chemin As String)
        _FilePath = p_Chemin
        If File.Exists(p_Chemin) Then
            _Document = XDocument.Load(p_Chemin)
            If _Document.Root Is Nothing OrElse _Document.Root.Name.LocalName <> "configuration" Then Throw New XmlException("Fichier de configuration invalide : " & p_Chemin)
        Else
            _Document = New XDocument(New XElement("configuration"))
        End If
    End Sub

    Public Sub Load_UserFolderGlobal()
        Load_ThisPath(Path.Combine(Get_UserAppData_Path(), Nom_Produit() & ".global.settings.xml"))
    End Sub

    Public Sub Load_CommonFolder()
        Load_ThisPath(Path.Combine(Get_CommonAppData_Path(), Nom_Produit() & ".global.settings.xml"))
    End Sub

    Public Sub Save()
        If String.IsNullOrEmpty(_FilePath) Then Exit Sub
        Dim lDossier As String = Path.GetDirectoryName(Path.GetFullPath(_FilePath))
        Directory.CreateDirectory(lDossier)
        Dim lReglages As New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False), .Indent = True}
        Using lWriter As XmlWriter = XmlWriter.Create(_FilePath, lReglages)
            _Document.Save(lWriter)
        End Using
    End Sub

#End Region

#Region " Clés "

    Public Function KeyExists(ByVal p_Section As String, ByVal p_Cle As String) As Boolean
        Return f_Cle(p_Section, p_Cle, False) IsNot Nothing
    End Function

    ''' <summary>
    ''' Le texte de la clé ; p_Defaut quand la clé est absente ou vide.
    ''' </summary>
    Public Function GetValue(ByVal p_Section As String, ByVal p_Cle As String, ByVal p_Defaut As String) As String
        Dim lCle As XElement = f_Cle(p_Section, p_Cle, False)
        If lCle Is Nothing Then Return p_Defaut
        Dim lValeur As String = String.Concat(lCle.Nodes.OfType(Of XText).Select(Function(t) t.Value))
        Return If(lValeur.Length = 0, p_Defaut, lValeur)
    End Function

    ''' <summary>
    ''' Ecrit le texte de la clé (Nothing = vide), en gardant ses &lt;data&gt;, puis enregistre le fichier.
    ''' </summary>
    Public Sub SetValue(ByVal p_Section As String, ByVal p_Cle As String, ByVal p_Valeur As String)
        Dim lCle As XElement = f_Cle(p_Section, p_Cle, True)
        lCle.Nodes.OfType(Of XText).ToList.ForEach(Sub(t) t.Remove())
        If Not String.IsNullOrEmpty(p_Valeur) Then lCle.AddFirst(New XText(p_Valeur))
        Save()
    End Sub

    ''' <summary>
    ''' Les &lt;data&gt; de la clé (nom -> valeur) ; un dictionnaire vide quand la clé est absente.
    ''' </summary>
    Public Function GetData(ByVal p_Section As String, ByVal p_Cle As String) As Dictionary(Of String, String)
        Return f_Lire_Data(f_Cle(p_Section, p_Cle, False))
    End Function

    Public Sub DeleteSection(ByVal p_Section As String)
        f_Sections(p_Section).Remove()
    End Sub

#End Region

#Region " Sections de liste "

    ''' <summary>
    ''' Une Dictionary(Of String, String) par &lt;row&gt; de la section (liste vide si absente).
    ''' </summary>
    Public Function GetDataInSection(ByVal p_Section As String) As ArrayList
        Dim lListe As New ArrayList
        For Each lRow As XElement In f_Sections(p_Section).Elements("row")
            lListe.Add(f_Lire_Data(lRow))
        Next
        Return lListe
    End Function

    ''' <summary>
    ''' Remplace toute la section par une &lt;row&gt; par élément (un IDictionary nom -> valeur).
    ''' </summary>
    Public Sub SetDataInSection(ByVal p_Section As String, ByVal p_Lignes As ArrayList)
        f_Sections(p_Section).Remove()
        Dim lSection As New XElement("section", New XAttribute("name", p_Section))
        For Each lLigne As IDictionary In p_Lignes
            Dim lRow As New XElement("row")
            For Each lEntree As DictionaryEntry In lLigne
                lRow.Add(New XElement("data", New XAttribute("name", CStr(lEntree.Key)), Convert.ToString(lEntree.Value, Globalization.CultureInfo.InvariantCulture)))
            Next
            lSection.Add(lRow)
        Next
        _Document.Root.Add(lSection)
    End Sub

#End Region

#Region " Outils "

    Private Function f_Sections(ByVal p_Section As String) As IEnumerable(Of XElement)
        Return _Document.Root.Elements("section").Where(Function(s) CStr(s.Attribute("name")) = p_Section).ToList
    End Function

    Private Function f_Cle(ByVal p_Section As String, ByVal p_Cle As String, ByVal p_Creer As Boolean) As XElement
        Dim lSection As XElement = f_Sections(p_Section).FirstOrDefault
        If lSection Is Nothing Then
            If Not p_Creer Then Return Nothing
            lSection = New XElement("section", New XAttribute("name", p_Section))
            _Document.Root.Add(lSection)
        End If
        Dim lCle As XElement = lSection.Elements("key").FirstOrDefault(Function(k) CStr(k.Attribute("name")) = p_Cle)
        If lCle Is Nothing AndAlso p_Creer Then
            lCle = New XElement("key", New XAttribute("name", p_Cle))
            lSection.Add(lCle)
        End If
        Return lCle
    End Function

    Private Shared Function f_Lire_Data(ByVal p_Element As XElement) As Dictionary(Of String, String)
        Dim lDonnees As New Dictionary(Of String, String)
        If p_Element IsNot Nothing Then
            For Each lData As XElement In p_Element.Elements("data")
                lDonnees(CStr(lData.Attribute("name"))) = lData.Value
            Next
        End If
        Return lDonnees
    End Function

#End Region

End Class
