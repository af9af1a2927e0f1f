Imports System.Globalization
Imports CalreVo.Kernel

''' <summary>
''' Keeps the Artios environments as one XML file per environment in the configuration directory,
''' named "config_artios_NNN.xml" (NNN: NUM_CONFIG on 3 digits), in the claXmlIniManager format.
''' Section "config_artios" holds the environment's columns as keys. The list sections
''' "config_overlays" and "config_champs" hold one row per overlay and per custom field; the
''' environment's number is not repeated in them, so a row always belongs to the file it is in.
''' </summary>
Public Class claDataConfigArtios

    Private Const SECTION_CONFIG As String = "config_artios"
    Private Const SECTION_OVERLAYS As String = "config_overlays"
    Private Const SECTION_CHAMPS As String = "config_champs"
    Private _Repertoire As String

    Public Sub New(ByVal p_Repertoire As String)
        _Repertoire = p_Repertoire
    End Sub

    Private Function Chemin_Fichier(ByVal p_Num_Config As Integer) As String
        Return IO.Path.Combine(_Repertoire, "config_artios_" & p_Num_Config.ToString("000") & ".xml")
    End Function

    ''' <summary>
    ''' Replaces the content of p_ds by the environments found in the directory. A directory that
    ''' does not exist yet holds no environment.
    ''' </summary>
    Public Sub Load(ByVal p_ds As dsConfigArtios0)
        p_ds.Clear()
        If IO.Directory.Exists(_Repertoire) Then
            For Each sFichier As String In IO.Directory.GetFiles(_Repertoire, "config_artios_*.xml")
                Dim oXml As New claXmlIniManager
                oXml.Load_ThisPath(sFichier)
                Dim oRow As dsConfigArtios0.CONFIG_ARTIOSRow = p_ds.CONFIG_ARTIOS.NewRow()
                For Each oColonne As DataColumn In p_ds.CONFIG_ARTIOS.Columns
                    If oXml.KeyExists(SECTION_CONFIG, oColonne.ColumnName) Then
                        oRow(oColonne) = Valeur(oColonne, oXml.GetValue(SECTION_CONFIG, oColonne.ColumnName, ""))
                    End If
                Next
                p_ds.CONFIG_ARTIOS.AddCONFIG_ARTIOSRow(oRow)
                Lire_Liste(oXml, SECTION_OVERLAYS, p_ds.CONFIG_OVERLAYS, oRow.NUM_CONFIG)
                Lire_Liste(oXml, SECTION_CHAMPS, p_ds.CONFIG_CHAMPS, oRow.NUM_CONFIG)
            Next
        End If
        p_ds.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Writes the file of environment p_Row with the overlays and fields that the two views show.
    ''' The views may belong to another environment (a duplication): their rows are written as this
    ''' environment's. A view with no table (a new environment) writes an empty list.
    ''' </summary>
    Public Sub Save_Fichier(ByVal p_Row As dsConfigArtios0.CONFIG_ARTIOSRow, ByVal p_dv_Overlays As DataView, ByVal p_dv_Champs As DataView)
        IO.Directory.CreateDirectory(_Repertoire)
        Dim oXml As New claXmlIniManager
        oXml.Load_ThisPath(Chemin_Fichier(p_Row.NUM_CONFIG))
        For Each oColonne As DataColumn In p_Row.Table.Columns
            oXml.SetValue(SECTION_CONFIG, oColonne.ColumnName, Texte(p_Row(oColonne)))
        Next
        oXml.SetDataInSection(SECTION_OVERLAYS, Lignes(p_dv_Overlays))
        oXml.SetDataInSection(SECTION_CHAMPS, Lignes(p_dv_Champs))
        oXml.Save()
    End Sub

    ''' <summary>
    ''' True when the file of environment p_Num_Config may be written: the existing file opens for
    ''' writing or, for a new environment (0, or no file yet), a file can be created in the
    ''' directory.
    ''' </summary>
    Public Function Verifier_Possibilite_Ecriture_Fichier(ByVal p_Num_Config As Integer) As Boolean
        Dim sFichier As String = Chemin_Fichier(p_Num_Config)
        Try
            If p_Num_Config > 0 AndAlso IO.File.Exists(sFichier) Then
                IO.File.Open(sFichier, IO.FileMode.Open, IO.FileAccess.Write).Close()
            Else
                IO.Directory.CreateDirectory(_Repertoire)
                IO.File.Create(IO.Path.Combine(_Repertoire, IO.Path.GetRandomFileName), 1, IO.FileOptions.DeleteOnClose).Close()
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub Lire_Liste(ByVal p_Xml As claXmlIniManager, ByVal p_Section As String, ByVal p_Table As DataTable, ByVal p_Num_Config As Integer)
        For Each oLigne As Dictionary(Of String, String) In p_Xml.GetDataInSection(p_Section)
            Dim oRow As DataRow = p_Table.NewRow()
            oRow("NUM_CONFIG") = p_Num_Config
            For Each oPaire As KeyValuePair(Of String, String) In oLigne
                oRow(oPaire.Key) = Valeur(p_Table.Columns(oPaire.Key), oPaire.Value)
            Next
            p_Table.Rows.Add(oRow)
        Next
    End Sub

    Private Function Lignes(ByVal p_dv As DataView) As ArrayList
        Dim oLignes As New ArrayList
        If p_dv.Table Is Nothing Then Return oLignes
        For Each oVue As DataRowView In p_dv
            Dim oLigne As New Dictionary(Of String, String)
            For Each oColonne As DataColumn In p_dv.Table.Columns
                If oColonne.ColumnName <> "NUM_CONFIG" Then oLigne(oColonne.ColumnName) = Texte(oVue(oColonne.ColumnName))
            Next
            oLignes.Add(oLigne)
        Next
        Return oLignes
    End Function

    Private Shared Function Texte(ByVal p_Valeur As Object) As String
        Return Convert.ToString(p_Valeur, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Valeur(ByVal p_Colonne As DataColumn, ByVal p_Texte As String) As Object
        Return Convert.ChangeType(p_Texte, p_Colonne.DataType, CultureInfo.InvariantCulture)
    End Function

End Class
