<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlExponentialSmoothing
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.GroupBox1 = New System.Windows.Forms.GroupBox
      Me.rdoSmoothingTypes = New DevExpress.XtraEditors.RadioGroup
      Me.GroupBox1.SuspendLayout()
      CType(Me.rdoSmoothingTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'GroupBox1
      '
      Me.GroupBox1.Controls.Add(Me.rdoSmoothingTypes)
      Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(454, 186)
      Me.GroupBox1.TabIndex = 0
      Me.GroupBox1.TabStop = False
      Me.GroupBox1.Text = "Exponential Smoothing Model Settings"
      '
      'rdoSmoothingTypes
      '
      Me.rdoSmoothingTypes.EditValue = 0
      Me.rdoSmoothingTypes.Location = New System.Drawing.Point(10, 23)
      Me.rdoSmoothingTypes.Name = "rdoSmoothingTypes"
      Me.rdoSmoothingTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Simple"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Holt"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Winters"), New DevExpress.XtraEditors.Controls.RadioGroupItem(4, "Winters Additive")})
      Me.rdoSmoothingTypes.Size = New System.Drawing.Size(280, 120)
      Me.rdoSmoothingTypes.TabIndex = 0
      '
      'ctlExponentialSmoothing
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.White
      Me.Controls.Add(Me.GroupBox1)
      Me.Name = "ctlExponentialSmoothing"
      Me.Size = New System.Drawing.Size(465, 198)
      Me.GroupBox1.ResumeLayout(False)
      CType(Me.rdoSmoothingTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoSmoothingTypes As DevExpress.XtraEditors.RadioGroup

End Class
