''' <summary>
''' Checks a specified meter's model code choices and size against the application in cApplication.
''' </summary>
Module modValidation

    'Module Constants.
    '-----------------
    ''' <summary>
    ''' Above this maximum temperature (deg F) the process temperature choice must be the second
    ''' item in code order, as the process temperature handlers force.
    ''' </summary>
    Public Const StandardTemperatureLimit As Double = 500.0
    ''' <summary>
    ''' The pressure transducer ranges (psi-A) of items 1 to 4 in code order; item 5 covers the
    ''' rest and item 0 is no transducer.
    ''' </summary>
    Private ReadOnly TransducerRanges() As Double = {30.0, 100.0, 300.0, 500.0}

    ''' <summary>
    ''' Returns the warnings for the meter, one a line, or "" when there is none.
    ''' </summary>
    Public Function ValidateAll(ByRef cSpecifiedMeter As clsSpecifiedMeter) As String

        Dim colWarnings As New Collection
        Dim dtFeatures As DataTable = MeterFeatures(cSpecifiedMeter.ParentNumber)
        Dim drChoices() As DataRow
        Dim dblPressure As Double = ConvertPressureTo("psi-A", cApplication.cProcessCondMax)
        Dim iRange As Integer
        Dim iChoice As Integer
        Dim cMeters As clsSizedMeters
        Dim sWarning As String

        'Process temperature.
        '--------------------
        drChoices = dtFeatures.Select("featurenumber = 9", "code ASC")
        If ConvertTemperatureTo("deg F", cApplication.cProcessCondMax) > StandardTemperatureLimit And _
            cSpecifiedMeter.ProcessTemperature <> CStr(drChoices(1)("ordercode")) Then
            colWarnings.Add("Process temperature above " & StandardTemperatureLimit & " deg F: choose " & _
                CStr(drChoices(1)("description")))
        End If

        'Pressure transducer range.
        '--------------------------
        If cSpecifiedMeter.ProcessFluid = VTP_METER Or cSpecifiedMeter.ProcessFluid = VTPEM_METER Then
            iRange = 1
            While iRange <= TransducerRanges.Length AndAlso dblPressure >= TransducerRanges(iRange - 1)
                iRange = iRange + 1
            End While
            drChoices = dtFeatures.Select("featurenumber = 10", "code ASC")
            iChoice = drChoices.Length - 1
            While iChoice >= 0 AndAlso CStr(drChoices(iChoice)("ordercode")) <> cSpecifiedMeter.PressureTransducer
                iChoice = iChoice - 1
            End While
            If iChoice < iRange Then
                colWarnings.Add("Pressure transducer range below the maximum pressure of " & _
                    Format(dblPressure, "0") & " psi-A: choose " & CStr(drChoices(iRange)("description")))
            End If
        End If

        'Flange or process connection class.
        '-----------------------------------
        sWarning = ConnectionClassWarning(cSpecifiedMeter.ProcessConnection_Flange)
        If sWarning <> "" Then colWarnings.Add(sWarning)

        'Remote mounting needs a cable length.
        '-------------------------------------
        If cSpecifiedMeter.ElectronicsMounting = RemoteStr Then
            colWarnings.Add("Remote mounting: enter the cable length")
        End If

        'The meter's own sizing.
        '-----------------------
        If cSpecifiedMeter.ParentNumber = InlineModel Then
            cMeters = New clsSizedMeters("MODEL_M22")
            cMeters.cMeterM22.MeterSizeName = cSpecifiedMeter.MeterSizeName
            cMeters.cMeterM22.MeterInsideDiameter = cSpecifiedMeter.InsideDiameter
            cMeters.cMeterM22.MeterInsideDiameterUnit = cSpecifiedMeter.InsidiameterUnit
        Else
            cMeters = New clsSizedMeters("MODEL_M23")
            cMeters.cMeterM23.MeterSizeName = cSpecifiedMeter.MeterSizeName
            cMeters.cMeterM23.MeterInsideDiameter = cSpecifiedMeter.InsideDiameter
            cMeters.cMeterM23.MeterInsideDiameterUnit = cSpecifiedMeter.InsidiameterUnit
        End If
        SizeMeter(cMeters)
        AddSizingWarning(colWarnings, "Meter Minimum Flow", cMeters.MinFlowWarning)
        AddSizingWarning(colWarnings, "Meter Maximum Flow", cMeters.MaxFlowWarning)
        AddSizingWarning(colWarnings, "Pressure Drop", cMeters.PressureDropWarning)
        AddSizingWarning(colWarnings, "Minimum Reynolds", cMeters.MinReyWarning)
        AddSizingWarning(colWarnings, "Maximum Reynolds", cMeters.MaxReyWarning)
        AddSizingWarning(colWarnings, "Min Velocity", cMeters.MinVelocityWarning)
        AddSizingWarning(colWarnings, "Nom Velocity", cMeters.NomVelocityWarning)
        AddSizingWarning(colWarnings, "Max Velocity", cMeters.MaxVelocityWarning)

        ValidateAll = ""
        For Each sWarning In colWarnings
            If ValidateAll <> "" Then ValidateAll = ValidateAll & vbCrLf
            ValidateAll = ValidateAll & sWarning
        Next

    End Function

    ''' <summary>
    ''' Checks the class of the flange or process connection just chosen (sConnection, or the
    ''' meter's own when it is empty) against the maximum pressure, and tells the user when it is
    ''' too low. Returns the warning, "" when the class holds.
    ''' </summary>
    Public Function TestProcessConnection(ByRef cSpecifiedMeter As clsSpecifiedMeter, ByVal sConnection As String) As String

        Dim sWarning As String

        If sConnection = "" Then sConnection = cSpecifiedMeter.ProcessConnection_Flange
        sWarning = ConnectionClassWarning(sConnection)
        If sWarning <> "" Then
            MsgBox(sWarning, MsgBoxStyle.Exclamation, "Process Connection")
        End If
        Return sWarning

    End Function

    ''' <summary>
    ''' The class limit of a flange or connection code against the maximum pressure: M22 codes are
    ''' the rating ("0" is NPT), M23 codes carry a C or P prefix and an R suffix for the retractor.
    ''' ANSI 150, 300, 600 hold 285, 740, 1480 psi-G; PN 16, 40, 64 hold 16, 40, 64 bar-G; NPT has
    ''' no class limit.
    ''' </summary>
    Private Function ConnectionClassWarning(ByVal sConnection As String) As String

        Dim sRating As String = sConnection
        Dim dblLimit As Double
        Dim sUnit As String

        If sRating.StartsWith("C") Or sRating.StartsWith("P") Then sRating = sRating.Substring(1)
        If sRating.EndsWith("R") Then sRating = sRating.Substring(0, sRating.Length - 1)

        Select Case sRating
            Case ANSI_150
                dblLimit = 285.0
                sUnit = "psi-G"
            Case ANSI_300
                dblLimit = 740.0
                sUnit = "psi-G"
            Case ANSI_600
                dblLimit = 1480.0
                sUnit = "psi-G"
            Case DN_PN16, DN_PN40, DN_PN64
                dblLimit = CDbl(sRating)
                sUnit = "bar-G"
            Case Else
                Return ""
        End Select

        If ConvertPressureTo(sUnit, cApplication.cProcessCondMax) > dblLimit Then
            Return "Connection class " & sRating & " below the maximum pressure (limit " & dblLimit & " " & sUnit & ")"
        End If
        Return ""

    End Function

    Private Sub AddSizingWarning(ByRef colWarnings As Collection, ByVal sLabel As String, ByVal sWarning As String)

        If sWarning <> "" Then colWarnings.Add(sLabel & ": " & sWarning)

    End Sub

    ''' <summary>
    ''' The feature list of the meter's model from meters.mdb: M22, any other parent number M23.
    ''' </summary>
    Private Function MeterFeatures(ByVal sParentNumber As String) As DataTable

        Dim oledbcnConnection As New OleDb.OleDbConnection(My.Settings.metersConnectionString)
        Dim oledbdaAdapter As New OleDb.OleDbDataAdapter("", oledbcnConnection)
        Dim dsDataSet As New DataSet
        Dim sTable As String = "m23_featurelist"

        If sParentNumber = InlineModel Then sTable = "m22_featurelist"
        GetSpecifiedTableData(oledbcnConnection, oledbdaAdapter, sTable, "", "Features", dsDataSet)
        Return dsDataSet.Tables("Features")

    End Function

End Module
