''' <summary>
''' An application stored to and loaded from newapps.mdb and the .vta file, and the request for
''' quotation sent by e-mail.
''' </summary>
Public Class PersistenceTests

    ''' <summary>
    ''' Connection string of the applications database, which every helper here opens through its
    ''' own connection and adapter.
    ''' </summary>
    Private ReadOnly sNewApps As String = Settings.newappsConnectionString

    ''' <summary>
    ''' Each test starts from the program's shared state, so one test's globals never carry over
    ''' into the next.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>
    ''' A gas application for customer 501 with an M22 and an M23, each with accessories.
    ''' </summary>
    Private Sub SpecifyApplication()
        ' The fixture is written into the program's globals, the same ones the store, load and
        ' mail code read.
        LoadGlobalData()
        cCustomer.CustomerIndex = "501"
        cCustomer.CompanyName = "Acme Gas"
        cApplication = New clsApplicationInfo With {.ApplicationName = "Flue gas", .ApplicationFluidType = "Other Gas", _
            .ApplicationFluid = "Test Flue Gas", .FlowRateType = FlowRateTypes.MASSFLOW}
        cApplication.cPipeData = New clsPipeData With {.ApplicationPipeType = "DIN Pipe", .DIN_Number = "50", _
            .PipeInsideDiameter = 54.5, .ApplicationPipeUnits = "mm"}
        cApplication.cProcessCondMin = New clsProcessCondition With {.FlowRateValue = 100, .FlowRateUnit = "kg", _
            .FlowRateTime = "hr", .TemperatureValue = 120, .TemperatureUnit = "deg C", .PressureValue = 2.5, .PressureUnit = "bar-G"}
        ' Only the flow is set on the nominal condition the new application already holds, so its
        ' other fields keep their defaults through each round trip.
        cApplication.cProcessCondNom.FlowRateValue = 250.25
        ' The maximum condition gets only a flow and a pressure, so the round trips also cover
        ' units and temperature left at their defaults.
        cApplication.cProcessCondMax = New clsProcessCondition With {.FlowRateValue = 400, .PressureValue = 3.1}
        ' The other-gas properties are globals apart from the application; ForgetFluid clears them
        ' so that a load has to restore them.
        GetOtherGasViscosity = 0.0123
        GetOtherGasCompressibility = 0.98
        GetOtherGasSpecificGravity = 0.75

        ' The special notes hold a line break and an "=" so the database and .vta round trips show
        ' that such text survives.
        Dim cM22 As New clsSpecifiedMeter With {.ParentNumber = "M22", .TagNumber = "FT-101", .ProcessFluid = "VT", _
            .ProbeLength_MeterSize = "15S", .ProcessConnection_Flange = "150", .ConnectionMaterial = "316 SS", _
            .ElectronicsMounting = "L", .DisplayOptions = "DD", .InputPower = "DCL", .OutputSignal = "1AHL", _
            .ProcessTemperature = "ST", .PressureTransducer = "P0", .PrintInfo = True, .MeterSizeName = "1.5-inch", _
            .InsideDiameter = 1.5, .SerialNumber = "SN-1", .SpecialNotes = "Line 1" & vbCrLf & "C:\n=2"}
        Dim cM23 As New clsSpecifiedMeter With {.ParentNumber = "M23", .TagNumber = "FT-102", .ProcessFluid = "VTP", _
            .ProbeLength_MeterSize = "SL", .ProcessConnection_Flange = "C150", .ElectronicsMounting = "R(20)", _
            .DisplayOptions = "DD", .InputPower = "AC", .OutputSignal = "1AH", .ProcessTemperature = "HT", _
            .PressureTransducer = "P3", .InsideDiameter = 2.067, .SpecifiedMeterWarnings = "Velocity Low"}
        ' Accessory rows are quantity, code, description; the mail test expects the row added at
        ' 44 to read "3 x HT Hot tap".
        cM22.SelectedAccessories.Tables(0).Rows.Add("2", "MB", "Mounting bracket")
        cM23.SelectedAccessories.Tables(0).Rows.Add("1", "RC", "Remote cable")
        cM23.SelectedAccessories.Tables(0).Rows.Add("3", "HT", "Hot tap")
        colSpecifiedMeters.Add(cM22)
        colSpecifiedMeters.Add(cM23)
    End Sub

    ''' <summary>
    ''' The calls of frmSpecifyMeter.StoreToDatabase.
    ''' </summary>
    Private Sub StoreToDatabase()
        ' The steps run in the same order as the form's save, and the accessories come after the
        ' meters they belong to.
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        UpdateApplicationTable(oledbcn, oledbda)
        UpdatePipeTable(oledbcn, oledbda)
        UpdateProcessParametersFlowRate(oledbcn, oledbda)
        UpdateProcessParametersTemperature(oledbcn, oledbda)
        UpdateProcessParametersPressure(oledbcn, oledbda)
        ' The other-gas row is written only for that fluid type, matching the single othergas row
        ' the update test counts.
        If cApplication.ApplicationFluidType = "Other Gas" Then UpdateOtherGasParameters(oledbcn, oledbda)
        SaveSpecifiedMeters(oledbcn, oledbda)
        SaveSpecifiedAccessories(oledbcn, oledbda)
    End Sub

    ''' <summary>
    ''' Each call opens its own adapter, so counts read what is in the database now and not anything
    ''' the globals hold; sClause is SQL appended to the query as written.
    ''' </summary>
    Private Function Count(ByVal sTable As String, ByVal sClause As String) As Integer
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        Dim dsDataSet As New DataSet
        GetSpecifiedTableData(oledbcn, oledbda, sTable, sClause, sTable, dsDataSet)
        Count = dsDataSet.Tables(sTable).Rows.Count
    End Function

    ''' <summary>
    ''' Only value-type and String properties are compared, so nested objects need calls of their
    ''' own. Each side is written as "Name=value" so a failed assert names the property.
    ''' </summary>
    Private Sub AssertSameFields(ByVal objExpected As Object, ByVal objActual As Object)
        For Each piProperty As Reflection.PropertyInfo In objExpected.GetType().GetProperties()
            If piProperty.PropertyType.IsValueType Or piProperty.PropertyType Is GetType(String) Then
                Assert.Equal(piProperty.Name & "=" & CStr(piProperty.GetValue(objExpected)), _
                    piProperty.Name & "=" & CStr(piProperty.GetValue(objActual)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' cApp and colMeters are the objects kept from before the reload; everything compared against
    ''' them is the program's current global state.
    ''' </summary>
    Private Sub AssertSameApplication(ByVal cApp As clsApplicationInfo, ByVal colMeters As Collection)
        AssertSameFields(cApp, cApplication)
        Assert.Equal(cApp.FlowRateType, cApplication.FlowRateType)
        AssertSameFields(cApp.cPipeData, cApplication.cPipeData)
        AssertSameFields(cApp.cProcessCondMin, cApplication.cProcessCondMin)
        AssertSameFields(cApp.cProcessCondNom, cApplication.cProcessCondNom)
        AssertSameFields(cApp.cProcessCondMax, cApplication.cProcessCondMax)
        Assert.Equal(0.0123, GetOtherGasViscosity)
        Assert.Equal(0.98, GetOtherGasCompressibility)
        Assert.Equal(0.75, GetOtherGasSpecificGravity)
        Assert.Equal(colMeters.Count, colSpecifiedMeters.Count)
        ' The VB Collection is 1-based, so the meters are compared by position starting at 1.
        For iMeter As Integer = 1 To colMeters.Count
            AssertSameFields(colMeters(iMeter), colSpecifiedMeters(iMeter))
            Assert.Equal(Accessories(colMeters(iMeter)), Accessories(colSpecifiedMeters(iMeter)))
        Next
    End Sub

    ''' <summary>
    ''' Rows become one ordered string, so both the content and the order of accessories are
    ''' checked. For the fixture's M23 this gives "1|RC|Remote cable;3|HT|Hot tap;".
    ''' </summary>
    Private Function Accessories(ByVal cMeter As clsSpecifiedMeter) As String
        Accessories = ""
        For Each drRow As DataRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
            Accessories = Accessories & String.Join("|", drRow.ItemArray) & ";"
        Next
    End Function

    ''' <summary>
    ''' Zeroing these makes the assertions of 0.0123, 0.98 and 0.75 prove the values came back from
    ''' storage.
    ''' </summary>
    Private Sub ForgetFluid()
        GetOtherGasViscosity = 0
        GetOtherGasCompressibility = 0
        GetOtherGasSpecificGravity = 0
    End Sub

    <Fact>
    Public Sub ApplicationStoredInTheDatabaseIsLoadedBackFieldForField()
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        Execute(sNewApps, "INSERT INTO Customer VALUES (501, 'Acme Gas', 'Jo Smith', '1 Main St', 'Town', 'ST', " & _
            "'12345', 'USA', '555-0100', '555-0101', 'jo@acme.example')")
        SpecifyApplication()
        cCustomer.ReadCustomerInformation(oledbcn, oledbda, 501)
        StoreToDatabase()
        ' References to the stored objects are kept so they can be compared with what the load
        ' fills in.
        Dim cApp As clsApplicationInfo = cApplication
        Dim cCust As clsCustomer = cCustomer
        Dim colMeters As Collection = colSpecifiedMeters
        Assert.True(cApp.ApplicationIndex > 0)

        ' Loaded as frmSpecifyMeter.LoadApplicationFromDatabase does, then the meters.
        LoadGlobalData()
        ForgetFluid()
        ' The row is chosen by its position in index order: the number of applications with a
        ' smaller index. With two earlier applications the stored one is row 2.
        cApplication.GetApplicationInformation(oledbcn, oledbda, _
            Count("Application", "WHERE ApplicationIndex < " & cApp.ApplicationIndex))
        ' A company name of a single space is what a store writes when there is no customer (see
        ' the update test), so this shows the loaded row carries the real customer.
        Assert.NotEqual(" ", cCustomer.CompanyName)
        ' The customer is read by the index that came back in the application row, not by the 501
        ' used when storing.
        cCustomer.ReadCustomerInformation(oledbcn, oledbda, CInt(cCustomer.CustomerIndex))
        cApplication.cPipeData.GetApplicationPipeInformation(oledbcn, oledbda, cApplication.ApplicationIndex)
        cApplication.cProcessCondMin.GetApplicationProcessParameters(oledbcn, oledbda, cApplication.ApplicationIndex, 1)
        cApplication.cProcessCondNom.GetApplicationProcessParameters(oledbcn, oledbda, cApplication.ApplicationIndex, 2)
        cApplication.cProcessCondMax.GetApplicationProcessParameters(oledbcn, oledbda, cApplication.ApplicationIndex, 3)
        SetupOtherGasProperties(oledbcn, oledbda, cApplication.ApplicationFluid)
        LoadSpecifiedMeters(oledbcn, oledbda)

        AssertSameFields(cCust, cCustomer)
        AssertSameApplication(cApp, colMeters)
    End Sub

    <Fact>
    Public Sub StoringAgainUpdatesTheApplicationAndANewOneTakesTheNextIndex()
        SpecifyApplication()
        ' With no customer index the row is stored with a company name of a single space, which
        ' the count below checks.
        cCustomer.CustomerIndex = ""
        StoreToDatabase()
        Dim iIndex As Integer = cApplication.ApplicationIndex
        cApplication.ApplicationName = "Flue gas, revised"
        ' Removing position 2 drops the M23 and its two accessories, leaving the M22 with one
        ' accessory row.
        colSpecifiedMeters.Remove(2)
        ' The application now has an index, so this second store must replace its rows rather than
        ' add new ones.
        StoreToDatabase()

        Assert.Equal(iIndex, cApplication.ApplicationIndex)
        Dim sWhere As String = "WHERE ApplicationIndex = " & iIndex
        Assert.Equal(1, Count("Application", sWhere & " AND ApplicationName = 'Flue gas, revised' AND CompanyName = ' '"))
        ' One row each for the minimum, nominal and maximum conditions, even after two stores.
        Assert.Equal(3, Count("ProcessParameters", sWhere))
        Assert.Equal(1, Count("SpecifiedMeters", sWhere))
        Assert.Equal(1, Count("Accessories", sWhere))
        ' The gas row is written on both stores yet must exist only once.
        Assert.Equal(1, Count("othergas", "WHERE name = 'Test Flue Gas'"))

        ' A fresh application has no index yet, so storing it takes the next one.
        cApplication = New clsApplicationInfo
        StoreToDatabase()
        Assert.Equal(iIndex + 1, cApplication.ApplicationIndex)
    End Sub

    <Fact>
    Public Sub VtaFileIsReadBackAndAnyOtherFileIsRefused()
        Dim sFile As String = IO.Path.GetTempFileName()
        Execute(sNewApps, "INSERT INTO Customer VALUES (511, 'Acme Gas', '', '', '', '', '', '', '', '', '')")
        SpecifyApplication()
        cCustomer.CustomerIndex = "511"
        cCustomer.Email = "jo@acme.example"
        StoreToDatabase()
        Dim cApp As clsApplicationInfo = cApplication
        Dim cCust As clsCustomer = cCustomer
        Dim colMeters As Collection = colSpecifiedMeters
        ' The .vta file is written only after the database store, so it carries the application
        ' and customer indexes.
        StoreApplicationData(sFile)

        LoadGlobalData()
        ForgetFluid()
        LoadApplicationData(sFile)
        AssertSameFields(cCust, cCustomer)
        AssertSameApplication(cApp, colMeters)

        ' Where the file's indexes name another application, with one meter, and another customer,
        ' the file's customer is shown and added, and its application stored as a row of its own.
        Dim sWhere As String = "WHERE ApplicationIndex = " & cApp.ApplicationIndex
        ' The rows under the file's indexes are changed so they no longer match the file; loading
        ' must then not overwrite them.
        Execute(sNewApps, "UPDATE Application SET ApplicationName = 'Line X' " & sWhere)
        Execute(sNewApps, "DELETE FROM SpecifiedMeters " & sWhere & " AND MeterIndex = 2")
        Execute(sNewApps, "UPDATE Customer SET CompanyName = 'Other Works Inc' WHERE CustomerIndex = 511")
        LoadApplicationData(sFile)
        ' The customer window is answered by checking that it shows the file's customer and not
        ' the changed database row, then saving it as a new customer.
        Answer(Sub() ShowCustomerInformation(1), Sub(frmWindow)
            Dim frmCust As frmCustomer = CType(frmWindow, frmCustomer)
            Assert.Equal("Acme Gas jo@acme.example", frmCust.txtCompanyName.Text & " " & frmCust.txtEmail.Text)
            frmCust.btnSave.PerformClick()
        End Sub)
        StoreToDatabase()
        Assert.Equal(1, Count("Application", sWhere & " AND ApplicationName = 'Line X'"))
        Assert.Equal(1, Count("SpecifiedMeters", sWhere))
        Assert.Equal(1, Count("Customer", "WHERE CustomerIndex = 511 AND CompanyName = 'Other Works Inc'"))
        ' The file's application is stored under a new index with the file's company and the newly
        ' added customer.
        Assert.Equal(1, Count("Application", "WHERE ApplicationIndex = " & cApplication.ApplicationIndex & _
            " AND CompanyName = 'Acme Gas' AND CustomerIndex = " & cCustomer.CustomerIndex))
        Dim sAdded As String = cCustomer.CustomerIndex
        ' A second load of the same file finds the customer added above instead of adding another.
        LoadApplicationData(sFile)
        Assert.Equal(sAdded, cCustomer.CustomerIndex)

        ' The file is replaced by one holding only an application section; the load must throw and
        ' leave the current application as it was.
        IO.File.WriteAllText(sFile, "[Application]" & vbCrLf & "ApplicationName=x")
        Assert.ThrowsAny(Of Exception)(Sub() LoadApplicationData(sFile))
        Assert.Equal("Flue gas", cApplication.ApplicationName)
        IO.File.Delete(sFile)
    End Sub

    <Fact>
    Public Sub RequestForQuotationReachesTheMailServerWithEachModelCode()
        ' A one-message SMTP sink on the host and port of the test's mail settings.
        Dim smtpSettings As New System.Net.Mail.SmtpClient()
        ' The default SmtpClient takes host and port from the configured mail settings, so the
        ' sink listens exactly where the program sends.
        Dim tlListener As New Net.Sockets.TcpListener(Net.IPAddress.Parse(smtpSettings.Host), smtpSettings.Port)
        tlListener.Start()
        Dim tskMail As Threading.Tasks.Task(Of String) = Threading.Tasks.Task.Run(Function() ReceiveMail(tlListener))
        SpecifyApplication()

        Assert.True(SendEmailForQuote())
        ' The sink finishes only after the client's QUIT or a closed connection, so this waits up
        ' to 10 s for the whole conversation.
        Assert.True(tskMail.Wait(10000))
        ' Stopping the listener makes the send below fail for lack of a server.
        tlListener.Stop()
        Assert.Contains("RCPT TO:<quotes@localhost>", tskMail.Result)
        Assert.Contains("Acme Gas", tskMail.Result)
        Assert.Contains("M22-VT-15S-150-L-DD-DCL-1AHL-ST-P0", tskMail.Result)
        ' In the M23 code the connection class C150 comes last, not after the size as in the M22
        ' code.
        Assert.Contains("M23-VTP-SL-R(20)-DD-AC-1AH-HT-P3-C150", tskMail.Result)
        Assert.Contains("3 x HT Hot tap", tskMail.Result)

        ' With no server listening the failure comes back as text, not as an exception.
        Assert.NotEqual("", SendQuoteMessage())
    End Sub

    ''' <summary>
    ''' A minimal SMTP exchange: greet with 220, answer each command with 250, DATA with 354, and
    ''' the lone "." that ends the message with 250. Every line received, commands and body alike,
    ''' is returned.
    ''' </summary>
    Private Function ReceiveMail(ByVal tlListener As Net.Sockets.TcpListener) As String
        Dim sbMail As New Text.StringBuilder
        Dim bData As Boolean = False
        Dim sLine As String
        Using tcClient As Net.Sockets.TcpClient = tlListener.AcceptTcpClient()
            Dim srReader As New IO.StreamReader(tcClient.GetStream())
            Dim swWriter As New IO.StreamWriter(tcClient.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
            swWriter.WriteLine("220 test")
            Do
                sLine = srReader.ReadLine()
                ' A null line means the client closed the connection; either that or QUIT ends the
                ' exchange without a reply.
                If sLine Is Nothing OrElse sLine = "QUIT" Then Exit Do
                sbMail.AppendLine(sLine)
                If bData Then
                    ' Body lines get no reply until the lone "." arrives.
                    bData = (sLine <> ".")
                    If Not bData Then swWriter.WriteLine("250 queued")
                ElseIf sLine = "DATA" Then
                    bData = True
                    swWriter.WriteLine("354 go on")
                Else
                    swWriter.WriteLine("250 ok")
                End If
            Loop
        End Using
        Return sbMail.ToString()
    End Function

End Class
