' Event handlers for the M22 and M23 option combo boxes on the meter specification form turn each
' chosen description into an order code and rebuild the model code shown on the form. Most
' handlers look up the combo's text in the description column of a table in dsDataSetM22Features
' or dsDataSetM23Features. They write that row's ordercode into the matching text box and finish
' by calling UpdateModelCode, which collects and validates cCurrentlySpecifiedMeter and joins the
' text boxes with dashes. Some handlers set the Text of other combos, which can raise those
' combos' handlers, so one selection can cascade through the output signal, input power, flange
' and pressure transducer codes. After the user confirms a change of parent model number,
' cCurrentlySpecifiedMeter is replaced by a new meter whose accessories are reset, and the meter
' is sized and appended to colSpecifiedMeters.
Imports System.Data.SqlClient
Imports System.Math
Imports VortexSizer.clsIDs
Imports System.String
Imports VortexSizer.FormatUnit

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

#Region "Combobox event Code"
#Region "M22 Comboboxes"
    ''' <summary>
    ''' Item 0 of the parent combo means M22 and any other index means M23. Choosing M23 goes ahead
    ''' only after the user confirms creating a new meter; otherwise the combo is set back to item
    ''' 0.
    ''' </summary>
    Private Sub cboM22ParentModelNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ParentModelNumber.SelectedIndexChanged
        Dim cmeters As clsSizedMeters
        If cboM22ParentModelNumber.SelectedIndex = 0 Then
            txtM22ParentModelNumber.Text = "M22"
            cCurrentlySpecifiedMeter.ParentNumber = "M22"
            gbModelM22.Visible = True
            gbModelM23.Visible = False
        Else
            'Initiate new meter
            Dim vbRes As Microsoft.VisualBasic.MsgBoxResult = MsgBox("WARNING: You are changing the type of meter." _
                        & vbCr & "Do you want to create a NEW meter?", vbYesNo, "Changing Meter Type")
            ' On confirmation, the form's current meter is replaced by a new clsSpecifiedMeter,
            ' and the steps below rebuild the accessory, size and model-code state for it.
            If vbRes = vbYes Then
                cCurrentlySpecifiedMeter = Nothing
                cCurrentlySpecifiedMeter = New clsSpecifiedMeter
                txtM22ParentModelNumber.Text = "M23"
                cCurrentlySpecifiedMeter.ParentNumber = "M23"
                dsAvailableAccessories = Nothing
                dsAvailableAccessories = New DataSet
                ' The M23 meter starts from a copy of the insertion accessory list. The grid shows
                ' one copy and the meter stores a second Copy, so the two are separate DataSet
                ' objects.
                dsAvailableAccessories = dsInsertionAccessories.Copy
                dsSelectedAccessories = Nothing
                dsSelectedAccessories = New DataSet
                ' Selected accessories come from the new meter itself, so the selected grid is
                ' bound to that meter's Accessories table.
                dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
                dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
                dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)
                cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
                gbModelM22.Visible = False
                gbModelM23.Visible = True
                cmeters = New clsSizedMeters("MODEL_M23")
                ' The M23 size comes from the application's pipe data, not from a size combo. ANSI
                ' uses the pipe OD name, DIN puts "DN " before the DIN number, and Other builds
                ' the name from inside diameter and units, for example 4.026 and "in" give "4.026
                ' in". For any other pipe type the size fields stay as the new clsSizedMeters left
                ' them.
                Dim sPipeType = cApplication.cPipeData.ApplicationPipeType
                If sPipeType = "ANSI Pipe" Then
                    cmeters.cMeterM23.MeterSizeName = cApplication.cPipeData.ApplicationPipeOD
                    cmeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cmeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits
                ElseIf sPipeType = "DIN Pipe" Then
                    cmeters.cMeterM23.MeterSizeName = "DN " & cApplication.cPipeData.DIN_Number
                    cmeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cmeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits
                ElseIf sPipeType = "Other" Then
                    cmeters.cMeterM23.MeterSizeName = cApplication.cPipeData.PipeInsideDiameter _
                    & " " & cApplication.cPipeData.ApplicationPipeUnits
                    cmeters.cMeterM23.MeterInsideDiameter = cApplication.cPipeData.PipeInsideDiameter
                    cmeters.cMeterM23.MeterInsideDiameterUnit = cApplication.cPipeData.ApplicationPipeUnits
                End If
                ' Order matters here: the sized-meter data is copied and the meter resized before
                ' the M23 text boxes and the model code are refreshed from it.
                CopySelectedMeterData(cmeters)
                ResizeMeter(cmeters)
                UpdateM23TextBoxes()
                UpdateModelCode()
                txtSerialNumber.Clear()
                txtSpecialNotes.Clear()
                cCurrentlySpecifiedMeter.SerialNumber = ""
                cCurrentlySpecifiedMeter.SpecialNotes = ""
                ' The new meter is appended, so its 1-based position is the old count plus one.
                ' With two meters already listed it becomes 3, and the status bar reads "3 of 3".
                iMeterIndex = colSpecifiedMeters.Count + 1
                colSpecifiedMeters.Add(cCurrentlySpecifiedMeter)
                ' Both branches leave Previous enabled and Next disabled, because the new meter is
                ' always last in the collection.
                If iMeterIndex > 1 Then
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                Else
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                End If
            Else
                'Change combobox back to M22 and update
                cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items(0) 'Display the orignal selected item
            End If
        End If
        ' This runs on every path, including a declined change and a plain M22 selection, so the
        ' status bar always shows iMeterIndex against the collection size.
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        cmeters = Nothing
    End Sub

    ''' <summary>
    ''' Looks up the fluid's order code, then rebuilds the output signal and pressure choices that
    ''' take it as input. The output signal call also receives the current input power code.
    ''' </summary>
    Private Sub cboM22ProcessFluid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ProcessFluid.SelectedIndexChanged
        ' Initialize conmbo and text box variables
        Dim dv As New DataView
        ' DataView.Find searches the column named in Sort, so Sort must name the searched column
        ' first. The combo text must exist in that column, because Find returns -1 when no row
        ' matches.
        dv.Table = dsDataSetM22Features.Tables("ProcessFluid")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM22ProcessFluid.Text)
        txtM22ProcessFluid.Text = dv(foundRow).Item("ordercode")
        UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", _
                                txtM22ProcessFluid.Text, txtM22InputPower.Text)
        UpdateM22ProcessPressure(dsDataSetM22Features, cboM22PressureTransducer, "PressureTransducer")
        dv.Dispose()

        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Maps the chosen flange description to its order code. UpdateProcessConnection sets this
    ''' combo's text, so it can also drive this handler.
    ''' </summary>
    Private Sub cboM22Flange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Flange.SelectedIndexChanged
        ' Initialize conmbo and text box variables
        Dim dv As New DataView
        dv.Table = dsDataSetM22Features.Tables("Flange")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM22Flange.Text)
        txtM22Flange.Text = dv(foundRow).Item("ordercode")
        dv.Dispose()

        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Material is the second half of the meter size code, so the size code is rebuilt before the
    ''' model code.
    ''' </summary>
    Private Sub cboM22Material_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Material.SelectedIndexChanged
        UpdateMaterialSize()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' bUserClick gates the resizing work. Only when the flag is set does the handler re-read the
    ''' meter size and resize, and it clears the flag first so later changes made in code skip that
    ''' work. The size code and the flange list are refreshed on every change.
    ''' </summary>
    Private Sub cboM22Size_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Size.SelectedIndexChanged
        Dim cmeters As clsSizedMeters
        If bUserClick = True Then
            bUserClick = False
            cmeters = New clsSizedMeters("MODEL_M22")
            FindM22MeterSize(cmeters)
            CopySelectedMeterData(cmeters)
            ResizeMeter(cmeters)
        End If
        UpdateMaterialSize()
        UpdateProcessConnection()
        cmeters = Nothing
        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Reads the row named by cboM22Size from the Inline meter table and records its InsideDia with
    ''' the unit fixed as inches.
    ''' </summary>
    Private Sub FindM22MeterSize(ByRef cmeters As clsSizedMeters)
        Dim dv As New DataView
        dv.Table = dsgDataSetMeters.Tables("Inline")
        dv.Sort = "name ASC"
        Dim foundRow As Integer = dv.Find(cboM22Size.Text)
        cmeters.cMeterM22.MeterSizeName = dv(foundRow).Item("name")
        cmeters.cMeterM22.MeterInsideDiameter = CDbl(dv(foundRow).Item("InsideDia"))
        cmeters.cMeterM22.MeterInsideDiameterUnit = "in"
        dv.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds the flange list from the Flange table in code order, leaving out the first
    ''' code-sorted row for sizes past index 6. Both branches select the second code-sorted row:
    ''' with rows A, B, C, D, large sizes list B, C, D and pick B, while others list A to D and also
    ''' pick B. The table needs at least two rows.
    ''' </summary>
    Private Sub UpdateProcessConnection()
        Dim dv As New DataView
        Dim i As Integer
        Dim itemcount = dsDataSetM22Features.Tables("Flange").Rows.Count
        dv.Table = dsDataSetM22Features.Tables("Flange")
        dv.Sort = "code ASC"
        If cboM22Size.SelectedIndex > 6 Then
            cboM22Flange.Items.Clear()
            For i = 1 To itemcount - 1
                cboM22Flange.Items.Add(dv.Item(i).Item("description"))
            Next i
            cboM22Flange.Text = cboM22Flange.Items(0)
        Else
            cboM22Flange.Items.Clear()
            For i = 0 To itemcount - 1
                cboM22Flange.Items.Add(dv.Item(i).Item("description"))
            Next i
            cboM22Flange.Text = cboM22Flange.Items(1)
        End If
        dv.Dispose()
    End Sub
    ''' <summary>
    ''' The meter size code is the size order code followed by the material order code. Each lookup
    ''' failure is swallowed: a failed size leaves the text box as it was, a failed material leaves
    ''' the size code alone.
    ''' </summary>
    Private Sub UpdateMaterialSize()
        ' A single view serves both lookups; its table and sort are swapped between them.
        Dim dv As New DataView
        dv.Table = dsDataSetM22Features.Tables("Size")
        Dim foundRow As Integer
        Try
            dv.Sort = "description ASC"
            foundRow = dv.Find(cboM22Size.Text)
            txtM22MeterSize.Text = dv(foundRow).Item("ordercode")
        Catch
            dv.Dispose()
            Exit Sub
        End Try
        Try
            dv.Table = dsDataSetM22Features.Tables("Material")
            dv.Sort = "description ASC"
            foundRow = dv.Find(cboM22Material.Text)
            ' This appends to the text box, so it relies on the size lookup above having just
            ' written the size code in this same call.
            txtM22MeterSize.Text = txtM22MeterSize.Text & dv(foundRow).Item("ordercode")
        Catch e As Exception

        End Try
        dv.Dispose()

    End Sub
    ''' <summary>
    ''' The mounting code L makes its text box read-only; any other code makes it editable again.
    ''' </summary>
    Private Sub cboM22ElectronicsMounting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ElectronicsMounting.SelectedIndexChanged
        Dim dvEM As New DataView
        Dim FoundEM As Integer = 0
        dvEM.Table = dsDataSetM22Features.Tables("ElectronicsMounting")
        dvEM.Sort = "description ASC"
        FoundEM = dvEM.Find(cboM22ElectronicsMounting.Text)
        txtM22ElectronicsMountingM22.Text = dvEM(FoundEM).Item("ordercode")
        dvEM.Dispose()
        If txtM22ElectronicsMountingM22.Text = "L" Then
            txtM22ElectronicsMountingM22.ReadOnly = True
        Else
            txtM22ElectronicsMountingM22.ReadOnly = False
        End If
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Re-derives the mounting order code from the combo text. Unlike the mounting handler, it
    ''' neither toggles ReadOnly nor rebuilds the model code.
    ''' </summary>
    Private Sub VerifyDalvetoDisplayCode()
        Dim dvEM As New DataView
        dvEM.Table = dsDataSetM22Features.Tables("ElectronicsMounting")
        dvEM.Sort = "description ASC"
        Dim foundRowEM As Integer = dvEM.Find(cboM22ElectronicsMounting.Text)
        txtM22ElectronicsMountingM22.Text = dvEM(foundRowEM).Item("ordercode")
        dvEM.Dispose()
    End Sub
    Private Sub cboM22DisplayOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22DisplayOption.SelectedIndexChanged
        Dim dvD As New DataView
        Dim FoundD As Integer = 0
        dvD.Table = dsDataSetM22Features.Tables("DisplayOption")
        dvD.Sort = "description ASC"
        FoundD = dvD.Find(cboM22DisplayOption.Text)
        txtM22DisplayOption.Text = dvD(FoundD).Item("ordercode")
        dvD.Dispose()

        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' The previous input power code is saved before it is overwritten. This lets the output signal
    ''' list be rebuilt when leaving DCL as well as when a loop option is chosen.
    ''' </summary>
    Private Sub cboM22InputPower_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22InputPower.SelectedIndexChanged
        Dim dv As New DataView
        Dim tempM22InputPower As String = txtM22InputPower.Text
        Dim foundRow As Integer

        dv.Table = dsDataSetM22Features.Tables("InputPower")
        dv.Sort = "description ASC"
        foundRow = dv.Find(cboM22InputPower.Text)
        txtM22InputPower.Text = dv(foundRow).Item("ordercode")
        ' InStr with CompareMethod.Text matches "loop" in any letter case. Going from DCL to a
        ' choice without "loop" still rebuilds the list, but a change between two other non-loop
        ' choices does not.
        If InStr(cboM22InputPower.Text, "loop", CompareMethod.Text) > 0 Then
            UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", txtM22ProcessFluid.Text, txtM22InputPower.Text)
        ElseIf tempM22InputPower = "DCL" Then
            UpdateOutputSignalCombo(dsDataSetM22Features, cboM22OutputSignal, txtM22OutputSignal, "OutputSignal", txtM22ProcessFluid.Text, txtM22InputPower.Text)
        End If

        dv.Dispose()
        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Keeps output signal and input power consistent around the 1AHL output and the DCL input.
    ''' With DCL power the output becomes 1AHL, and a 1AHL output sets the power back to DCL.
    ''' </summary>
    Private Sub cboM22OutputSignal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22OutputSignal.SelectedIndexChanged
        Dim dv As New DataView
        Dim foundRow As Integer
        dv.Table = dsDataSetM22Features.Tables("OutputSignal")
        If txtM22InputPower.Text = "DCL" Then
            dv.Sort = "OrderCode ASC"
            ' For fluid V the code is written straight to the text box and the combo is left
            ' alone. Otherwise the 1AHL row is found by order code and its description is put in
            ' the combo, which can raise this handler again.
            If txtM22ProcessFluid.Text = "V" Then
                txtM22OutputSignal.Text = "1AHL"
            Else
                foundRow = dv.Find("1AHL")
                txtM22OutputSignal.Text = dv(foundRow).Item("ordercode")
                cboM22OutputSignal.Text = dv(foundRow).Item("description")
            End If
        Else
            ' For fluid V these two descriptions map to an order code (1AM and 1AH), which is
            ' why the lookup here is by order code; any other text is looked up by description.
            If txtM22ProcessFluid.Text = "V" Then
                dv.Sort = "OrderCode ASC"
                If cboM22OutputSignal.Text = "One analog output (4-20 mA), one pulse, MODBUS" Then
                    foundRow = dv.Find("1AM")
                ElseIf cboM22OutputSignal.Text = "One analog output (4-20 mA), one pulse, HART" Then
                    foundRow = dv.Find("1AH")
                Else
                    dv.Sort = "description ASC"
                    foundRow = dv.Find(cboM22OutputSignal.Text)
                End If
            Else
                dv.Sort = "description ASC"
                foundRow = dv.Find(cboM22OutputSignal.Text)
            End If
            txtM22OutputSignal.Text = dv(foundRow).Item("ordercode")
        End If

        ' The view is switched to the InputPower table, sorted by order code, to find DCL's
        ' description for the power combo.
        If txtM22OutputSignal.Text = "1AHL" Then
            dv.Table = dsDataSetM22Features.Tables("InputPower")
            dv.Sort = "OrderCode ASC"
            foundRow = dv.Find("DCL")
            cboM22InputPower.Text = dv(foundRow).Item("description")
            txtM22InputPower.Text = "DCL"
        End If
        dv.Dispose()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' After the lookup, if the maximum process temperature in deg F is above
    ''' StandardTemperatureLimit, item 1 is selected. If item 1 was not already selected, setting
    ''' its text re-runs this handler, which then writes item 1's order code.
    ''' </summary>
    Private Sub cboM22ProcessTemperature_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ProcessTemperature.SelectedIndexChanged
        Dim dv As New DataView
        dv.Table = dsDataSetM22Features.Tables("ProcessTemperature")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM22ProcessTemperature.Text)
        txtM22ProcessTemperature.Text = dv(foundRow).Item("ordercode")
        If ConvertTemperatureTo("deg F", cApplication.cProcessCondMax) > StandardTemperatureLimit Then
            cboM22ProcessTemperature.Text = cboM22ProcessTemperature.Items(1)
        End If
        dv.Dispose()

        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' For VTP and VTP-EM fluids, picks the first transducer item whose pressure bound exceeds the
    ''' maximum process pressure in psi-A, but keeps a higher selection. At 50 psi-A with item 0
    ''' selected, the under-30 test fails and item 2 is chosen; with item 4 selected, item 4 stays.
    ''' At 500 psi-A or more, item 5 is used. Any other fluid always gets item 0.
    ''' </summary>
    Private Sub cboM22PressureTransducer_SelectedIndexChanged( _
            ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22PressureTransducer.SelectedIndexChanged
        Dim dv As New DataView
        dv.Table = dsDataSetM22Features.Tables("PressureTransducer")
        dv.Sort = "description ASC"
        If txtM22ProcessFluid.Text = "VTP" Or txtM22ProcessFluid.Text = "VTP-EM" Then
            If ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 30 And cboM22PressureTransducer.SelectedIndex <= 1 Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(1)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 100 And cboM22PressureTransducer.SelectedIndex <= 2 Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(2)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 300 And cboM22PressureTransducer.SelectedIndex <= 3 Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(3)
            ElseIf ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 500 And cboM22PressureTransducer.SelectedIndex <= 4 Then
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(4)
            Else
                cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(5)
            End If
        Else
            cboM22PressureTransducer.Text = cboM22PressureTransducer.Items(0)
        End If
        ' The order code is looked up only after the combo text is settled, so it matches the item
        ' chosen above.
        Dim foundRow As Integer = dv.Find(cboM22PressureTransducer.Text)
        txtM22PressureTransducer.Text = dv(foundRow).Item("ordercode")
        dv.Dispose()

        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Warnings are recomputed only when CollectSpecifiedMeterData returns true; otherwise the
    ''' previous warning text stays. The label is then rebuilt from scratch from the order-code text
    ''' boxes.
    ''' </summary>
    Public Sub UpdateModelCode()
        If CollectSpecifiedMeterData(cCurrentlySpecifiedMeter) = True Then
            cCurrentlySpecifiedMeter.SpecifiedMeterWarnings = ValidateAll(cCurrentlySpecifiedMeter)
            txtSpecifiedMeterWarnings.Text = cCurrentlySpecifiedMeter.SpecifiedMeterWarnings
        End If
        With lblModelCode
            .Text = "Model Code: "
            ' Any parent number other than M22 uses the M23 layout. Each layout joins ten codes
            ' with dashes: M22 includes size and flange, while M23 includes probe length and
            ' process connection.
            If cCurrentlySpecifiedMeter.ParentNumber = "M22" Then
                .Text = .Text & txtM22ParentModelNumber.Text & "-"
                .Text = .Text & txtM22ProcessFluid.Text & "-"
                .Text = .Text & txtM22MeterSize.Text & "-"
                .Text = .Text & txtM22Flange.Text & "-"
                .Text = .Text & txtM22ElectronicsMountingM22.Text & "-"
                .Text = .Text & txtM22DisplayOption.Text & "-"
                .Text = .Text & txtM22InputPower.Text & "-"
                .Text = .Text & txtM22OutputSignal.Text & "-"
                .Text = .Text & txtM22ProcessTemperature.Text & "-"
                .Text = .Text & txtM22PressureTransducer.Text
            Else

                .Text = .Text & txtM23ParentModelNumber.Text & "-"
                .Text = .Text & txtM23ProcessFluid.Text & "-"
                .Text = .Text & txtM23ProbeLength.Text & "-"
                .Text = .Text & txtM23ElectronicsMounting.Text & "-"
                .Text = .Text & txtM23DisplayOption.Text & "-"
                .Text = .Text & txtM23InputPower.Text & "-"
                .Text = .Text & txtM23OutputSignal.Text & "-"
                .Text = .Text & txtM23ProcessTemperature.Text & "-"
                .Text = .Text & txtM23PressureTransducer.Text & "-"
                .Text = .Text & txtM23ProcessConnection.Text

            End If
        End With
    End Sub
