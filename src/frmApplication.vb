''' <summary>
''' The main window: the application's fluid, pipe and process conditions, the meters that fit it,
''' and the way into frmSpecifyMeter.
''' </summary>
Public Class frmApplication
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Each array holds a quantity's fields in the order minimum, normal, maximum, which
        ' matches the order Conditions() returns. Index i therefore pairs a field with
        ' cProcessCondMin, Nom or Max. The arrays can only be built after InitializeComponent has
        ' created the text boxes.
        txtFlows = New TextBox() {txtFlowMin, txtFlowNom, txtFlowMax}
        txtTemperatures = New TextBox() {txtTemperatureMin, txtTemperatureNom, txtTemperatureMax}
        txtPressures = New TextBox() {txtPressureMin, txtPressureNom, txtPressureMax}
        txtDensitys = New TextBox() {txtDensityMin, txtDensityNom, txtDensityMax}
        txtViscositys = New TextBox() {txtViscosityMin, txtViscosityNom, txtViscosityMax}

        'Fill the globals and the lists, then show the blank application.
        '----------------------------------------------------------------
        LoadGlobalData()
        ' SetupLists must run before UpdateFormWithApp, because showing the application looks up
        ' its pipe, fluid and unit text in the lists that SetupLists fills.
        SetupLists()
        UpdateFormWithApp()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLoad As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' tbStore is at index 6 of ToolBar1.Buttons: separator, New, Open, Save, separator, Load, then
    ''' Store. The handlers enable and disable it through Buttons(6), so adding or reordering
    ''' buttons shifts that index.
    ''' </summary>
    Friend WithEvents tbStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCustomer As System.Windows.Forms.ToolBarButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents gbApplication As System.Windows.Forms.GroupBox
    Friend WithEvents txtApplicationName As System.Windows.Forms.TextBox
    Friend WithEvents cboFluidType As System.Windows.Forms.ComboBox
    Friend WithEvents cboFluid As System.Windows.Forms.ComboBox
    Friend WithEvents cboFlowRateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblProperty1 As System.Windows.Forms.Label
    Friend WithEvents lblProperty2 As System.Windows.Forms.Label
    Friend WithEvents lblProperty3 As System.Windows.Forms.Label
    Friend WithEvents txtProperty1 As System.Windows.Forms.TextBox
    Friend WithEvents txtProperty2 As System.Windows.Forms.TextBox
    Friend WithEvents txtProperty3 As System.Windows.Forms.TextBox
    Friend WithEvents gbPipe As System.Windows.Forms.GroupBox
    Friend WithEvents cboPipeType As System.Windows.Forms.ComboBox
    Friend WithEvents cboPipeSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboPipeSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents txtInsideDiameter As System.Windows.Forms.TextBox
    Friend WithEvents cboPipeUnits As System.Windows.Forms.ComboBox
    Friend WithEvents gbConditions As System.Windows.Forms.GroupBox
    Friend WithEvents txtFlowMin As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowNom As System.Windows.Forms.TextBox
    Friend WithEvents txtFlowMax As System.Windows.Forms.TextBox
    Friend WithEvents cboFlowUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cboFlowTime As System.Windows.Forms.ComboBox
    Friend WithEvents txtTemperatureMin As System.Windows.Forms.TextBox
    Friend WithEvents txtTemperatureNom As System.Windows.Forms.TextBox
    Friend WithEvents txtTemperatureMax As System.Windows.Forms.TextBox
    Friend WithEvents cboTemperatureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txtPressureMin As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureNom As System.Windows.Forms.TextBox
    Friend WithEvents txtPressureMax As System.Windows.Forms.TextBox
    Friend WithEvents cboPressureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txtDensityMin As System.Windows.Forms.TextBox
    Friend WithEvents txtDensityNom As System.Windows.Forms.TextBox
    Friend WithEvents txtDensityMax As System.Windows.Forms.TextBox
    Friend WithEvents txtViscosityMin As System.Windows.Forms.TextBox
    Friend WithEvents txtViscosityNom As System.Windows.Forms.TextBox
    Friend WithEvents txtViscosityMax As System.Windows.Forms.TextBox
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    ''' <summary>
    ''' Grid row i shows item i + 1 of colSizedMeters, because the grid counts from 0 and a
    ''' Collection counts from 1. btnSpecify_Click relies on this pairing.
    ''' </summary>
    Friend WithEvents dgvSizedMeters As System.Windows.Forms.DataGridView
    Friend WithEvents btnSpecify As System.Windows.Forms.Button
    Friend WithEvents btnSpecifiedMeters As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseStore As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolBar1 = New ToolBar
        Me.ToolBarButton1 = New ToolBarButton
        Me.tbNew = New ToolBarButton
        Me.tbOpen = New ToolBarButton
        Me.tbSave = New ToolBarButton
        Me.ToolBarButton2 = New ToolBarButton
        Me.tbLoad = New ToolBarButton
        Me.tbStore = New ToolBarButton
        Me.tbCustomer = New ToolBarButton
        Me.Timer1 = New Timer(Me.components)
        Me.gbApplication = New GroupBox
        Me.txtApplicationName = New TextBox
        Me.cboFluidType = New ComboBox
        Me.cboFluid = New ComboBox
        Me.cboFlowRateType = New ComboBox
        Me.lblProperty1 = New Label
        Me.lblProperty2 = New Label
        Me.lblProperty3 = New Label
        Me.txtProperty1 = New TextBox
        Me.txtProperty2 = New TextBox
        Me.txtProperty3 = New TextBox
        Me.gbPipe = New GroupBox
        Me.cboPipeType = New ComboBox
        Me.cboPipeSize = New ComboBox
        Me.cboPipeSchedule = New ComboBox
        Me.txtInsideDiameter = New TextBox
        Me.cboPipeUnits = New ComboBox
        Me.gbConditions = New GroupBox
        Me.txtFlowMin = New TextBox
        Me.txtFlowNom = New TextBox
        Me.txtFlowMax = New TextBox
        Me.cboFlowUnit = New ComboBox
        Me.cboFlowTime = New ComboBox
        Me.txtTemperatureMin = New TextBox
        Me.txtTemperatureNom = New TextBox
        Me.txtTemperatureMax = New TextBox
        Me.cboTemperatureUnit = New ComboBox
        Me.txtPressureMin = New TextBox
        Me.txtPressureNom = New TextBox
        Me.txtPressureMax = New TextBox
        Me.cboPressureUnit = New ComboBox
        Me.txtDensityMin = New TextBox
        Me.txtDensityNom = New TextBox
        Me.txtDensityMax = New TextBox
        Me.txtViscosityMin = New TextBox
        Me.txtViscosityNom = New TextBox
        Me.txtViscosityMax = New TextBox
        Me.btnCalculate = New Button
        Me.dgvSizedMeters = New DataGridView
        Me.btnSpecify = New Button
        Me.btnSpecifiedMeters = New Button
        Me.btnDatabaseStore = New Button
        Me.OpenFileDialog1 = New OpenFileDialog
        Me.SaveFileDialog1 = New SaveFileDialog
        Me.SuspendLayout()
        '
        'ToolBar1: the first seven buttons of frmSpecifyMeter's toolbar, in the same order, then
        'Customer, which adds a new customer.
        '
        Me.ToolBarButton1.Style = ToolBarButtonStyle.Separator
        Me.tbNew.Text = "New"
        Me.tbNew.Tag = "New"
        Me.tbOpen.Text = "Open"
        Me.tbOpen.Tag = "Open"
        Me.tbSave.Text = "Save"
        Me.tbSave.Tag = "SaveFile"
        Me.ToolBarButton2.Style = ToolBarButtonStyle.Separator
        Me.tbLoad.Text = "Load"
        Me.tbLoad.Tag = "DatabaseLoad"
        Me.tbStore.Text = "Store"
        Me.tbStore.Tag = "DatabaseStore"
        Me.tbStore.Enabled = False
        Me.tbCustomer.Text = "Customer"
        Me.tbCustomer.Tag = "Customer"
        Me.ToolBar1.Buttons.AddRange(New ToolBarButton() {Me.ToolBarButton1, Me.tbNew, Me.tbOpen, Me.tbSave, _
            Me.ToolBarButton2, Me.tbLoad, Me.tbStore, Me.tbCustomer})
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.TextAlign = ToolBarTextAlign.Right
        '
        'gbApplication
        '
        Me.gbApplication.Text = "Application"
        Me.gbApplication.SetBounds(8, 40, 360, 200)
        AddRow(Me.gbApplication, 20, "Name", Me.txtApplicationName, 220)
        AddRow(Me.gbApplication, 48, "Fluid Type", Me.cboFluidType, 220)
        AddRow(Me.gbApplication, 76, "Fluid", Me.cboFluid, 220)
        AddRow(Me.gbApplication, 104, "Flow Rate Type", Me.cboFlowRateType, 220)
        Me.cboFluidType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboFlowRateType.DropDownStyle = ComboBoxStyle.DropDownList
        AddRow(Me.gbApplication, 132, "", Me.txtProperty1, 80, Me.lblProperty1)
        AddRow(Me.gbApplication, 154, "", Me.txtProperty2, 80, Me.lblProperty2)
        AddRow(Me.gbApplication, 176, "", Me.txtProperty3, 80, Me.lblProperty3)
        '
        'gbPipe
        '
        Me.gbPipe.Text = "Pipe"
        Me.gbPipe.SetBounds(376, 40, 370, 200)
        AddRow(Me.gbPipe, 20, "Pipe Type", Me.cboPipeType, 150)
        AddRow(Me.gbPipe, 48, "Size / DN", Me.cboPipeSize, 150)
        AddRow(Me.gbPipe, 76, "Schedule", Me.cboPipeSchedule, 150)
        AddRow(Me.gbPipe, 104, "Inside Diameter", Me.txtInsideDiameter, 80)
        Me.cboPipeUnits.SetBounds(220, 104, 70, 21)
        Me.gbPipe.Controls.Add(Me.cboPipeUnits)
        Me.cboPipeType.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPipeSize.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPipeSchedule.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPipeUnits.DropDownStyle = ComboBoxStyle.DropDownList
        '
        'gbConditions: a row of minimum, normal and maximum a quantity, units on the right.
        '
        Me.gbConditions.Text = "Process Conditions"
        Me.gbConditions.SetBounds(8, 246, 738, 160)
        AddRow(Me.gbConditions, 16, "", New Label With {.Text = "Minimum"}, 80)
        AddRow(Me.gbConditions, 16, "", New Label With {.Text = "Normal"}, 80, Nothing, 226)
        AddRow(Me.gbConditions, 16, "", New Label With {.Text = "Maximum"}, 80, Nothing, 312)
        AddConditionRow(38, "Flow Rate", Me.txtFlowMin, Me.txtFlowNom, Me.txtFlowMax, Me.cboFlowUnit, Me.cboFlowTime)
        AddConditionRow(64, "Temperature", Me.txtTemperatureMin, Me.txtTemperatureNom, Me.txtTemperatureMax, Me.cboTemperatureUnit)
        AddConditionRow(90, "Pressure", Me.txtPressureMin, Me.txtPressureNom, Me.txtPressureMax, Me.cboPressureUnit)
        AddConditionRow(116, "Density", Me.txtDensityMin, Me.txtDensityNom, Me.txtDensityMax)
        AddConditionRow(136, "Viscosity", Me.txtViscosityMin, Me.txtViscosityNom, Me.txtViscosityMax)
        '
        'Buttons and the sized meters
        '
        Me.btnCalculate.Text = "Calculate"
        Me.btnCalculate.SetBounds(8, 412, 110, 26)
        Me.btnSpecify.Text = "Specify Meter..."
        Me.btnSpecify.SetBounds(124, 412, 110, 26)
        Me.btnSpecifiedMeters.Text = "Specified Meters..."
        Me.btnSpecifiedMeters.SetBounds(240, 412, 120, 26)
        Me.btnDatabaseStore.Text = "Store to Database"
        Me.btnDatabaseStore.SetBounds(366, 412, 120, 26)
        Me.btnDatabaseStore.Enabled = False
        Me.dgvSizedMeters.SetBounds(8, 444, 738, 150)
        Me.dgvSizedMeters.AllowUserToAddRows = False
        Me.dgvSizedMeters.ReadOnly = True
        Me.dgvSizedMeters.RowHeadersVisible = False
        Me.dgvSizedMeters.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.dgvSizedMeters.MultiSelect = False
        Me.dgvSizedMeters.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        For Each sHeader As String In New String() {"Meter Type", "Size", "Usable Meter", "Meter Minimum Flow", _
                "Meter Maximum Flow", "Pressure Drop", "Minimum Reynolds", "Maximum Reynolds", "Min Velocity", _
                "Nom Velocity", "Max Velocity", "Warnings"}
            Me.dgvSizedMeters.Columns.Add(sHeader.Replace(" ", ""), sHeader)
        Next
        '
        'Timer1: fires once after a .vta file given at start is loaded.
        '
        Me.Timer1.Interval = 500
        Me.SaveFileDialog1.Filter = "Sizing Files (*.vta)|*.vta"
        Me.OpenFileDialog1.Filter = "Sizing Files (*.vta)|*.vta"
        '
        'frmApplication
        '
        Me.ClientSize = New Size(754, 602)
        Me.Controls.AddRange(New Control() {Me.dgvSizedMeters, Me.btnDatabaseStore, Me.btnSpecifiedMeters, _
            Me.btnSpecify, Me.btnCalculate, Me.gbConditions, Me.gbPipe, Me.gbApplication, Me.ToolBar1})
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = ProductLineStr & " Vortex Meter Sizing"
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "Layout"

    ''' <summary>
    ''' Places a caption and its field on a row of a group box.
    ''' </summary>
    Private Sub AddRow(ByVal gbBox As GroupBox, ByVal iTop As Integer, ByVal sCaption As String, _
            ByVal ctlField As Control, ByVal iWidth As Integer, Optional ByVal lblCaption As Label = Nothing, _
            Optional ByVal iLeft As Integer = 140)
        ' A caption label is created when none is passed. The lblProperty labels are passed in so
        ' that ShowFluidFields can change their text later.
        If lblCaption Is Nothing Then lblCaption = New Label
        ' An empty caption leaves the label's text alone.
        If sCaption <> "" Then lblCaption.Text = sCaption
        ' The label starts at x 8 and ends 4 pixels short of the field. With the default iLeft of
        ' 140 it is 128 wide; for a field at 226 it is 214 wide.
        lblCaption.SetBounds(8, iTop + 3, iLeft - 12, 16)
        ctlField.SetBounds(iLeft, iTop, iWidth, 21)
        gbBox.Controls.AddRange(New Control() {lblCaption, ctlField})
    End Sub

    ''' <summary>
    ''' The minimum, normal and maximum fields go at x 140, 226 and 312. The unit box goes at x 400
    ''' and the time box at x 502, so a flow row reads, for example, gal then min from left to
    ''' right.
    ''' </summary>
    Private Sub AddConditionRow(ByVal iTop As Integer, ByVal sCaption As String, ByVal txtMin As TextBox, _
            ByVal txtNom As TextBox, ByVal txtMax As TextBox, Optional ByVal cboUnit As ComboBox = Nothing, _
            Optional ByVal cboTime As ComboBox = Nothing)
        AddRow(Me.gbConditions, iTop, sCaption, txtMin, 80)
        AddRow(Me.gbConditions, iTop, "", txtNom, 80, Nothing, 226)
        AddRow(Me.gbConditions, iTop, "", txtMax, 80, Nothing, 312)
        ' cboUnit and cboTime may be Nothing, so each one is placed only when it is given.
        For Each ctlUnit As ComboBox In New ComboBox() {cboUnit, cboTime}
            If Not ctlUnit Is Nothing Then
                ctlUnit.DropDownStyle = ComboBoxStyle.DropDownList
                ctlUnit.SetBounds(If(ctlUnit Is cboTime, 502, 400), iTop, 96, 21)
                Me.gbConditions.Controls.Add(ctlUnit)
            End If
        Next
        ' Only the density and viscosity rows have no unit box. Their fields are made read-only
        ' because ShowFluidProperties writes the calculated value and its unit into them.
        If cboUnit Is Nothing Then
            For Each txtValue As TextBox In New TextBox() {txtMin, txtNom, txtMax}
                txtValue.ReadOnly = True
                txtValue.Height = 18
            Next
        End If
    End Sub

#End Region

#Region "Form Private Variables"

    ''' <summary>
    ''' True while the fields are being filled from cApplication, so the fill marks no change.
    ''' </summary>
    Private bLoading As Boolean
    ''' <summary>
    ''' The minimum, normal and maximum fields of each quantity.
    ''' </summary>
    Private txtFlows(), txtTemperatures(), txtPressures(), txtDensitys(), txtViscositys() As TextBox
    ''' <summary>
    ''' dsPipes holds the tables "ansi" and "din". dsFluids holds "Liquid" and "Liquified Gas",
    ''' named after the cboFluidType entries so that ShowFluidFields can find a table by the chosen
    ''' fluid type text.
    ''' </summary>
    Private dsPipes As New DataSet
    Private dsFluids As New DataSet
    ''' <summary>
    ''' These connections and adapters last as long as the form and are reused by every calculation
    ''' and database load.
    ''' </summary>
    Private oledbcnMeters As New OleDb.OleDbConnection(My.Settings.metersConnectionString)
    Private oledbdaMeters As New OleDb.OleDbDataAdapter("", oledbcnMeters)
    Private oledbcnNewApps As New OleDb.OleDbConnection(My.Settings.newappsConnectionString)
    Private oledbdaNewApps As New OleDb.OleDbDataAdapter("", oledbcnNewApps)
    Private ReadOnly sFluidTypes() As String = {"Water", "Liquid", "Other Liquid", "Other Gas", "Liquified Gas"}
    ''' <summary>
    ''' The selected index of cboFlowRateType is converted to and from FlowRateTypes directly, so
    ''' this order must follow the enum's numeric values.
    ''' </summary>
    Private ReadOnly sFlowRateTypes() As String = {"Volumetric", "Mass", "Standard", "Normal"}

