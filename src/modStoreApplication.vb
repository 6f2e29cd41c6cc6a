''' <summary>
''' Stores the application, its pipe, process conditions, fluid and specified meters in newapps.mdb,
''' and reads the stored meters back. A new application (ApplicationIndex 0) takes the next free
''' index; storing it again replaces its rows.
''' </summary>
Module modStoreApplication

    'Module Data.
    '------------
    ''' <summary>
    ''' The columns of table SpecifiedMeters that hold a clsSpecifiedMeter property of the same name.
    ''' </summary>
    Public ReadOnly MeterColumns() As String = {"ParentNumber", "TagNumber", "ProcessFluid", _
        "ProbeLength_MeterSize", "ProcessConnection_Flange", "ConnectionMaterial", "ElectronicsMounting", _
        "DisplayOptions", "InputPower", "OutputSignal", "ProcessTemperature", "PressureTransducer", _
        "PrintInfo", "MeterSizeName", "InsideDiameter", "InsidiameterUnit", "SerialNumber", "SpecialNotes", _
        "SpecifiedMeterWarnings"}

#Region "Application, pipe and process conditions"

    Public Sub UpdateApplicationTable(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim objMaxIndex As Object
        Dim sCompanyName As String = " "

        'A new application takes the index after the highest stored one.
        '----------------------------------------------------------------
        If cApplication.ApplicationIndex = 0 Then
            objMaxIndex = ExecuteScalar(oledbcnConnection, "SELECT MAX(ApplicationIndex) FROM Application")
            If IsDBNull(objMaxIndex) Then objMaxIndex = 0
            cApplication.ApplicationIndex = CInt(objMaxIndex) + 1
        End If

        'A company name of a single space marks an application without a customer.
        '-------------------------------------------------------------------------
        If cCustomer.CustomerIndex <> "" Then sCompanyName = cCustomer.CompanyName

        StoreRow(oledbcnConnection, "Application", {"ApplicationIndex"}, {cApplication.ApplicationIndex}, _
            {"ApplicationName", "CustomerIndex", "CompanyName", "FluidType", "Fluid", "FlowRateType"}, _
            {cApplication.ApplicationName, CInt(Val(cCustomer.CustomerIndex)), sCompanyName, _
            cApplication.ApplicationFluidType, cApplication.ApplicationFluid, CInt(cApplication.FlowRateType)})

    End Sub

    Public Sub UpdatePipeTable(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        With cApplication.cPipeData
            StoreRow(oledbcnConnection, "Pipe", {"ApplicationIndex"}, {cApplication.ApplicationIndex}, _
                {"PipeType", "PipeOD", "PipeSchedule", "DIN_Number", "InsideDiameter", "PipeUnits"}, _
                {.ApplicationPipeType, .ApplicationPipeOD, .ApplicationPipeSchedule, .DIN_Number, _
                .PipeInsideDiameter, .ApplicationPipeUnits})
        End With

    End Sub

    Public Sub UpdateProcessParametersFlowRate(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim iCondition As Integer

        For iCondition = 1 To 3
            With ProcessCondition(iCondition)
                StoreConditionRow(oledbcnConnection, iCondition, {"FlowRate", "FlowRateUnit", "FlowRateTime"}, _
                    {.FlowRateValue, .FlowRateUnit, .FlowRateTime})
            End With
        Next

    End Sub

    Public Sub UpdateProcessParametersTemperature(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim iCondition As Integer

        For iCondition = 1 To 3
            With ProcessCondition(iCondition)
                StoreConditionRow(oledbcnConnection, iCondition, {"Temperature", "TemperatureUnit"}, _
                    {.TemperatureValue, .TemperatureUnit})
            End With
        Next

    End Sub

    Public Sub UpdateProcessParametersPressure(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim iCondition As Integer

        For iCondition = 1 To 3
            With ProcessCondition(iCondition)
                StoreConditionRow(oledbcnConnection, iCondition, {"Pressure", "PressureUnit"}, _
                    {.PressureValue, .PressureUnit})
            End With
        Next

    End Sub

    ''' <summary>
    ''' The condition of the application that the Condition column numbers: 1 minimum, 2 nominal,
    ''' 3 maximum.
    ''' </summary>
    Private Function ProcessCondition(ByVal iCondition As Integer) As clsProcessCondition

        Select Case iCondition
            Case 1
                ProcessCondition = cApplication.cProcessCondMin
            Case 2
                ProcessCondition = cApplication.cProcessCondNom
            Case Else
                ProcessCondition = cApplication.cProcessCondMax
        End Select

    End Function

    Private Sub StoreConditionRow(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal iCondition As Integer, _
            ByVal sColumns() As String, ByVal objValues() As Object)

        StoreRow(oledbcnConnection, "ProcessParameters", {"ApplicationIndex", "Condition"}, _
            {cApplication.ApplicationIndex, iCondition}, sColumns, objValues)

    End Sub

#End Region

#Region "Fluid properties"

    ''' <summary>
    ''' The fluid's own properties are kept by fluid name in the table of its kind.
    ''' </summary>
    Public Sub UpdateOtherGasParameters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        StoreRow(oledbcnConnection, "othergas", {"name"}, {cApplication.ApplicationFluid}, _
            FluidColumns("Other Gas"), FluidValues("Other Gas"))

    End Sub

    Public Sub UpdateOtherLiquidParameters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        StoreRow(oledbcnConnection, "otherliquid", {"name"}, {cApplication.ApplicationFluid}, _
            FluidColumns("Other Liquid"), FluidValues("Other Liquid"))

    End Sub

    Public Sub UpdateLiquifiedGasParameters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        StoreRow(oledbcnConnection, "liquifiedgas", {"name"}, {cApplication.ApplicationFluid}, _
            FluidColumns("Liquified Gas"), FluidValues("Liquified Gas"))

    End Sub

    ''' <summary>
    ''' The columns that hold a fluid type's own properties (none for Water and Liquid, whose
    ''' properties come from the fluids database).
    ''' </summary>
    Public Function FluidColumns(ByVal sFluidType As String) As String()

        Select Case sFluidType
            Case "Other Gas"
                FluidColumns = {"viscosity", "z", "gs"}
            Case "Other Liquid", "Liquified Gas"
                FluidColumns = {"density", "densityunit", "viscosity", "viscosityunit"}
            Case Else
                FluidColumns = New String() {}
        End Select

    End Function

    ''' <summary>
    ''' The values the fluid calculations hold for FluidColumns(sFluidType), in that order.
    ''' </summary>
    Public Function FluidValues(ByVal sFluidType As String) As Object()

        Select Case sFluidType
            Case "Other Gas"
                FluidValues = {GetOtherGasViscosity, GetOtherGasCompressibility, GetOtherGasSpecificGravity}
            Case "Other Liquid"
                FluidValues = {GetOtherLiquidDensity, GetOtherLiquidDensityUnit, _
                    GetOtherLiquidViscosity, GetOtherLiquidViscosityUnit}
            Case "Liquified Gas"
                FluidValues = {GetLiquifiedGasDensityValue, GetLiquifiedGasDensityUnit, _
                    GetLiquifiedGasViscosityValue, GetLiquifiedGasViscosityUnit}
            Case Else
                FluidValues = New Object() {}
        End Select

    End Function

    ''' <summary>
    ''' Gives the fluid calculations the values of FluidColumns(sFluidType), as a load from the
    ''' database would.
    ''' </summary>
    Public Sub SetFluidValues(ByVal sFluidType As String, ByVal objValues() As Object)

        Select Case sFluidType
            Case "Other Gas"
                GetOtherGasViscosity = CDbl(objValues(0))
                GetOtherGasViscosityUnit = "cP"
                GetOtherGasCompressibility = CDbl(objValues(1))
                GetOtherGasSpecificGravity = CDbl(objValues(2))
            Case "Other Liquid"
                GetOtherLiquidDensity = CDbl(objValues(0))
                GetOtherLiquidDensityUnit = CStr(objValues(1))
                GetOtherLiquidViscosity = CDbl(objValues(2))
                GetOtherLiquidViscosityUnit = CStr(objValues(3))
            Case "Liquified Gas"
                GetLiquifiedGasDensityValue = CDbl(objValues(0))
                GetLiquifiedGasDensityUnit = CStr(objValues(1))
                GetLiquifiedGasViscosityValue = CDbl(objValues(2))
                GetLiquifiedGasViscosityUnit = CStr(objValues(3))
        End Select

    End Sub

#End Region

#Region "Specified meters"

    ''' <summary>
    ''' Replaces the application's stored meters with colSpecifiedMeters, numbered from 1 in
    ''' collection order.
    ''' </summary>
    Public Sub SaveSpecifiedMeters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim cMeter As clsSpecifiedMeter
        Dim iMeterIndex As Integer = 0
        Dim objValues As New Collections.Generic.List(Of Object)
        Dim sColumn As String

        ExecuteStatement(oledbcnConnection, "DELETE FROM SpecifiedMeters WHERE ApplicationIndex = ?", _
            cApplication.ApplicationIndex)
        For Each cMeter In colSpecifiedMeters
            iMeterIndex = iMeterIndex + 1
            objValues.Clear()
            objValues.Add(cApplication.ApplicationIndex)
            objValues.Add(iMeterIndex)
            For Each sColumn In MeterColumns
                objValues.Add(CallByName(cMeter, sColumn, CallType.Get))
            Next
            InsertRow(oledbcnConnection, "SpecifiedMeters", {"ApplicationIndex", "MeterIndex"}, MeterColumns, _
                objValues.ToArray())
        Next

    End Sub

    ''' <summary>
    ''' Replaces the application's stored accessories with the selected accessories of each meter,
    ''' under the meter's number of SaveSpecifiedMeters.
    ''' </summary>
    Public Sub SaveSpecifiedAccessories(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim cMeter As clsSpecifiedMeter
        Dim iMeterIndex As Integer = 0
        Dim drRow As DataRow

        ExecuteStatement(oledbcnConnection, "DELETE FROM Accessories WHERE ApplicationIndex = ?", _
            cApplication.ApplicationIndex)
        For Each cMeter In colSpecifiedMeters
            iMeterIndex = iMeterIndex + 1
            For Each drRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
                InsertRow(oledbcnConnection, "Accessories", {"ApplicationIndex", "MeterIndex"}, _
                    {"Qty", "OrderCode", "description"}, _
                    {cApplication.ApplicationIndex, iMeterIndex, drRow("Qty"), drRow("OrderCode"), drRow("description")})
            Next
        Next

    End Sub

    ''' <summary>
    ''' Fills colSpecifiedMeters with the stored meters of cApplication, in MeterIndex order, each
    ''' with its selected accessories. Called after an application is loaded from the database.
    ''' </summary>
    Public Sub LoadSpecifiedMeters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter)

        Dim dsDataSet As New DataSet
        Dim drMeter As DataRow
        Dim drAccessory As DataRow
        Dim cMeter As clsSpecifiedMeter
        Dim sColumn As String

        'Read the meters and accessories of the application.
        '---------------------------------------------------
        oledbdaAdapter.SelectCommand.Parameters.AddWithValue("", cApplication.ApplicationIndex)
        Try
            GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, "SpecifiedMeters", _
                "WHERE ApplicationIndex = ? ORDER BY MeterIndex", "SpecifiedMeters", dsDataSet)
            GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, "Accessories", _
                "WHERE ApplicationIndex = ?", "Accessories", dsDataSet)
        Finally
            oledbdaAdapter.SelectCommand.Parameters.Clear()
        End Try

        'Build a new meter of each row.
        '------------------------------
        colSpecifiedMeters = New Collection
        For Each drMeter In dsDataSet.Tables("SpecifiedMeters").Rows
            cMeter = New clsSpecifiedMeter
            For Each sColumn In MeterColumns
                CallByName(cMeter, sColumn, CallType.Let, drMeter(sColumn))
            Next
            For Each drAccessory In dsDataSet.Tables("Accessories").Select("MeterIndex = " & CStr(drMeter("MeterIndex")))
                cMeter.SelectedAccessories.Tables("Accessories").Rows.Add(drAccessory("Qty"), _
                    drAccessory("OrderCode"), drAccessory("description"))
            Next
            cMeter.SelectedAccessories.AcceptChanges()
            colSpecifiedMeters.Add(cMeter)
        Next
        dsDataSet.Dispose()

    End Sub

#End Region

#Region "Statements"

    ''' <summary>
    ''' Updates the row of sTable whose key columns hold objKeys, or inserts it when there is none.
    ''' </summary>
    Private Sub StoreRow(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal sTable As String, _
            ByVal sKeys() As String, ByVal objKeys() As Object, ByVal sColumns() As String, ByVal objValues() As Object)

        Dim objParameters As New Collections.Generic.List(Of Object)(objValues)

        objParameters.AddRange(objKeys)
        If ExecuteStatement(oledbcnConnection, "UPDATE " & sTable & " SET " & String.Join(" = ?, ", sColumns) & _
                " = ? WHERE " & String.Join(" = ? AND ", sKeys) & " = ?", objParameters.ToArray()) = 0 Then
            objParameters = New Collections.Generic.List(Of Object)(objKeys)
            objParameters.AddRange(objValues)
            InsertRow(oledbcnConnection, sTable, sKeys, sColumns, objParameters.ToArray())
        End If

    End Sub

    ''' <summary>
    ''' Inserts a row of the key columns and the columns, objValues holding both in that order.
    ''' </summary>
    Private Sub InsertRow(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal sTable As String, _
            ByVal sKeys() As String, ByVal sColumns() As String, ByVal objValues() As Object)

        Dim sPlaceholders(objValues.Length - 1) As String
        Dim iIndex As Integer

        For iIndex = 0 To objValues.Length - 1
            sPlaceholders(iIndex) = "?"
        Next
        ExecuteStatement(oledbcnConnection, "INSERT INTO " & sTable & " (" & String.Join(", ", sKeys) & ", " & _
            String.Join(", ", sColumns) & ") VALUES (" & String.Join(", ", sPlaceholders) & ")", objValues)

    End Sub

    ''' <summary>
    ''' Runs one statement, its ? placeholders taken by the values in order, and returns the number of
    ''' rows it changed. The connection is left closed.
    ''' </summary>
    Private Function ExecuteStatement(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal sSql As String, _
            ByVal ParamArray objValues() As Object) As Integer

        Dim oledbcmdCommand As OleDb.OleDbCommand = MakeCommand(oledbcnConnection, sSql, objValues)

        ExecuteStatement = oledbcmdCommand.ExecuteNonQuery()
        oledbcnConnection.Close()

    End Function

    Private Function ExecuteScalar(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal sSql As String) As Object

        Dim oledbcmdCommand As OleDb.OleDbCommand = MakeCommand(oledbcnConnection, sSql, New Object() {})

        ExecuteScalar = oledbcmdCommand.ExecuteScalar()
        oledbcnConnection.Close()

    End Function

    Private Function MakeCommand(ByRef oledbcnConnection As OleDb.OleDbConnection, ByVal sSql As String, _
            ByVal objValues() As Object) As OleDb.OleDbCommand

        Dim objValue As Object

        MakeCommand = New OleDb.OleDbCommand(sSql, oledbcnConnection)
        For Each objValue In objValues
            MakeCommand.Parameters.AddWithValue("", objValue)
        Next
        If oledbcnConnection.State = ConnectionState.Closed Then oledbcnConnection.Open()

    End Function

#End Region

End Module
