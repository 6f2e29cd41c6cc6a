''' <summary>
''' Holds the properties of the last gas loaded by SetupOtherGasProperties. The calculations below
''' use whatever was loaded last, shared across the program.
''' </summary>
Module modCalcIdealGas

    'Module Data.
    '------------
    Dim dblOtherGasViscosity As Double = 0.0
    Dim sOtherGasViscosityUnit As String = ""
    ''' <summary>
    ''' Until a gas is loaded, specific gravity and compressibility are both 0.0, so the density
    ''' works out as 0/0, which is NaN for Double.
    ''' </summary>
    Dim dblOtherGasCompressibility As Double = 0.0
    Dim dblOtherGasSpecificGravity As Double = 0.0

    ''' <summary>
    ''' Density scales with specific gravity over compressibility, absolute pressure in atm, and
    ''' 273.15 over the kelvin temperature. For SG 0.6, Z 1, 2 atm and 300 K: 0.6 × 0.0807223 × 2 /
    ''' (300 / 273.15) ≈ 0.0882 lb/ft^3. The pressure must be absolute, hence the "-A" unit.
    ''' </summary>
    Public Sub IdealGasCalculation_Density(ByRef ProcessConditions As clsProcessCondition)

        'Calculate density for the process conditions.
        '---------------------------------------------
        Dim dblPressureInAtmosphericAbs As Double
        Dim dblTemperatureInK As Double

        'Convert the process condition to atmospheric units.
        '---------------------------------------------------
        dblPressureInAtmosphericAbs = ConvertPressureTo("atm(std)-A", ProcessConditions)

        'Convert the process temperature to K units.
        '-------------------------------------------
        dblTemperatureInK = ConvertTemperatureTo("K", ProcessConditions)

        'Calculate the density and send to the class.
        '--------------------------------------------
        ProcessConditions.DensityValue = dblOtherGasSpecificGravity / dblOtherGasCompressibility * _
        (0.0807223 * dblPressureInAtmosphericAbs / (dblTemperatureInK / 273.15))
        ProcessConditions.DensityUnit = "lb/ft^3"

    End Sub

    Public Sub IdealGasCalculation_Viscosity(ByRef ProcessConditions As clsProcessCondition)

        'Send the viscosity to the process condition class.
        '--------------------------------------------------
        ProcessConditions.ViscosityValue = dblOtherGasViscosity
        ' The unit is always cP; sOtherGasViscosityUnit is not consulted.
        ProcessConditions.ViscosityUnit = "cP"

    End Sub

    ''' <summary>
    ''' Overwrites the caller's adapter command text and leaves the connection closed.
    ''' </summary>
    Public Sub SetupOtherGasProperties(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, _
            ByVal sName As String)

        'This routine will extract other ideal gas data from the
        'database for calculations.
        '---------------------------------------------------------
        Dim dsDataSet As New DataSet
        Dim dvView As New DataView

        'Query the database and create a custom dataview.
        '-------------------------------------------------
        oledbdaAdapter.SelectCommand.CommandText = "SELECT othergas.* " & _
        "FROM othergas"
        ' An open connection is closed and reopened, so Fill always runs on a freshly opened
        ' connection.
        If (oledbcnConnection.State = ConnectionState.Closed) Then
            oledbcnConnection.Open()
        Else
            oledbcnConnection.Close()
            oledbcnConnection.Open()
        End If

        'Extract the data from the data source.
        '--------------------------------------
        oledbdaAdapter.Fill(dsDataSet)

        'Find the process connection index.
        '----------------------------------
        dvView.Table = dsDataSet.Tables(0)
        dvView.Sort = "name ASC"
        ' Find returns -1 if sName is not in othergas, and Item(-1) then throws. In that case the
        ' module values keep the previous gas, and the connection is closed all the same.
        Dim iIndex As Integer = dvView.Find(sName)

        Try
            'Extract the gas value and send to module.
            '-----------------------------------------
            dblOtherGasViscosity = CDbl(dvView.Item(iIndex).Item("viscosity"))
            sOtherGasViscosityUnit = "cP"
            dblOtherGasCompressibility = CDbl(dvView.Item(iIndex).Item("z"))
            dblOtherGasSpecificGravity = CDbl(dvView.Item(iIndex).Item("gs"))
        Finally
            'Destroy elements.
            '-----------------
            dsDataSet.Dispose()
            dvView.Dispose()
            oledbcnConnection.Close()
        End Try

    End Sub

    Public Property GetOtherGasViscosity() As Double
        Set(ByVal Value As Double)
            dblOtherGasViscosity = Value
        End Set
        Get
            Return dblOtherGasViscosity
        End Get
    End Property

    Public Property GetOtherGasViscosityUnit() As String
        Set(ByVal Value As String)
            sOtherGasViscosityUnit = Value
        End Set
        Get
            Return sOtherGasViscosityUnit
        End Get
    End Property

    Public Property GetOtherGasCompressibility() As Double
        Set(ByVal Value As Double)
            dblOtherGasCompressibility = Value
        End Set
        Get
            Return dblOtherGasCompressibility
        End Get
    End Property

    Public Property GetOtherGasSpecificGravity() As Double
        Set(ByVal Value As Double)
            dblOtherGasSpecificGravity = Value
        End Set
        Get
            Return dblOtherGasSpecificGravity
        End Get
    End Property

End Module
