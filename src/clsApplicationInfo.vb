''' <summary>
''' The application being sized: its name, fluid, pipe and three process conditions.
''' ApplicationIndex 0 marks an application that was never stored.
''' </summary>
Public Class clsApplicationInfo

    Public Property ApplicationIndex As Integer = 0
    Public Property ApplicationName As String = ""
    Public Property ApplicationFluidType As String = "Water"
    Public Property ApplicationFluid As String = "Water"
    Friend Property FlowRateType As FlowRateTypes = FlowRateTypes.VOLUMETRIC
    Public Property cPipeData As New clsPipeData
    Public Property cProcessCondMin As New clsProcessCondition
    Public Property cProcessCondNom As New clsProcessCondition
    Public Property cProcessCondMax As New clsProcessCondition

    ''' <summary>
    ''' Reads the stored application at iRowIndex of the list in ApplicationIndex order (the order
    ''' frmDataBaseOpen shows), and the customer index and company name it was stored with.
    ''' </summary>
    Public Sub GetApplicationInformation(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal iRowIndex As Integer)

        Dim dsDataSet As New DataSet
        Dim drRow As DataRow

        GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, "Application", _
            "ORDER BY ApplicationIndex", "Application", dsDataSet)
        drRow = dsDataSet.Tables("Application").Rows(iRowIndex)

        ApplicationIndex = CInt(drRow("ApplicationIndex"))
        ApplicationName = CStr(drRow("ApplicationName"))
        ApplicationFluidType = CStr(drRow("FluidType"))
        ApplicationFluid = CStr(drRow("Fluid"))
        FlowRateType = CType(CInt(drRow("FlowRateType")), FlowRateTypes)
        cCustomer.CustomerIndex = CStr(drRow("CustomerIndex"))
        cCustomer.CompanyName = CStr(drRow("CompanyName"))
        dsDataSet.Dispose()

    End Sub

End Class
