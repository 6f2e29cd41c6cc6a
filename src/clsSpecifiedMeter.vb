''' <summary>
''' A meter the user has specified: its model code features, size, accessories, serial number and
''' notes.
''' </summary>
Public Class clsSpecifiedMeter

    Public Property ParentNumber As String = ""
    Public Property TagNumber As String = ""
    Public Property ProcessFluid As String = ""
    Public Property ProbeLength_MeterSize As String = ""
    Public Property ProcessConnection_Flange As String = ""
    Public Property ConnectionMaterial As String = ""
    Public Property ElectronicsMounting As String = ""
    Public Property DisplayOptions As String = ""
    Public Property InputPower As String = ""
    Public Property OutputSignal As String = ""
    Public Property ProcessTemperature As String = ""
    Public Property PressureTransducer As String = ""
    Public Property PrintInfo As Boolean = False
    Public Property MeterSizeName As String = ""
    Public Property InsideDiameter As Double = 0.0
    Public Property InsidiameterUnit As String = "in"
    Public Property SerialNumber As String = ""
    Public Property SpecialNotes As String = ""
    Public Property SpecifiedMeterWarnings As String = ""
    Public Property SelectedAccessories As DataSet
    Public Property AvailableAccessories As DataSet

    ''' <summary>
    ''' A new meter has no accessories selected and none available until the form lists them.
    ''' </summary>
    Public Sub New()
        SelectedAccessories = New DataSet
        SelectedAccessories.Tables.Add("Accessories").Columns.AddRange(New DataColumn() { _
            New DataColumn("Qty"), New DataColumn("OrderCode"), New DataColumn("description")})
        AvailableAccessories = New DataSet
        AvailableAccessories.Tables.Add("Accessories").Columns.AddRange(New DataColumn() { _
            New DataColumn("ordercode"), New DataColumn("description")})
    End Sub

End Class
