''' <summary>
''' The dialogs that frmSpecifyMeter and modMain open, worked through their buttons.
''' </summary>
Public Class DialogTests

    Private ReadOnly sNewApps As String = Settings.newappsConnectionString

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts from a fresh StartProgram.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>
    ''' Water at 70 deg F and 50 psi-G in a 2-inch pipe, 20 to 100 gal/min.
    ''' </summary>
    Private Sub WaterApplication()
        ' Positions 0 to 2 pair the minimum, nominal and maximum conditions with 20, 50 and 100;
        ' units are not set here.
        Dim cConditions() As clsProcessCondition = {cApplication.cProcessCondMin, cApplication.cProcessCondNom, cApplication.cProcessCondMax}
        Dim dblFlows() As Double = {20, 50, 100}
        cApplication.ApplicationName = "Cooling water"
        cApplication.cPipeData.PipeInsideDiameter = 2.067
        For i As Integer = 0 To 2
            cConditions(i).FlowRateValue = dblFlows(i)
            cConditions(i).TemperatureValue = 70
            cConditions(i).PressureValue = 50
        Next
        ' Fluid properties are computed only after all three conditions hold their flows,
        ' temperatures and pressures.
        CalculateFluidProperties()
    End Sub

    ''' <summary>
    ''' Raises a document's BeginPrint and PrintPage events as PrintDocument.Print does, on
    ''' letter-size bitmaps: Mono's print controllers, preview included, need an installed printer.
    ''' </summary>
    Private Class PageCounter
        Inherits Drawing.Printing.PrintDocument

        ''' <summary>
        ''' PrintPages, the function's own name, counts the pages as they are raised. OnBeginPrint
        ''' is raised once, before the first page.
        ''' </summary>
        Public Function PrintPages() As Integer
            Dim ePage As Drawing.Printing.PrintPageEventArgs
            OnBeginPrint(New Drawing.Printing.PrintEventArgs)
            ' The loop stops when a PrintPage handler leaves HasMorePages false, so a document
            ' with no handler counts one page.
            Do
                PrintPages += 1
                ' 850 × 1100 in the document's hundredths of an inch is an 8.5 × 11 inch letter
                ' page, and the margin rectangle leaves one inch on every side. Each page gets a
                ' new bitmap, disposed after its handler returns.
                Using bmPage As New Drawing.Bitmap(850, 1100), grPage As Drawing.Graphics = Drawing.Graphics.FromImage(bmPage)
                    ePage = New Drawing.Printing.PrintPageEventArgs(grPage, New Drawing.Rectangle(100, 100, 650, 900), _
                        New Drawing.Rectangle(0, 0, 850, 1100), Nothing)
                    OnPrintPage(ePage)
                End Using
            Loop While ePage.HasMorePages
        End Function
    End Class

    <Fact>
    Public Sub ACustomerAddedIsShownAgainByItsIndex()
        Dim frmAdd As New frmCustomer("0")
        frmAdd.nextCustomer()
        frmAdd.Show()
        frmAdd.txtCompanyName.Text = "Dialog Test Co"
        frmAdd.txtCity.Text = "Springfield"
        frmAdd.btnSave.PerformClick()
        frmAdd.Close()
        ' Saving is expected to put the new company into the global cCustomer, whose index the
        ' second form opens.
        Assert.Equal("Dialog Test Co", cCustomer.CompanyName)

        ' Shown by its index and saved again: updated, not added a second time.
        Dim frmShow As New frmCustomer(cCustomer.CustomerIndex)
        frmShow.Show()
        Assert.Equal("Dialog Test Co", frmShow.txtCompanyName.Text)
        Assert.Equal("Springfield", frmShow.txtCity.Text)
        frmShow.txtPhone.Text = "555-0101"
        frmShow.btnSave.PerformClick()
        frmShow.Close()
        ' This new form is never shown, so the phone check relies on the constructor itself
        ' loading the record.
        Assert.Equal("555-0101", New frmCustomer(cCustomer.CustomerIndex).txtPhone.Text)
    End Sub

    <Fact>
    Public Sub TheApplicationAndCustomerListsAreFilledFromStoredRows()
        Dim oledbcn As Object = Nothing
        Dim oledbda As Object = OpenAdapter(sNewApps, oledbcn)
        ' Index 601 keeps these rows apart from the others; both are deleted at the end of the
        ' test.
        Execute(sNewApps, "INSERT INTO Customer VALUES (601, 'List Co', '', '', '', '', '', '', '', '', '')")
        Execute(sNewApps, "INSERT INTO Application VALUES (601, 'Listed app', 601, 'List Co', 'Water', 'Water', 0)")

        ' Open takes the application at the picked row, as LoadApplicationFromDatabase reads it.
        Dim frmOpen As New frmDataBaseOpen
        Dim dtApps As DataTable = frmOpen.dsAppOpenOnly.Application
        frmOpen.DataGrid1.DataSource = dtApps
        frmOpen.Show()
        ' The grid row is found by value: Select gives the 601 row and IndexOf gives its position
        ' in the table.
        frmOpen.DataGrid1.CurrentRowIndex = dtApps.Rows.IndexOf(dtApps.Select("ApplicationIndex = 601")(0))
        Dim iRow As Integer = frmOpen.DataGrid1.CurrentRowIndex
        frmOpen.btnOpen.PerformClick()
        ' Open is expected to leave btnOpen's DialogResult at OK.
        Assert.Equal(DialogResult.OK, frmOpen.btnOpen.DialogResult)
        ' The same row position is passed on, so the table's row order must match the order
        ' GetApplicationInformation reads.
        cApplication.GetApplicationInformation(oledbcn, oledbda, iRow)
        Assert.Equal("Listed app", cApplication.ApplicationName)

        ' The customer list, as StoreToDatabase reads it; Cancel leaves btnOpen at None.
        Dim frmCustomers As New frmDataBaseOpen
        Dim dtCustomers As DataTable = frmCustomers.dsDataSetCustomer.Customer
        frmCustomers.DataGrid1.DataSource = dtCustomers
        frmCustomers.Show()
        iRow = dtCustomers.Rows.IndexOf(dtCustomers.Select("CustomerIndex = 601")(0))
        ' GetCustomerIndex turns a row position back into the stored index 601.
        Assert.Equal(601, cCustomer.GetCustomerIndex(oledbcn, oledbda, iRow))
        frmCustomers.btnCancel.PerformClick()
        ' Cancel is expected not to touch btnOpen's DialogResult.
        Assert.Equal(DialogResult.None, frmCustomers.btnOpen.DialogResult)
        Execute(sNewApps, "DELETE FROM Application WHERE ApplicationIndex = 601")
        Execute(sNewApps, "DELETE FROM Customer WHERE CustomerIndex = 601")
    End Sub

    <Fact>
    Public Sub APreviewOfTwoMetersDrawsOnlyTheOneToPrint()
        WaterApplication()
        ' The model code checked below is ParentNumber and the nine option fields joined by dashes
        ' in this order. The 40-word note tests the wrapping.
        Dim cPrinted As New clsSpecifiedMeter With {.ParentNumber = "M22", .TagNumber = "FT-PRINT", .ProcessFluid = "VT", _
            .ProbeLength_MeterSize = "20S", .ProcessConnection_Flange = "150", .ElectronicsMounting = "L", _
            .DisplayOptions = "DD", .InputPower = "DCL", .OutputSignal = "1AHL", .ProcessTemperature = "ST", _
            .PressureTransducer = "P0", .MeterSizeName = "2-inch", .InsideDiameter = 1.94, .SerialNumber = "SN-77", _
            .SpecialNotes = String.Join(" ", Linq.Enumerable.Repeat("note", 40))}
        ' Only cSkipped sets PrintInfo, and the assertions expect it and its B accessories to be
        ' left out of the text.
        Dim cSkipped As New clsSpecifiedMeter With {.ParentNumber = "M23", .TagNumber = "FT-SKIP", .PrintInfo = True}
        For i As Integer = 1 To 60
            ' Each row gives a count, a part code and a name; the printed meter's rows A1 to A60
            ' later fill more than one page.
            cPrinted.SelectedAccessories.Tables("Accessories").Rows.Add("2", "A" & i, "Accessory " & i)
            cSkipped.SelectedAccessories.Tables("Accessories").Rows.Add("1", "B" & i, "Accessory " & i)
        Next
        Dim colMeters As New Collection
        ' cSkipped goes in first, so the printed meter is not simply the first in the collection.
        colMeters.Add(cSkipped)
        colMeters.Add(cPrinted)

        Dim frmPrintOut As New frmPrint
        frmPrintOut.PrintPreviewCustomerData(colMeters)
        Assert.Same(frmPrintOut.docApplication, frmPrintOut.PrintPreviewDialog1.Document)
        ' PrintLines gives the text without drawing it; the lines are joined with vbLf so they can
        ' be split again below.
        Dim sText As String = String.Join(vbLf, frmPrintOut.PrintLines())
        Assert.Contains("Tag: FT-PRINT", sText)
        Assert.Contains("Model Code: M22-VT-20S-150-L-DD-DCL-1AHL-ST-P0", sText)
        Assert.Contains("Usable Meter        Yes", sText)
        Assert.Contains("    2    A60         Accessory 60", sText)
        Assert.Contains("Serial Number: SN-77", sText)
        Assert.DoesNotContain("FT-SKIP", sText)
        Assert.DoesNotContain("B1", sText)
        ' The long note wraps to the page's width, every word kept.
        Assert.All(Split(sText, vbLf), Sub(sLine) Assert.InRange(sLine.Length, 0, 85))
        ' Split gives one piece more than there are matches, so 40 matches mean the wrapping lost
        ' or repeated no note word.
        Assert.Equal(40, Split(sText, "note").Length - 1)

        ' The one meter's 60 accessories take a second page; the other's would take two more.
        Dim docPages As New PageCounter With {.PrintController = New Drawing.Printing.PreviewPrintController}
        ' PrintPages counts more than one page only if frmPrint's own BeginPrint and PrintPage
        ' handlers follow the assignment to docPages.
        frmPrintOut.docApplication = docPages
        ' Two pages: the printed meter's 60 accessories run onto a second page, and none of the
        ' skipped meter's are drawn.
        Assert.Equal(2, docPages.PrintPages())
        frmPrintOut.Dispose()
    End Sub

    <Fact>
    Public Sub APrintHeaderIsSavedAndReadBack()
        ' The stored second header line is kept so it can be written back at the end.
        Dim sHeader As String = cDefaults.HeaderLine2
        Dim frmHeader As New frmPrintPreferences
        frmHeader.Show()
        Assert.Equal(cDefaults.HeaderLine1, frmHeader.txtHeaderLine1.Text)
        frmHeader.txtHeaderLine2.Text = "12 Test Street"
        frmHeader.btnOK.PerformClick()

        ' A new clsDefaults reads the saved values again, so the check shows the header was stored
        ' and not only kept in the open form.
        Dim cRead As New clsDefaults
        cRead.GetDefaults()
        Assert.Equal("12 Test Street", cRead.HeaderLine2)
        cDefaults.HeaderLine2 = sHeader
        cDefaults.SaveDefaults()
    End Sub

    <Fact>
    Public Sub AUnitChoiceIsSavedAndUsedByTheSizingResults()
        ' Both sizings use a 1.94-inch bore, so only the pressure unit differs between them.
        Dim cBefore As New clsSizedMeters("MODEL_M22")
        cBefore.cMeterM22.MeterInsideDiameter = 1.94
        WaterApplication()
        SizeMeter(cBefore)

        Dim frmUnits As New frmChangeUnits
        frmUnits.Show()
        Assert.Equal("psi-G", frmUnits.cboPressureUnit.SelectedItem)
        frmUnits.cboPressureUnit.SelectedItem = "kPa-A"
        frmUnits.btnOK.PerformClick()
        ' Finally puts psi-G back as the saved default even if an assertion fails.
        Try
            ' Read back at the next start, the pressure drop comes in kPa.
            StartProgram()
            Dim cAfter As New clsSizedMeters("MODEL_M22")
            cAfter.cMeterM22.MeterInsideDiameter = 1.94
            WaterApplication()
            SizeMeter(cAfter)
            Assert.Equal("kPa-A", cAfter.PressureDropUnits)
            ' One kPa is 0.145038 psi, so a drop of 1 psi must read 1 / 0.145038 ≈ 6.8948 kPa.
            Assert.Equal(cBefore.PressureDrop / 0.145038, cAfter.PressureDrop, 6)
            ' Only the pressure unit was changed; the velocity unit stays ft/sec.
            Assert.Equal("ft/sec", cAfter.NominalVelocityUnit)
        Finally
            cDefaults.PressureUnit = "psi-G"
            cDefaults.SaveDefaults()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductLineAndVersion()
        Dim frmDialog As New frmAbout
        frmDialog.Show()
        ' StartsWith lets the label carry more text after ProductLineStr.
        Assert.StartsWith(ProductLineStr, frmDialog.lblProductLine.Text)
        Assert.Equal("Version " & GetType(frmAbout).Assembly.GetName().Version.ToString(), frmDialog.lblVersion.Text)
        frmDialog.btnOK.PerformClick()
        ' OK is expected to close or hide the dialog.
        Assert.False(frmDialog.Visible)
    End Sub

End Class
