''' <summary>
''' Lists the stored applications and customers of newapps.mdb. The caller binds one list to
''' DataGrid1, and after ShowDialog reads btnOpen.DialogResult and DataGrid1.CurrentRowIndex, the
''' position in ApplicationIndex or CustomerIndex order.
''' </summary>
Public Class frmDataBaseOpen
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Fill both lists in the order the data classes read them back.
        '--------------------------------------------------------------
        GetSpecifiedTableData(OleDbConNewApps, OleDbDaNewApps, "Application", "ORDER BY ApplicationIndex", _
            "Application", dsAppOpenOnly)
        GetSpecifiedTableData(OleDbConNewApps, OleDbDaNewApps, "Customer", "ORDER BY CustomerIndex", _
            "Customer", dsDataSetCustomer)
        ' Under Mono a DataGrid that takes the focus on an empty list that allows new rows fails.
        dsAppOpenOnly.Application.DefaultView.AllowNew = False
        dsDataSetCustomer.Customer.DefaultView.AllowNew = False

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
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dsAppOpenOnly As VortexSizer.dsApplicationList
    Friend WithEvents dsDataSetCustomer As VortexSizer.dsCustomerList
    Friend WithEvents OleDbConNewApps As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbDaNewApps As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.dsAppOpenOnly = New VortexSizer.dsApplicationList
        Me.dsDataSetCustomer = New VortexSizer.dsCustomerList
        Me.OleDbConNewApps = New System.Data.OleDb.OleDbConnection
        Me.OleDbDaNewApps = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsAppOpenOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDataSetCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.CaptionVisible = False
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.ReadOnly = True
        Me.DataGrid1.Size = New System.Drawing.Size(576, 264)
        Me.DataGrid1.TabIndex = 0
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.Location = New System.Drawing.Point(428, 282)
        Me.btnOpen.TabIndex = 1
        Me.btnOpen.Text = "&Open"
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(509, 282)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.OleDbConNewApps.ConnectionString = My.Settings.newappsConnectionString
        Me.OleDbDaNewApps.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbSelectCommand1.Connection = Me.OleDbConNewApps
        Me.ClientSize = New System.Drawing.Size(592, 315)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnCancel)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open From Database"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsAppOpenOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDataSetCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' The callers test btnOpen.DialogResult, so it is set here, as btnDatabaseLoad_Click does. Under
    ''' Mono an empty list has CurrentRowIndex 0, not -1: Open on it does what Cancel does.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        If CType(DataGrid1.DataSource, DataTable).Rows.Count > 0 Then btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

End Class

''' <summary>
''' The stored applications, in table Application.
''' </summary>
Public Class dsApplicationList
    Inherits DataSet

    Public ReadOnly Property Application() As DataTable
        Get
            Return Tables("Application")
        End Get
    End Property

End Class

''' <summary>
''' The stored customers, in table Customer.
''' </summary>
Public Class dsCustomerList
    Inherits DataSet

    Public ReadOnly Property Customer() As DataTable
        Get
            Return Tables("Customer")
        End Get
    End Property

End Class
