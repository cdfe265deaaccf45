<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastWizard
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
        Me.lblDateField = New System.Windows.Forms.Label
        Me.cboDateField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblGroupFields = New System.Windows.Forms.Label
        Me.lstGroupFields = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.lblCustomerIdField = New System.Windows.Forms.Label
        Me.cboCustomerIdField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblProductIdField = New System.Windows.Forms.Label
        Me.cboProductIdField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblUnitsField = New System.Windows.Forms.Label
        Me.cboUnitsField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblDollarsField = New System.Windows.Forms.Label
        Me.cboDollarsField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblCostField = New System.Windows.Forms.Label
        Me.cboCostField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblGroupedInto = New System.Windows.Forms.Label
        Me.cboGroupedInto = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblPPY = New System.Windows.Forms.Label
        Me.spnPPY = New DevExpress.XtraEditors.SpinEdit
        Me.lblYearsOfHistory = New System.Windows.Forms.Label
        Me.spnYearsOfHistory = New DevExpress.XtraEditors.SpinEdit
        Me.lblHorizon = New System.Windows.Forms.Label
        Me.spnHorizon = New DevExpress.XtraEditors.SpinEdit
        Me.chkPadMissingBuckets = New DevExpress.XtraEditors.CheckEdit
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.cboDateField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstGroupFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCustomerIdField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboProductIdField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboUnitsField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDollarsField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCostField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupedInto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnPPY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnYearsOfHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnHorizon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDateField
        '
        Me.lblDateField.AutoSize = True
        Me.lblDateField.Location = New System.Drawing.Point(12, 18)
        Me.lblDateField.Name = "lblDateField"
        Me.lblDateField.TabIndex = 0
        Me.lblDateField.Text = "Date field:"
        '
        'cboDateField
        '
        Me.cboDateField.Location = New System.Drawing.Point(140, 15)
        Me.cboDateField.Name = "cboDateField"
        Me.cboDateField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDateField.Size = New System.Drawing.Size(260, 20)
        Me.cboDateField.TabIndex = 1
        '
        'lblGroupFields
        '
        Me.lblGroupFields.AutoSize = True
        Me.lblGroupFields.Location = New System.Drawing.Point(12, 46)
        Me.lblGroupFields.Name = "lblGroupFields"
        Me.lblGroupFields.TabIndex = 2
        Me.lblGroupFields.Text = "Group fields:"
        '
        'lstGroupFields
        '
        Me.lstGroupFields.Location = New System.Drawing.Point(140, 43)
        Me.lstGroupFields.Name = "lstGroupFields"
        Me.lstGroupFields.Size = New System.Drawing.Size(260, 90)
        Me.lstGroupFields.TabIndex = 3
        '
        'lblCustomerIdField
        '
        Me.lblCustomerIdField.AutoSize = True
        Me.lblCustomerIdField.Location = New System.Drawing.Point(12, 144)
        Me.lblCustomerIdField.Name = "lblCustomerIdField"
        Me.lblCustomerIdField.TabIndex = 4
        Me.lblCustomerIdField.Text = "Customer id field:"
        '
        'cboCustomerIdField
        '
        Me.cboCustomerIdField.Location = New System.Drawing.Point(140, 141)
        Me.cboCustomerIdField.Name = "cboCustomerIdField"
        Me.cboCustomerIdField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCustomerIdField.Size = New System.Drawing.Size(260, 20)
        Me.cboCustomerIdField.TabIndex = 5
        '
        'lblProductIdField
        '
        Me.lblProductIdField.AutoSize = True
        Me.lblProductIdField.Location = New System.Drawing.Point(12, 172)
        Me.lblProductIdField.Name = "lblProductIdField"
        Me.lblProductIdField.TabIndex = 6
        Me.lblProductIdField.Text = "Product id field:"
        '
        'cboProductIdField
        '
        Me.cboProductIdField.Location = New System.Drawing.Point(140, 169)
        Me.cboProductIdField.Name = "cboProductIdField"
        Me.cboProductIdField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboProductIdField.Size = New System.Drawing.Size(260, 20)
        Me.cboProductIdField.TabIndex = 7
        '
        'lblUnitsField
        '
        Me.lblUnitsField.AutoSize = True
        Me.lblUnitsField.Location = New System.Drawing.Point(12, 200)
        Me.lblUnitsField.Name = "lblUnitsField"
        Me.lblUnitsField.TabIndex = 8
        Me.lblUnitsField.Text = "Units field:"
        '
        'cboUnitsField
        '
        Me.cboUnitsField.Location = New System.Drawing.Point(140, 197)
        Me.cboUnitsField.Name = "cboUnitsField"
        Me.cboUnitsField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboUnitsField.Size = New System.Drawing.Size(260, 20)
        Me.cboUnitsField.TabIndex = 9
        '
        'lblDollarsField
        '
        Me.lblDollarsField.AutoSize = True
        Me.lblDollarsField.Location = New System.Drawing.Point(12, 228)
        Me.lblDollarsField.Name = "lblDollarsField"
        Me.lblDollarsField.TabIndex = 10
        Me.lblDollarsField.Text = "Dollars field:"
        '
        'cboDollarsField
        '
        Me.cboDollarsField.Location = New System.Drawing.Point(140, 225)
        Me.cboDollarsField.Name = "cboDollarsField"
        Me.cboDollarsField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDollarsField.Size = New System.Drawing.Size(260, 20)
        Me.cboDollarsField.TabIndex = 11
        '
        'lblCostField
        '
        Me.lblCostField.AutoSize = True
        Me.lblCostField.Location = New System.Drawing.Point(12, 256)
        Me.lblCostField.Name = "lblCostField"
        Me.lblCostField.TabIndex = 12
        Me.lblCostField.Text = "Cost field:"
        '
        'cboCostField
        '
        Me.cboCostField.Location = New System.Drawing.Point(140, 253)
        Me.cboCostField.Name = "cboCostField"
        Me.cboCostField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCostField.Size = New System.Drawing.Size(260, 20)
        Me.cboCostField.TabIndex = 13
        '
        'lblGroupedInto
        '
        Me.lblGroupedInto.AutoSize = True
        Me.lblGroupedInto.Location = New System.Drawing.Point(12, 284)
        Me.lblGroupedInto.Name = "lblGroupedInto"
        Me.lblGroupedInto.TabIndex = 14
        Me.lblGroupedInto.Text = "Grouped into:"
        '
        'cboGroupedInto
        '
        Me.cboGroupedInto.Location = New System.Drawing.Point(140, 281)
        Me.cboGroupedInto.Name = "cboGroupedInto"
        Me.cboGroupedInto.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboGroupedInto.Size = New System.Drawing.Size(260, 20)
        Me.cboGroupedInto.TabIndex = 15
        '
        'lblPPY
        '
        Me.lblPPY.AutoSize = True
        Me.lblPPY.Location = New System.Drawing.Point(12, 312)
        Me.lblPPY.Name = "lblPPY"
        Me.lblPPY.TabIndex = 16
        Me.lblPPY.Text = "Periods per year:"
        '
        'spnPPY
        '
        Me.spnPPY.Location = New System.Drawing.Point(140, 309)
        Me.spnPPY.Name = "spnPPY"
        Me.spnPPY.Properties.MaxValue = New Decimal(New Integer() {365, 0, 0, 0})
        Me.spnPPY.Size = New System.Drawing.Size(80, 20)
        Me.spnPPY.TabIndex = 17
        '
        'lblYearsOfHistory
        '
        Me.lblYearsOfHistory.AutoSize = True
        Me.lblYearsOfHistory.Location = New System.Drawing.Point(12, 340)
        Me.lblYearsOfHistory.Name = "lblYearsOfHistory"
        Me.lblYearsOfHistory.TabIndex = 18
        Me.lblYearsOfHistory.Text = "Years of history:"
        '
        'spnYearsOfHistory
        '
        Me.spnYearsOfHistory.Location = New System.Drawing.Point(140, 337)
        Me.spnYearsOfHistory.Name = "spnYearsOfHistory"
        Me.spnYearsOfHistory.Properties.MaxValue = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnYearsOfHistory.Size = New System.Drawing.Size(80, 20)
        Me.spnYearsOfHistory.TabIndex = 19
        '
        'lblHorizon
        '
        Me.lblHorizon.AutoSize = True
        Me.lblHorizon.Location = New System.Drawing.Point(12, 368)
        Me.lblHorizon.Name = "lblHorizon"
        Me.lblHorizon.TabIndex = 20
        Me.lblHorizon.Text = "Horizon (periods):"
        '
        'spnHorizon
        '
        Me.spnHorizon.Location = New System.Drawing.Point(140, 365)
        Me.spnHorizon.Name = "spnHorizon"
        Me.spnHorizon.Properties.MaxValue = New Decimal(New Integer() {366, 0, 0, 0})
        Me.spnHorizon.Size = New System.Drawing.Size(80, 20)
        Me.spnHorizon.TabIndex = 21
        '
        'chkPadMissingBuckets
        '
        Me.chkPadMissingBuckets.Location = New System.Drawing.Point(140, 393)
        Me.chkPadMissingBuckets.Name = "chkPadMissingBuckets"
        Me.chkPadMissingBuckets.Size = New System.Drawing.Size(260, 19)
        Me.chkPadMissingBuckets.TabIndex = 22
        Me.chkPadMissingBuckets.Text = "Pad missing periods with zeros"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(244, 428)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 23
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(325, 428)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = "Cancel"
        '
        'ForecastWizard
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(412, 463)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkPadMissingBuckets)
        Me.Controls.Add(Me.cboDateField)
        Me.Controls.Add(Me.lblDateField)
        Me.Controls.Add(Me.lstGroupFields)
        Me.Controls.Add(Me.lblGroupFields)
        Me.Controls.Add(Me.cboCustomerIdField)
        Me.Controls.Add(Me.lblCustomerIdField)
        Me.Controls.Add(Me.cboProductIdField)
        Me.Controls.Add(Me.lblProductIdField)
        Me.Controls.Add(Me.cboUnitsField)
        Me.Controls.Add(Me.lblUnitsField)
        Me.Controls.Add(Me.cboDollarsField)
        Me.Controls.Add(Me.lblDollarsField)
        Me.Controls.Add(Me.cboCostField)
        Me.Controls.Add(Me.lblCostField)
        Me.Controls.Add(Me.cboGroupedInto)
        Me.Controls.Add(Me.lblGroupedInto)
        Me.Controls.Add(Me.spnPPY)
        Me.Controls.Add(Me.lblPPY)
        Me.Controls.Add(Me.spnYearsOfHistory)
        Me.Controls.Add(Me.lblYearsOfHistory)
        Me.Controls.Add(Me.spnHorizon)
        Me.Controls.Add(Me.lblHorizon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ForecastWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Forecast Wizard"
        CType(Me.cboDateField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstGroupFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCustomerIdField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboProductIdField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboUnitsField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDollarsField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCostField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupedInto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnPPY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnYearsOfHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnHorizon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDateField As System.Windows.Forms.Label
    Friend WithEvents cboDateField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblGroupFields As System.Windows.Forms.Label
    Friend WithEvents lstGroupFields As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lblCustomerIdField As System.Windows.Forms.Label
    Friend WithEvents cboCustomerIdField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblProductIdField As System.Windows.Forms.Label
    Friend WithEvents cboProductIdField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblUnitsField As System.Windows.Forms.Label
    Friend WithEvents cboUnitsField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblDollarsField As System.Windows.Forms.Label
    Friend WithEvents cboDollarsField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblCostField As System.Windows.Forms.Label
    Friend WithEvents cboCostField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblGroupedInto As System.Windows.Forms.Label
    Friend WithEvents cboGroupedInto As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPPY As System.Windows.Forms.Label
    Friend WithEvents spnPPY As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblYearsOfHistory As System.Windows.Forms.Label
    Friend WithEvents spnYearsOfHistory As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblHorizon As System.Windows.Forms.Label
    Friend WithEvents spnHorizon As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents chkPadMissingBuckets As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
