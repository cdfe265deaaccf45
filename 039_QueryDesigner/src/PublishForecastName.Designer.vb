<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublishForecastName
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboName = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDateFormat = New DevExpress.XtraEditors.TextEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.spnRowsPerTransaction = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.cboName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnRowsPerTransaction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Forecast name:"
        '
        'cboName
        '
        Me.cboName.Location = New System.Drawing.Point(140, 12)
        Me.cboName.Name = "cboName"
        Me.cboName.Size = New System.Drawing.Size(220, 20)
        Me.cboName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date format:"
        '
        'txtDateFormat
        '
        Me.txtDateFormat.Location = New System.Drawing.Point(140, 38)
        Me.txtDateFormat.Name = "txtDateFormat"
        Me.txtDateFormat.Size = New System.Drawing.Size(220, 20)
        Me.txtDateFormat.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Rows per transaction:"
        '
        'spnRowsPerTransaction
        '
        Me.spnRowsPerTransaction.Location = New System.Drawing.Point(140, 64)
        Me.spnRowsPerTransaction.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.spnRowsPerTransaction.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnRowsPerTransaction.Name = "spnRowsPerTransaction"
        Me.spnRowsPerTransaction.Size = New System.Drawing.Size(80, 20)
        Me.spnRowsPerTransaction.TabIndex = 5
        Me.spnRowsPerTransaction.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(204, 100)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 100)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'PublishForecastName
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(372, 135)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.spnRowsPerTransaction)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDateFormat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PublishForecastName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Publish Forecast"
        CType(Me.cboName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnRowsPerTransaction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboName As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDateFormat As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents spnRowsPerTransaction As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
