''' <summary>
''' Edits the three print header lines, kept in defaults.mdb through cDefaults.
''' </summary>
Public Class frmPrintPreferences
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The boxes are filled after InitializeComponent, which creates them, and start from the
        ' current cDefaults values, so the dialog opens showing the header lines last set.
        txtHeaderLine1.Text = cDefaults.HeaderLine1
        txtHeaderLine2.Text = cDefaults.HeaderLine2
        txtHeaderLine3.Text = cDefaults.HeaderLine3

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose; the base class dispose runs
        ' in both cases.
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
    Friend WithEvents gbHeader As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each header box maps one-to-one to HeaderLine1, HeaderLine2 and HeaderLine3 in cDefaults.
    ''' </summary>
    Friend WithEvents txtHeaderLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtHeaderLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtHeaderLine3 As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gbHeader = New System.Windows.Forms.GroupBox
        Me.txtHeaderLine1 = New System.Windows.Forms.TextBox
        Me.txtHeaderLine2 = New System.Windows.Forms.TextBox
        Me.txtHeaderLine3 = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbHeader.SuspendLayout()
        Me.SuspendLayout()
        Me.gbHeader.Controls.Add(Me.txtHeaderLine1)
        Me.gbHeader.Controls.Add(Me.txtHeaderLine2)
        Me.gbHeader.Controls.Add(Me.txtHeaderLine3)
        Me.gbHeader.Location = New System.Drawing.Point(8, 8)
        Me.gbHeader.Size = New System.Drawing.Size(376, 104)
        Me.gbHeader.TabIndex = 0
        Me.gbHeader.TabStop = False
        Me.gbHeader.Text = "Print Header"
        Me.txtHeaderLine1.Location = New System.Drawing.Point(8, 20)
        Me.txtHeaderLine1.Size = New System.Drawing.Size(360, 20)
        Me.txtHeaderLine1.TabIndex = 0
        Me.txtHeaderLine2.Location = New System.Drawing.Point(8, 46)
        Me.txtHeaderLine2.Size = New System.Drawing.Size(360, 20)
        Me.txtHeaderLine2.TabIndex = 1
        Me.txtHeaderLine3.Location = New System.Drawing.Point(8, 72)
        Me.txtHeaderLine3.Size = New System.Drawing.Size(360, 20)
        Me.txtHeaderLine3.TabIndex = 2
        Me.btnOK.Location = New System.Drawing.Point(228, 122)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnCancel.Location = New System.Drawing.Point(309, 122)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.ClientSize = New System.Drawing.Size(392, 155)
        Me.Controls.Add(Me.gbHeader)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Preferences"
        Me.gbHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        cDefaults.HeaderLine1 = txtHeaderLine1.Text
        cDefaults.HeaderLine2 = txtHeaderLine2.Text
        cDefaults.HeaderLine3 = txtHeaderLine3.Text
        ' This runs after all three assignments, so it saves the edited text, not the earlier
        ' values.
        cDefaults.SaveDefaults()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Cancel closes without writing to cDefaults, so any edits in the boxes are discarded.
        Me.Close()

    End Sub

End Class
