Partial Class frmSpecifyMeter
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    'Currently specified meter data.


#Region " Sizing Form Events "

    ''' <summary>
    ''' Every edit handler sets the change flag and enables three store controls together: the store
    ''' button, toolbar button 6 and the store menu. Button 6 is picked by index, so reordering the
    ''' toolbar buttons changes which one is enabled.
    ''' </summary>
    Private Sub cboM22Flange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Flange.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub
    
    Private Sub cboM22ElectronicsMounting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ElectronicsMounting.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    Private Sub cboM22DisplayOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22DisplayOption.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub
    
    Private Sub cboM22InputPower_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22InputPower.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    Private Sub cboM22OutputSignal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22OutputSignal.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    Private Sub cboM22ProcessTemperature_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22ProcessTemperature.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    Private Sub cboM22PressureTransducer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22PressureTransducer.Click

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub
    
    ''' <summary>
    ''' This only rebuilds the model code. It does not mark the application as changed or enable the
    ''' store controls.
    ''' </summary>
    Private Sub cbDoNotPrintMeter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoNotPrintMeter.Click

        'Update the model code.
        '----------------------
        Call UpdateModelCode()

    End Sub

    Private Sub txtSerialNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.TextChanged

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    Private Sub txtSpecialNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecialNotes.TextChanged

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub


#End Region

#Region " Print Procedures "

    Private Sub btnPrintSizing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintSizing.Click

        'Print the meter data.
        Call PrintSizingData()

    End Sub

    ''' <summary>
    ''' The meter collection is loaded into the print form before the dialog is shown, so the
    ''' document has data when Print runs.
    ''' </summary>
    Private Sub PrintSizingData()

        'Create an instance of a Printing Form class.
        '--------------------------------------------
        Dim fmPrintOut As New frmPrint
        Dim ePrintResult As DialogResult
        Dim eMsgResult As MsgBoxResult = MsgBoxResult.No

        fmPrintOut.PrintCustomerData(colSpecifiedMeters)

        'Start the printing process.
        '---------------------------
        ePrintResult = fmPrintOut.PrintDialog1.ShowDialog

        'Print the meter specifications.
        '-------------------------------
        If ePrintResult = DialogResult.OK Then fmPrintOut.docApplication.Print()

        ' The RFQ question is asked whether or not printing was confirmed in the dialog.
        eMsgResult = MsgBox("Would you like to email for an RFQ?", MsgBoxStyle.YesNo, "RFQ")

        If eMsgResult = MsgBoxResult.Yes Then

            'you clicked yes
            SendEmailForQuote()
        End If

        'Close open forms.
        '-----------------
        fmPrintOut.Close()
        ' Close then Dispose releases the print form whether or not anything was printed.
        fmPrintOut.Dispose()


    End Sub

    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click

        Call PrintPreviewData()

    End Sub

    ''' <summary>
    ''' Any error while loading or showing the preview ends in the one message box. The print form
    ''' is disposed either way, because Dispose follows the Try.
    ''' </summary>
    Private Sub PrintPreviewData()

        'Create an instance of a Printing Form class.
        '--------------------------------------------
        Dim fmPrintOut As New frmPrint

        'Start the printing process.
        '---------------------------
        Try

            fmPrintOut.PrintPreviewCustomerData(colSpecifiedMeters)
            fmPrintOut.PrintPreviewDialog1.ShowDialog()

        Catch eError As Exception

            MsgBox("Print Error.", MsgBoxStyle.Critical, "Error Printing")

        End Try

        'Dispose of elements.
        '--------------------
        fmPrintOut.Dispose()

    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click

        'Create an instance of a Printing Form class.
        '--------------------------------------------
        Dim fmPrintOut As New frmPrint
        Dim ePrintResult As DialogResult

        'Print the meter data.
        '---------------------
        Try

            'Set the selection to all pages for printing.
            '--------------------------------------------
            fmPrintOut.PrintCustomerData(colSpecifiedMeters)
            ' Print to file and page range choices are offered only on this menu path, not on the
            ' toolbar print.
            fmPrintOut.PrintDialog1.AllowPrintToFile = True
            fmPrintOut.PrintDialog1.AllowSomePages = True

            'Display the printing stuff and print.
            '-------------------------------------
            ePrintResult = fmPrintOut.PrintDialog1.ShowDialog
            If ePrintResult = DialogResult.OK Then
                fmPrintOut.docApplication.Print()
            End If

        Catch eError As Exception

            MsgBox("Print Error.", MsgBoxStyle.Critical, "Error Printing")

        End Try

        'Close open forms.
        '-----------------
        fmPrintOut.Close()
        fmPrintOut.Dispose()

    End Sub

    ''' <summary>
    ''' Adds the meter at the end, without a key: the collection is read by position, and a key
    ''' made from the count would repeat one still held after a meter is deleted.
    ''' </summary>
    Sub AddToCollection()

        'Inserts the meter data into the collection.
        '-------------------------------------------
        iMeterIndex = colSpecifiedMeters.Count + 1
        colSpecifiedMeters.Add(cCurrentlySpecifiedMeter)

        'Set true if changes have been made to the application.
        '------------------------------------------------------
        bApplicationChangesMade = True
        btnDatabaseStore.Enabled = True
        ToolBar1.Buttons(6).Enabled = True
        mnuStoreToDatabase.Enabled = True

    End Sub

    ''' <summary>
    ''' Loads a meter as unchanged. The flag is cleared and the store controls disabled after
    ''' UpdateForm, so anything UpdateForm marks as changed is undone.
    ''' </summary>
    Sub SetupSpecifiedMeter(ByRef cMeter As clsSpecifiedMeter)

        'Store the specified meter and setup the form.
        '---------------------------------------------
        cCurrentlySpecifiedMeter = Nothing
        cCurrentlySpecifiedMeter = cMeter
        iMeterIndex = 1
        Call UpdateForm(cCurrentlySpecifiedMeter)
        bApplicationChangesMade = False
        btnDatabaseStore.Enabled = False
        ToolBar1.Buttons(6).Enabled = False
        mnuStoreToDatabase.Enabled = False

    End Sub

    ''' <summary>
    ''' For each accessory already selected, one row with the same ordercode is removed from the
    ''' available list. The result is then stored on the meter.
    ''' </summary>
    Sub RemoveAvailableAccessories(ByRef cMeter As clsSpecifiedMeter)

        Dim dsSelectedAccessories As New DataSet
        Dim dsAvailableData As New DataSet
        Dim iRowSelected As Integer
        Dim iRowAvailable As Integer

        'Get the currently selected accessory list.
        '------------------------------------------
        dsSelectedAccessories = cMeter.SelectedAccessories

        'Get the full list of available accessories.
        '-------------------------------------------
        Call LoadMeterAccessories(cMeter.ParentNumber)
        ' The copy is what gets edited, so dsAvailableAccessories itself stays whole until it is
        ' disposed at the end.
        dsAvailableData = dsAvailableAccessories.Copy

        'Scroll through the dataset and remove the ordercode of the selected
        'accessory from the available accessory list.
        '--------------------------------------------------------------------
        For iRowSelected = 0 To dsSelectedAccessories.Tables(0).Rows.Count - 1
            'Comparison.
            For iRowAvailable = 0 To dsAvailableData.Tables(0).Rows.Count - 1
                ' CStr on a DBNull ordercode throws an InvalidCastException, so both tables need
                ' ordercode filled on every row.
                If (CStr(dsSelectedAccessories.Tables(0).Rows(iRowSelected).Item("ordercode")) = CStr(dsAvailableData.Tables(0).Rows(iRowAvailable).Item("ordercode"))) Then
                    'Delete the selected row from the available accessories.
                    '-------------------------------------------------------
                    dsAvailableData.Tables(0).Rows(iRowAvailable).Delete()
                    ' AcceptChanges removes the deleted row from Rows at once. Without it the row
                    ' stays with state Deleted, and reading its ordercode on a later pass throws.
                    dsAvailableData.AcceptChanges()
                    ' The inner loop bound was fixed before the delete, so leaving here also stops
                    ' it indexing past the shrunk table. Only the first matching row is removed
                    ' per selected accessory.
                    Exit For
                End If
            Next
        Next

        'Transfer the updated dataset to the class.
        '------------------------------------------
        cMeter.AvailableAccessories = dsAvailableData.Copy

        'Destroy the datasets.
        '---------------------
        dsSelectedAccessories.Dispose()

        'Destroy the datasets.
        '---------------------
        dsAvailableAccessories.Dispose()

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' Dispatch is by the button's Tag text, which must match these labels exactly. A button
        ' with any other tag does nothing.
        Select Case CStr(e.Button.Tag)
            Case "Print"

                'Print the meter data.
                Call PrintSizingData()

            Case "PrintPreview"

                Call PrintPreviewData()

            Case "DatabaseStore"

                Call StoreToDatabase()

            Case "SaveFile"

                ' The toolbar event args are passed on as plain EventArgs.
                Call mnuSaveToFile_Click(sender, e)

            Case "SizingHelp"

                MessageBox.Show("Help files are not currently available.")

        End Select

    End Sub

    Private Sub mnuQuoteEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuoteEmail.Click

        ' Only a missing collection is rejected. An empty collection still goes on to
        ' SendEmailForQuote.
        If (colSpecifiedMeters Is Nothing) Then
            MsgBox("A meter has not been specified." & Chr(13) & _
            "Add the application parameters and specify a meter.", _
            MsgBoxStyle.Critical, "Application Error")
            Return
        End If

        SendEmailForQuote()

    End Sub
    Private Sub cbDoNotPrintMeter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoNotPrintMeter.CheckedChanged


    End Sub

    Private Sub mnuSaveToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveToFile.Click

        'Use the file save dialog to temporarily store the application.
        '--------------------------------------------------------------
        SaveFileDialog1.Filter = "Sizing Files (*.vta)|*.vta"

        'Start the saving process.
        '-------------------------
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            ' Nothing is stored if the dialog is cancelled.
            StoreApplicationData(SaveFileDialog1.FileName)
        End If

    End Sub

    Private Sub mnuPrintHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintHeader.Click

        Dim fmNewForm As New frmPrintPreferences

        'Show the custom information form.
        '---------------------------------
        fmNewForm.ShowDialog()
        fmNewForm.Dispose()


    End Sub

    Private Sub mnuSizingHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSizingHelp.Click

        MessageBox.Show("Help files are not currently available.")

    End Sub

    Private Sub txtSpecialNotes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecialNotes.GotFocus

        ' Buttons 11 to 13 are taken by index to pair with the cut, copy and paste menu items, so
        ' the toolbar order must stay in step.
        ToolBar1.Buttons(11).Enabled = True
        ToolBar1.Buttons(12).Enabled = True
        ToolBar1.Buttons(13).Enabled = True
        mnuCut.Enabled = True
        mnuCopy.Enabled = True
        mnuPaste.Enabled = True

    End Sub

    Private Sub txtSerialNumber_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNumber.GotFocus

        ToolBar1.Buttons(11).Enabled = True
        ToolBar1.Buttons(12).Enabled = True
        ToolBar1.Buttons(13).Enabled = True
        mnuCut.Enabled = True
        mnuCopy.Enabled = True
        mnuPaste.Enabled = True

    End Sub

    ''' <summary>
    ''' Any text other than exactly "L" is cleared on entry. A stored length such as "R(25)" must be
    ''' typed again each time the box is entered.
    ''' </summary>
    Private Sub txtM23ElectronicsMounting_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.Enter

        'Check that the Electronics mounting is correct.
        '-----------------------------------------------
        If (Not txtM23ElectronicsMounting.Text = "L") Then
            txtM23ElectronicsMounting.Clear()
            MsgBox("Enter the remote cable length in feet.", MsgBoxStyle.Information, "Remote Cable Length")
            txtM23ElectronicsMounting.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Rules on leaving the box: empty text becomes "R()" with no update to the meter. A number is
    ''' capped at 50, rounded to a whole foot and stored as "R(n)". Text starting with "R" or "L" is
    ''' kept as is, and anything else is reset to "R()".
    ''' </summary>
    Private Sub txtM23ElectronicsMounting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.LostFocus

        Dim dblMountDistance As Double

        'Check for a NULL string.
        '------------------------
        If (txtM23ElectronicsMounting.Text.Length = 0) Then
            ' This leaves before UpdateForm, so the meter keeps its previous ElectronicsMounting.
            txtM23ElectronicsMounting.Text = "R()"
            Exit Sub
        End If

        'Check the cable length format.
        '------------------------------
        Try

            'Get the cable distance entry.
            '-----------------------------
            dblMountDistance = CDbl(txtM23ElectronicsMounting.Text)

            'Test for the 50 foot maximum.
            '-----------------------------
            If (dblMountDistance > 50.0) Then
                ' The capped text is parsed again below, so this format must yield text that CInt
                ' can read.
                txtM23ElectronicsMounting.Text = Format(50.0, cDefaults.LengthDisplayDigitsFormat)
                MsgBox("The remote cable length cannot be above 50.0 feet." & Chr(13) & _
                "The value has been placed at the maximum of 50.0 feet.", _
                MsgBoxStyle.Critical, "Cable Length Error")
            End If

            'Store the remote cable length to the class.
            '-------------------------------------------
            ' CInt rounds halves to even, so "12.7" becomes "R(13)" and "12.5" becomes "R(12)".
            ' Format with "##" gives an empty string for 0, so a zero length ends up as "R()".
            txtM23ElectronicsMounting.Text = "R(" & Format(CInt(txtM23ElectronicsMounting.Text), "##") & ")"
            cCurrentlySpecifiedMeter.ElectronicsMounting = txtM23ElectronicsMounting.Text
            bApplicationChangesMade = True
            txtM23DisplayOption.Focus()

        Catch

            'If the value is not a number check for "R" or "L" in the
            'first character of the string.
            '--------------------------------------------------------
            If Not (Strings.Left(txtM23ElectronicsMounting.Text, 1) = "R" Or _
                Strings.Left(txtM23ElectronicsMounting.Text, 1) = "L") Then

                ' Only text not starting with R or L gets this message. Text like "R(20)", which
                ' CDbl cannot parse, skips it and is kept without being written to the meter. Any
                ' exception in the Try lands in this Catch, not only a failed parse.
                MsgBox("Value entered was not in the correct format." & Chr(13) & _
                "Check the format.", MsgBoxStyle.Critical, "Cable Length Value Error")
                txtM23ElectronicsMounting.Text = "R()"

            End If

        End Try

        ' The form is refreshed on every path except empty input.
        Call UpdateForm(cCurrentlySpecifiedMeter)

    End Sub

    ''' <summary>
    ''' Only digits, comma, period and backspace get through; other keys are swallowed by setting
    ''' Handled. Pasted text bypasses this filter, so LostFocus must still cope with text that does
    ''' not parse.
    ''' </summary>
    Private Sub txtM23ElectronicsMounting_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtM23ElectronicsMounting.KeyPress

        'This method allows only decimal entries.
        '----------------------------------------
        If (Not Char.IsDigit(e.KeyChar) And _
        e.KeyChar.ToString <> ",") And _
        e.KeyChar.ToString <> "." And _
        e.KeyChar.ToString <> Chr(8) Then 'Chr(8) = backspace key.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The M22 handlers follow the same rules as the M23 handlers above and write the same
    ''' ElectronicsMounting property.
    ''' </summary>
    Private Sub txtM22ElectronicsMountingM22_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM22ElectronicsMountingM22.Enter

        'Check that the Electronics mounting is correct.
        '-----------------------------------------------
        If (Not txtM22ElectronicsMountingM22.Text = "L") Then
            txtM22ElectronicsMountingM22.Clear()
            MsgBox("Enter the remote cable length in feet.", MsgBoxStyle.Information, "Remote Cable Length")
            txtM22ElectronicsMountingM22.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Same accepted forms as the M23 handler: empty gives "R()", a number is capped at 50 and
    ''' stored as "R(n)", and R or L text is kept.
    ''' </summary>
    Private Sub txtM22ElectronicsMountingM22_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM22ElectronicsMountingM22.LostFocus

        Dim dblMountDistance As Double

        'Check for a NULL string.
        '------------------------
        If (txtM22ElectronicsMountingM22.Text.Length = 0) Then
            txtM22ElectronicsMountingM22.Text = "R()"
            Exit Sub
        End If

        'Check the cable length format.
        '------------------------------
        Try

            'Get the cable distance entry.
            '-----------------------------
            dblMountDistance = CDbl(txtM22ElectronicsMountingM22.Text)

            'Test for the 50 foot maximum.
            '-----------------------------
            If (dblMountDistance > 50.0) Then
                txtM22ElectronicsMountingM22.Text = Format(50.0, cDefaults.LengthDisplayDigitsFormat)
                MsgBox("The remote cable length cannot be above 50.0 feet." & Chr(13) & _
                "The value has been placed at the maximum of 50.0 feet.", _
                MsgBoxStyle.Critical, "Cable Length Error")
            End If

            'Store the remote cable length to the class.
            '-------------------------------------------
            txtM22ElectronicsMountingM22.Text = "R(" & Format(CInt(txtM22ElectronicsMountingM22.Text), "##") & ")"
            cCurrentlySpecifiedMeter.ElectronicsMounting = txtM22ElectronicsMountingM22.Text
            bApplicationChangesMade = True
            txtM22DisplayOption.Focus()

        Catch

            'If the value is not a number check for "R" or "L" in the
            'first character of the string.
            '--------------------------------------------------------
            If Not (Strings.Left(txtM22ElectronicsMountingM22.Text, 1) = "R" Or _
                Strings.Left(txtM22ElectronicsMountingM22.Text, 1) = "L") Then

                MsgBox("Value entered was not in the correct format." & Chr(13) & _
                "Check the format.", MsgBoxStyle.Critical, "Cable Length Value Error")
                txtM22ElectronicsMountingM22.Text = "R()"

            End If

        End Try

        Call UpdateForm(cCurrentlySpecifiedMeter)

    End Sub

    Private Sub txtM22ElectronicsMountingM22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtM22ElectronicsMountingM22.KeyPress

        'This method allows only decimal entries.
        '----------------------------------------
        If (Not Char.IsDigit(e.KeyChar) And _
        e.KeyChar.ToString <> ",") And _
        e.KeyChar.ToString <> "." And _
        e.KeyChar.ToString <> Chr(8) Then 'Chr(8) = backspace key.
            e.Handled = True
        End If

    End Sub

    Private Sub mnuStoreToDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStoreToDatabase.Click

        StoreToDatabase()

    End Sub

    ''' <summary>
    ''' When the size index is above 6, the flange list index is shifted up by one, so the list's
    ''' first item maps to "150". Otherwise index 0 sets nothing and index 1 is "150". Results above
    ''' 6 set no flange but still run the test and the flange setup.
    ''' </summary>
    Private Sub cboM22Flange_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM22Flange.SelectionChangeCommitted

        Dim iIndex As Integer

        'Check specified meter selection and compare to the size.
        '--------------------------------------------------------
        iIndex = cboM22Flange.SelectedIndex
        If (cboM22Size.SelectedIndex > 6) Then iIndex = iIndex + 1

        'Send the flange or connection to the class.
        '-------------------------------------------
        If (iIndex > 0) Then
            Select Case iIndex
                Case 1
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = ANSI_150
                Case 2
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = ANSI_300
                Case 3
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = ANSI_600
                Case 4
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = DN_PN16
                Case 5
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = DN_PN40
                Case 6
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = DN_PN64
            End Select
            Call TestProcessConnection(cCurrentlySpecifiedMeter, "")
            Call SetupMeterFlange()
        End If

    End Sub

    Private Sub cboM23ProcessConnection_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboM23ProcessConnection.SelectionChangeCommitted

        Dim iIndex As Integer
        Dim dvDataView As DataView

        'Check specified meter selection and compare to the size.
        '--------------------------------------------------------
        iIndex = InStr(cboM23ProcessConnection.Text, "Flange")
        If (iIndex > 0) Then

            'Send the flange or connection to the class.
            '-------------------------------------------
            ' Each label must match the item text exactly, case included. Text with no matching
            ' label leaves ProcessConnection_Flange as it was.
            Select Case cboM23ProcessConnection.Text

                Case "Compression, 2 inch 150# Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C150"
                Case "Compression, DN 50 PN 16 Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C16"
                Case "Compression, 2 inch 300# Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C300"
                Case "Compression, DN 50 PN 40 Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C40"
                Case "Compression, 2 inch 600# Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C600"
                Case "Compression, DN 50 PN 64 Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "C64"
                Case "Packing Gland, 2 inch 150# Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P150"
                Case "Packing Gland, DN 50 PN 16 Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P16"
                Case "Packing Gland, 2 inch 300# Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P300"
                Case "Packing Gland, DN 50 PN 40 Flange"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P40"
                Case "Packing Gland, 2 inch 150# Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P150R"
                Case "Packing Gland, DN 50 PN 16 Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P16R"
                Case "Packing Gland, 2 inch 300# Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P300R"
                Case "Packing Gland, DN 50 Pn 40 Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P40R"
                Case "Packing Gland, 2 inch 600# Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P600R"
                Case "Packing Gland, DN 50 PN 64 Flange, Retractor"
                    cCurrentlySpecifiedMeter.ProcessConnection_Flange = "P64R"
            End Select

            Call TestProcessConnection(cCurrentlySpecifiedMeter, "")

            dvDataView = New DataView
            dvDataView.Table = dsgDataSetMeters.Tables.Item("M23_featurelist")
            ' Find searches the sort key, so the sort must be set to ordercode before the lookup.
            dvDataView.Sort = "ordercode ASC"

            ' Find returns -1 when the code is not in M23_featurelist, and Item(-1) then throws.
            ' The flange code must exist there as an ordercode.
            iIndex = dvDataView.Find(cCurrentlySpecifiedMeter.ProcessConnection_Flange)
            ' The combo text is replaced by the table description for the stored code.
            cboM23ProcessConnection.Text = CStr(dvDataView.Item(iIndex).Item("description"))

        End If

    End Sub

    Private Sub mnuChangeUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeUnits.Click

        Dim fmChangeUnits As New frmChangeUnits

        fmChangeUnits.ShowDialog()
        fmChangeUnits.Dispose()

    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click

        Me.Close()

    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click

        Call fmApplicationForm.UpdateUserUnits()

    End Sub

    Private Sub txtSpecifiedMeterWarnings_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpecifiedMeterWarnings.TextChanged

    End Sub

    Private Sub txtM23ElectronicsMounting_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.TextChanged

    End Sub

    Private Sub txtM22ElectronicsMountingM22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM22ElectronicsMountingM22.TextChanged

    End Sub

    Private Sub txtM23ProbeLength_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtM23ProbeLength.TextChanged

    End Sub

    Private Sub txtM23ElectronicsMounting_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtM23ElectronicsMounting.StyleChanged

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

    End Sub

#End Region

End Class
