''' <summary>
''' The .vta file: an application saved to a file of its own. The file is text: the first line
''' names the format and its version, then each section starts with a [Name] line and holds
''' Key=Value lines. A Meter section is a specified meter, each Accessory section after it one of
''' that meter's selected accessories. A backslash, carriage return or line feed in a value is
''' written \\, \r or \n; numbers are written in the invariant culture.
''' </summary>
Module modApplicationFile

    'Module Data.
    '------------
    Public Const ApplicationFileHeader As String = "VortexSizer application file 1"

    Private ReadOnly ApplicationKeys() As String = {"ApplicationIndex", "ApplicationName", _
        "ApplicationFluidType", "ApplicationFluid"}
    Private ReadOnly CustomerKeys() As String = {"CustomerIndex", "CompanyName", "ContactName", "Address", _
        "City", "State", "PostalCode", "Country", "Phone", "Fax", "Email"}
    Private ReadOnly PipeKeys() As String = {"ApplicationPipeType", "ApplicationPipeOD", _
        "ApplicationPipeSchedule", "DIN_Number", "PipeInsideDiameter", "ApplicationPipeUnits"}
    Private ReadOnly ConditionKeys() As String = {"FlowRateValue", "FlowRateUnit", "FlowRateTime", _
        "DensityValue", "DensityUnit", "ViscosityValue", "ViscosityUnit", "TemperatureValue", _
        "TemperatureUnit", "PressureValue", "PressureUnit"}
    Private ReadOnly AccessoryKeys() As String = {"Qty", "OrderCode", "description"}

    ''' <summary>
    ''' Writes cApplication, its customer, the fluid's own properties and
    ''' colSpecifiedMeters to sFileName.
    ''' </summary>
    Public Sub StoreApplicationData(ByVal sFileName As String)

        Dim swFile As New IO.StreamWriter(sFileName, False, New Text.UTF8Encoding(False))
        Dim cMeter As clsSpecifiedMeter
        Dim drRow As DataRow
        Dim sKey As String
        Dim iIndex As Integer

        Try
            swFile.WriteLine(ApplicationFileHeader)
            WriteSection(swFile, "Application", cApplication, ApplicationKeys)
            swFile.WriteLine("FlowRateType=" & CStr(CInt(cApplication.FlowRateType)))
            WriteSection(swFile, "Customer", cCustomer, CustomerKeys)
            WriteSection(swFile, "Pipe", cApplication.cPipeData, PipeKeys)
            WriteSection(swFile, "Minimum", cApplication.cProcessCondMin, ConditionKeys)
            WriteSection(swFile, "Nominal", cApplication.cProcessCondNom, ConditionKeys)
            WriteSection(swFile, "Maximum", cApplication.cProcessCondMax, ConditionKeys)

            'The fluid's own properties, by the columns of its table in newapps.mdb.
            '-----------------------------------------------------------------------
            swFile.WriteLine("[Fluid]")
            For iIndex = 0 To FluidColumns(cApplication.ApplicationFluidType).Length - 1
                sKey = FluidColumns(cApplication.ApplicationFluidType)(iIndex)
                swFile.WriteLine(sKey & "=" & FileValue(FluidValues(cApplication.ApplicationFluidType)(iIndex)))
            Next

            'The specified meters, each followed by its accessories.
            '-------------------------------------------------------
            If Not colSpecifiedMeters Is Nothing Then
                For Each cMeter In colSpecifiedMeters
                    WriteSection(swFile, "Meter", cMeter, MeterColumns)
                    For Each drRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
                        swFile.WriteLine("[Accessory]")
                        For Each sKey In AccessoryKeys
                            swFile.WriteLine(sKey & "=" & FileValue(drRow(sKey)))
                        Next
                    Next
                Next
            End If
        Finally
            swFile.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads sFileName into new cApplication, cCustomer and colSpecifiedMeters and the fluid's own
    ''' properties. A file that is not an application file, or lacks a value, raises an error and
    ''' leaves the globals as they were.
    ''' </summary>
    Public Sub LoadApplicationData(ByVal sFileName As String)

        Dim sLines() As String = IO.File.ReadAllLines(sFileName, Text.Encoding.UTF8)
        Dim sSections As New Collections.Generic.List(Of String)
        Dim colSections As New Collections.Generic.List(Of Collections.Generic.Dictionary(Of String, String))
        Dim dicSection As Collections.Generic.Dictionary(Of String, String) = Nothing
        Dim cApp As New clsApplicationInfo
        Dim cCust As New clsCustomer
        Dim colMeters As New Collection
        Dim cMeter As clsSpecifiedMeter = Nothing
        Dim objFluidValues As New Collections.Generic.List(Of Object)
        Dim sLine As String
        Dim sKey As String
        Dim iPosition As Integer
        Dim iLine As Integer

        If sLines.Length = 0 OrElse sLines(0) <> ApplicationFileHeader Then
            Throw New FormatException(sFileName & " is not a VortexSizer application file.")
        End If

        'Split the file into its sections.
        '---------------------------------
        For iLine = 1 To sLines.Length - 1
            sLine = sLines(iLine)
            If sLine.StartsWith("[") And sLine.EndsWith("]") Then
                dicSection = New Collections.Generic.Dictionary(Of String, String)
                sSections.Add(sLine.Substring(1, sLine.Length - 2))
                colSections.Add(dicSection)
            Else
                iPosition = InStr(sLine, "=")
                If dicSection Is Nothing Or iPosition = 0 Then
                    Throw New FormatException("Line '" & sLine & "' of " & sFileName & " is not a Key=Value line.")
                End If
                dicSection(Left(sLine, iPosition - 1)) = Text.RegularExpressions.Regex.Unescape(Mid(sLine, iPosition + 1))
            End If
        Next

        'Fill the new objects from the sections.
        '---------------------------------------
        For iLine = 0 To sSections.Count - 1
            dicSection = colSections(iLine)
            Select Case sSections(iLine)
                Case "Application"
                    ReadSection(dicSection, cApp, ApplicationKeys)
                    cApp.FlowRateType = CType(CInt(dicSection("FlowRateType")), FlowRateTypes)
                Case "Customer"
                    ReadSection(dicSection, cCust, CustomerKeys)
                Case "Pipe"
                    ReadSection(dicSection, cApp.cPipeData, PipeKeys)
                Case "Minimum"
                    ReadSection(dicSection, cApp.cProcessCondMin, ConditionKeys)
                Case "Nominal"
                    ReadSection(dicSection, cApp.cProcessCondNom, ConditionKeys)
                Case "Maximum"
                    ReadSection(dicSection, cApp.cProcessCondMax, ConditionKeys)
                Case "Fluid"
                    objFluidValues.AddRange(FluidValues(cApp.ApplicationFluidType))
                    For iPosition = 0 To objFluidValues.Count - 1
                        sKey = FluidColumns(cApp.ApplicationFluidType)(iPosition)
                        objFluidValues(iPosition) = ParseValue(dicSection(sKey), objFluidValues(iPosition))
                    Next
                Case "Meter"
                    cMeter = New clsSpecifiedMeter
                    ReadSection(dicSection, cMeter, MeterColumns)
                    colMeters.Add(cMeter)
                Case "Accessory"
                    cMeter.SelectedAccessories.Tables("Accessories").Rows.Add(dicSection("Qty"), _
                        dicSection("OrderCode"), dicSection("description"))
                    cMeter.SelectedAccessories.AcceptChanges()
                Case Else
                    Throw New FormatException("Section [" & sSections(iLine) & "] of " & sFileName & " is unknown.")
            End Select
        Next

        'The indexes name rows of the database that wrote the file. Where this database holds another
        'application or customer under them, or none, the application is stored as a new one and the
        'customer is the one stored under its company name, or none.
        '-----------------------------------------------------------------------------------------------
        cApp.ApplicationIndex = CInt(Val(StoredIndex("Application", "ApplicationName", cApp.ApplicationIndex, _
            cApp.ApplicationName, False)))
        cCust.CustomerIndex = StoredIndex("Customer", "CompanyName", CInt(Val(cCust.CustomerIndex)), cCust.CompanyName, True)

        'Hand the application over.
        '--------------------------
        cApplication = cApp
        cCustomer = cCust
        colSpecifiedMeters = colMeters
        SetFluidValues(cApp.ApplicationFluidType, objFluidValues.ToArray())

    End Sub

    ''' <summary>
    ''' The index of the row of sTable in newapps.mdb that holds sName: the row at iIndex where it
    ''' does, else with bAnyRow the first other; "" where none does.
    ''' </summary>
    Private Function StoredIndex(ByVal sTable As String, ByVal sNameColumn As String, ByVal iIndex As Integer, _
            ByVal sName As String, ByVal bAnyRow As Boolean) As String

        Dim oledbcnNewApps As New OleDb.OleDbConnection(My.Settings.newappsConnectionString)
        Dim oledbdaNewApps As New OleDb.OleDbDataAdapter("", oledbcnNewApps)
        Dim dsDataSet As New DataSet
        Dim drRows() As DataRow

        oledbdaNewApps.SelectCommand.Parameters.AddWithValue("", sName)
        GetSpecifiedTableData(oledbcnNewApps, oledbdaNewApps, sTable, "WHERE " & sNameColumn & " = ? ORDER BY " & _
            sTable & "Index", sTable, dsDataSet)
        drRows = dsDataSet.Tables(sTable).Select(sTable & "Index = " & iIndex)
        If drRows.Length = 0 And bAnyRow Then drRows = dsDataSet.Tables(sTable).Select()
        StoredIndex = ""
        If drRows.Length > 0 Then StoredIndex = CStr(drRows(0)(sTable & "Index"))
        dsDataSet.Dispose()

    End Function

    Private Sub WriteSection(ByRef swFile As IO.StreamWriter, ByVal sSection As String, ByVal objItem As Object, _
            ByVal sKeys() As String)

        Dim sKey As String

        swFile.WriteLine("[" & sSection & "]")
        For Each sKey In sKeys
            swFile.WriteLine(sKey & "=" & FileValue(CallByName(objItem, sKey, CallType.Get)))
        Next

    End Sub

    Private Sub ReadSection(ByRef dicSection As Collections.Generic.Dictionary(Of String, String), _
            ByVal objItem As Object, ByVal sKeys() As String)

        Dim sKey As String

        For Each sKey In sKeys
            CallByName(objItem, sKey, CallType.Let, ParseValue(dicSection(sKey), CallByName(objItem, sKey, CallType.Get)))
        Next

    End Sub

    ''' <summary>
    ''' A value as the file holds it: numbers in the invariant culture, line breaks and backslashes
    ''' escaped.
    ''' </summary>
    Private Function FileValue(ByVal objValue As Object) As String

        If TypeOf objValue Is Double Then
            FileValue = CDbl(objValue).ToString("R", Globalization.CultureInfo.InvariantCulture)
        Else
            FileValue = CStr(objValue).Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End If

    End Function

    ''' <summary>
    ''' The text of a value of the type of objCurrent.
    ''' </summary>
    Private Function ParseValue(ByVal sValue As String, ByVal objCurrent As Object) As Object

        If TypeOf objCurrent Is Double Then
            ParseValue = Double.Parse(sValue, Globalization.CultureInfo.InvariantCulture)
        ElseIf TypeOf objCurrent Is Integer Then
            ParseValue = Integer.Parse(sValue, Globalization.CultureInfo.InvariantCulture)
        ElseIf TypeOf objCurrent Is Boolean Then
            ParseValue = Boolean.Parse(sValue)
        Else
            ParseValue = sValue
        End If

    End Function

End Module
