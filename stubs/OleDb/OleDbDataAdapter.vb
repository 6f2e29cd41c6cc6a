'Stand-in for the Jet OLE DB provider (stubs/): hands the work to SQLite;
'fills and updates DataSets through the SQLite commands of OleDbCommand.
'-------------------------------------------------------------------------
Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits ComponentModel.Component

        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        'Loads the rows of the select command, adding the columns the table
        'lacks. A closed connection is opened for the fill and closed again.
        '-------------------------------------------------------------------
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim cnConnection As OleDbConnection = SelectCommand.Connection
            Dim bOpened As Boolean = (cnConnection.State = ConnectionState.Closed)
            Dim objValues() As Object
            Dim iColumn As Integer
            Dim iCount As Integer = 0

            If bOpened Then cnConnection.Open()
            Try
                Using rdReader As Common.DbDataReader = SelectCommand.ExecuteReader()
                    For iColumn = 0 To rdReader.FieldCount - 1
                        If Not dataTable.Columns.Contains(rdReader.GetName(iColumn)) Then
                            dataTable.Columns.Add(rdReader.GetName(iColumn), ColumnType(rdReader, iColumn))
                        End If
                    Next
                    While rdReader.Read()
                        ReDim objValues(dataTable.Columns.Count - 1)
                        For iColumn = 0 To rdReader.FieldCount - 1
                            objValues(dataTable.Columns(rdReader.GetName(iColumn)).Ordinal) = ColumnValue(rdReader, iColumn)
                        Next
                        dataTable.LoadDataRow(objValues, True)
                        iCount += 1
                    End While
                End Using
            Finally
                If bOpened Then cnConnection.Close()
            End Try
            Return iCount
        End Function

        'Column types as Jet gives them: a declared INT type is Integer,
        'a REAL, FLOAT, DOUBLE or NUMERIC type is Double (Mono.Data.Sqlite
        'would give Int64 and Single), no declared type is Object.
        '-----------------------------------------------------------------
        Private Shared Function ColumnType(ByVal rdReader As Common.DbDataReader, ByVal iColumn As Integer) As Type
            Dim sDeclared As String = rdReader.GetDataTypeName(iColumn).ToUpperInvariant()

            If sDeclared = "" Then Return GetType(Object)
            If sDeclared.Contains("INT") Then Return GetType(Integer)
            For Each sDouble As String In New String() {"REAL", "FLOA", "DOUB", "NUM", "DEC"}
                If sDeclared.Contains(sDouble) Then Return GetType(Double)
            Next
            Return rdReader.GetFieldType(iColumn)
        End Function

        Private Shared Function ColumnValue(ByVal rdReader As Common.DbDataReader, ByVal iColumn As Integer) As Object
            If rdReader.IsDBNull(iColumn) Then Return DBNull.Value
            If ColumnType(rdReader, iColumn) Is GetType(Double) Then Return rdReader.GetDouble(iColumn)
            Return rdReader.GetValue(iColumn)
        End Function

        Public Function Update(ByVal dataSet As DataSet) As Integer
            Return Update(dataSet, "Table")
        End Function

        Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            ' A table name that is not in the DataSet gives Nothing here and fails later; the real
            ' adapter looks the name up through its TableMappings and throws
            ' InvalidOperationException.
            Return Update(dataSet.Tables(srcTable))
        End Function

        'Runs the Insert, Update or Delete command of each changed row,
        'then accepts the changes.
        '--------------------------------------------------------------
        Public Function Update(ByVal dataTable As DataTable) As Integer
            Dim drRow As DataRow
            Dim cmdRow As OleDbCommand
            Dim iCount As Integer = 0

            For Each drRow In dataTable.Rows
                Select Case drRow.RowState
                    Case DataRowState.Added
                        cmdRow = InsertCommand
                    Case DataRowState.Modified
                        cmdRow = UpdateCommand
                    Case DataRowState.Deleted
                        cmdRow = DeleteCommand
                    Case Else
                        Continue For
                End Select
                If cmdRow Is Nothing Then
                    Throw New InvalidOperationException("Update has no command for a row that is " & drRow.RowState.ToString() & ".")
                End If
                ' A command that changes no rows counts as zero and passes; the real adapter
                ' throws DBConcurrencyException for it unless ContinueUpdateOnError is set.
                iCount += RunForRow(cmdRow, drRow)
            Next
            ' Changes are accepted only after every row has run, so when one command throws, the
            ' rows before it stay changed; the real adapter accepts each row as soon as its
            ' command succeeds.
            dataTable.AcceptChanges()
            Return iCount
        End Function

        Private Shared Function RunForRow(ByVal cmdRow As OleDbCommand, ByVal drRow As DataRow) As Integer
            Dim bOpened As Boolean = (cmdRow.Connection.State = ConnectionState.Closed)
            Dim drvVersion As DataRowVersion = DataRowVersion.Current

            If drRow.RowState = DataRowState.Deleted Then drvVersion = DataRowVersion.Original
            If bOpened Then cmdRow.Connection.Open()
            Try
                Using cmdSqlite As Mono.Data.Sqlite.SqliteCommand = cmdRow.MakeSqliteCommand(drRow, drvVersion)
                    Return cmdSqlite.ExecuteNonQuery()
                End Using
            Finally
                If bOpened Then cmdRow.Connection.Close()
            End Try
        End Function

    End Class

End Namespace
