<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormatData))
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpFormatData = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.cboSummaryType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.pnlNumberFormatting = New System.Windows.Forms.Panel()
        Me.chkUseThousandsSep = New DevExpress.XtraEditors.CheckEdit()
        Me.txtCurrencySymbol = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblCurrencySymbol = New DevExpress.XtraEditors.LabelControl()
        Me.NumDecimals = New DevExpress.XtraEditors.SpinEdit()
        Me.lblNegativeNumbers = New DevExpress.XtraEditors.LabelControl()
        Me.lstNegativeNumbers = New DevExpress.XtraEditors.ListBoxControl()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lstSamples = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtFormatString = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblSample = New DevExpress.XtraEditors.LabelControl()
        Me.lstFormatTypes = New DevExpress.XtraEditors.ListBoxControl()
        Me.tpExceptionHighlighting = New DevExpress.XtraTab.XtraTabPage()
        Me.lstHighlights = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.btnDeleteHighlight = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditHighlight = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNewHighlight = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tpFormatData.SuspendLayout()
        CType(Me.cboSummaryType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNumberFormatting.SuspendLayout()
        CType(Me.chkUseThousandsSep.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrencySymbol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumDecimals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstNegativeNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCustom.SuspendLayout()
        CType(Me.lstSamples, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFormatString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.lstFormatTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpExceptionHighlighting.SuspendLayout()
        CType(Me.lstHighlights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel34.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.SuspendLayout()
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpFormatData
        Me.XtraTabControl1.Size = New System.Drawing.Size(511, 388)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpFormatData, Me.tpExceptionHighlighting})
        '
        'tpFormatData
        '
        Me.tpFormatData.Controls.Add(Me.LabelControl3)
        Me.tpFormatData.Controls.Add(Me.cboSummaryType)
        Me.tpFormatData.Controls.Add(Me.pnlNumberFormatting)
        Me.tpFormatData.Controls.Add(Me.pnlCustom)
        Me.tpFormatData.Controls.Add(Me.GroupControl1)
        Me.tpFormatData.Controls.Add(Me.lstFormatTypes)
        Me.tpFormatData.Name = "tpFormatData"
        Me.tpFormatData.Size = New System.Drawing.Size(504, 359)
        Me.tpFormatData.Text = "Format Data"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(142, 334)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(141, 13)
        Me.LabelControl3.TabIndex = 43
        Me.LabelControl3.Text = "Summary Aggregration Type:"
        '
        'cboSummaryType
        '
        Me.cboSummaryType.EditValue = "Sum"
        Me.cboSummaryType.Location = New System.Drawing.Point(289, 331)
        Me.cboSummaryType.Name = "cboSummaryType"
        Me.cboSummaryType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSummaryType.Properties.Items.AddRange(New Object() {"Sum", "Average", "Min", "Max", "Count", "StdDev", "StdDevp", "Var", "Varp"})
        Me.cboSummaryType.Size = New System.Drawing.Size(191, 20)
        Me.cboSummaryType.TabIndex = 44
        '
        'pnlNumberFormatting
        '
        Me.pnlNumberFormatting.Controls.Add(Me.chkUseThousandsSep)
        Me.pnlNumberFormatting.Controls.Add(Me.txtCurrencySymbol)
        Me.pnlNumberFormatting.Controls.Add(Me.LabelControl1)
        Me.pnlNumberFormatting.Controls.Add(Me.lblCurrencySymbol)
        Me.pnlNumberFormatting.Controls.Add(Me.NumDecimals)
        Me.pnlNumberFormatting.Controls.Add(Me.lblNegativeNumbers)
        Me.pnlNumberFormatting.Controls.Add(Me.lstNegativeNumbers)
        Me.pnlNumberFormatting.Location = New System.Drawing.Point(132, 73)
        Me.pnlNumberFormatting.Name = "pnlNumberFormatting"
        Me.pnlNumberFormatting.Size = New System.Drawing.Size(361, 41)
        Me.pnlNumberFormatting.TabIndex = 9
        '
        'chkUseThousandsSep
        '
        Me.chkUseThousandsSep.EditValue = True
        Me.chkUseThousandsSep.Location = New System.Drawing.Point(11, 45)
        Me.chkUseThousandsSep.Name = "chkUseThousandsSep"
        Me.chkUseThousandsSep.Properties.Caption = "Use thousands separator ( , )"
        Me.chkUseThousandsSep.Size = New System.Drawing.Size(243, 19)
        Me.chkUseThousandsSep.TabIndex = 4
        '
        'txtCurrencySymbol
        '
        Me.txtCurrencySymbol.EditValue = "$"
        Me.txtCurrencySymbol.Location = New System.Drawing.Point(104, 170)
        Me.txtCurrencySymbol.Name = "txtCurrencySymbol"
        Me.txtCurrencySymbol.Size = New System.Drawing.Size(50, 20)
        Me.txtCurrencySymbol.TabIndex = 8
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(13, 14)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(73, 13)
        Me.LabelControl1.TabIndex = 2
        Me.LabelControl1.Text = "Decimal places:"
        '
        'lblCurrencySymbol
        '
        Me.lblCurrencySymbol.Location = New System.Drawing.Point(12, 173)
        Me.lblCurrencySymbol.Name = "lblCurrencySymbol"
        Me.lblCurrencySymbol.Size = New System.Drawing.Size(84, 13)
        Me.lblCurrencySymbol.TabIndex = 7
        Me.lblCurrencySymbol.Text = "Currency symbol:"
        '
        'NumDecimals
        '
        Me.NumDecimals.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumDecimals.Location = New System.Drawing.Point(93, 14)
        Me.NumDecimals.Name = "NumDecimals"
        Me.NumDecimals.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.NumDecimals.Size = New System.Drawing.Size(45, 20)
        Me.NumDecimals.TabIndex = 3
        '
        'lblNegativeNumbers
        '
        Me.lblNegativeNumbers.Location = New System.Drawing.Point(12, 73)
        Me.lblNegativeNumbers.Name = "lblNegativeNumbers"
        Me.lblNegativeNumbers.Size = New System.Drawing.Size(91, 13)
        Me.lblNegativeNumbers.TabIndex = 6
        Me.lblNegativeNumbers.Text = "Negative numbers:"
        '
        'lstNegativeNumbers
        '
        Me.lstNegativeNumbers.Items.AddRange(New Object() {"-1234.10", "(1234.10)"})
        Me.lstNegativeNumbers.Location = New System.Drawing.Point(12, 88)
        Me.lstNegativeNumbers.Name = "lstNegativeNumbers"
        Me.lstNegativeNumbers.Size = New System.Drawing.Size(339, 67)
        Me.lstNegativeNumbers.TabIndex = 5
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.LabelControl5)
        Me.pnlCustom.Controls.Add(Me.lstSamples)
        Me.pnlCustom.Controls.Add(Me.txtFormatString)
        Me.pnlCustom.Controls.Add(Me.LabelControl4)
        Me.pnlCustom.Location = New System.Drawing.Point(133, 120)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(360, 202)
        Me.pnlCustom.TabIndex = 10
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(9, 43)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl5.TabIndex = 3
        Me.LabelControl5.Text = "Examples:"
        '
        'lstSamples
        '
        Me.lstSamples.Items.AddRange(New Object() {"07/05/2008", "Saturday July 5, 2008", "Saturday", "07/05/08", "7/5", "Jul 5, 2008", "Jul, 2008", "05-Jul-2008", "07/05/2008 1:30 PM", "07/05/2008 1:30 AM", ""})
        Me.lstSamples.Location = New System.Drawing.Point(9, 58)
        Me.lstSamples.Name = "lstSamples"
        Me.lstSamples.Size = New System.Drawing.Size(338, 140)
        Me.lstSamples.TabIndex = 2
        '
        'txtFormatString
        '
        Me.txtFormatString.EditValue = "mm/dd/yyyy"
        Me.txtFormatString.Location = New System.Drawing.Point(83, 12)
        Me.txtFormatString.Name = "txtFormatString"
        Me.txtFormatString.Size = New System.Drawing.Size(264, 20)
        Me.txtFormatString.TabIndex = 1
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(9, 14)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl4.TabIndex = 0
        Me.LabelControl4.Text = "Format string:"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblSample)
        Me.GroupControl1.Location = New System.Drawing.Point(142, 13)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(341, 54)
        Me.GroupControl1.TabIndex = 1
        Me.GroupControl1.Text = "Sample"
        '
        'lblSample
        '
        Me.lblSample.Location = New System.Drawing.Point(9, 29)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(44, 13)
        Me.lblSample.TabIndex = 0
        Me.lblSample.Text = "{Sample}"
        '
        'lstFormatTypes
        '
        Me.lstFormatTypes.Items.AddRange(New Object() {"Number", "Currency", "Percentage", "DateTime", "Custom"})
        Me.lstFormatTypes.Location = New System.Drawing.Point(7, 13)
        Me.lstFormatTypes.Name = "lstFormatTypes"
        Me.lstFormatTypes.Size = New System.Drawing.Size(120, 309)
        Me.lstFormatTypes.TabIndex = 0
        '
        'tpExceptionHighlighting
        '
        Me.tpExceptionHighlighting.Controls.Add(Me.lstHighlights)
        Me.tpExceptionHighlighting.Controls.Add(Me.Panel1)
        Me.tpExceptionHighlighting.Controls.Add(Me.Panel34)
        Me.tpExceptionHighlighting.Controls.Add(Me.Panel32)
        Me.tpExceptionHighlighting.Controls.Add(Me.Panel16)
        Me.tpExceptionHighlighting.Name = "tpExceptionHighlighting"
        Me.tpExceptionHighlighting.Size = New System.Drawing.Size(504, 359)
        Me.tpExceptionHighlighting.Text = "Exception Highlights"
        '
        'lstHighlights
        '
        Me.lstHighlights.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstHighlights.Location = New System.Drawing.Point(18, 32)
        Me.lstHighlights.Name = "lstHighlights"
        Me.lstHighlights.Size = New System.Drawing.Size(379, 309)
        Me.lstHighlights.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(18, 341)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(379, 18)
        Me.Panel1.TabIndex = 17
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.LabelControl2)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(18, 0)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(379, 32)
        Me.Panel34.TabIndex = 16
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(6, 7)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(144, 19)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Exception Highlights"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.btnDeleteHighlight)
        Me.Panel32.Controls.Add(Me.btnEditHighlight)
        Me.Panel32.Controls.Add(Me.btnNewHighlight)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel32.Location = New System.Drawing.Point(397, 0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(107, 359)
        Me.Panel32.TabIndex = 14
        '
        'btnDeleteHighlight
        '
        Me.btnDeleteHighlight.Location = New System.Drawing.Point(16, 139)
        Me.btnDeleteHighlight.Name = "btnDeleteHighlight"
        Me.btnDeleteHighlight.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteHighlight.TabIndex = 2
        Me.btnDeleteHighlight.Text = "Delete"
        '
        'btnEditHighlight
        '
        Me.btnEditHighlight.Location = New System.Drawing.Point(16, 62)
        Me.btnEditHighlight.Name = "btnEditHighlight"
        Me.btnEditHighlight.Size = New System.Drawing.Size(75, 23)
        Me.btnEditHighlight.TabIndex = 1
        Me.btnEditHighlight.Text = "Edit"
        '
        'btnNewHighlight
        '
        Me.btnNewHighlight.Location = New System.Drawing.Point(16, 33)
        Me.btnNewHighlight.Name = "btnNewHighlight"
        Me.btnNewHighlight.Size = New System.Drawing.Size(75, 23)
        Me.btnNewHighlight.TabIndex = 0
        Me.btnNewHighlight.Text = "New"
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(18, 359)
        Me.Panel16.TabIndex = 13
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(367, 408)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(448, 408)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'FormatData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(533, 441)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormatData"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Format"
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tpFormatData.ResumeLayout(False)
        Me.tpFormatData.PerformLayout()
        CType(Me.cboSummaryType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNumberFormatting.ResumeLayout(False)
        Me.pnlNumberFormatting.PerformLayout()
        CType(Me.chkUseThousandsSep.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrencySymbol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumDecimals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstNegativeNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        CType(Me.lstSamples, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFormatString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.lstFormatTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpExceptionHighlighting.ResumeLayout(False)
        CType(Me.lstHighlights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpFormatData As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpExceptionHighlighting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lstFormatTypes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblSample As DevExpress.XtraEditors.LabelControl
    Friend WithEvents NumDecimals As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNegativeNumbers As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstNegativeNumbers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents chkUseThousandsSep As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtCurrencySymbol As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCurrencySymbol As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlNumberFormatting As System.Windows.Forms.Panel
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents lstSamples As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents txtFormatString As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstHighlights As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents btnDeleteHighlight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditHighlight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNewHighlight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboSummaryType As DevExpress.XtraEditors.ComboBoxEdit
End Class
