''' <summary>
''' The customer of the application. CustomerIndex "" means no customer is associated.
''' </summary>
Public Class clsCustomer

    ''' <summary>
    ''' Held as text and filled through CStr, although ReadCustomerInformation takes an integer
    ''' index and GetCustomerIndex returns one.
    ''' </summary>
    Public Property CustomerIndex As String = ""
    Public Property CompanyName As String = ""
    Public Property ContactName As String = ""
    Public Property Address As String = ""
    Public Property City As String = ""
    Public Property State As String = ""
    Public Property PostalCode As String = ""
    Public Property Country As String = ""
    Public Property Phone As String = ""
    Public Property Fax As String = ""
    Public Property Email As String = ""

    ''' <summary>
    ''' Fills every property from the Customer row that ReadApplicationRow returns, with
    ''' iCustomerIndex passed for the ? of the filter. Each column goes through CStr, so a null
    ''' column raises an exception and the properties set before it keep their new values.
    ''' </summary>
    Public Sub ReadCustomerInformation(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal iCustomerIndex As Integer)

        Dim drRow As DataRow

        drRow = ReadApplicationRow(oledbcnConnection, oledbdaAdapter, "Customer", _
            "WHERE CustomerIndex = ?", iCustomerIndex)

        CustomerIndex = CStr(drRow("CustomerIndex"))
        CompanyName = CStr(drRow("CompanyName"))
        ContactName = CStr(drRow("ContactName"))
        Address = CStr(drRow("Address"))
        City = CStr(drRow("City"))
        State = CStr(drRow("State"))
        PostalCode = CStr(drRow("PostalCode"))
        Country = CStr(drRow("Country"))
        Phone = CStr(drRow("Phone"))
        Fax = CStr(drRow("Fax"))
        Email = CStr(drRow("Email"))

    End Sub

    ''' <summary>
    ''' The index of the customer at iRowIndex of the list in CustomerIndex order, the order
    ''' frmDataBaseOpen shows.
    ''' </summary>
    Public Function GetCustomerIndex(ByRef oledbcnConnection As OleDb.OleDbConnection, _
            ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal iRowIndex As Integer) As Integer

        Dim dsDataSet As New DataSet

        ' The whole Customer table is read so that a row position in the open list can be turned
        ' into its index.
        GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, "Customer", _
            "ORDER BY CustomerIndex", "Customer", dsDataSet)
        ' Because the rows are in CustomerIndex order, iRowIndex 0 gives the lowest stored index.
        ' A row position outside the table raises an exception.
        GetCustomerIndex = CInt(dsDataSet.Tables("Customer").Rows(iRowIndex)("CustomerIndex"))
        dsDataSet.Dispose()

    End Function

End Class
