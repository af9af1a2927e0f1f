''' <summary>
''' Typed DataSet of the Artios environments: CONFIG_ARTIOS (one row per environment, key
''' NUM_CONFIG), CONFIG_OVERLAYS (the overlay classes shown for standards "STD" and studies "ETU")
''' and CONFIG_CHAMPS (the custom fields, key NUM_CONFIG + NUM_ORDER). Every column has a default,
''' so a new row never holds DBNull and the typed properties can be read at once.
''' </summary>
Public Class dsConfigArtios0
    Inherits DataSet

    ''' <summary>
    ''' The three tables are created by their initializers before the constructor body runs, and the
    ''' constructor adds these same instances to Tables, so CONFIG_ARTIOS and
    ''' Tables("CONFIG_ARTIOS") are one object; edits through either are seen by the other.
    ''' </summary>
    Public ReadOnly Property CONFIG_ARTIOS As New CONFIG_ARTIOSDataTable
    Public ReadOnly Property CONFIG_OVERLAYS As New CONFIG_OVERLAYSDataTable
    Public ReadOnly Property CONFIG_CHAMPS As New CONFIG_CHAMPSDataTable

    Public Sub New()
        DataSetName = "dsConfigArtios0"
        ' AddRange puts the tables at indexes 0, 1 and 2 in this order. No DataRelation is
        ' declared, so NUM_CONFIG ties overlays and fields to an environment by value only, and
        ' deleting an environment row leaves its overlays and fields in place.
        Tables.AddRange(New DataTable() {CONFIG_ARTIOS, CONFIG_OVERLAYS, CONFIG_CHAMPS})
    End Sub

    ''' <summary>
    ''' Adds a column whose default keeps new rows free of DBNull.
    ''' </summary>
    Private Shared Function Colonne(ByVal p_Table As DataTable, ByVal p_Nom As String, ByVal p_Defaut As Object) As DataColumn
        ' The column's type is taken from the default's runtime type: 0 gives Int32, 0S Int16, ""
        ' String and False Boolean. p_Defaut must not be Nothing, since GetType is called on it.
        Dim oColonne As DataColumn = p_Table.Columns.Add(p_Nom, p_Defaut.GetType)
        ' The column is returned so callers can keep it in a typed ...Column property or use it in
        ' a primary key.
        oColonne.DefaultValue = p_Defaut
        Return oColonne
    End Function

#Region "CONFIG_ARTIOS"
    Public Class CONFIG_ARTIOSDataTable
        Inherits DataTable

        Public ReadOnly Property NUM_CONFIGColumn As DataColumn
        Public ReadOnly Property NOM_ENVColumn As DataColumn
        Public ReadOnly Property VOLUME_HOSTNAMEColumn As DataColumn
        Public ReadOnly Property ARTIOS_HOSTNAMEColumn As DataColumn

        Public Sub New()
            TableName = "CONFIG_ARTIOS"
            ' NUM_CONFIG defaults to 0, the value InitNewRow starts counting from; as the primary
            ' key it is unique, so adding a second row with the same number throws a
            ' ConstraintException.
            NUM_CONFIGColumn = Colonne(Me, "NUM_CONFIG", 0)
            PrimaryKey = {NUM_CONFIGColumn}
            ' Every name in this list becomes a String column defaulting to "", including
            ' ID_STRING_CONFIG, which FindByID_STRING_CONFIG compares exactly.
            For Each sNom As String In {"NOM_ENV", "VOLUME_HOSTNAME", "VOLUME_DATABASE_TYPE", "VOLUME_ID_BASE", "VOLUME_ID_SOCIETE",
                                        "VOLUME_ID_SITE", "ID_STRING_CONFIG", "ARTIOS_HOSTNAME", "STD_ROOT_DIRECTORY",
                                        "MFG_ROOT_DIRECTORY", "ARD_ROOT_DIRECTORY", "XMLDATA_DIRECTORY", "IMAGE_DIRECTORY",
                                        "VRML_DIRECTORY", "VOLUEDIT_DIRECTORY", "REVISION_SEARCH"}
                Colonne(Me, sNom, "")
            Next
            ' The port is kept as text: the form writes and compares it as "16000".
            Colonne(Me, "ARTIOS_PORT", "16000")
            ' These Boolean columns default to False; the configuration file stores them as the
            ' invariant texts "True" and "False", which Convert turns back into Booleans on load.
            For Each sNom As String In {"IMAGE_WITHOUT_DIM", "VOLUEDIT_IMAGE", "MFG_SEARCH", "ARD_SEARCH"}
                Colonne(Me, sNom, False)
            Next
            ' Int32 columns defaulting to 0; a file value that is not an integer makes
            ' Convert.ChangeType throw during load.
            For Each sNom As String In {"VOLUEDIT_WIDTH", "OVERLAYS", "CUSTOM_FIELDS"}
                Colonne(Me, sNom, 0)
            Next
            ' Only these three string columns get a typed column property; the others are reached
            ' by name through Columns or through the row's properties.
            NOM_ENVColumn = Columns("NOM_ENV")
            VOLUME_HOSTNAMEColumn = Columns("VOLUME_HOSTNAME")
            ARTIOS_HOSTNAMEColumn = Columns("ARTIOS_HOSTNAME")
        End Sub

        ''' <summary>
        ''' Makes NewRow and every row added to this table a CONFIG_ARTIOSRow, so the casts in the
        ''' For Each loops below and in callers succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CONFIG_ARTIOSRow(builder)
        End Function

        ''' <summary>
        ''' Tells DataTable the row class to use when it builds typed row arrays; it must name the
        ''' same class as NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(CONFIG_ARTIOSRow)
        End Function

        ''' <summary>
        ''' Looks the number up in the primary-key index; the DataRow found is narrowed to the typed
        ''' row, and Nothing comes back when no row has that number.
        ''' </summary>
        Public Function FindByNUM_CONFIG(ByVal p_Num_Config As Integer) As CONFIG_ARTIOSRow
            Return Rows.Find(p_Num_Config)
        End Function

        ''' <summary>
        ''' The environment whose key "#host#type#base#company#site#" is p_Id_String, other than the
        ''' environment p_Num_Config_Exclu (0 excludes none, numbers start at 1).
        ''' </summary>
        Public Function FindByID_STRING_CONFIG(ByVal p_Id_String As String, ByVal p_Num_Config_Exclu As Integer) As CONFIG_ARTIOSRow
            ' A linear scan, since ID_STRING_CONFIG has no index; the first matching row in Rows
            ' order is returned.
            For Each oRow As CONFIG_ARTIOSRow In Rows
                ' The Deleted test comes first because reading a field of a deleted row throws;
                ' AndAlso stops before the read. With p_Num_Config_Exclu = 3 while editing
                ' environment 3, its own unchanged key is not reported as a clash.
                If oRow.RowState <> DataRowState.Deleted AndAlso oRow.NUM_CONFIG <> p_Num_Config_Exclu _
                   AndAlso oRow.ID_STRING_CONFIG = p_Id_String Then Return oRow
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' True when an environment other than p_Num_Config_Exclu already has this name (case
        ''' ignored).
        ''' </summary>
        Public Function ExistsLibelle(ByVal p_Libelle As String, ByVal p_Num_Config_Exclu As Integer) As Boolean
            ' Same scan and exclusion rule as FindByID_STRING_CONFIG, here on the environment
            ' name.
            For Each oRow As CONFIG_ARTIOSRow In Rows
                ' OrdinalIgnoreCase makes "Prod" and "PROD" clash, while names that differ by
                ' leading or trailing spaces do not.
                If oRow.RowState <> DataRowState.Deleted AndAlso oRow.NUM_CONFIG <> p_Num_Config_Exclu _
                   AndAlso String.Equals(oRow.NOM_ENV, p_Libelle, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' A new row, not yet added, numbered one above the highest NUM_CONFIG of the table.
        ''' </summary>
        Public Function InitNewRow() As CONFIG_ARTIOSRow
            ' NewRow gives NUM_CONFIG its default 0; the loop raises it to the highest number
            ' among rows that are not deleted. With live rows 1, 2 and 5 it ends at 5, then 6; on
            ' an empty table it ends at 1.
            Dim oRow As CONFIG_ARTIOSRow = NewRow()
            For Each oAutre As CONFIG_ARTIOSRow In Rows
                ' Deleted rows are skipped, so with live maximum 5 and a deleted 6, the new row
                ' gets 6 again. The row is not added, so two calls without adding return the same
                ' number.
                If oAutre.RowState <> DataRowState.Deleted AndAlso oAutre.NUM_CONFIG >= oRow.NUM_CONFIG Then oRow.NUM_CONFIG = oAutre.NUM_CONFIG
            Next
            oRow.NUM_CONFIG += 1
            Return oRow
        End Function

        ''' <summary>
        ''' Rows.Add enforces the NUM_CONFIG key, so adding a row numbered like an existing one
        ''' throws instead of replacing it.
        ''' </summary>
        Public Sub AddCONFIG_ARTIOSRow(ByVal p_Row As CONFIG_ARTIOSRow)
            Rows.Add(p_Row)
        End Sub
    End Class

    ''' <summary>
    ''' Built only by NewRowFromBuilder through the Friend constructor; each property reads or
    ''' writes the column of the same name and converts the stored Object to the property's type.
    ''' </summary>
    Public Class CONFIG_ARTIOSRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property NUM_CONFIG As Integer

            Get

                ' The stored Object is converted to Integer on return; a DBNull here would throw
                ' InvalidCastException, which the column default prevents for rows made by NewRow.
                Return Me("NUM_CONFIG")

            End Get

            Set(ByVal value As Integer)

                Me("NUM_CONFIG") = value

            End Set

        End Property
        Public Property NOM_ENV As String
            Get
                Return Me("NOM_ENV")
            End Get
            Set(ByVal value As String)
                Me("NOM_ENV") = value
            End Set
        End Property
        Public Property VOLUME_HOSTNAME As String
            Get
                Return Me("VOLUME_HOSTNAME")
            End Get
            Set(ByVal value As String)
                Me("VOLUME_HOSTNAME") = value
            End Set
        End Property
        Public Property VOLUME_DATABASE_TYPE As String
            Get
                Return Me("VOLUME_DATABASE_TYPE")
            End Get
            Set(ByVal value As String)
                Me("VOLUME_DATABASE_TYPE") = value
            End Set
        End Property
        Public Property VOLUME_ID_BASE As String
            Get
                Return Me("VOLUME_ID_BASE")
            End Get
            Set(ByVal value As String)
                Me("VOLUME_ID_BASE") = value
            End Set
        End Property
        Public Property VOLUME_ID_SOCIETE As String
            Get
                Return Me("VOLUME_ID_SOCIETE")
            End Get
            Set(ByVal value As String)
                Me("VOLUME_ID_SOCIETE") = value
            End Set
        End Property
        Public Property VOLUME_ID_SITE As String
            Get
                Return Me("VOLUME_ID_SITE")
            End Get
            Set(ByVal value As String)
                Me("VOLUME_ID_SITE") = value
            End Set
        End Property
        Public Property ID_STRING_CONFIG As String
            Get
                Return Me("ID_STRING_CONFIG")
            End Get
            Set(ByVal value As String)
                Me("ID_STRING_CONFIG") = value
            End Set
        End Property
        Public Property ARTIOS_HOSTNAME As String
            Get
                Return Me("ARTIOS_HOSTNAME")
            End Get
            Set(ByVal value As String)
                Me("ARTIOS_HOSTNAME") = value
            End Set
        End Property
        Public Property ARTIOS_PORT As String
            Get
                Return Me("ARTIOS_PORT")
            End Get
            Set(ByVal value As String)
                Me("ARTIOS_PORT") = value
            End Set
        End Property
        Public Property STD_ROOT_DIRECTORY As String
            Get
                Return Me("STD_ROOT_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("STD_ROOT_DIRECTORY") = value
            End Set
        End Property
        Public Property MFG_ROOT_DIRECTORY As String
            Get
                Return Me("MFG_ROOT_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("MFG_ROOT_DIRECTORY") = value
            End Set
        End Property
        Public Property ARD_ROOT_DIRECTORY As String
            Get
                Return Me("ARD_ROOT_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("ARD_ROOT_DIRECTORY") = value
            End Set
        End Property
        Public Property XMLDATA_DIRECTORY As String
            Get
                Return Me("XMLDATA_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("XMLDATA_DIRECTORY") = value
            End Set
        End Property
        Public Property IMAGE_DIRECTORY As String
            Get
                Return Me("IMAGE_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("IMAGE_DIRECTORY") = value
            End Set
        End Property
        Public Property VRML_DIRECTORY As String
            Get
                Return Me("VRML_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("VRML_DIRECTORY") = value
            End Set
        End Property
        Public Property IMAGE_WITHOUT_DIM As Boolean
            Get
                Return Me("IMAGE_WITHOUT_DIM")
            End Get
            Set(ByVal value As Boolean)
                Me("IMAGE_WITHOUT_DIM") = value
            End Set
        End Property
        Public Property VOLUEDIT_IMAGE As Boolean
            Get
                Return Me("VOLUEDIT_IMAGE")
            End Get
            Set(ByVal value As Boolean)
                Me("VOLUEDIT_IMAGE") = value
            End Set
        End Property
        Public Property VOLUEDIT_DIRECTORY As String
            Get
                Return Me("VOLUEDIT_DIRECTORY")
            End Get
            Set(ByVal value As String)
                Me("VOLUEDIT_DIRECTORY") = value
            End Set
        End Property
        ''' <summary>
        ''' Integer property over an Int32 column defaulting to 0.
        ''' </summary>
        Public Property VOLUEDIT_WIDTH As Integer
            Get
                Return Me("VOLUEDIT_WIDTH")
            End Get
            Set(ByVal value As Integer)
                Me("VOLUEDIT_WIDTH") = value
            End Set
        End Property
        Public Property MFG_SEARCH As Boolean
            Get
                Return Me("MFG_SEARCH")
            End Get
            Set(ByVal value As Boolean)
                Me("MFG_SEARCH") = value
            End Set
        End Property
        Public Property ARD_SEARCH As Boolean
            Get
                Return Me("ARD_SEARCH")
            End Get
            Set(ByVal value As Boolean)
                Me("ARD_SEARCH") = value
            End Set
        End Property
        Public Property REVISION_SEARCH As String
            Get
                Return Me("REVISION_SEARCH")
            End Get
            Set(ByVal value As String)
                Me("REVISION_SEARCH") = value
            End Set
        End Property
        ''' <summary>
        ''' OVERLAYS and CUSTOM_FIELDS are plain Integer columns; nothing in this DataSet keeps them
        ''' equal to the number of rows in CONFIG_OVERLAYS or CONFIG_CHAMPS.
        ''' </summary>
        Public Property OVERLAYS As Integer
            Get
                Return Me("OVERLAYS")
            End Get
            Set(ByVal value As Integer)
                Me("OVERLAYS") = value
            End Set
        End Property
        Public Property CUSTOM_FIELDS As Integer
            Get
                Return Me("CUSTOM_FIELDS")
            End Get
            Set(ByVal value As Integer)
                Me("CUSTOM_FIELDS") = value
            End Set
        End Property
    End Class
#End Region

#Region "CONFIG_OVERLAYS"
    Public Class CONFIG_OVERLAYSDataTable
        Inherits DataTable

        Public ReadOnly Property TYPE_OVERLAYColumn As DataColumn
        Public ReadOnly Property CLASSE_OVERLAYColumn As DataColumn

        Public Sub New()
            TableName = "CONFIG_OVERLAYS"
            ' No primary key is set on this table, so two overlay rows with identical values may
            ' coexist; NUM_CONFIG is kept in no property and is reached by name.
            Colonne(Me, "NUM_CONFIG", 0)
            TYPE_OVERLAYColumn = Colonne(Me, "TYPE_OVERLAY", "")
            ' CLASSE_OVERLAY is Int32 with default 0.
            CLASSE_OVERLAYColumn = Colonne(Me, "CLASSE_OVERLAY", 0)
            ' NAME_OVERLAY has neither a typed column property nor a row property; it is read and
            ' written by name.
            Colonne(Me, "NAME_OVERLAY", "")
        End Sub

        ''' <summary>
        ''' Same pattern as CONFIG_ARTIOSDataTable: every row of this table is a CONFIG_OVERLAYSRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CONFIG_OVERLAYSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CONFIG_OVERLAYSRow)
        End Function
    End Class

    Public Class CONFIG_OVERLAYSRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>"STD" (standards) or "ETU" (studies).</summary>
        Public Property TYPE_OVERLAY As String
            Get
                Return Me("TYPE_OVERLAY")
            End Get
            Set(ByVal value As String)
                Me("TYPE_OVERLAY") = value
            End Set
        End Property
        Public Property CLASSE_OVERLAY As Integer
            Get
                Return Me("CLASSE_OVERLAY")
            End Get
            Set(ByVal value As Integer)
                Me("CLASSE_OVERLAY") = value
            End Set
        End Property
    End Class
#End Region

#Region "CONFIG_CHAMPS"
    Public Class CONFIG_CHAMPSDataTable
        Inherits DataTable

        Public ReadOnly Property NUM_ORDERColumn As DataColumn
        Public ReadOnly Property NOM_CHAMPColumn As DataColumn
        Public ReadOnly Property FOR_LAYOUTColumn As DataColumn
        Public ReadOnly Property FOR_DESIGNColumn As DataColumn
        Public ReadOnly Property ID_ARTIOSColumn As DataColumn
        Public ReadOnly Property CODE_ARTIOSColumn As DataColumn
        Public ReadOnly Property ZONE_VOLUMEColumn As DataColumn

        Public Sub New()
            TableName = "CONFIG_CHAMPS"
            ' The NUM_CONFIG column is held in a local only to build the composite key below.
            Dim oNumConfig As DataColumn = Colonne(Me, "NUM_CONFIG", 0)
            ' The default 0S makes NUM_ORDER an Int16 column, so the row property,
            ' FindByNUM_CONFIGNUM_ORDER and InitNewRow all work with Short.
            NUM_ORDERColumn = Colonne(Me, "NUM_ORDER", 0S)
            ' The key is the pair: order 1 may exist in environment 2 and in environment 4, but
            ' only once within each environment.
            PrimaryKey = {oNumConfig, NUM_ORDERColumn}
            NOM_CHAMPColumn = Colonne(Me, "NOM_CHAMP", "")
            FOR_LAYOUTColumn = Colonne(Me, "FOR_LAYOUT", False)
            FOR_DESIGNColumn = Colonne(Me, "FOR_DESIGN", False)
            ID_ARTIOSColumn = Colonne(Me, "ID_ARTIOS", 0)
            CODE_ARTIOSColumn = Colonne(Me, "CODE_ARTIOS", "")
            ZONE_VOLUMEColumn = Colonne(Me, "ZONE_VOLUME", "")
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New CONFIG_CHAMPSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(CONFIG_CHAMPSRow)
        End Function

        Public Function FindByNUM_CONFIGNUM_ORDER(ByVal p_Num_Config As Integer, ByVal p_Num_Order As Short) As CONFIG_CHAMPSRow
            ' The key values must be given in PrimaryKey order, NUM_CONFIG then NUM_ORDER; Nothing
            ' is returned when the pair is absent.
            Return Rows.Find(New Object() {p_Num_Config, p_Num_Order})
        End Function

        ''' <summary>
        ''' True when another field of environment p_Num_Config (order other than
        ''' p_Num_Order_Exclu) already has this name (case ignored).
        ''' </summary>
        Public Function ExistsLibelle(ByVal p_Libelle As String, ByVal p_Num_Config As Integer, ByVal p_Num_Order_Exclu As Short) As Boolean
            ' Only rows of environment p_Num_Config are compared, so two environments may each
            ' have a field with the same name.
            For Each oRow As CONFIG_CHAMPSRow In Rows
                ' Deleted rows are tested first so their fields are never read; the field being
                ' edited is skipped through its order number.
                If oRow.RowState <> DataRowState.Deleted AndAlso oRow.NUM_CONFIG = p_Num_Config AndAlso oRow.NUM_ORDER <> p_Num_Order_Exclu _
                   AndAlso String.Equals(oRow.NOM_CHAMP, p_Libelle, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' A new field of environment p_Num_Config, not yet added, placed after its last field.
        ''' </summary>
        Public Function InitNewRow(ByVal p_Num_Config As Integer) As CONFIG_CHAMPSRow
            ' NewRow sets NUM_ORDER to 0; NUM_CONFIG is set here because the new field belongs to
            ' p_Num_Config, not to the default environment 0.
            Dim oRow As CONFIG_CHAMPSRow = NewRow()
            oRow.NUM_CONFIG = p_Num_Config
            ' Only live rows of the same environment count: with environment 2 holding orders 1
            ' and 3 and environment 4 holding 9, the new field of environment 2 ends at 3, then 4.
            For Each oAutre As CONFIG_CHAMPSRow In Rows
                If oAutre.RowState <> DataRowState.Deleted AndAlso oAutre.NUM_CONFIG = p_Num_Config _
                   AndAlso oAutre.NUM_ORDER >= oRow.NUM_ORDER Then oRow.NUM_ORDER = oAutre.NUM_ORDER
            Next
            ' Short addition; from 32767 it overflows and throws under Visual Basic's default
            ' overflow checking. The row is not added, so two calls without adding return the same
            ' order.
            oRow.NUM_ORDER += 1S
            Return oRow
        End Function

        ''' <summary>
        ''' Rows.Add checks the NUM_CONFIG + NUM_ORDER key; a duplicate pair throws a
        ''' ConstraintException.
        ''' </summary>
        Public Sub AddCONFIG_CHAMPSRow(ByVal p_Row As CONFIG_CHAMPSRow)
            Rows.Add(p_Row)
        End Sub

        Public Sub RemoveCONFIG_CHAMPSRow(ByVal p_Row As CONFIG_CHAMPSRow)
            ' Rows.Remove takes the row out of the collection instead of marking it Deleted, so
            ' RejectChanges cannot restore it and it no longer appears to any scan.
            Rows.Remove(p_Row)
        End Sub
    End Class

    Public Class CONFIG_CHAMPSRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property NUM_CONFIG As Integer

            Get

                Return Me("NUM_CONFIG")

            End Get

            Set(ByVal value As Integer)

                Me("NUM_CONFIG") = value

            End Set

        End Property
        ''' <summary>
        ''' Short matches the Int16 column; setting a value outside the Short range fails before it
        ''' reaches the row.
        ''' </summary>
        Public Property NUM_ORDER As Short
            Get
                Return Me("NUM_ORDER")
            End Get
            Set(ByVal value As Short)
                Me("NUM_ORDER") = value
            End Set
        End Property
        Public Property NOM_CHAMP As String
            Get
                Return Me("NOM_CHAMP")
            End Get
            Set(ByVal value As String)
                Me("NOM_CHAMP") = value
            End Set
        End Property
        ''' <summary>
        ''' FOR_LAYOUT and FOR_DESIGN are independent Boolean flags, both False on a new field.
        ''' </summary>
        Public Property FOR_LAYOUT As Boolean
            Get
                Return Me("FOR_LAYOUT")
            End Get
            Set(ByVal value As Boolean)
                Me("FOR_LAYOUT") = value
            End Set
        End Property
        Public Property FOR_DESIGN As Boolean
            Get
                Return Me("FOR_DESIGN")
            End Get
            Set(ByVal value As Boolean)
                Me("FOR_DESIGN") = value
            End Set
        End Property
        ''' <summary>Number of the Artios user field; 0 when the value comes from CODE_ARTIOS.</summary>
        Public Property ID_ARTIOS As Integer
            Get
                Return Me("ID_ARTIOS")
            End Get
            Set(ByVal value As Integer)
                Me("ID_ARTIOS") = value
            End Set
        End Property
        Public Property CODE_ARTIOS As String
            Get
                Return Me("CODE_ARTIOS")
            End Get
            Set(ByVal value As String)
                Me("CODE_ARTIOS") = value
            End Set
        End Property
        Public Property ZONE_VOLUME As String
            Get
                Return Me("ZONE_VOLUME")
            End Get
            Set(ByVal value As String)
                Me("ZONE_VOLUME") = value
            End Set
        End Property
    End Class
#End Region

End Class
