<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's shared state as frmApplication does, on fresh copies of the databases.
''' The program declares its own System.Data.OleDb types (the Jet stand-in), which the tests can't
''' name beside System.Data's: they hold them as Object and make them through the program's
''' assembly.
''' </summary>
Module TestSetup

    Private bStarted As Boolean = False

    Public ReadOnly Property Settings As Global.VortexSizer.My.MySettings
        Get
            Return Global.VortexSizer.My.MySettings.Default
        End Get
    End Property

    Public Sub StartProgram()
        If Not bStarted Then
            Dim sFolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")
            For Each sFile As String In IO.Directory.GetFiles(sFolder, "*.mdb")
                IO.File.Delete(sFile)
            Next
            bStarted = True
        End If
        LoadGlobalData()
    End Sub

    Private Function NewOleDb(ByVal sType As String, ByVal ParamArray oArguments() As Object) As Object
        Return Activator.CreateInstance(GetType(clsPipeData).Assembly.GetType("System.Data.OleDb." & sType), oArguments)
    End Function

    ''' <summary>
    ''' A connection and adapter on one of the program's databases, as the forms hold them.
    ''' </summary>
    Public Function OpenAdapter(ByVal sConnectionString As String, ByRef oledbcnConnection As Object) As Object
        oledbcnConnection = NewOleDb("OleDbConnection", sConnectionString)
        Return NewOleDb("OleDbDataAdapter", "", oledbcnConnection)
    End Function

    Public Sub Execute(ByVal sConnectionString As String, ByVal sSql As String)
        Dim oledbcnConnection As Object = NewOleDb("OleDbConnection", sConnectionString)
        oledbcnConnection.Open()
        NewOleDb("OleDbCommand", sSql, oledbcnConnection).ExecuteNonQuery()
        oledbcnConnection.Close()
    End Sub

End Module