#End Region

#Region "M23 Comboboxes"
    ''' <summary>
    ''' Mirrors the M22 parent handler. Item 0 means M22 and needs confirmation to start a new
    ''' meter, declining resets the combo to item 1, and any other index just shows the M23 group.
    ''' </summary>
    Private Sub cboM23ParentModelNumber_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ParentModelNumber.SelectedIndexChanged
        Dim cmeters As clsSizedMeters
        If cboM23ParentModelNumber.SelectedIndex = 0 Then
            Dim vbRes As Microsoft.VisualBasic.MsgBoxResult = MsgBox("WARNING: You are changing the type of meter." _
                        & vbCr & "Do you want to create a NEW meter?", vbYesNo, "Changing Meter Type")
            If vbRes = vbYes Then
                cCurrentlySpecifiedMeter = Nothing
                cCurrentlySpecifiedMeter = New clsSpecifiedMeter
                txtM22ParentModelNumber.Text = "M22"
                cCurrentlySpecifiedMeter.ParentNumber = "M22"
                dsAvailableAccessories = Nothing
                dsAvailableAccessories = New DataSet
                ' A new M22 meter starts from a copy of dsMeterAccessories, again kept separate
                ' from the copy stored on the meter.
                dsAvailableAccessories = Me.dsMeterAccessories.Copy
                dsSelectedAccessories = Nothing
                dsSelectedAccessories = New DataSet
                dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
                dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
                dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)
                cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
                gbModelM22.Visible = True
                gbModelM23.Visible = False
                ' The M22 text boxes are refreshed before sizing, and the size is read from
                ' whatever cboM22Size currently shows.
                UpdateM22TextBoxes()
                cmeters = New clsSizedMeters("MODEL_M22")
                FindM22MeterSize(cmeters)
                CopySelectedMeterData(cmeters)
                ResizeMeter(cmeters)
                UpdateModelCode()
                txtSerialNumber.Clear()
                txtSpecialNotes.Clear()
                cCurrentlySpecifiedMeter.SerialNumber = ""
                cCurrentlySpecifiedMeter.SpecialNotes = ""
                ' Same append rule as the M23 switch: the position is the old count plus one, and
                ' the status bar shows it below.
                iMeterIndex = colSpecifiedMeters.Count + 1
                colSpecifiedMeters.Add(cCurrentlySpecifiedMeter)
                If iMeterIndex > 1 Then
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                Else
                    btnPrevious.Enabled = True
                    btnNext.Enabled = False
                End If
            Else
                'Change combobox back to M23 and update
                cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items(1) 'Display the orignal selected item
            End If
        Else
            txtM23ParentModelNumber.Text = "M23"
            cCurrentlySpecifiedMeter.ParentNumber = "M23"
            gbModelM22.Visible = False
            gbModelM23.Visible = True

        End If
        StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
        cmeters = Nothing
    End Sub
    ''' <summary>
    ''' Same flow as the M22 fluid handler, except that the pressure choices are rebuilt through
    ''' UpdatePressureTransducerCombo.
    ''' </summary>
    Private Sub cboM23ProcessFluid_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessFluid.SelectedIndexChanged
        ' Initialize conmbo and text box variables
        Dim dv As New DataView
        dv.Table = dsDataSetM23Features.Tables("ProcessFluid")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM23ProcessFluid.Text)
        txtM23ProcessFluid.Text = dv(foundRow).Item("ordercode")
        UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", _
                                txtM23ProcessFluid.Text, txtM23InputPower.Text)
        UpdatePressureTransducerCombo(dsDataSetM23Features, cboM23PressureTransducer, "PressureTransducer")
        dv.Dispose()
        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' A probe length change rebuilds the process connection choices before the model code is
    ''' refreshed, because the connection code is part of the M23 model code.
    ''' </summary>
    Private Sub cboM23ProbeLength_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProbeLength.SelectedIndexChanged
        ' Initialize conmbo and text box variables
        Dim dv As New DataView
        dv.Table = dsDataSetM23Features.Tables("ProbeLength")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM23ProbeLength.Text)
        txtM23ProbeLength.Text = dv(foundRow).Item("ordercode")
        UpdateProcessControlsCombo(dsDataSetM23Features, cboM23ProcessConnection, "ProcessConnection")
        dv.Dispose()

        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Same read-only rule for code L as the M22 mounting handler.
    ''' </summary>
    Private Sub cboM23ElectronicsMounting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ElectronicsMounting.SelectedIndexChanged
        Dim dv As New DataView
        dv.Table = dsDataSetM23Features.Tables("ElectronicsMounting")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM23ElectronicsMounting.Text)
        txtM23ElectronicsMounting.Text = dv(foundRow).Item("ordercode")
        dv.Dispose()
        If txtM23ElectronicsMounting.Text = "L" Then
            txtM23ElectronicsMounting.ReadOnly = True
        Else
            txtM23ElectronicsMounting.ReadOnly = False
        End If
        UpdateModelCode()
    End Sub
    Private Sub cboM23DisplayOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23DisplayOption.SelectedIndexChanged
        Dim dv As New DataView
        dv.Table = dsDataSetM23Features.Tables("DisplayOption")
        dv.Sort = "description ASC"
        Dim foundRow As Integer = dv.Find(cboM23DisplayOption.Text)
        txtM23DisplayOption.Text = dv(foundRow).Item("ordercode")
        dv.Dispose()

        UpdateModelCode()
    End Sub
    ''' <summary>
    ''' Same rule as the M22 power handler. The old code is kept so the output signal list is
    ''' rebuilt when leaving DCL or when a loop option is chosen.
    ''' </summary>
    Private Sub cboM23InputPower_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23InputPower.SelectedIndexChanged
        Dim dv As New DataView
        Dim tempM23InputPower As String = txtM23InputPower.Text
        Dim foundRow As Integer
        dv.Table = dsDataSetM23Features.Tables("InputPower")
        dv.Sort = "description ASC"
        foundRow = dv.Find(cboM23InputPower.Text)
        txtM23InputPower.Text = dv(foundRow).Item("ordercode")
        If InStr(cboM23InputPower.Text, "loop", CompareMethod.Text) > 0 Then
            UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", txtM23ProcessFluid.Text, txtM23InputPower.Text)
        ElseIf tempM23InputPower = "DCL" Then
            UpdateOutputSignalCombo(dsDataSetM23Features, cboM23OutputSignal, txtM23OutputSignal, "OutputSignal", txtM23ProcessFluid.Text, txtM23InputPower.Text)
        End If
        dv.Dispose()

        UpdateModelCode()
    End Sub

#End Region

#End Region ' Comboboxe Event Code"

End Class
