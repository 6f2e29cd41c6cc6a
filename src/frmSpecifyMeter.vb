Imports System.Data.OleDb

Partial Public Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' This grid is a DataGridView, while the accessory grids below use the older DataGrid. Column
    ''' and style setup differs between the two, so code for one does not carry over to the other.
    ''' </summary>
    Friend WithEvents dgvSelectedMeter As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The MainMenu and its MenuItems appear only once the menu is assigned to the form's Menu
    ''' property.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Private fmApplicationForm As frmApplication
    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbLoad As System.Windows.Forms.ToolBarButton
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
    Friend WithEvents tbCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbPaste As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbHelp As System.Windows.Forms.ToolBarButton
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
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpModelCode As System.Windows.Forms.TabPage
    Friend WithEvents tpAccessories As System.Windows.Forms.TabPage
    Friend WithEvents tpSizing As System.Windows.Forms.TabPage
    Friend WithEvents btnDatabaseLoad As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseStore As System.Windows.Forms.Button
    Friend WithEvents btnCustomer As System.Windows.Forms.Button
    Friend WithEvents btnPrintSizing As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' Text in a StatusBarPanel is only drawn while the owning StatusBar has ShowPanels set to
    ''' True.
    ''' </summary>
    Friend WithEvents sbpWarnings As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpDate As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cbDoNotPrintMeter As System.Windows.Forms.CheckBox
    Friend WithEvents lblModelCode As System.Windows.Forms.Label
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
    Friend WithEvents txtM22MeterSize As System.Windows.Forms.TextBox
    Friend WithEvents cboM22Size As System.Windows.Forms.ComboBox
    Friend WithEvents cboM22Material As System.Windows.Forms.ComboBox
    Friend WithEvents lblM22MaterialSize As System.Windows.Forms.Label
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
    Friend WithEvents OleDbDaModelM23Features As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbConMeterAccessories As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbDaMeterAccessories As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemoveItem As System.Windows.Forms.Button
    Friend WithEvents btnDecrement As System.Windows.Forms.Button
    Friend WithEvents btnIncrement As System.Windows.Forms.Button
    Friend WithEvents tbWarnings As System.Windows.Forms.TabPage
    Friend WithEvents tbNotes As System.Windows.Forms.TabPage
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
    Friend WithEvents OleDbConNewAppUpdate As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbConNewApps As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbDaApplication As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand6 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand6 As System.Data.OleDb.OleDbCommand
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
    Friend WithEvents OleDbDaAccessories As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand12 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand9 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand11 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuoteEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveToFile As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintHeader As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSizingHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStoreToDatabase As System.Windows.Forms.MenuItem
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
End Class
