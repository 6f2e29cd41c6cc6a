''' <summary>
''' One process condition of an application (minimum, nominal or maximum): flow rate, density,
''' viscosity, temperature and pressure, each with its unit.
''' </summary>
Public Class clsProcessCondition

    Public Property FlowRateValue As Double = 0.0
    Public Property FlowRateUnit As String = "gal"
    Public Property FlowRateTime As String = "min"
    Public Property DensityValue As Double = 0.0
    Public Property DensityUnit As String = "lb/ft^3"
    Public Property ViscosityValue As Double = 0.0
    Public Property ViscosityUnit As String = "cP"
    Public Property TemperatureValue As Double = 0.0
    Public Property TemperatureUnit As String = "deg F"
    Public Property PressureValue As Double = 0.0
    Public Property PressureUnit As String = "psi-G"

    ''' <summary>
    ''' Reads the condition (1 minimum, 2 nominal, 3 maximum) of a stored application.
    ''' </summary>
    Public Sub GetApplicationProcessParameters(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal iApplicationIndex As Integer, _
            ByVal iCondition As Integer)

        Dim drRow As DataRow

        drRow = ReadApplicationRow(oledbcnConnection, oledbdaAdapter, "ProcessParameters", _
            "WHERE ApplicationIndex = ? AND Condition = ?", iApplicationIndex, iCondition)

        FlowRateValue = CDbl(drRow("FlowRate"))
        FlowRateUnit = CStr(drRow("FlowRateUnit"))
        FlowRateTime = CStr(drRow("FlowRateTime"))
        TemperatureValue = CDbl(drRow("Temperature"))
        TemperatureUnit = CStr(drRow("TemperatureUnit"))
        PressureValue = CDbl(drRow("Pressure"))
        PressureUnit = CStr(drRow("PressureUnit"))

    End Sub

End Class
