' Reads meter accessory lists and per-model feature lists from the database into datasets, then
' fills the form's model combo boxes from those tables and sets their defaults.
' SetupAccessoriesDataset must fill the two accessory sets before either accessory picker copies
' one of them. For each model, GetModelM2xInformation loads one named table per feature number,
' UpdateM2xComboBoxes turns those tables into combo items, and only then can UpdateM2xTextBoxes,
' SetupMeterSize and SetupMeterFlange pick entries by position. The Update*Combo helpers sort a
' DataView over one named table and may shorten the list based on the fluid, power or probe-length
' text already on the form.
Imports System.Security
Imports System.IO

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form
#Region "Meter Accessories"
    ''' <summary>
    ''' Builds both accessory sets from the Accessories table: the insertion set takes ItemNumber 4
    ''' or 7 ordered by Index, and the meter set takes only ItemNumber 7. Both are later copied with
    ''' .Copy, so this must run first.
    ''' </summary>
    Private Sub SetupAccessoriesDataset()
        dsMeterAccessories = New DataSet()
        dsInsertionAccessories = New DataSet()
        GetSpecifiedTableData(OleDbConMeterAccessories, OleDbDaMeterAccessories, "Accessories", "WHERE (ItemNumber = 4 Or ItemNumber = 7) ORDER BY Index ASC", "Accessories", dsInsertionAccessories)
        GetSpecifiedTableData(OleDbConMeterAccessories, OleDbDaMeterAccessories, "Accessories", "WHERE (ItemNumber = 7 )", "Accessories", dsMeterAccessories)
    End Sub

    ''' <summary>
    ''' Only the exact string "MODEL_M22" selects the meter set; anything else, including "M22",
    ''' gets the insertion set. The grid and cCurrentlySpecifiedMeter each receive a separate copy,
    ''' so edits in the grid do not reach the stored accessories.
    ''' </summary>
    Public Sub SetupMeterAccessories(ByVal MeterType As String)
        dsAvailableAccessories = Nothing
        dsAvailableAccessories = New DataSet()

        If MeterType = "MODEL_M22" Then
            dsAvailableAccessories = dsMeterAccessories.Copy
        Else
            dsAvailableAccessories = dsInsertionAccessories.Copy
        End If

        ' The grid shows the first table of the copy, the Accessories table filled in
        ' SetupAccessoriesDataset.
        dgAvailableAccessories.DataSource = dsAvailableAccessories.Tables(0)

        'This is currently set up to run twice - once here to set the properties of 
        ' dataset in a structure that can be used elsewhere. The other time is on the 
        ' specifymeter form setting.
        cCurrentlySpecifiedMeter.AvailableAccessories = dsAvailableAccessories.Copy
    End Sub

    ''' <summary>
    ''' Makes the same choice as SetupMeterAccessories but also accepts "M22". It only replaces
    ''' dsAvailableAccessories and does not rebind the grid or touch cCurrentlySpecifiedMeter.
    ''' </summary>
    Public Sub LoadMeterAccessories(ByVal MeterType As String)
        dsAvailableAccessories = Nothing
        dsAvailableAccessories = New DataSet()

        If MeterType = "MODEL_M22" Or MeterType = "M22" Then
            dsAvailableAccessories = dsMeterAccessories.Copy
        Else
            dsAvailableAccessories = dsInsertionAccessories.Copy
        End If
    End Sub
#End Region

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        ' Shown modally, so the form waits until the dialog closes.
        Dim frmDialog As New frmAbout
        frmDialog.ShowDialog()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