#End Region

#Region "Fields"

    ''' <summary>
    ''' Lists the fluid types, pipes, fluids and units that the fields offer.
    ''' </summary>
    Private Sub SetupLists()

        ' One connection serves both pipe tables; the same variable is then pointed at the fluids
        ' database for the two fluid tables.
        Dim oledbcnConnection As New OleDb.OleDbConnection(My.Settings.pipesConnectionString)

        GetSpecifiedTableData(oledbcnConnection, New OleDb.OleDbDataAdapter("", oledbcnConnection), "ansi", "", "ansi", dsPipes)
        GetSpecifiedTableData(oledbcnConnection, New OleDb.OleDbDataAdapter("", oledbcnConnection), "din", "", "din", dsPipes)
        oledbcnConnection = New OleDb.OleDbConnection(My.Settings.fluidsConnectionString)
        GetSpecifiedTableData(oledbcnConnection, New OleDb.OleDbDataAdapter("", oledbcnConnection), "liquids", "", "Liquid", dsFluids)
        GetSpecifiedTableData(oledbcnConnection, New OleDb.OleDbDataAdapter("", oledbcnConnection), "liquifiedgas", "", "Liquified Gas", dsFluids)

        ' While the lists are filled or cleared, bLoading makes any change event return at once,
        ' so no handler resets fields and nothing is marked changed.
        bLoading = True
        cboFluidType.Items.AddRange(sFluidTypes)
        cboFlowRateType.Items.AddRange(sFlowRateTypes)
        ' These exact strings are what ShowPipeFields, ShowPipeInsideDiameter and TakeFields
        ' compare against.
        cboPipeType.Items.AddRange(New String() {"ANSI Pipe", "DIN Pipe", "Other"})
        FillCombo(cboFlowTime, dsgDataSetUnits.Tables("time"), "abbrv")
        FillCombo(cboTemperatureUnit, dsgDataSetUnits.Tables("temperature"), "abbrv")
        FillCombo(cboPressureUnit, dsgDataSetUnits.Tables("pressure"), "abbrv")
        FillCombo(cboPipeUnits, dsgDataSetUnits.Tables("length"), "abbrv")
        bLoading = False

    End Sub

    ''' <summary>
    ''' Lists the distinct values of a column in table order.
    ''' </summary>
    Private Sub FillCombo(ByVal cboBox As ComboBox, ByVal dtTable As DataTable, ByVal sColumn As String)
        ' The box is cleared first, so calling this again replaces the list rather than adding to
        ' it.
        cboBox.Items.Clear()
        For Each drRow As DataRow In dtTable.Rows
            ' Contains keeps only the first appearance of each value in table order. For example,
            ' a pipe table listing size 2 under three schedules puts 2 in the list once.
            If Not cboBox.Items.Contains(CStr(drRow(sColumn))) Then cboBox.Items.Add(CStr(drRow(sColumn)))
        Next
    End Sub

    ''' <summary>
    ''' Returns the three condition objects themselves in a new array, so writes through the array
    ''' change cApplication. The array is built on each call, so it follows cApplication after New
    ''' or a load replaces that object.
    ''' </summary>
    Private Function Conditions() As clsProcessCondition()
        Return New clsProcessCondition() {cApplication.cProcessCondMin, cApplication.cProcessCondNom, cApplication.cProcessCondMax}
    End Function

    ''' <summary>
    ''' Shows cApplication in the fields.
    ''' </summary>
    Public Sub UpdateFormWithApp()

        Dim iIndex As Integer
        Dim cConditions() As clsProcessCondition = Conditions()

        ' bLoading stops Field_Changed from marking the application changed. It also stops the
        ' selection handlers, which would otherwise reset the fluid or flow unit while they are
        ' being set.
        bLoading = True
        With cApplication
            txtApplicationName.Text = .ApplicationName
            ' The fluid type is set before ShowFluidFields so the fluid list matches it, and the
            ' list is filled before the fluid is chosen from it. The handlers are off here, so
            ' each Show call has to be made explicitly.
            cboFluidType.Text = .ApplicationFluidType
            ShowFluidFields()
            cboFluid.Text = .ApplicationFluid
            ' FlowRateType's numeric value is its position in sFlowRateTypes.
            cboFlowRateType.SelectedIndex = CInt(.FlowRateType)
            ' The mass or volume list must be filled before cboFlowUnit is set, so that the stored
            ' unit can be found in it.
            ShowFlowUnits()
            cboPipeType.Text = .cPipeData.ApplicationPipeType
            ShowPipeFields()
            ' For DIN pipe the size box lists DIN numbers, so DIN_Number is shown there; for any
            ' other type the OD is shown.
            If .cPipeData.ApplicationPipeType = "DIN Pipe" Then
                cboPipeSize.Text = .cPipeData.DIN_Number
            Else
                cboPipeSize.Text = .cPipeData.ApplicationPipeOD
            End If
            cboPipeSchedule.Text = .cPipeData.ApplicationPipeSchedule
            txtInsideDiameter.Text = CStr(.cPipeData.PipeInsideDiameter)
            cboPipeUnits.Text = .cPipeData.ApplicationPipeUnits
            ' The form has one unit box per quantity, so the minimum condition's units are shown.
            ' TakeFields later writes those same units to all three conditions.
            cboFlowUnit.Text = .cProcessCondMin.FlowRateUnit
            cboFlowTime.Text = .cProcessCondMin.FlowRateTime
            cboTemperatureUnit.Text = .cProcessCondMin.TemperatureUnit
            cboPressureUnit.Text = .cProcessCondMin.PressureUnit
        End With
        ' Index 0 to 2 walks minimum, normal and maximum, filling the field with the same index in
        ' each array.
        For iIndex = 0 To 2
            txtFlows(iIndex).Text = CStr(cConditions(iIndex).FlowRateValue)
            txtTemperatures(iIndex).Text = CStr(cConditions(iIndex).TemperatureValue)
            txtPressures(iIndex).Text = CStr(cConditions(iIndex).PressureValue)
        Next
        ShowFluidProperties()
        bLoading = False

    End Sub

    ''' <summary>
    ''' Shows the other fluid's own properties for Other Gas and Other Liquid, and the fluids list
    ''' of the fluid type.
    ''' </summary>
    Private Sub ShowFluidFields()

        Dim sType As String = cboFluidType.Text
        Dim sCaptions() As String = {"", "", ""}

        cboFluid.Items.Clear()
        ' Only Liquid and Liquified Gas have a table in dsFluids. For the other types the list
        ' stays empty, except that Water adds its single entry.
        If dsFluids.Tables.Contains(sType) Then FillCombo(cboFluid, dsFluids.Tables(sType), "name")
        If sType = "Water" Then cboFluid.Items.Add("Water")
        ' For Other Gas and Other Liquid, the fluid's own properties are shown from and taken back
        ' into global values. For other types, the property text boxes keep their text but are
        ' hidden.
        If sType = "Other Gas" Then
            sCaptions = New String() {"Viscosity (cP)", "Compressibility Z", "Specific Gravity"}
            txtProperty1.Text = CStr(GetOtherGasViscosity)
            txtProperty2.Text = CStr(GetOtherGasCompressibility)
            txtProperty3.Text = CStr(GetOtherGasSpecificGravity)
        ElseIf sType = "Other Liquid" Then
            ' The captions carry the current density and viscosity units. Other Liquid uses only
            ' two fields, so the third caption is empty.
            sCaptions = New String() {"Density (" & GetOtherLiquidDensityUnit & ")", "Viscosity (" & GetOtherLiquidViscosityUnit & ")", ""}
            txtProperty1.Text = CStr(GetOtherLiquidDensity)
            txtProperty2.Text = CStr(GetOtherLiquidViscosity)
        End If
        lblProperty1.Text = sCaptions(0)
        lblProperty2.Text = sCaptions(1)
        lblProperty3.Text = sCaptions(2)
        ' A field is shown only when its caption is not empty. Water, Liquid and Liquified Gas
        ' hide all three fields, and Other Liquid hides the third.
        txtProperty1.Visible = sCaptions(0) <> ""
        txtProperty2.Visible = sCaptions(1) <> ""
        txtProperty3.Visible = sCaptions(2) <> ""

    End Sub

    Private Sub ShowFlowUnits()
        ' Only MASSFLOW lists mass units; Volumetric, Standard and Normal all list volume units.
        If cboFlowRateType.SelectedIndex = FlowRateTypes.MASSFLOW Then
            FillCombo(cboFlowUnit, dsgDataSetUnits.Tables("mass"), "abbrv")
        Else
            FillCombo(cboFlowUnit, dsgDataSetUnits.Tables("volume"), "abbrv")
        End If
    End Sub

    ''' <summary>
    ''' ANSI pipe lists sizes and schedules, DIN pipe its numbers; for Other the inside diameter is
    ''' entered.
    ''' </summary>
    Private Sub ShowPipeFields()
        ' Both lists are cleared first, so Other leaves them empty.
        cboPipeSize.Items.Clear()
        cboPipeSchedule.Items.Clear()
        If cboPipeType.Text = "ANSI Pipe" Then
            FillCombo(cboPipeSize, dsPipes.Tables("ansi"), "size")
            FillCombo(cboPipeSchedule, dsPipes.Tables("ansi"), "schedule")
        ElseIf cboPipeType.Text = "DIN Pipe" Then
            FillCombo(cboPipeSize, dsPipes.Tables("din"), "dinnumber")
        End If
        ' ANSI enables size and schedule. DIN enables only the size. Other disables both and lets
        ' the inside diameter and its unit be entered. For ANSI and DIN the diameter is read-only
        ' because ShowPipeInsideDiameter fills it from the table.
        cboPipeSize.Enabled = cboPipeType.Text <> "Other"
        cboPipeSchedule.Enabled = cboPipeType.Text = "ANSI Pipe"
        txtInsideDiameter.ReadOnly = cboPipeType.Text <> "Other"
        cboPipeUnits.Enabled = cboPipeType.Text = "Other"
    End Sub

    ''' <summary>
    ''' The inside diameter of the chosen ANSI size and schedule (in) or DIN number (mm).
    ''' </summary>
    Private Sub ShowPipeInsideDiameter()
        ' The array starts empty, so for Other, or when no row matches, the inside diameter text
        ' stays as it was.
        Dim drRows() As DataRow = New DataRow() {}
        If cboPipeType.Text = "ANSI Pipe" Then
            ' When several rows match, only the first one is used. The unit is set to in or mm
            ' even when no row matches.
            drRows = dsPipes.Tables("ansi").Select("size = '" & cboPipeSize.Text & "' AND schedule = '" & cboPipeSchedule.Text & "'")
            cboPipeUnits.Text = "in"
        ElseIf cboPipeType.Text = "DIN Pipe" Then
            drRows = dsPipes.Tables("din").Select("dinnumber = '" & cboPipeSize.Text & "'")
            cboPipeUnits.Text = "mm"
        End If
        If drRows.Length > 0 Then txtInsideDiameter.Text = CStr(drRows(0)("insidediameter"))
    End Sub

    Private Sub ShowFluidProperties()
        Dim iIndex As Integer
        Dim cConditions() As clsProcessCondition = Conditions()
        For iIndex = 0 To 2
            ' The format "0.0##" shows at least one and at most three decimals, so 62.4 shows as
            ' "62.4" and 0.99987 as "1.0"; the unit follows after a space.
            txtDensitys(iIndex).Text = Format(cConditions(iIndex).DensityValue, "0.0##") & " " & cConditions(iIndex).DensityUnit
            txtViscositys(iIndex).Text = Format(cConditions(iIndex).ViscosityValue, "0.0##") & " " & cConditions(iIndex).ViscosityUnit
        Next
    End Sub

    ''' <summary>
    ''' Takes the fields into cApplication and the other fluid's own properties.
    ''' </summary>
    Private Sub TakeFields()

        Dim iIndex As Integer
        Dim cConditions() As clsProcessCondition = Conditions()

        With cApplication
            .ApplicationName = txtApplicationName.Text
            .ApplicationFluidType = cboFluidType.Text
            .ApplicationFluid = cboFluid.Text
            .FlowRateType = CType(cboFlowRateType.SelectedIndex, FlowRateTypes)
            .cPipeData.ApplicationPipeType = cboPipeType.Text
            ' Fields that do not apply to the pipe type are stored as "", so a DIN application
            ' keeps no OD or schedule and an ANSI one keeps no DIN number.
            .cPipeData.ApplicationPipeOD = If(cboPipeType.Text = "ANSI Pipe", cboPipeSize.Text, "")
            .cPipeData.ApplicationPipeSchedule = If(cboPipeType.Text = "ANSI Pipe", cboPipeSchedule.Text, "")
            .cPipeData.DIN_Number = If(cboPipeType.Text = "DIN Pipe", cboPipeSize.Text, "")
            ' Val reads only the leading number and gives 0 when the text starts with none: "2.5
            ' in" gives 2.5 and "abc" gives 0. A bad entry therefore becomes 0 without any error.
            .cPipeData.PipeInsideDiameter = Val(txtInsideDiameter.Text)
            .cPipeData.ApplicationPipeUnits = cboPipeUnits.Text
        End With
        ' All three conditions take the same unit and time from the shared unit boxes.
        For iIndex = 0 To 2
            With cConditions(iIndex)
                .FlowRateValue = Val(txtFlows(iIndex).Text)
                .FlowRateUnit = cboFlowUnit.Text
                .FlowRateTime = cboFlowTime.Text
                .TemperatureValue = Val(txtTemperatures(iIndex).Text)
                .TemperatureUnit = cboTemperatureUnit.Text
                .PressureValue = Val(txtPressures(iIndex).Text)
                .PressureUnit = cboPressureUnit.Text
            End With
        Next
        ' The fluid's own properties are written back only for their own fluid type, so switching
        ' type leaves the other type's values untouched.
        If cboFluidType.Text = "Other Gas" Then
            GetOtherGasViscosity = Val(txtProperty1.Text)
            GetOtherGasCompressibility = Val(txtProperty2.Text)
            GetOtherGasSpecificGravity = Val(txtProperty3.Text)
        ElseIf cboFluidType.Text = "Other Liquid" Then
            GetOtherLiquidDensity = Val(txtProperty1.Text)
            GetOtherLiquidViscosity = Val(txtProperty2.Text)
        End If

    End Sub

    ''' <summary>
    ''' Takes the fields into cApplication, works out the fluid's density and viscosity at each
    ''' condition, and sizes and lists the meters that fit: the in-line meters of GetInlineMeter and
    ''' one insertion meter on the pipe.
    ''' </summary>
    Public Sub UpdateCalculatedData()

        Dim cMeter As clsSizedMeters

        ' The fields are taken first, so the calculation works on what is shown and not on the
        ' last stored values.
        TakeFields()
        ' For Liquified Gas, the chosen fluid's properties are loaded before
        ' CalculateFluidProperties runs, using a fresh fluids connection on each call.
        If cApplication.ApplicationFluidType = "Liquified Gas" Then
            Dim oledbcnFluids As New OleDb.OleDbConnection(My.Settings.fluidsConnectionString)
            SetupLiquifiedGasProperties(oledbcnFluids, New OleDb.OleDbDataAdapter("", oledbcnFluids), cApplication.ApplicationFluid)
        End If
        CalculateFluidProperties()
        ' Shows the density and viscosity that were just calculated for each condition.
        ShowFluidProperties()

        'Size the meters that fit the pipe.
        '----------------------------------
        colSizedMeters = New Collection
        GetInlineMeter(oledbcnMeters, oledbdaMeters)
        cMeter = New clsSizedMeters("MODEL_M23")
        With cApplication.cPipeData
            ' Named as cboM22ParentModelNumber_SelectedIndexChanged names an insertion meter.
            If .ApplicationPipeType = "ANSI Pipe" Then
                ' The size name depends on the pipe type. ANSI shows the OD text; DIN number 50
                ' becomes "DN 50"; Other with 4.026 and "in" becomes "4.026 in".
                cMeter.cMeterM23.MeterSizeName = .ApplicationPipeOD
            ElseIf .ApplicationPipeType = "DIN Pipe" Then
                cMeter.cMeterM23.MeterSizeName = "DN " & .DIN_Number
            Else
                cMeter.cMeterM23.MeterSizeName = .PipeInsideDiameter & " " & .ApplicationPipeUnits
            End If
            ' The insertion meter's bore is the pipe's own inside diameter, kept in the pipe's
            ' units.
            cMeter.cMeterM23.MeterInsideDiameter = .PipeInsideDiameter
            cMeter.cMeterM23.MeterInsideDiameterUnit = .ApplicationPipeUnits
        End With
        colSizedMeters.Add(cMeter)

        ' The grid is cleared and rebuilt in collection order, which keeps row i paired with item
        ' i + 1.
        dgvSizedMeters.Rows.Clear()
        For Each cMeter In colSizedMeters
            ' SizeMeter fills the results and warnings that the row below reads, so it must run
            ' before the row is added.
            SizeMeter(cMeter)
            With cMeter
                ' The values follow the column order set in InitializeComponent.
                ' ApplicationWarning goes to Usable Meter. Only non-empty warnings are joined, so
                ' two warnings A and B give "A; B" and none gives an empty cell.
                dgvSizedMeters.Rows.Add(If(.MeterType = "MODEL_M22", "In-line", "Insertion"), _
                    If(.MeterType = "MODEL_M22", .cMeterM22.MeterSizeName, .cMeterM23.MeterSizeName), .ApplicationWarning, _
                    Format(.MeterMinimumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMinimumFlowUnit, _
                    Format(.MeterMaximumFlow, cDefaults.VolumeDisplayDigitsFormat) & " " & .MeterMaximumFlowUnit, _
                    Format(.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & .PressureDropUnits, _
                    Format(.MinimumReynolds, cDefaults.UnitlessDisplayDigitsFormat), _
                    Format(.MaximumReynolds, cDefaults.UnitlessDisplayDigitsFormat), _
                    Format(.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MinimumVelocityUnit, _
                    Format(.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .NominalVelocityUnit, _
                    Format(.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MaximumVelocityUnit, _
                    String.Join("; ", Array.FindAll(New String() {.MinFlowWarning, .MaxFlowWarning, .PressureDropWarning, _
                        .MinReyWarning, .MaxReyWarning, .MinVelocityWarning, .NomVelocityWarning, .MaxVelocityWarning}, _
                        Function(sWarning As String) sWarning <> "")))
            End With
        Next

    End Sub

    ''' <summary>
    ''' Shows frmChangeUnits, then the application again in the chosen units.
    ''' </summary>
    Public Sub UpdateUserUnits()

        Dim fmChangeUnits As New frmChangeUnits
        Dim cCondition As clsProcessCondition
        Dim sFlowUnit As String

        ' The units used below are read from cDefaults, so the user's choices need to be in
        ' cDefaults by the time the dialog closes.
        fmChangeUnits.ShowDialog()
        fmChangeUnits.Dispose()
        ' The fields are taken first so the conversion starts from what is shown.
        TakeFields()
        sFlowUnit = If(cApplication.FlowRateType = FlowRateTypes.MASSFLOW, cDefaults.FlowMassUnit, cDefaults.FlowVolumeUnit)
        For Each cCondition In Conditions()
            With cCondition
                ' The amount is converted to the new mass or volume unit, then multiplied by the
                ' number of old time units in one new time unit. For example, 60 gal/min to gal/hr
                ' gives 60 × 60 = 3600.
                .FlowRateValue = ConvertUnit(If(cApplication.FlowRateType = FlowRateTypes.MASSFLOW, "mass", "volume"), _
                    .FlowRateValue, .FlowRateUnit, sFlowUnit) * ConvertUnit("time", 1.0, cDefaults.FlowTimeUnit, .FlowRateTime)
                .FlowRateUnit = sFlowUnit
                .FlowRateTime = cDefaults.FlowTimeUnit
                ' Each converted value is stored before its unit is overwritten, because the
                ' condition passed to the converter still carries the old unit at that point.
                .TemperatureValue = ConvertTemperatureTo(cDefaults.TemperatureUnit, cCondition)
                .TemperatureUnit = cDefaults.TemperatureUnit
                .PressureValue = ConvertPressureTo(cDefaults.PressureUnit, cCondition)
                .PressureUnit = cDefaults.PressureUnit
            End With
        Next
        ' The fields are refilled in the new units and then recalculated, so the grid shows the
        ' converted results.
        UpdateFormWithApp()
        UpdateCalculatedData()

    End Sub

    ''' <summary>
    ''' Any edit marks the application as changed and enables the store commands.
    ''' </summary>
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            txtApplicationName.TextChanged, cboFluid.TextChanged, txtProperty1.TextChanged, txtProperty2.TextChanged, _
            txtProperty3.TextChanged, cboPipeUnits.SelectedIndexChanged, txtInsideDiameter.TextChanged, _
            txtFlowMin.TextChanged, txtFlowNom.TextChanged, txtFlowMax.TextChanged, cboFlowUnit.SelectedIndexChanged, _
            cboFlowTime.SelectedIndexChanged, txtTemperatureMin.TextChanged, txtTemperatureNom.TextChanged, _
            txtTemperatureMax.TextChanged, cboTemperatureUnit.SelectedIndexChanged, txtPressureMin.TextChanged, _
            txtPressureNom.TextChanged, txtPressureMax.TextChanged, cboPressureUnit.SelectedIndexChanged
        ' While bLoading is set, the change comes from code filling the fields and not from the
        ' user.
        If bLoading Then Exit Sub
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ' Buttons(6) is tbStore.
        ToolBar1.Buttons(6).Enabled = True
    End Sub

    Private Sub cboFluidType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFluidType.SelectedIndexChanged
        If bLoading Then Exit Sub
        ShowFluidFields()
        ' Selects the first fluid of the new list, so Water selects "Water". Other Gas and Other
        ' Liquid have no list, so the fluid is blanked.
        If cboFluid.Items.Count > 0 Then cboFluid.SelectedIndex = 0 Else cboFluid.Text = ""
        Field_Changed(sender, e)
    End Sub

    Private Sub cboFlowRateType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFlowRateType.SelectedIndexChanged
        If bLoading Then Exit Sub
        ShowFlowUnits()
        ' Picks the first unit of the newly filled mass or volume list, so the unit always belongs
        ' to the chosen flow rate type.
        cboFlowUnit.SelectedIndex = 0
        Field_Changed(sender, e)
    End Sub

    Private Sub cboPipeType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPipeType.SelectedIndexChanged
        If bLoading Then Exit Sub
        ShowPipeFields()
        Field_Changed(sender, e)
    End Sub

    Private Sub cboPipeSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            cboPipeSize.SelectedIndexChanged, cboPipeSchedule.SelectedIndexChanged
        If bLoading Then Exit Sub
        ' A change of size or schedule looks up the matching inside diameter.
        ShowPipeInsideDiameter()
        Field_Changed(sender, e)
    End Sub

#End Region

#Region "Commands"

    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        ' A calculation failure is shown in a message box instead of ending the program.
        Try
            UpdateCalculatedData()
        Catch ex As Exception
            MsgBox("The application could not be calculated." & Chr(13) & ex.Message, MsgBoxStyle.Critical, "Calculation Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmSpecifyMeter on the chosen sized meter as a new specified meter with the default
    ''' features, the meter's size and its accessories.
    ''' </summary>
    Private Sub btnSpecify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecify.Click

        Dim cSized As clsSizedMeters
        Dim cMeter As New clsSpecifiedMeter
        Dim fmSpecify As frmSpecifyMeter

        ' There is no current row until a calculation has filled the grid.
        If dgvSizedMeters.CurrentRow Is Nothing Then
            MsgBox("Calculate the application and choose a sized meter first.", MsgBoxStyle.Information, "Specify Meter")
            Exit Sub
        End If
        ' One is added because grid row 0 is collection item 1.
        cSized = CType(colSizedMeters(dgvSizedMeters.CurrentRow.Index + 1), clsSizedMeters)
        fmSpecify = New frmSpecifyMeter(Me)
        cMeter.ParentNumber = If(cSized.MeterType = "MODEL_M22", InlineModel, InsertionModel)
        fmSpecify.SetupSpecifiedMeter(cMeter)
        ' Only the in-line meter gets its size, model code and flange set here. The insertion
        ' meter's size is already in cSized, which CopySelectedMeterData passes on.
        If cSized.MeterType = "MODEL_M22" Then
            fmSpecify.UpdateM22TextBoxes()
            fmSpecify.SetupMeterSize(cSized.cMeterM22.MeterSizeName)
            fmSpecify.UpdateModelCode()
            fmSpecify.SetupMeterFlange()
        Else
            fmSpecify.UpdateM23TextBoxes()
        End If
        fmSpecify.SetupMeterAccessories(cSized.MeterType)
        fmSpecify.CopySelectedMeterData(cSized)
        fmSpecify.AddToCollection()
        ShowSpecifyMeter(fmSpecify)

    End Sub

    ''' <summary>
    ''' Opens frmSpecifyMeter on the application's specified meters, the first one shown.
    ''' </summary>
    Private Sub btnSpecifiedMeters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpecifiedMeters.Click

        Dim fmSpecify As frmSpecifyMeter
        Dim cMeter As clsSpecifiedMeter
        Dim bChanged As Boolean

        ' An empty collection is refused the same way as a missing one.
        If colSpecifiedMeters Is Nothing OrElse colSpecifiedMeters.Count = 0 Then
            MsgBox("No meter has been specified for this application.", MsgBoxStyle.Information, "Specified Meters")
            Exit Sub
        End If
        fmSpecify = New frmSpecifyMeter(Me)
        For Each cMeter In colSpecifiedMeters
            fmSpecify.RemoveAvailableAccessories(cMeter)
        Next
        ' SetupSpecifiedMeter loads the meter as unchanged; the main window's own edits stay marked.
        bChanged = bApplicationChangesMade
        ' Item 1 is the first meter, because a Collection counts from 1.
        fmSpecify.SetupSpecifiedMeter(CType(colSpecifiedMeters(1), clsSpecifiedMeter))
        bApplicationChangesMade = bChanged
        ShowSpecifyMeter(fmSpecify)

    End Sub

    ''' <summary>
    ''' Shows frmSpecifyMeter, then the name that a store there asked for; when it closed after
    ''' loading an application from the database, shows that application and its stored meters.
    ''' </summary>
    Private Sub ShowSpecifyMeter(ByVal fmSpecify As frmSpecifyMeter)
        ' The dialog is modal, so the lines below run after it closes and can read the changes
        ' flag and the name that it may have set.
        fmSpecify.ShowDialog()
        ShowApplicationName()
        btnDatabaseStore.Enabled = bApplicationChangesMade
        ToolBar1.Buttons(6).Enabled = bApplicationChangesMade
        ' The load button's DialogResult is read as the sign that a load happened. That check
        ' needs the dialog still alive, so Dispose comes after it.
        If fmSpecify.btnDatabaseLoad.DialogResult = DialogResult.OK Then
            ShowLoadedApplication()
        End If
        fmSpecify.Dispose()
    End Sub

    Private Sub ShowLoadedApplication()
        ' Meters are loaded first, then the form is refilled and recalculated. The changes flag is
        ' cleared last, so a freshly loaded application counts as unchanged.
        LoadSpecifiedMeters(oledbcnNewApps, oledbdaNewApps)
        UpdateFormWithApp()
        UpdateCalculatedData()
        bApplicationChangesMade = False
        btnDatabaseStore.Enabled = False
        ToolBar1.Buttons(6).Enabled = False
    End Sub

    Private Sub btnDatabaseStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseStore.Click
        StoreApplication()
    End Sub

    ''' <summary>
    ''' Stores the application through frmSpecifyMeter's own store, which asks for a name and a
    ''' customer where they are missing.
    ''' </summary>
    Private Sub StoreApplication()
        Dim fmSpecify As New frmSpecifyMeter(Me)
        ' The fields are taken first so that what is stored is what the form shows.
        TakeFields()
        fmSpecify.StoreToDatabase()
        fmSpecify.Dispose()
        ShowApplicationName()
        ' When the flag is still set after the store, the store commands stay enabled.
        If Not bApplicationChangesMade Then
            btnDatabaseStore.Enabled = False
            ToolBar1.Buttons(6).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The name asked for by a store is shown, not taken as an edit.
    ''' </summary>
    Private Sub ShowApplicationName()
        bLoading = True
        ' Without bLoading, setting the text would raise TextChanged and mark the application
        ' changed again.
        txtApplicationName.Text = cApplication.ApplicationName
        bLoading = False
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Dim fmSpecify As frmSpecifyMeter

        ' Commands are chosen by Tag, not by button text: Save's tag is SaveFile, and Load and
        ' Store carry DatabaseLoad and DatabaseStore.
        Select Case CStr(e.Button.Tag)
            Case "New"
                ' The global objects are replaced with fresh ones. Conditions() reads cApplication
                ' on every call, so the form picks up the new objects, and the grid is cleared to
                ' match the empty colSizedMeters.
                cApplication = New clsApplicationInfo
                cCustomer = New clsCustomer
                colSizedMeters = New Collection
                colSpecifiedMeters = New Collection
                UpdateFormWithApp()
                dgvSizedMeters.Rows.Clear()
                bApplicationChangesMade = False
                btnDatabaseStore.Enabled = False
                ToolBar1.Buttons(6).Enabled = False
            Case "Open"
                If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    Try
                        ' Loading, showing and calculating share one Try, so a failure in any of
                        ' them is reported in one message.
                        LoadApplicationData(OpenFileDialog1.FileName)
                        UpdateFormWithApp()
                        UpdateCalculatedData()
                    Catch ex As Exception
                        MsgBox("The file could not be opened." & Chr(13) & ex.Message, MsgBoxStyle.Critical, "Open Error")
                    End Try
                End If
            Case "SaveFile"
                If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    ' The fields are taken first so that the file holds what the form shows.
                    TakeFields()
                    StoreApplicationData(SaveFileDialog1.FileName)
                End If
            Case "DatabaseLoad"
                fmSpecify = New frmSpecifyMeter(Me)
                ' The form is refreshed only when the load reports success.
                If fmSpecify.LoadApplicationFromDatabase() Then ShowLoadedApplication()
                fmSpecify.Dispose()
            Case "DatabaseStore"
                StoreApplication()
            Case "Customer"
                ShowCustomerInformation(0)
                ' The store commands follow the changes flag, which the customer dialog may have
                ' set.
                btnDatabaseStore.Enabled = bApplicationChangesMade
                ToolBar1.Buttons(6).Enabled = bApplicationChangesMade
        End Select

    End Sub

    ''' <summary>
    ''' Enabled by modMain.CheckStartup after a .vta file loads: fires once and opens that
    ''' application's meters.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is disabled first so it fires only once. Timer ticks continue while the modal
        ' dialog that btnSpecifiedMeters_Click opens is showing, so otherwise further dialogs
        ' would open.
        Timer1.Enabled = False
        btnSpecifiedMeters_Click(btnSpecifiedMeters, e)
    End Sub

#End Region

End Class
