Option Strict Off
Option Explicit On

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the chosen output signal into its order code and keeps DC-L power and the 1AHL signal
    ''' paired: DC-L power forces 1AHL, and picking 1AHL forces DC-L power.
    ''' </summary>
    Private Sub cboM23OutputSignal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23OutputSignal.SelectedIndexChanged

        ' Local variables.
        Dim irow As Integer
        Dim dv As New DataView

        ' Get the new output signal ordencode.
        dv.Table = dsDataSetM23Features.Tables("OutputSignal")

        ' *** SPECIAL CONDITIONS ***
        ' Consider the special case for DC-L power with H-L/Modbus output signal.  See 
        ' VTSR-2, Appendix B on Page B-1, <<Signal Rules>> 
        If txtM23InputPower.Text = "DCL" Then

            ' DataView.Find searches the sort column, so sorting by OrderCode lets this branch
            ' look rows up by code, not description.
            dv.Sort = "OrderCode ASC"

            ' The only output signal with DC-L power is 1AHL. For loop vacuum service, most
            ' customers want the Modbus signal output with 4-20mA.  Others feel the 1AH signal
            ' is better. 1AHL will only be available for loop-vacuum service, until ZendeTec
            ' resolves how to provide both on Sheet-6.
            If txtM23ProcessFluid.Text = "V" Then
                ' loop-vacuum service
                txtM23OutputSignal.Text = "1AHL"
            Else
                ' non-loop-vacuum service
                irow = dv.Find("1AHL")
                ' Look up the 1AHL row so the combo shows its description, not the text the user
                ' picked.
                txtM23OutputSignal.Text = dv.Item(irow)("ordercode")
                cboM23OutputSignal.Text = dv.Item(irow)("description")
            End If
        Else
            ' Sort the input power options for the output signals 
            dv.Sort = "description ASC"

            ' Process V-M input specially, since the input values "Modbus" and "HART"
            ' are not unique throughout the rest of the table.
            If Me.txtM23ProcessFluid.Text = "V" Then
                ' sort by order code
                dv.Sort = "OrderCode ASC"

                ' With V service the descriptions are not unique in the table, so the two known
                ' texts are mapped to order codes and looked up by code; any other text by its
                ' description.
                If (cboM23OutputSignal.Text = "One analog output (4-20 mA), one pulse, MODBUS") Then
                    irow = dv.Find("1AM")
                ElseIf (cboM23OutputSignal.Text = "One analog output (4-20 mA), one pulse, HART") Then
                    irow = dv.Find("1AH")
                Else
                    dv.Sort = "description ASC"
                    irow = dv.Find(cboM23OutputSignal.Text)
                End If
            Else
                ' Outside V service the sort is by description, so the combo text itself is the
                ' key.
                irow = dv.Find(cboM23OutputSignal.Text)
            End If

            txtM23OutputSignal.Text = dv.Item(irow)("ordercode")
        End If


        ' Consider the case where the input signal is 1AHL, one analog output (4-20 mA), one pulse, 
        ' H/L for Honeywell FTA2/FTA3.  This is a FUGLY case, and we need to make sure we have 
        ' the H-L option selected.
        If txtM23OutputSignal.Text = "1AHL" Then
            ' Get the input power options for the DC-L input signal
            dv.Table = dsDataSetM23Features.Tables("InputPower")
            ' The view is reused for the InputPower table; it is sorted by code so "DCL" can be
            ' found directly.
            dv.Sort = "OrderCode ASC"
            irow = dv.Find("DCL")

            ' default to DC-L power level
            cboM23InputPower.Text = dv.Item(irow)("description")
            ' Set the code box as well as the combo, so the model code built below always has DCL
            ' with 1AHL.
            txtM23InputPower.Text = "DCL"

        End If

        ' Release dataviews created as local variables.
        dv.Dispose()

        ' Runs last, so the model code is built from the order codes set above.
        UpdateModelCode()

    End Sub

    ''' <summary>
    ''' Turns the chosen process temperature into its order code. Above 500 deg F at the maximum
    ''' condition, the selection is forced to the second item in the list.
    ''' </summary>
    Private Sub cboM23ProcessTemperature_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessTemperature.SelectedIndexChanged

        ' Get the new input power ordercode, being aware of restrictions
        Dim irow As Integer
        Dim dv As New DataView

        dv.Table = dsDataSetM23Features.Tables("ProcessTemperature")
        dv.Sort = "description ASC"
        ' Find matches on description because the view is sorted by description.
        irow = dv.Find(cboM23ProcessTemperature.Text)
        txtM23ProcessTemperature.Text = dv.Item(irow)("ordercode")

        ' *** SPECIAL CONDITIONS ***
        ' If processTemps exceed 500 deg F, then we must remove the option for Fiberglass
        ' and only allow selection between PVDF and PTFE
        If ConvertTemperatureTo("deg F", cApplication.cProcessCondMax) > StandardTemperatureLimit Then
            ' need to default to PVDF
            Me.cboM23ProcessTemperature.Text = Me.cboM23ProcessTemperature.Items(1)
        End If

        ' Release dataviews created as local variables.
        dv.Dispose()

        UpdateModelCode()

    End Sub

    ''' <summary>
    ''' Sets the pressure transducer order code. For VTP and VTP-EM service the pick is raised to
    ''' the lowest item whose range covers the maximum process pressure. It is never lowered. Any
    ''' other service always gets the first item.
    ''' </summary>
    Private Sub cboM23PressureTransducer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23PressureTransducer.SelectedIndexChanged

        Dim irow As Integer
        Dim dv As New DataView

        dv.Table = dsDataSetM23Features.Tables("PressureTransducer")
        dv.Sort = "description ASC"

        ' If the service is VT-P, then the possible options are limited - otherwise, the pressure
        ' transducer options are very wide.
        ' The Brooks 158 Press. Transducer is limited to 100 psi per VT-M-V2 pg. A6
        ' as well as Validyne limitations for Coplanar meters as stated on page B-1
        If Me.txtM23ProcessFluid.Text = "VTP" Or Me.txtM23ProcessFluid.Text = "VTP-EM" Then
            ' Not all options are available for this part of the spec set, so let's force it.
            ' Pressures are compared in psi-A for consistency.
            If (ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 30) And Me.cboM23PressureTransducer.SelectedIndex <= 1 Then
                ' Ranges in psi-A: below 30 gives item 1, below 100 item 2, below 300 item 3,
                ' below 500 item 4, otherwise item 5. Example: at 80 psi-A with item 1 picked, the
                ' first test fails (80 is not below 30) and the second sets item 2. With item 4
                ' picked, only the fourth test passes and item 4 stays.
                Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(1)
            ElseIf (ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 100) And Me.cboM23PressureTransducer.SelectedIndex <= 2 Then
                Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(2)
            ElseIf (ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 300) And Me.cboM23PressureTransducer.SelectedIndex <= 3 Then
                Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(3)
            ElseIf (ConvertPressureTo("psi-A", cApplication.cProcessCondMax) < 500) And Me.cboM23PressureTransducer.SelectedIndex <= 4 Then
                Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(4)
            Else
                Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(5)
            End If
        Else
            ' Outside VTP service the first transducer option is always used, whatever was picked.
            Me.cboM23PressureTransducer.Text = Me.cboM23PressureTransducer.Items(0)
        End If


        ' Now get the proper order code
        irow = dv.Find(cboM23PressureTransducer.Text)
        txtM23PressureTransducer.Text = dv.Item(irow).Item("ordercode")

        dv.Dispose()
        UpdateModelCode()
    End Sub

    ''' <summary>
    ''' Turns the chosen process connection description into its order code.
    ''' </summary>
    Private Sub cboM23ProcessConnection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.SelectedIndexChanged

        ' Get the process connection and flange type ordercode.

        Dim irow As Integer
        Dim dv As New DataView

        ' Get the order code for the user selection
        dv.Table = dsDataSetM23Features.Tables("ProcessConnection")
        dv.Sort = "description ASC"
        irow = dv.Find(cboM23ProcessConnection.Text)
        txtM23ProcessConnection.Text = dv.Item(irow).Item("ordercode")

        dv.Dispose()

        UpdateModelCode()

    End Sub

    ''' <summary>
    ''' After this, cCurrentlySpecifiedMeter is Nothing, so the accessory handlers below, which all
    ''' read it, must not run once the form is closing.
    ''' </summary>
    Private Sub frmSpecifyMeter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Me.dsMeterAccessories.Dispose()
        dsSelectedAccessories.Dispose()
        cCurrentlySpecifiedMeter = Nothing

    End Sub

    ''' <summary>
    ''' Moves the highlighted available accessory into the selected list with a quantity of 1.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim drCurrent As DataRow

        ' Nothing to add when the available list is empty.
        If dsAvailableAccessories.Tables("Accessories").Rows.Count <= 0 Then
            Exit Sub
        End If

        ' Get the order code and description of the highlighted row in the available accessories
        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories.Copy
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        drCurrent = dsSelectedAccessories.Tables(0).NewRow

        ' Quantities are stored as text. The increment and decrement handlers parse them with CInt
        ' and write them back as text.
        drCurrent("Qty") = CStr(1)
        ' Code and description are read before the row is deleted below. The delete plus
        ' AcceptChanges removes the row and shifts the row indexes.
        drCurrent.Item("OrderCode") = CStr(cCurrentlySpecifiedMeter.AvailableAccessories.Tables(0).Rows(Me.dgAvailableAccessories.CurrentRowIndex)("ordercode"))
        drCurrent.Item("description") = CStr(cCurrentlySpecifiedMeter.AvailableAccessories.Tables(0).Rows(Me.dgAvailableAccessories.CurrentRowIndex)("description"))

        dsSelectedAccessories.Tables(0).Rows.Add(drCurrent)
        dsSelectedAccessories.AcceptChanges()

        dsAvailableAccessories.Tables(0).Rows(Me.dgAvailableAccessories.CurrentRowIndex).Delete()
        dsAvailableAccessories.AcceptChanges()

        ' The meter gets independent copies, while the grids stay bound to the local data sets.
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy

        Me.dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        Me.dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        ' Any change to the accessory lists marks the application as changed and enables every
        ' store-to-database command.
        bApplicationChangesMade = True
        Me.btnDatabaseStore.Enabled = True
        Me.ToolBar1.Buttons(6).Enabled = True
        Me.mnuStoreToDatabase.Enabled = True

    End Sub

    ''' <summary>
    ''' Adds one to the quantity of the highlighted selected accessory. It has no upper bound.
    ''' </summary>
    Private Sub btnIncrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncrement.Click

        ' Local variables
        Dim iqty As Integer
        Dim irow As Integer

        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        ' Get the quantity of the highlighted row in the selected accessories
        If Me.dgSelectedAccessories.CurrentRowIndex < 0 Or dsSelectedAccessories.Tables(0).Rows.Count = 0 Then
            ' No row is highlighted (Mono gives row 0 on an empty list), so there is nothing to change.
            Exit Sub
        End If

        iqty = CInt(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("qty"))
        iqty = iqty + 1
        dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("qty") = CStr(iqty)

        ' Store after the increment
        irow = Me.dgSelectedAccessories.CurrentRowIndex
        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy

        Me.dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        Me.dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        Me.dgSelectedAccessories.Focus()
        Me.dgSelectedAccessories.CurrentRowIndex = irow

        bApplicationChangesMade = True
        Me.btnDatabaseStore.Enabled = True
        Me.ToolBar1.Buttons(6).Enabled = True
        Me.mnuStoreToDatabase.Enabled = True

    End Sub

    ''' <summary>
    ''' Takes one from the quantity of the highlighted selected accessory. The quantity never goes
    ''' below 1; use the remove buttons to drop an accessory.
    ''' </summary>
    Private Sub btnDecrement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDecrement.Click

        Dim iqty As Integer
        Dim irow As Integer

        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        ' Get the quantity of the highlighted row in the selected accessories
        If Me.dgSelectedAccessories.CurrentRowIndex >= 0 And dsSelectedAccessories.Tables(0).Rows.Count > 0 Then

            iqty = CInt(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("qty"))
            If iqty > 1 Then
                iqty = iqty - 1
            End If
            dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("qty") = CStr(iqty)

            ' Store after the decrement
            irow = Me.dgSelectedAccessories.CurrentRowIndex
            cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy

            Me.dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
            Me.dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

            Me.dgSelectedAccessories.Focus()
            Me.dgSelectedAccessories.CurrentRowIndex = irow

            bApplicationChangesMade = True
            Me.btnDatabaseStore.Enabled = True
            Me.ToolBar1.Buttons(6).Enabled = True
            Me.mnuStoreToDatabase.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Moves the highlighted selected accessory back to the available list. Its quantity is
    ''' dropped, because the available rows carry only code and description.
    ''' </summary>
    Private Sub btnRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveItem.Click

        Dim drCurrent As DataRow

        ' Checks the form's current set first, then checks again after reloading from the meter.
        ' Both exit when there is nothing to remove.
        If dsSelectedAccessories.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        If dsSelectedAccessories.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If

        drCurrent = dsAvailableAccessories.Tables(0).NewRow

        ' Code and description are read before the row is deleted, for the same index-shift reason
        ' as in btnAdd_Click.
        drCurrent.Item("ordercode") = CStr(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("ordercode"))
        drCurrent.Item("description") = CStr(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("description"))

        dsAvailableAccessories.Tables(0).Rows.Add(drCurrent)
        dsAvailableAccessories.AcceptChanges()

        dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex).Delete()
        dsSelectedAccessories.AcceptChanges()

        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy

        Me.dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        Me.dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        bApplicationChangesMade = True
        Me.btnDatabaseStore.Enabled = True
        Me.ToolBar1.Buttons(6).Enabled = True
        Me.mnuStoreToDatabase.Enabled = True

    End Sub

    ''' <summary>
    ''' Moves every selected accessory back to the available list, dropping the quantities. Running
    ''' it on an empty list still rebinds the grids and sets the changed flags.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        Dim drCurrent As DataRow

        dsSelectedAccessories = cCurrentlySpecifiedMeter.SelectedAccessories
        dsAvailableAccessories = cCurrentlySpecifiedMeter.AvailableAccessories

        While (dsSelectedAccessories.Tables(0).Rows.Count > 0)

            drCurrent = dsAvailableAccessories.Tables(0).NewRow
            ' Always take row 0. Each delete plus AcceptChanges shifts the next row into index 0,
            ' and the loop ends when the table is empty.
            Me.dgSelectedAccessories.CurrentRowIndex = 0
            drCurrent.Item("ordercode") = CStr(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("ordercode"))
            drCurrent.Item("description") = CStr(dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex)("description"))

            dsAvailableAccessories.Tables(0).Rows.Add(drCurrent)
            dsAvailableAccessories.AcceptChanges()

            dsSelectedAccessories.Tables(0).Rows(Me.dgSelectedAccessories.CurrentRowIndex).Delete()
            dsSelectedAccessories.AcceptChanges()
            drCurrent = Nothing
        End While

        cCurrentlySpecifiedMeter.SelectedAccessories = dsSelectedAccessories.Copy
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy

        Me.dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
        Me.dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables("Accessories")

        bApplicationChangesMade = True
        Me.btnDatabaseStore.Enabled = True
        Me.ToolBar1.Buttons(6).Enabled = True
        Me.mnuStoreToDatabase.Enabled = True

    End Sub

    ''' <summary>
    ''' Recomputes the sizing results, then rebuilds the grid from them. Each velocity uses its own
    ''' process condition: minimum, nominal or maximum.
    ''' </summary>
    Private Sub ResizeMeter(ByRef cMeters As clsSizedMeters)

        MinimumFlow(cMeters)
        MaximumFlow(cMeters)
        DeltaPressure(cMeters)
        ReynoldsMin(cMeters)
        ReynoldsMax(cMeters)
        VelocityMin(cMeters, cApplication.cProcessCondMin)
        VelocityNom(cMeters, cApplication.cProcessCondNom)
        VelocityMax(cMeters, cApplication.cProcessCondMax)

        ApplicationGoodness(cMeters)


        ' The grid reads the values computed above, so it must be filled after them.
        FillSelectedMeterDataGrid(Me.dgvSelectedMeter, cMeters)

        ' Any meter type other than MODEL_M22 is treated as M23.
        If cMeters.MeterType = "MODEL_M22" Then
            cCurrentlySpecifiedMeter.InsideDiameter = cMeters.cMeterM22.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cMeters.cMeterM22.MeterInsideDiameterUnit
        Else
            cCurrentlySpecifiedMeter.InsideDiameter = cMeters.cMeterM23.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cMeters.cMeterM23.MeterInsideDiameterUnit
        End If

    End Sub

    ''' <summary>
    ''' Copies the size and inside diameter of the chosen sized meter into the current specification
    ''' and shows its results. Any type other than MODEL_M22 is taken as M23.
    ''' </summary>
    Public Sub CopySelectedMeterData(ByRef cSelectedMeter As clsSizedMeters)

        If cSelectedMeter.MeterType = "MODEL_M22" Then
            cCurrentlySpecifiedMeter.ParentNumber = "M22"
            cCurrentlySpecifiedMeter.MeterSizeName = cSelectedMeter.cMeterM22.MeterSizeName
            cCurrentlySpecifiedMeter.InsideDiameter = cSelectedMeter.cMeterM22.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cSelectedMeter.cMeterM22.MeterInsideDiameterUnit
        Else
            cCurrentlySpecifiedMeter.ParentNumber = "M23"
            cCurrentlySpecifiedMeter.MeterSizeName = cSelectedMeter.cMeterM23.MeterSizeName
            cCurrentlySpecifiedMeter.InsideDiameter = cSelectedMeter.cMeterM23.MeterInsideDiameter
            cCurrentlySpecifiedMeter.InsidiameterUnit = cSelectedMeter.cMeterM23.MeterInsideDiameterUnit

        End If

        FillSelectedMeterDataGrid(dgvSelectedMeter, cSelectedMeter)

    End Sub

    ''' <summary>
    ''' Builds a transposed grid: each array is one grid row. Index 0 holds the label, 1 the meter's
    ''' value and 2 its warning. Index 3 is never set.
    ''' </summary>
    Public Sub FillSelectedMeterDataGrid(ByRef dgvSelectedMeter As DataGridView, ByRef cMeter As clsSizedMeters)

        Dim j As Integer
        Dim dv As New DataView
        Dim SelectedMeter_Style As New DataGridViewCellStyle

        Dim paramList(3) As String
        Dim SizeList(3) As String
        Dim UsableList(3) As String
        Dim MinFlowList(3) As String
        Dim MaxFlowList(3) As String
        Dim DeltaPressureList(3) As String
        Dim MinReyList(3) As String
        Dim MaxReyList(3) As String
        Dim MinVelocityList(3) As String
        Dim NomVelocityList(3) As String
        Dim MaxVelocityList(3) As String

        ' Set column header data
        paramList(0) = "Meter Type"
        SizeList(0) = "Size"
        UsableList(0) = "Usable Meter"
        MinFlowList(0) = "Meter Minimum Flow"
        MaxFlowList(0) = "Meter Maximum Flow"
        ' The label carries the flow rate it was computed at. Example: value 100, unit "lb" and
        ' time "hr" give "Pressure Drop @ 100 lb/hr".
        DeltaPressureList(0) = "Pressure Drop @ " & cApplication.cProcessCondMax.FlowRateValue & " " & cApplication.cProcessCondMax.FlowRateUnit & "/" & cApplication.cProcessCondMax.FlowRateTime
        MinReyList(0) = "Minimum Reynolds"
        MaxReyList(0) = "Maximum Reynolds"
        MinVelocityList(0) = "Min Velocity @ " & cApplication.cProcessCondMin.FlowRateValue & " " & cApplication.cProcessCondMin.FlowRateUnit & "/" & cApplication.cProcessCondMin.FlowRateTime
        NomVelocityList(0) = "Nom Velocity @ " & cApplication.cProcessCondNom.FlowRateValue & " " & cApplication.cProcessCondNom.FlowRateUnit & "/" & cApplication.cProcessCondNom.FlowRateTime
        MaxVelocityList(0) = "Max Velocity @ " & cApplication.cProcessCondMax.FlowRateValue & " " & cApplication.cProcessCondMax.FlowRateUnit & "/" & cApplication.cProcessCondMax.FlowRateTime


        ' Set row 1 data
        If cMeter.MeterType = "MODEL_M22" Then
            paramList(1) = "In-line"
            SizeList(1) = cMeter.cMeterM22.MeterSizeName
        Else
            paramList(1) = "Insertion"
            SizeList(1) = cMeter.cMeterM23.MeterSizeName

        End If


        ' Only row 1 carries the application warning. The "Warnings" heading sits in the size row
        ' at index 2.
        UsableList(1) = cMeter.ApplicationWarning

        dv.Table = dsgDataSetUnits.Tables("mass")
        dv.Sort = "abbrv ASC"
        j = dv.Find(cApplication.cProcessCondMin.FlowRateUnit)

        If j = -1 Then

            MinFlowList(1) = Format(cMeter.MeterMinimumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & cMeter.MeterMinimumFlowUnit
        Else
            MinFlowList(1) = Format(cMeter.MeterMinimumFlow, cDefaults.MassDisplayDigitsFormat) & " " & cMeter.MeterMinimumFlowUnit
        End If

        dv.Table = dsgDataSetUnits.Tables("mass")
        dv.Sort = "abbrv ASC"
        j = dv.Find(cApplication.cProcessCondMin.FlowRateUnit)

        If j = -1 Then
            MaxFlowList(1) = Format(cMeter.MeterMaximumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & cMeter.MeterMaximumFlowUnit
        Else
            MaxFlowList(1) = Format(cMeter.MeterMaximumFlow, cDefaults.MassDisplayDigitsFormat) & " " & cMeter.MeterMaximumFlowUnit
        End If
        DeltaPressureList(1) = Format(cMeter.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & cMeter.PressureDropUnits
        MinReyList(1) = Format(cMeter.MinimumReynolds, cDefaults.UnitlessDisplayDigitsFormat)
        MaxReyList(1) = Format(cMeter.MaximumReynolds, cDefaults.UnitlessDisplayDigitsFormat)
        MinVelocityList(1) = Format(cMeter.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & cMeter.MinimumVelocityUnit
        NomVelocityList(1) = Format(cMeter.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & cMeter.NominalVelocityUnit
        MaxVelocityList(1) = Format(cMeter.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & cMeter.MaximumVelocityUnit

        ' Set warning data row
        SizeList(2) = "Warnings                                                              "
        MinFlowList(2) = cMeter.MinFlowWarning
        MaxFlowList(2) = cMeter.MaxFlowWarning
        DeltaPressureList(2) = cMeter.PressureDropWarning
        MinReyList(2) = cMeter.MinReyWarning
        MaxReyList(2) = cMeter.MaxReyWarning
        MinVelocityList(2) = cMeter.MinVelocityWarning
        NomVelocityList(2) = cMeter.NomVelocityWarning
        MaxVelocityList(2) = cMeter.MaxVelocityWarning

        ' Now load it all into the datagrid.
        With dgvSelectedMeter

            ' Clear first, so calling this again replaces the grid contents and does not append to
            ' them.
            .Rows.Clear()
            .RowHeadersVisible = False

            .Rows.Add(paramList)
            .Rows.Add(SizeList)
            .Rows.Add(UsableList)
            .Rows.Add(MinFlowList)
            .Rows.Add(MaxFlowList)
            .Rows.Add(DeltaPressureList)
            .Rows.Add(MinReyList)
            .Rows.Add(MaxReyList)
            .Rows.Add(MinVelocityList)
            .Rows.Add(NomVelocityList)
            .Rows.Add(MaxVelocityList)


        End With

        ' Provide better formatting to the datagrid
        SelectedMeter_Style.BackColor = SystemColors.Control
        SelectedMeter_Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Highlight the first two rows
        dgvSelectedMeter.Rows(0).DefaultCellStyle = SelectedMeter_Style
        dgvSelectedMeter.Rows(1).DefaultCellStyle = SelectedMeter_Style

    End Sub

    ''' <summary>
    ''' Returns False and leaves cSpecifiedMeter untouched when any required order-code box is
    ''' empty. Tag number, the M22 material and the warnings text are not required. On success it
    ''' copies every field and the warnings text.
    ''' </summary>
    Private Function CollectSpecifiedMeterData(ByRef cSpecifiedMeter As clsSpecifiedMeter) As Boolean

        ' Local variables
        Dim bDataSelected As Boolean


        ' Test for validity of data selections upon exiting the spec meter form
        bDataSelected = False

        If cSpecifiedMeter.ParentNumber = "M22" Then
            ' First, test for validity of the information.
            If txtM22ParentModelNumber.Text = "" Or _
                txtM22ProcessFluid.Text = "" Or _
                txtM22MeterSize.Text = "" Or _
                txtM22Flange.Text = "" Or _
                txtM22ElectronicsMountingM22.Text = "" Or _
                txtM22DisplayOption.Text = "" Or _
                txtM22InputPower.Text = "" Or _
                        txtM22OutputSignal.Text = "" Or _
                        txtM22ProcessTemperature.Text = "" Or _
                        txtM22PressureTransducer.Text = "" Then
                Return (bDataSelected)

            End If

            bDataSelected = True
            ' Then store the data in the current meter specification.
            With cSpecifiedMeter

                .TagNumber = txtM22TagNumber.Text
                ' ParentNumber is overwritten from the text box, not kept from the earlier copy
                ' step.
                .ParentNumber = txtM22ParentModelNumber.Text
                .ProcessFluid = txtM22ProcessFluid.Text
                .ProbeLength_MeterSize = txtM22MeterSize.Text
                .ProcessConnection_Flange = txtM22Flange.Text
                .ConnectionMaterial = cboM22Material.Text
                .ElectronicsMounting = txtM22ElectronicsMountingM22.Text
                .DisplayOptions = txtM22DisplayOption.Text
                .InputPower = txtM22InputPower.Text
                .OutputSignal = txtM22OutputSignal.Text
                .ProcessTemperature = txtM22ProcessTemperature.Text
                .PressureTransducer = txtM22PressureTransducer.Text
                .PrintInfo = Me.cbDoNotPrintMeter.Checked

            End With

        Else
            ' First, test for validity of the information.
            If txtM23ParentModelNumber.Text = "" Or _
                txtM23ProcessFluid.Text = "" Or _
                txtM23ProbeLength.Text = "" Or _
                txtM23ElectronicsMounting.Text = "" Or _
                txtM23DisplayOption.Text = "" Or _
                txtM23InputPower.Text = "" Or _
                txtM23OutputSignal.Text = "" Or _
                txtM23ProcessTemperature.Text = "" Or _
                txtM23ProcessConnection.Text = "" Or _
                txtM23PressureTransducer.Text = "" Then
                Return (bDataSelected)

            End If

            bDataSelected = True
            ' Then store the data in the current meter specification.
            With cSpecifiedMeter

                .TagNumber = txtM23TagNumber.Text
                .ParentNumber = txtM23ParentModelNumber.Text
                .ProcessFluid = txtM23ProcessFluid.Text
                .ProbeLength_MeterSize = txtM23ProbeLength.Text
                .ElectronicsMounting = txtM23ElectronicsMounting.Text
                .DisplayOptions = txtM23DisplayOption.Text
                .InputPower = txtM23InputPower.Text
                .OutputSignal = txtM23OutputSignal.Text
                .ProcessTemperature = txtM23ProcessTemperature.Text
                .PressureTransducer = txtM23PressureTransducer.Text
                .ProcessConnection_Flange = txtM23ProcessConnection.Text
                ' M23 meters always get this fixed connection material; there is no selection for
                ' it.
                .ConnectionMaterial = "316L Stainless Steel"
                .PrintInfo = Me.cbDoNotPrintMeter.Checked

            End With
        End If
        ' Reached only when one of the branches above has passed its required-field check.
        cSpecifiedMeter.SpecifiedMeterWarnings = txtSpecifiedMeterWarnings.Text


        ' All is well, return DataSelected to confirm all is well. 
        Return (bDataSelected)

    End Function

End Class
