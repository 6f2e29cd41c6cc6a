''' <summary>
''' The jobs of the program run from its windows as a user runs them: the main window's fields,
''' buttons and toolbar, then the Specify Meter window and the dialogs they open, answered through
''' their own controls (DialogAnswerer).
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly frmMain As frmApplication

    Public Sub New()
        StartProgram()
        frmMain = New frmApplication
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' Disposes every window left, frmMain and the hidden printing status window that Mono leaves
    ''' open when a print fails.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing a form removes it from Application.OpenForms, so the loop counts down from the
        ' last index; counting up would skip forms as the later ones shift down into the freed
        ' index.
        For iForm As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Application.OpenForms(iForm).Dispose()
        Next
        ' frmMain is disposed directly as well, so it is covered even when it is no longer listed
        ' in OpenForms.
        frmMain.Dispose()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Water in a 2-inch schedule 40 pipe, 20, 50 and 100 gal/min at 70 deg F and 50 psi-G, the
    ''' maximum condition at dblMaxTemperature and dblMaxPressure; then Calculate.
    ''' </summary>
    Private Sub EnterWater(Optional ByVal dblMaxTemperature As Double = 70, Optional ByVal dblMaxPressure As Double = 50)
        ' The fields are set through their Text properties rather than typed, so the results
        ' depend only on the final values and not on keystroke handling. The defaults give the
        ' same minimum, nominal and maximum conditions, and AtAt 600 and 400 the maximum condition
        ' alone moves.
        With frmMain
            .txtApplicationName.Text = "Cooling water"
            .cboPipeSize.Text = "2"
            .cboPipeSchedule.Text = "40"
            .txtFlowMin.Text = "20"
            .txtFlowNom.Text = "50"
            .txtFlowMax.Text = "100"
            .txtTemperatureMin.Text = "70"
            .txtTemperatureNom.Text = "70"
            ' CStr gives "70" for the default and "600" for the coupled-rules test, the form in
            ' which a user would type it.
            .txtTemperatureMax.Text = CStr(dblMaxTemperature)
            .txtPressureMin.Text = "50"
            .txtPressureNom.Text = "50"
            .txtPressureMax.Text = CStr(dblMaxPressure)
        End With
        ' Calculate runs through Answer with no replies, so the sized-meter grid is filled before
        ' the caller reads it.
        Answer(Sub() frmMain.btnCalculate.PerformClick())
    End Sub

    ''' <summary>
    ''' Chooses the sized meter of size sSize and clicks Specify; actSpecify acts in the Specify
    ''' Meter window, which is closed after it.
    ''' </summary>
    Private Sub Specify(ByVal sSize As String, ByVal actSpecify As Action(Of frmSpecifyMeter))
        For Each dgvrRow As DataGridViewRow In frmMain.dgvSizedMeters.Rows
            If CStr(dgvrRow.Cells(1).Value) = sSize Then frmMain.dgvSizedMeters.CurrentCell = dgvrRow.Cells(0)
        Next
        ' The window opened by Specify is cast to frmSpecifyMeter before actSpecify sees it, so a
        ' different window here fails with an invalid cast rather than a wrong assert.
        Answer(Sub() frmMain.btnSpecify.PerformClick(), Sub(frmWindow) actSpecify(CType(frmWindow, frmSpecifyMeter)))
    End Sub

    ''' <summary>
    ''' No row is chosen here: the button reopens the Specify Meter window on the meters already in
    ''' colSpecifiedMeters.
    ''' </summary>
    Private Sub SpecifiedMeters(ByVal actSpecify As Action(Of frmSpecifyMeter))
        Answer(Sub() frmMain.btnSpecifiedMeters.PerformClick(), Sub(frmWindow) actSpecify(CType(frmWindow, frmSpecifyMeter)))
    End Sub

    ''' <summary>
    ''' A user's pick in a combo box: its Click, the item, then SelectionChangeCommitted, each raised
    ''' through the control's protected On method as a user's action raises it.
    ''' </summary>
    Private Shared Sub Pick(ByVal cboBox As ComboBox, ByVal iItem As Integer)
        ' The order is Click, then SelectedIndex, then SelectionChangeCommitted. Handlers tied to
        ' the committed change therefore see the new index, while SelectedIndexChanged fires from
        ' the assignment between the two.
        Raise(cboBox, "OnClick", EventArgs.Empty)
        cboBox.SelectedIndex = iItem
        Raise(cboBox, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Text typed in a combo box's own box while its list is open: Windows raises
    ''' SelectedIndexChanged with the typed text as the list follows it; Mono does not, so it is
    ''' raised here.
    ''' </summary>
    Private Shared Sub TypeIn(ByVal cboBox As ComboBox, ByVal sText As String)
        ' Setting Text alone raises TextChanged but not SelectedIndexChanged when the text matches
        ' no item's index change, which is why the event is raised by hand.
        cboBox.Text = sText
        Raise(cboBox, "OnSelectedIndexChanged", EventArgs.Empty)
    End Sub

    Private Shared Sub ClickToolBar(ByVal tbToolBar As ToolBar, ByVal iButton As Integer)
        ' The event args carry the ToolBarButton object at iButton, so the form's handler tells
        ' buttons apart exactly as it does for a real click.
        Raise(tbToolBar, "OnButtonClick", New ToolBarButtonClickEventArgs(tbToolBar.Buttons(iButton)))
    End Sub

    Private Shared Sub Raise(ByVal ctlControl As Control, ByVal sMethod As String, ByVal eArgs As EventArgs)
        Try
            ' GetMethod with NonPublic and Instance finds the protected On method on the control's
            ' runtime type, including inherited ones. Invoke then calls it with the single
            ' EventArgs argument. A name that matches no method makes GetMethod return Nothing,
            ' and the Invoke call then fails.
            ctlControl.GetType().GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(ctlControl, New Object() {eArgs})
        Catch ex As Reflection.TargetInvocationException
            ' Reflection wraps anything the handler throws in TargetInvocationException, so the
            ' inner exception is rethrown and a test sees the handler's own error.
            Throw ex.InnerException
        End Try
    End Sub

    Private Shared Function Code(ByVal frmSpecify As frmSpecifyMeter) As String
        ' For example, "Model Code: M22-V-20S-150-L-DD-DC-1AH-ST-NP" becomes
        ' "M22-V-20S-150-L-DD-DC-1AH-ST-NP", the form in which the tests compare codes.
        Return frmSpecify.lblModelCode.Text.Replace("Model Code: ", "")
    End Function

    Private Shared Function Meter(ByVal iMeter As Integer) As clsSpecifiedMeter
        ' Meter(1) is read as the first specified meter throughout these tests, so the index
        ' starts at 1.
        Return CType(colSpecifiedMeters(iMeter), clsSpecifiedMeter)
    End Function

    Private Shared Function Join(ByVal ParamArray objValues() As Object) As String
        ' String.Join calls ToString on each value and turns Nothing into an empty string. That is
        ' why an empty application name makes the startup check begin with a space: "" + " " +
        ' "Water".
        Return String.Join(" ", objValues)
    End Function

    ''' <summary>
    ''' Answers a file dialog of Mono (a form with an editable File name combo box) with sFile.
    ''' </summary>
    Private Shared Function FileReply(ByVal sFile As String, ByVal sButton As String) As Action(Of Form)
        Return Sub(frmWindow As Form)
                   ' Only a control whose type is exactly ComboBox, not a subclass, and whose
                   ' style is DropDown is taken as the editable File name box. The path is written
                   ' into its text before the button named by sButton is pressed.
                   Find(Of ComboBox)(frmWindow, Function(cboBox) cboBox.GetType() Is GetType(ComboBox) AndAlso _
                       cboBox.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                   Reply(sButton)(frmWindow)
               End Sub
    End Function

    ''' <summary>
    ''' Answers a database list (frmDataBaseOpen) with the row whose sColumn is iIndex, then Open.
    ''' </summary>
    Private Shared Function OpenRow(ByVal sColumn As String, ByVal iIndex As Integer) As Action(Of Form)
        Return Sub(frmWindow As Form)
                   Dim frmOpen As frmDataBaseOpen = CType(frmWindow, frmDataBaseOpen)
                   ' The grid is bound to a DataTable, so the row is looked up in the table
                   ' itself.
                   Dim dtRows As DataTable = CType(frmOpen.DataGrid1.DataSource, DataTable)
                   ' Select returns the rows whose sColumn equals iIndex. The first of them is
                   ' located by its position in the table, and that position becomes the grid's
                   ' current row before Open. If no row matches, indexing (0) throws, so a missing
                   ' row fails the test at this point.
                   frmOpen.DataGrid1.CurrentRowIndex = dtRows.Rows.IndexOf(dtRows.Select(sColumn & " = " & iIndex)(0))
                   frmOpen.btnOpen.PerformClick()
               End Sub
    End Function

    Private Shared Function Accessories(ByVal dsAccessories As DataSet, ByVal ParamArray sColumns() As String) As String
        ' The values are collected row by row and, within a row, in the order of sColumns. For one
        ' row with Qty 2 and OrderCode MB, the columns "Qty", "OrderCode" give "2 MB". An empty
        ' table gives "".
        Dim sValues As New Collections.Generic.List(Of String)
        For Each drRow As DataRow In dsAccessories.Tables("Accessories").Rows
            For Each sColumn As String In sColumns
                sValues.Add(CStr(drRow(sColumn)))
            Next
        Next
        Return String.Join(" ", sValues)
    End Function

