<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastModelSelection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastModelSelection))
        Me.cboDefaultForecastModel = New DevExpress.XtraEditors.ComboBoxEdit
        Me.pnlForecastModelSettings = New System.Windows.Forms.Panel
        Me.Label22 = New System.Windows.Forms.Label
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl
        Me.pg = New DevExpress.XtraEditors.ProgressBarControl
        Me.lblWHERE = New System.Windows.Forms.Label
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        CType(Me.cboDefaultForecastModel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboDefaultForecastModel
        '
        Me.cboDefaultForecastModel.EditValue = "Intelligent Selection"
        Me.cboDefaultForecastModel.Location = New System.Drawing.Point(12, 147)
        Me.cboDefaultForecastModel.Name = "cboDefaultForecastModel"
        Me.cboDefaultForecastModel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDefaultForecastModel.Properties.Items.AddRange(New Object() {"Intelligent Selection", "Exponential Smoothing", "Box-Jenkins", "Discrete", "Intermittent", "Simple Moving Average", "Very Simple Models", "Curve Fit"})
        Me.cboDefaultForecastModel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboDefaultForecastModel.Size = New System.Drawing.Size(198, 20)
        Me.cboDefaultForecastModel.TabIndex = 12
        '
        'pnlForecastModelSettings
        '
        Me.pnlForecastModelSettings.Location = New System.Drawing.Point(9, 173)
        Me.pnlForecastModelSettings.Name = "pnlForecastModelSettings"
        Me.pnlForecastModelSettings.Size = New System.Drawing.Size(465, 215)
        Me.pnlForecastModelSettings.TabIndex = 11
        '
        'Label22
        '
        Me.Label22.Image = CType(resources.GetObject("Label22.Image"), System.Drawing.Image)
        Me.Label22.Location = New System.Drawing.Point(391, 78)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 62)
        Me.Label22.TabIndex = 13
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(317, 404)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(398, 404)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(8, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(136, 23)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Forecast Model"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(10, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(461, 32)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Select the default forecast model algorithm to use.  If you are not sure which on" & _
            "e to use, start with Intelligent Selection and let ValtaTec Demand Planning choos" & _
            "e for you!"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(11, 394)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(117, 13)
        Me.lblStatus.TabIndex = 19
        Me.lblStatus.Text = "Applying Model Changes"
        Me.lblStatus.Visible = False
        '
        'pg
        '
        Me.pg.Location = New System.Drawing.Point(10, 411)
        Me.pg.Name = "pg"
        Me.pg.Size = New System.Drawing.Size(278, 18)
        Me.pg.TabIndex = 20
        Me.pg.Visible = False
        '
        'lblWHERE
        '
        Me.lblWHERE.BackColor = System.Drawing.Color.Transparent
        Me.lblWHERE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblWHERE.ForeColor = System.Drawing.Color.Indigo
        Me.lblWHERE.Location = New System.Drawing.Point(12, 91)
        Me.lblWHERE.Name = "lblWHERE"
        Me.lblWHERE.Size = New System.Drawing.Size(373, 46)
        Me.lblWHERE.TabIndex = 21
        Me.lblWHERE.Text = "{lblWHERE}"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 72)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(87, 13)
        Me.LabelControl1.TabIndex = 22
        Me.LabelControl1.Text = "Current Selection:"
        Me.LabelControl1.Visible = False
        '
        'ForecastModelSelection
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(483, 439)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.lblWHERE)
        Me.Controls.Add(Me.pg)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboDefaultForecastModel)
        Me.Controls.Add(Me.pnlForecastModelSettings)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label22)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ForecastModelSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ValtaTec Demand Planning"
        CType(Me.cboDefaultForecastModel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboDefaultForecastModel As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents pnlForecastModelSettings As System.Windows.Forms.Panel
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pg As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents lblWHERE As System.Windows.Forms.Label
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
