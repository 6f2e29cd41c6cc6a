''' <summary>
''' Sizes one meter for the application in cApplication: the meter's flow range, the pressure drop,
''' the Reynolds numbers and velocities in its bore, each with its unit and warning. The bore of an
''' M22 in-line meter is its own inside diameter; an M23 insertion meter sits in the pipe, so its
''' bore is the pipe's.
''' </summary>
Module modSizing

    'Module Constants.
    '-----------------
    ''' <summary>
    ''' Below this Reynolds number the meter does not measure.
    ''' </summary>
    Public Const MinimumReynoldsNumber As Double = 10000.0
    ''' <summary>
    ''' The pressure drop is this many velocity heads: C x density x velocity^2 / 2.
    ''' </summary>
    Public Const PressureDropCoefficient As Double = 2.0
    ''' <summary>
    ''' A pressure drop above this share of the absolute pressure at the maximum condition is warned.
    ''' </summary>
    Public Const PressureDropShareOfPressure As Double = 0.1

    ''' <summary>
    ''' The velocity limits that CheckVelocity applies, in ft/sec: liquids 1 to 30; gases up to 300,
    ''' 250 at bores up to 0.958 in and 175 at bores up to 0.547 in, and a momentum at the minimum
    ''' condition's density (lb/ft^3 x (ft/sec)^2) of at least 25.
    ''' </summary>
    Public Const LiquidMinimumVelocity As Double = 1.0
    Public Const LiquidMaximumVelocity As Double = 30.0
    Public Const GasMinimumMomentum As Double = 25.0

    ''' <summary>
    ''' lb/ft^3 x (ft/sec)^2 to psi: divided by 32.174 (lb ft/sec^2 per lbf) and 144 (in^2 per ft^2).
    ''' </summary>
    Private Const PsiPerPoundalFoot As Double = 1.0 / (32.174 * 144.0)

    ''' <summary>
    ''' Runs every sizing step in the order frmSpecifyMeter.ResizeMeter does.
    ''' </summary>
    Public Sub SizeMeter(ByRef cMeters As clsSizedMeters)

        MinimumFlow(cMeters)
        MaximumFlow(cMeters)
        DeltaPressure(cMeters)
        ReynoldsMin(cMeters)
        ReynoldsMax(cMeters)
        VelocityMin(cMeters, cApplication.cProcessCondMin)
        VelocityNom(cMeters, cApplication.cProcessCondNom)
        VelocityMax(cMeters, cApplication.cProcessCondMax)
        ApplicationGoodness(cMeters)

    End Sub

    ''' <summary>
    ''' The meter's minimum flow, at the minimum condition: the flow at the larger of the velocity
    ''' of the minimum Reynolds number and the lowest velocity CheckVelocity accepts.
    ''' </summary>
    Public Sub MinimumFlow(ByRef cMeters As clsSizedMeters)

        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim cCondition As clsProcessCondition = cApplication.cProcessCondMin
        Dim dblVelocity As Double

        'Lowest velocity in ft/sec.
        '--------------------------
        dblVelocity = CalcVelocityFromRe(MinimumReynoldsNumber, ConvertPipeID_To("in", cBore), cCondition)
        If IsLiquid() Then
            dblVelocity = Math.Max(dblVelocity, LiquidMinimumVelocity)
        Else
            dblVelocity = Math.Max(dblVelocity, Math.Sqrt(GasMinimumMomentum / ConvertDensityTo("lb/ft^3", cApplication.cProcessCondMin)))
        End If

        cMeters.MeterMinimumFlow = FlowAtVelocity(dblVelocity, cBore, cCondition)
        cMeters.MeterMinimumFlowUnit = ApplicationFlowUnit()

        'The application's minimum flow runs slower than the meter's.
        '--------------------------------------------------------------
        If FluidCalculation_Velocity(cBore, cCondition) < dblVelocity Then
            cMeters.MinFlowWarning = "Below Meter Minimum Flow"
        Else
            cMeters.MinFlowWarning = ""
        End If

    End Sub

    ''' <summary>
    ''' The meter's maximum flow, at the maximum condition: the flow at the highest velocity that
    ''' CheckVelocity accepts for the bore.
    ''' </summary>
    Public Sub MaximumFlow(ByRef cMeters As clsSizedMeters)

        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim cCondition As clsProcessCondition = cApplication.cProcessCondMax
        Dim dblBore As Double = ConvertPipeID_To("in", cBore)
        Dim dblVelocity As Double

        'Highest velocity in ft/sec.
        '---------------------------
        If IsLiquid() Then
            dblVelocity = LiquidMaximumVelocity
        ElseIf dblBore <= 0.547 Then
            dblVelocity = 175.0
        ElseIf dblBore <= 0.958 Then
            dblVelocity = 250.0
        Else
            dblVelocity = 300.0
        End If

        cMeters.MeterMaximumFlow = FlowAtVelocity(dblVelocity, cBore, cCondition)
        cMeters.MeterMaximumFlowUnit = ApplicationFlowUnit()

        If FluidCalculation_Velocity(cBore, cCondition) > dblVelocity Then
            cMeters.MaxFlowWarning = "Above Meter Maximum Flow"
        Else
            cMeters.MaxFlowWarning = ""
        End If

    End Sub

    ''' <summary>
    ''' The pressure drop at the maximum condition, in the user's pressure unit (a difference, so
    ''' no atmosphere is added for a gauge unit).
    ''' </summary>
    Public Sub DeltaPressure(ByRef cMeters As clsSizedMeters)

        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim cCondition As clsProcessCondition = cApplication.cProcessCondMax
        Dim dblVelocity As Double = FluidCalculation_Velocity(cBore, cCondition)
        Dim dblDropPsi As Double

        dblDropPsi = PressureDropCoefficient * ConvertDensityTo("lb/ft^3", cCondition) * dblVelocity ^ 2 / 2 * PsiPerPoundalFoot

        cMeters.PressureDrop = ConvertUnit("pressure", dblDropPsi, "psi-A", cDefaults.PressureUnit)
        cMeters.PressureDropUnits = cDefaults.PressureUnit

        If dblDropPsi > PressureDropShareOfPressure * ConvertPressureTo("psi-A", cCondition) Then
            cMeters.PressureDropWarning = "Pressure Drop High"
        Else
            cMeters.PressureDropWarning = ""
        End If

    End Sub

    Public Sub ReynoldsMin(ByRef cMeters As clsSizedMeters)

        Dim sWarning As String = ""

        cMeters.MinimumReynolds = BoreReynolds(cMeters, cApplication.cProcessCondMin, sWarning)
        cMeters.MinReyWarning = sWarning

    End Sub

    Public Sub ReynoldsMax(ByRef cMeters As clsSizedMeters)

        Dim sWarning As String = ""

        cMeters.MaximumReynolds = BoreReynolds(cMeters, cApplication.cProcessCondMax, sWarning)
        cMeters.MaxReyWarning = sWarning

    End Sub

    Public Sub VelocityMin(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)

        Dim sWarning As String = ""

        cMeters.MinimumVelocity = BoreVelocity(cMeters, ProcessConditions, sWarning)
        cMeters.MinimumVelocityUnit = cDefaults.VelocityUnit
        cMeters.MinVelocityWarning = sWarning

    End Sub

    Public Sub VelocityNom(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)

        Dim sWarning As String = ""

        cMeters.NominalVelocity = BoreVelocity(cMeters, ProcessConditions, sWarning)
        cMeters.NominalVelocityUnit = cDefaults.VelocityUnit
        cMeters.NomVelocityWarning = sWarning

    End Sub

    Public Sub VelocityMax(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition)

        Dim sWarning As String = ""

        cMeters.MaximumVelocity = BoreVelocity(cMeters, ProcessConditions, sWarning)
        cMeters.MaximumVelocityUnit = cDefaults.VelocityUnit
        cMeters.MaxVelocityWarning = sWarning

    End Sub

    ''' <summary>
    ''' Any warning makes the meter unsuitable; the "Usable Meter" text says whether it can be used.
    ''' </summary>
    Public Sub ApplicationGoodness(ByRef cMeters As clsSizedMeters)

        With cMeters
            If .MinFlowWarning <> "" Or .MaxFlowWarning <> "" Or .PressureDropWarning <> "" Or _
                .MinReyWarning <> "" Or .MaxReyWarning <> "" Or .MinVelocityWarning <> "" Or _
                .NomVelocityWarning <> "" Or .MaxVelocityWarning <> "" Then
                .ApplicationSuitability = False
            End If
            If .ApplicationSuitability Then
                .ApplicationWarning = "Yes"
            Else
                .ApplicationWarning = "No"
            End If
        End With

    End Sub

    ''' <summary>
    ''' A pipe whose inside diameter is the meter's bore, for the fluid calculations to write the
    ''' area and velocity into.
    ''' </summary>
    Private Function MeterBore(ByRef cMeters As clsSizedMeters) As clsPipeData

        Dim cBore As New clsPipeData

        If cMeters.MeterType = "MODEL_M22" Then
            cBore.PipeInsideDiameter = cMeters.cMeterM22.MeterInsideDiameter
            cBore.ApplicationPipeUnits = cMeters.cMeterM22.MeterInsideDiameterUnit
        Else
            cBore.PipeInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
            cBore.ApplicationPipeUnits = cApplication.cPipeData.ApplicationPipeUnits
        End If
        Return cBore

    End Function

    ''' <summary>
    ''' The fluid types that CheckVelocity checks as liquids.
    ''' </summary>
    Private Function IsLiquid() As Boolean

        Return cApplication.ApplicationFluidType = "Liquid" Or cApplication.ApplicationFluidType = "Water" Or _
            cApplication.ApplicationFluidType = "Other Liquid"

    End Function

    ''' <summary>
    ''' The application's flow unit and time, those of its minimum condition.
    ''' </summary>
    Private Function ApplicationFlowUnit() As String

        Return cApplication.cProcessCondMin.FlowRateUnit & "/" & cApplication.cProcessCondMin.FlowRateTime

    End Function

    ''' <summary>
    ''' The flow, in the application's flow unit and time and by its flow rate type, that runs at
    ''' dblVelocity (ft/sec) through the bore at the condition: the velocity over that of one unit.
    ''' </summary>
    Private Function FlowAtVelocity(ByVal dblVelocity As Double, ByRef cBore As clsPipeData, _
            ByRef ProcessConditions As clsProcessCondition) As Double

        Dim cUnitFlow As New clsProcessCondition

        With cUnitFlow
            .FlowRateValue = 1.0
            .FlowRateUnit = cApplication.cProcessCondMin.FlowRateUnit
            .FlowRateTime = cApplication.cProcessCondMin.FlowRateTime
            .DensityValue = ProcessConditions.DensityValue
            .DensityUnit = ProcessConditions.DensityUnit
            .TemperatureValue = ProcessConditions.TemperatureValue
            .TemperatureUnit = ProcessConditions.TemperatureUnit
            .PressureValue = ProcessConditions.PressureValue
            .PressureUnit = ProcessConditions.PressureUnit
        End With
        Return dblVelocity / FluidCalculation_Velocity(cBore, cUnitFlow)

    End Function

    ''' <summary>
    ''' The velocity in the bore at the condition, in the user's velocity unit, and its warning.
    ''' </summary>
    Private Function BoreVelocity(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition, _
            ByRef sWarning As String) As Double

        Dim cBore As clsPipeData = MeterBore(cMeters)

        FluidCalculation_Velocity(cBore, ProcessConditions)
        sWarning = CheckVelocity(cBore, cMeters)
        Return ConvertVelocityTo(cDefaults.VelocityUnit, cBore)

    End Function

    ''' <summary>
    ''' The Reynolds number in the bore at the condition, and its warning.
    ''' </summary>
    Private Function BoreReynolds(ByRef cMeters As clsSizedMeters, ByRef ProcessConditions As clsProcessCondition, _
            ByRef sWarning As String) As Double

        Dim cBore As clsPipeData = MeterBore(cMeters)
        Dim dblReynolds As Double

        FluidCalculation_Velocity(cBore, ProcessConditions)
        dblReynolds = CalculateReynoldsNumber(cBore, ProcessConditions)
        If dblReynolds < MinimumReynoldsNumber Then
            sWarning = "Reynolds Number Low"
        Else
            sWarning = ""
        End If
        Return dblReynolds

    End Function

End Module