#End Region

    <Fact>
    Public Sub TheProgramStartsOnABlankApplicationThatAnEditMarksChanged()
        ' The test host's command line names no .vta file: nothing is loaded and Timer1 stays off.
        CheckStartup(frmMain)
        With frmMain
            ' Timer1 is what opens the meters after a file load, so it staying off shows that no
            ' file was taken from the command line.
            Assert.False(.Timer1.Enabled)
            ' txtApplicationName is empty, which is why the expected text starts with a space,
            ' followed by the fluid, units and the zero maximum flow and pressure.
            Assert.Equal(" Water Water Volumetric ANSI Pipe gal min 0 deg F 0 psi-G", Join(.txtApplicationName.Text, _
                .cboFluidType.Text, .cboFluid.Text, .cboFlowRateType.Text, .cboPipeType.Text, .cboFlowUnit.Text, _
                .cboFlowTime.Text, .txtFlowMax.Text, .cboTemperatureUnit.Text, .txtPressureMax.Text, .cboPressureUnit.Text))
            Assert.Equal(0, .dgvSizedMeters.Rows.Count)
            ' Or requires both the Store button and toolbar button 6 to be disabled before any
            ' edit.
            Assert.False(.btnDatabaseStore.Enabled Or .ToolBar1.Buttons(6).Enabled)
            .txtFlowMax.Text = "100"
            ' A single edit to the maximum flow must set bApplicationChangesMade and enable both
            ' store controls together.
            Assert.True(bApplicationChangesMade And .btnDatabaseStore.Enabled And .ToolBar1.Buttons(6).Enabled)
            ' Toolbar button 1 is expected to return to the blank application: the flow goes back
            ' to "0" and the changed flag and both store controls are cleared.
            ClickToolBar(.ToolBar1, 1)
            Assert.Equal("0", .txtFlowMax.Text)
            Assert.False(bApplicationChangesMade Or .btnDatabaseStore.Enabled Or .ToolBar1.Buttons(6).Enabled)
        End With
    End Sub

    <Fact>
    Public Sub AVtaFileNamedOnTheCommandLineIsOpenedAtStart()
        ' The program in a process of its own, started on a .vta file in a folder with a space. The
        ' file is a named pipe: the write goes through only when the program opens that file.
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "vta start " & Guid.NewGuid().ToString("N"))
        Dim sFile As String = IO.Path.Combine(sFolder, "cooling water.vta")
        Dim sText As String
        Dim prcProgram As Diagnostics.Process
        Dim tskWrite As Threading.Tasks.Task
        Dim bOpened As Boolean

        ' The real application text is written first by StoreApplicationData and read back into
        ' sText. The file is then deleted and recreated as a FIFO of the same name, so the content
        ' the program reads is a genuine .vta.
        IO.Directory.CreateDirectory(sFolder)
        StoreApplicationData(sFile)
        sText = IO.File.ReadAllText(sFile)
        IO.File.Delete(sFile)
        ' The path is quoted because the folder name contains spaces; WaitForExit makes sure the
        ' FIFO exists before the program starts.
        Diagnostics.Process.Start("mkfifo", """" & sFile & """").WaitForExit()
        ' The program's assembly and the .vta path are passed to mono as two separately quoted
        ' arguments, so the program receives the file path as one argument despite its spaces.
        prcProgram = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", """" & _
            IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VortexSizer.exe") & """ """ & sFile & """") _
            With {.UseShellExecute = False})
        Try
            ' Writing to a FIFO blocks until a reader opens it. The task therefore finishes only
            ' when the program opens the file, and Wait returns False if that does not happen
            ' within 20 seconds.
            tskWrite = Threading.Tasks.Task.Run(Sub() IO.File.WriteAllText(sFile, sText))
            bOpened = tskWrite.Wait(20000)
            ' Opening the pipe here releases a write that nobody read.
            If Not bOpened Then Threading.Tasks.Task.Run(Function() IO.File.ReadAllText(sFile))
            Assert.True(bOpened, "The program did not open " & sFile)
        Finally
            ' The program is killed in Finally so no process outlives the test, whether or not the
            ' assert passed.
            If Not prcProgram.HasExited Then prcProgram.Kill()
            prcProgram.WaitForExit(5000)
        End Try
        IO.Directory.Delete(sFolder, True)
    End Sub

    <Fact>
    Public Sub AWaterAndAGasApplicationAreCalculated()
        Dim sMeters As New Collections.Generic.List(Of String)
        EnterWater()
        For Each dgvrRow As DataGridViewRow In frmMain.dgvSizedMeters.Rows
            sMeters.Add(Join(dgvrRow.Cells(0).Value, dgvrRow.Cells(1).Value, dgvrRow.Cells(2).Value, dgvrRow.Cells(3).Value))
        Next
        Assert.Equal(New String() {"In-line 1.5-inch Yes 5.51 gal/min", "In-line 2-inch Yes 9.21 gal/min", _
            "In-line 3-inch No 20.59 gal/min", "Insertion 2 Yes 10.46 gal/min"}, sMeters)
        ' Val reads the leading number of "62.301 lb/ft^3", and the precision of 3 compares to
        ' three decimals. The unit is checked separately on the next line.
        Assert.Equal(62.301, Val(frmMain.txtDensityMax.Text), 3)
        Assert.EndsWith(" lb/ft^3", frmMain.txtDensityMax.Text)
        ' Row 2 is the 3-inch meter, the one marked No. Column 11 holds the reasons it does not
        ' fit.
        Assert.Equal("Below Meter Minimum Flow; Velocity Low", CStr(frmMain.dgvSizedMeters.Rows(2).Cells(11).Value))

        With frmMain
            .cboFluidType.Text = "Other Gas"
            ' Choosing Other Gas relabels the first property box and shows the third, which the
            ' gas values below fill in.
            Assert.Equal("Viscosity (cP) True", Join(.lblProperty1.Text, .txtProperty3.Visible))
            .cboFluid.Text = "Test air"
            .txtProperty1.Text = "0.0181"
            .txtProperty2.Text = "1"
            .txtProperty3.Text = "1"
            .cboFlowRateType.Text = "Mass"
            .cboFlowUnit.Text = "lb"
            .cboFlowTime.Text = "hr"
            .cboPipeSize.Text = "4"
            .txtFlowMin.Text = "1500"
            .txtFlowNom.Text = "2000"
            .txtFlowMax.Text = "4000"
            .txtPressureMin.Text = "100"
            .txtPressureNom.Text = "100"
            .txtPressureMax.Text = "100"
        End With
        Answer(Sub() frmMain.btnCalculate.PerformClick())
        Assert.Equal(0.585, Val(frmMain.txtDensityMax.Text), 3)
        ' The insertion meter is the last row, as in the water results, and its fifth column adds
        ' the maximum flow.
        With frmMain.dgvSizedMeters.Rows(frmMain.dgvSizedMeters.Rows.Count - 1)
            Assert.Equal("Insertion 4 Yes 1,216.90 lb/hr 55,835.78 lb/hr", Join(.Cells(0).Value, .Cells(1).Value, _
                .Cells(2).Value, .Cells(3).Value, .Cells(4).Value))
        End With

        ' Stored, calculated with another gravity, then loaded back with the stored gas.
        Answer(Sub() frmMain.btnDatabaseStore.PerformClick(), Reply("No"))
        frmMain.txtProperty3.Text = "2"
        Answer(Sub() frmMain.btnCalculate.PerformClick())
        ' Toolbar button 5 opens the database list. The row picked is the ApplicationIndex just
        ' stored, so the third property value of 2 is replaced by the stored 1 and the density
        ' returns to 0.585.
        Answer(Sub() ClickToolBar(frmMain.ToolBar1, 5), OpenRow("ApplicationIndex", cApplication.ApplicationIndex))
        Assert.Equal("Test air 0.0181 1 1 0.585", Join(frmMain.cboFluid.Text, frmMain.txtProperty1.Text, _
            frmMain.txtProperty2.Text, frmMain.txtProperty3.Text, Format(Val(frmMain.txtDensityMax.Text), "0.000")))
    End Sub

    <Fact>
    Public Sub AnM22IsSpecifiedAndEachFeatureChangesItsModelCode()
        Dim sCodes As New Collections.Generic.List(Of String)
        EnterWater()
        ' One code is recorded before any pick, with the status text in front, and one after each
        ' of the nine picks, giving the ten entries expected below.
        Specify("2-inch", Sub(f)
            sCodes.Add(Join(f.StatusBar1.Panels(0).Text, Code(f)))
            For Each cboFeature As ComboBox In New ComboBox() {f.cboM22ProcessFluid, f.cboM22Size, f.cboM22Material, _
                    f.cboM22Flange, f.cboM22ElectronicsMounting, f.cboM22DisplayOption, f.cboM22InputPower, _
                    f.cboM22OutputSignal, f.cboM22ProcessTemperature}
                ' Item indices are chosen per box: size 5, flange and output signal 2, material 0,
                ' and every other box 1. Each pick changes exactly one segment, for example the
                ' size pick turns "20S" into "30S".
                Pick(cboFeature, If(cboFeature Is f.cboM22Size, 5, If(cboFeature Is f.cboM22Flange Or _
                    cboFeature Is f.cboM22OutputSignal, 2, If(cboFeature Is f.cboM22Material, 0, 1))))
                sCodes.Add(Code(f))
            Next
            ' The size picked, the Sizing tab shows the 3-inch meter.
            Assert.Equal("3-inch", f.dgvSelectedMeter.Rows(1).Cells(1).Value)
            ' The menu's Close hides the window rather than leaving it shown, which the next
            ' assert checks.
            f.mnuClose.PerformClick()
            Assert.False(f.Visible)
        End Sub)
        Assert.Equal(New String() {"1 of 1 M22-V-20S-150-L-DD-DC-1AH-ST-NP", "M22-VT-20S-150-L-DD-DC-1AH-ST-NP", _
            "M22-VT-30S-150-L-DD-DC-1AH-ST-NP", "M22-VT-30C-150-L-DD-DC-1AH-ST-NP", "M22-VT-30C-300-L-DD-DC-1AH-ST-NP", _
            "M22-VT-30C-300-R()-DD-DC-1AH-ST-NP", "M22-VT-30C-300-R()-ND-DC-1AH-ST-NP", "M22-VT-30C-300-R()-ND-AC-1AH-ST-NP", _
            "M22-VT-30C-300-R()-ND-AC-1AM-ST-NP", "M22-VT-30C-300-R()-ND-AC-1AM-HT-NP"}, sCodes)
        ' All nine picks edit the one meter, so the count stays 1 and Meter(1) carries the last
        ' value of every field.
        Assert.Equal("1 3-inch 30C 300 R() HT", Join(colSpecifiedMeters.Count, Meter(1).MeterSizeName, _
            Meter(1).ProbeLength_MeterSize, Meter(1).ProcessConnection_Flange, Meter(1).ElectronicsMounting, Meter(1).ProcessTemperature))
    End Sub

    <Fact>
    Public Sub SwitchingToM23AndBackAsksAndAddsANewMeter()
        EnterWater()
        Specify("2-inch", Sub(f)
            ' Changing the parent model number prompts first. Answering No keeps the first meter
            ' and its group box, so the count stays "1 of 1".
            Assert.Contains("Do you want to create a NEW meter?", Answer(Sub() f.cboM22ParentModelNumber.SelectedIndex = 1, Reply("No"))(0))
            Assert.Equal("1 of 1 M22 True", Join(f.StatusBar1.Panels(0).Text, Meter(1).ParentNumber, f.gbModelM22.Visible))
            ' Answering Yes adds a second meter in the other model, so the status shows "2 of 2"
            ' and that model's group box becomes visible.
            Answer(Sub() f.cboM22ParentModelNumber.SelectedIndex = 1, Reply("Yes"))
            Assert.Equal("2 of 2 M23-V-SL-L-DD-DC-1AH-ST-NP-CNPT True", Join(f.StatusBar1.Panels(0).Text, Code(f), f.gbModelM23.Visible))
            ' Row 0 of the Sizing tab's grid gives the meter type and row 1 the size, now the
            ' insertion meter at 2.
            Assert.Equal("Insertion 2", Join(f.dgvSelectedMeter.Rows(0).Cells(1).Value, f.dgvSelectedMeter.Rows(1).Cells(1).Value))
            ' Switching back also prompts, and Yes adds a third meter rather than returning to the
            ' first, as the parent numbers checked afterwards show.
            Answer(Sub() f.cboM23ParentModelNumber.SelectedIndex = 0, Reply("Yes"))
            Assert.Equal("3 of 3 M22-V-05S-150-L-DD-DC-1AH-ST-NP True", Join(f.StatusBar1.Panels(0).Text, Code(f), f.gbModelM22.Visible))
            f.btnClose.PerformClick()
        End Sub)
        Assert.Equal("M22 M23 M22", Join(Meter(1).ParentNumber, Meter(2).ParentNumber, Meter(3).ParentNumber))
    End Sub

    <Fact>
    Public Sub TheCoupledRulesFollowTheChoicesAndTheApplication()
        ' At most 600 deg F and 400 psi-G (414.7 psi-A).
        EnterWater(600, 400)
        Specify("2-inch", Sub(f)
            ' Above 500 deg F the high temperature choice is forced.
            Assert.EndsWith("-HT-NP", Code(f))
            ' Index 0 is refused while the maximum temperature is above 500 deg F, and the box
            ' snaps back to index 1.
            Pick(f.cboM22ProcessTemperature, 0)
            Assert.Equal(1, f.cboM22ProcessTemperature.SelectedIndex)
            ' DC loop power takes the 1AHL output; leaving it gives the list back.
            Pick(f.cboM22InputPower, 2)
            Assert.Contains("-DCL-1AHL-", Code(f))
            Pick(f.cboM22InputPower, 0)
            Assert.Contains("-DC-1AH-", Code(f))
            ' In V service the H/L text, typed, takes DC loop power too.
            TypeIn(f.cboM22OutputSignal, "One analog output (4-20 mA), one pulse, H/L")
            Assert.Contains("-DCL-1AHL-", Code(f))
            Pick(f.cboM22InputPower, 0)
            ' VTP: the transducer rises to the range of 414.7 psi-A; a higher one stays.
            Pick(f.cboM22ProcessFluid, 2)
            Assert.EndsWith("-P4", Code(f))
            Pick(f.cboM22PressureTransducer, 5)
            Assert.EndsWith("-P5", Code(f))
            Pick(f.cboM22PressureTransducer, 1)
            Assert.EndsWith("-P4", Code(f))
            ' The 1AHL output takes DC loop power.
            Pick(f.cboM22OutputSignal, 1)
            Assert.Contains("-DCL-1AHL-", Code(f))
            ' From 6-inch the flanges start at 150#, which is below 400 psi-G.
            Assert.Equal(7, f.cboM22Flange.Items.Count)
            Pick(f.cboM22Size, 8)
            Assert.Equal("6 ANSI 150# Flange", Join(f.cboM22Flange.Items.Count, f.cboM22Flange.Text))
            ' Picking the 150# flange brings up a warning that needs OK. Picking index 1 opens no
            ' dialog, so Answer returns an empty list, and the code then shows "-80S-300-".
            Assert.Contains("Connection class 150 below the maximum pressure (limit 285 psi-G)", _
                Answer(Sub() Pick(f.cboM22Flange, 0), Reply("OK"))(0))
            Assert.Equal(0, Answer(Sub() Pick(f.cboM22Flange, 1)).Count)
            Assert.Contains("-80S-300-", Code(f))
            ' The M23: a compact probe takes the compression connections only.
            Answer(Sub() f.cboM22ParentModelNumber.SelectedIndex = 1, Reply("Yes"))
            TypeIn(f.cboM23OutputSignal, "One analog output (4-20 mA), one pulse, H/L")
            Assert.Contains("-DCL-1AHL-", Code(f))
            Assert.Equal(21, f.cboM23ProcessConnection.Items.Count)
            Pick(f.cboM23ProbeLength, 1)
            ' In a code such as "M23-V-SL-L-...", characters 5 to 8 are "-SL-". The compact probe
            ' makes them "-CL-" and cuts the connection list from 21 to 7, with CNPT shown in the
            ' text box.
            Assert.Equal("7 -CL- CNPT", Join(f.cboM23ProcessConnection.Items.Count, Code(f).Substring(5, 4), f.txtM23ProcessConnection.Text))
            Assert.Contains("Connection class 150 below", Answer(Sub() Pick(f.cboM23ProcessConnection, 1), Reply("OK"))(0))
            Assert.EndsWith("-C150", Code(f))
            f.btnClose.PerformClick()
        End Sub)
    End Sub

    <Fact>
    Public Sub TheRemoteCableLengthTakesANumberOfFeetUpTo50()
        EnterWater()
        Specify("2-inch", Sub(f)
            Dim txtLength As TextBox = f.txtM22ElectronicsMountingM22
            ' Index 1 is remote mounting, which adds a warning until a cable length is given.
            Pick(f.cboM22ElectronicsMounting, 1)
            Assert.Contains("Remote mounting: enter the cable length", f.txtSpecifiedMeterWarnings.Text)
            ' "25" is accepted. "75" is above the 50-foot limit and "abc" is not a number; each of
            ' those is answered with OK and leaves the meter at R(50), so the code carries the
            ' same segment.
            For Each sEntry As String In New String() {"25", "75", "abc"}
                ' Entering the box asks for the length, leaving it takes it.
                Assert.Contains("Enter the remote cable length in feet.", Answer(Sub() txtLength.Focus(), Reply("OK"))(0))
                txtLength.Text = sEntry
                ' Focus moving to the tag number box is what makes the length box take its value.
                ' The messages shown are joined so that Contains can find the one expected for
                ' this entry.
                Dim sShown As String = String.Join("", Answer(Sub() f.txtM22TagNumber.Focus(), _
                    If(sEntry = "25", New Action(Of Form)() {}, New Action(Of Form)() {Reply("OK")})))
                If sEntry = "75" Then Assert.Contains("cannot be above 50.0 feet", sShown)
                If sEntry = "abc" Then Assert.Contains("Value entered was not in the correct format.", sShown)
                Assert.Equal(If(sEntry = "25", "R(25)", "R(50)"), Meter(1).ElectronicsMounting)
                Assert.Contains("-" & Meter(1).ElectronicsMounting & "-", Code(f))
            Next
            ' Once a length has been taken, the remote mounting warning is no longer listed.
            Assert.DoesNotContain("Remote mounting", f.txtSpecifiedMeterWarnings.Text)
            f.btnClose.PerformClick()
        End Sub)
    End Sub

    <Fact>
    Public Sub AccessoriesAreAddedCountedAndRemoved()
        EnterWater()
        Specify("2-inch", Sub(f)
            f.TabControl1.SelectedTab = f.tpAccessories
            ' The focus and Qty + 1 / - 1 in an empty grid do nothing.
            f.dgSelectedAccessories.Focus()
            f.btnIncrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal(0, Meter(1).SelectedAccessories.Tables("Accessories").Rows.Count)
            Assert.Equal("CBL25 CBL50 MB CAL SWK", Accessories(Meter(1).AvailableAccessories, "ordercode"))
            ' Available row 2 is MB, the third of "CBL25 CBL50 MB CAL SWK". Add moves it to the
            ' selected list, and the two increments and one decrement leave a quantity of 2.
            f.dgAvailableAccessories.CurrentRowIndex = 2
            f.btnAdd.PerformClick()
            f.btnIncrement.PerformClick()
            f.btnIncrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal("2 MB", Accessories(Meter(1).SelectedAccessories, "Qty", "OrderCode"))
            ' Two decrements from 2 leave 1, so the quantity does not drop below 1 and the row is
            ' not removed.
            f.btnDecrement.PerformClick()
            f.btnDecrement.PerformClick()
            Assert.Equal("1 MB", Accessories(Meter(1).SelectedAccessories, "Qty", "OrderCode"))
            ' Remove All returns MB to the end of the available list, where the assert on the next
            ' lines expects it after CAL and SWK.
            f.btnRemoveAll.PerformClick()
            f.dgAvailableAccessories.Focus()
            f.dgSelectedAccessories.Focus()
            Assert.Equal("", Accessories(Meter(1).SelectedAccessories, "Qty", "OrderCode"))
            Assert.Equal("CBL25 CBL50 CAL SWK MB", Accessories(Meter(1).AvailableAccessories, "ordercode"))
            Assert.True(f.btnDatabaseStore.Enabled)
            ' Each Add takes the current available row, so the two clicks move CBL25 and then
            ' CBL50.
            f.btnAdd.PerformClick()
            f.btnAdd.PerformClick()
            ' The second selected accessory, picked in its list, is the one removed.
            f.dgSelectedAccessories.CurrentRowIndex = 1
            ' Removing selected row 1 sends CBL50 back to the end of the available list and leaves
            ' only CBL25 selected.
            f.btnRemoveItem.PerformClick()
            Assert.Equal("1 CBL25", Accessories(Meter(1).SelectedAccessories, "Qty", "OrderCode"))
            Assert.Equal("CAL SWK MB CBL50", Accessories(Meter(1).AvailableAccessories, "ordercode"))
            f.btnClose.PerformClick()
        End Sub)
    End Sub

    <Fact>
    Public Sub PreviousNextAndDeleteWalkTheMetersEachWithItsSerialNumberAndNotes()
        Dim sSteps As New Collections.Generic.List(Of String)
        EnterWater()
        For Each sSize As String In New String() {"2-inch", "1.5-inch"}
            Specify(sSize, Sub(f)
                f.TabControl1.SelectedTab = f.tpNotes
                ' Each box is focused before its text is set, and focus moves on to Close before
                ' the click. The serial number and notes are therefore entered and left as a user
                ' would enter them.
                f.txtSerialNumber.Focus()
                f.txtSerialNumber.Text = "SN " & sSize
                f.txtSpecialNotes.Focus()
                f.txtSpecialNotes.Text = "Notes " & sSize
                f.btnClose.Focus()
                f.btnClose.PerformClick()
            End Sub)
        Next
        SpecifiedMeters(Sub(f)
            ' The leading Nothing records the first meter before any click. Next, Previous and
            ' Delete are then each recorded after their click.
            For Each btnStep As Button In New Button() {Nothing, f.btnNext, f.btnPrevious, f.btnDelete}
                If Not btnStep Is Nothing Then btnStep.PerformClick()
                ' Substring(6, 3) takes the size segment, for example "20S" from "M22-V-20S-...".
                ' The last two values show which of Previous and Next are enabled.
                sSteps.Add(Join(f.StatusBar1.Panels(0).Text, Code(f).Substring(6, 3), f.txtSerialNumber.Text, _
                    f.txtSpecialNotes.Text, f.btnPrevious.Enabled, f.btnNext.Enabled))
            Next
            f.btnClose.PerformClick()
        End Sub)
        ' Delete removes the meter on display, the 2-inch, so the 1.5-inch becomes "1 of 1" with
        ' its own serial number and notes, and both arrows are disabled.
        Assert.Equal(New String() {"1 of 2 20S SN 2-inch Notes 2-inch False True", "2 of 2 15S SN 1.5-inch Notes 1.5-inch True False", _
            "1 of 2 20S SN 2-inch Notes 2-inch False True", "1 of 1 15S SN 1.5-inch Notes 1.5-inch False False"}, sSteps)
        ' A meter specified after the first was deleted comes after the one left.
        Specify("3-inch", Sub(f) f.btnClose.PerformClick())
        Assert.Equal("15S 30S", Join(Meter(1).ProbeLength_MeterSize, Meter(2).ProbeLength_MeterSize))
        SpecifiedMeters(Sub(f)
            ' Deleting both remaining meters empties colSpecifiedMeters and hides the window.
            f.btnDelete.PerformClick()
            f.btnDelete.PerformClick()
            Assert.False(f.Visible)
        End Sub)
        Assert.Equal(0, colSpecifiedMeters.Count)
    End Sub

    <Fact>
    Public Sub AnApplicationSavedToAVtaFileOpensWithItsMeters()
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "vta " & Guid.NewGuid().ToString("N"))
        Dim sMainFile As String = IO.Path.Combine(sFolder, "main.vta")
        Dim sSpecifyFile As String = IO.Path.Combine(sFolder, "specify.vta")
        Dim sCode As String = ""
        Dim sOpened As String = ""
        IO.Directory.CreateDirectory(sFolder)
        EnterWater()
        Specify("1.5-inch", Sub(f)
            ' Process fluid index 1 changes the code from the default, so the meter reopened from
            ' the file can be told apart by its code.
            Pick(f.cboM22ProcessFluid, 1)
            sCode = Code(f)
            Answer(Sub() f.mnuSaveToFile.PerformClick(), FileReply(sSpecifyFile, "Save"))
            f.btnClose.PerformClick()
        End Sub)
        ' The main window's Save writes the same file.
        Answer(Sub() ClickToolBar(frmMain.ToolBar1, 3), FileReply(sMainFile, "Save"))
        Assert.Equal(IO.File.ReadAllText(sSpecifyFile), IO.File.ReadAllText(sMainFile))

        ' Toolbar button 1 clears the application first, so the values checked after Open can only
        ' have come from the file.
        ClickToolBar(frmMain.ToolBar1, 1)
        Assert.Equal("", frmMain.txtApplicationName.Text)
        ' Toolbar button 2 opens the saved main.vta. Its fields and three sized meters return, the
        ' sizing being redone from the loaded values.
        Answer(Sub() ClickToolBar(frmMain.ToolBar1, 2), FileReply(sMainFile, "Open"))
        Assert.Equal("Cooling water 2 40 100 4", Join(frmMain.txtApplicationName.Text, frmMain.cboPipeSize.Text, _
            frmMain.cboPipeSchedule.Text, frmMain.txtFlowMax.Text, frmMain.dgvSizedMeters.Rows.Count))

        ' As modMain.CheckStartup leaves it after loading a .vta file, Timer1 opens the meters once.
        frmMain.Timer1.Enabled = True
        Answer(Sub()
                   ' Messages are pumped until Timer1 turns itself off or 10 seconds pass. The
                   ' Specify Meter window it opens is answered by recording its model code.
                   Dim dtEnd As DateTime = Now.AddSeconds(10)
                   While frmMain.Timer1.Enabled And Now < dtEnd
                       Application.DoEvents()
                       Threading.Thread.Sleep(20)
                   End While
               End Sub, Sub(f) sOpened = Code(CType(f, frmSpecifyMeter)))
        Assert.Equal(sCode, sOpened)
        IO.Directory.Delete(sFolder, True)
    End Sub

    <Fact>
    Public Sub AnApplicationIsStoredToAndLoadedFromTheDatabaseWithItsCustomer()
        Dim sShown As Collections.Generic.List(Of String) = Nothing
        Dim iIndex As Integer
        ' On a new database the open list shows empty and Open on it loads nothing.
        IO.File.Delete(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases", "newapps.mdb"))
        ' Open on the empty list leaves ApplicationIndex at 0 and adds no meters.
        Answer(Sub() ClickToolBar(frmMain.ToolBar1, 5), Reply("Open"))
        Assert.Equal("0 0", Join(cApplication.ApplicationIndex, colSpecifiedMeters.Count))
        EnterWater()
        frmMain.txtApplicationName.Text = ""

        ' The name is asked for; an empty one stores nothing.
        sShown = Answer(Sub() frmMain.btnDatabaseStore.PerformClick(), Reply("OK", ""), Reply("OK"))
        Assert.Contains("Please Enter An Application Name", sShown(0))
        Assert.Contains("Cannot save application data without an Application Name", sShown(1))
        Assert.Equal("0 True", Join(cApplication.ApplicationIndex, frmMain.btnDatabaseStore.Enabled))

        ' Stored from the Specify Meter window: Open on the empty customer list associates none; the
        ' name given shows in the main window, whose Store follows the store.
        Specify("2-inch", Sub(f)
            ' The replies give the name "Window water", answer Yes to associating a customer, and
            ' Open on the empty customer list. sShown(1) is therefore the question about
            ' associating a customer.
            sShown = Answer(Sub() f.btnDatabaseStore.PerformClick(), Reply("OK", "Window water"), Reply("Yes"), Reply("Open"))
            f.btnClose.PerformClick()
        End Sub)
        Assert.Contains("Associate a customer?", sShown(1))
        iIndex = cApplication.ApplicationIndex
        Assert.True(iIndex > 0)
        ' The company name is empty here, which is why the expected text has two spaces between
        ' the name and False.
        Assert.Equal("Window water  False", Join(frmMain.txtApplicationName.Text, cCustomer.CompanyName, frmMain.btnDatabaseStore.Enabled))

        ' Two customers added from the main window; the one saved last is the application's.
        For Each sCompany As String In New String() {"First Co", "Window Co"}
            ' Toolbar button 7 opens an empty customer form each time. Each company typed in is
            ' saved before the form closes.
            Answer(Sub() ClickToolBar(frmMain.ToolBar1, 7), Sub(frmWindow)
                Dim frmCust As frmCustomer = CType(frmWindow, frmCustomer)
                Assert.Equal("", frmCust.txtCompanyName.Text)
                frmCust.txtCompanyName.Text = sCompany
                frmCust.btnSave.PerformClick()
                frmCust.btnClose.PerformClick()
            End Sub)
        Next
        ' This second store assigns the customer saved last, index 2 "Window Co", and it opens no
        ' dialog.
        Answer(Sub() frmMain.btnDatabaseStore.PerformClick())
        Assert.Equal("Window water 2 Window Co False", Join(frmMain.txtApplicationName.Text, cCustomer.CustomerIndex, _
            cCustomer.CompanyName, frmMain.btnDatabaseStore.Enabled))

        ' The customer form shows the application's customer and saves an edit.
        SpecifiedMeters(Sub(f)
            ' The Customer button shows the application's customer, and the phone edit saved there
            ' is read back from cCustomer.
            Answer(Sub() f.btnCustomer.PerformClick(), Sub(frmWindow)
                Dim frmCust As frmCustomer = CType(frmWindow, frmCustomer)
                Assert.Equal("Window Co", frmCust.txtCompanyName.Text)
                frmCust.txtPhone.Text = "555-0171"
                frmCust.btnSave.PerformClick()
                frmCust.btnClose.PerformClick()
            End Sub)
            f.btnClose.PerformClick()
        End Sub)
        Assert.Equal("555-0171", cCustomer.Phone)

        ' Loaded in the main window after New, then in the Specify Meter window over an edit.
        ClickToolBar(frmMain.ToolBar1, 1)
        Answer(Sub() ClickToolBar(frmMain.ToolBar1, 5), OpenRow("ApplicationIndex", iIndex))
        Assert.Equal("Window water 100 1 Window Co", Join(frmMain.txtApplicationName.Text, frmMain.txtFlowMax.Text, _
            colSpecifiedMeters.Count, cCustomer.CompanyName))
        frmMain.txtFlowMax.Text = "90"
        ' The changed flow makes the load ask about saving first. No discards the 90, the stored
        ' row is opened, the window is hidden, and the flow returns to 100.
        SpecifiedMeters(Sub(f)
            Assert.Contains("Save these changes to the database?", _
                Answer(Sub() f.btnDatabaseLoad.PerformClick(), Reply("No"), OpenRow("ApplicationIndex", iIndex))(0))
            Assert.False(f.Visible)
        End Sub)
        Assert.Equal("100 M22 False", Join(frmMain.txtFlowMax.Text, Meter(1).ParentNumber, frmMain.btnDatabaseStore.Enabled))
        ' A meter specified on the loaded application is unstored.
        Specify("2-inch", Sub(f) f.btnClose.PerformClick())
        Assert.Equal("2 True True", Join(colSpecifiedMeters.Count, frmMain.btnDatabaseStore.Enabled, frmMain.ToolBar1.Buttons(6).Enabled))
    End Sub

    <Fact>
    Public Sub PrintPreviewAndPrintOpenOnTheMeters()
        ' Mono prints through an installed printer. With none (as here) the preview and print
        ' dialogs still open, and printing tells there is no printer.
        Dim bPrinter As Boolean = Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0
        ' Without an installed printer, one error message has to be acknowledged; with a printer,
        ' none.
        Dim actNoPrinter() As Action(Of Form) = If(bPrinter, New Action(Of Form)() {}, New Action(Of Form)() {Reply("OK")})
        EnterWater()
        Specify("2-inch", Sub(f)
            Answer(Sub() f.mnuPrintPreview.PerformClick(), Sub(frmWindow)
                Assert.NotNull(CType(frmWindow, PrintPreviewDialog).Document)
                ' Refreshing the preview renders the document's pages, which is where printing
                ' without a printer is expected to fail and show its message.
                Answer(Sub() CType(frmWindow, PrintPreviewDialog).PrintPreviewControl.Refresh(), actNoPrinter)
            End Sub)
            ' Print offers a page range and printing to a file.
            Dim actPrint As Action(Of Form) = Sub(frmWindow)
                ' The print dialog must offer a page range and printing to a file before it is
                ' answered: Cancel with a printer, OK without one.
                Assert.True(Find(Of RadioButton)(frmWindow, Function(c) c.Text = "Pa&ges").Enabled)
                Assert.True(Find(Of CheckBox)(frmWindow, Function(c) c.Text = "Print to fil&e").Enabled)
                Reply(If(bPrinter, "Cancel", "OK"))(frmWindow)
            End Sub
            ' Without a printer the print error follows the dialog, so it is the second message
            ' shown, sShown(1).
            Dim sShown As Collections.Generic.List(Of String) = Answer(Sub() f.mnuPrint.PerformClick(), _
                If(bPrinter, New Action(Of Form)() {actPrint}, New Action(Of Form)() {actPrint, Reply("OK")}))
            If Not bPrinter Then Assert.Equal("Error Printing: Print Error.", sShown(1))
            ' The Print button asks for an RFQ e-mail after the print dialog.
            sShown = Answer(Sub() f.btnPrintSizing.PerformClick(), Reply("Cancel"), Reply("No"))
            Assert.Equal("RFQ: Would you like to email for an RFQ?", sShown(1))
            f.btnClose.PerformClick()
        End Sub)
    End Sub

    <Fact>
    Public Sub TheQuoteIsEmailedWithTheMetersModelCodeAndTag()
        ' A SmtpClient built with no arguments takes its host and port from the configuration's
        ' mail settings. The listener is opened on those, so the program's own mail goes to it.
        Dim smtpSettings As New System.Net.Mail.SmtpClient()
        Dim tlListener As New Net.Sockets.TcpListener(Net.IPAddress.Parse(smtpSettings.Host), smtpSettings.Port)
        Dim tskMail As Threading.Tasks.Task(Of String)
        Dim sCode As String = ""
        ' PersistenceTests' one-message SMTP sink, on the host and port of the test's mail settings.
        Dim miReceive As Reflection.MethodInfo = GetType(PersistenceTests).GetMethod("ReceiveMail", _
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' GetUninitializedObject creates the PersistenceTests instance without running its
        ' constructor, only to call its ReceiveMail method through reflection.
        Dim objSink As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(PersistenceTests))
        tlListener.Start()
        ' The receive runs on a task so it can accept while the Quote e-mail menu sends on this
        ' thread. The task's result is the message text.
        tskMail = Threading.Tasks.Task.Run(Function() CStr(miReceive.Invoke(objSink, New Object() {tlListener})))
        Try
            EnterWater()
            Specify("2-inch", Sub(f)
                f.txtM22TagNumber.Text = "FT-7"
                sCode = Code(f)
                Answer(Sub() f.mnuQuoteEmail.PerformClick())
                f.btnClose.PerformClick()
            End Sub)
            Assert.True(tskMail.Wait(10000))
        Finally
            ' The listener is stopped in Finally, so its port is freed even when the wait or the
            ' window steps fail.
            tlListener.Stop()
        End Try
        Assert.Contains("Subject: Request for quotation: Cooling water", tskMail.Result)
        Assert.Contains("Model Code: " & sCode, tskMail.Result)
        Assert.Contains("Meter 1, tag FT-7", tskMail.Result)
    End Sub

    <Fact>
    Public Sub TheMenusChangeUnitsAndPrintHeaderShowAboutAndHelpAndCutCopyAndPaste()
        ' HeaderLine3 is saved before the test and restored, with the pressure unit, in Finally,
        ' because these changes are saved as defaults.
        Dim sHeader As String = cDefaults.HeaderLine3
        EnterWater()
        Try
            Specify("2-inch", Sub(f)
                ' Options: the units chosen, then the application shown in them.
                Answer(Sub() f.mnuOptions.PerformClick(), Sub(frmWindow)
                    CType(frmWindow, frmChangeUnits).cboPressureUnit.SelectedItem = "bar-G"
                    CType(frmWindow, frmChangeUnits).btnOK.PerformClick()
                End Sub)
                ' The units change applies to the main window too: 50 psi-G times 0.0689476 gives
                ' 3.447 bar-G.
                Assert.Equal("bar-G 3.447", Join(frmMain.cboPressureUnit.Text, Format(Val(frmMain.txtPressureMax.Text), "0.000")))
                Answer(Sub() f.mnuChangeUnits.PerformClick(), Sub(frmWindow)
                    Assert.Equal("bar-G", CType(frmWindow, frmChangeUnits).cboPressureUnit.SelectedItem)
                    CType(frmWindow, frmChangeUnits).cboPressureUnit.SelectedItem = "psi-G"
                    CType(frmWindow, frmChangeUnits).btnOK.PerformClick()
                End Sub)
                Assert.Equal("psi-G", cDefaults.PressureUnit)
                Answer(Sub() f.mnuPrintHeader.PerformClick(), Sub(frmWindow)
                    CType(frmWindow, frmPrintPreferences).txtHeaderLine3.Text = "Window test"
                    Reply("OK")(frmWindow)
                End Sub)
                Assert.Equal("Window test", cDefaults.HeaderLine3)
                Assert.StartsWith("About: " & ProductLineStr, Answer(Sub() f.mnuAbout.PerformClick(), Reply("OK"))(0))
                Assert.Equal(": Help files are not currently available.", Answer(Sub() f.mnuSizingHelp.PerformClick(), Reply("OK"))(0))
                ' Toolbar button 15 of the Specify Meter window shows the same help message as the
                ' Sizing Help menu.
                Assert.Equal(": Help files are not currently available.", Answer(Sub() ClickToolBar(f.ToolBar1, 15), Reply("OK"))(0))
                ' Cut, copy and paste act on the focused text box.
                f.TabControl1.SelectedTab = f.tpNotes
                f.txtSpecialNotes.Focus()
                Assert.True(f.mnuCut.Enabled And f.mnuCopy.Enabled And f.mnuPaste.Enabled)
                f.txtSpecialNotes.Text = "hello world"
                ' Copying characters 0 to 4 puts "hello" on the clipboard. Cutting the six
                ' characters from index 5 moves " world" there, and pasting it into the serial
                ' number box shows that paste acts on the box that now has focus.
                f.txtSpecialNotes.Select(0, 5)
                f.mnuCopy.PerformClick()
                Assert.Equal("hello", Clipboard.GetText())
                f.txtSpecialNotes.Select(5, 6)
                f.mnuCut.PerformClick()
                Assert.Equal("hello| world", f.txtSpecialNotes.Text & "|" & Clipboard.GetText())
                f.txtSerialNumber.Focus()
                f.mnuPaste.PerformClick()
                Assert.Equal(" world", f.txtSerialNumber.Text)
                f.btnClose.PerformClick()
            End Sub)
        Finally
            ' The pressure unit is put back to psi-G and the header restored, then saved, so the
            ' later tests start with the same defaults.
            cDefaults.PressureUnit = "psi-G"
            cDefaults.HeaderLine3 = sHeader
            cDefaults.SaveDefaults()
        End Try
    End Sub

End Class
