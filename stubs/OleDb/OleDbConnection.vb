'Stand-in for the Jet OLE DB provider (stubs/): hands the work to SQLite
'through Mono.Data.Sqlite. The Data Source file is an SQLite database.
'-------------------------------------------------------------------------
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits ComponentModel.Component

        Private sConnectionString As String = ""
        Friend cnSqlite As Mono.Data.Sqlite.SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            sConnectionString = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return sConnectionString
            End Get
            Set(ByVal Value As String)
                ' Setting the string while the connection is open only changes it here; the real
                ' OleDbConnection throws InvalidOperationException then.
                sConnectionString = Value
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If cnSqlite Is Nothing Then Return ConnectionState.Closed
                Return cnSqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim sFile As String = DataSourceFile()

            'A missing database is made from the SQL script beside it.
            '---------------------------------------------------------
            If Not IO.File.Exists(sFile) Then CreateFromScript(sFile)
            ' Calling Open on a connection that is already open reopens it here, where the real
            ' OleDbConnection throws InvalidOperationException.
            If cnSqlite IsNot Nothing Then cnSqlite.Dispose()
            cnSqlite = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & sFile)
            cnSqlite.Open()
        End Sub

        Public Sub Close()
            If cnSqlite IsNot Nothing Then cnSqlite.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso cnSqlite IsNot Nothing Then
                cnSqlite.Dispose()
                cnSqlite = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Data Source of the connection string, |DataDirectory| being the
        'Databases folder beside the exe (or the AppDomain's DataDirectory).
        '-------------------------------------------------------------------
        Private Function DataSourceFile() As String
            Dim csbBuilder As New Common.DbConnectionStringBuilder()
            Dim sDirectory As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)

            ' Only the Data Source keyword is read; Provider and the rest of the string are
            ' ignored.
            csbBuilder.ConnectionString = sConnectionString
            If String.IsNullOrEmpty(sDirectory) Then
                sDirectory = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")
            End If
            Return CStr(csbBuilder("Data Source")).Replace("|DataDirectory|", sDirectory).Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        'Runs <name>.sql as one transaction into a new <name>.mdb.
        '--------------------------------------------------------
        Private Shared Sub CreateFromScript(ByVal sFile As String)
            Dim sScript As String = IO.File.ReadAllText(IO.Path.ChangeExtension(sFile, ".sql"))

            Try
                Using cnCreate As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & sFile)
                    cnCreate.Open()
                    Using trCreate As Common.DbTransaction = cnCreate.BeginTransaction()
                        Using cmdCreate As New Mono.Data.Sqlite.SqliteCommand(sScript, cnCreate, CType(trCreate, Mono.Data.Sqlite.SqliteTransaction))
                            cmdCreate.ExecuteNonQuery()
                        End Using
                        trCreate.Commit()
                    End Using
                End Using
            Catch
                IO.File.Delete(sFile)
                Throw
            End Try
        End Sub

    End Class

End Namespace
