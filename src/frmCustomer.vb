''' <summary>
''' Shows and edits one customer of newapps.mdb. Save stores it and makes it the application's
''' customer (cCustomer).
''' </summary>
Public Class frmCustomer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' sCustomerIndex "0" readies a new customer (the caller then calls nextCustomer), "" shows the
    ''' application's unstored customer or else the first stored customer, any other value the
    ''' customer with that index.
    ''' </summary>
    Public Sub New(ByVal sCustomerIndex As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim dsCustomers As New DataSet

        ' The text boxes go in the order of sFields, because ShowCustomer and btnSave_Click pair
        ' txtFields(i) with sFields(i); this must come after InitializeComponent, which creates
        ' the boxes.
        txtFields = New TextBox() {txtCompanyName, txtContactName, txtAddress, txtCity, txtState, _
            txtPostalCode, txtCountry, txtPhone, txtFax, txtEmail}

        'Read the customer asked for. A customer opened from a .vta file that this database does
        'not hold has no index: it is shown as the file has it, and Save adds it.
        '----------------------------------------------------------------------------------------
        If sCustomerIndex = "" And cCustomer.CustomerIndex = "" And cCustomer.CompanyName <> "" Then
            ' Copies each field by property name from cCustomer into cFormCustomer; CustomerIndex
            ' is not in sFields, so it stays "" and Save later gives it the next free index.
            For i As Integer = 0 To sFields.Length - 1
                CallByName(cFormCustomer, sFields(i), CallType.Let, CallByName(cCustomer, sFields(i), CallType.Get))
            Next
        ElseIf sCustomerIndex = "" Then
            ' The rows come in index order, so row 0 holds the lowest index; with no rows
            ' sCustomerIndex stays "" and the form shows a blank customer.
            GetSpecifiedTableData(OleDbConNewApps, OleDbDaNewApps, "Customer", "ORDER BY CustomerIndex", _
                "Customer", dsCustomers)
            If dsCustomers.Tables("Customer").Rows.Count > 0 Then
                sCustomerIndex = CStr(dsCustomers.Tables("Customer").Rows(0)("CustomerIndex"))
            End If
            dsCustomers.Dispose()
        End If
        ' "0" skips the read, so the form stays blank until the caller calls nextCustomer; any
        ' other value must be numeric for CInt.
        If sCustomerIndex <> "" And sCustomerIndex <> "0" Then
            cFormCustomer.ReadCustomerInformation(OleDbConNewApps, OleDbDaNewApps, CInt(sCustomerIndex))
        End If
        ' Runs last, once txtFields is filled and cFormCustomer holds the customer to show.
        ShowCustomer()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only when disposing is True, that is, on a call to Dispose
        ' rather than from the finalizer.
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
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents lblContactName As System.Windows.Forms.Label
    Friend WithEvents txtContactName As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents lblPostalCode As System.Windows.Forms.Label
    Friend WithEvents txtPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents txtCountry As System.Windows.Forms.TextBox
    Friend WithEvents lblPhone As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents OleDbConNewApps As System.Data.OleDb.OleDbConnection
    Friend WithEvents OleDbDaNewApps As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblCompanyName = New System.Windows.Forms.Label
        Me.txtCompanyName = New System.Windows.Forms.TextBox
        Me.lblContactName = New System.Windows.Forms.Label
        Me.txtContactName = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblCity = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.txtState = New System.Windows.Forms.TextBox
        Me.lblPostalCode = New System.Windows.Forms.Label
        Me.txtPostalCode = New System.Windows.Forms.TextBox
        Me.lblCountry = New System.Windows.Forms.Label
        Me.txtCountry = New System.Windows.Forms.TextBox
        Me.lblPhone = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.TextBox
        Me.lblFax = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.OleDbConNewApps = New System.Data.OleDb.OleDbConnection
        Me.OleDbDaNewApps = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.SuspendLayout()
        Me.lblCompanyName.Location = New System.Drawing.Point(12, 15)
        Me.lblCompanyName.Size = New System.Drawing.Size(92, 16)
        Me.lblCompanyName.Text = "Company Name"
        Me.txtCompanyName.Location = New System.Drawing.Point(110, 12)
        Me.txtCompanyName.Size = New System.Drawing.Size(260, 20)
        Me.txtCompanyName.TabIndex = 0
        Me.lblContactName.Location = New System.Drawing.Point(12, 41)
        Me.lblContactName.Size = New System.Drawing.Size(92, 16)
        Me.lblContactName.Text = "Contact Name"
        Me.txtContactName.Location = New System.Drawing.Point(110, 38)
        Me.txtContactName.Size = New System.Drawing.Size(260, 20)
        Me.txtContactName.TabIndex = 1
        Me.lblAddress.Location = New System.Drawing.Point(12, 67)
        Me.lblAddress.Size = New System.Drawing.Size(92, 16)
        Me.lblAddress.Text = "Address"
        Me.txtAddress.Location = New System.Drawing.Point(110, 64)
        Me.txtAddress.Size = New System.Drawing.Size(260, 20)
        Me.txtAddress.TabIndex = 2
        Me.lblCity.Location = New System.Drawing.Point(12, 93)
        Me.lblCity.Size = New System.Drawing.Size(92, 16)
        Me.lblCity.Text = "City"
        Me.txtCity.Location = New System.Drawing.Point(110, 90)
        Me.txtCity.Size = New System.Drawing.Size(260, 20)
        Me.txtCity.TabIndex = 3
        Me.lblState.Location = New System.Drawing.Point(12, 119)
        Me.lblState.Size = New System.Drawing.Size(92, 16)
        Me.lblState.Text = "State"
        Me.txtState.Location = New System.Drawing.Point(110, 116)
        Me.txtState.Size = New System.Drawing.Size(260, 20)
        Me.txtState.TabIndex = 4
        Me.lblPostalCode.Location = New System.Drawing.Point(12, 145)
        Me.lblPostalCode.Size = New System.Drawing.Size(92, 16)
        Me.lblPostalCode.Text = "Postal Code"
        Me.txtPostalCode.Location = New System.Drawing.Point(110, 142)
        Me.txtPostalCode.Size = New System.Drawing.Size(260, 20)
        Me.txtPostalCode.TabIndex = 5
        Me.lblCountry.Location = New System.Drawing.Point(12, 171)
        Me.lblCountry.Size = New System.Drawing.Size(92, 16)
        Me.lblCountry.Text = "Country"
        Me.txtCountry.Location = New System.Drawing.Point(110, 168)
        Me.txtCountry.Size = New System.Drawing.Size(260, 20)
        Me.txtCountry.TabIndex = 6
        Me.lblPhone.Location = New System.Drawing.Point(12, 197)
        Me.lblPhone.Size = New System.Drawing.Size(92, 16)
        Me.lblPhone.Text = "Phone"
        Me.txtPhone.Location = New System.Drawing.Point(110, 194)
        Me.txtPhone.Size = New System.Drawing.Size(260, 20)
        Me.txtPhone.TabIndex = 7
        Me.lblFax.Location = New System.Drawing.Point(12, 223)
        Me.lblFax.Size = New System.Drawing.Size(92, 16)
        Me.lblFax.Text = "Fax"
        Me.txtFax.Location = New System.Drawing.Point(110, 220)
        Me.txtFax.Size = New System.Drawing.Size(260, 20)
        Me.txtFax.TabIndex = 8
        Me.lblEmail.Location = New System.Drawing.Point(12, 249)
        Me.lblEmail.Size = New System.Drawing.Size(92, 16)
        Me.lblEmail.Text = "Email"
        Me.txtEmail.Location = New System.Drawing.Point(110, 246)
        Me.txtEmail.Size = New System.Drawing.Size(260, 20)
        Me.txtEmail.TabIndex = 9
        Me.btnSave.Location = New System.Drawing.Point(214, 284)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "&Save"
        Me.btnClose.Location = New System.Drawing.Point(295, 284)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "&Close"
        Me.OleDbConNewApps.ConnectionString = My.Settings.newappsConnectionString
        Me.OleDbDaNewApps.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbSelectCommand1.Connection = Me.OleDbConNewApps
        Me.ClientSize = New System.Drawing.Size(382, 319)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.txtCompanyName)
        Me.Controls.Add(Me.lblContactName)
        Me.Controls.Add(Me.txtContactName)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.lblPostalCode)
        Me.Controls.Add(Me.txtPostalCode)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.lblPhone)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customer Information"
        Me.ResumeLayout(False)

    End Sub

#End Region

#Region "Form Private Variables"
    ''' <summary>
    ''' The customer shown; its CustomerIndex is "" until it has one. The text boxes and the
    ''' Customer columns go in the same order.
    ''' </summary>
    Private cFormCustomer As New clsCustomer
    Private txtFields() As TextBox
    ''' <summary>
    ''' These names are used by CallByName as clsCustomer property names and in the SQL as Customer
    ''' column names, so each must exist in both places.
    ''' </summary>
    Private ReadOnly sFields() As String = {"CompanyName", "ContactName", "Address", "City", "State", _
        "PostalCode", "Country", "Phone", "Fax", "Email"}
#End Region

    ''' <summary>
    ''' Readies a blank customer with the next free index.
    ''' </summary>
    Public Sub nextCustomer()

        ' A new object rather than cleared fields, because after a Save cCustomer refers to the
        ' old cFormCustomer and must keep its values.
        cFormCustomer = New clsCustomer
        cFormCustomer.CustomerIndex = NextCustomerIndex()
        ShowCustomer()

    End Sub

    ''' <summary>
    ''' One past the highest stored customer index, "1" when none is stored.
    ''' </summary>
    Private Function NextCustomerIndex() As String

        Dim dsCustomers As New DataSet
        Dim iRows As Integer

        GetSpecifiedTableData(OleDbConNewApps, OleDbDaNewApps, "Customer", "ORDER BY CustomerIndex", _
            "Customer", dsCustomers)
        iRows = dsCustomers.Tables("Customer").Rows.Count
        NextCustomerIndex = "1"
        If iRows > 0 Then
            ' The last row holds the highest index because of the ORDER BY; with indices 1, 2 and
            ' 5 the result is "6", so gaps are not reused.
            NextCustomerIndex = CStr(CInt(dsCustomers.Tables("Customer").Rows(iRows - 1)("CustomerIndex")) + 1)
        End If
        dsCustomers.Dispose()

    End Function

    Private Sub ShowCustomer()

        Dim i As Integer

        For i = 0 To sFields.Length - 1
            txtFields(i).Text = CStr(CallByName(cFormCustomer, sFields(i), CallType.Get))
        Next

    End Sub

    ''' <summary>
    ''' Updates the stored customer, or adds it when no row has its index, and makes it the
    ''' application's customer. A customer needs a company name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' The Join gives "CompanyName = ?, ContactName = ?, ..., Email" and the tail adds " = ?",
        ' so there are ten field placeholders plus the index one; OleDb binds ? by position, so
        ' parameters must be added in this order.
        Dim oledbcmdCommand As New OleDb.OleDbCommand("UPDATE Customer SET " & String.Join(" = ?, ", sFields) & _
            " = ? WHERE CustomerIndex = ?", OleDbConNewApps)
        Dim i As Integer

        ' A name of only spaces is also refused; nothing is stored and cCustomer is not changed.
        If Trim(txtCompanyName.Text) = "" Then
            MsgBox("Please enter a company name.", MsgBoxStyle.Exclamation, "Customer Information")
            Exit Sub
        End If
        ' The index must be set before the parameters are built, since CInt("") would fail.
        If cFormCustomer.CustomerIndex = "" Then
            cFormCustomer.CustomerIndex = NextCustomerIndex()
        End If

        'The same parameters serve both commands: the fields, then the index.
        '---------------------------------------------------------------------
        For i = 0 To sFields.Length - 1
            ' The edits reach cFormCustomer only here; closing without Save leaves them out of the
            ' object.
            CallByName(cFormCustomer, sFields(i), CallType.Let, txtFields(i).Text)
            oledbcmdCommand.Parameters.AddWithValue(sFields(i), txtFields(i).Text)
        Next
        ' As the last parameter, the index fills the WHERE of the UPDATE and the last of the
        ' eleven VALUES of the INSERT, since both list the fields first.
        oledbcmdCommand.Parameters.AddWithValue("CustomerIndex", CInt(cFormCustomer.CustomerIndex))
        OleDbConNewApps.Open()
        ' No row affected means no stored row has this index, so the same parameters are reused
        ' for an INSERT.
        If oledbcmdCommand.ExecuteNonQuery() = 0 Then
            oledbcmdCommand.CommandText = "INSERT INTO Customer (" & String.Join(", ", sFields) & _
                ", CustomerIndex) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            oledbcmdCommand.ExecuteNonQuery()
        End If
        OleDbConNewApps.Close()

        ' Another customer for the application is a change that the application's store keeps.
        If cCustomer.CustomerIndex <> cFormCustomer.CustomerIndex Then bApplicationChangesMade = True
        ' cCustomer and cFormCustomer now refer to the same object until nextCustomer replaces
        ' cFormCustomer.
        cCustomer = cFormCustomer

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Closing does not save; edits made since the last Save are lost.
        Me.Close()

    End Sub

End Class
