''' <summary>
''' Prints the sizing data: the print header, the customer, the application and each specified meter
''' whose PrintInfo is False (cbDoNotPrintMeter checked sets it True), on as many pages as it takes.
''' The form itself is never shown: its callers use docApplication and the two dialogs.
''' </summary>
Public Class frmPrint
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents docApplication As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.docApplication = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.docApplication.DocumentName = "Vortex Meter Sizing"
        Me.PrintDialog1.Document = Me.docApplication
        Me.Text = "Print"

    End Sub

#End Region

#Region "Form Private Variables"
    ''' <summary>
    ''' The meters to print, and the lines of the document being printed with the next one to draw.
    ''' </summary>
    Private colPrintMeters As Collection
    Private sPrintLines As List(Of String)
    Private iNextLine As Integer
    ''' <summary>
    ''' The characters of the printed text that fit between the default margins of a letter page.
    ''' </summary>
    Private Const PrintWidth As Integer = 85
#End Region

    ''' <summary>
    ''' Readies docApplication to print the meters of colMeters (Nothing prints no meter).
    ''' </summary>
    Public Sub PrintCustomerData(ByVal colMeters As Collection)

        colPrintMeters = colMeters

    End Sub

    ''' <summary>
    ''' Readies docApplication and PrintPreviewDialog1 to show the meters of colMeters.
    ''' </summary>
    Public Sub PrintPreviewCustomerData(ByVal colMeters As Collection)

        PrintCustomerData(colMeters)
        PrintPreviewDialog1.Document = docApplication

    End Sub

    ''' <summary>
    ''' The lines below the header: the customer, the application and each meter to print.
    ''' </summary>
    Friend Function PrintLines() As List(Of String)

        Dim sLines As New List(Of String)
        Dim cConditions() As clsProcessCondition = {cApplication.cProcessCondMin, cApplication.cProcessCondNom, _
            cApplication.cProcessCondMax}
        Dim sConditions() As String = {"Minimum", "Nominal", "Maximum"}
        Dim sFlowFormat As String = cDefaults.VolumeDisplayDigitsFormat
        Dim cSpecMeter As clsSpecifiedMeter
        Dim cMeters As clsSizedMeters
        Dim drAccessory As DataRow
        Dim i As Integer

        If cApplication.FlowRateType = FlowRateTypes.MASSFLOW Then sFlowFormat = cDefaults.MassDisplayDigitsFormat

        'The customer.
        '-------------
        If cCustomer.CustomerIndex <> "" Then
            sLines.Add("Customer: " & cCustomer.CompanyName)
            sLines.Add("  " & cCustomer.ContactName)
            sLines.Add("  " & cCustomer.Address)
            sLines.Add("  " & Trim(cCustomer.City & " " & cCustomer.State & " " & cCustomer.PostalCode & " " & cCustomer.Country))
            sLines.Add("  Phone: " & cCustomer.Phone & "   Fax: " & cCustomer.Fax & "   Email: " & cCustomer.Email)
            sLines.Add("")
        End If

        'The application: fluid, pipe and the three process conditions.
        '--------------------------------------------------------------
        With cApplication
            sLines.Add("Application: " & .ApplicationName)
            sLines.Add("  Fluid: " & .ApplicationFluid & " (" & .ApplicationFluidType & ")")
            sLines.Add("  Pipe: " & Trim(.cPipeData.ApplicationPipeType & " " & .cPipeData.ApplicationPipeOD & " " & _
                .cPipeData.ApplicationPipeSchedule & " " & .cPipeData.DIN_Number) & ", inside diameter " & _
                .cPipeData.PipeInsideDiameter & " " & .cPipeData.ApplicationPipeUnits)
        End With
        sLines.Add(String.Format("  {0,-9}{1,-18}{2,-14}{3,-16}{4,-17}{5}", "", "Flow", "Temperature", "Pressure", _
            "Density", "Viscosity"))
        For i = 0 To 2
            With cConditions(i)
                sLines.Add(String.Format("  {0,-9}{1,-18}{2,-14}{3,-16}{4,-17}{5}", sConditions(i), _
                    Format(.FlowRateValue, sFlowFormat) & " " & .FlowRateUnit & "/" & .FlowRateTime, _
                    .TemperatureValue & " " & .TemperatureUnit, .PressureValue & " " & .PressureUnit, _
                    Format(.DensityValue, "#,##0.0###") & " " & .DensityUnit, Format(.ViscosityValue, "#,##0.0###") & " " & .ViscosityUnit))
            End With
        Next

        'Each meter to print.
        '--------------------
        If colPrintMeters Is Nothing Then Return sLines
        For Each cSpecMeter In colPrintMeters
            If cSpecMeter.PrintInfo = False Then
                sLines.Add("")
                sLines.Add("Tag: " & cSpecMeter.TagNumber)
                sLines.Add("  Model Code: " & ModelCode(cSpecMeter))
                sLines.Add("  Size: " & cSpecMeter.MeterSizeName)

                'The sizing results, as frmSpecifyMeter.UpdateForm sizes the meter.
                '-----------------------------------------------------------------
                If cSpecMeter.ParentNumber = "M22" Then
                    cMeters = New clsSizedMeters("MODEL_M22")
                    cMeters.cMeterM22.MeterSizeName = cSpecMeter.MeterSizeName
                    cMeters.cMeterM22.MeterInsideDiameter = cSpecMeter.InsideDiameter
                    cMeters.cMeterM22.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit
                Else
                    cMeters = New clsSizedMeters("MODEL_M23")
                    cMeters.cMeterM23.MeterSizeName = cSpecMeter.MeterSizeName
                    cMeters.cMeterM23.MeterInsideDiameter = cSpecMeter.InsideDiameter
                    cMeters.cMeterM23.MeterInsideDiameterUnit = cSpecMeter.InsidiameterUnit
                End If
                SizeMeter(cMeters)
                With cMeters
                    AddResult(sLines, "Usable Meter", .ApplicationWarning, "")
                    AddResult(sLines, "Meter Minimum Flow", Format(.MeterMinimumFlow, sFlowFormat) & " " & .MeterMinimumFlowUnit, .MinFlowWarning)
                    AddResult(sLines, "Meter Maximum Flow", Format(.MeterMaximumFlow, sFlowFormat) & " " & .MeterMaximumFlowUnit, .MaxFlowWarning)
                    AddResult(sLines, "Pressure Drop", Format(.PressureDrop, cDefaults.PressureDisplayDigitsFormat) & " " & .PressureDropUnits, .PressureDropWarning)
                    AddResult(sLines, "Minimum Reynolds", Format(.MinimumReynolds, cDefaults.UnitlessDisplayDigitsFormat), .MinReyWarning)
                    AddResult(sLines, "Maximum Reynolds", Format(.MaximumReynolds, cDefaults.UnitlessDisplayDigitsFormat), .MaxReyWarning)
                    AddResult(sLines, "Min Velocity", Format(.MinimumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MinimumVelocityUnit, .MinVelocityWarning)
                    AddResult(sLines, "Nom Velocity", Format(.NominalVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .NominalVelocityUnit, .NomVelocityWarning)
                    AddResult(sLines, "Max Velocity", Format(.MaximumVelocity, cDefaults.VelocityDisplayDigitsFormat) & " " & .MaximumVelocityUnit, .MaxVelocityWarning)
                End With

                'Warnings, accessories, serial number and notes.
                '-----------------------------------------------
                AddText(sLines, "  Warnings: ", cSpecMeter.SpecifiedMeterWarnings)
                sLines.Add("  Accessories:")
                For Each drAccessory In cSpecMeter.SelectedAccessories.Tables("Accessories").Rows
                    sLines.Add(String.Format("    {0,-5}{1,-12}{2}", drAccessory("Qty"), drAccessory("OrderCode"), drAccessory("description")))
                Next
                sLines.Add("  Serial Number: " & cSpecMeter.SerialNumber)
                AddText(sLines, "  Notes: ", cSpecMeter.SpecialNotes)
            End If
        Next
        Return sLines

    End Function

    Private Sub AddResult(ByVal sLines As List(Of String), ByVal sLabel As String, ByVal sValue As String, _
            ByVal sWarning As String)

        sLines.Add(String.Format("  {0,-20}{1,-24}{2}", sLabel, sValue, sWarning))

    End Sub

    ''' <summary>
    ''' A text of several lines: the first after the label, the others below it, each wrapped at a
    ''' space to the width of the page.
    ''' </summary>
    Private Sub AddText(ByVal sLines As List(Of String), ByVal sLabel As String, ByVal sText As String)

        Dim sLine As String
        Dim iCut As Integer

        For Each sLine In Split(Replace(sText, vbCr, ""), vbLf)
            Do
                iCut = Len(sLine)
                If Len(sLabel & sLine) > PrintWidth Then
                    iCut = InStrRev(sLine, " ", PrintWidth - Len(sLabel))
                    If iCut < 1 Then iCut = PrintWidth - Len(sLabel)
                End If
                sLines.Add(sLabel & Mid(sLine, 1, iCut))
                sLine = Mid(sLine, iCut + 1)
                sLabel = Space(Len(sLabel))
            Loop While sLine <> ""
        Next

    End Sub

    Private Sub docApplication_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles docApplication.BeginPrint

        sPrintLines = PrintLines()
        iNextLine = 0

    End Sub

    ''' <summary>
    ''' Draws the header on each page, then as many lines as fit. A printer page is drawn in points
    ''' with fonts sized in World units: Mono's printing to CUPS scales text drawn in the default unit
    ''' (1/100 inch) by 100/72, and the advance of its letters with fonts sized in points (seen). A
    ''' preview page keeps the default unit.
    ''' </summary>
    Private Sub docApplication_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docApplication.PrintPage

        Dim sHeader() As String = {cDefaults.HeaderLine1, cDefaults.HeaderLine2, cDefaults.HeaderLine3}
        Dim sngPoint As Single = 100.0F / 72.0F
        Dim fntHeader As Font
        Dim fntBody As Font
        Dim rcMargins As RectangleF
        Dim sLine As String
        Dim sngTop As Single
        Dim sngLineHeight As Single

        If Not docApplication.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            sngPoint = 1.0F
        End If
        fntHeader = New Font("Arial", 12 * sngPoint, FontStyle.Bold, GraphicsUnit.World)
        fntBody = New Font("Courier New", 9 * sngPoint, FontStyle.Regular, GraphicsUnit.World)
        rcMargins = New RectangleF(e.MarginBounds.Left * 0.72F * sngPoint, e.MarginBounds.Top * 0.72F * sngPoint, _
            e.MarginBounds.Width * 0.72F * sngPoint, e.MarginBounds.Height * 0.72F * sngPoint)
        sngTop = rcMargins.Top
        sngLineHeight = fntBody.GetHeight(e.Graphics)

        For Each sLine In sHeader
            e.Graphics.DrawString(sLine, fntHeader, Brushes.Black, rcMargins.Left + _
                (rcMargins.Width - e.Graphics.MeasureString(sLine, fntHeader).Width) / 2, sngTop)
            sngTop = sngTop + fntHeader.GetHeight(e.Graphics)
        Next
        sngTop = sngTop + sngLineHeight

        Do While iNextLine < sPrintLines.Count AndAlso sngTop + sngLineHeight <= rcMargins.Bottom
            e.Graphics.DrawString(sPrintLines(iNextLine), fntBody, Brushes.Black, rcMargins.Left, sngTop)
            sngTop = sngTop + sngLineHeight
            iNextLine = iNextLine + 1
        Loop
        e.HasMorePages = iNextLine < sPrintLines.Count
        fntHeader.Dispose()
        fntBody.Dispose()

    End Sub

End Class
