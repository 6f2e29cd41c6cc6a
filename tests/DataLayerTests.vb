''' <summary>
''' The fluid, sizing, unit and database modules run on the program's databases, units and stand-ins.
''' </summary>
Public Class DataLayerTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so StartProgram runs again before every test in
    ''' this class.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>
    ''' Assigning to Condition, the function's own name, sets the value it returns. Only temperature
    ''' and pressure with their units are filled, so tests set flow and density themselves where
    ''' they need them.
    ''' </summary>
    Private Function Condition(ByVal dblTemperature As Double, ByVal sTemperatureUnit As String, _
            ByVal dblPressure As Double, ByVal sPressureUnit As String) As clsProcessCondition
        Condition = New clsProcessCondition
        Condition.TemperatureValue = dblTemperature
        Condition.TemperatureUnit = sTemperatureUnit
        Condition.PressureValue = dblPressure
        Condition.PressureUnit = sPressureUnit
    End Function

    <Fact>
    Public Sub OtherGasDensityAndViscosityFollowTheStoredGas()
        Dim oledbcn As Object = Nothing
        ' oledbcn starts as Nothing and its State is read later through late binding, so the test
        ' relies on OpenAdapter filling it in through that argument.
        Dim oledbda As Object = OpenAdapter(Settings.newappsConnectionString, oledbcn)
        Execute(Settings.newappsConnectionString, "INSERT INTO othergas (name, viscosity, z, gs) VALUES ('Test Gas', 0.012, 1, 0.6)")
        SetupOtherGasProperties(oledbcn, oledbda, "Test Gas")

        Dim cCondition As clsProcessCondition = Condition(300, "K", 2, "atm(std)-A")
        IdealGasCalculation_Density(cCondition)
        IdealGasCalculation_Viscosity(cCondition)
        ' 0.0882 lb/ft^3 matches the ideal-gas density P·M/(zRT) at 2 atm and 300 K for z of 1 and
        ' a molar mass 0.6 times air's, about 17.4 g/mol: 202650 × 0.01738 / (8.314 × 300) ≈ 1.412
        ' kg/m^3.
        Assert.Equal(0.0882, cCondition.DensityValue, 4)
        ' No precision is given, so the viscosity must come back exactly equal to the stored
        ' 0.012.
        Assert.Equal(0.012, cCondition.ViscosityValue)
        ' Setup is expected to leave the connection closed once it has read the gas.
        Assert.Equal(ConnectionState.Closed, oledbcn.State)
    End Sub

    <Fact>
    Public Sub LiquifiedGasPropertiesComeFromTheFluidsDatabaseAndTheDensityLibrary()
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(Settings.fluidsConnectionString, oledbcn)
        SetupLiquifiedGasProperties(oledbcn, oledbda, "Propane")

        Dim cCondition As clsProcessCondition = Condition(80, "deg F", 150, "psi-G")
        LiquifiedGasCalculation_Viscosity(cCondition)
        LiquifiedGasCalculation_Density(cCondition)
        ' The comparison is exact, so the viscosity calculation must pass
        ' GetLiquifiedGasViscosityValue through unchanged.
        Assert.Equal(GetLiquifiedGasViscosityValue, cCondition.ViscosityValue)
        ' Liquid propane near room temperature weighs about 31 lb/ft^3.
        Assert.InRange(cCondition.DensityValue, 29.0, 33.0)
        Assert.Equal("lb/ft^3", cCondition.DensityUnit)
    End Sub

    <Fact>
    Public Sub InlineMetersThatFitThePipeAreAddedSmallestFirst()
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(Settings.metersConnectionString, oledbcn)
        cApplication.cPipeData.PipeInsideDiameter = 2.067
        cApplication.cPipeData.ApplicationPipeUnits = "in"
        ' A fresh Collection keeps meters from any earlier call out of the list checked below.
        colSizedMeters = New Collection
        GetInlineMeter(oledbcn, oledbda)

        Dim sNames As New List(Of String)
        For Each cMeter As clsSizedMeters In colSizedMeters
            ' For the 2.067-inch pipe the accepted bores run from about 1.03 to 3.62 inches.
            Assert.InRange(cMeter.cMeterM22.MeterInsideDiameter, 0.5 * 2.067, 1.75 * 2.067)
            sNames.Add(cMeter.cMeterM22.MeterSizeName)
        Next
        ' Comparing the whole array checks that exactly these three sizes fit and that they come
        ' smallest first.
        Assert.Equal(New String() {"1.5-inch", "2-inch", "3-inch"}, sNames.ToArray())
    End Sub

    <Fact>
    Public Sub VelocityReynoldsNumberAndVelocityChecksOfAWaterFlow()
        Dim cPipe As New clsPipeData With {.PipeInsideDiameter = 6, .ApplicationPipeUnits = "in"}
        Dim cCondition As New clsProcessCondition With {.FlowRateValue = 1, .FlowRateUnit = "ft^3", .FlowRateTime = "sec", _
            .DensityValue = 62.4, .ViscosityValue = 1}
        cApplication.ApplicationFluidType = "Water"
        cApplication.FlowRateType = FlowRateTypes.VOLUMETRIC

        ' 1 ft^3/sec through a 6-inch bore: the area is π × 0.25² ≈ 0.1963 ft^2, so the velocity
        ' is 1 / 0.1963 ≈ 5.093 ft/sec.
        Assert.Equal(5.093, FluidCalculation_Velocity(cPipe, cCondition), 3)
        ' PipeAreaValue is read only after the velocity call, which is expected to have stored the
        ' area in cPipe.
        Assert.Equal(0.196, cPipe.PipeAreaValue, 3)
        ' The range fits ρvD/μ with the viscosity of 1 taken as 1 cP (6.72e-4 lb/ft·s): 62.4 ×
        ' 5.093 × 0.5 / 6.72e-4 ≈ 236,470.
        Assert.InRange(CalculateReynoldsNumber(cPipe, cCondition), 236400, 236500)
        ' Solved the other way, with the 2 as a bore in inches: 10000 × 6.72e-4 / (62.4 × 2/12) ≈
        ' 0.646 ft/sec.
        Assert.Equal(0.646, CalcVelocityFromRe(10000, 2, cCondition), 3)

        Dim cMeter As New clsSizedMeters("MODEL_M22")
        ' For water the accepted band lies somewhere above 0.5 and below 31 ft/sec; the test does
        ' not pin its ends.
        Assert.Equal("", CheckVelocity(cPipe, cMeter))
        Assert.True(cMeter.ApplicationSuitability)
        cPipe.PipeVelocityValue = 31
        Assert.Equal("Velocity High", CheckVelocity(cPipe, cMeter))
        cPipe.PipeVelocityValue = 0.5
        Assert.Equal("Velocity Low", CheckVelocity(cPipe, cMeter))
        ' The suitability flag, true after the passing check, is expected false once a check has
        ' failed.
        Assert.False(cMeter.ApplicationSuitability)
    End Sub

    <Fact>
    Public Sub GasVelocityLimitsFollowTheBoreAndTheMomentum()
        Dim cPipe As New clsPipeData With {.PipeInsideDiameter = 0.54, .ApplicationPipeUnits = "in", .PipeVelocityValue = 200}
        Dim cMeter As New clsSizedMeters("MODEL_M22")
        cApplication.ApplicationFluidType = "Other Gas"
        ' The low check takes its density from cApplication's minimum condition, so both the value
        ' and its unit are set here.
        cApplication.cProcessCondMin.DensityValue = 0.1
        cApplication.cProcessCondMin.DensityUnit = "lb/ft^3"

        ' At 200 ft/sec the velocity is too high in a 0.54-inch bore but accepted in a 2-inch one,
        ' so the gas high limit depends on the bore.
        Assert.Equal("Velocity High", CheckVelocity(cPipe, cMeter))
        cPipe.PipeInsideDiameter = 2
        Assert.Equal("", CheckVelocity(cPipe, cMeter))
        ' 15 ft/sec at 0.1 lb/ft^3 has a momentum of 22.5, below 25.
        cPipe.PipeVelocityValue = 15
        Assert.Equal("Velocity Low", CheckVelocity(cPipe, cMeter))
    End Sub

    <Fact>
    Public Sub PressureAndTemperatureConvertWithTheirOffsets()
        Dim cCondition As clsProcessCondition = Condition(212, "deg F", 0, "psi-G")
        ' 0 psi-G plus one atmosphere gives 14.696 psi-A, which is 1 atm absolute. 212 deg F gives
        ' 373.15 K and 100 deg C.
        Assert.Equal(14.696, ConvertPressureTo("psi-A", cCondition), 3)
        Assert.Equal(1.0, ConvertPressureTo("atm(std)-A", cCondition), 3)
        Assert.Equal(373.15, ConvertTemperatureTo("K", cCondition), 2)
        Assert.Equal(100.0, ConvertTemperatureTo("deg C", cCondition), 2)
        cCondition.PressureValue = 1
        cCondition.PressureUnit = "bar-G"
        ' 1 bar-G is about 14.504 psi above atmosphere: 14.504 + 14.696 ≈ 29.2 psi-A.
        Assert.Equal(29.2, ConvertPressureTo("psi-A", cCondition), 1)
    End Sub

    <Fact>
    Public Sub FlowRatesOfEachKindConvertToActualVolume()
        Dim oledbcn As Object = Nothing
        ' This cApp is local and passed to each conversion; its flow type is switched below.
        Dim cApp As New clsApplicationInfo With {.FlowRateType = FlowRateTypes.MASSFLOW, .ApplicationFluidType = "Other Gas"}
        Dim cCondition As clsProcessCondition = Condition(60, "deg F", 0, "psi-G")
        cCondition.FlowRateValue = 3600
        cCondition.FlowRateUnit = "lb"
        cCondition.FlowRateTime = "hr"
        cCondition.DensityValue = 2
        ' Mass to volume: 3600 lb/hr ÷ 2 lb/ft^3 = 1800 ft^3/hr = 0.5 ft^3/sec. Asking for lb/hr
        ' returns the mass flow unchanged.
        Assert.Equal(0.5, ConvertFlowRateTo("ft^3/sec", cCondition, cApp), 6)
        Assert.Equal(3600, ConvertFlowRateTo("lb/hr", cCondition, cApp), 6)

        ' A standard flow of a gas at 60 deg F and one atmosphere is its actual flow.
        Execute(Settings.newappsConnectionString, "INSERT INTO othergas (name, viscosity, z, gs) VALUES ('Std Gas', 0.01, 1, 1)")
        Dim oledbda As Object = OpenAdapter(Settings.newappsConnectionString, oledbcn)
        SetupOtherGasProperties(oledbcn, oledbda, "Std Gas")
        IdealGasCalculation_Density(cCondition)
        cApp.FlowRateType = FlowRateTypes.STANDARD
        cCondition.FlowRateValue = 60
        cCondition.FlowRateUnit = "ft^3"
        cCondition.FlowRateTime = "min"
        ' 60 ft^3/min is 1 ft^3/sec, unchanged because 60 deg F and 0 psi-G are the standard
        ' condition.
        Assert.Equal(1.0, ConvertFlowRateTo("ft^3/sec", cCondition, cApp), 6)
        ' At 2 atmospheres absolute the actual flow is about half.
        cCondition.PressureValue = 14.696
        IdealGasCalculation_Density(cCondition)
        Assert.Equal(0.5, ConvertFlowRateTo("ft^3/sec", cCondition, cApp), 3)
    End Sub

    <Fact>
    Public Sub FeatureListAndStoredApplicationAreReadBack()
        Dim oledbcn As Object = Nothing
        Dim dsFeatures As New DataSet
        Dim oledbdaMeters As Object = OpenAdapter(Settings.metersConnectionString, oledbcn)
        ' A second fill replaces the rows of the first.
        GetSpecifiedTableData(oledbcn, oledbdaMeters, "m22_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsFeatures)
        GetSpecifiedTableData(oledbcn, oledbdaMeters, "m22_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsFeatures)
        ' DataView.Find searches the sort key, so the view is sorted on ordercode to look up
        ' VTP-EM.
        Dim dvView As New DataView(dsFeatures.Tables("ProcessFluid"), "", "ordercode ASC", DataViewRowState.CurrentRows)
        ' Six rows, not twelve, shows that the second fill replaced the rows rather than appending
        ' to them.
        Assert.Equal(6, dvView.Count)
        Assert.True(dvView.Find("VTP-EM") >= 0)

        Dim sNewApps As String = Settings.newappsConnectionString
        Execute(sNewApps, "INSERT INTO Application VALUES (41, 'Boiler feed', 7, 'Acme', 'Water', 'Water', 1)")
        Execute(sNewApps, "INSERT INTO Pipe VALUES (41, 'DIN Pipe', '', '', '50', 54.5, 'mm')")
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        Dim cApp As New clsApplicationInfo
        Dim dsApps As New DataSet
        GetSpecifiedTableData(oledbcn, oledbda, "Application", "ORDER BY ApplicationIndex", "Application", dsApps)
        ' Count - 1 picks the last row in ApplicationIndex order, which is row 41 only while no
        ' stored application has a higher index.
        cApp.GetApplicationInformation(oledbcn, oledbda, dsApps.Tables(0).Rows.Count - 1)
        cApp.cPipeData.GetApplicationPipeInformation(oledbcn, oledbda, cApp.ApplicationIndex)
        Assert.Equal("Boiler feed", cApp.ApplicationName)
        Assert.Equal(FlowRateTypes.MASSFLOW, cApp.FlowRateType)
        ' Reading the application also fills the global cCustomer, whose index is compared as the
        ' string "7".
        Assert.Equal("7", cCustomer.CustomerIndex)
        Assert.Equal("Acme", cCustomer.CompanyName)
        ' 54.5 mm ÷ 25.4 ≈ 2.146 in.
        Assert.Equal(2.146, ConvertPipeID_To("in", cApp.cPipeData), 3)
    End Sub

End Class
