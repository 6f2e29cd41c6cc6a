''' <summary>
''' Works out the density and viscosity of the application's fluid at its three process conditions.
''' Other Gas, Other Liquid and Liquified Gas use the properties their Setup... routine loaded last.
''' </summary>
Module modFluidProperties

    ''' <summary>
    ''' Sets the density and viscosity of cApplication's minimum, nominal and maximum conditions by
    ''' its fluid type.
    ''' </summary>
    Public Sub CalculateFluidProperties()

        Dim cCondition As clsProcessCondition
        Dim drLiquid As DataRowView = Nothing

        If cApplication.ApplicationFluidType = "Liquid" Then
            drLiquid = LiquidRow(cApplication.ApplicationFluid)
        End If

        For Each cCondition In New clsProcessCondition() {cApplication.cProcessCondMin, _
                cApplication.cProcessCondNom, cApplication.cProcessCondMax}
            Select Case cApplication.ApplicationFluidType
                Case "Water"
                    WaterCalculation(cCondition)
                Case "Liquid"
                    cCondition.DensityValue = CDbl(drLiquid("density"))
                    cCondition.DensityUnit = CStr(drLiquid("densityunit"))
                    cCondition.ViscosityValue = CDbl(drLiquid("viscosity"))
                    cCondition.ViscosityUnit = CStr(drLiquid("viscosityunit"))
                Case "Other Liquid"
                    OtherLiquidCalculation_Density(cCondition)
                    OtherLiquidCalculation_Viscosity(cCondition)
                Case "Other Gas"
                    IdealGasCalculation_Density(cCondition)
                    IdealGasCalculation_Viscosity(cCondition)
                Case "Liquified Gas"
                    LiquifiedGasCalculation_Density(cCondition)
                    LiquifiedGasCalculation_Viscosity(cCondition)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Water at the condition's temperature: the density by a fit of the liquid between 0 and
    ''' 100 deg C (999.97 kg/m^3 at 4 deg C, 998.2 at 20, 958.4 at 100), the viscosity by Vogel's
    ''' equation (1.00 cP at 20 deg C, 0.28 at 100).
    ''' </summary>
    Private Sub WaterCalculation(ByRef ProcessConditions As clsProcessCondition)

        Dim dblCelsius As Double = ConvertTemperatureTo("deg C", ProcessConditions)
        Dim dblKgPerCubicMeter As Double

        dblKgPerCubicMeter = 999.97495 * (1 - (dblCelsius - 3.983035) ^ 2 * (dblCelsius + 301.797) / _
            (522528.9 * (dblCelsius + 69.34881)))
        ProcessConditions.DensityValue = ConvertUnit("density", dblKgPerCubicMeter, "kg/m^3", "lb/ft^3")
        ProcessConditions.DensityUnit = "lb/ft^3"

        ProcessConditions.ViscosityValue = Math.Exp(-3.7188 + 578.919 / (ConvertTemperatureTo("K", ProcessConditions) - 137.546))
        ProcessConditions.ViscosityUnit = "cP"

    End Sub

    ''' <summary>
    ''' The row of the liquids table of fluids.mdb for the liquid sName.
    ''' </summary>
    Private Function LiquidRow(ByVal sName As String) As DataRowView

        Dim oledbcnConnection As New OleDb.OleDbConnection(My.Settings.fluidsConnectionString)
        Dim oledbdaAdapter As New OleDb.OleDbDataAdapter("", oledbcnConnection)
        Dim dsDataSet As New DataSet
        Dim dvView As DataView

        GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, "liquids", "", "liquids", dsDataSet)
        dvView = New DataView(dsDataSet.Tables("liquids"), "", "name ASC", DataViewRowState.CurrentRows)
        Return dvView.Item(dvView.Find(sName))

    End Function

End Module
