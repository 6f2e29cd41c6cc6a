'Stand-in for the Jet OLE DB provider (stubs/): hands the work to SQLite
'through Mono.Data.Sqlite. The command text is Jet SQL; ? placeholders
'bind the parameters by position.
'-------------------------------------------------------------------------
Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits ComponentModel.Component

        Private sCommandText As String = ""
        Private cnConnection As OleDbConnection
        Private ReadOnly colParameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String)
            sCommandText = commandText
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            sCommandText = commandText
            cnConnection = connection
        End Sub

        Public Property CommandText() As String
            Get
                Return sCommandText
            End Get
            Set(ByVal Value As String)
                sCommandText = Value
            End Set
        End Property

        Public Property Connection() As OleDbConnection
            Get
                Return cnConnection
            End Get
            Set(ByVal Value As OleDbConnection)
                cnConnection = Value
            End Set
        End Property

        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return colParameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using cmdSqlite As Mono.Data.Sqlite.SqliteCommand = MakeSqliteCommand(Nothing, DataRowVersion.Current)
                Return cmdSqlite.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmdSqlite As Mono.Data.Sqlite.SqliteCommand = MakeSqliteCommand(Nothing, DataRowVersion.Current)
                Return cmdSqlite.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As Common.DbDataReader
            Return MakeSqliteCommand(Nothing, DataRowVersion.Current).ExecuteReader()
        End Function

        'The SQLite command for the text and parameters; with a row, a
        'parameter that names a SourceColumn takes that column's value.
        '--------------------------------------------------------------
        Friend Function MakeSqliteCommand(ByVal drRow As DataRow, ByVal drvVersion As DataRowVersion) As Mono.Data.Sqlite.SqliteCommand
            Dim cmdSqlite As New Mono.Data.Sqlite.SqliteCommand(JetToSqlite(sCommandText), cnConnection.cnSqlite)
            Dim prmParameter As OleDbParameter
            Dim objValue As Object

            For Each prmParameter In colParameters
                objValue = prmParameter.Value
                If drRow IsNot Nothing AndAlso prmParameter.SourceColumn <> "" Then
                    objValue = drRow(prmParameter.SourceColumn, drvVersion)
                End If
                If objValue Is Nothing Then objValue = DBNull.Value
                cmdSqlite.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter() With {.Value = objValue})
            Next
            Return cmdSqlite
        End Function

        'Jet spellings that SQLite reads otherwise: the bare column name
        'Index is a keyword in SQLite, so it is quoted.
        '---------------------------------------------------------------
        Private Shared Function JetToSqlite(ByVal sSql As String) As String
            Return Text.RegularExpressions.Regex.Replace(sSql, "(?<![\w""\[])Index(?![\w""\]])", """Index""")
        End Function

    End Class

End Namespace