#Region "Default Settings For M23"
    ''' <summary>
    ''' The parent combo gets two fixed entries, with index 0 in-line and index 1 insertion. Each
    ''' feature number is loaded into its own table in dsDataSetM23Features, and the Update helpers
    ''' look those tables up by the names given here.
    ''' </summary>
    Public Sub GetModelM23Information()
        cboM23ParentModelNumber.Items.Clear()
        cboM23ParentModelNumber.Items.Add("In-line Multi-Parameter Vortex Flow Meter")
        cboM23ParentModelNumber.Items.Add("Insertion Multi-Parameter Vortex Flow Meter")

        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 0", "ParentNumber", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 5", "ProbeLength", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 6", "ElectronicsMounting", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 12", "DisplayOption", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 7", "InputPower", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 8", "OutputSignal", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 9", "ProcessTemperature", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 10", "PressureTransducer", dsDataSetM23Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM23Features, "m23_featurelist", "WHERE featurenumber = 11", "ProcessConnection", dsDataSetM23Features)
    End Sub

    ''' <summary>
    ''' Only six of the loaded tables are turned into combo items here. ParentNumber, OutputSignal,
    ''' PressureTransducer and ProcessConnection stay in the dataset for other code.
    ''' </summary>
    Public Sub UpdateM23ComboBoxes()
        UpdateComboBox(dsDataSetM23Features, cboM23ProcessFluid, "ProcessFluid")
        UpdateComboBox(dsDataSetM23Features, cboM23ProbeLength, "ProbeLength")
        UpdateComboBox(dsDataSetM23Features, cboM23ElectronicsMounting, "ElectronicsMounting")
        UpdateComboBox(dsDataSetM23Features, cboM23DisplayOption, "DisplayOption")
        UpdateComboBox(dsDataSetM23Features, cboM23InputPower, "InputPower")
        UpdateComboBox(dsDataSetM23Features, cboM23ProcessTemperature, "ProcessTemperature")
    End Sub

    ''' <summary>
    ''' Run this after UpdateM23ComboBoxes, because every line indexes existing items and an empty
    ''' list throws ArgumentOutOfRangeException. The parent model defaults to item 1, the insertion
    ''' entry, and every other combo defaults to its lowest code.
    ''' </summary>
    Public Sub UpdateM23TextBoxes()
        cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items.Item(1)
        cboM23ProcessFluid.Text = cboM23ProcessFluid.Items.Item(0)
        cboM23ProbeLength.Text = cboM23ProbeLength.Items.Item(0)
        cboM23ElectronicsMounting.Text = cboM23ElectronicsMounting.Items.Item(0)
        cboM23DisplayOption.Text = cboM23DisplayOption.Items.Item(0)
        cboM23InputPower.Text = cboM23InputPower.Items.Item(0)
        cboM23ProcessTemperature.Text = cboM23ProcessTemperature.Items.Item(0)
    End Sub

#End Region

