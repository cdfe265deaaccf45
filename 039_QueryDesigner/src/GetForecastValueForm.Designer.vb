<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetForecastValueForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GetForecastValueForm))
        Me.lblDescriptiveLabel = New System.Windows.Forms.Label
        Me.txtValue = New DevExpress.XtraEditors.TextEdit
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSelection = New System.Windows.Forms.Label
        Me.lblPercentSign = New System.Windows.Forms.Label
        Me.rdoSpreadOptions = New DevExpress.XtraEditors.RadioGroup
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoSpreadOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescriptiveLabel
        '
        Me.lblDescriptiveLabel.AutoSize = True
        Me.lblDescriptiveLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblDescriptiveLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDescriptiveLabel.Location = New System.Drawing.Point(7, 113)
        Me.lblDescriptiveLabel.Name = "lblDescriptiveLabel"
        Me.lblDescriptiveLabel.Size = New System.Drawing.Size(225, 13)
        Me.lblDescriptiveLabel.TabIndex = 0
        Me.lblDescriptiveLabel.Text = "What do you want the new total to be?"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(240, 110)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtValue.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtValue.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtValue.Size = New System.Drawing.Size(135, 20)
        Me.txtValue.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(407, 16)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(79, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(407, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(79, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(7, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Current Selection:"
        '
        'lblSelection
        '
        Me.lblSelection.BackColor = System.Drawing.Color.Transparent
        Me.lblSelection.Location = New System.Drawing.Point(9, 31)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(392, 75)
        Me.lblSelection.TabIndex = 5
        Me.lblSelection.Text = "{lblSelection}"
        '
        'lblPercentSign
        '
        Me.lblPercentSign.AutoSize = True
        Me.lblPercentSign.BackColor = System.Drawing.Color.Transparent
        Me.lblPercentSign.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPercentSign.Location = New System.Drawing.Point(381, 113)
        Me.lblPercentSign.Name = "lblPercentSign"
        Me.lblPercentSign.Size = New System.Drawing.Size(20, 13)
        Me.lblPercentSign.TabIndex = 6
        Me.lblPercentSign.Text = "%"
        '
        'rdoSpreadOptions
        '
        Me.rdoSpreadOptions.EditValue = 0
        Me.rdoSpreadOptions.Location = New System.Drawing.Point(12, 185)
        Me.rdoSpreadOptions.Name = "rdoSpreadOptions"
        Me.rdoSpreadOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Allocation Method"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Spread evenly to all Cells"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Spread evenly to all non-zero cells"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Add this value to all Cells"), New DevExpress.XtraEditors.Controls.RadioGroupItem(4, "Add this value to all non-zero cells")})
        Me.rdoSpreadOptions.Size = New System.Drawing.Size(363, 106)
        Me.rdoSpreadOptions.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(7, 162)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(217, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "How do you want to spread the data?"
        '
        'GetForecastValueForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(496, 303)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rdoSpreadOptions)
        Me.Controls.Add(Me.lblPercentSign)
        Me.Controls.Add(Me.lblSelection)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblDescriptiveLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GetForecastValueForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Allocate To Value"
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoSpreadOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDescriptiveLabel As System.Windows.Forms.Label
    Friend WithEvents txtValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents lblPercentSign As System.Windows.Forms.Label
    Friend WithEvents rdoSpreadOptions As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
