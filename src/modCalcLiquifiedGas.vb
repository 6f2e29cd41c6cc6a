Imports System.Data.OleDb
Imports System.Data
Imports VortexSizer.modConversion
Imports System.Runtime.InteropServices
Imports System.Math

''' <summary>
''' The stored values are module-wide and shared by every caller. They hold whatever the last
''' SetupLiquifiedGasProperties call loaded.
''' </summary>
Module modCalcLiquifiedGas

#Region "Dynamic Link Libriaries Imports"

#Region "LiquidGas.dll Functions"
    <DllImport("LiquidGas.dll")> _
    Public Function ZendeTecLiquidDensity(ByVal Temperature As Double, ByVal Pressure As Double, ByVal Fluid As Long, ByVal gerg As Long) As Double
    End Function
#End Region

#End Region


#Region "Private Savings for the final calculations"

    ''' <summary>
    ''' These stay 0.0 and empty until SetupLiquifiedGasProperties has run.
    ''' </summary>
    Private dblLiquifiedGasDensityValue As Double = 0.0
    Private sLiquifiedGasDensityUnit As String = ""

    Private dblLiquifiedGasViscosityValue As Double = 0.0
    Private sLiquifiedGasViscosityUnit As String = ""

#End Region

#Region "Public Calculations for LiquifiedGas"

#Region "Updating Fluid Conditions (Viscosity)"
    ''' <summary>
    ''' Updating the viscosity for a Fluid selected
    ''' </summary>
    Public Sub LiquifiedGasCalculation_Viscosity(ByRef ProcessConditions As clsProcessCondition)
        'Updating dynamic viscosity
        ProcessConditions.ViscosityValue = dblLiquifiedGasViscosityValue
        ProcessConditions.ViscosityUnit = sLiquifiedGasViscosityUnit
    End Sub
#End Region


#Region "Updating Fluid Conditions (Density)"
    ''' <summary>
    ''' Calculating and updating density for Liquified Gas
    ''' </summary>
    Public Sub LiquifiedGasCalculation_Density(ByRef ProcessConditions As clsProcessCondition)
        ' Any failure, including a missing LiquidGas.dll, shows the message and leaves the density
        ' and unit unchanged.
        Try
            Dim dblDensity As Double
            Dim dblTemperature As Double = ConvertTemperatureTo("K", ProcessConditions)
            Dim dblPressure As Double = ConvertPressureTo("psi-A", ProcessConditions)
            ' Converts psi to kPa, then to MPa, so 100 psi-A becomes 689.48 kPa, then 0.6895 MPa.
            dblPressure = dblPressure * 6.89475729
            dblPressure = dblPressure / 1000

            ' The fluid and gerg arguments are fixed, so this density does not depend on the fluid
            ' loaded by SetupLiquifiedGasProperties.
            dblDensity = ZendeTecLiquidDensity(dblTemperature, dblPressure, 4, 1)
            ' Scales the library result into the lb/ft^3 unit set below; change both together.
            dblDensity = dblDensity * 2.7529482
            'Updating density
            ProcessConditions.DensityValue = dblDensity
            ProcessConditions.DensityUnit = "lb/ft^3"
        Catch ex As Exception
            MessageBox.Show("Could not calculate the Liquified Gas Density")
        End Try
    End Sub
#End Region

#Region "Properties Setup"
    ''' <summary>
    ''' Reading data from the Database
    ''' </summary>
    Public Sub SetupLiquifiedGasProperties(ByRef oledbcnConnection As OleDb.OleDbConnection, ByRef oledbdaAdapter As OleDb.OleDbDataAdapter, ByVal sName As String)
        Dim ds As New DataSet
        Dim dv As New DataView
        'Sets up the selection condition for the adapter
        oledbdaAdapter.SelectCommand.CommandText = "SELECT liquifiedgas.* FROM liquifiedgas"
        'Open connection
        If oledbcnConnection.State = ConnectionState.Closed Then
            oledbcnConnection.Open()
        Else
            oledbcnConnection.Close()
            oledbcnConnection.Open()
        End If
        'Supplies the connection to the database
        oledbdaAdapter.Fill(ds)
        dv.Table = ds.Tables(0)
        dv.Sort = "name ASC"

        Dim RowIndex As Integer
        ' Find matches on the sort column, so Sort must be set first. A missing name gives -1, and
        ' the indexing below then throws, leaving the previous fluid's values in place; the
        ' connection is closed all the same.
        RowIndex = dv.Find(sName)

        Try
            dblLiquifiedGasDensityValue = dv(RowIndex).Item("density")
            sLiquifiedGasDensityUnit = dv(RowIndex).Item("densityunit")

            dblLiquifiedGasViscosityValue = dv(RowIndex).Item("viscosity")
            sLiquifiedGasViscosityUnit = dv(RowIndex).Item("viscosityunit")
        Finally
            ds.Dispose()
            dv.Dispose()
            oledbcnConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A value set here lasts only until the next SetupLiquifiedGasProperties call overwrites it.
    ''' </summary>
    Public Property GetLiquifiedGasDensityValue() As Double
        Get
            Return dblLiquifiedGasDensityValue
        End Get
        Set(ByVal Value As Double)
            dblLiquifiedGasDensityValue = Value
        End Set
    End Property

    Public Property GetLiquifiedGasDensityUnit() As String
        Get
            Return sLiquifiedGasDensityUnit
        End Get
        Set(ByVal NewValue As String)
            sLiquifiedGasDensityUnit = NewValue
        End Set
    End Property

    ''' <summary>
    ''' Returns the viscosity value
    ''' </summary>
    ''' <returns>Viscosity Value</returns>
    Public Property GetLiquifiedGasViscosityValue() As Double
        Get
            Return dblLiquifiedGasViscosityValue
        End Get
        Set(ByVal Value As Double)
            dblLiquifiedGasViscosityValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the defined viscosity unit for Liquified Gas applications
    ''' </summary>
    ''' <returns>Viscosity Unit [string]</returns>
    Public Property GetLiquifiedGasViscosityUnit() As String
        Get
            Return sLiquifiedGasViscosityUnit
        End Get
        Set(ByVal NewValue As String)
            sLiquifiedGasViscosityUnit = NewValue
        End Set
    End Property

#End Region


#End Region

End Module
