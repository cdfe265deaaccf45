<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PivotGridFunctionBuilder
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PivotGridFunctionBuilder))
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.lblFunctionDesc = New DevExpress.XtraEditors.LabelControl
        Me.lblFunction = New DevExpress.XtraEditors.LabelControl
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.cboApplyTo = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.cboReturnType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.txtFunctionName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.cboSummaryType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnCloseParen = New DevExpress.XtraEditors.SimpleButton
        Me.txtFormat = New DevExpress.XtraEditors.ButtonEdit
        Me.btnOpenParen = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.btnPredefinedFunctions = New DevExpress.XtraEditors.DropDownButton
        Me.FunctionsPopupMenu = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.btnPlus = New DevExpress.XtraEditors.SimpleButton
        Me.btnDivide = New DevExpress.XtraEditors.SimpleButton
        Me.btnMinus = New DevExpress.XtraEditors.SimpleButton
        Me.btnMultiply = New DevExpress.XtraEditors.SimpleButton
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.txtCode = New DevExpress.XtraEditors.MemoEdit
        Me.btnShowLastRuntimeError = New DevExpress.XtraEditors.SimpleButton
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.cboApplyTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReturnType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFunctionName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSummaryType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionsPopupMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstFields
        '
        Me.lstFields.Appearance.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.lstFields.Appearance.Options.UseFont = True
        Me.lstFields.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstFields.Location = New System.Drawing.Point(0, 144)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(175, 250)
        Me.lstFields.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(666, 51)
        Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(59, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(299, 13)
        Me.ToolTipController1.SetSuperTip(Me.Label3, Nothing)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Build a custom calculated column by entering a formula below"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(56, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(182, 19)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Custom Function Builder"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 32)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(624, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem12.Text = "Custom Function Builder"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Enter a valid formula using the available fields and functions.  This will create " & _
            "a new column in your report."
        SuperToolTip5.Items.Add(ToolTipTitleItem12)
        SuperToolTip5.Items.Add(ToolTipItem12)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip5)
        Me.Label2.TabIndex = 5
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lblFunctionDesc)
        Me.PanelControl1.Controls.Add(Me.lblFunction)
        Me.PanelControl1.Controls.Add(Me.btnCancel)
        Me.PanelControl1.Controls.Add(Me.btnOK)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 394)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(666, 43)
        Me.ToolTipController1.SetSuperTip(Me.PanelControl1, Nothing)
        Me.PanelControl1.TabIndex = 34
        '
        'lblFunctionDesc
        '
        Me.lblFunctionDesc.Location = New System.Drawing.Point(12, 23)
        Me.lblFunctionDesc.Name = "lblFunctionDesc"
        Me.lblFunctionDesc.Size = New System.Drawing.Size(62, 13)
        Me.lblFunctionDesc.TabIndex = 3
        Me.lblFunctionDesc.Text = "{description}"
        '
        'lblFunction
        '
        Me.lblFunction.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblFunction.Appearance.Options.UseFont = True
        Me.lblFunction.Location = New System.Drawing.Point(12, 6)
        Me.lblFunction.Name = "lblFunction"
        Me.lblFunction.Size = New System.Drawing.Size(54, 13)
        Me.lblFunction.TabIndex = 2
        Me.lblFunction.Text = "{header}"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(582, 11)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(501, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'barDockControlTop
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlTop, Nothing)
        '
        'barDockControlBottom
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlBottom, Nothing)
        '
        'barDockControlLeft
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlLeft, Nothing)
        '
        'barDockControlRight
        '
        Me.ToolTipController1.SetSuperTip(Me.barDockControlRight, Nothing)
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.btnShowLastRuntimeError)
        Me.PanelControl2.Controls.Add(Me.cboApplyTo)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.cboReturnType)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.txtFunctionName)
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Controls.Add(Me.LabelControl1)
        Me.PanelControl2.Controls.Add(Me.cboSummaryType)
        Me.PanelControl2.Controls.Add(Me.btnCloseParen)
        Me.PanelControl2.Controls.Add(Me.txtFormat)
        Me.PanelControl2.Controls.Add(Me.btnOpenParen)
        Me.PanelControl2.Controls.Add(Me.LabelControl2)
        Me.PanelControl2.Controls.Add(Me.btnPredefinedFunctions)
        Me.PanelControl2.Controls.Add(Me.btnPlus)
        Me.PanelControl2.Controls.Add(Me.btnDivide)
        Me.PanelControl2.Controls.Add(Me.btnMinus)
        Me.PanelControl2.Controls.Add(Me.btnMultiply)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(0, 51)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(666, 93)
        Me.ToolTipController1.SetSuperTip(Me.PanelControl2, Nothing)
        Me.PanelControl2.TabIndex = 48
        '
        'cboApplyTo
        '
        Me.cboApplyTo.EditValue = "Data level"
        Me.cboApplyTo.Location = New System.Drawing.Point(325, 63)
        Me.cboApplyTo.Name = "cboApplyTo"
        Me.cboApplyTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboApplyTo.Properties.Items.AddRange(New Object() {"Data level", "Cell level"})
        Me.cboApplyTo.Size = New System.Drawing.Size(96, 20)
        Me.cboApplyTo.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(236, 66)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl5.TabIndex = 52
        Me.LabelControl5.Text = "Apply To: "
        '
        'cboReturnType
        '
        Me.cboReturnType.EditValue = "Numeric"
        Me.cboReturnType.Location = New System.Drawing.Point(325, 10)
        Me.cboReturnType.Name = "cboReturnType"
        Me.cboReturnType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboReturnType.Properties.Items.AddRange(New Object() {"Numeric", "String", "DateTime"})
        Me.cboReturnType.Size = New System.Drawing.Size(96, 20)
        Me.cboReturnType.TabIndex = 2
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(236, 13)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(42, 13)
        Me.LabelControl4.TabIndex = 50
        Me.LabelControl4.Text = "Returns:"
        '
        'txtFunctionName
        '
        Me.txtFunctionName.Location = New System.Drawing.Point(65, 10)
        Me.txtFunctionName.Name = "txtFunctionName"
        Me.txtFunctionName.Size = New System.Drawing.Size(157, 20)
        Me.txtFunctionName.TabIndex = 0
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(11, 13)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl3.TabIndex = 48
        Me.LabelControl3.Text = "Function: "
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(236, 40)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(82, 13)
        Me.LabelControl1.TabIndex = 41
        Me.LabelControl1.Text = "Aggregate Type:"
        '
        'cboSummaryType
        '
        Me.cboSummaryType.EditValue = "Sum"
        Me.cboSummaryType.Location = New System.Drawing.Point(325, 37)
        Me.cboSummaryType.Name = "cboSummaryType"
        Me.cboSummaryType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSummaryType.Properties.Items.AddRange(New Object() {"Sum", "Average", "Min", "Max", "Count", "StdDev", "StdDevp", "Var", "Varp"})
        Me.cboSummaryType.Size = New System.Drawing.Size(96, 20)
        Me.cboSummaryType.TabIndex = 3
        '
        'btnCloseParen
        '
        Me.btnCloseParen.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnCloseParen.Appearance.Options.UseFont = True
        Me.btnCloseParen.Location = New System.Drawing.Point(624, 9)
        Me.btnCloseParen.Name = "btnCloseParen"
        Me.btnCloseParen.Size = New System.Drawing.Size(32, 32)
        Me.btnCloseParen.TabIndex = 10
        Me.btnCloseParen.Text = ")"
        '
        'txtFormat
        '
        Me.txtFormat.EditValue = "######0.00"
        Me.txtFormat.Location = New System.Drawing.Point(65, 37)
        Me.txtFormat.Name = "txtFormat"
        Me.txtFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.txtFormat.Size = New System.Drawing.Size(157, 20)
        Me.txtFormat.TabIndex = 1
        '
        'btnOpenParen
        '
        Me.btnOpenParen.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnOpenParen.Appearance.Options.UseFont = True
        Me.btnOpenParen.Location = New System.Drawing.Point(588, 9)
        Me.btnOpenParen.Name = "btnOpenParen"
        Me.btnOpenParen.Size = New System.Drawing.Size(32, 32)
        Me.btnOpenParen.TabIndex = 9
        Me.btnOpenParen.Text = "("
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(11, 40)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl2.TabIndex = 45
        Me.LabelControl2.Text = "Format:"
        '
        'btnPredefinedFunctions
        '
        Me.btnPredefinedFunctions.DropDownControl = Me.FunctionsPopupMenu
        Me.btnPredefinedFunctions.Location = New System.Drawing.Point(437, 61)
        Me.btnPredefinedFunctions.MenuManager = Me.BarManager1
        Me.btnPredefinedFunctions.Name = "btnPredefinedFunctions"
        Me.btnPredefinedFunctions.Size = New System.Drawing.Size(217, 23)
        ToolTipTitleItem11.Text = "Pre-defined Functions"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Click on the drop down to insert a predefined system function"
        SuperToolTip4.Items.Add(ToolTipTitleItem11)
        SuperToolTip4.Items.Add(ToolTipItem11)
        Me.btnPredefinedFunctions.SuperTip = SuperToolTip4
        Me.btnPredefinedFunctions.TabIndex = 11
        Me.btnPredefinedFunctions.Text = "Insert a pre-defined function"
        '
        'FunctionsPopupMenu
        '
        Me.FunctionsPopupMenu.Name = "FunctionsPopupMenu"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.MaxItemId = 0
        '
        'btnPlus
        '
        Me.btnPlus.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnPlus.Appearance.Options.UseFont = True
        Me.btnPlus.Location = New System.Drawing.Point(437, 9)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(32, 32)
        Me.btnPlus.TabIndex = 5
        Me.btnPlus.Text = "+"
        '
        'btnDivide
        '
        Me.btnDivide.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnDivide.Appearance.Options.UseFont = True
        Me.btnDivide.Location = New System.Drawing.Point(551, 9)
        Me.btnDivide.Name = "btnDivide"
        Me.btnDivide.Size = New System.Drawing.Size(32, 32)
        Me.btnDivide.TabIndex = 8
        Me.btnDivide.Text = "/"
        '
        'btnMinus
        '
        Me.btnMinus.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnMinus.Appearance.Options.UseFont = True
        Me.btnMinus.Location = New System.Drawing.Point(475, 9)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(32, 32)
        Me.btnMinus.TabIndex = 6
        Me.btnMinus.Text = "-"
        '
        'btnMultiply
        '
        Me.btnMultiply.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btnMultiply.Appearance.Options.UseFont = True
        Me.btnMultiply.Appearance.Options.UseTextOptions = True
        Me.btnMultiply.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.btnMultiply.Location = New System.Drawing.Point(513, 9)
        Me.btnMultiply.Name = "btnMultiply"
        Me.btnMultiply.Size = New System.Drawing.Size(32, 32)
        Me.btnMultiply.TabIndex = 7
        Me.btnMultiply.Text = "*"
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Location = New System.Drawing.Point(175, 144)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(6, 250)
        Me.ToolTipController1.SetSuperTip(Me.SplitterControl1, Nothing)
        Me.SplitterControl1.TabIndex = 49
        Me.SplitterControl1.TabStop = False
        '
        'txtCode
        '
        Me.txtCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCode.Location = New System.Drawing.Point(181, 144)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.txtCode.Properties.Appearance.Options.UseFont = True
        Me.txtCode.Size = New System.Drawing.Size(485, 250)
        Me.txtCode.TabIndex = 0
        '
        'btnShowLastRuntimeError
        '
        Me.btnShowLastRuntimeError.Location = New System.Drawing.Point(12, 63)
        Me.btnShowLastRuntimeError.Name = "btnShowLastRuntimeError"
        Me.btnShowLastRuntimeError.Size = New System.Drawing.Size(210, 21)
        Me.btnShowLastRuntimeError.TabIndex = 53
        Me.btnShowLastRuntimeError.Text = "View last runtime error"
        '
        'PivotGridFunctionBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(666, 437)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PivotGridFunctionBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Function"
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.cboApplyTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboReturnType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFunctionName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSummaryType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionsPopupMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPlus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMinus As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMultiply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDivide As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtCode As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnPredefinedFunctions As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents FunctionsPopupMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents lblFunctionDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFunction As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboSummaryType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCloseParen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOpenParen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFormat As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents cboReturnType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFunctionName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboApplyTo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnShowLastRuntimeError As DevExpress.XtraEditors.SimpleButton
End Class
