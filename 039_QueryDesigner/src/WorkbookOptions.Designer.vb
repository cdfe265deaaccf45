<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WorkbookOptions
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
        Me.tabsOptions = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.tabChart = New System.Windows.Forms.TabPage
        Me.tabAxes = New System.Windows.Forms.TabPage
        Me.tabTitles = New System.Windows.Forms.TabPage
        Me.tabKPI = New System.Windows.Forms.TabPage
        Me.tabYAxisLabels = New System.Windows.Forms.TabPage
        Me.grdYAxisLabels = New System.Windows.Forms.DataGridView
        Me.tabEditor = New System.Windows.Forms.TabPage
        Me.lblEditor = New System.Windows.Forms.Label
        Me.lblEditorName = New System.Windows.Forms.Label
        Me.btnChooseEditor = New DevExpress.XtraEditors.SimpleButton
        Me.btnRemoveEditor = New DevExpress.XtraEditors.SimpleButton
        Me.chkEditorEnabled = New System.Windows.Forms.CheckBox
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.tabsOptions.SuspendLayout()
        Me.tabYAxisLabels.SuspendLayout()
        CType(Me.grdYAxisLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabsOptions
        '
        Me.tabsOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabsOptions.Controls.Add(Me.tabGeneral)
        Me.tabsOptions.Controls.Add(Me.tabChart)
        Me.tabsOptions.Controls.Add(Me.tabAxes)
        Me.tabsOptions.Controls.Add(Me.tabTitles)
        Me.tabsOptions.Controls.Add(Me.tabKPI)
        Me.tabsOptions.Controls.Add(Me.tabYAxisLabels)
        Me.tabsOptions.Controls.Add(Me.tabEditor)
        Me.tabsOptions.Location = New System.Drawing.Point(12, 12)
        Me.tabsOptions.Name = "tabsOptions"
        Me.tabsOptions.SelectedIndex = 0
        Me.tabsOptions.Size = New System.Drawing.Size(460, 400)
        Me.tabsOptions.TabIndex = 0
        '
        'tabGeneral .. tabKPI: their texts are the property categories they list
        '
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Text = "General"
        Me.tabChart.Name = "tabChart"
        Me.tabChart.Text = "Chart"
        Me.tabAxes.Name = "tabAxes"
        Me.tabAxes.Text = "Axes"
        Me.tabTitles.Name = "tabTitles"
        Me.tabTitles.Text = "Titles"
        Me.tabKPI.Name = "tabKPI"
        Me.tabKPI.Text = "KPI"
        '
        'tabYAxisLabels
        '
        Me.tabYAxisLabels.Controls.Add(Me.grdYAxisLabels)
        Me.tabYAxisLabels.Name = "tabYAxisLabels"
        Me.tabYAxisLabels.Text = "Y Axis Labels"
        '
        'grdYAxisLabels
        '
        Me.grdYAxisLabels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdYAxisLabels.Name = "grdYAxisLabels"
        Me.grdYAxisLabels.TabIndex = 0
        '
        'tabEditor
        '
        Me.tabEditor.Controls.Add(Me.lblEditor)
        Me.tabEditor.Controls.Add(Me.lblEditorName)
        Me.tabEditor.Controls.Add(Me.btnChooseEditor)
        Me.tabEditor.Controls.Add(Me.btnRemoveEditor)
        Me.tabEditor.Controls.Add(Me.chkEditorEnabled)
        Me.tabEditor.Name = "tabEditor"
        Me.tabEditor.Text = "Editor"
        '
        'lblEditor
        '
        Me.lblEditor.AutoSize = True
        Me.lblEditor.Location = New System.Drawing.Point(12, 15)
        Me.lblEditor.Name = "lblEditor"
        Me.lblEditor.Text = "Data editor:"
        '
        'lblEditorName
        '
        Me.lblEditorName.Location = New System.Drawing.Point(100, 15)
        Me.lblEditorName.Name = "lblEditorName"
        Me.lblEditorName.Size = New System.Drawing.Size(330, 20)
        '
        'btnChooseEditor
        '
        Me.btnChooseEditor.Location = New System.Drawing.Point(100, 40)
        Me.btnChooseEditor.Name = "btnChooseEditor"
        Me.btnChooseEditor.Size = New System.Drawing.Size(90, 23)
        Me.btnChooseEditor.TabIndex = 1
        Me.btnChooseEditor.Text = "Choose..."
        '
        'btnRemoveEditor
        '
        Me.btnRemoveEditor.Location = New System.Drawing.Point(196, 40)
        Me.btnRemoveEditor.Name = "btnRemoveEditor"
        Me.btnRemoveEditor.Size = New System.Drawing.Size(90, 23)
        Me.btnRemoveEditor.TabIndex = 2
        Me.btnRemoveEditor.Text = "Remove"
        '
        'chkEditorEnabled
        '
        Me.chkEditorEnabled.AutoSize = True
        Me.chkEditorEnabled.Location = New System.Drawing.Point(100, 75)
        Me.chkEditorEnabled.Name = "chkEditorEnabled"
        Me.chkEditorEnabled.TabIndex = 3
        Me.chkEditorEnabled.Text = "Let users open the editor from the workbook"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(316, 420)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(397, 420)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'WorkbookOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(484, 455)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tabsOptions)
        Me.MinimizeBox = False
        Me.Name = "WorkbookOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Workbook Options"
        Me.tabsOptions.ResumeLayout(False)
        Me.tabYAxisLabels.ResumeLayout(False)
        CType(Me.grdYAxisLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEditor.ResumeLayout(False)
        Me.tabEditor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabsOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabChart As System.Windows.Forms.TabPage
    Friend WithEvents tabAxes As System.Windows.Forms.TabPage
    Friend WithEvents tabTitles As System.Windows.Forms.TabPage
    Friend WithEvents tabKPI As System.Windows.Forms.TabPage
    Friend WithEvents tabYAxisLabels As System.Windows.Forms.TabPage
    Friend WithEvents grdYAxisLabels As System.Windows.Forms.DataGridView
    Friend WithEvents tabEditor As System.Windows.Forms.TabPage
    Friend WithEvents lblEditor As System.Windows.Forms.Label
    Friend WithEvents lblEditorName As System.Windows.Forms.Label
    Friend WithEvents btnChooseEditor As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRemoveEditor As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkEditorEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
