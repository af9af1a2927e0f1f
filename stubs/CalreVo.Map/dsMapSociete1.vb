' STAND-IN for the CalreVo.Map geocoding library (outside code, not available here): the typed
' DataSet of the companies whose address is geocoded. Only the table and columns DranoNex uses.
''' <summary>
''' Typed DataSet holding the table liste_societes (one row per company address to geocode).
''' </summary>
Public Class dsMapSociete1
    Inherits DataSet

    Public ReadOnly Property liste_societes As New liste_societesDataTable

    Public Sub New()
        DataSetName = "dsMapSociete1"
        Tables.Add(liste_societes)
    End Sub

    Public Class liste_societesDataTable
        Inherits DataTable

        Public Sub New()
            TableName = "liste_societes"
            For Each oColonne As KeyValuePair(Of String, Object) In New Dictionary(Of String, Object) From {
                {"est_etablis", False},
                {"id_societe", 0},
                {"id_etablissement", 0},
                {"lib_societe", ""},
                {"adresse_1", ""},
                {"adresse_2", ""},
                {"adresse_3", ""},
                {"phy_adresse", ""},
                {"code_postal", ""},
                {"phy_code_postal", ""},
                {"ville", ""},
                {"phy_ville", ""},
                {"cod_pays", ""},
                {"phy_pays", ""},
                {"etat_province", ""},
                {"phy_etat_province", ""},
                {"telephone", ""},
                {"id_type_relation", 0},
                {"liste_points", False},
                {"modifications_apportees", False}}
                ' Each column defaults to False, 0 or empty text, so a fresh row reads those
                ' values at once; in a designer-generated typed DataSet whose schema sets no
                ' default, a new row holds DBNull and its property getters throw
                ' StrongTypingException.
                Columns.Add(oColonne.Key, oColonne.Value.GetType).DefaultValue = oColonne.Value
            Next
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New liste_societesRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(liste_societesRow)
        End Function

        Public Function Newliste_societesRow() As liste_societesRow
            Return NewRow()
        End Function

        Public Sub Addliste_societesRow(ByVal p_Row As liste_societesRow)
            Rows.Add(p_Row)
        End Sub
    End Class

    Public Class liste_societesRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property est_etablis As Boolean
            Get
                Return Me("est_etablis")
            End Get
            Set(ByVal value As Boolean)
                Me("est_etablis") = value
            End Set
        End Property
        Public Property id_societe As Integer
            Get
                Return Me("id_societe")
            End Get
            Set(ByVal value As Integer)
                Me("id_societe") = value
            End Set
        End Property
        Public Property id_etablissement As Integer
            Get
                Return Me("id_etablissement")
            End Get
            Set(ByVal value As Integer)
                Me("id_etablissement") = value
            End Set
        End Property
        Public Property lib_societe As String
            Get
                Return Me("lib_societe")
            End Get
            Set(ByVal value As String)
                Me("lib_societe") = value
            End Set
        End Property
        Public Property adresse_1 As String
            Get
                Return Me("adresse_1")
            End Get
            Set(ByVal value As String)
                Me("adresse_1") = value
            End Set
        End Property
        Public Property adresse_2 As String
            Get
                Return Me("adresse_2")
            End Get
            Set(ByVal value As String)
                Me("adresse_2") = value
            End Set
        End Property
        Public Property adresse_3 As String
            Get
                Return Me("adresse_3")
            End Get
            Set(ByVal value As String)
                Me("adresse_3") = value
            End Set
        End Property
        Public Property phy_adresse As String
            Get
                Return Me("phy_adresse")
            End Get
            Set(ByVal value As String)
                Me("phy_adresse") = value
            End Set
        End Property
        Public Property code_postal As String
            Get
                Return Me("code_postal")
            End Get
            Set(ByVal value As String)
                Me("code_postal") = value
            End Set
        End Property
        Public Property phy_code_postal As String
            Get
                Return Me("phy_code_postal")
            End Get
            Set(ByVal value As String)
                Me("phy_code_postal") = value
            End Set
        End Property
        Public Property ville As String
            Get
                Return Me("ville")
            End Get
            Set(ByVal value As String)
                Me("ville") = value
            End Set
        End Property
        Public Property phy_ville As String
            Get
                Return Me("phy_ville")
            End Get
            Set(ByVal value As String)
                Me("phy_ville") = value
            End Set
        End Property
        Public Property cod_pays As String
            Get
                Return Me("cod_pays")
            End Get
            Set(ByVal value As String)
                Me("cod_pays") = value
            End Set
        End Property
        Public Property phy_pays As String
            Get
                Return Me("phy_pays")
            End Get
            Set(ByVal value As String)
                Me("phy_pays") = value
            End Set
        End Property
        Public Property etat_province As String
            Get
                Return Me("etat_province")
            End Get
            Set(ByVal value As String)
                Me("etat_province") = value
            End Set
        End Property
        Public Property phy_etat_province As String
            Get
                Return Me("phy_etat_province")
            End Get
            Set(ByVal value As String)
                Me("phy_etat_province") = value
            End Set
        End Property
        Public Property telephone As String
            Get
                Return Me("telephone")
            End Get
            Set(ByVal value As String)
                Me("telephone") = value
            End Set
        End Property
        Public Property id_type_relation As Integer
            Get
                Return Me("id_type_relation")
            End Get
            Set(ByVal value As Integer)
                Me("id_type_relation") = value
            End Set
        End Property
        Public Property liste_points As Boolean
            Get
                Return Me("liste_points")
            End Get
            Set(ByVal value As Boolean)
                Me("liste_points") = value
            End Set
        End Property
        Public Property modifications_apportees As Boolean
            Get
                Return Me("modifications_apportees")
            End Get
            Set(ByVal value As Boolean)
                Me("modifications_apportees") = value
            End Set
        End Property
    End Class

End Class
