''' <summary>
''' Typed DataSet of the folder observer's configurations: one row per watched folder (folder, file
''' mask, printer, action). claUserGlobalSettings fills it from, and saves it to, the list section
''' "observateur.configurations" of the user settings file.
''' </summary>
Public Class dsConfigObservateur0
    Inherits DataSet

    Private _dtConfigObservateur As dtConfigObservateurDataTable

    Public Sub New()
        MyBase.New("dsConfigObservateur0")
        _dtConfigObservateur = New dtConfigObservateurDataTable
        Tables.Add(_dtConfigObservateur)
    End Sub

    Public ReadOnly Property dtConfigObservateur() As dtConfigObservateurDataTable
        Get
            Return _dtConfigObservateur
        End Get
    End Property

    ''' <summary>
    ''' Table of the configurations. Each column has a default, so a new row never holds DBNull.
    ''' </summary>
    Public Class dtConfigObservateurDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("dtConfigObservateur")
            Columns.Add("num_config", GetType(Integer)).DefaultValue = 0
            Columns.Add("directory", GetType(String)).DefaultValue = ""
            Columns.Add("file_mask", GetType(String)).DefaultValue = ""
            Columns.Add("printer_name", GetType(String)).DefaultValue = ""
            Columns.Add("action", GetType(Short)).DefaultValue = CShort(0)
        End Sub

        Protected Overrides Function CreateInstance() As DataTable
            Return New dtConfigObservateurDataTable
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New dtConfigObservateurRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(dtConfigObservateurRow)
        End Function

        Public Function NewdtConfigObservateurRow() As dtConfigObservateurRow
            Return CType(NewRow(), dtConfigObservateurRow)
        End Function

        Public Sub AdddtConfigObservateurRow(ByVal p_Row As dtConfigObservateurRow)
            Rows.Add(p_Row)
        End Sub

        ''' <summary>
        ''' Replaces the rows with those of a list section (one Dictionary(Of String, String) per
        ''' row, name -> value). A value missing from a row keeps the column default.
        ''' </summary>
        Public Sub ImportArrayList(ByVal p_Liste As ArrayList)
            Clear()
            If p_Liste Is Nothing Then Return
            For Each l_Donnees As Dictionary(Of String, String) In p_Liste
                Dim l_Row As dtConfigObservateurRow = NewdtConfigObservateurRow()
                For Each l_Colonne As DataColumn In Columns
                    If l_Donnees.ContainsKey(l_Colonne.ColumnName) AndAlso l_Donnees(l_Colonne.ColumnName) IsNot Nothing Then
                        l_Row(l_Colonne) = Convert.ChangeType(l_Donnees(l_Colonne.ColumnName), l_Colonne.DataType, Globalization.CultureInfo.InvariantCulture)
                    End If
                Next
                Rows.Add(l_Row)
            Next
            AcceptChanges()
        End Sub

        ''' <summary>
        ''' Gives the rows (deleted ones left out) in the form of a list section.
        ''' </summary>
        Public Function ExportToArrayList() As ArrayList
            Dim l_Liste As New ArrayList
            For Each l_Row As DataRow In Rows
                If l_Row.RowState = DataRowState.Deleted Then Continue For
                Dim l_Donnees As New Dictionary(Of String, String)
                For Each l_Colonne As DataColumn In Columns
                    l_Donnees.Add(l_Colonne.ColumnName, Convert.ToString(l_Row(l_Colonne), Globalization.CultureInfo.InvariantCulture))
                Next
                l_Liste.Add(l_Donnees)
            Next
            Return l_Liste
        End Function

    End Class

    Public Class dtConfigObservateurRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property num_config() As Integer
            Get
                Return CInt(Me("num_config"))
            End Get
            Set(ByVal value As Integer)
                Me("num_config") = value
            End Set
        End Property

        Public Property directory() As String
            Get
                Return CStr(Me("directory"))
            End Get
            Set(ByVal value As String)
                Me("directory") = value
            End Set
        End Property

        Public Property file_mask() As String
            Get
                Return CStr(Me("file_mask"))
            End Get
            Set(ByVal value As String)
                Me("file_mask") = value
            End Set
        End Property

        Public Property printer_name() As String
            Get
                Return CStr(Me("printer_name"))
            End Get
            Set(ByVal value As String)
                Me("printer_name") = value
            End Set
        End Property

        Public Property action() As Short
            Get
                Return CShort(Me("action"))
            End Get
            Set(ByVal value As Short)
                Me("action") = value
            End Set
        End Property

        ''' <summary>
        ''' The line the observer writes when it starts watching this row's folder.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "Config #" & num_config.ToString & " : Répertoire = " & directory & " ; Masque = " & file_mask & " ; Imprimante = " & printer_name & " ; Action = " & action.ToString
        End Function

    End Class

End Class
