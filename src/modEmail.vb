''' <summary>
''' The request for quotation: the customer, the application and the specified meters, sent by
''' e-mail to the quotation address of the program's settings (My.Settings.QuoteEmailAddress). The
''' SMTP host, port and sender come from system.net/mailSettings of the program's config file.
''' </summary>
Module modEmail

    ''' <summary>
    ''' Sends the request for quotation. A failure is told to the user; the result says whether the
    ''' mail was sent.
    ''' </summary>
    Public Function SendEmailForQuote() As Boolean

        Dim sError As String = SendQuoteMessage()

        If sError <> "" Then
            MsgBox("The request for quotation could not be sent." & Chr(13) & sError, _
                MsgBoxStyle.Critical, "E-mail Error")
        End If
        SendEmailForQuote = (sError = "")

    End Function

    ''' <summary>
    ''' Sends the request and returns "" when it went, else the reason it did not.
    ''' </summary>
    Friend Function SendQuoteMessage() As String

        Dim mmMessage As System.Net.Mail.MailMessage
        Dim smtpClient As System.Net.Mail.SmtpClient = Nothing

        Try
            mmMessage = New System.Net.Mail.MailMessage()
            mmMessage.To.Add(My.Settings.QuoteEmailAddress)
            mmMessage.Subject = "Request for quotation: " & cApplication.ApplicationName
            mmMessage.Body = QuoteText()
            smtpClient = New System.Net.Mail.SmtpClient()
            smtpClient.Send(mmMessage)
            SendQuoteMessage = ""
        Catch ex As Exception
            SendQuoteMessage = ex.Message
        Finally
            If Not smtpClient Is Nothing Then smtpClient.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' The text of the request: the customer, the application, and each meter's tag, model code and
    ''' accessories.
    ''' </summary>
    Private Function QuoteText() As String

        Dim sbText As New Text.StringBuilder
        Dim cMeter As clsSpecifiedMeter
        Dim drRow As DataRow
        Dim iMeter As Integer = 0

        sbText.AppendLine("Request for quotation")
        sbText.AppendLine()
        sbText.AppendLine("Customer: " & cCustomer.CompanyName)
        sbText.AppendLine("Contact: " & cCustomer.ContactName)
        sbText.AppendLine("Phone: " & cCustomer.Phone)
        sbText.AppendLine("E-mail: " & cCustomer.Email)
        sbText.AppendLine()
        sbText.AppendLine("Application: " & cApplication.ApplicationName)
        sbText.AppendLine("Fluid: " & cApplication.ApplicationFluid & " (" & cApplication.ApplicationFluidType & ")")

        If Not colSpecifiedMeters Is Nothing Then
            For Each cMeter In colSpecifiedMeters
                iMeter = iMeter + 1
                sbText.AppendLine()
                sbText.AppendLine("Meter " & CStr(iMeter) & ", tag " & cMeter.TagNumber)
                sbText.AppendLine("Model Code: " & ModelCode(cMeter))
                For Each drRow In cMeter.SelectedAccessories.Tables("Accessories").Rows
                    sbText.AppendLine("  " & CStr(drRow("Qty")) & " x " & CStr(drRow("OrderCode")) & " " & CStr(drRow("description")))
                Next
            Next
        End If
        QuoteText = sbText.ToString()

    End Function

    ''' <summary>
    ''' The meter's model code in the order frmSpecifyMeter.UpdateModelCode shows it: the M22 has the
    ''' flange after the size, the M23 its process connection last.
    ''' </summary>
    Friend Function ModelCode(ByVal cMeter As clsSpecifiedMeter) As String

        With cMeter
            If .ParentNumber = "M22" Then
                ModelCode = String.Join("-", .ParentNumber, .ProcessFluid, .ProbeLength_MeterSize, _
                    .ProcessConnection_Flange, .ElectronicsMounting, .DisplayOptions, .InputPower, _
                    .OutputSignal, .ProcessTemperature, .PressureTransducer)
            Else
                ModelCode = String.Join("-", .ParentNumber, .ProcessFluid, .ProbeLength_MeterSize, _
                    .ElectronicsMounting, .DisplayOptions, .InputPower, .OutputSignal, _
                    .ProcessTemperature, .PressureTransducer, .ProcessConnection_Flange)
            End If
        End With

    End Function

End Module
