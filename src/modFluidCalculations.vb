''' <summary>
''' Computes a pipe's flow area and velocity, derives velocity from a Reynolds number, checks a
''' sensor head's velocity against liquid or gas limits, and computes a Reynolds number. Each input
''' goes through a Convert*To helper into fixed units first. FluidCalculation_Velocity writes the
''' area and velocity, with their unit strings, onto the pipe object it is given. CheckVelocity and
''' CalculateReynoldsNumber read velocity from a pipe object through ConvertVelocityTo.
''' </summary>
Module modFluidCalculations

    'Velocity is used to check trim validity
    Function FluidCalculation_Velocity(ByRef PipeData As clsPipeData, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim Q As Double = ConvertFlowRateTo("ft^3/sec", ProcessConditions, cApplication)

        ' Area is pi times the squared radius in feet, so flow in ft^3/sec divided by it gives
        ' ft/sec. An ID of 1 ft gives about 0.785 ft^2, and 1.571 ft^3/sec over that is 2 ft/sec.
        ' A zero ID makes the Double division return Infinity rather than throw.
        PipeData.PipeAreaValue = (3.141592502593994 * ((ConvertPipeID_To("ft", PipeData) / 2) ^ 2))
        PipeData.PipeAreaUnits = "ft^2"

        PipeData.PipeVelocityValue = Q / PipeData.PipeAreaValue
        PipeData.PipeVelocityUnit = "ft/sec"

        Return PipeData.PipeVelocityValue

    End Function

    Function CalcVelocityFromRe(ByVal dblCalcRe As Double, ByVal dblInsideDiameter As Double, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim dblAbsViscosity, dblDensity, dblCalcVelocity As Double

        dblAbsViscosity = ConvertViscosityTo("cP", ProcessConditions)

        dblDensity = ConvertDensityTo("lb/ft^3", ProcessConditions)

        ' Solves the Reynolds expression for velocity: Re times the constant times viscosity in
        ' cP, divided by diameter times density in lb/ft^3.
        dblCalcVelocity = dblCalcRe * 0.008063616 * dblAbsViscosity / (dblInsideDiameter * dblDensity)

        Return dblCalcVelocity

    End Function

    Function CheckVelocity(ByRef SensorHead As clsPipeData, ByRef cMeters As clsSizedMeters) As String
        Dim dblMomentum, dblVelocity As Double
        Dim strError As String = ""

        dblVelocity = ConvertVelocityTo("ft/sec", SensorHead)
        ' Only these three exact strings take the liquid limits; every other fluid type falls to
        ' the gas checks. ApplicationSuitability is only ever set False here, never restored to
        ' True.
        If cApplication.ApplicationFluidType = "Liquid" Or cApplication.ApplicationFluidType = "Water" Or cApplication.ApplicationFluidType = "Other Liquid" Then
            If dblVelocity > LiquidMaximumVelocity Then
                strError = "Velocity High"
                cMeters.ApplicationSuitability = False
            ElseIf dblVelocity < LiquidMinimumVelocity Then
                strError = "Velocity Low"
                cMeters.ApplicationSuitability = False
            End If
        Else
            'gas checking
            If dblVelocity > 300 Or ConvertPipeID_To("in", SensorHead) <= 1.51 And dblVelocity > 300 Or ConvertPipeID_To("in", SensorHead) <= 0.958 And dblVelocity > 250 Or ConvertPipeID_To("in", SensorHead) <= 0.743 And dblVelocity > 250 Or ConvertPipeID_To("in", SensorHead) <= 0.547 And dblVelocity > 175 Then
                ' Reached when speed exceeds 300 ft/sec, or when a smaller bore exceeds its
                ' tighter cap (And binds before Or). A 0.5 in ID at 200 ft/sec meets the 0.547 in
                ' and 175 test, so it is flagged high.
                strError = "Velocity High"
                cMeters.ApplicationSuitability = False
            Else
                ' The low gas limit is on momentum, which is velocity squared times density at the
                ' application's minimum process conditions. For example, 20 ft/sec at 0.1 lb/ft^3
                ' gives 400 × 0.1 = 40.
                dblMomentum = (dblVelocity ^ 2) * ConvertDensityTo("lb/ft^3", cApplication.cProcessCondMin)
                If dblMomentum < GasMinimumMomentum Then
                    strError = "Velocity Low"
                    cMeters.ApplicationSuitability = False
                End If
            End If
        End If

        Return strError

    End Function

    Function CalculateReynoldsNumber(ByRef PipeData As clsPipeData, ByRef ProcessConditions As clsProcessCondition) As Double
        Dim ReynoldsNo As Double

        ' Takes velocity in ft/sec, ID in inches and density in lb/ft^3, then divides by the
        ' constant times viscosity in cP.
        ReynoldsNo = (ConvertVelocityTo("ft/sec", PipeData) * ConvertPipeID_To("in", PipeData) * ConvertDensityTo("lb/ft^3", ProcessConditions)) / (0.0080636616 * ConvertViscosityTo("cp", ProcessConditions))

        Return ReynoldsNo

    End Function

End Module
