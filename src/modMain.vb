Module modMain

    <STAThread()>
    Sub Main()
        Dim frmMainIn As New frmApplication
        CheckStartup(frmMainIn)
        Application.Run(frmMainIn)

    End Sub

    ''' <summary>
    ''' On any exception here the form opens without a loaded file and Timer1 stays off. It is shown
    ''' when a .vta file was named; a start without one is not told.
    ''' </summary>
    Public Sub CheckStartup(ByRef myform As frmApplication)


        Try
            'pick up current parameters on startup: 
            Dim cmd As String
            Dim strl As Integer
            Dim strl2 As Integer
            cmd = Environment.CommandLine

            strl = Len(cmd)
            strl2 = InStr(cmd, ".exe", CompareMethod.Text)
            ' Starts right after ".exe" (Mono: "/path/VortexSizer.exe /path/app.vta"), and quotes
            ' around a path with spaces become spaces.
            cmd = Mid$(cmd, strl2 + 4, strl)
            cmd = Replace(cmd, Chr(34), " ")
            strl2 = InStr(cmd, ".vta", CompareMethod.Text)
            ' From position 2 with length strl2+2, the text ends on the last letter of ".vta",
            ' skipping the separator before the path.
            cmd = Mid(cmd, 2, strl2 + 2)
            cmd = Trim(cmd)
            LoadApplicationData(cmd)
            myform.UpdateFormWithApp()
            myform.UpdateCalculatedData()
            ' Set after the form updates, so the freshly loaded file counts as unchanged.
            bApplicationChangesMade = False
            myform.btnDatabaseStore.Enabled = False
            myform.ToolBar1.Buttons(6).Enabled = False


            myform.Timer1.Enabled = True
        Catch ex As Exception
            If InStr(Environment.CommandLine, ".vta", CompareMethod.Text) > 0 Then
                MsgBox("The file could not be opened." & Chr(13) & ex.Message, MsgBoxStyle.Critical, "Open Error")
            End If
        End Try


    End Sub

    Public Sub ShowCustomerInformation(ByVal CustomerAction As Integer)
        'modMain.ShowCustomerInformation(0): Add new customer
        Dim frmCustomerDetails As frmCustomer

        If CustomerAction = 0 Then
            frmCustomerDetails = New frmCustomer("0") 'blank, but we are adding a new customer - 0
        Else
            If cCustomer.CustomerIndex = "" Or CustomerAction = -1 Then
                frmCustomerDetails = New frmCustomer("") 'nobody pick first record
            Else
                frmCustomerDetails = New frmCustomer(cCustomer.CustomerIndex)
            End If
        End If
        If CustomerAction = 0 Then 'add
            frmCustomerDetails.nextCustomer()
        End If

        frmCustomerDetails.ShowDialog()
        ' ShowDialog does not dispose the form when it closes.
        frmCustomerDetails.Dispose()

    End Sub


End Module
