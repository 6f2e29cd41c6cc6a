''' <summary>
''' The user's display formats, units and print header, kept in the one row of defaults.mdb.
''' </summary>
Public Class clsDefaults

    ''' <summary>
    ''' These are .NET custom numeric formats passed to Format. For example, "#,##0.00" shows 1234.5
    ''' as 1,234.50 and "#0.0" shows 3.14 as 3.1.
    ''' </summary>
    Public Property VolumeDisplayDigitsFormat As String = "#,##0.00"
    Public Property MassDisplayDigitsFormat As String = "#,##0.00"
    Public Property PressureDisplayDigitsFormat As String = "#,##0.00"
    Public Property UnitlessDisplayDigitsFormat As String = "#,##0"
    Public Property VelocityDisplayDigitsFormat As String = "#,##0.00"
    Public Property LengthDisplayDigitsFormat As String = "#0.0"
    Public Property FlowVolumeUnit As String = "gal"
    Public Property FlowMassUnit As String = "lb"
    Public Property FlowTimeUnit As String = "min"
    Public Property PressureUnit As String = "psi-G"
    Public Property TemperatureUnit As String = "deg F"
    Public Property VelocityUnit As String = "ft/sec"
    Public Property HeaderLine1 As String = ""
    Public Property HeaderLine2 As String = ""
    Public Property HeaderLine3 As String = ""

    ''' <summary>
    ''' The columns of the defaults table, in the order of the properties above.
    ''' </summary>
    Private ReadOnly sColumns() As String = {"VolumeDisplayDigitsFormat", "MassDisplayDigitsFormat", _
        "PressureDisplayDigitsFormat", "UnitlessDisplayDigitsFormat", "VelocityDisplayDigitsFormat", _
        "LengthDisplayDigitsFormat", "FlowVolumeUnit", "FlowMassUnit", "FlowTimeUnit", "PressureUnit", _
        "TemperatureUnit", "VelocityUnit", _
        "HeaderLine1", "HeaderLine2", "HeaderLine3"}

    ''' <summary>
    ''' Copies row 0 of the defaults table into the property that has the same name as each entry of
    ''' sColumns, setting it by name through CallByName. A column name must therefore match a
    ''' property name exactly, and an empty table raises on Rows(0).
    ''' </summary>
    Public Sub GetDefaults()

        Dim oledbcnConnection As New OleDb.OleDbConnection(My.Settings.defaultsConnectionString)
        Dim oledbdaAdapter As New OleDb.OleDbDataAdapter("SELECT defaults.* FROM defaults", oledbcnConnection)
        Dim dtTable As New DataTable
        Dim sColumn As String

        oledbdaAdapter.Fill(dtTable)
        For Each sColumn In sColumns
            CallByName(Me, sColumn, CallType.Let, CStr(dtTable.Rows(0)(sColumn)))
        Next
        dtTable.Dispose()

    End Sub

    Public Sub SaveDefaults()

        Dim oledbcnConnection As New OleDb.OleDbConnection(My.Settings.defaultsConnectionString)
        ' Builds a single UPDATE with one ? per column, in sColumns order: "UPDATE defaults SET
        ' VolumeDisplayDigitsFormat = ?, … HeaderLine3 = ?". There is no WHERE, so every row of
        ' the table takes these values.
        Dim oledbcmdCommand As New OleDb.OleDbCommand("UPDATE defaults SET " & _
            String.Join(" = ?, ", sColumns) & " = ?", oledbcnConnection)
        Dim sColumn As String

        ' OleDb matches parameters by position, not by name, so they are added in the same
        ' sColumns order as the placeholders.
        For Each sColumn In sColumns
            oledbcmdCommand.Parameters.AddWithValue(sColumn, CallByName(Me, sColumn, CallType.Get))
        Next
        oledbcnConnection.Open()
        oledbcmdCommand.ExecuteNonQuery()
        oledbcnConnection.Close()

    End Sub

End Class
