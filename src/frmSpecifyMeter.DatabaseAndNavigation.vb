' Lets the user page through the specified meters in the shared colSpecifiedMeters collection and
' load or save the whole application in the database. iMeterIndex is a 1-based position kept in
' step with cCurrentlySpecifiedMeter, the Previous and Next buttons and the "i of n" status text.
' Each navigation or delete walks the collection to that position and hands the meter to
' UpdateForm, which fills either the M22 or the M23 group box. Edits mark bApplicationChangesMade
' and enable the three store controls, and StoreToDatabase clears them again. Loading offers to
' save pending changes first, then rebuilds the global application, customer, pipe and process
' records.
Option Strict Off
Option Explicit On
Partial Public Class frmSpecifyMeter
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Shows the meter already placed in cCurrentlySpecifiedMeter at iMeterIndex, so both must be
	''' set before the form opens.
	''' </summary>
	Private Sub frmSpecifyMeter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		' With iMeterIndex 2 and five meters this reads "2 of 5".
		StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
		'populate fields
		If colSpecifiedMeters.Count < 2 Then
			btnPrevious.Enabled = False
			btnNext.Enabled = False
		ElseIf iMeterIndex > 1 Then 
			btnPrevious.Enabled = True
			btnNext.Enabled = False
		Else
			btnPrevious.Enabled = False
			btnNext.Enabled = True
		End If
		
		' Warnings are recomputed on open and stored on the meter, so UpdateForm can later show
		' them without validating again.
		cCurrentlySpecifiedMeter.SpecifiedMeterWarnings = ValidateAll(cCurrentlySpecifiedMeter)
		txtSpecifiedMeterWarnings.Text = cCurrentlySpecifiedMeter.SpecifiedMeterWarnings
		
		' bUserClick starts False here and is set True only by the M22 size and M23 pressure
		' transducer click handlers.
		bUserClick = False
		'form caption
		Me.Text = "Specify Pro-V  Vortex Meter"
		'groupbox caption
		gbModelM22.Text = "Pro-V Model M22"
		gbModelM23.Text = "Pro-V Model M23"
		'menu
		mnuSizingHelp.Text = "Vortex Sizing Help..."
		
		'Form Icon
		Icon = New Drawing.Icon(Application.StartupPath & "\Icons\SpecifyMeter.ico")
		' The image at position 20 is removed and the small meter icon is appended, so the new
		' image lands at the end of the list, not at position 20.
		Dim smallIcon As Bitmap = New Bitmap(IO.Path.Combine(Application.StartupPath, "Icons", "MeterSmall.ico"))
		ImageList1.Images.RemoveAt(20)
		ImageList1.Images.Add(smallIcon)
	End Sub
	
	''' <summary>
	''' Copies the typed serial number into the current meter when the box loses focus; any
	''' exception is discarded so losing focus never raises an error.
	''' </summary>
	Private Sub txtSerialNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSerialNumber.LostFocus
		'store currently specified meters serial number
		
		Try
			cCurrentlySpecifiedMeter.SerialNumber = txtSerialNumber.Text
			
			' Toolbar buttons 11 to 13 are disabled together with the Cut, Copy and Paste menu
			' items once editing leaves the box.
			ToolBar1.Buttons(11).Enabled = False
			ToolBar1.Buttons(12).Enabled = False
			ToolBar1.Buttons(13).Enabled = False
			mnuCut.Enabled = False
			mnuCopy.Enabled = False
			mnuPaste.Enabled = False
			
		Catch Exception As System.Exception
		End Try
	End Sub
	
	
	''' <summary>
	''' Same write-back and clipboard-control reset as the serial number box, for the special notes
	''' text.
	''' </summary>
	Private Sub txtSpecialNotes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpecialNotes.LostFocus
		
		Try
			
			cCurrentlySpecifiedMeter.SpecialNotes = Me.txtSpecialNotes.Text
			
			ToolBar1.Buttons(11).Enabled = False
			ToolBar1.Buttons(12).Enabled = False
			ToolBar1.Buttons(13).Enabled = False
			mnuCut.Enabled = False
			mnuCopy.Enabled = False
			mnuPaste.Enabled = False
		Catch Exception As System.Exception
		End Try
	End Sub
	Private Sub btnCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomer.Click
		ShowCustomerInformation(1)
	End Sub
	
	''' <summary>
	''' Pending changes are offered for saving before loading, because a successful load replaces
	''' the global application data.
	''' </summary>
	Private Sub btnDatabaseLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseLoad.Click
		
		Dim iAnswer As MsgBoxResult
		If bApplicationChangesMade = True Then
			iAnswer = MsgBox("The application has changes." & Chr(13) & "Save these changes to the database?", MsgBoxStyle.YesNo, "Save Changes")
			If iAnswer = MsgBoxResult.Yes Then
				StoreToDatabase()
			End If
		End If
		
		' The meter list is dropped only after a load succeeds; answering No or cancelling the
		' open dialog leaves the form as it was.
		If LoadApplicationFromDatabase = True Then
			colSpecifiedMeters = Nothing
			' The outcome is recorded on the button's DialogResult property, the same way this
			' code reads frmDataBaseOpen's btnOpen.
			btnDatabaseLoad.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()
		End If
	End Sub
	
	''' <summary>
	''' Returns True only when a row was opened; the result is set by assigning to the function
	''' name.
	''' </summary>
	Friend Function LoadApplicationFromDatabase() As Boolean
		Dim frmOpenDb As New frmDataBaseOpen
		frmOpenDb.DataGrid1.PreferredColumnWidth = 85
		frmOpenDb.DataGrid1.DataSource = frmOpenDb.dsAppOpenOnly.Application
		frmOpenDb.DataGrid1.Tag = "ApplicationFind"
		frmOpenDb.ShowDialog()
		
		' Default result, kept whenever the user cancels or no row is current.
		LoadApplicationFromDatabase = False
		
		' Both conditions are needed: the dialog must end with OK and a row must be selected.
		' CurrentRowIndex is -1 with no current row under .NET; Mono gives 0 on an empty list, where
		' frmDataBaseOpen gives no OK.
		If frmOpenDb.btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK And Not frmOpenDb.DataGrid1.CurrentRowIndex = -1 Then
			LoadApplicationFromDatabase = True
			' The grid's current row index picks which application row is read into cApplication,
			' which also supplies the customer and application indexes used below.
			cApplication.GetApplicationInformation(OleDbConNewAppUpdate, OleDbDaApplication, frmOpenDb.DataGrid1.CurrentRowIndex)
			' A company name of a single space means no customer is stored; the index and name are
			' then cleared to "", which makes StoreToDatabase offer to associate a customer on the
			' next save.
			If Not cCustomer.CompanyName = " " Then
				'populate the global customer structure
				cCustomer.ReadCustomerInformation(OleDbConNewApps, OleDbDaNewApps, CInt(cCustomer.CustomerIndex))
			Else
				cCustomer.CustomerIndex = ""
				cCustomer.CompanyName = ""
			End If
			'populate the global pipe Data structure
			cApplication.cPipeData.GetApplicationPipeInformation(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex)
			'Populate the global process condition structure at min, normal, max
			cApplication.cProcessCondMin.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 1)
			' The last argument selects which process-condition record is read: 1 into the
			' minimum, 2 into the normal and 3 into the maximum structure.
			cApplication.cProcessCondNom.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 2)
			cApplication.cProcessCondMax.GetApplicationProcessParameters(OleDbConNewApps, OleDbDaNewApps, cApplication.ApplicationIndex, 3)
			
			'grab other fluid information records
			
			If cApplication.ApplicationFluidType = "Other Gas" Then
				' Extra fluid property records are read only for the two user-defined fluid types;
				' other fluid types need nothing more here.
				SetupOtherGasProperties(OleDbConNewAppUpdate, OleDbDaOtherGas, cApplication.ApplicationFluid)
			ElseIf cApplication.ApplicationFluidType = "Other Liquid" Then 
				SetupOtherLiquidProperties(OleDbConNewAppUpdate, OleDbDaOtherLiquids, cApplication.ApplicationFluid)
			End If
			
		End If
		frmOpenDb.Dispose()
	End Function
	
	Private Sub btnDatabaseStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseStore.Click
		StoreToDatabase()
	End Sub
	''' <summary>
	''' Writes the application, its pipe, process and fluid data and then any specified meters; it
	''' stops early only when no application name is given.
	''' </summary>
	Friend Sub StoreToDatabase()
		Dim iAnswer As MsgBoxResult
		
		Dim lCustomerIndex As Integer
		' A name is required; InputBox returns "" when cancelled, which ends up in the error
		' message below.
		If cApplication.ApplicationName = "" Then
			cApplication.ApplicationName = InputBox("Please Enter An Application Name", "Application Name")
			If cApplication.ApplicationName = "" Then
				MsgBox("Cannot save application data without an Application Name", _
					   MsgBoxStyle.Critical, _
					   "Input Error")
				Exit Sub
			End If
		End If
		
		'***check to see if this is a new application
		If cCustomer.CustomerIndex = "" Then
			' Associating a customer is optional; answering No, or leaving the customer dialog
			' without OK, saves the application with no customer.
			iAnswer = MsgBox("A customer is not associatied with this application." & Chr(13) & "Associate a customer?", MsgBoxStyle.YesNo, "Associate a customer")
			If iAnswer = MsgBoxResult.Yes Then
				'bring up the open customer form
				Dim frmDataBaseOpen As New frmDataBaseOpen
				frmDataBaseOpen.DataGrid1.DataSource = frmDataBaseOpen.dsDataSetCustomer.Customer
				frmDataBaseOpen.ShowDialog()
				' The customer grid's current row is turned into a customer index, which is then
				' used to read the full customer record.
				If frmDataBaseOpen.btnOpen.DialogResult = Windows.Forms.DialogResult.OK Then
					lCustomerIndex = cCustomer.GetCustomerIndex(OleDbConNewApps, OleDbDaNewApps, frmDataBaseOpen.DataGrid1.CurrentRowIndex)
					cCustomer.ReadCustomerInformation(OleDbConNewApps, OleDbDaNewApps, lCustomerIndex)
				End If
				frmDataBaseOpen.Dispose()
			End If
		End If
		
		' The application row is written first, followed by the pipe and process tables and then
		' the fluid-specific table.
		UpdateApplicationTable(OleDbConNewAppUpdate, OleDbDaApplication)
		'update pipe Data table
		UpdatePipeTable(OleDbConNewAppUpdate, OleDbDaAppPipes)
		'update process parameters table
		UpdateProcessParametersFlowRate(OleDbConNewAppUpdate, OleDbDaProcessParams)
		UpdateProcessParametersTemperature(OleDbConNewAppUpdate, OleDbDaProcessParams)
		UpdateProcessParametersPressure(OleDbConNewAppUpdate, OleDbDaProcessParams)
		
		'update other gas table
		If cApplication.ApplicationFluidType = "Other Gas" Then
			UpdateOtherGasParameters(OleDbConNewAppUpdate, OleDbDaOtherGas)
		ElseIf cApplication.ApplicationFluidType = "Other Liquid" Then 
			UpdateOtherLiquidParameters(OleDbConNewAppUpdate, OleDbDaOtherLiquids)
		ElseIf cApplication.ApplicationFluidType = "Liquified Gas" Then 
			UpdateLiquifiedGasParameters(OleDbConNewAppUpdate, OleDbDaLiquifiedGas)
		End If
		
		' colSpecifiedMeters is Nothing after a database load and may be empty, so meters and
		' accessories are saved only when at least one exists.
		If Not colSpecifiedMeters Is Nothing Then
			If colSpecifiedMeters.Count > 0 Then
				'save specified meter sizing
				SaveSpecifiedMeters(OleDbConNewAppUpdate, OleDbDaSpecMeters)
				SaveSpecifiedAccessories(OleDbConNewAppUpdate, OleDbDaAccessories)
			End If
		End If
		
		'disable store to database button
		bApplicationChangesMade = False
		' These are the three controls every change handler enables; disabling them together keeps
		' them matched with bApplicationChangesMade.
		btnDatabaseStore.Enabled = False
		ToolBar1.Buttons(6).Enabled = False
		mnuStoreToDatabase.Enabled = False
	End Sub
	''' <summary>
	''' Steps back one meter, stopping at 1; from position 2 the index becomes 1 and Previous is
	''' disabled.
	''' </summary>
	Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
		iMeterIndex = iMeterIndex - 1
		Dim iNumberToSkip As Integer = 1
		
		
		If iMeterIndex <= 1 Then
			btnPrevious.Enabled = False
			iMeterIndex = 1
		End If
		
		
		' The loop uses the shared cCurrentlySpecifiedMeter field as its variable, so leaving the
		' loop leaves that field on the chosen meter; for position 3 it exits on the third item.
		For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
			If iNumberToSkip = iMeterIndex Then Exit For
			iNumberToSkip = iNumberToSkip + 1
		Next 
		
		'display the current specified meter
		UpdateForm(cCurrentlySpecifiedMeter)
		btnNext.Enabled = True
		'Update index
		StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
	End Sub
	''' <summary>
	''' Fills the M22 group when the parent number is "M22" and the M23 group for any other value,
	''' then loads accessories, warnings, serial number and notes.
	''' </summary>
	Private Sub UpdateForm(ByRef cSpecMeter As clsSpecifiedMeter)
		'Updates the form with the specified Meter data
		
		Dim sizedM22 As clsSizedMeters
		Dim sizedM23 As clsSizedMeters
		' Only the group box for the meter's model is made visible.
		If cSpecMeter.ParentNumber = "M22" Then
			txtM22ParentModelNumber.Clear()
			'Update m22 information
			txtM22TagNumber.Text = cSpecMeter.TagNumber
			cbDoNotPrintMeter.Checked = cSpecMeter.PrintInfo
			cboM22ProcessFluid.Text = GetComboData(dsDataSetM22Features, "ProcessFluid", cSpecMeter.ProcessFluid)
			'update meter size
			' ProbeLength_MeterSize packs the M22 size code into characters 1-2 and the material
			' code into character 3 (Mid is 1-based). For a value "ABC", size is "AB" and material
			' is "C".
			cboM22Size.Text = GetComboData(dsDataSetM22Features, "Size", Mid(cSpecMeter.ProbeLength_MeterSize, 1, 2))
			cboM22Material.Text = GetComboData(dsDataSetM22Features, "Material", Mid(cSpecMeter.ProbeLength_MeterSize, 3, 1))
			cboM22Flange.Text = GetComboData(dsDataSetM22Features, "Flange", cSpecMeter.ProcessConnection_Flange)
			
			' Mounting values other than "L" and "R()" are treated as free text: the combo shows
			' its second item and the raw value goes into the text box.
			If cSpecMeter.ElectronicsMounting <> "L" And cSpecMeter.ElectronicsMounting <> "R()" Then
				cboM22ElectronicsMounting.Text = cboM22ElectronicsMounting.Items.Item(1)
				txtM22ElectronicsMountingM22.Text = cSpecMeter.ElectronicsMounting
			Else
				cboM22ElectronicsMounting.Text = GetComboData(dsDataSetM22Features, "ElectronicsMounting", cSpecMeter.ElectronicsMounting)
			End If
			cboM22DisplayOption.Text = GetComboData(dsDataSetM22Features, "DisplayOption", cSpecMeter.DisplayOptions)
			cboM22InputPower.Text = GetComboData(dsDataSetM22Features, "InputPower", cSpecMeter.InputPower)
			cboM22OutputSignal.Text = GetComboData(dsDataSetM22Features, "OutputSignal", cSpecMeter.OutputSignal)
			cboM22ProcessTemperature.Text = GetComboData(dsDataSetM22Features, "ProcessTemperature", cSpecMeter.ProcessTemperature)
			cboM22PressureTransducer.Text = GetComboData(dsDataSetM22Features, "PressureTransducer", cSpecMeter.PressureTransducer)
			'update meter dimensions
			gbModelM22.Visible = True
			gbModelM23.Visible = False
			' A temporary sized-meter object carries name, inside diameter and unit to ResizeMeter
			' and is released straight after.
			sizedM22 = New clsSizedMeters("MODEL_M22")
			sizedM22.cMeterM22.MeterSizeName = cSpecMeter.MeterSizeName
			sizedM22.cMeterM22.MeterInsideDiameter = cSpecMeter.InsideDiameter
			sizedM22.cMeterM22.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit
			ResizeMeter(sizedM22)
			sizedM22 = Nothing
			' The parent model combo shows item 0 for M22; the M23 branch uses item 1.
			cboM22ParentModelNumber.Text = cboM22ParentModelNumber.Items.Item(0)
			txtM22ParentModelNumber.Text = "M22"
		Else
			'update m23 info
			txtM23ParentModelNumber.Clear()
			txtM23TagNumber.Text = cSpecMeter.TagNumber
			cbDoNotPrintMeter.Checked = cSpecMeter.PrintInfo
			cboM23ProcessFluid.Text = GetComboData(dsDataSetM23Features, "ProcessFluid", cSpecMeter.ProcessFluid)
			cboM23ProbeLength.Text = GetComboData(dsDataSetM23Features, "ProbeLength", cSpecMeter.ProbeLength_MeterSize)
			If cSpecMeter.ElectronicsMounting <> "L" And cSpecMeter.ElectronicsMounting <> "R()" Then
				cboM23ElectronicsMounting.Text = cboM23ElectronicsMounting.Items.Item(1)
				txtM23ElectronicsMounting.Text = cSpecMeter.ElectronicsMounting
			Else
				cboM23ElectronicsMounting.Text = GetComboData(dsDataSetM23Features, "ElectronicsMounting", cSpecMeter.ElectronicsMounting)
			End If
			cboM23DisplayOption.Text = GetComboData(dsDataSetM23Features, "DisplayOption", cSpecMeter.DisplayOptions)
			cboM23InputPower.Text = GetComboData(dsDataSetM23Features, "InputPower", cSpecMeter.InputPower)
			cboM23OutputSignal.Text = GetComboData(dsDataSetM23Features, "OutputSignal", cSpecMeter.OutputSignal)
			cboM23ProcessTemperature.Text = GetComboData(dsDataSetM23Features, "ProcessTemperature", cSpecMeter.ProcessTemperature)
			cboM23PressureTransducer.Text = GetComboData(dsDataSetM23Features, "PressureTransducer", cSpecMeter.PressureTransducer)
			cboM23ProcessConnection.Text = GetComboData(dsDataSetM23Features, "ProcessConnection", cSpecMeter.ProcessConnection_Flange)
			
			gbModelM22.Visible = False
			gbModelM23.Visible = True
			sizedM23 = New clsSizedMeters("MODEL_M23")
			sizedM23.cMeterM23.MeterSizeName = cSpecMeter.MeterSizeName
			sizedM23.cMeterM23.MeterInsideDiameter = cSpecMeter.InsideDiameter
			sizedM23.cMeterM23.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit
			ResizeMeter(sizedM23)
			sizedM23 = Nothing
			cboM23ParentModelNumber.Text = cboM23ParentModelNumber.Items.Item(1)
			txtM23ParentModelNumber.Text = "M23"
		End If
		' The grids bind to the meter's own accessory data sets, so changes made in the grids act
		' on those data sets.
		dsSelectedAccessories = cSpecMeter.SelectedAccessories
		dgSelectedAccessories.DataSource = dsSelectedAccessories.Tables("Accessories")
		dgAvailableAccessories.DataSource = cSpecMeter.AvailableAccessories.Tables("Accessories")
		
		dsSelectedAccessories = cSpecMeter.AvailableAccessories
		txtSpecifiedMeterWarnings.Text = cSpecMeter.SpecifiedMeterWarnings
		txtSerialNumber.Text = cSpecMeter.SerialNumber
		txtSpecialNotes.Text = cSpecMeter.SpecialNotes
		
		UpdateModelCode()
	End Sub
	
	
	''' <summary>
	''' Turns an order code into its description by searching the named table's view sorted on
	''' ordercode; the description is what the combo boxes display.
	''' </summary>
	Private Function GetComboData(ByRef dsDataSet As DataSet, ByVal sTable As String, ByVal sData As String) As String
		'function will return description of the order code for update
		'purposes and adding items back into the drop down after
		'receiving an order code from the data set.
		Dim iRowLocation As Integer
		Dim dvHold As System.Data.DataView
		Dim sDescription As String
		
		Try
			dvHold = New DataView
			dvHold.Table = dsDataSet.Tables(sTable)
			' DataView.Find searches the sort column, so this sort makes sData match against
			' ordercode.
			dvHold.Sort = "ordercode ASC"
			
			'get the current sizing information into the combo boxes.
			'find the data sent to the function and get and return the value
			iRowLocation = dvHold.Find(sData)
			' An unmatched code makes Find return -1, and Item(-1) then throws, which sends
			' control to the Catch.
			sDescription = CStr(dvHold.Item(iRowLocation).Item("description"))
			dvHold.Dispose()
			
			GetComboData = sDescription
		Catch ex As Exception
			' A missing table, an unmatched code or any other error returns this fixed fallback
			' string instead of raising.
			GetComboData = "V"
		End Try
		
	End Function
	
	
	
	''' <summary>
	''' Moves forward one meter, stopping at the last; with three meters, going from 2 to 3 disables
	''' Next.
	''' </summary>
	Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
		iMeterIndex = iMeterIndex + 1
		Dim iNumberToSkip As Integer = 1
		
		' Clamping at Count keeps the walk below from running past the end of the collection.
		If iMeterIndex >= colSpecifiedMeters.Count Then
			btnNext.Enabled = False
			iMeterIndex = colSpecifiedMeters.Count
		End If
		
		For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
			If iNumberToSkip = iMeterIndex Then Exit For
			iNumberToSkip = iNumberToSkip + 1
		Next 
		
		'display the current specified meter
		UpdateForm(cCurrentlySpecifiedMeter)
		btnPrevious.Enabled = True
		'Update index
		StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
	End Sub
	
	''' <summary>
	''' Marks the application as changed and enables the button, toolbar button 6 and menu item used
	''' to store it.
	''' </summary>
	Private Sub cboM22Size_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Size.Click
		bUserClick = True
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
		'Remove the specified meter from the collection
		colSpecifiedMeters.Remove(iMeterIndex)
		' The current meter is cleared and then set again by the walk below.
		cCurrentlySpecifiedMeter = Nothing
		
		If colSpecifiedMeters.Count = 0 Then
			'no more specified meters, exit.
			Me.Close()
		Else
			' Deleting the last meter moves the index back onto the new last one; with three
			' meters, deleting position 3 leaves index 2 of 2.
			If iMeterIndex > colSpecifiedMeters.Count Then
				iMeterIndex = colSpecifiedMeters.Count
			End If
			
			If colSpecifiedMeters.Count < 2 Then
				btnPrevious.Enabled = False
				btnNext.Enabled = False
			ElseIf iMeterIndex > 1 Then 
				' Both directions are offered only when the index sits in the middle; with four
				' meters left and index 2, both buttons are enabled.
				If colSpecifiedMeters.Count > 2 And colSpecifiedMeters.Count <> iMeterIndex Then
					btnPrevious.Enabled = True
					btnNext.Enabled = True
				Else
					btnPrevious.Enabled = True
					btnNext.Enabled = False
				End If
			Else
				btnPrevious.Enabled = False
				btnNext.Enabled = True
			End If
			'Find and set the current specified meter.  Skip the index
			Dim iNumberToSkip As Integer = 1
			' Same walk as in Previous and Next, run after the index has been clamped.
			For Each cCurrentlySpecifiedMeter In colSpecifiedMeters
				If iNumberToSkip = iMeterIndex Then Exit For
				iNumberToSkip = iNumberToSkip + 1
			Next 
			
			'display the current specified meter
			UpdateForm(cCurrentlySpecifiedMeter)
			'Update index
			StatusBar1.Panels(0).Text = iMeterIndex & " of " & colSpecifiedMeters.Count
		End If
	End Sub
	
	'If we are editing text, change the flags
	Private Sub txtM23TagNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23TagNumber.TextChanged
		' The tag number is written straight into the current meter on every change, and the form
		' is marked as changed.
		cCurrentlySpecifiedMeter.TagNumber = txtM23TagNumber.Text
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM23ParentModelNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ParentModelNumber.Click
		' Every click handler below marks the same change flag and enables the same three store
		' controls.
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM23ProcessFluid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessFluid.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM23ProbeLength_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProbeLength.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM23ElectronicsMounting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ElectronicsMounting.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM23DisplayOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23DisplayOption.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
	Private Sub cboM23InputPower_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23InputPower.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
	Private Sub cboM23OutputSignal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23OutputSignal.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
	Private Sub cboM23ProcessTemperature_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessTemperature.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
	Private Sub cboM23PressureTransducer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23PressureTransducer.Click
		' This handler also sets bUserClick, as cboM22Size_Click does.
		bUserClick = True
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
	Private Sub cboM23ProcessConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	'if we are editing text, change the flags
	Private Sub txtM22TagNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM22TagNumber.TextChanged
		' TextChanged also fires when UpdateForm fills this box, so showing a meter with a
		' different tag number marks the application as changed.
		cCurrentlySpecifiedMeter.TagNumber = txtM22TagNumber.Text
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM22ParentModelNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ParentModelNumber.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM22ProcessFluid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ProcessFluid.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	Private Sub cboM22Material_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Material.Click
		bApplicationChangesMade = True
		btnDatabaseStore.Enabled = True
		ToolBar1.Buttons(6).Enabled = True
		mnuStoreToDatabase.Enabled = True
	End Sub
	
End Class
