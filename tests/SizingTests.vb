''' <summary>
''' Sizing, the specified meter's checks and the fluid properties, on the program's databases.
''' </summary>
Public Class SizingTests

    ''' <summary>
    ''' Sizing reads the same program globals as the persistence tests, so each test starts again
    ''' from fresh state.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>
    ''' Temperature is always in deg F and pressure in psi-G, so 50 here means 64.7 psi-A.
    ''' </summary>
    Private Sub SetCondition(ByVal cCondition As clsProcessCondition, ByVal dblFlow As Double, ByVal sFlowUnit As String, _
            ByVal sTime As String, ByVal dblTemperature As Double, ByVal dblPressure As Double)
        cCondition.FlowRateValue = dblFlow
        cCondition.FlowRateUnit = sFlowUnit
        cCondition.FlowRateTime = sTime
        cCondition.TemperatureValue = dblTemperature
        cCondition.TemperatureUnit = "deg F"
        cCondition.PressureValue = dblPressure
        cCondition.PressureUnit = "psi-G"
    End Sub

    ''' <summary>
    ''' Water at 70 deg F and 50 psi-G in a 2-inch pipe, flowing dblMin, 50 and dblMax gal/min.
    ''' </summary>
    Private Sub WaterApplication(ByVal dblMin As Double, ByVal dblMax As Double)
        cApplication.ApplicationFluidType = "Water"
        cApplication.cPipeData.PipeInsideDiameter = 2.067
        SetCondition(cApplication.cProcessCondMin, dblMin, "gal", "min", 70, 50)
        SetCondition(cApplication.cProcessCondNom, 50, "gal", "min", 70, 50)
        SetCondition(cApplication.cProcessCondMax, dblMax, "gal", "min", 70, 50)
        ' Density and viscosity are worked out for every condition from the fluid type,
        ' temperature and pressure just set.
        CalculateFluidProperties()
    End Sub

    ''' <summary>
    ''' The sized bore, not the 2.067-inch pipe, is the diameter velocities are worked on: 20
    ''' gal/min is 0.04456 ft^3/sec over 0.020527 ft^2, or 2.171 ft/sec.
    ''' </summary>
    Private Function InlineMeter(ByVal dblBore As Double) As clsSizedMeters
        InlineMeter = New clsSizedMeters("MODEL_M22")
        InlineMeter.cMeterM22.MeterSizeName = "2-inch"
        InlineMeter.cMeterM22.MeterInsideDiameter = dblBore
    End Function

    <Fact>
    Public Sub A2InchM22SizedForWaterIsUsable()
        Dim cMeter As clsSizedMeters = InlineMeter(1.94)
        WaterApplication(20, 100)
        SizeMeter(cMeter)

        ' The bore's area is 0.020527 ft^2: 1 ft/sec (the lowest liquid velocity, above the
        ' Reynolds limit's 0.67) is 9.21 gal/min, 30 ft/sec 276.4 gal/min.
        Assert.Equal(9.21, cMeter.MeterMinimumFlow, 2)
        ' 30 ft/sec times 0.020527 ft^2 is 0.6158 ft^3/sec, which is 276.4 gal/min.
        Assert.Equal(276.4, cMeter.MeterMaximumFlow, 1)
        Assert.Equal("gal/min", cMeter.MeterMaximumFlowUnit)
        ' 2 velocity heads at 10.85 ft/sec and 62.30 lb/ft^3.
        Assert.Equal(1.58, cMeter.PressureDrop, 2)
        Assert.Equal("psi-G", cMeter.PressureDropUnits)
        Assert.InRange(cMeter.MinimumReynolds, 33000, 33500)
        Assert.InRange(cMeter.MaximumReynolds, 166000, 167500)
        Assert.Equal(2.171, cMeter.MinimumVelocity, 3)
        Assert.Equal(5.427, cMeter.NominalVelocity, 3)
        Assert.Equal(10.854, cMeter.MaximumVelocity, 3)
        Assert.Equal("ft/sec", cMeter.NominalVelocityUnit)
        Assert.Equal("", cMeter.MinFlowWarning & cMeter.MaxFlowWarning & cMeter.PressureDropWarning & cMeter.MinReyWarning & _
            cMeter.MaxReyWarning & cMeter.MinVelocityWarning & cMeter.NomVelocityWarning & cMeter.MaxVelocityWarning)
        Assert.True(cMeter.ApplicationSuitability)
        Assert.Equal("Yes", cMeter.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub AnApplicationBeyondTheMeterRangeIsWarnedAndNotUsable()
        Dim cMeter As clsSizedMeters = InlineMeter(1.94)
        ' 2 gal/min is 0.217 ft/sec on the bore and 400 gal/min is 43.4 ft/sec. That puts both
        ' ends outside 9.21 to 276.4 gal/min, and the drop near 25 psi, while the nominal 5.43
        ' ft/sec stays clear.
        WaterApplication(2, 400)
        SizeMeter(cMeter)

        Assert.Equal("Below Meter Minimum Flow", cMeter.MinFlowWarning)
        Assert.Equal("Above Meter Maximum Flow", cMeter.MaxFlowWarning)
        Assert.Equal("Pressure Drop High", cMeter.PressureDropWarning)
        Assert.Equal("Reynolds Number Low", cMeter.MinReyWarning)
        ' The maximum Reynolds number draws no warning even at 400 gal/min.
        Assert.Equal("", cMeter.MaxReyWarning)
        Assert.Equal("Velocity Low", cMeter.MinVelocityWarning)
        Assert.Equal("", cMeter.NomVelocityWarning)
        Assert.Equal("Velocity High", cMeter.MaxVelocityWarning)
        Assert.False(cMeter.ApplicationSuitability)
        Assert.Equal("No", cMeter.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub AnM23IsSizedOnThePipeForAGasInTheUsersUnits()
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(Settings.newappsConnectionString, oledbcn)
        ' A gas with z and gs of 1 behaves like air, which is what the density checks below rely
        ' on.
        Execute(Settings.newappsConnectionString, "INSERT INTO othergas (name, viscosity, z, gs) VALUES ('Sizing Air', 0.0181, 1, 1)")
        SetupOtherGasProperties(oledbcn, oledbda, "Sizing Air")
        cApplication.ApplicationFluidType = "Other Gas"
        cApplication.FlowRateType = FlowRateTypes.MASSFLOW
        cApplication.cPipeData.PipeInsideDiameter = 4.026
        SetCondition(cApplication.cProcessCondMin, 1500, "lb", "hr", 70, 100)
        SetCondition(cApplication.cProcessCondNom, 2000, "lb", "hr", 70, 100)
        SetCondition(cApplication.cProcessCondMax, 4000, "lb", "hr", 70, 100)
        CalculateFluidProperties()
        ' These defaults change only the velocity and pressure-drop units; the flows stay in the
        ' lb/hr the conditions use.
        cDefaults.VelocityUnit = "m/sec"
        cDefaults.PressureUnit = "kPa-G"
        Dim cMeter As New clsSizedMeters("MODEL_M23")
        SizeMeter(cMeter)

        ' 0.5848 lb/ft^3 through the pipe's 0.0884 ft^2: the minimum is the velocity of momentum 25,
        ' 6.54 ft/sec; the maximum 300 ft/sec.
        Assert.Equal(1217, cMeter.MeterMinimumFlow, 0)
        Assert.Equal(55836, cMeter.MeterMaximumFlow, 0)
        Assert.Equal("lb/hr", cMeter.MeterMinimumFlowUnit)
        ' 2000 lb/hr is 0.950 ft^3/sec, 10.75 ft/sec in the pipe, or 3.275 m/sec.
        Assert.Equal(3.275, cMeter.NominalVelocity, 3)
        Assert.Equal("m/sec", cMeter.NominalVelocityUnit)
        ' At 4000 lb/hr (21.49 ft/sec) two velocity heads are 8.40 lb/ft^2, which is 0.058 psi or
        ' 0.402 kPa.
        Assert.Equal(0.402, cMeter.PressureDrop, 3)
        Assert.Equal("kPa-G", cMeter.PressureDropUnits)
        Assert.Equal("Yes", cMeter.ApplicationWarning)
    End Sub

    <Fact>
    Public Sub ValidateAllCatchesEachRule()
        Dim cSpec As New clsSpecifiedMeter With {.ParentNumber = "M22", .ProcessFluid = "VTP", .PressureTransducer = "P2", _
            .ProcessTemperature = "ST", .ProcessConnection_Flange = "150", .ElectronicsMounting = "L", _
            .MeterSizeName = "2-inch", .InsideDiameter = 1.94}
        WaterApplication(20, 100)
        ' The fixture's water conditions pass every rule, so each later message comes from the one
        ' change made before it.
        Assert.Equal("", ValidateAll(cSpec))

        cApplication.cProcessCondMax.TemperatureValue = 600
        Assert.Equal("Process temperature above 500 deg F: choose High temperature, up to 750 deg F", ValidateAll(cSpec))
        cSpec.ProcessTemperature = "HT"
        Assert.Equal("", ValidateAll(cSpec))

        ' 64.7 psi-A needs the 100 psi-A range; a fluid without pressure takes none.
        cSpec.PressureTransducer = "P1"
        Assert.Equal("Pressure transducer range below the maximum pressure of 65 psi-A: choose Pressure transducer, 0 to 100 psi-A", ValidateAll(cSpec))
        cSpec.ProcessFluid = "VT"
        Assert.Equal("", ValidateAll(cSpec))

        cApplication.cProcessCondMax.PressureValue = 300
        ' 300 psi-G is above the 285 psi-G a class-150 connection allows.
        Assert.Equal("Connection class 150 below the maximum pressure (limit 285 psi-G)", ValidateAll(cSpec))
        cSpec.ProcessConnection_Flange = "16"
        Assert.Contains("Connection class 16 below", ValidateAll(cSpec))
        ' A connection of "0" draws no message even at 300 psi-G.
        cSpec.ProcessConnection_Flange = "0"
        Assert.Equal("", ValidateAll(cSpec))

        cSpec.ElectronicsMounting = "R()"
        Assert.Equal("Remote mounting: enter the cable length", ValidateAll(cSpec))
        cSpec.ElectronicsMounting = "R(25)"

        ' A 0.54-inch bore puts 100 gal/min at about 140 ft/sec, well above the 30 ft/sec maximum.
        cSpec.InsideDiameter = 0.54
        Assert.Contains("Max Velocity: Velocity High", ValidateAll(cSpec))
    End Sub

    ''' <summary>
    ''' Runs the check on a thread of its own and closes each message box it shows; returns how many.
    ''' </summary>
    Private Function BoxesShown(ByVal cSpec As clsSpecifiedMeter, ByRef sWarning As String) As Integer
        Dim sResult As String = Nothing
        ' The check runs on an STA thread because the message boxes it shows need one; the test
        ' thread closes them from outside.
        Dim thCheck As New Threading.Thread(Sub() sResult = TestProcessConnection(cSpec, ""))
        thCheck.SetApartmentState(Threading.ApartmentState.STA)
        Dim dtEnd As Date = Now.AddSeconds(10)
        Dim iBoxes As Integer = 0
        thCheck.Start()
        ' The loop polls every 100 ms and fails if the check is still running 10 s after it
        ' started.
        While thCheck.IsAlive
            Assert.True(Now < dtEnd, "The check did not end")
            ' Only the newest open form with a handle is taken, and it is closed on its own thread
            ' through Invoke.
            If Application.OpenForms.Count > 0 AndAlso Application.OpenForms(Application.OpenForms.Count - 1).IsHandleCreated Then
                Dim fmBox As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                fmBox.Invoke(Sub() fmBox.Close())
                iBoxes = iBoxes + 1
            End If
            thCheck.Join(100)
        End While
        sWarning = sResult
        Return iBoxes
    End Function

    <Fact>
    Public Sub TestProcessConnectionTellsOfAClassTooLow()
        Dim cSpec As New clsSpecifiedMeter With {.ParentNumber = "M23", .ProcessConnection_Flange = "P150R"}
        Dim sWarning As String = Nothing
        WaterApplication(20, 100)
        ' 400 psi-G is over the 285 psi-G limit of class 150, which is read out of the connection
        ' code "P150R"; a "P300R" connection passes.
        cApplication.cProcessCondMax.PressureValue = 400

        Assert.Equal(1, BoxesShown(cSpec, sWarning))
        Assert.Equal("Connection class 150 below the maximum pressure (limit 285 psi-G)", sWarning)
        cSpec.ProcessConnection_Flange = "P300R"
        Assert.Equal(0, BoxesShown(cSpec, sWarning))
        Assert.Equal("", sWarning)
    End Sub

    <Fact>
    Public Sub DensityOfEachFluidTypeAtItsConditions()
        Dim oledbcn As Object = Nothing
        Dim sNewApps As String = Settings.newappsConnectionString
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        ' This reference stays on the nominal condition object, which the property calculations
        ' below fill in place.
        Dim cNom As clsProcessCondition = cApplication.cProcessCondNom

        WaterApplication(20, 100)
        Assert.Equal(62.30, cNom.DensityValue, 2)
        Assert.Equal(0.98, cNom.ViscosityValue, 2)
        cApplication.cProcessCondMax.TemperatureValue = 200
        CalculateFluidProperties()
        Assert.Equal(60.1, cApplication.cProcessCondMax.DensityValue, 1)

        cApplication.ApplicationFluidType = "Liquid"
        cApplication.ApplicationFluid = "Methanol"
        CalculateFluidProperties()
        ' Six places hold these to the exact values the fluid tables give for methanol.
        Assert.Equal(49.4, cApplication.cProcessCondMax.DensityValue, 6)
        Assert.Equal(0.54, cNom.ViscosityValue, 6)

        Execute(sNewApps, "INSERT INTO otherliquid (name, density, densityunit, viscosity, viscosityunit) VALUES ('Test Oil', 850, 'kg/m^3', 12, 'cP')")
        SetupOtherLiquidProperties(oledbcn, oledbda, "Test Oil")
        cApplication.ApplicationFluidType = "Other Liquid"
        CalculateFluidProperties()
        ' 850 kg/m^3 times 0.062428 is 53.06 lb/ft^3.
        Assert.Equal(53.06, ConvertDensityTo("lb/ft^3", cApplication.cProcessCondMin), 2)
        Assert.Equal(12, cNom.ViscosityValue, 6)

        Execute(sNewApps, "INSERT INTO othergas (name, viscosity, z, gs) VALUES ('Density Air', 0.0181, 1, 1)")
        SetupOtherGasProperties(oledbcn, oledbda, "Density Air")
        cApplication.ApplicationFluidType = "Other Gas"
        CalculateFluidProperties()
        ' Air at 70 deg F and 64.7 psi-A.
        Assert.Equal(0.330, cNom.DensityValue, 3)

        ' Liquefied gases are read from the fluids database, so the adapter is opened again on
        ' that connection.
        oledbda = OpenAdapter(Settings.fluidsConnectionString, oledbcn)
        SetupLiquifiedGasProperties(oledbcn, oledbda, "Propane")
        cApplication.ApplicationFluidType = "Liquified Gas"
        CalculateFluidProperties()
        Assert.InRange(cNom.DensityValue, 29.0, 33.0)
        Assert.Equal(0.11, cNom.ViscosityValue, 6)
    End Sub

End Class
