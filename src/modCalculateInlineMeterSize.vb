Imports System.Globalization

Module modCalculateInlineMeterSize

    ''' <summary>
    ''' Appends to colSizedMeters every inline meter whose inside diameter lies strictly between
    ''' half and 1.75 times the pipe ID. The collection is not cleared first.
    ''' </summary>
    Public Sub GetInlineMeter(ByRef oledbConnection As OleDb.OleDbConnection, ByRef oledbDataAdapter As OleDb.OleDbDataAdapter)

        Dim dsDataset As New DataSet
        Dim dvDataview As New DataView
        Dim iRowIndex As Integer
        Dim iRowTotal As Integer
        Dim nfiNumberFormat As NumberFormatInfo
        Dim dblPipeID As Double
        Dim sQuery As String

        'Get the pipe id in inches.
        '--------------------------
        dblPipeID = ConvertPipeID_To("in", cApplication.cPipeData)
        ' en-US formatting keeps a period as the decimal separator in the SQL literal, whatever
        ' the user's culture. For a 4.026 in pipe the bounds are "00002.013" and "00007.0455".
        nfiNumberFormat = New CultureInfo("en-US", False).NumberFormat

        'Calculate the upper and lower variances.
        '----------------------------------------
        sQuery = "SELECT inline.* FROM inline WHERE "
        sQuery = sQuery & "(insidedia > " & (0.5 * dblPipeID).ToString("00000.0###", nfiNumberFormat) & ") AND "
        sQuery = sQuery & "(insidedia < " & (1.75 * dblPipeID).ToString("00000.0###", nfiNumberFormat) & ")"

        'Query the database and create a custom dataview for data extraction.
        '--------------------------------------------------------------------
        oledbDataAdapter.SelectCommand.CommandText = sQuery
        If (oledbConnection.State = ConnectionState.Closed) Then
            oledbConnection.Open()
        Else
            oledbConnection.Close()
            oledbConnection.Open()
        End If

        'Extract the data from the data source.
        '--------------------------------------
        oledbDataAdapter.Fill(dsDataset)

        'Get the total data row count for data extraction.
        '-------------------------------------------------
        dvDataview.Table = dsDataset.Tables(0)
        ' Sorting by diameter adds the meters smallest first. An empty result adds nothing.
        dvDataview.Sort = "InsideDia ASC"
        iRowTotal = dvDataview.Count

        'Get meter M22 data.
        '-------------------
        For iRowIndex = 0 To iRowTotal - 1

            Dim cMeter As New clsSizedMeters("MODEL_M22")

            'Add the Inline M22 meters data.
            '-------------------------------
            cMeter.cMeterM22.MeterSizeName = CStr(dvDataview.Item(iRowIndex).Item("name"))
            cMeter.cMeterM22.MeterInsideDiameter = CDbl(dvDataview.Item(iRowIndex).Item("InsideDia"))
            cMeter.cMeterM22.MeterInsideDiameterUnit = "in"

            'Add the M22 meter to the collection.
            '------------------------------------
            colSizedMeters.Add(cMeter)
            cMeter = Nothing

        Next
        dvDataview.Dispose()
        dsDataset.Dispose()
        oledbConnection.Close()

    End Sub

End Module
