''' <summary>
''' Holds the properties of the last liquid loaded by SetupOtherLiquidProperties, as modCalcIdealGas
''' does for gases. The calculations below use whatever was loaded last, shared across the program.
''' </summary>
Module modCalcOtherLiquid

    'Module Data.
    '------------
    Dim dblOtherLiquidDensity As Double = 0.0
    Dim sOtherLiquidDensityUnit As String = "lb/ft^3"
    Dim dblOtherLiquidViscosity As Double = 0.0
    Dim sOtherLiquidViscosityUnit As String = "cP"

    ''' <summary>
    ''' A liquid's density is taken as the stored one at every condition.
    ''' </summary>
    Public Sub OtherLiquidCalculation_Density(ByRef ProcessConditions As clsProcessCondition)

        ProcessConditions.DensityValue = dblOtherLiquidDensity
        ProcessConditions.DensityUnit = sOtherLiquidDensityUnit

    End Sub

    Public Sub OtherLiquidCalculation_Viscosity(ByRef ProcessConditions As clsProcessCondition)

        ProcessConditions.ViscosityValue = dblOtherLiquidViscosity
        ProcessConditions.ViscosityUnit = sOtherLiquidViscosityUnit

    End Sub

    ''' <summary>
    ''' Reads the liquid sName from the otherliquid table. Overwrites the caller's adapter command
    ''' text and leaves the connection closed.
    ''' </summary>
    Public Sub SetupOtherLiquidProperties(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, _
            ByVal sName As String)

        Dim dsDataSet As New DataSet
        Dim dvView As New DataView

        'Query the database and create a custom dataview.
        '-------------------------------------------------
        oledbdaAdapter.SelectCommand.CommandText = "SELECT otherliquid.* " & _
        "FROM otherliquid"
        If (oledbcnConnection.State = ConnectionState.Closed) Then
            oledbcnConnection.Open()
        Else
            oledbcnConnection.Close()
            oledbcnConnection.Open()
        End If

        'Extract the data from the data source.
        '--------------------------------------
        oledbdaAdapter.Fill(dsDataSet)

        'Find the liquid.
        '----------------
        dvView.Table = dsDataSet.Tables(0)
        dvView.Sort = "name ASC"
        Dim iIndex As Integer = dvView.Find(sName)

        Try
            'Extract the liquid values and send to module.
            '---------------------------------------------
            dblOtherLiquidDensity = CDbl(dvView.Item(iIndex).Item("density"))
            sOtherLiquidDensityUnit = CStr(dvView.Item(iIndex).Item("densityunit"))
            dblOtherLiquidViscosity = CDbl(dvView.Item(iIndex).Item("viscosity"))
            sOtherLiquidViscosityUnit = CStr(dvView.Item(iIndex).Item("viscosityunit"))
        Finally
            'Destroy elements.
            '-----------------
            dsDataSet.Dispose()
            dvView.Dispose()
            oledbcnConnection.Close()
        End Try

    End Sub

    Public Property GetOtherLiquidDensity() As Double
        Set(ByVal Value As Double)
            dblOtherLiquidDensity = Value
        End Set
        Get
            Return dblOtherLiquidDensity
        End Get
    End Property

    Public Property GetOtherLiquidDensityUnit() As String
        Set(ByVal Value As String)
            sOtherLiquidDensityUnit = Value
        End Set
        Get
            Return sOtherLiquidDensityUnit
        End Get
    End Property

    Public Property GetOtherLiquidViscosity() As Double
        Set(ByVal Value As Double)
            dblOtherLiquidViscosity = Value
        End Set
        Get
            Return dblOtherLiquidViscosity
        End Get
    End Property

    Public Property GetOtherLiquidViscosityUnit() As String
        Set(ByVal Value As String)
            sOtherLiquidViscosityUnit = Value
        End Set
        Get
            Return sOtherLiquidViscosityUnit
        End Get
    End Property

End Module
