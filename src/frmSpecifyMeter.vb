Imports System.Data.OleDb

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' This grid is a DataGridView, while the accessory grids below use the older DataGrid. Column
    ''' and style setup differs between the two, so code for one does not carry over to the other.
    ''' </summary>
    Friend WithEvents dgvSelectedMeter As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' These three columns set the cell order for every row added to dgvSelectedMeter: Parameter,
    ''' then Selected Meter, then Warnings. Column headers are hidden, so the HeaderText values
    ''' never show. Column1 and Column2 keep set widths of 190 and 150 pixels. Column3 fills what is
    ''' left, roughly 588 - 190 - 150 = 248 pixels, less the grid border and any scroll bar.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The MainMenu and its MenuItems appear only once the menu is assigned to the form's Menu
    ''' property.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' The constructor sets this once from its argument and does not check it for Nothing, so
    ''' members that use it rely on the caller having passed a real form.
    ''' </summary>
    Private fmApplicationForm As frmApplication
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The order matters: first the base Form constructor, then InitializeComponent, which creates
    ''' every control, adapter and connection, then the owner reference, then the five setup calls.
    ''' Any of those calls can therefore use the controls, the adapters and fmApplicationForm. None
    ''' of them may move above InitializeComponent, or it would meet fields that are still Nothing.
    ''' An exception thrown by a setup call propagates out of New, so the caller never receives the
    ''' form.
    ''' </summary>
    Public Sub New(ByVal fmApplication As frmApplication)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        fmApplicationForm = fmApplication
        SetupAccessoriesDataset()
        ' The two Get calls run before the two Update calls, and within each pair the M22 call
        ' comes before the M23 call, so a later call can rely on anything an earlier one has set
        ' up.
        GetModelM22Information()
        GetModelM23Information()
        UpdateM22ComboBoxes()
        UpdateM23ComboBoxes()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False when the finalizer runs, when
        ' managed objects must not be touched. The container holds only what InitializeComponent
        ' created with Me.components, which is the main menu and the image list. The OleDb
        ' adapters, commands and connections and SaveFileDialog1 were created without it, so this
        ' block does not dispose them.
        If disposing Then
            ' components stays Nothing if InitializeComponent never ran its first line, and this
            ' check keeps disposal from throwing in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' With disposing True, the base Form disposes the controls in its Controls collection and
        ' their children, which covers the tab pages, group boxes and grids.
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim iImage As Integer

        Me.components = New System.ComponentModel.Container
        Me.dgvSelectedMeter = New DataGridView
        Me.Column1 = New DataGridViewTextBoxColumn
        Me.Column2 = New DataGridViewTextBoxColumn
        Me.Column3 = New DataGridViewTextBoxColumn
        Me.MainMenu1 = New MainMenu(Me.components)
        Me.MenuItem1 = New MenuItem
        Me.ToolBar1 = New ToolBar
        Me.ToolBarButton1 = New ToolBarButton
        Me.tbNew = New ToolBarButton
        Me.tbOpen = New ToolBarButton
        Me.tbSave = New ToolBarButton
        Me.ToolBarButton2 = New ToolBarButton
        Me.tbLoad = New ToolBarButton
        Me.tbStore = New ToolBarButton
        Me.ToolBarButton3 = New ToolBarButton
        Me.tbPrint = New ToolBarButton
        Me.ImageList1 = New ImageList(Me.components)
        Me.tbPrintPreview = New ToolBarButton
        Me.ToolBarButton4 = New ToolBarButton
        Me.tbCut = New ToolBarButton
        Me.tbCopy = New ToolBarButton
        Me.tbPaste = New ToolBarButton
        Me.ToolBarButton5 = New ToolBarButton
        Me.tbHelp = New ToolBarButton
        Me.MenuItem2 = New MenuItem
        Me.MenuItem3 = New MenuItem
        Me.MenuItem4 = New MenuItem
        Me.MenuItem5 = New MenuItem
        Me.MenuItem6 = New MenuItem
        Me.MenuItem7 = New MenuItem
        Me.MenuItem9 = New MenuItem
        Me.MenuItem10 = New MenuItem
        Me.MenuItem13 = New MenuItem
        Me.MenuItem16 = New MenuItem
        Me.MenuItem23 = New MenuItem
        Me.MenuItem24 = New MenuItem
        Me.MenuItem28 = New MenuItem
        Me.MenuItem29 = New MenuItem
        Me.MenuItem31 = New MenuItem
        Me.mnuAbout = New MenuItem
        Me.TabControl1 = New TabControl
        Me.tpModelCode = New TabPage
        Me.tpAccessories = New TabPage
        Me.tpSizing = New TabPage
        Me.btnDatabaseLoad = New Button
        Me.btnDatabaseStore = New Button
        Me.btnCustomer = New Button
        Me.btnPrintSizing = New Button
        Me.btnClose = New Button
        Me.StatusBar1 = New StatusBar
        Me.sbpWarnings = New StatusBarPanel
        Me.sbpDate = New StatusBarPanel
        Me.btnPrevious = New Button
        Me.btnNext = New Button
        Me.btnDelete = New Button
        Me.cbDoNotPrintMeter = New CheckBox
        Me.lblModelCode = New Label
        Me.txtM23ProcessConnection = New TextBox
        Me.cboM23ProcessConnection = New ComboBox
        Me.lblM23ProcessConnection = New Label
        Me.txtM23PressureTransducer = New TextBox
        Me.cboM23PressureTransducer = New ComboBox
        Me.lblM23PressureTransducer = New Label
        Me.txtM23ProcessTemperature = New TextBox
        Me.cboM23ProcessTemperature = New ComboBox
        Me.lblM23ProcessTemperature = New Label
        Me.txtM23OutputSignal = New TextBox
        Me.cboM23OutputSignal = New ComboBox
        Me.lblM23OutputSignal = New Label
        Me.txtM23InputPower = New TextBox
        Me.cboM23InputPower = New ComboBox
        Me.lblM23InputPower = New Label
        Me.txtM23ElectronicsMounting = New TextBox
        Me.cboM23ElectronicsMounting = New ComboBox
        Me.lblM23ElectronicsMounting = New Label
        Me.txtM23ProbeLength = New TextBox
        Me.cboM23ProbeLength = New ComboBox
        Me.lblM23ProbeLength = New Label
        Me.txtM23ProcessFluid = New TextBox
        Me.cboM23ProcessFluid = New ComboBox
        Me.lblM23ProcessFluid = New Label
        Me.txtM23ParentModelNumber = New TextBox
        Me.cboM23ParentModelNumber = New ComboBox
        Me.lblM23ParentModelNumber = New Label
        Me.lblM23TagNumber = New Label
        Me.txtM23TagNumber = New TextBox
        Me.txtM23DisplayOption = New TextBox
        Me.lblM23DisplayOption = New Label
        Me.cboM23DisplayOption = New ComboBox
        Me.cboM22DisplayOption = New ComboBox
        Me.txtM22DisplayOption = New TextBox
        Me.lblM22DisplayOption = New Label
        Me.txtM22PressureTransducer = New TextBox
        Me.cboM22PressureTransducer = New ComboBox
        Me.lblM22PressureTransducer = New Label
        Me.txtM22ProcessTemperature = New TextBox
        Me.cboM22ProcessTemperature = New ComboBox
        Me.lblM22ProcessTemperature = New Label
        Me.txtM22OutputSignal = New TextBox
        Me.cboM22OutputSignal = New ComboBox
        Me.lblM22OutputSignal = New Label
        Me.txtM22InputPower = New TextBox
        Me.cboM22InputPower = New ComboBox
        Me.lblM22InputPower = New Label
        Me.txtM22ElectronicsMountingM22 = New TextBox
        Me.cboM22ElectronicsMounting = New ComboBox
        Me.lblM22ElectronicsMounting = New Label
        Me.txtM22Flange = New TextBox
        Me.cboM22Flange = New ComboBox
        Me.lblM22Flange = New Label
        Me.txtM22ProcessFluid = New TextBox
        Me.cboM22ProcessFluid = New ComboBox
        Me.lblM22ProcessFluid = New Label
        Me.txtM22ParentModelNumber = New TextBox
        Me.cboM22ParentModelNumber = New ComboBox
        Me.lblM22ParentNumber = New Label
        Me.lblM22TagNumber = New Label
        Me.txtM22TagNumber = New TextBox
        Me.txtM22MeterSize = New TextBox
        Me.cboM22Size = New ComboBox
        Me.cboM22Material = New ComboBox
        Me.lblM22MaterialSize = New Label
        Me.GroupBox3 = New GroupBox
        Me.GroupBox4 = New GroupBox
        Me.btnAdd = New Button
        Me.Label1 = New Label
        Me.gbModelM23 = New GroupBox
        Me.gbModelM22 = New GroupBox
        Me.OleDbDaModelM22Features = New OleDbDataAdapter
        Me.OleDbSelectCommand1 = New OleDbCommand
        Me.OleDbInsertCommand1 = New OleDbCommand
        Me.OleDbUpdateCommand1 = New OleDbCommand
        Me.OleDbDeleteCommand1 = New OleDbCommand
        Me.OleDbConMeters = New OleDbConnection
        Me.OleDbDaModelM23Features = New OleDbDataAdapter
        Me.OleDbSelectCommand2 = New OleDbCommand
        Me.OleDbInsertCommand2 = New OleDbCommand
        Me.OleDbUpdateCommand2 = New OleDbCommand
        Me.OleDbDeleteCommand2 = New OleDbCommand
        Me.OleDbConMeterAccessories = New OleDbConnection
        Me.OleDbDaMeterAccessories = New OleDbDataAdapter
        Me.OleDbSelectCommand3 = New OleDbCommand
        Me.btnRemoveAll = New Button
        Me.btnRemoveItem = New Button
        Me.btnDecrement = New Button
        Me.btnIncrement = New Button
        Me.tpWarnings = New TabPage
        Me.tpNotes = New TabPage
        Me.txtSpecifiedMeterWarnings = New TextBox
        Me.OleDbDaInline = New OleDbDataAdapter
        Me.OleDbSelectCommand4 = New OleDbCommand
        Me.OleDbInsertCommand3 = New OleDbCommand
        Me.OleDbUpdateCommand3 = New OleDbCommand
        Me.OleDbDeleteCommand3 = New OleDbCommand
        Me.gbNotes = New GroupBox
        Me.Label2 = New Label
        Me.txtSpecialNotes = New TextBox
        Me.txtSerialNumber = New TextBox
        Me.OleDbConNewAppUpdate = New OleDbConnection
        Me.OleDbConNewApps = New OleDbConnection
        Me.OleDbDaApplication = New OleDbDataAdapter
        Me.OleDbDeleteCommand6 = New OleDbCommand
        Me.OleDbInsertCommand6 = New OleDbCommand
        Me.OleDbSelectCommand6 = New OleDbCommand
        Me.OleDbUpdateCommand6 = New OleDbCommand
        Me.OleDbDaNewApps = New OleDbDataAdapter
        Me.OleDbInsertCommand5 = New OleDbCommand
        Me.OleDbSelectCommand5 = New OleDbCommand
        Me.OleDbDaOtherLiquids = New OleDbDataAdapter
        Me.OleDbDeleteCommand8 = New OleDbCommand
        Me.OleDbInsertCommand8 = New OleDbCommand
        Me.OleDbSelectCommand8 = New OleDbCommand
        Me.OleDbUpdateCommand8 = New OleDbCommand
        Me.dgSelectedAccessories = New DataGrid
        Me.DataGridTableStyle1 = New DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New DataGridTextBoxColumn
        Me.dgAvailableAccessories = New DataGrid
        Me.DataGridTableStyle2 = New DataGridTableStyle
        Me.DataGridTextBoxColumn4 = New DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New DataGridTextBoxColumn
        Me.OleDbDaAppPipes = New OleDbDataAdapter
        Me.OleDbDeleteCommand5 = New OleDbCommand
        Me.OleDbInsertCommand9 = New OleDbCommand
        Me.OleDbSelectCommand9 = New OleDbCommand
        Me.OleDbUpdateCommand5 = New OleDbCommand
        Me.OleDbDaProcessParams = New OleDbDataAdapter
        Me.OleDbDeleteCommand10 = New OleDbCommand
        Me.OleDbInsertCommand10 = New OleDbCommand
        Me.OleDbSelectCommand10 = New OleDbCommand
        Me.OleDbUpdateCommand10 = New OleDbCommand
        Me.OleDbDaFluids = New OleDbDataAdapter
        Me.OleDbCommand1 = New OleDbCommand
        Me.OleDbCommand2 = New OleDbCommand
        Me.OleDbCommand3 = New OleDbCommand
        Me.OleDbCommand4 = New OleDbCommand
        Me.OleDbDaOtherGas = New OleDbDataAdapter
        Me.OleDbDeleteCommand7 = New OleDbCommand
        Me.OleDbInsertCommand7 = New OleDbCommand
        Me.OleDbSelectCommand7 = New OleDbCommand
        Me.OleDbUpdateCommand7 = New OleDbCommand
        Me.OleDbDaSpecMeters = New OleDbDataAdapter
        Me.OleDbDaAccessories = New OleDbDataAdapter
        Me.OleDbSelectCommand12 = New OleDbCommand
        Me.OleDbInsertCommand11 = New OleDbCommand
        Me.OleDbUpdateCommand9 = New OleDbCommand
        Me.OleDbDeleteCommand9 = New OleDbCommand
        Me.OleDbSelectCommand11 = New OleDbCommand
        Me.OleDbInsertCommand4 = New OleDbCommand
        Me.OleDbUpdateCommand4 = New OleDbCommand
        Me.OleDbDeleteCommand4 = New OleDbCommand
        Me.mnuPrintPreview = New MenuItem
        Me.mnuPrint = New MenuItem
        Me.MenuItem12 = New MenuItem
        Me.MenuItem14 = New MenuItem
        Me.mnuQuoteEmail = New MenuItem
        Me.mnuSaveToFile = New MenuItem
        Me.SaveFileDialog1 = New SaveFileDialog
        Me.MenuItem8 = New MenuItem
        Me.mnuPrintHeader = New MenuItem
        Me.mnuSizingHelp = New MenuItem
        Me.mnuCut = New MenuItem
        Me.mnuCopy = New MenuItem
        Me.mnuPaste = New MenuItem
        Me.mnuStoreToDatabase = New MenuItem
        Me.mnuOptions = New MenuItem
        Me.MenuItem11 = New MenuItem
        Me.mnuChangeUnits = New MenuItem
        Me.mnuClose = New MenuItem
        Me.OleDbDaLiquifiedGas = New OleDbDataAdapter
        Me.OleDbSelectCommand13 = New OleDbCommand
        Me.OleDbInsertCommand12 = New OleDbCommand
        Me.OleDbUpdateCommand11 = New OleDbCommand
        Me.OleDbDeleteCommand11 = New OleDbCommand
        Me.txtM22Material = New TextBox
        Me.TabControl1.SuspendLayout()
        Me.tpModelCode.SuspendLayout()
        Me.gbModelM22.SuspendLayout()
        Me.gbModelM23.SuspendLayout()
        Me.tpAccessories.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tpSizing.SuspendLayout()
        Me.tpWarnings.SuspendLayout()
        Me.tpNotes.SuspendLayout()
        Me.gbNotes.SuspendLayout()
        CType(Me.dgvSelectedMeter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAvailableAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSelectedAccessories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpWarnings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'ImageList1: blank placeholder images, as no toolbar art ships
        For iImage = 1 To 21
            Me.ImageList1.Images.Add(New Bitmap(16, 16))
        Next
        'lblModelCode
        Me.lblModelCode.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        Me.lblModelCode.Location = New Point(8, 48)
        Me.lblModelCode.Size = New Size(736, 20)
        Me.lblModelCode.Text = "Model Code: "
        'TabControl1
        Me.TabControl1.Controls.AddRange(New Control() {Me.tpModelCode, Me.tpAccessories, Me.tpSizing, _
            Me.tpWarnings, Me.tpNotes})
        Me.TabControl1.Location = New Point(8, 72)
        Me.TabControl1.Size = New Size(608, 444)
        Me.TabControl1.TabIndex = 0
        'tpModelCode
        Me.tpModelCode.Controls.AddRange(New Control() {Me.gbModelM22, Me.gbModelM23})
        Me.tpModelCode.Text = "Model Code"
        'gbModelM22
        Me.gbModelM22.Controls.AddRange(New Control() {Me.lblM22TagNumber, Me.txtM22TagNumber, _
            Me.lblM22ParentNumber, Me.cboM22ParentModelNumber, Me.txtM22ParentModelNumber, _
            Me.lblM22ProcessFluid, Me.cboM22ProcessFluid, Me.txtM22ProcessFluid, Me.lblM22MaterialSize, _
            Me.cboM22Size, Me.cboM22Material, Me.txtM22MeterSize, Me.txtM22Material, Me.lblM22Flange, _
            Me.cboM22Flange, Me.txtM22Flange, Me.lblM22ElectronicsMounting, Me.cboM22ElectronicsMounting, _
            Me.txtM22ElectronicsMountingM22, Me.lblM22DisplayOption, Me.cboM22DisplayOption, _
            Me.txtM22DisplayOption, Me.lblM22InputPower, Me.cboM22InputPower, Me.txtM22InputPower, _
            Me.lblM22OutputSignal, Me.cboM22OutputSignal, Me.txtM22OutputSignal, Me.lblM22ProcessTemperature, _
            Me.cboM22ProcessTemperature, Me.txtM22ProcessTemperature, Me.lblM22PressureTransducer, _
            Me.cboM22PressureTransducer, Me.txtM22PressureTransducer})
        Me.gbModelM22.Location = New Point(6, 6)
        Me.gbModelM22.Size = New Size(588, 404)
        Me.gbModelM22.TabIndex = 0
        Me.gbModelM22.TabStop = False
        Me.gbModelM22.Text = "Model M22"
        'lblM22TagNumber
        Me.lblM22TagNumber.Location = New Point(12, 23)
        Me.lblM22TagNumber.Size = New Size(150, 20)
        Me.lblM22TagNumber.Text = "Tag Number"
        'txtM22TagNumber
        Me.txtM22TagNumber.Location = New Point(164, 20)
        Me.txtM22TagNumber.Size = New Size(200, 20)
        Me.txtM22TagNumber.TabIndex = 0
        'lblM22ParentNumber
        Me.lblM22ParentNumber.Location = New Point(12, 57)
        Me.lblM22ParentNumber.Size = New Size(150, 20)
        Me.lblM22ParentNumber.Text = "Parent Model Number"
        'cboM22ParentModelNumber
        Me.cboM22ParentModelNumber.Location = New Point(164, 54)
        Me.cboM22ParentModelNumber.Size = New Size(330, 21)
        Me.cboM22ParentModelNumber.TabIndex = 1
        'txtM22ParentModelNumber
        Me.txtM22ParentModelNumber.Location = New Point(502, 54)
        Me.txtM22ParentModelNumber.ReadOnly = True
        Me.txtM22ParentModelNumber.Size = New Size(78, 20)
        Me.txtM22ParentModelNumber.TabIndex = 2
        'lblM22ProcessFluid
        Me.lblM22ProcessFluid.Location = New Point(12, 91)
        Me.lblM22ProcessFluid.Size = New Size(150, 20)
        Me.lblM22ProcessFluid.Text = "Process Fluid"
        'cboM22ProcessFluid
        Me.cboM22ProcessFluid.Location = New Point(164, 88)
        Me.cboM22ProcessFluid.Size = New Size(330, 21)
        Me.cboM22ProcessFluid.TabIndex = 3
        'txtM22ProcessFluid
        Me.txtM22ProcessFluid.Location = New Point(502, 88)
        Me.txtM22ProcessFluid.ReadOnly = True
        Me.txtM22ProcessFluid.Size = New Size(78, 20)
        Me.txtM22ProcessFluid.TabIndex = 4
        'lblM22MaterialSize
        Me.lblM22MaterialSize.Location = New Point(12, 125)
        Me.lblM22MaterialSize.Size = New Size(150, 20)
        Me.lblM22MaterialSize.Text = "Meter Size / Material"
        'cboM22Size
        Me.cboM22Size.Location = New Point(164, 122)
        Me.cboM22Size.Size = New Size(160, 21)
        Me.cboM22Size.TabIndex = 5
        'cboM22Material
        Me.cboM22Material.Location = New Point(334, 122)
        Me.cboM22Material.Size = New Size(160, 21)
        Me.cboM22Material.TabIndex = 6
        'txtM22MeterSize
        Me.txtM22MeterSize.Location = New Point(502, 122)
        Me.txtM22MeterSize.ReadOnly = True
        Me.txtM22MeterSize.Size = New Size(78, 20)
        Me.txtM22MeterSize.TabIndex = 7
        'txtM22Material
        Me.txtM22Material.Location = New Point(502, 122)
        Me.txtM22Material.ReadOnly = True
        Me.txtM22Material.Size = New Size(78, 20)
        Me.txtM22Material.TabIndex = 8
        Me.txtM22Material.Visible = False
        'lblM22Flange
        Me.lblM22Flange.Location = New Point(12, 159)
        Me.lblM22Flange.Size = New Size(150, 20)
        Me.lblM22Flange.Text = "Flange"
        'cboM22Flange
        Me.cboM22Flange.Location = New Point(164, 156)
        Me.cboM22Flange.Size = New Size(330, 21)
        Me.cboM22Flange.TabIndex = 9
        'txtM22Flange
        Me.txtM22Flange.Location = New Point(502, 156)
        Me.txtM22Flange.ReadOnly = True
        Me.txtM22Flange.Size = New Size(78, 20)
        Me.txtM22Flange.TabIndex = 10
        'lblM22ElectronicsMounting
        Me.lblM22ElectronicsMounting.Location = New Point(12, 193)
        Me.lblM22ElectronicsMounting.Size = New Size(150, 20)
        Me.lblM22ElectronicsMounting.Text = "Electronics Mounting"
        'cboM22ElectronicsMounting
        Me.cboM22ElectronicsMounting.Location = New Point(164, 190)
        Me.cboM22ElectronicsMounting.Size = New Size(330, 21)
        Me.cboM22ElectronicsMounting.TabIndex = 11
        'txtM22ElectronicsMountingM22
        Me.txtM22ElectronicsMountingM22.Location = New Point(502, 190)
        Me.txtM22ElectronicsMountingM22.Size = New Size(78, 20)
        Me.txtM22ElectronicsMountingM22.TabIndex = 12
        'lblM22DisplayOption
        Me.lblM22DisplayOption.Location = New Point(12, 227)
        Me.lblM22DisplayOption.Size = New Size(150, 20)
        Me.lblM22DisplayOption.Text = "Display Option"
        'cboM22DisplayOption
        Me.cboM22DisplayOption.Location = New Point(164, 224)
        Me.cboM22DisplayOption.Size = New Size(330, 21)
        Me.cboM22DisplayOption.TabIndex = 13
        'txtM22DisplayOption
        Me.txtM22DisplayOption.Location = New Point(502, 224)
        Me.txtM22DisplayOption.ReadOnly = True
        Me.txtM22DisplayOption.Size = New Size(78, 20)
        Me.txtM22DisplayOption.TabIndex = 14
        'lblM22InputPower
        Me.lblM22InputPower.Location = New Point(12, 261)
        Me.lblM22InputPower.Size = New Size(150, 20)
        Me.lblM22InputPower.Text = "Input Power"
        'cboM22InputPower
        Me.cboM22InputPower.Location = New Point(164, 258)
        Me.cboM22InputPower.Size = New Size(330, 21)
        Me.cboM22InputPower.TabIndex = 15
        'txtM22InputPower
        Me.txtM22InputPower.Location = New Point(502, 258)
        Me.txtM22InputPower.ReadOnly = True
        Me.txtM22InputPower.Size = New Size(78, 20)
        Me.txtM22InputPower.TabIndex = 16
        'lblM22OutputSignal
        Me.lblM22OutputSignal.Location = New Point(12, 295)
        Me.lblM22OutputSignal.Size = New Size(150, 20)
        Me.lblM22OutputSignal.Text = "Output Signal"
        'cboM22OutputSignal
        Me.cboM22OutputSignal.Location = New Point(164, 292)
        Me.cboM22OutputSignal.Size = New Size(330, 21)
        Me.cboM22OutputSignal.TabIndex = 17
        'txtM22OutputSignal
        Me.txtM22OutputSignal.Location = New Point(502, 292)
        Me.txtM22OutputSignal.ReadOnly = True
        Me.txtM22OutputSignal.Size = New Size(78, 20)
        Me.txtM22OutputSignal.TabIndex = 18
        'lblM22ProcessTemperature
        Me.lblM22ProcessTemperature.Location = New Point(12, 329)
        Me.lblM22ProcessTemperature.Size = New Size(150, 20)
        Me.lblM22ProcessTemperature.Text = "Process Temperature"
        'cboM22ProcessTemperature
        Me.cboM22ProcessTemperature.Location = New Point(164, 326)
        Me.cboM22ProcessTemperature.Size = New Size(330, 21)
        Me.cboM22ProcessTemperature.TabIndex = 19
        'txtM22ProcessTemperature
        Me.txtM22ProcessTemperature.Location = New Point(502, 326)
        Me.txtM22ProcessTemperature.ReadOnly = True
        Me.txtM22ProcessTemperature.Size = New Size(78, 20)
        Me.txtM22ProcessTemperature.TabIndex = 20
        'lblM22PressureTransducer
        Me.lblM22PressureTransducer.Location = New Point(12, 363)
        Me.lblM22PressureTransducer.Size = New Size(150, 20)
        Me.lblM22PressureTransducer.Text = "Pressure Transducer"
        'cboM22PressureTransducer
        Me.cboM22PressureTransducer.Location = New Point(164, 360)
        Me.cboM22PressureTransducer.Size = New Size(330, 21)
        Me.cboM22PressureTransducer.TabIndex = 21
        'txtM22PressureTransducer
        Me.txtM22PressureTransducer.Location = New Point(502, 360)
        Me.txtM22PressureTransducer.ReadOnly = True
        Me.txtM22PressureTransducer.Size = New Size(78, 20)
        Me.txtM22PressureTransducer.TabIndex = 22
        'gbModelM23
        Me.gbModelM23.Controls.AddRange(New Control() {Me.lblM23TagNumber, Me.txtM23TagNumber, _
            Me.lblM23ParentModelNumber, Me.cboM23ParentModelNumber, Me.txtM23ParentModelNumber, _
            Me.lblM23ProcessFluid, Me.cboM23ProcessFluid, Me.txtM23ProcessFluid, Me.lblM23ProbeLength, _
            Me.cboM23ProbeLength, Me.txtM23ProbeLength, Me.lblM23ElectronicsMounting, _
            Me.cboM23ElectronicsMounting, Me.txtM23ElectronicsMounting, Me.lblM23DisplayOption, _
            Me.cboM23DisplayOption, Me.txtM23DisplayOption, Me.lblM23InputPower, Me.cboM23InputPower, _
            Me.txtM23InputPower, Me.lblM23OutputSignal, Me.cboM23OutputSignal, Me.txtM23OutputSignal, _
            Me.lblM23ProcessTemperature, Me.cboM23ProcessTemperature, Me.txtM23ProcessTemperature, _
            Me.lblM23PressureTransducer, Me.cboM23PressureTransducer, Me.txtM23PressureTransducer, _
            Me.lblM23ProcessConnection, Me.cboM23ProcessConnection, Me.txtM23ProcessConnection})
        Me.gbModelM23.Location = New Point(6, 6)
        Me.gbModelM23.Size = New Size(588, 404)
        Me.gbModelM23.TabIndex = 1
        Me.gbModelM23.TabStop = False
        Me.gbModelM23.Text = "Model M23"
        Me.gbModelM23.Visible = False
        'lblM23TagNumber
        Me.lblM23TagNumber.Location = New Point(12, 23)
        Me.lblM23TagNumber.Size = New Size(150, 20)
        Me.lblM23TagNumber.Text = "Tag Number"
        'txtM23TagNumber
        Me.txtM23TagNumber.Location = New Point(164, 20)
        Me.txtM23TagNumber.Size = New Size(200, 20)
        Me.txtM23TagNumber.TabIndex = 0
        'lblM23ParentModelNumber
        Me.lblM23ParentModelNumber.Location = New Point(12, 57)
        Me.lblM23ParentModelNumber.Size = New Size(150, 20)
        Me.lblM23ParentModelNumber.Text = "Parent Model Number"
        'cboM23ParentModelNumber
        Me.cboM23ParentModelNumber.Location = New Point(164, 54)
        Me.cboM23ParentModelNumber.Size = New Size(330, 21)
        Me.cboM23ParentModelNumber.TabIndex = 1
        'txtM23ParentModelNumber
        Me.txtM23ParentModelNumber.Location = New Point(502, 54)
        Me.txtM23ParentModelNumber.ReadOnly = True
        Me.txtM23ParentModelNumber.Size = New Size(78, 20)
        Me.txtM23ParentModelNumber.TabIndex = 2
        'lblM23ProcessFluid
        Me.lblM23ProcessFluid.Location = New Point(12, 91)
        Me.lblM23ProcessFluid.Size = New Size(150, 20)
        Me.lblM23ProcessFluid.Text = "Process Fluid"
        'cboM23ProcessFluid
        Me.cboM23ProcessFluid.Location = New Point(164, 88)
        Me.cboM23ProcessFluid.Size = New Size(330, 21)
        Me.cboM23ProcessFluid.TabIndex = 3
        'txtM23ProcessFluid
        Me.txtM23ProcessFluid.Location = New Point(502, 88)
        Me.txtM23ProcessFluid.ReadOnly = True
        Me.txtM23ProcessFluid.Size = New Size(78, 20)
        Me.txtM23ProcessFluid.TabIndex = 4
        'lblM23ProbeLength
        Me.lblM23ProbeLength.Location = New Point(12, 125)
        Me.lblM23ProbeLength.Size = New Size(150, 20)
        Me.lblM23ProbeLength.Text = "Probe Length"
        'cboM23ProbeLength
        Me.cboM23ProbeLength.Location = New Point(164, 122)
        Me.cboM23ProbeLength.Size = New Size(330, 21)
        Me.cboM23ProbeLength.TabIndex = 5
        'txtM23ProbeLength
        Me.txtM23ProbeLength.Location = New Point(502, 122)
        Me.txtM23ProbeLength.ReadOnly = True
        Me.txtM23ProbeLength.Size = New Size(78, 20)
        Me.txtM23ProbeLength.TabIndex = 6
        'lblM23ElectronicsMounting
        Me.lblM23ElectronicsMounting.Location = New Point(12, 159)
        Me.lblM23ElectronicsMounting.Size = New Size(150, 20)
        Me.lblM23ElectronicsMounting.Text = "Electronics Mounting"
        'cboM23ElectronicsMounting
        Me.cboM23ElectronicsMounting.Location = New Point(164, 156)
        Me.cboM23ElectronicsMounting.Size = New Size(330, 21)
        Me.cboM23ElectronicsMounting.TabIndex = 7
        'txtM23ElectronicsMounting
        Me.txtM23ElectronicsMounting.Location = New Point(502, 156)
        Me.txtM23ElectronicsMounting.Size = New Size(78, 20)
        Me.txtM23ElectronicsMounting.TabIndex = 8
        'lblM23DisplayOption
        Me.lblM23DisplayOption.Location = New Point(12, 193)
        Me.lblM23DisplayOption.Size = New Size(150, 20)
        Me.lblM23DisplayOption.Text = "Display Option"
        'cboM23DisplayOption
        Me.cboM23DisplayOption.Location = New Point(164, 190)
        Me.cboM23DisplayOption.Size = New Size(330, 21)
        Me.cboM23DisplayOption.TabIndex = 9
        'txtM23DisplayOption
        Me.txtM23DisplayOption.Location = New Point(502, 190)
        Me.txtM23DisplayOption.ReadOnly = True
        Me.txtM23DisplayOption.Size = New Size(78, 20)
        Me.txtM23DisplayOption.TabIndex = 10
        'lblM23InputPower
        Me.lblM23InputPower.Location = New Point(12, 227)
        Me.lblM23InputPower.Size = New Size(150, 20)
        Me.lblM23InputPower.Text = "Input Power"
        'cboM23InputPower
        Me.cboM23InputPower.Location = New Point(164, 224)
        Me.cboM23InputPower.Size = New Size(330, 21)
        Me.cboM23InputPower.TabIndex = 11
        'txtM23InputPower
        Me.txtM23InputPower.Location = New Point(502, 224)
        Me.txtM23InputPower.ReadOnly = True
        Me.txtM23InputPower.Size = New Size(78, 20)
        Me.txtM23InputPower.TabIndex = 12
        'lblM23OutputSignal
        Me.lblM23OutputSignal.Location = New Point(12, 261)
        Me.lblM23OutputSignal.Size = New Size(150, 20)
        Me.lblM23OutputSignal.Text = "Output Signal"
        'cboM23OutputSignal
        Me.cboM23OutputSignal.Location = New Point(164, 258)
        Me.cboM23OutputSignal.Size = New Size(330, 21)
        Me.cboM23OutputSignal.TabIndex = 13
        'txtM23OutputSignal
        Me.txtM23OutputSignal.Location = New Point(502, 258)
        Me.txtM23OutputSignal.ReadOnly = True
        Me.txtM23OutputSignal.Size = New Size(78, 20)
        Me.txtM23OutputSignal.TabIndex = 14
        'lblM23ProcessTemperature
        Me.lblM23ProcessTemperature.Location = New Point(12, 295)
        Me.lblM23ProcessTemperature.Size = New Size(150, 20)
        Me.lblM23ProcessTemperature.Text = "Process Temperature"
        'cboM23ProcessTemperature
        Me.cboM23ProcessTemperature.Location = New Point(164, 292)
        Me.cboM23ProcessTemperature.Size = New Size(330, 21)
        Me.cboM23ProcessTemperature.TabIndex = 15
        'txtM23ProcessTemperature
        Me.txtM23ProcessTemperature.Location = New Point(502, 292)
        Me.txtM23ProcessTemperature.ReadOnly = True
        Me.txtM23ProcessTemperature.Size = New Size(78, 20)
        Me.txtM23ProcessTemperature.TabIndex = 16
        'lblM23PressureTransducer
        Me.lblM23PressureTransducer.Location = New Point(12, 329)
        Me.lblM23PressureTransducer.Size = New Size(150, 20)
        Me.lblM23PressureTransducer.Text = "Pressure Transducer"
        'cboM23PressureTransducer
        Me.cboM23PressureTransducer.Location = New Point(164, 326)
        Me.cboM23PressureTransducer.Size = New Size(330, 21)
        Me.cboM23PressureTransducer.TabIndex = 17
        'txtM23PressureTransducer
        Me.txtM23PressureTransducer.Location = New Point(502, 326)
        Me.txtM23PressureTransducer.ReadOnly = True
        Me.txtM23PressureTransducer.Size = New Size(78, 20)
        Me.txtM23PressureTransducer.TabIndex = 18
        'lblM23ProcessConnection
        Me.lblM23ProcessConnection.Location = New Point(12, 363)
        Me.lblM23ProcessConnection.Size = New Size(150, 20)
        Me.lblM23ProcessConnection.Text = "Process Connection"
        'cboM23ProcessConnection
        Me.cboM23ProcessConnection.Location = New Point(164, 360)
        Me.cboM23ProcessConnection.Size = New Size(330, 21)
        Me.cboM23ProcessConnection.TabIndex = 19
        'txtM23ProcessConnection
        Me.txtM23ProcessConnection.Location = New Point(502, 360)
        Me.txtM23ProcessConnection.ReadOnly = True
        Me.txtM23ProcessConnection.Size = New Size(78, 20)
        Me.txtM23ProcessConnection.TabIndex = 20
        'tpAccessories
        Me.tpAccessories.Controls.AddRange(New Control() {Me.Label1, Me.GroupBox3, Me.btnAdd, _
            Me.btnRemoveItem, Me.btnRemoveAll, Me.btnIncrement, Me.btnDecrement, Me.GroupBox4})
        Me.tpAccessories.Text = "Accessories"
        'Label1
        Me.Label1.Location = New Point(8, 8)
        Me.Label1.Size = New Size(584, 18)
        Me.Label1.Text = "Pick an accessory in the upper list and add it to the meter; set its quantity in the lower list."
        'GroupBox3
        Me.GroupBox3.Controls.AddRange(New Control() {Me.dgAvailableAccessories})
        Me.GroupBox3.Location = New Point(6, 30)
        Me.GroupBox3.Size = New Size(588, 174)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Available Accessories"
        'dgAvailableAccessories
        Me.dgAvailableAccessories.TableStyles.AddRange(New DataGridTableStyle() {Me.DataGridTableStyle2})
        Me.dgAvailableAccessories.CaptionVisible = False
        Me.dgAvailableAccessories.Location = New Point(8, 18)
        Me.dgAvailableAccessories.ReadOnly = True
        Me.dgAvailableAccessories.Size = New Size(572, 148)
        Me.dgAvailableAccessories.TabIndex = 0
        'btnAdd
        Me.btnAdd.Location = New Point(6, 210)
        Me.btnAdd.Size = New Size(90, 26)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        'btnRemoveItem
        Me.btnRemoveItem.Location = New Point(104, 210)
        Me.btnRemoveItem.Size = New Size(90, 26)
        Me.btnRemoveItem.TabIndex = 2
        Me.btnRemoveItem.Text = "Remove"
        'btnRemoveAll
        Me.btnRemoveAll.Location = New Point(202, 210)
        Me.btnRemoveAll.Size = New Size(90, 26)
        Me.btnRemoveAll.TabIndex = 3
        Me.btnRemoveAll.Text = "Remove All"
        'btnIncrement
        Me.btnIncrement.Location = New Point(406, 210)
        Me.btnIncrement.Size = New Size(90, 26)
        Me.btnIncrement.TabIndex = 4
        Me.btnIncrement.Text = "Qty + 1"
        'btnDecrement
        Me.btnDecrement.Location = New Point(504, 210)
        Me.btnDecrement.Size = New Size(90, 26)
        Me.btnDecrement.TabIndex = 5
        Me.btnDecrement.Text = "Qty - 1"
        'GroupBox4
        Me.GroupBox4.Controls.AddRange(New Control() {Me.dgSelectedAccessories})
        Me.GroupBox4.Location = New Point(6, 242)
        Me.GroupBox4.Size = New Size(588, 170)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selected Accessories"
        'dgSelectedAccessories
        Me.dgSelectedAccessories.TableStyles.AddRange(New DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.dgSelectedAccessories.CaptionVisible = False
        Me.dgSelectedAccessories.Location = New Point(8, 18)
        Me.dgSelectedAccessories.ReadOnly = True
        Me.dgSelectedAccessories.Size = New Size(572, 144)
        Me.dgSelectedAccessories.TabIndex = 0
        'tpSizing
        Me.tpSizing.Controls.AddRange(New Control() {Me.dgvSelectedMeter})
        Me.tpSizing.Text = "Sizing"
        'dgvSelectedMeter
        Me.dgvSelectedMeter.Columns.AddRange(New DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvSelectedMeter.AllowUserToAddRows = False
        Me.dgvSelectedMeter.AllowUserToDeleteRows = False
        Me.dgvSelectedMeter.ColumnHeadersVisible = False
        Me.dgvSelectedMeter.Location = New Point(6, 6)
        Me.dgvSelectedMeter.ReadOnly = True
        Me.dgvSelectedMeter.RowHeadersVisible = False
        Me.dgvSelectedMeter.Size = New Size(588, 406)
        Me.dgvSelectedMeter.TabIndex = 0
        'tpWarnings
        Me.tpWarnings.Controls.AddRange(New Control() {Me.txtSpecifiedMeterWarnings})
        Me.tpWarnings.Text = "Warnings"
        'txtSpecifiedMeterWarnings
        Me.txtSpecifiedMeterWarnings.Location = New Point(6, 6)
        Me.txtSpecifiedMeterWarnings.Multiline = True
        Me.txtSpecifiedMeterWarnings.ReadOnly = True
        Me.txtSpecifiedMeterWarnings.ScrollBars = ScrollBars.Vertical
        Me.txtSpecifiedMeterWarnings.Size = New Size(588, 406)
        Me.txtSpecifiedMeterWarnings.TabIndex = 0
        'tpNotes
        Me.tpNotes.Controls.AddRange(New Control() {Me.gbNotes})
        Me.tpNotes.Text = "Notes"
        'gbNotes
        Me.gbNotes.Controls.AddRange(New Control() {Me.Label2, Me.txtSerialNumber, Me.txtSpecialNotes})
        Me.gbNotes.Location = New Point(6, 6)
        Me.gbNotes.Size = New Size(588, 404)
        Me.gbNotes.TabIndex = 0
        Me.gbNotes.TabStop = False
        Me.gbNotes.Text = "Serial Number and Special Notes"
        'Label2
        Me.Label2.Location = New Point(12, 27)
        Me.Label2.Size = New Size(100, 20)
        Me.Label2.Text = "Serial Number"
        'txtSerialNumber
        Me.txtSerialNumber.Location = New Point(116, 24)
        Me.txtSerialNumber.Size = New Size(200, 20)
        Me.txtSerialNumber.TabIndex = 0
        'txtSpecialNotes
        Me.txtSpecialNotes.Location = New Point(12, 58)
        Me.txtSpecialNotes.Multiline = True
        Me.txtSpecialNotes.ScrollBars = ScrollBars.Vertical
        Me.txtSpecialNotes.Size = New Size(564, 334)
        Me.txtSpecialNotes.TabIndex = 1
        'btnDatabaseLoad
        Me.btnDatabaseLoad.Location = New Point(624, 94)
        Me.btnDatabaseLoad.Size = New Size(120, 28)
        Me.btnDatabaseLoad.TabIndex = 1
        Me.btnDatabaseLoad.Text = "Load from Database"
        'btnDatabaseStore
        Me.btnDatabaseStore.Enabled = False
        Me.btnDatabaseStore.Location = New Point(624, 128)
        Me.btnDatabaseStore.Size = New Size(120, 28)
        Me.btnDatabaseStore.TabIndex = 2
        Me.btnDatabaseStore.Text = "Store to Database"
        'btnCustomer
        Me.btnCustomer.Location = New Point(624, 162)
        Me.btnCustomer.Size = New Size(120, 28)
        Me.btnCustomer.TabIndex = 3
        Me.btnCustomer.Text = "Customer..."
        'btnPrintSizing
        Me.btnPrintSizing.Location = New Point(624, 196)
        Me.btnPrintSizing.Size = New Size(120, 28)
        Me.btnPrintSizing.TabIndex = 4
        Me.btnPrintSizing.Text = "Print..."
        'btnPrevious
        Me.btnPrevious.Location = New Point(624, 264)
        Me.btnPrevious.Size = New Size(120, 28)
        Me.btnPrevious.TabIndex = 5
        Me.btnPrevious.Text = "< Previous"
        'btnNext
        Me.btnNext.Location = New Point(624, 298)
        Me.btnNext.Size = New Size(120, 28)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "Next >"
        'btnDelete
        Me.btnDelete.Location = New Point(624, 332)
        Me.btnDelete.Size = New Size(120, 28)
        Me.btnDelete.TabIndex = 7
        Me.btnDelete.Text = "Delete Meter"
        'btnClose
        Me.btnClose.Location = New Point(624, 488)
        Me.btnClose.Size = New Size(120, 28)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        'cbDoNotPrintMeter
        Me.cbDoNotPrintMeter.Location = New Point(12, 520)
        Me.cbDoNotPrintMeter.Size = New Size(200, 20)
        Me.cbDoNotPrintMeter.TabIndex = 9
        Me.cbDoNotPrintMeter.Text = "Do not print this meter"
        'StatusBar1
        Me.StatusBar1.Panels.AddRange(New StatusBarPanel() {Me.sbpWarnings, Me.sbpDate})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 10
        'ToolBar1
        Me.ToolBar1.Buttons.AddRange(New ToolBarButton() {Me.ToolBarButton1, Me.tbNew, Me.tbOpen, Me.tbSave, _
            Me.ToolBarButton2, Me.tbLoad, Me.tbStore, Me.ToolBarButton3, Me.tbPrint, Me.tbPrintPreview, _
            Me.ToolBarButton4, Me.tbCut, Me.tbCopy, Me.tbPaste, Me.ToolBarButton5, Me.tbHelp})
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.TabIndex = 11
        'DataGridTableStyle1
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New DataGridColumnStyle() { _
            Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3})
        Me.DataGridTableStyle1.DataGrid = Me.dgSelectedAccessories
        Me.DataGridTableStyle1.MappingName = "Accessories"
        'DataGridTextBoxColumn1
        Me.DataGridTextBoxColumn1.HeaderText = "Qty"
        Me.DataGridTextBoxColumn1.MappingName = "Qty"
        Me.DataGridTextBoxColumn1.Width = 40
        'DataGridTextBoxColumn2
        Me.DataGridTextBoxColumn2.HeaderText = "Order Code"
        Me.DataGridTextBoxColumn2.MappingName = "OrderCode"
        Me.DataGridTextBoxColumn2.Width = 110
        'DataGridTextBoxColumn3
        Me.DataGridTextBoxColumn3.HeaderText = "Description"
        Me.DataGridTextBoxColumn3.MappingName = "description"
        Me.DataGridTextBoxColumn3.Width = 380
        'DataGridTableStyle2
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New DataGridColumnStyle() { _
            Me.DataGridTextBoxColumn4, Me.DataGridTextBoxColumn5})
        Me.DataGridTableStyle2.DataGrid = Me.dgAvailableAccessories
        Me.DataGridTableStyle2.MappingName = "Accessories"
        'DataGridTextBoxColumn4
        Me.DataGridTextBoxColumn4.HeaderText = "Order Code"
        Me.DataGridTextBoxColumn4.MappingName = "ordercode"
        Me.DataGridTextBoxColumn4.Width = 110
        'DataGridTextBoxColumn5
        Me.DataGridTextBoxColumn5.HeaderText = "Description"
        Me.DataGridTextBoxColumn5.MappingName = "description"
        Me.DataGridTextBoxColumn5.Width = 420
        'Column1
        Me.Column1.HeaderText = "Parameter"
        Me.Column1.Width = 190
        'Column2
        Me.Column2.HeaderText = "Selected Meter"
        Me.Column2.Width = 150
        'Column3
        Me.Column3.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = "Warnings"
        'sbpWarnings
        Me.sbpWarnings.AutoSize = StatusBarPanelAutoSize.Spring
        'sbpDate
        Me.sbpDate.Alignment = HorizontalAlignment.Right
        Me.sbpDate.AutoSize = StatusBarPanelAutoSize.Contents
        Me.sbpDate.Text = Date.Today.ToShortDateString
        'ToolBarButton1
        Me.ToolBarButton1.Style = ToolBarButtonStyle.Separator
        'tbNew
        Me.tbNew.ImageIndex = 0
        Me.tbNew.Tag = "New"
        Me.tbNew.Text = "New"
        Me.tbNew.ToolTipText = "New"
        'tbOpen
        Me.tbOpen.ImageIndex = 1
        Me.tbOpen.Tag = "Open"
        Me.tbOpen.Text = "Open"
        Me.tbOpen.ToolTipText = "Open"
        'tbSave
        Me.tbSave.ImageIndex = 2
        Me.tbSave.Tag = "SaveFile"
        Me.tbSave.Text = "Save"
        Me.tbSave.ToolTipText = "Save to File"
        'ToolBarButton2
        Me.ToolBarButton2.Style = ToolBarButtonStyle.Separator
        'tbLoad
        Me.tbLoad.ImageIndex = 3
        Me.tbLoad.Tag = "DatabaseLoad"
        Me.tbLoad.Text = "Load"
        Me.tbLoad.ToolTipText = "Load from Database"
        'tbStore
        Me.tbStore.Enabled = False
        Me.tbStore.ImageIndex = 4
        Me.tbStore.Tag = "DatabaseStore"
        Me.tbStore.Text = "Store"
        Me.tbStore.ToolTipText = "Store to Database"
        'ToolBarButton3
        Me.ToolBarButton3.Style = ToolBarButtonStyle.Separator
        'tbPrint
        Me.tbPrint.ImageIndex = 5
        Me.tbPrint.Tag = "Print"
        Me.tbPrint.Text = "Print"
        Me.tbPrint.ToolTipText = "Print"
        'tbPrintPreview
        Me.tbPrintPreview.ImageIndex = 6
        Me.tbPrintPreview.Tag = "PrintPreview"
        Me.tbPrintPreview.Text = "Preview"
        Me.tbPrintPreview.ToolTipText = "Print Preview"
        'ToolBarButton4
        Me.ToolBarButton4.Style = ToolBarButtonStyle.Separator
        'tbCut
        Me.tbCut.Enabled = False
        Me.tbCut.ImageIndex = 7
        Me.tbCut.Tag = "Cut"
        Me.tbCut.Text = "Cut"
        Me.tbCut.ToolTipText = "Cut"
        'tbCopy
        Me.tbCopy.Enabled = False
        Me.tbCopy.ImageIndex = 8
        Me.tbCopy.Tag = "Copy"
        Me.tbCopy.Text = "Copy"
        Me.tbCopy.ToolTipText = "Copy"
        'tbPaste
        Me.tbPaste.Enabled = False
        Me.tbPaste.ImageIndex = 9
        Me.tbPaste.Tag = "Paste"
        Me.tbPaste.Text = "Paste"
        Me.tbPaste.ToolTipText = "Paste"
        'ToolBarButton5
        Me.ToolBarButton5.Style = ToolBarButtonStyle.Separator
        'tbHelp
        Me.tbHelp.ImageIndex = 10
        Me.tbHelp.Tag = "SizingHelp"
        Me.tbHelp.Text = "Help"
        Me.tbHelp.ToolTipText = "Sizing Help"
        'MainMenu1
        Me.MainMenu1.MenuItems.AddRange(New MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem6})
        'MenuItem1
        Me.MenuItem1.MenuItems.AddRange(New MenuItem() {Me.mnuSaveToFile, Me.mnuStoreToDatabase, _
            Me.MenuItem8, Me.mnuPrintHeader, Me.mnuPrintPreview, Me.mnuPrint, Me.MenuItem12, _
            Me.mnuQuoteEmail, Me.MenuItem14, Me.mnuClose})
        Me.MenuItem1.Text = "&File"
        'mnuSaveToFile
        Me.mnuSaveToFile.Text = "Save to File..."
        'mnuStoreToDatabase
        Me.mnuStoreToDatabase.Enabled = False
        Me.mnuStoreToDatabase.Text = "Store to Database"
        'MenuItem8
        Me.MenuItem8.Text = "-"
        'mnuPrintHeader
        Me.mnuPrintHeader.Text = "Print Header..."
        'mnuPrintPreview
        Me.mnuPrintPreview.Text = "Print Preview"
        'mnuPrint
        Me.mnuPrint.Text = "Print..."
        'MenuItem12
        Me.MenuItem12.Text = "-"
        'mnuQuoteEmail
        Me.mnuQuoteEmail.Text = "E-mail for Quote..."
        'MenuItem14
        Me.MenuItem14.Text = "-"
        'mnuClose
        Me.mnuClose.Text = "Close"
        'MenuItem2
        Me.MenuItem2.MenuItems.AddRange(New MenuItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste})
        Me.MenuItem2.Text = "&Edit"
        'mnuCut
        Me.mnuCut.Enabled = False
        Me.mnuCut.Text = "Cu&t"
        'mnuCopy
        Me.mnuCopy.Enabled = False
        Me.mnuCopy.Text = "&Copy"
        'mnuPaste
        Me.mnuPaste.Enabled = False
        Me.mnuPaste.Text = "&Paste"
        'MenuItem3
        Me.MenuItem3.MenuItems.AddRange(New MenuItem() {Me.mnuOptions, Me.MenuItem11, Me.mnuChangeUnits})
        Me.MenuItem3.Text = "&Options"
        'mnuOptions
        Me.mnuOptions.Text = "Options..."
        'MenuItem11
        Me.MenuItem11.Text = "-"
        'mnuChangeUnits
        Me.mnuChangeUnits.Text = "Change Units..."
        'MenuItem6
        Me.MenuItem6.MenuItems.AddRange(New MenuItem() {Me.mnuSizingHelp, Me.MenuItem5, Me.mnuAbout})
        Me.MenuItem6.Text = "&Help"
        'mnuSizingHelp
        Me.mnuSizingHelp.Text = "Sizing Help..."
        'MenuItem5
        Me.MenuItem5.Text = "-"
        'mnuAbout
        Me.mnuAbout.Text = "About..."
        'OleDbDaModelM22Features
        Me.OleDbDaModelM22Features.DeleteCommand = Me.OleDbDeleteCommand1
        Me.OleDbDaModelM22Features.InsertCommand = Me.OleDbInsertCommand1
        Me.OleDbDaModelM22Features.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbDaModelM22Features.UpdateCommand = Me.OleDbUpdateCommand1
        'OleDbSelectCommand1
        Me.OleDbSelectCommand1.CommandText = "SELECT m22_featurelist.* FROM m22_featurelist"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConMeters
        'OleDbInsertCommand1
        Me.OleDbInsertCommand1.Connection = Me.OleDbConMeters
        'OleDbUpdateCommand1
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConMeters
        'OleDbDeleteCommand1
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConMeters
        'OleDbDaModelM23Features
        Me.OleDbDaModelM23Features.DeleteCommand = Me.OleDbDeleteCommand2
        Me.OleDbDaModelM23Features.InsertCommand = Me.OleDbInsertCommand2
        Me.OleDbDaModelM23Features.SelectCommand = Me.OleDbSelectCommand2
        Me.OleDbDaModelM23Features.UpdateCommand = Me.OleDbUpdateCommand2
        'OleDbSelectCommand2
        Me.OleDbSelectCommand2.CommandText = "SELECT m23_featurelist.* FROM m23_featurelist"
        Me.OleDbSelectCommand2.Connection = Me.OleDbConMeters
        'OleDbInsertCommand2
        Me.OleDbInsertCommand2.Connection = Me.OleDbConMeters
        'OleDbUpdateCommand2
        Me.OleDbUpdateCommand2.Connection = Me.OleDbConMeters
        'OleDbDeleteCommand2
        Me.OleDbDeleteCommand2.Connection = Me.OleDbConMeters
        'OleDbDaMeterAccessories
        Me.OleDbDaMeterAccessories.SelectCommand = Me.OleDbSelectCommand3
        'OleDbSelectCommand3
        Me.OleDbSelectCommand3.CommandText = "SELECT Accessories.* FROM Accessories"
        Me.OleDbSelectCommand3.Connection = Me.OleDbConMeterAccessories
        'OleDbDaInline
        Me.OleDbDaInline.DeleteCommand = Me.OleDbDeleteCommand3
        Me.OleDbDaInline.InsertCommand = Me.OleDbInsertCommand3
        Me.OleDbDaInline.SelectCommand = Me.OleDbSelectCommand4
        Me.OleDbDaInline.UpdateCommand = Me.OleDbUpdateCommand3
        'OleDbSelectCommand4
        Me.OleDbSelectCommand4.CommandText = "SELECT inline.* FROM inline"
        Me.OleDbSelectCommand4.Connection = Me.OleDbConMeters
        'OleDbInsertCommand3
        Me.OleDbInsertCommand3.Connection = Me.OleDbConMeters
        'OleDbUpdateCommand3
        Me.OleDbUpdateCommand3.Connection = Me.OleDbConMeters
        'OleDbDeleteCommand3
        Me.OleDbDeleteCommand3.Connection = Me.OleDbConMeters
        'OleDbDaApplication
        Me.OleDbDaApplication.DeleteCommand = Me.OleDbDeleteCommand6
        Me.OleDbDaApplication.InsertCommand = Me.OleDbInsertCommand6
        Me.OleDbDaApplication.SelectCommand = Me.OleDbSelectCommand6
        Me.OleDbDaApplication.UpdateCommand = Me.OleDbUpdateCommand6
        'OleDbSelectCommand6
        Me.OleDbSelectCommand6.CommandText = "SELECT Application.* FROM Application"
        Me.OleDbSelectCommand6.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand6
        Me.OleDbInsertCommand6.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand6
        Me.OleDbUpdateCommand6.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand6
        Me.OleDbDeleteCommand6.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaNewApps
        Me.OleDbDaNewApps.InsertCommand = Me.OleDbInsertCommand5
        Me.OleDbDaNewApps.SelectCommand = Me.OleDbSelectCommand5
        'OleDbSelectCommand5
        Me.OleDbSelectCommand5.CommandText = "SELECT Customer.* FROM Customer"
        Me.OleDbSelectCommand5.Connection = Me.OleDbConNewApps
        'OleDbInsertCommand5
        Me.OleDbInsertCommand5.Connection = Me.OleDbConNewApps
        'OleDbDaOtherLiquids
        Me.OleDbDaOtherLiquids.DeleteCommand = Me.OleDbDeleteCommand8
        Me.OleDbDaOtherLiquids.InsertCommand = Me.OleDbInsertCommand8
        Me.OleDbDaOtherLiquids.SelectCommand = Me.OleDbSelectCommand8
        Me.OleDbDaOtherLiquids.UpdateCommand = Me.OleDbUpdateCommand8
        'OleDbSelectCommand8
        Me.OleDbSelectCommand8.CommandText = "SELECT otherliquid.* FROM otherliquid"
        Me.OleDbSelectCommand8.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand8
        Me.OleDbInsertCommand8.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand8
        Me.OleDbUpdateCommand8.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand8
        Me.OleDbDeleteCommand8.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaAppPipes
        Me.OleDbDaAppPipes.DeleteCommand = Me.OleDbDeleteCommand5
        Me.OleDbDaAppPipes.InsertCommand = Me.OleDbInsertCommand9
        Me.OleDbDaAppPipes.SelectCommand = Me.OleDbSelectCommand9
        Me.OleDbDaAppPipes.UpdateCommand = Me.OleDbUpdateCommand5
        'OleDbSelectCommand9
        Me.OleDbSelectCommand9.CommandText = "SELECT Pipe.* FROM Pipe"
        Me.OleDbSelectCommand9.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand9
        Me.OleDbInsertCommand9.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand5
        Me.OleDbUpdateCommand5.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand5
        Me.OleDbDeleteCommand5.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaProcessParams
        Me.OleDbDaProcessParams.DeleteCommand = Me.OleDbDeleteCommand10
        Me.OleDbDaProcessParams.InsertCommand = Me.OleDbInsertCommand10
        Me.OleDbDaProcessParams.SelectCommand = Me.OleDbSelectCommand10
        Me.OleDbDaProcessParams.UpdateCommand = Me.OleDbUpdateCommand10
        'OleDbSelectCommand10
        Me.OleDbSelectCommand10.CommandText = "SELECT ProcessParameters.* FROM ProcessParameters"
        Me.OleDbSelectCommand10.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand10
        Me.OleDbInsertCommand10.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand10
        Me.OleDbUpdateCommand10.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand10
        Me.OleDbDeleteCommand10.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaFluids
        Me.OleDbDaFluids.DeleteCommand = Me.OleDbCommand4
        Me.OleDbDaFluids.InsertCommand = Me.OleDbCommand2
        Me.OleDbDaFluids.SelectCommand = Me.OleDbCommand1
        Me.OleDbDaFluids.UpdateCommand = Me.OleDbCommand3
        'OleDbCommand1
        Me.OleDbCommand1.Connection = Me.OleDbConNewApps
        'OleDbCommand2
        Me.OleDbCommand2.Connection = Me.OleDbConNewApps
        'OleDbCommand3
        Me.OleDbCommand3.Connection = Me.OleDbConNewApps
        'OleDbCommand4
        Me.OleDbCommand4.Connection = Me.OleDbConNewApps
        'OleDbDaOtherGas
        Me.OleDbDaOtherGas.DeleteCommand = Me.OleDbDeleteCommand7
        Me.OleDbDaOtherGas.InsertCommand = Me.OleDbInsertCommand7
        Me.OleDbDaOtherGas.SelectCommand = Me.OleDbSelectCommand7
        Me.OleDbDaOtherGas.UpdateCommand = Me.OleDbUpdateCommand7
        'OleDbSelectCommand7
        Me.OleDbSelectCommand7.CommandText = "SELECT othergas.* FROM othergas"
        Me.OleDbSelectCommand7.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand7
        Me.OleDbInsertCommand7.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand7
        Me.OleDbUpdateCommand7.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand7
        Me.OleDbDeleteCommand7.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaSpecMeters
        Me.OleDbDaSpecMeters.DeleteCommand = Me.OleDbDeleteCommand4
        Me.OleDbDaSpecMeters.InsertCommand = Me.OleDbInsertCommand4
        Me.OleDbDaSpecMeters.SelectCommand = Me.OleDbSelectCommand11
        Me.OleDbDaSpecMeters.UpdateCommand = Me.OleDbUpdateCommand4
        'OleDbSelectCommand11
        Me.OleDbSelectCommand11.CommandText = "SELECT SpecifiedMeters.* FROM SpecifiedMeters"
        Me.OleDbSelectCommand11.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand4
        Me.OleDbInsertCommand4.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand4
        Me.OleDbUpdateCommand4.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand4
        Me.OleDbDeleteCommand4.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaAccessories
        Me.OleDbDaAccessories.DeleteCommand = Me.OleDbDeleteCommand9
        Me.OleDbDaAccessories.InsertCommand = Me.OleDbInsertCommand11
        Me.OleDbDaAccessories.SelectCommand = Me.OleDbSelectCommand12
        Me.OleDbDaAccessories.UpdateCommand = Me.OleDbUpdateCommand9
        'OleDbSelectCommand12
        Me.OleDbSelectCommand12.CommandText = "SELECT Accessories.* FROM Accessories"
        Me.OleDbSelectCommand12.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand11
        Me.OleDbInsertCommand11.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand9
        Me.OleDbUpdateCommand9.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand9
        Me.OleDbDeleteCommand9.Connection = Me.OleDbConNewAppUpdate
        'OleDbDaLiquifiedGas
        Me.OleDbDaLiquifiedGas.DeleteCommand = Me.OleDbDeleteCommand11
        Me.OleDbDaLiquifiedGas.InsertCommand = Me.OleDbInsertCommand12
        Me.OleDbDaLiquifiedGas.SelectCommand = Me.OleDbSelectCommand13
        Me.OleDbDaLiquifiedGas.UpdateCommand = Me.OleDbUpdateCommand11
        'OleDbSelectCommand13
        Me.OleDbSelectCommand13.CommandText = "SELECT liquifiedgas.* FROM liquifiedgas"
        Me.OleDbSelectCommand13.Connection = Me.OleDbConNewAppUpdate
        'OleDbInsertCommand12
        Me.OleDbInsertCommand12.Connection = Me.OleDbConNewAppUpdate
        'OleDbUpdateCommand11
        Me.OleDbUpdateCommand11.Connection = Me.OleDbConNewAppUpdate
        'OleDbDeleteCommand11
        Me.OleDbDeleteCommand11.Connection = Me.OleDbConNewAppUpdate
        'OleDbConMeters
        Me.OleDbConMeters.ConnectionString = Global.VortexSizer.My.MySettings.Default.metersConnectionString
        'OleDbConMeterAccessories
        Me.OleDbConMeterAccessories.ConnectionString = Global.VortexSizer.My.MySettings.Default.metersConnectionString
        'OleDbConNewApps
        Me.OleDbConNewApps.ConnectionString = Global.VortexSizer.My.MySettings.Default.newappsConnectionString
        'OleDbConNewAppUpdate
        Me.OleDbConNewAppUpdate.ConnectionString = Global.VortexSizer.My.MySettings.Default.newappsConnectionString
        'frmSpecifyMeter
        Me.ClientSize = New Size(752, 566)
        Me.Controls.Add(Me.lblModelCode)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnDatabaseLoad)
        Me.Controls.Add(Me.btnDatabaseStore)
        Me.Controls.Add(Me.btnCustomer)
        Me.Controls.Add(Me.btnPrintSizing)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cbDoNotPrintMeter)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSpecifyMeter"
        Me.Text = "Specify Meter"
        CType(Me.dgvSelectedMeter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAvailableAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSelectedAccessories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpWarnings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpModelCode.ResumeLayout(False)
        Me.gbModelM22.ResumeLayout(False)
        Me.gbModelM23.ResumeLayout(False)
        Me.tpAccessories.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.tpSizing.ResumeLayout(False)
        Me.tpWarnings.ResumeLayout(False)
        Me.tpNotes.ResumeLayout(False)
        Me.gbNotes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

#Region "Form Private Variables"
    ''' <summary>
    ''' iMeterIndex starts at 0, bUserClick at False, and helpfile and cCurrentlySpecifiedMeter at
    ''' Nothing until code in the form sets them.
    ''' </summary>
    Private helpfile As String
    Private iMeterIndex As Integer
    Private cCurrentlySpecifiedMeter As clsSpecifiedMeter
    Private bUserClick As Boolean


#End Region 'Form Private Variables

#Region "Global Variables"
    ''' <summary>
    ''' Dim at class level makes these Private fields of each form instance, so two open forms never
    ''' share them. They hold Nothing until assigned, and any member that reads them needs them
    ''' filled first.
    ''' </summary>
    Dim dsSelectedAccessories As DataSet
    Dim dsMeterAccessories As DataSet
    Dim dsInsertionAccessories As DataSet
    Dim dsAvailableAccessories As DataSet

#End Region

    ''' <summary>
    ''' WithEvents lets other parts of this partial class attach handlers through Handles clauses.
    ''' Assigning a new object to one of these fields moves the handlers from the old object to the
    ''' new one. Setting the field to Nothing leaves no handler attached.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ToolBar1 sets no Dock, so it keeps the ToolBar default of docking to the top edge;
    ''' lblModelCode at y 48 and TabControl1 at y 72 are placed to sit below it.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' The five ToolBarButtonN fields are separators only and carry no Tag, Text or image.
    ''' </summary>
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Some buttons have a Tag that differs from their Text, such as tbSave with Text "Save" and
    ''' Tag "SaveFile", or tbHelp with Text "Help" and Tag "SizingHelp". Code that tells buttons
    ''' apart by Tag must use the Tag strings.
    ''' </summary>
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLoad As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' tbStore starts disabled, as do btnDatabaseStore and mnuStoreToDatabase, and all three read
    ''' "Store to Database". Turning one of them on without the others leaves them out of step.
    ''' </summary>
    Friend WithEvents tbStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPrint As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Toolbar buttons that pick their icon by ImageIndex refer to this list by position, so
    ''' inserting or reordering images shifts their icons.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' tbCut, tbCopy and tbPaste start disabled, matching mnuCut, mnuCopy and mnuPaste. The Edit
    ''' handlers at the end of this class run only once something enables their menu items, because
    ''' a disabled MenuItem raises no Click.
    ''' </summary>
    Friend WithEvents tbCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' tbHelp uses ImageIndex 10, the highest index any button uses. ImageList1 holds 21 blank 16
    ''' by 16 bitmaps at indices 0 to 20, so indices 11 to 20 can serve new buttons without shifting
    ''' existing icons.
    ''' </summary>
    Friend WithEvents tbHelp As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' MenuItem2, MenuItem3 and MenuItem6 are the Edit, Options and Help menus, and the AddRange
    ''' order in InitializeComponent places them after File. MenuItem5 and the other items whose
    ''' Text is "-" draw as separators.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The tab index of each page follows the AddRange array: Model Code 0, Accessories 1, Sizing
    ''' 2, Warnings 3, Notes 4. Code that selects a tab by SelectedIndex depends on that order.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' gbModelM22 and gbModelM23 both sit on this page at the point (6, 6) with the same size, 588
    ''' by 404, and gbModelM23 starts hidden. To switch models, one group must be hidden as the
    ''' other is shown, or they overlap.
    ''' </summary>
    Friend WithEvents tpModelCode As System.Windows.Forms.TabPage
    Friend WithEvents tpAccessories As System.Windows.Forms.TabPage
    Friend WithEvents tpSizing As System.Windows.Forms.TabPage
    Friend WithEvents btnDatabaseLoad As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseStore As System.Windows.Forms.Button
    Friend WithEvents btnCustomer As System.Windows.Forms.Button
    Friend WithEvents btnPrintSizing As System.Windows.Forms.Button
    ''' <summary>
    ''' btnClose at y 488 with a height of 28 ends at 516, the same bottom edge as TabControl1 (72 +
    ''' 444).
    ''' </summary>
    Friend WithEvents btnClose As System.Windows.Forms.Button
    ''' <summary>
    ''' StatusBar1 sets no Dock and keeps the StatusBar default of the bottom edge. sbpDate sizes
    ''' itself to its text, and sbpWarnings, set to Spring, takes the width left over.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' Text in a StatusBarPanel is only drawn while the owning StatusBar has ShowPanels set to
    ''' True.
    ''' </summary>
    Friend WithEvents sbpWarnings As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' sbpDate gets its text only once, when InitializeComponent runs, as today's date in the
    ''' current culture's short format. A form left open past midnight keeps showing the old date.
    ''' </summary>
    Friend WithEvents sbpDate As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' cbDoNotPrintMeter at y 520 sits just below the tab control's bottom edge at 516.
    ''' </summary>
    Friend WithEvents cbDoNotPrintMeter As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' lblModelCode starts with the text "Model Code: ", trailing space included, and spans 736
    ''' pixels of the 752-pixel client width.
    ''' </summary>
    Friend WithEvents lblModelCode As System.Windows.Forms.Label
    ''' <summary>
    ''' Each option row pairs a Label at x 12, a ComboBox at x 164 and a TextBox at x 502, with rows
    ''' 34 pixels apart in y. TabIndex counts up row by row from 0 at the tag number, in both the
    ''' M23 and the M22 group.
    ''' </summary>
    Friend WithEvents txtM23ProcessConnection As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessConnection As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessConnection As System.Windows.Forms.Label
    Friend WithEvents txtM23PressureTransducer As System.Windows.Forms.TextBox
    Friend WithEvents cboM23PressureTransducer As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23PressureTransducer As System.Windows.Forms.Label
    Friend WithEvents txtM23ProcessTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessTemperature As System.Windows.Forms.Label
    Friend WithEvents txtM23OutputSignal As System.Windows.Forms.TextBox
    Friend WithEvents cboM23OutputSignal As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23OutputSignal As System.Windows.Forms.Label
    Friend WithEvents txtM23InputPower As System.Windows.Forms.TextBox
    Friend WithEvents cboM23InputPower As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23InputPower As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the other text boxes in the right-hand column, txtM23ElectronicsMounting and
    ''' txtM22ElectronicsMountingM22 are not set ReadOnly, so the user can type into them.
    ''' </summary>
    Friend WithEvents txtM23ElectronicsMounting As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ElectronicsMounting As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ElectronicsMounting As System.Windows.Forms.Label
    Friend WithEvents txtM23ProbeLength As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProbeLength As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProbeLength As System.Windows.Forms.Label
    Friend WithEvents txtM23ProcessFluid As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ProcessFluid As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ProcessFluid As System.Windows.Forms.Label
    Friend WithEvents txtM23ParentModelNumber As System.Windows.Forms.TextBox
    Friend WithEvents cboM23ParentModelNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblM23ParentModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblM23TagNumber As System.Windows.Forms.Label
    Friend WithEvents txtM23TagNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtM23DisplayOption As System.Windows.Forms.TextBox
    Friend WithEvents lblM23DisplayOption As System.Windows.Forms.Label
    Friend WithEvents cboM23DisplayOption As System.Windows.Forms.ComboBox
    Friend WithEvents cboM22DisplayOption As System.Windows.Forms.ComboBox
    Friend WithEvents txtM22DisplayOption As System.Windows.Forms.TextBox
    Friend WithEvents lblM22DisplayOption As System.Windows.Forms.Label
    Friend WithEvents txtM22PressureTransducer As System.Windows.Forms.TextBox
    Friend WithEvents cboM22PressureTransducer As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22PressureTransducer As System.Windows.Forms.Label
    Friend WithEvents txtM22ProcessTemperature As System.Windows.Forms.TextBox
    Friend WithEvents cboM22ProcessTemperature As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22ProcessTemperature As System.Windows.Forms.Label
    Friend WithEvents txtM22OutputSignal As System.Windows.Forms.TextBox
    Friend WithEvents cboM22OutputSignal As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22OutputSignal As System.Windows.Forms.Label
    Friend WithEvents txtM22InputPower As System.Windows.Forms.TextBox
    Friend WithEvents cboM22InputPower As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22InputPower As System.Windows.Forms.Label
    Friend WithEvents txtM22ElectronicsMountingM22 As System.Windows.Forms.TextBox
    Friend WithEvents cboM22ElectronicsMounting As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22ElectronicsMounting As System.Windows.Forms.Label
    Friend WithEvents txtM22Flange As System.Windows.Forms.TextBox
    Friend WithEvents cboM22Flange As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22Flange As System.Windows.Forms.Label
    Friend WithEvents txtM22ProcessFluid As System.Windows.Forms.TextBox
    Friend WithEvents cboM22ProcessFluid As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22ProcessFluid As System.Windows.Forms.Label
    Friend WithEvents txtM22ParentModelNumber As System.Windows.Forms.TextBox
    Friend WithEvents cboM22ParentModelNumber As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22ParentNumber As System.Windows.Forms.Label
    Friend WithEvents lblM22TagNumber As System.Windows.Forms.Label
    Friend WithEvents txtM22TagNumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' txtM22MeterSize and txtM22Material share the point (502, 122) and the size 78 by 20.
    ''' txtM22Material starts hidden, so showing it while txtM22MeterSize is visible puts one box
    ''' over the other.
    ''' </summary>
    Friend WithEvents txtM22MeterSize As System.Windows.Forms.TextBox
    ''' <summary>
    ''' cboM22Size and cboM22Material share the Meter Size / Material row, each 160 pixels wide, at
    ''' x 164 and 334, with TabIndex 5 and 6.
    ''' </summary>
    Friend WithEvents cboM22Size As System.Windows.Forms.ComboBox
    Friend WithEvents cboM22Material As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22MaterialSize As System.Windows.Forms.Label
    ''' <summary>
    ''' GroupBox3 holds the available-accessories grid and GroupBox4 the selected-accessories grid.
    ''' The Add, Remove, Remove All, Qty + 1 and Qty - 1 buttons sit in one row at y 210 between
    ''' them.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbModelM23 As System.Windows.Forms.GroupBox
    Friend WithEvents gbModelM22 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each OleDbDataAdapter here writes changed DataSet rows back through its own Insert, Update
    ''' and Delete commands when Update is called. If a row's state needs a command the adapter
    ''' lacks, Update throws instead of skipping that row.
    ''' </summary>
    Friend WithEvents OleDbDaModelM22Features As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' OleDb binds command parameters by position, not by name. The Parameters collection of each
    ''' OleDbCommand must therefore stay in the same order as the ? placeholders in its SQL text, or
    ''' values land in the wrong fields without any error.
    ''' </summary>
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Fill opens a closed connection and closes it again afterwards, but it leaves an already open
    ''' connection open. Any code that opens one of these connections itself must also close it.
    ''' </summary>
    Friend WithEvents OleDbConMeters As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' OleDbConMeters serves the M22 features, M23 features and inline adapters.
    ''' OleDbConMeterAccessories is a second connection object built from the same
    ''' metersConnectionString setting, and only OleDbDaMeterAccessories uses it.
    ''' </summary>
    Friend WithEvents OleDbDaModelM23Features As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbConMeterAccessories As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' OleDbDaMeterAccessories has only a SelectCommand, so it can fill a DataSet, but Update on it
    ''' throws for any added, changed or deleted row.
    ''' </summary>
    Friend WithEvents OleDbDaMeterAccessories As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemoveItem As System.Windows.Forms.Button
    Friend WithEvents btnDecrement As System.Windows.Forms.Button
    Friend WithEvents btnIncrement As System.Windows.Forms.Button
    Friend WithEvents tpWarnings As System.Windows.Forms.TabPage
    Friend WithEvents tpNotes As System.Windows.Forms.TabPage
    Friend WithEvents txtSpecifiedMeterWarnings As System.Windows.Forms.TextBox
    Friend WithEvents OleDbDaInline As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents gbNotes As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSpecialNotes As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' OleDbConNewAppUpdate and OleDbConNewApps are two connection objects built from the same
    ''' newappsConnectionString setting. OleDbConNewAppUpdate carries the Application, otherliquid,
    ''' Pipe, ProcessParameters, othergas, SpecifiedMeters, Accessories and liquifiedgas adapters.
    ''' OleDbConNewApps carries only OleDbDaNewApps and OleDbDaFluids.
    ''' </summary>
    Friend WithEvents OleDbConNewAppUpdate As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbConNewApps As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbDaApplication As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand6 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDbDaNewApps reads Customer and has an InsertCommand but no Update or Delete command.
    ''' Update therefore handles added rows and throws on modified or deleted ones.
    ''' </summary>
    Friend WithEvents OleDbDaNewApps As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbInsertCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaOtherLiquids As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand8 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand8 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' A DataGridTableStyle applies only when its MappingName equals the name of the bound table or
    ''' list. If either side is renamed, the grid falls back to default columns without raising an
    ''' error.
    ''' </summary>
    Friend WithEvents dgSelectedAccessories As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Both table styles use the MappingName "Accessories", so any table bound to either grid must
    ''' carry that TableName. The column widths total 530 pixels in each grid (40 + 110 + 380, and
    ''' 110 + 420), which fits inside the 572-pixel grids.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Each DataGridTextBoxColumn is matched to a data column by MappingName, not by position. A
    ''' style whose MappingName matches no column is simply not shown.
    ''' </summary>
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents dgAvailableAccessories As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' The command numbers do not line up here. OleDbDaAppPipes deletes with OleDbDeleteCommand5,
    ''' inserts with OleDbInsertCommand9, selects with OleDbSelectCommand9 and updates with
    ''' OleDbUpdateCommand5, so check the assignments in InitializeComponent before editing a
    ''' command by its number.
    ''' </summary>
    Friend WithEvents OleDbDaAppPipes As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand5 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaProcessParams As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand10 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand10 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDbDaFluids uses the generically named commands: OleDbCommand1 selects, OleDbCommand2
    ''' inserts, OleDbCommand3 updates and OleDbCommand4 deletes, all on OleDbConNewApps.
    ''' </summary>
    Friend WithEvents OleDbDaFluids As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaOtherGas As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand7 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDaSpecMeters As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' OleDbDaAccessories runs the same SELECT on Accessories as OleDbDaMeterAccessories, but
    ''' through OleDbConNewAppUpdate. It therefore reads the Accessories table of the newapps
    ''' database rather than the meters one, and it has all four commands.
    ''' </summary>
    Friend WithEvents OleDbDaAccessories As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand12 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The AddRange array on MenuItem1 sets the File menu order: Save to File, Store to Database,
    ''' separator, Print Header, Print Preview, Print, separator, E-mail for Quote, separator,
    ''' Close.
    ''' </summary>
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuoteEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveToFile As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' InitializeComponent sets no property on SaveFileDialog1, so it opens with the dialog's
    ''' default filter, title and file name unless code sets them before showing it.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintHeader As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSizingHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStoreToDatabase As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' mnuOptions and mnuChangeUnits make up the Options menu, with MenuItem11 as the separator
    ''' between them.
    ''' </summary>
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeUnits As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents OleDbDaLiquifiedGas As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand13 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand12 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents txtM22Material As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The accessory grids offer no new row: under Mono a DataGrid that takes the focus on an empty
    ''' list that allows new rows fails. The handlers that change the lists bind fresh tables; the
    ''' grids start with none.
    ''' </summary>
    Private Sub dgAccessories_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            dgSelectedAccessories.DataSourceChanged, dgAvailableAccessories.DataSourceChanged
        ' CType throws if a control that is not a DataGrid ever raises this handler. TryCast
        ' returns Nothing when DataSource is a DataSet, a DataView or anything else, so only a
        ' bare DataTable is handled, and any other source is left unchanged.
        Dim dtAccessories As DataTable = TryCast(CType(sender, DataGrid).DataSource, DataTable)
        ' AllowNew is set on the table's DefaultView, which every control bound directly to the
        ' same table shares, so those controls lose the new row too. A DataView created separately
        ' from the table keeps its own setting.
        If Not dtAccessories Is Nothing Then dtAccessories.DefaultView.AllowNew = False
    End Sub

#Region " Edit Menu "

    ''' <summary>
    ''' The Edit menu acts on the text box that has the focus; with any other control focused it
    ''' does nothing.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click

        'Cut the selected text to the clipboard.
        '---------------------------------------
        If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Cut()

    End Sub

    ''' <summary>
    ''' Form.ActiveControl reaches a text box nested in a TabPage or GroupBox, because neither is a
    ''' ContainerControl. A focused ComboBox is not a TextBox, so its edit text is skipped.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        'Copy the selected text to the clipboard.
        '----------------------------------------
        If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Copy()

    End Sub

    ''' <summary>
    ''' Paste replaces the current selection, or inserts at the caret when nothing is selected.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click

        'Paste the clipboard text over the selection.
        '--------------------------------------------
        If TypeOf Me.ActiveControl Is TextBox Then CType(Me.ActiveControl, TextBox).Paste()

    End Sub

#End Region

End Class
