<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlVerySimpleModels
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkPlusIncrementUsePrevYear = New System.Windows.Forms.CheckBox()
        Me.chkPlusPercentUsePrevYear = New System.Windows.Forms.CheckBox()
        Me.numFixedForecastValue = New DevExpress.XtraEditors.SpinEdit()
        Me.numPlusIncrement = New DevExpress.XtraEditors.SpinEdit()
        Me.numPlusPercent = New DevExpress.XtraEditors.SpinEdit()
        Me.rdoVerySimpleModelTypes = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numFixedForecastValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPlusIncrement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPlusPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoVerySimpleModelTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPlusIncrementUsePrevYear)
        Me.GroupBox1.Controls.Add(Me.chkPlusPercentUsePrevYear)
        Me.GroupBox1.Controls.Add(Me.numFixedForecastValue)
        Me.GroupBox1.Controls.Add(Me.numPlusIncrement)
        Me.GroupBox1.Controls.Add(Me.numPlusPercent)
        Me.GroupBox1.Controls.Add(Me.rdoVerySimpleModelTypes)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 197)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Very Simple Model Settings"
        '
        'chkPlusIncrementUsePrevYear
        '
        Me.chkPlusIncrementUsePrevYear.AutoSize = True
        Me.chkPlusIncrementUsePrevYear.Location = New System.Drawing.Point(329, 116)
        Me.chkPlusIncrementUsePrevYear.Name = "chkPlusIncrementUsePrevYear"
        Me.chkPlusIncrementUsePrevYear.Size = New System.Drawing.Size(118, 17)
        Me.chkPlusIncrementUsePrevYear.TabIndex = 5
        Me.chkPlusIncrementUsePrevYear.Text = "Use previous year's"
        Me.chkPlusIncrementUsePrevYear.UseVisualStyleBackColor = True
        Me.chkPlusIncrementUsePrevYear.Visible = False
        '
        'chkPlusPercentUsePrevYear
        '
        Me.chkPlusPercentUsePrevYear.AutoSize = True
        Me.chkPlusPercentUsePrevYear.Location = New System.Drawing.Point(330, 82)
        Me.chkPlusPercentUsePrevYear.Name = "chkPlusPercentUsePrevYear"
        Me.chkPlusPercentUsePrevYear.Size = New System.Drawing.Size(118, 17)
        Me.chkPlusPercentUsePrevYear.TabIndex = 4
        Me.chkPlusPercentUsePrevYear.Text = "Use previous year's"
        Me.chkPlusPercentUsePrevYear.UseVisualStyleBackColor = True
        Me.chkPlusPercentUsePrevYear.Visible = False
        '
        'numFixedForecastValue
        '
        Me.numFixedForecastValue.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFixedForecastValue.Location = New System.Drawing.Point(222, 149)
        Me.numFixedForecastValue.Name = "numFixedForecastValue"
        Me.numFixedForecastValue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numFixedForecastValue.Size = New System.Drawing.Size(100, 20)
        Me.numFixedForecastValue.TabIndex = 3
        '
        'numPlusIncrement
        '
        Me.numPlusIncrement.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPlusIncrement.Location = New System.Drawing.Point(223, 114)
        Me.numPlusIncrement.Name = "numPlusIncrement"
        Me.numPlusIncrement.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numPlusIncrement.Size = New System.Drawing.Size(100, 20)
        Me.numPlusIncrement.TabIndex = 2
        '
        'numPlusPercent
        '
        Me.numPlusPercent.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPlusPercent.Location = New System.Drawing.Point(223, 79)
        Me.numPlusPercent.Name = "numPlusPercent"
        Me.numPlusPercent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numPlusPercent.Size = New System.Drawing.Size(100, 20)
        Me.numPlusPercent.TabIndex = 1
        '
        'rdoVerySimpleModelTypes
        '
        Me.rdoVerySimpleModelTypes.Location = New System.Drawing.Point(15, 32)
        Me.rdoVerySimpleModelTypes.Name = "rdoVerySimpleModelTypes"
        Me.rdoVerySimpleModelTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Same as last year"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Same as last year plus percent"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Same as last year plus increment"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Fixed forecast value")})
        Me.rdoVerySimpleModelTypes.Size = New System.Drawing.Size(201, 149)
        Me.rdoVerySimpleModelTypes.TabIndex = 0
        '
        'ctlVerySimpleModels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ctlVerySimpleModels"
        Me.Size = New System.Drawing.Size(465, 209)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numFixedForecastValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPlusIncrement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPlusPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoVerySimpleModelTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numFixedForecastValue As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents numPlusIncrement As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents numPlusPercent As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents rdoVerySimpleModelTypes As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkPlusIncrementUsePrevYear As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlusPercentUsePrevYear As System.Windows.Forms.CheckBox

End Class
