<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlCurveFitting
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
      Me.GroupBox1 = New System.Windows.Forms.GroupBox
      Me.Label4 = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label1 = New System.Windows.Forms.Label
      Me.rdoCurveFittingCustomTypes = New DevExpress.XtraEditors.RadioGroup
      Me.rdoCurveFittingTypes = New DevExpress.XtraEditors.RadioGroup
      Me.GroupBox1.SuspendLayout()
      CType(Me.rdoCurveFittingCustomTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rdoCurveFittingTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'GroupBox1
      '
      Me.GroupBox1.Controls.Add(Me.Label4)
      Me.GroupBox1.Controls.Add(Me.Label3)
      Me.GroupBox1.Controls.Add(Me.Label2)
      Me.GroupBox1.Controls.Add(Me.Label1)
      Me.GroupBox1.Controls.Add(Me.rdoCurveFittingCustomTypes)
      Me.GroupBox1.Controls.Add(Me.rdoCurveFittingTypes)
      Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(454, 186)
      Me.GroupBox1.TabIndex = 0
      Me.GroupBox1.TabStop = False
      Me.GroupBox1.Text = "Curve Fitting Model Settings"
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.BackColor = System.Drawing.Color.Transparent
      Me.Label4.ForeColor = System.Drawing.Color.Gray
      Me.Label4.Location = New System.Drawing.Point(274, 139)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(103, 13)
      Me.Label4.TabIndex = 5
      Me.Label4.Text = "y = a/(1+exp(-b(t-c)))"
      '
      'Label3
      '
      Me.Label3.AutoSize = True
      Me.Label3.BackColor = System.Drawing.Color.Transparent
      Me.Label3.ForeColor = System.Drawing.Color.Gray
      Me.Label3.Location = New System.Drawing.Point(274, 117)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(57, 13)
      Me.Label3.TabIndex = 4
      Me.Label3.Text = "exp(a + bt)"
      '
      'Label2
      '
      Me.Label2.AutoSize = True
      Me.Label2.BackColor = System.Drawing.Color.Transparent
      Me.Label2.ForeColor = System.Drawing.Color.Gray
      Me.Label2.Location = New System.Drawing.Point(274, 95)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(84, 13)
      Me.Label2.TabIndex = 3
      Me.Label2.Text = "y = a + bt + ct^2"
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.BackColor = System.Drawing.Color.Transparent
      Me.Label1.ForeColor = System.Drawing.Color.Gray
      Me.Label1.Location = New System.Drawing.Point(274, 73)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(51, 13)
      Me.Label1.TabIndex = 2
      Me.Label1.Text = "y = a + bt"
      '
      'rdoCurveFittingCustomTypes
      '
      Me.rdoCurveFittingCustomTypes.Location = New System.Drawing.Point(148, 65)
      Me.rdoCurveFittingCustomTypes.Name = "rdoCurveFittingCustomTypes"
      Me.rdoCurveFittingCustomTypes.Properties.Appearance.BackColor = System.Drawing.Color.White
      Me.rdoCurveFittingCustomTypes.Properties.Appearance.Options.UseBackColor = True
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceDisabled.BackColor = System.Drawing.Color.White
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceDisabled.Options.UseBackColor = True
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceFocused.BackColor = System.Drawing.Color.White
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceFocused.Options.UseBackColor = True
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
      Me.rdoCurveFittingCustomTypes.Properties.AppearanceReadOnly.Options.UseBackColor = True
      Me.rdoCurveFittingCustomTypes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.rdoCurveFittingCustomTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Straight Line"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Quadratic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Exponential"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Growth Curve")})
      Me.rdoCurveFittingCustomTypes.Size = New System.Drawing.Size(280, 96)
      Me.rdoCurveFittingCustomTypes.TabIndex = 1
      '
      'rdoCurveFittingTypes
      '
      Me.rdoCurveFittingTypes.EditValue = 0
      Me.rdoCurveFittingTypes.Location = New System.Drawing.Point(10, 23)
      Me.rdoCurveFittingTypes.Name = "rdoCurveFittingTypes"
      Me.rdoCurveFittingTypes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
      Me.rdoCurveFittingTypes.Properties.Columns = 2
      Me.rdoCurveFittingTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Automatic"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Custom")})
      Me.rdoCurveFittingTypes.Size = New System.Drawing.Size(246, 37)
      Me.rdoCurveFittingTypes.TabIndex = 0
      '
      'ctlCurveFitting
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.White
      Me.Controls.Add(Me.GroupBox1)
      Me.Name = "ctlCurveFitting"
      Me.Size = New System.Drawing.Size(465, 198)
      Me.GroupBox1.ResumeLayout(False)
      Me.GroupBox1.PerformLayout()
      CType(Me.rdoCurveFittingCustomTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rdoCurveFittingTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoCurveFittingTypes As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoCurveFittingCustomTypes As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