#Region "Default Settings For M22"
    ''' <summary>
    ''' Follows the same pattern as the M23 loader, but against m22_featurelist. It adds Flange,
    ''' Material and Size and leaves out ProbeLength and ProcessConnection.
    ''' </summary>
    Public Sub GetModelM22Information()
        cboM22ParentModelNumber.Items.Clear()
        cboM22ParentModelNumber.Items.Add("In-line Multi-Parameter Vortex Flow Meter")
        cboM22ParentModelNumber.Items.Add("Insertion Multi-Parameter Vortex Flow Meter")

        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 0", "ParentNumber", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 1", "ProcessFluid", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 2", "Flange", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 3", "Material", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 4", "Size", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 6", "ElectronicsMounting", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 12", "DisplayOption", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 7", "InputPower", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 8", "OutputSignal", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 9", "ProcessTemperature", dsDataSetM22Features)
        GetSpecifiedTableData(OleDbConMeters, OleDbDaModelM22Features, "m22_featurelist", "WHERE featurenumber = 10", "PressureTransducer", dsDataSetM22Features)
    End Sub

    Public Sub UpdateM22ComboBoxes()
        UpdateComboBox(dsDataSetM22Features, cboM22ProcessFluid, "ProcessFluid")
        UpdateComboBox(dsDataSetM22Features, cboM22Flange, "Flange")
        UpdateComboBox(dsDataSetM22Features, cboM22Size, "Size")
        UpdateComboBox(dsDataSetM22Features, cboM22Material, "Material")
        UpdateComboBox(dsDataSetM22Features, cboM22ElectronicsMounting, "ElectronicsMounting")
        UpdateComboBox(dsDataSetM22Features, cboM22DisplayOption, "DisplayOption")
        UpdateComboBox(dsDataSetM22Features, cboM22InputPower, "InputPower")
        UpdateComboBox(dsDataSetM22Features, cboM22ProcessTemperature, "ProcessTemperature")
    End Sub

    ''' <summary>
    ''' The parent model defaults to the in-line entry (item 0). Flange and material default to
    ''' their second entry in code order, and the rest default to the first.
    ''' </summary>
    Public Sub UpdateM22TextBoxes()
        cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items.Item(0)
        cboM22ProcessFluid.Text = cboM22ProcessFluid.Items.Item(0)
        cboM22Flange.Text = cboM22Flange.Items.Item(1)
        cboM22Size.Text = cboM22Size.Items.Item(0)
        cboM22Material.Text = cboM22Material.Items.Item(1)
        cboM22ElectronicsMounting.Text = cboM22ElectronicsMounting.Items.Item(0)
        cboM22DisplayOption.Text = cboM22DisplayOption.Items.Item(0)
        cboM22InputPower.Text = cboM22InputPower.Items.Item(0)
        cboM22ProcessTemperature.Text = cboM22ProcessTemperature.Items.Item(0)

    End Sub

    ''' <summary>
    ''' Maps a size label to a fixed position in the code-sorted size list, so the table must list
    ''' the nine sizes in this order. For example, "2-inch" selects item 4. A label that matches no
    ''' case leaves the combo unchanged.
    ''' </summary>
    Public Sub SetupMeterSize(ByVal sMeterSelected As String)
        Select Case sMeterSelected
            Case "0.5-inch"
                cboM22Size.Text = cboM22Size.Items.Item(0)
            Case "0.75-inch"
                cboM22Size.Text = cboM22Size.Items.Item(1)
            Case "1-inch"
                cboM22Size.Text = cboM22Size.Items.Item(2)
            Case "1.5-inch"
                cboM22Size.Text = cboM22Size.Items.Item(3)
            Case "2-inch"
                cboM22Size.Text = cboM22Size.Items.Item(4)
            Case "3-inch"
                cboM22Size.Text = cboM22Size.Items.Item(5)
            Case "4-inch"
                cboM22Size.Text = cboM22Size.Items.Item(6)
            Case "6-inch"
                cboM22Size.Text = cboM22Size.Items.Item(7)
            Case "8-inch"
                cboM22Size.Text = cboM22Size.Items.Item(8)
        End Select
    End Sub

    ''' <summary>
    ''' Chooses the flange entry from the stored flange class. When the size index is above 6
    ''' ("6-inch" or "8-inch" in SetupMeterSize), FlangeIndex is 1 and every class moves one
    ''' position down. For example, ANSI_300 gives item 2 at 2-inch (index 4) but item 1 at 8-inch
    ''' (index 8). Any value not listed leaves the text as it was.
    ''' </summary>
    Public Sub SetupMeterFlange()
        Dim FlangeIndex As Integer

        ' NPT Flanges do not have a link to a size from the specification file (Ref. Drw 15949-00)
        ' Setting the default value for flange type based on class chosen, Table 5.1
        ' If the meter is an NPT base meter, the default flange setting is NPT.
        If cboM22Size.SelectedIndex > 6 Then
            FlangeIndex = 1
        Else
            FlangeIndex = 0
        End If
        Select Case cCurrentlySpecifiedMeter.ProcessConnection_Flange
            Case "0"
                cboM22Flange.Text = cboM22Flange.Items.Item(0)

            Case ANSI_150
                cboM22Flange.Text = cboM22Flange.Items.Item(1 - FlangeIndex)

            Case ANSI_300
                cboM22Flange.Text = cboM22Flange.Items.Item(2 - FlangeIndex)

            Case ANSI_600
                cboM22Flange.Text = cboM22Flange.Items.Item(3 - FlangeIndex)

            Case DN_PN16
                cboM22Flange.Text = cboM22Flange.Items.Item(4 - FlangeIndex)

            Case DN_PN40
                cboM22Flange.Text = cboM22Flange.Items.Item(5 - FlangeIndex)

            Case DN_PN64
                cboM22Flange.Text = cboM22Flange.Items.Item(6 - FlangeIndex)

        End Select
    End Sub

    ''' <summary>
    ''' Fills the combo with description strings in ascending code order. Sorting a DataView leaves
    ''' the table's row order untouched. The row count comes from the table, which matches the view
    ''' because no filter is set. An unknown table name makes Tables() return Nothing.
    ''' </summary>
    Private Sub UpdateComboBox(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count

        dvTable.Table = dsDataSet.Tables(sTableName)
        ' The order set here is the order the index-based defaults elsewhere rely on.
        dvTable.Sort = "code ASC"

        cboBox.Items.Clear()
        For iIndex = 0 To iTotalRows - 1
            cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
        Next
        dvTable.Dispose()
    End Sub

    ''' <summary>
    ''' Output signal list, sorted by OrderCode so that Find searches that column. With Power "DCL"
    ''' and fluid "V", only the "1AHL" row is offered. With DCL and any other fluid, every row is
    ''' listed and "1AHL" is preselected. Without DCL, the first entry is preselected. In every
    ''' branch the text box receives an order code.
    ''' </summary>
    Private Sub UpdateOutputSignalCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal txtBox As TextBox, ByVal sTableName As String, ByVal FluidType As String, ByVal Power As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count
        Dim HARTIndex As Integer
        dvTable.Table = dsDataSet.Tables(sTableName)
        dvTable.Sort = "OrderCode ASC"

        cboBox.Items.Clear()
        ' Determine which fluids have the option to include a digital communication 
        ' package and the group them together for andy given fluid.
        If Power = "DCL" Then
            If FluidType = "V" Then
                ' Find returns a view position, which here is also the row's position in the
                ' OrderCode-sorted list.
                HARTIndex = dvTable.Find("1AHL")
                cboBox.Items.Add(CStr(dvTable.Item(HARTIndex)("description")))
                ' Only one item was added, so index 0 is the HART row.
                cboBox.Text = cboBox.Items(0)
                txtBox.Text = dvTable.Item(HARTIndex)("OrderCode")
            Else
                For iIndex = 0 To iTotalRows - 1
                    cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
                Next
                HARTIndex = dvTable.Find("1AHL")
                ' Items were added in view order, so the view position from Find is also the combo
                ' index.
                cboBox.Text = cboBox.Items(HARTIndex)
                txtBox.Text = dvTable.Item(HARTIndex)("OrderCode")
            End If
        Else
            If FluidType = "V" Then
                ' For fluid "V", these two fixed strings replace the table's descriptions.
                cboBox.Items.Add("One analog output (4-20 mA), one pulse, HART")
                cboBox.Items.Add("One analog output (4-20 mA), one pulse, MODBUS")
            Else
                For iIndex = 0 To iTotalRows - 1
                    cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
                Next
            End If
            ' Both non-DCL branches write the first row's order code, even when the fixed "V"
            ' strings are shown.
            txtBox.Text = dvTable.Item(0)("OrderCode")
            cboBox.Text = cboBox.Items(0)
        End If
        dvTable.Dispose()
    End Sub

    ''' <summary>
    ''' For fluids V, VT, VT-EM and VTEP, only the lowest-code row is offered; other fluids get
    ''' every row. The fluid is read from the M23 text box whatever dataset is passed in.
    ''' </summary>
    Private Sub UpdatePressureTransducerCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count

        dvTable.Table = dsDataSet.Tables(sTableName)
        dvTable.Sort = "code ASC"

        cboBox.Items.Clear()

        If txtM23ProcessFluid.Text = "V" Or txtM23ProcessFluid.Text = "VT" _
            Or txtM23ProcessFluid.Text = "VT-EM" Or txtM23ProcessFluid.Text = "VTEP" Then
            'no pressure sensor for volumetric
            cboBox.Items.Add(CStr(dvTable.Item(0)("description")))
        Else
            For iIndex = 0 To iTotalRows - 1
                cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
            Next
        End If

        ' The first item always becomes the default, which is the lowest code in either branch.
        cboBox.Text = cboBox.Items(0)

        dvTable.Dispose()
    End Sub

    ''' <summary>
    ''' For probe length "CL", only descriptions with codes below 34 are listed; any other probe
    ''' length gets every row. The first item is preselected.
    ''' </summary>
    Private Sub UpdateProcessControlsCombo(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count

        dvTable.Table = dsDataSet.Tables(sTableName)
        dvTable.Sort = "code ASC"

        cboBox.Items.Clear()

        If txtM23ProbeLength.Text = "CL" Then
            'option cl has automatic configuration and no controls/displays
            iIndex = 0
            ' The loop stops at the first code of 34 or more, which relies on the ascending code
            ' sort set above; codes are converted with CInt for the comparison.
            While (CInt(dvTable.Item(iIndex)("code")) < 34)
                cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
                iIndex = iIndex + 1
            End While
        Else
            For iIndex = 0 To iTotalRows - 1
                cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
            Next
        End If

        cboBox.Text = cboBox.Items(0)

        dvTable.Dispose()
    End Sub

    ''' <summary>
    ''' Same narrowing as UpdatePressureTransducerCombo, but it reads the M22 fluid text box.
    ''' </summary>
    Private Sub UpdateM22ProcessPressure(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count

        dvTable.Table = dsDataSet.Tables(sTableName)
        dvTable.Sort = "code ASC"

        cboBox.Items.Clear()

        If txtM22ProcessFluid.Text = "V" Or txtM22ProcessFluid.Text = "VT" _
            Or txtM22ProcessFluid.Text = "VT-EM" Or txtM22ProcessFluid.Text = "VTEP" Then
            'no pressure sensor for volumetric
            cboBox.Items.Add(CStr(dvTable.Item(0)("description")))
        Else
            For iIndex = 0 To iTotalRows - 1
                cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
            Next
        End If

        cboBox.Text = cboBox.Items(0)

        dvTable.Dispose()
    End Sub

    ''' <summary>
    ''' For fluid "V", the two fixed HART and MODBUS strings stand in for the table rows; any other
    ''' fluid lists every description in code order. Unlike UpdateOutputSignalCombo, no order code
    ''' is written anywhere.
    ''' </summary>
    Private Sub UpdateM22OutputSignal(ByRef dsDataSet As DataSet, ByRef cboBox As ComboBox, ByVal sTableName As String)
        Dim dvTable As New DataView
        Dim iIndex As Integer
        Dim iTotalRows As Integer = dsDataSet.Tables(sTableName).Rows.Count

        dvTable.Table = dsDataSet.Tables(sTableName)
        dvTable.Sort = "code ASC"

        cboBox.Items.Clear()

        If txtM22ProcessFluid.Text = "V" Then
            cboBox.Items.Add("One analog output (4-20 mA), one pulse, HART")
            cboBox.Items.Add("One analog output (4-20 mA), one pulse, MODBUS")
        Else
            For iIndex = 0 To iTotalRows - 1
                cboBox.Items.Add(CStr(dvTable.Item(iIndex)("description")))
            Next
        End If

        ' The first item is always selected, whichever branch filled the list.
        cboBox.Text = cboBox.Items(0)

        dvTable.Dispose()
    End Sub

#End Region


End Class
