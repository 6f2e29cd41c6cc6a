''' <summary>
''' The application's pipe: its kind, size and inside diameter, and the flow area and velocity that
''' the fluid calculations write back.
''' </summary>
Public Class clsPipeData

    Public Property ApplicationPipeType As String = "ANSI Pipe"
    Public Property ApplicationPipeOD As String = ""
    Public Property ApplicationPipeSchedule As String = ""
    Public Property DIN_Number As String = ""
    Public Property PipeInsideDiameter As Double = 0.0
    Public Property ApplicationPipeUnits As String = "in"
    ''' <summary>
    ''' GetApplicationPipeInformation does not read the area or velocity fields, so they keep
    ''' whatever was last assigned to them.
    ''' </summary>
    Public Property PipeAreaValue As Double = 0.0
    Public Property PipeAreaUnits As String = "ft^2"
    Public Property PipeVelocityValue As Double = 0.0
    Public Property PipeVelocityUnit As String = "ft/sec"

    ''' <summary>
    ''' Fills the pipe fields from the Pipe row that ReadApplicationRow returns, with
    ''' iApplicationIndex passed for the ? of the filter. InsideDiameter goes through CDbl, so a
    ''' null or non-numeric column raises an exception.
    ''' </summary>
    Public Sub GetApplicationPipeInformation(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal iApplicationIndex As Integer)

        Dim drRow As DataRow

        drRow = ReadApplicationRow(oledbcnConnection, oledbdaAdapter, "Pipe", _
            "WHERE ApplicationIndex = ?", iApplicationIndex)

        ApplicationPipeType = CStr(drRow("PipeType"))
        ApplicationPipeOD = CStr(drRow("PipeOD"))
        ApplicationPipeSchedule = CStr(drRow("PipeSchedule"))
        DIN_Number = CStr(drRow("DIN_Number"))
        PipeInsideDiameter = CDbl(drRow("InsideDiameter"))
        ApplicationPipeUnits = CStr(drRow("PipeUnits"))

    End Sub

End Class
