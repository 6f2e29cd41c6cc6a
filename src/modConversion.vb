''' <summary>
''' Unit conversion through the factors of the unit tables in dsgDataSetUnits. Each table gives,
''' for a unit abbreviation, how many base units one unit is (volume ft^3, mass lb, time sec,
''' pressure psi absolute, temperature K, length in, velocity ft/sec, density lb/ft^3, viscosity cP).
''' </summary>
Module modConversion

    ''' <summary>
    ''' The standard atmosphere in psi, added to a gauge pressure to make it absolute.
    ''' </summary>
    Public Const AtmosphericPressurePsi As Double = 14.696

    ''' <summary>
    ''' The row of a unit in a unit table. An unknown unit throws.
    ''' </summary>
    Private Function UnitRow(ByVal sTable As String, ByVal sUnit As String) As DataRowView

        Dim dvView As New DataView(dsgDataSetUnits.Tables(sTable))
        Dim iIndex As Integer

        dvView.Sort = "abbrv ASC"
        iIndex = dvView.Find(sUnit)
        If iIndex < 0 Then
            Throw New ArgumentException("Unknown " & sTable & " unit: " & sUnit)
        End If
        Return dvView.Item(iIndex)

    End Function

    ''' <summary>
    ''' Converts a value between two units of one unit table.
    ''' </summary>
    Public Function ConvertUnit(ByVal sTable As String, ByVal dblValue As Double, _
            ByVal sFromUnit As String, ByVal sToUnit As String) As Double

        Return dblValue * CDbl(UnitRow(sTable, sFromUnit)("factor")) / CDbl(UnitRow(sTable, sToUnit)("factor"))

    End Function

    ''' <summary>
    ''' A unit ending in -G is gauge: the atmosphere is added on the way to absolute pressure.
    ''' </summary>
    Public Function ConvertPressureTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double

        Dim drFrom As DataRowView = UnitRow("pressure", ProcessConditions.PressureUnit)
        Dim drTo As DataRowView = UnitRow("pressure", sUnit)
        Dim dblPsiA As Double

        dblPsiA = ProcessConditions.PressureValue * CDbl(drFrom("factor")) + CDbl(drFrom("gauge")) * AtmosphericPressurePsi
        Return (dblPsiA - CDbl(drTo("gauge")) * AtmosphericPressurePsi) / CDbl(drTo("factor"))

    End Function

    ''' <summary>
    ''' Kelvin = (value + offset) x factor for each scale.
    ''' </summary>
    Public Function ConvertTemperatureTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double

        Dim drFrom As DataRowView = UnitRow("temperature", ProcessConditions.TemperatureUnit)
        Dim drTo As DataRowView = UnitRow("temperature", sUnit)
        Dim dblKelvin As Double

        dblKelvin = (ProcessConditions.TemperatureValue + CDbl(drFrom("offset"))) * CDbl(drFrom("factor"))
        Return dblKelvin / CDbl(drTo("factor")) - CDbl(drTo("offset"))

    End Function

    Public Function ConvertDensityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double

        Return ConvertUnit("density", ProcessConditions.DensityValue, ProcessConditions.DensityUnit, sUnit)

    End Function

    Public Function ConvertViscosityTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition) As Double

        Return ConvertUnit("viscosity", ProcessConditions.ViscosityValue, ProcessConditions.ViscosityUnit, sUnit)

    End Function

    Public Function ConvertPipeID_To(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double

        Return ConvertUnit("length", PipeData.PipeInsideDiameter, PipeData.ApplicationPipeUnits, sUnit)

    End Function

    Public Function ConvertVelocityTo(ByVal sUnit As String, ByRef PipeData As clsPipeData) As Double

        Return ConvertUnit("velocity", PipeData.PipeVelocityValue, PipeData.PipeVelocityUnit, sUnit)

    End Function

    ''' <summary>
    ''' Converts the condition's flow rate to sUnit, a volume or mass unit over a time unit such as
    ''' "ft^3/sec" or "lb/hr", at the condition's density. The flow rate is read by the
    ''' application's flow rate type: actual volume, mass, or gas volume at standard (60 deg F) or
    ''' normal (0 deg C) conditions and one atmosphere.
    ''' </summary>
    Public Function ConvertFlowRateTo(ByVal sUnit As String, ByRef ProcessConditions As clsProcessCondition, _
            ByRef cApplicationInfo As clsApplicationInfo) As Double

        Dim dblDensity As Double = ConvertDensityTo("lb/ft^3", ProcessConditions)
        Dim dblPerSecond As Double
        Dim dblCubicFeet As Double
        Dim iSlash As Integer = sUnit.LastIndexOf("/")
        Dim sQuantity As String = sUnit.Substring(0, iSlash)
        Dim sTime As String = sUnit.Substring(iSlash + 1)

        'Flow rate per second in the entered unit.
        '-----------------------------------------
        dblPerSecond = ProcessConditions.FlowRateValue / ConvertUnit("time", 1.0, ProcessConditions.FlowRateTime, "sec")

        'Actual volume flow in ft^3/sec.
        '-------------------------------
        Select Case cApplicationInfo.FlowRateType
            Case FlowRateTypes.MASSFLOW
                dblCubicFeet = ConvertUnit("mass", dblPerSecond, ProcessConditions.FlowRateUnit, "lb") / dblDensity
            Case FlowRateTypes.STANDARD
                dblCubicFeet = ConvertUnit("volume", dblPerSecond, ProcessConditions.FlowRateUnit, "ft^3") * _
                    ReferenceDensity(60.0, "deg F", ProcessConditions, cApplicationInfo) / dblDensity
            Case FlowRateTypes.NORMAL
                dblCubicFeet = ConvertUnit("volume", dblPerSecond, ProcessConditions.FlowRateUnit, "ft^3") * _
                    ReferenceDensity(0.0, "deg C", ProcessConditions, cApplicationInfo) / dblDensity
            Case Else
                dblCubicFeet = ConvertUnit("volume", dblPerSecond, ProcessConditions.FlowRateUnit, "ft^3")
        End Select

        'The asked unit, by the table that holds it.
        '--------------------------------------------
        If dsgDataSetUnits.Tables("mass").Select("abbrv = '" & sQuantity.Replace("'", "''") & "'").Length > 0 Then
            Return ConvertUnit("mass", dblCubicFeet * dblDensity, "lb", sQuantity) * ConvertUnit("time", 1.0, sTime, "sec")
        End If
        Return ConvertUnit("volume", dblCubicFeet, "ft^3", sQuantity) * ConvertUnit("time", 1.0, sTime, "sec")

    End Function

    ''' <summary>
    ''' The fluid's density in lb/ft^3 at one atmosphere and the given temperature: for an Other
    ''' Gas by the ideal gas law; any other fluid keeps the condition's own density.
    ''' </summary>
    Private Function ReferenceDensity(ByVal dblTemperature As Double, ByVal sTemperatureUnit As String, _
            ByRef ProcessConditions As clsProcessCondition, ByRef cApplicationInfo As clsApplicationInfo) As Double

        Dim cReference As New clsProcessCondition

        If cApplicationInfo.ApplicationFluidType <> "Other Gas" Then
            Return ConvertDensityTo("lb/ft^3", ProcessConditions)
        End If
        cReference.TemperatureValue = dblTemperature
        cReference.TemperatureUnit = sTemperatureUnit
        cReference.PressureValue = 0.0
        cReference.PressureUnit = "psi-G"
        IdealGasCalculation_Density(cReference)
        Return cReference.DensityValue

    End Function

End Module
