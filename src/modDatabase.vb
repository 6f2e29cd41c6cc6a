''' <summary>
''' Reads from the program's databases, and fills the globals that the windows share.
''' </summary>
Module modDatabase

    ''' <summary>
    ''' The unit tables of units.mdb, kept under the same names in dsgDataSetUnits; the first six
    ''' are those of the user's units (frmChangeUnits).
    ''' </summary>
    Public ReadOnly UnitTables() As String = {"volume", "mass", "time", "pressure", "temperature", _
        "velocity", "length", "density", "viscosity"}

    ''' <summary>
    ''' Fills table sDataTableName of dsDataSet with the rows of sTable that sClause picks,
    ''' replacing what that table held.
    ''' </summary>
    Public Sub GetSpecifiedTableData(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal sTable As String, _
            ByVal sClause As String, ByVal sDataTableName As String, ByRef dsDataSet As DataSet)

        oledbdaAdapter.SelectCommand.CommandText = "SELECT " & sTable & ".* FROM " & sTable & " " & sClause
        If dsDataSet.Tables.Contains(sDataTableName) Then
            dsDataSet.Tables(sDataTableName).Clear()
        End If
        If (oledbcnConnection.State = ConnectionState.Closed) Then
            oledbcnConnection.Open()
        Else
            oledbcnConnection.Close()
            oledbcnConnection.Open()
        End If

        oledbdaAdapter.Fill(dsDataSet, sDataTableName)
        oledbcnConnection.Close()

    End Sub

    ''' <summary>
    ''' Returns the first row of sTable that sClause picks, its ? placeholders taken by the values
    ''' in order. Throws when there is none.
    ''' </summary>
    Public Function ReadApplicationRow(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal sTable As String, _
            ByVal sClause As String, ByVal ParamArray oValues() As Object) As DataRow

        Dim dsDataSet As New DataSet
        Dim oValue As Object

        For Each oValue In oValues
            oledbdaAdapter.SelectCommand.Parameters.AddWithValue("", oValue)
        Next
        Try
            GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, sTable, sClause, sTable, dsDataSet)
        Finally
            oledbdaAdapter.SelectCommand.Parameters.Clear()
        End Try
        Return dsDataSet.Tables(sTable).Rows(0)

    End Function

    ''' <summary>
    ''' Fills the globals at start: the user's defaults, the unit tables, the meter tables that the
    ''' windows look up, a blank application and customer and empty meter collections.
    ''' </summary>
    Public Sub LoadGlobalData()

        Dim oledbcnUnits As New OleDb.OleDbConnection(My.Settings.unitsConnectionString)
        Dim oledbcnMeters As New OleDb.OleDbConnection(My.Settings.metersConnectionString)
        Dim sTable As String

        For Each sTable In UnitTables
            GetSpecifiedTableData(oledbcnUnits, New OleDb.OleDbDataAdapter("", oledbcnUnits), sTable, "", sTable, dsgDataSetUnits)
        Next
        GetSpecifiedTableData(oledbcnMeters, New OleDb.OleDbDataAdapter("", oledbcnMeters), "inline", "", "Inline", dsgDataSetMeters)
        GetSpecifiedTableData(oledbcnMeters, New OleDb.OleDbDataAdapter("", oledbcnMeters), "m23_featurelist", _
            "WHERE featurenumber = 11", "M23_featurelist", dsgDataSetMeters)

        cDefaults = New clsDefaults
        cDefaults.GetDefaults()
        cApplication = New clsApplicationInfo
        cCustomer = New clsCustomer
        colSizedMeters = New Collection
        colSpecifiedMeters = New Collection

    End Sub

End Module
