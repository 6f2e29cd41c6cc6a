''' <summary>
''' Picks the user's units of flow, pressure, temperature and velocity from the units database; OK
''' keeps the choice in cDefaults and defaults.mdb.
''' </summary>
Public Class frmChangeUnits
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent has to run before the cboUnits array is built, because the combo fields
    ''' stay Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim drUnit As DataRow
        Dim i As Integer

        'List the units of each quantity and select the one in use.
        '-----------------------------------------------------------
        cboUnits = New ComboBox() {cboFlowVolumeUnit, cboFlowMassUnit, cboFlowTimeUnit, cboPressureUnit, _
            cboTemperatureUnit, cboVelocityUnit}
        ' The index i ties together three parallel lists: cboUnits(i), the table name
        ' UnitTables(i) and the cDefaults property name sDefaults(i). All three must keep the same
        ' order and length.
        For i = 0 To cboUnits.Length - 1
            For Each drUnit In dsgDataSetUnits.Tables(UnitTables(i)).Rows
                cboUnits(i).Items.Add(CStr(drUnit("abbrv")))
            Next
            ' The current unit is read by property name through CallByName. If it matches no abbrv
            ' in the list, FindStringExact returns -1 and the combo is left with nothing selected.
            ' For example, a unit matching the third abbrv listed selects index 2.
            cboUnits(i).SelectedIndex = cboUnits(i).FindStringExact(CStr(CallByName(cDefaults, sDefaults(i), CallType.Get)))
        Next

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
    Friend WithEvents lblFlowVolumeUnit As System.Windows.Forms.Label
    Friend WithEvents cboFlowVolumeUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblFlowMassUnit As System.Windows.Forms.Label
    Friend WithEvents cboFlowMassUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblFlowTimeUnit As System.Windows.Forms.Label
    Friend WithEvents cboFlowTimeUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblPressureUnit As System.Windows.Forms.Label
    Friend WithEvents cboPressureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents cboTemperatureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents lblVelocityUnit As System.Windows.Forms.Label
    Friend WithEvents cboVelocityUnit As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblFlowVolumeUnit = New System.Windows.Forms.Label
        Me.cboFlowVolumeUnit = New System.Windows.Forms.ComboBox
        Me.lblFlowMassUnit = New System.Windows.Forms.Label
        Me.cboFlowMassUnit = New System.Windows.Forms.ComboBox
        Me.lblFlowTimeUnit = New System.Windows.Forms.Label
        Me.cboFlowTimeUnit = New System.Windows.Forms.ComboBox
        Me.lblPressureUnit = New System.Windows.Forms.Label
        Me.cboPressureUnit = New System.Windows.Forms.ComboBox
        Me.lblTemperatureUnit = New System.Windows.Forms.Label
        Me.cboTemperatureUnit = New System.Windows.Forms.ComboBox
        Me.lblVelocityUnit = New System.Windows.Forms.Label
        Me.cboVelocityUnit = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblFlowVolumeUnit.Location = New System.Drawing.Point(12, 15)
        Me.lblFlowVolumeUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblFlowVolumeUnit.Text = "Flow Volume"
        Me.cboFlowVolumeUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlowVolumeUnit.Location = New System.Drawing.Point(108, 12)
        Me.cboFlowVolumeUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboFlowVolumeUnit.TabIndex = 0
        Me.lblFlowMassUnit.Location = New System.Drawing.Point(12, 42)
        Me.lblFlowMassUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblFlowMassUnit.Text = "Flow Mass"
        Me.cboFlowMassUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlowMassUnit.Location = New System.Drawing.Point(108, 39)
        Me.cboFlowMassUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboFlowMassUnit.TabIndex = 1
        Me.lblFlowTimeUnit.Location = New System.Drawing.Point(12, 69)
        Me.lblFlowTimeUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblFlowTimeUnit.Text = "Flow Time"
        Me.cboFlowTimeUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFlowTimeUnit.Location = New System.Drawing.Point(108, 66)
        Me.cboFlowTimeUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboFlowTimeUnit.TabIndex = 2
        Me.lblPressureUnit.Location = New System.Drawing.Point(12, 96)
        Me.lblPressureUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblPressureUnit.Text = "Pressure"
        Me.cboPressureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPressureUnit.Location = New System.Drawing.Point(108, 93)
        Me.cboPressureUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboPressureUnit.TabIndex = 3
        Me.lblTemperatureUnit.Location = New System.Drawing.Point(12, 123)
        Me.lblTemperatureUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblTemperatureUnit.Text = "Temperature"
        Me.cboTemperatureUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemperatureUnit.Location = New System.Drawing.Point(108, 120)
        Me.cboTemperatureUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboTemperatureUnit.TabIndex = 4
        Me.lblVelocityUnit.Location = New System.Drawing.Point(12, 150)
        Me.lblVelocityUnit.Size = New System.Drawing.Size(90, 16)
        Me.lblVelocityUnit.Text = "Velocity"
        Me.cboVelocityUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVelocityUnit.Location = New System.Drawing.Point(108, 147)
        Me.cboVelocityUnit.Size = New System.Drawing.Size(130, 21)
        Me.cboVelocityUnit.TabIndex = 5
        Me.btnOK.Location = New System.Drawing.Point(82, 182)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        Me.btnCancel.Location = New System.Drawing.Point(163, 182)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.ClientSize = New System.Drawing.Size(250, 215)
        Me.Controls.Add(Me.lblFlowVolumeUnit)
        Me.Controls.Add(Me.cboFlowVolumeUnit)
        Me.Controls.Add(Me.lblFlowMassUnit)
        Me.Controls.Add(Me.cboFlowMassUnit)
        Me.Controls.Add(Me.lblFlowTimeUnit)
        Me.Controls.Add(Me.cboFlowTimeUnit)
        Me.Controls.Add(Me.lblPressureUnit)
        Me.Controls.Add(Me.cboPressureUnit)
        Me.Controls.Add(Me.lblTemperatureUnit)
        Me.Controls.Add(Me.cboTemperatureUnit)
        Me.Controls.Add(Me.lblVelocityUnit)
        Me.Controls.Add(Me.cboVelocityUnit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Units"
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "Form Private Variables"
    ''' <summary>
    ''' The combos in the order of the unit tables (modDatabase.UnitTables), and the cDefaults unit
    ''' each one sets.
    ''' </summary>
    Private cboUnits() As ComboBox
    ''' <summary>
    ''' These strings name cDefaults properties that are read and set by CallByName. A misspelled or
    ''' renamed property therefore fails only at run time, not at compile time.
    ''' </summary>
    Private ReadOnly sDefaults() As String = {"FlowVolumeUnit", "FlowMassUnit", "FlowTimeUnit", "PressureUnit", _
        "TemperatureUnit", "VelocityUnit"}
#End Region

    ''' <summary>
    ''' Keeps the chosen units; a quantity with no unit selected keeps its unit.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim i As Integer

        For i = 0 To cboUnits.Length - 1
            ' A combo only reaches this point with no selection when the stored unit was missing
            ' from its list at load. The DropDownList style allows no typed values.
            If cboUnits(i).SelectedIndex >= 0 Then
                CallByName(cDefaults, sDefaults(i), CallType.Let, CStr(cboUnits(i).SelectedItem))
            End If
        Next
        ' All the properties are set first, then the defaults are saved in one call.
        cDefaults.SaveDefaults()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Nothing in cDefaults changes before OK, so closing here discards the choices.
        Me.Close()

    End Sub

End Class
