Partial Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim superToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PerformanceBookColorPicker))
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.tbLines = New DevExpress.XtraTab.XtraTabPage
        Me.Label24 = New System.Windows.Forms.Label
        Me.lineColor12 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor11 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor10 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor9 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor8 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor7 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor6 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor5 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor4 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor3 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor2 = New DevExpress.XtraEditors.ColorEdit
        Me.lineColor1 = New DevExpress.XtraEditors.ColorEdit
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtLineColor12 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtLineColor11 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtLineColor10 = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtLineColor9 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtLineColor8 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtLineColor7 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtLineColor6 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtLineColor5 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtLineColor4 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtLineColor3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtLineColor2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtLineColor1 = New System.Windows.Forms.TextBox
        Me.tpPie = New DevExpress.XtraTab.XtraTabPage
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.SamplePieColor12 = New System.Windows.Forms.Panel
        Me.SamplePieColor11 = New System.Windows.Forms.Panel
        Me.SamplePieColor10 = New System.Windows.Forms.Panel
        Me.SamplePieColor9 = New System.Windows.Forms.Panel
        Me.SamplePieColor8 = New System.Windows.Forms.Panel
        Me.SamplePieColor7 = New System.Windows.Forms.Panel
        Me.SamplePieColor6 = New System.Windows.Forms.Panel
        Me.SamplePieColor5 = New System.Windows.Forms.Panel
        Me.SamplePieColor4 = New System.Windows.Forms.Panel
        Me.SamplePieColor3 = New System.Windows.Forms.Panel
        Me.SamplePieColor2 = New System.Windows.Forms.Panel
        Me.SamplePieColor1 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.PieColorTo12 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo11 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo10 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo9 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo8 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo7 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo6 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo5 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo4 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo3 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo2 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorTo1 = New DevExpress.XtraEditors.ColorEdit
        Me.txtPieColorTo12 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo11 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo10 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo9 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo8 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo7 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo6 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo5 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo4 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo3 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo2 = New System.Windows.Forms.TextBox
        Me.txtPieColorTo1 = New System.Windows.Forms.TextBox
        Me.PieColorFrom12 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom11 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom10 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom9 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom8 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom7 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom6 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom5 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom4 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom3 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom2 = New DevExpress.XtraEditors.ColorEdit
        Me.PieColorFrom1 = New DevExpress.XtraEditors.ColorEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPieColorFrom12 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPieColorFrom11 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPieColorFrom10 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPieColorFrom9 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPieColorFrom8 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPieColorFrom7 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtPieColorFrom6 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtPieColorFrom5 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtPieColorFrom4 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtPieColorFrom3 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtPieColorFrom2 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtPieColorFrom1 = New System.Windows.Forms.TextBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnRestoreDefault = New DevExpress.XtraEditors.SimpleButton
        Me.cboFavorites = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label26 = New System.Windows.Forms.Label
        Me.BtnAddFavorite = New DevExpress.XtraEditors.SimpleButton
        Me.btnDeleteFavorite = New DevExpress.XtraEditors.SimpleButton
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tbLines.SuspendLayout()
        CType(Me.lineColor12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineColor1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPie.SuspendLayout()
        CType(Me.PieColorTo12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorTo1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PieColorFrom1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFavorites.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tpPie
        Me.XtraTabControl1.Size = New System.Drawing.Size(700, 394)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpPie, Me.tbLines})
        '
        'tbLines
        '
        Me.tbLines.Controls.Add(Me.Label24)
        Me.tbLines.Controls.Add(Me.lineColor12)
        Me.tbLines.Controls.Add(Me.lineColor11)
        Me.tbLines.Controls.Add(Me.lineColor10)
        Me.tbLines.Controls.Add(Me.lineColor9)
        Me.tbLines.Controls.Add(Me.lineColor8)
        Me.tbLines.Controls.Add(Me.lineColor7)
        Me.tbLines.Controls.Add(Me.lineColor6)
        Me.tbLines.Controls.Add(Me.lineColor5)
        Me.tbLines.Controls.Add(Me.lineColor4)
        Me.tbLines.Controls.Add(Me.lineColor3)
        Me.tbLines.Controls.Add(Me.lineColor2)
        Me.tbLines.Controls.Add(Me.lineColor1)
        Me.tbLines.Controls.Add(Me.Label34)
        Me.tbLines.Controls.Add(Me.txtLineColor12)
        Me.tbLines.Controls.Add(Me.Label31)
        Me.tbLines.Controls.Add(Me.txtLineColor11)
        Me.tbLines.Controls.Add(Me.Label28)
        Me.tbLines.Controls.Add(Me.txtLineColor10)
        Me.tbLines.Controls.Add(Me.Label25)
        Me.tbLines.Controls.Add(Me.txtLineColor9)
        Me.tbLines.Controls.Add(Me.Label22)
        Me.tbLines.Controls.Add(Me.txtLineColor8)
        Me.tbLines.Controls.Add(Me.Label19)
        Me.tbLines.Controls.Add(Me.txtLineColor7)
        Me.tbLines.Controls.Add(Me.Label16)
        Me.tbLines.Controls.Add(Me.txtLineColor6)
        Me.tbLines.Controls.Add(Me.Label13)
        Me.tbLines.Controls.Add(Me.txtLineColor5)
        Me.tbLines.Controls.Add(Me.Label10)
        Me.tbLines.Controls.Add(Me.txtLineColor4)
        Me.tbLines.Controls.Add(Me.Label7)
        Me.tbLines.Controls.Add(Me.txtLineColor3)
        Me.tbLines.Controls.Add(Me.Label4)
        Me.tbLines.Controls.Add(Me.txtLineColor2)
        Me.tbLines.Controls.Add(Me.Label1)
        Me.tbLines.Controls.Add(Me.txtLineColor1)
        Me.tbLines.Name = "tbLines"
        Me.tbLines.Size = New System.Drawing.Size(691, 363)
        Me.tbLines.Text = "Line Charts"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(61, 13)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(288, 22)
        Me.Label24.TabIndex = 133
        Me.Label24.Text = "Line Color"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lineColor12
        '
        Me.lineColor12.EditValue = System.Drawing.Color.Empty
        Me.lineColor12.Location = New System.Drawing.Point(61, 328)
        Me.lineColor12.Name = "lineColor12"
        Me.lineColor12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor12.Size = New System.Drawing.Size(182, 20)
        Me.lineColor12.TabIndex = 22
        '
        'lineColor11
        '
        Me.lineColor11.EditValue = System.Drawing.Color.Empty
        Me.lineColor11.Location = New System.Drawing.Point(61, 302)
        Me.lineColor11.Name = "lineColor11"
        Me.lineColor11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor11.Size = New System.Drawing.Size(182, 20)
        Me.lineColor11.TabIndex = 20
        '
        'lineColor10
        '
        Me.lineColor10.EditValue = System.Drawing.Color.Empty
        Me.lineColor10.Location = New System.Drawing.Point(61, 276)
        Me.lineColor10.Name = "lineColor10"
        Me.lineColor10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor10.Size = New System.Drawing.Size(182, 20)
        Me.lineColor10.TabIndex = 18
        '
        'lineColor9
        '
        Me.lineColor9.EditValue = System.Drawing.Color.Empty
        Me.lineColor9.Location = New System.Drawing.Point(61, 250)
        Me.lineColor9.Name = "lineColor9"
        Me.lineColor9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor9.Size = New System.Drawing.Size(182, 20)
        Me.lineColor9.TabIndex = 16
        '
        'lineColor8
        '
        Me.lineColor8.EditValue = System.Drawing.Color.Empty
        Me.lineColor8.Location = New System.Drawing.Point(61, 224)
        Me.lineColor8.Name = "lineColor8"
        Me.lineColor8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor8.Size = New System.Drawing.Size(182, 20)
        Me.lineColor8.TabIndex = 14
        '
        'lineColor7
        '
        Me.lineColor7.EditValue = System.Drawing.Color.Empty
        Me.lineColor7.Location = New System.Drawing.Point(61, 198)
        Me.lineColor7.Name = "lineColor7"
        Me.lineColor7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor7.Size = New System.Drawing.Size(182, 20)
        Me.lineColor7.TabIndex = 12
        '
        'lineColor6
        '
        Me.lineColor6.EditValue = System.Drawing.Color.Empty
        Me.lineColor6.Location = New System.Drawing.Point(61, 172)
        Me.lineColor6.Name = "lineColor6"
        Me.lineColor6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor6.Size = New System.Drawing.Size(182, 20)
        Me.lineColor6.TabIndex = 10
        '
        'lineColor5
        '
        Me.lineColor5.EditValue = System.Drawing.Color.Empty
        Me.lineColor5.Location = New System.Drawing.Point(61, 146)
        Me.lineColor5.Name = "lineColor5"
        Me.lineColor5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor5.Size = New System.Drawing.Size(182, 20)
        Me.lineColor5.TabIndex = 8
        '
        'lineColor4
        '
        Me.lineColor4.EditValue = System.Drawing.Color.Empty
        Me.lineColor4.Location = New System.Drawing.Point(61, 120)
        Me.lineColor4.Name = "lineColor4"
        Me.lineColor4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor4.Size = New System.Drawing.Size(182, 20)
        Me.lineColor4.TabIndex = 6
        '
        'lineColor3
        '
        Me.lineColor3.EditValue = System.Drawing.Color.Empty
        Me.lineColor3.Location = New System.Drawing.Point(61, 94)
        Me.lineColor3.Name = "lineColor3"
        Me.lineColor3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor3.Size = New System.Drawing.Size(182, 20)
        Me.lineColor3.TabIndex = 4
        '
        'lineColor2
        '
        Me.lineColor2.EditValue = System.Drawing.Color.Empty
        Me.lineColor2.Location = New System.Drawing.Point(61, 68)
        Me.lineColor2.Name = "lineColor2"
        Me.lineColor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor2.Size = New System.Drawing.Size(182, 20)
        Me.lineColor2.TabIndex = 2
        '
        'lineColor1
        '
        Me.lineColor1.EditValue = System.Drawing.Color.Empty
        Me.lineColor1.Location = New System.Drawing.Point(61, 42)
        Me.lineColor1.Name = "lineColor1"
        Me.lineColor1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lineColor1.Size = New System.Drawing.Size(182, 20)
        Me.lineColor1.TabIndex = 0
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 331)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(47, 13)
        Me.Label34.TabIndex = 57
        Me.Label34.Text = "Color 12"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor12
        '
        Me.txtLineColor12.Location = New System.Drawing.Point(249, 328)
        Me.txtLineColor12.Name = "txtLineColor12"
        Me.txtLineColor12.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor12.TabIndex = 23
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 305)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(47, 13)
        Me.Label31.TabIndex = 52
        Me.Label31.Text = "Color 11"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor11
        '
        Me.txtLineColor11.Location = New System.Drawing.Point(249, 302)
        Me.txtLineColor11.Name = "txtLineColor11"
        Me.txtLineColor11.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor11.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 279)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(47, 13)
        Me.Label28.TabIndex = 47
        Me.Label28.Text = "Color 10"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor10
        '
        Me.txtLineColor10.Location = New System.Drawing.Point(249, 276)
        Me.txtLineColor10.Name = "txtLineColor10"
        Me.txtLineColor10.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor10.TabIndex = 19
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 253)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 13)
        Me.Label25.TabIndex = 42
        Me.Label25.Text = "Color 9"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor9
        '
        Me.txtLineColor9.Location = New System.Drawing.Point(249, 250)
        Me.txtLineColor9.Name = "txtLineColor9"
        Me.txtLineColor9.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor9.TabIndex = 17
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 227)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "Color 8"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor8
        '
        Me.txtLineColor8.Location = New System.Drawing.Point(249, 224)
        Me.txtLineColor8.Name = "txtLineColor8"
        Me.txtLineColor8.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor8.TabIndex = 15
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 201)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Color 7"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor7
        '
        Me.txtLineColor7.Location = New System.Drawing.Point(249, 198)
        Me.txtLineColor7.Name = "txtLineColor7"
        Me.txtLineColor7.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor7.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 175)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 13)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Color 6"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor6
        '
        Me.txtLineColor6.Location = New System.Drawing.Point(249, 172)
        Me.txtLineColor6.Name = "txtLineColor6"
        Me.txtLineColor6.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor6.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Color 5"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor5
        '
        Me.txtLineColor5.Location = New System.Drawing.Point(249, 146)
        Me.txtLineColor5.Name = "txtLineColor5"
        Me.txtLineColor5.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor5.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Color 4"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor4
        '
        Me.txtLineColor4.Location = New System.Drawing.Point(249, 120)
        Me.txtLineColor4.Name = "txtLineColor4"
        Me.txtLineColor4.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor4.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Color 3"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor3
        '
        Me.txtLineColor3.Location = New System.Drawing.Point(249, 94)
        Me.txtLineColor3.Name = "txtLineColor3"
        Me.txtLineColor3.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor3.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Color 2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor2
        '
        Me.txtLineColor2.Location = New System.Drawing.Point(249, 68)
        Me.txtLineColor2.Name = "txtLineColor2"
        Me.txtLineColor2.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor2.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Color 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLineColor1
        '
        Me.txtLineColor1.Location = New System.Drawing.Point(249, 42)
        Me.txtLineColor1.Name = "txtLineColor1"
        Me.txtLineColor1.Size = New System.Drawing.Size(100, 20)
        Me.txtLineColor1.TabIndex = 1
        '
        'tpPie
        '
        Me.tpPie.Controls.Add(Me.Label23)
        Me.tpPie.Controls.Add(Me.Label21)
        Me.tpPie.Controls.Add(Me.SamplePieColor12)
        Me.tpPie.Controls.Add(Me.SamplePieColor11)
        Me.tpPie.Controls.Add(Me.SamplePieColor10)
        Me.tpPie.Controls.Add(Me.SamplePieColor9)
        Me.tpPie.Controls.Add(Me.SamplePieColor8)
        Me.tpPie.Controls.Add(Me.SamplePieColor7)
        Me.tpPie.Controls.Add(Me.SamplePieColor6)
        Me.tpPie.Controls.Add(Me.SamplePieColor5)
        Me.tpPie.Controls.Add(Me.SamplePieColor4)
        Me.tpPie.Controls.Add(Me.SamplePieColor3)
        Me.tpPie.Controls.Add(Me.SamplePieColor2)
        Me.tpPie.Controls.Add(Me.SamplePieColor1)
        Me.tpPie.Controls.Add(Me.Label20)
        Me.tpPie.Controls.Add(Me.PieColorTo12)
        Me.tpPie.Controls.Add(Me.PieColorTo11)
        Me.tpPie.Controls.Add(Me.PieColorTo10)
        Me.tpPie.Controls.Add(Me.PieColorTo9)
        Me.tpPie.Controls.Add(Me.PieColorTo8)
        Me.tpPie.Controls.Add(Me.PieColorTo7)
        Me.tpPie.Controls.Add(Me.PieColorTo6)
        Me.tpPie.Controls.Add(Me.PieColorTo5)
        Me.tpPie.Controls.Add(Me.PieColorTo4)
        Me.tpPie.Controls.Add(Me.PieColorTo3)
        Me.tpPie.Controls.Add(Me.PieColorTo2)
        Me.tpPie.Controls.Add(Me.PieColorTo1)
        Me.tpPie.Controls.Add(Me.txtPieColorTo12)
        Me.tpPie.Controls.Add(Me.txtPieColorTo11)
        Me.tpPie.Controls.Add(Me.txtPieColorTo10)
        Me.tpPie.Controls.Add(Me.txtPieColorTo9)
        Me.tpPie.Controls.Add(Me.txtPieColorTo8)
        Me.tpPie.Controls.Add(Me.txtPieColorTo7)
        Me.tpPie.Controls.Add(Me.txtPieColorTo6)
        Me.tpPie.Controls.Add(Me.txtPieColorTo5)
        Me.tpPie.Controls.Add(Me.txtPieColorTo4)
        Me.tpPie.Controls.Add(Me.txtPieColorTo3)
        Me.tpPie.Controls.Add(Me.txtPieColorTo2)
        Me.tpPie.Controls.Add(Me.txtPieColorTo1)
        Me.tpPie.Controls.Add(Me.PieColorFrom12)
        Me.tpPie.Controls.Add(Me.PieColorFrom11)
        Me.tpPie.Controls.Add(Me.PieColorFrom10)
        Me.tpPie.Controls.Add(Me.PieColorFrom9)
        Me.tpPie.Controls.Add(Me.PieColorFrom8)
        Me.tpPie.Controls.Add(Me.PieColorFrom7)
        Me.tpPie.Controls.Add(Me.PieColorFrom6)
        Me.tpPie.Controls.Add(Me.PieColorFrom5)
        Me.tpPie.Controls.Add(Me.PieColorFrom4)
        Me.tpPie.Controls.Add(Me.PieColorFrom3)
        Me.tpPie.Controls.Add(Me.PieColorFrom2)
        Me.tpPie.Controls.Add(Me.PieColorFrom1)
        Me.tpPie.Controls.Add(Me.Label2)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom12)
        Me.tpPie.Controls.Add(Me.Label3)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom11)
        Me.tpPie.Controls.Add(Me.Label5)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom10)
        Me.tpPie.Controls.Add(Me.Label6)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom9)
        Me.tpPie.Controls.Add(Me.Label8)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom8)
        Me.tpPie.Controls.Add(Me.Label9)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom7)
        Me.tpPie.Controls.Add(Me.Label11)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom6)
        Me.tpPie.Controls.Add(Me.Label12)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom5)
        Me.tpPie.Controls.Add(Me.Label14)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom4)
        Me.tpPie.Controls.Add(Me.Label15)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom3)
        Me.tpPie.Controls.Add(Me.Label17)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom2)
        Me.tpPie.Controls.Add(Me.Label18)
        Me.tpPie.Controls.Add(Me.txtPieColorFrom1)
        Me.tpPie.Name = "tpPie"
        Me.tpPie.Size = New System.Drawing.Size(691, 363)
        Me.tpPie.Text = "Pie and Bar Charts"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(609, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(68, 22)
        Me.Label23.TabIndex = 138
        Me.Label23.Text = "Sample"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(332, 10)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(269, 22)
        Me.Label21.TabIndex = 137
        Me.Label21.Text = "To Color"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SamplePieColor12
        '
        Me.SamplePieColor12.Location = New System.Drawing.Point(609, 325)
        Me.SamplePieColor12.Name = "SamplePieColor12"
        Me.SamplePieColor12.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor12.TabIndex = 136
        '
        'SamplePieColor11
        '
        Me.SamplePieColor11.Location = New System.Drawing.Point(609, 299)
        Me.SamplePieColor11.Name = "SamplePieColor11"
        Me.SamplePieColor11.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor11.TabIndex = 136
        '
        'SamplePieColor10
        '
        Me.SamplePieColor10.Location = New System.Drawing.Point(609, 273)
        Me.SamplePieColor10.Name = "SamplePieColor10"
        Me.SamplePieColor10.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor10.TabIndex = 136
        '
        'SamplePieColor9
        '
        Me.SamplePieColor9.Location = New System.Drawing.Point(609, 247)
        Me.SamplePieColor9.Name = "SamplePieColor9"
        Me.SamplePieColor9.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor9.TabIndex = 136
        '
        'SamplePieColor8
        '
        Me.SamplePieColor8.Location = New System.Drawing.Point(609, 221)
        Me.SamplePieColor8.Name = "SamplePieColor8"
        Me.SamplePieColor8.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor8.TabIndex = 136
        '
        'SamplePieColor7
        '
        Me.SamplePieColor7.Location = New System.Drawing.Point(609, 195)
        Me.SamplePieColor7.Name = "SamplePieColor7"
        Me.SamplePieColor7.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor7.TabIndex = 136
        '
        'SamplePieColor6
        '
        Me.SamplePieColor6.Location = New System.Drawing.Point(609, 169)
        Me.SamplePieColor6.Name = "SamplePieColor6"
        Me.SamplePieColor6.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor6.TabIndex = 136
        '
        'SamplePieColor5
        '
        Me.SamplePieColor5.Location = New System.Drawing.Point(609, 143)
        Me.SamplePieColor5.Name = "SamplePieColor5"
        Me.SamplePieColor5.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor5.TabIndex = 136
        '
        'SamplePieColor4
        '
        Me.SamplePieColor4.Location = New System.Drawing.Point(609, 117)
        Me.SamplePieColor4.Name = "SamplePieColor4"
        Me.SamplePieColor4.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor4.TabIndex = 136
        '
        'SamplePieColor3
        '
        Me.SamplePieColor3.Location = New System.Drawing.Point(609, 91)
        Me.SamplePieColor3.Name = "SamplePieColor3"
        Me.SamplePieColor3.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor3.TabIndex = 136
        '
        'SamplePieColor2
        '
        Me.SamplePieColor2.Location = New System.Drawing.Point(609, 65)
        Me.SamplePieColor2.Name = "SamplePieColor2"
        Me.SamplePieColor2.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor2.TabIndex = 136
        '
        'SamplePieColor1
        '
        Me.SamplePieColor1.Location = New System.Drawing.Point(609, 39)
        Me.SamplePieColor1.Name = "SamplePieColor1"
        Me.SamplePieColor1.Size = New System.Drawing.Size(68, 20)
        Me.SamplePieColor1.TabIndex = 135
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(57, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(269, 22)
        Me.Label20.TabIndex = 132
        Me.Label20.Text = "From Color"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PieColorTo12
        '
        Me.PieColorTo12.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo12.Location = New System.Drawing.Point(332, 325)
        Me.PieColorTo12.Name = "PieColorTo12"
        Me.PieColorTo12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo12.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo12.TabIndex = 46
        '
        'PieColorTo11
        '
        Me.PieColorTo11.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo11.Location = New System.Drawing.Point(332, 299)
        Me.PieColorTo11.Name = "PieColorTo11"
        Me.PieColorTo11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo11.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo11.TabIndex = 42
        '
        'PieColorTo10
        '
        Me.PieColorTo10.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo10.Location = New System.Drawing.Point(332, 273)
        Me.PieColorTo10.Name = "PieColorTo10"
        Me.PieColorTo10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo10.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo10.TabIndex = 38
        '
        'PieColorTo9
        '
        Me.PieColorTo9.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo9.Location = New System.Drawing.Point(332, 247)
        Me.PieColorTo9.Name = "PieColorTo9"
        Me.PieColorTo9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo9.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo9.TabIndex = 34
        '
        'PieColorTo8
        '
        Me.PieColorTo8.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo8.Location = New System.Drawing.Point(332, 221)
        Me.PieColorTo8.Name = "PieColorTo8"
        Me.PieColorTo8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo8.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo8.TabIndex = 30
        '
        'PieColorTo7
        '
        Me.PieColorTo7.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo7.Location = New System.Drawing.Point(332, 195)
        Me.PieColorTo7.Name = "PieColorTo7"
        Me.PieColorTo7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo7.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo7.TabIndex = 26
        '
        'PieColorTo6
        '
        Me.PieColorTo6.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo6.Location = New System.Drawing.Point(332, 169)
        Me.PieColorTo6.Name = "PieColorTo6"
        Me.PieColorTo6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo6.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo6.TabIndex = 22
        '
        'PieColorTo5
        '
        Me.PieColorTo5.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo5.Location = New System.Drawing.Point(332, 143)
        Me.PieColorTo5.Name = "PieColorTo5"
        Me.PieColorTo5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo5.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo5.TabIndex = 18
        '
        'PieColorTo4
        '
        Me.PieColorTo4.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo4.Location = New System.Drawing.Point(332, 117)
        Me.PieColorTo4.Name = "PieColorTo4"
        Me.PieColorTo4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo4.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo4.TabIndex = 14
        '
        'PieColorTo3
        '
        Me.PieColorTo3.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo3.Location = New System.Drawing.Point(332, 91)
        Me.PieColorTo3.Name = "PieColorTo3"
        Me.PieColorTo3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo3.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo3.TabIndex = 10
        '
        'PieColorTo2
        '
        Me.PieColorTo2.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo2.Location = New System.Drawing.Point(332, 65)
        Me.PieColorTo2.Name = "PieColorTo2"
        Me.PieColorTo2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo2.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo2.TabIndex = 6
        '
        'PieColorTo1
        '
        Me.PieColorTo1.EditValue = System.Drawing.Color.Empty
        Me.PieColorTo1.Location = New System.Drawing.Point(332, 39)
        Me.PieColorTo1.Name = "PieColorTo1"
        Me.PieColorTo1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorTo1.Size = New System.Drawing.Size(182, 20)
        Me.PieColorTo1.TabIndex = 2
        '
        'txtPieColorTo12
        '
        Me.txtPieColorTo12.Location = New System.Drawing.Point(520, 325)
        Me.txtPieColorTo12.Name = "txtPieColorTo12"
        Me.txtPieColorTo12.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo12.TabIndex = 47
        '
        'txtPieColorTo11
        '
        Me.txtPieColorTo11.Location = New System.Drawing.Point(520, 299)
        Me.txtPieColorTo11.Name = "txtPieColorTo11"
        Me.txtPieColorTo11.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo11.TabIndex = 43
        '
        'txtPieColorTo10
        '
        Me.txtPieColorTo10.Location = New System.Drawing.Point(520, 273)
        Me.txtPieColorTo10.Name = "txtPieColorTo10"
        Me.txtPieColorTo10.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo10.TabIndex = 39
        '
        'txtPieColorTo9
        '
        Me.txtPieColorTo9.Location = New System.Drawing.Point(520, 247)
        Me.txtPieColorTo9.Name = "txtPieColorTo9"
        Me.txtPieColorTo9.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo9.TabIndex = 35
        '
        'txtPieColorTo8
        '
        Me.txtPieColorTo8.Location = New System.Drawing.Point(520, 221)
        Me.txtPieColorTo8.Name = "txtPieColorTo8"
        Me.txtPieColorTo8.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo8.TabIndex = 31
        '
        'txtPieColorTo7
        '
        Me.txtPieColorTo7.Location = New System.Drawing.Point(520, 195)
        Me.txtPieColorTo7.Name = "txtPieColorTo7"
        Me.txtPieColorTo7.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo7.TabIndex = 27
        '
        'txtPieColorTo6
        '
        Me.txtPieColorTo6.Location = New System.Drawing.Point(520, 169)
        Me.txtPieColorTo6.Name = "txtPieColorTo6"
        Me.txtPieColorTo6.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo6.TabIndex = 23
        '
        'txtPieColorTo5
        '
        Me.txtPieColorTo5.Location = New System.Drawing.Point(520, 143)
        Me.txtPieColorTo5.Name = "txtPieColorTo5"
        Me.txtPieColorTo5.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo5.TabIndex = 19
        '
        'txtPieColorTo4
        '
        Me.txtPieColorTo4.Location = New System.Drawing.Point(520, 117)
        Me.txtPieColorTo4.Name = "txtPieColorTo4"
        Me.txtPieColorTo4.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo4.TabIndex = 15
        '
        'txtPieColorTo3
        '
        Me.txtPieColorTo3.Location = New System.Drawing.Point(520, 91)
        Me.txtPieColorTo3.Name = "txtPieColorTo3"
        Me.txtPieColorTo3.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo3.TabIndex = 11
        '
        'txtPieColorTo2
        '
        Me.txtPieColorTo2.Location = New System.Drawing.Point(520, 65)
        Me.txtPieColorTo2.Name = "txtPieColorTo2"
        Me.txtPieColorTo2.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo2.TabIndex = 7
        '
        'txtPieColorTo1
        '
        Me.txtPieColorTo1.Location = New System.Drawing.Point(520, 39)
        Me.txtPieColorTo1.Name = "txtPieColorTo1"
        Me.txtPieColorTo1.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorTo1.TabIndex = 3
        '
        'PieColorFrom12
        '
        Me.PieColorFrom12.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom12.Location = New System.Drawing.Point(57, 325)
        Me.PieColorFrom12.Name = "PieColorFrom12"
        Me.PieColorFrom12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom12.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom12.TabIndex = 44
        '
        'PieColorFrom11
        '
        Me.PieColorFrom11.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom11.Location = New System.Drawing.Point(57, 299)
        Me.PieColorFrom11.Name = "PieColorFrom11"
        Me.PieColorFrom11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom11.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom11.TabIndex = 40
        '
        'PieColorFrom10
        '
        Me.PieColorFrom10.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom10.Location = New System.Drawing.Point(57, 273)
        Me.PieColorFrom10.Name = "PieColorFrom10"
        Me.PieColorFrom10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom10.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom10.TabIndex = 36
        '
        'PieColorFrom9
        '
        Me.PieColorFrom9.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom9.Location = New System.Drawing.Point(57, 247)
        Me.PieColorFrom9.Name = "PieColorFrom9"
        Me.PieColorFrom9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom9.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom9.TabIndex = 32
        '
        'PieColorFrom8
        '
        Me.PieColorFrom8.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom8.Location = New System.Drawing.Point(57, 221)
        Me.PieColorFrom8.Name = "PieColorFrom8"
        Me.PieColorFrom8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom8.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom8.TabIndex = 28
        '
        'PieColorFrom7
        '
        Me.PieColorFrom7.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom7.Location = New System.Drawing.Point(57, 195)
        Me.PieColorFrom7.Name = "PieColorFrom7"
        Me.PieColorFrom7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom7.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom7.TabIndex = 24
        '
        'PieColorFrom6
        '
        Me.PieColorFrom6.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom6.Location = New System.Drawing.Point(57, 169)
        Me.PieColorFrom6.Name = "PieColorFrom6"
        Me.PieColorFrom6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom6.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom6.TabIndex = 20
        '
        'PieColorFrom5
        '
        Me.PieColorFrom5.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom5.Location = New System.Drawing.Point(57, 143)
        Me.PieColorFrom5.Name = "PieColorFrom5"
        Me.PieColorFrom5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom5.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom5.TabIndex = 16
        '
        'PieColorFrom4
        '
        Me.PieColorFrom4.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom4.Location = New System.Drawing.Point(57, 117)
        Me.PieColorFrom4.Name = "PieColorFrom4"
        Me.PieColorFrom4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom4.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom4.TabIndex = 12
        '
        'PieColorFrom3
        '
        Me.PieColorFrom3.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom3.Location = New System.Drawing.Point(57, 91)
        Me.PieColorFrom3.Name = "PieColorFrom3"
        Me.PieColorFrom3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom3.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom3.TabIndex = 8
        '
        'PieColorFrom2
        '
        Me.PieColorFrom2.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom2.Location = New System.Drawing.Point(57, 65)
        Me.PieColorFrom2.Name = "PieColorFrom2"
        Me.PieColorFrom2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom2.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom2.TabIndex = 4
        '
        'PieColorFrom1
        '
        Me.PieColorFrom1.EditValue = System.Drawing.Color.Empty
        Me.PieColorFrom1.Location = New System.Drawing.Point(57, 39)
        Me.PieColorFrom1.Name = "PieColorFrom1"
        Me.PieColorFrom1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PieColorFrom1.Size = New System.Drawing.Size(182, 20)
        Me.PieColorFrom1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 328)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Color 12"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom12
        '
        Me.txtPieColorFrom12.Location = New System.Drawing.Point(245, 325)
        Me.txtPieColorFrom12.Name = "txtPieColorFrom12"
        Me.txtPieColorFrom12.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom12.TabIndex = 45
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 302)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Color 11"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom11
        '
        Me.txtPieColorFrom11.Location = New System.Drawing.Point(245, 299)
        Me.txtPieColorFrom11.Name = "txtPieColorFrom11"
        Me.txtPieColorFrom11.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom11.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 276)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "Color 10"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom10
        '
        Me.txtPieColorFrom10.Location = New System.Drawing.Point(245, 273)
        Me.txtPieColorFrom10.Name = "txtPieColorFrom10"
        Me.txtPieColorFrom10.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom10.TabIndex = 37
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Color 9"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom9
        '
        Me.txtPieColorFrom9.Location = New System.Drawing.Point(245, 247)
        Me.txtPieColorFrom9.Name = "txtPieColorFrom9"
        Me.txtPieColorFrom9.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom9.TabIndex = 33
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "Color 8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom8
        '
        Me.txtPieColorFrom8.Location = New System.Drawing.Point(245, 221)
        Me.txtPieColorFrom8.Name = "txtPieColorFrom8"
        Me.txtPieColorFrom8.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom8.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 198)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Color 7"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom7
        '
        Me.txtPieColorFrom7.Location = New System.Drawing.Point(245, 195)
        Me.txtPieColorFrom7.Name = "txtPieColorFrom7"
        Me.txtPieColorFrom7.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom7.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 172)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 83
        Me.Label11.Text = "Color 6"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom6
        '
        Me.txtPieColorFrom6.Location = New System.Drawing.Point(245, 169)
        Me.txtPieColorFrom6.Name = "txtPieColorFrom6"
        Me.txtPieColorFrom6.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom6.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 146)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 81
        Me.Label12.Text = "Color 5"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom5
        '
        Me.txtPieColorFrom5.Location = New System.Drawing.Point(245, 143)
        Me.txtPieColorFrom5.Name = "txtPieColorFrom5"
        Me.txtPieColorFrom5.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom5.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 13)
        Me.Label14.TabIndex = 79
        Me.Label14.Text = "Color 4"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom4
        '
        Me.txtPieColorFrom4.Location = New System.Drawing.Point(245, 117)
        Me.txtPieColorFrom4.Name = "txtPieColorFrom4"
        Me.txtPieColorFrom4.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom4.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 94)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 13)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "Color 3"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom3
        '
        Me.txtPieColorFrom3.Location = New System.Drawing.Point(245, 91)
        Me.txtPieColorFrom3.Name = "txtPieColorFrom3"
        Me.txtPieColorFrom3.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom3.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 68)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 13)
        Me.Label17.TabIndex = 75
        Me.Label17.Text = "Color 2"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom2
        '
        Me.txtPieColorFrom2.Location = New System.Drawing.Point(245, 65)
        Me.txtPieColorFrom2.Name = "txtPieColorFrom2"
        Me.txtPieColorFrom2.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom2.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 13)
        Me.Label18.TabIndex = 73
        Me.Label18.Text = "Color 1"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPieColorFrom1
        '
        Me.txtPieColorFrom1.Location = New System.Drawing.Point(245, 39)
        Me.txtPieColorFrom1.Name = "txtPieColorFrom1"
        Me.txtPieColorFrom1.Size = New System.Drawing.Size(81, 20)
        Me.txtPieColorFrom1.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(631, 419)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(550, 419)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnRestoreDefault
        '
        Me.btnRestoreDefault.Location = New System.Drawing.Point(12, 419)
        Me.btnRestoreDefault.Name = "btnRestoreDefault"
        Me.btnRestoreDefault.Size = New System.Drawing.Size(121, 23)
        Me.btnRestoreDefault.TabIndex = 3
        Me.btnRestoreDefault.Text = "Restore Defaults"
        '
        'cboFavorites
        '
        Me.cboFavorites.Location = New System.Drawing.Point(241, 420)
        Me.cboFavorites.Name = "cboFavorites"
        Me.cboFavorites.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFavorites.Properties.Sorted = True
        Me.cboFavorites.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboFavorites.Size = New System.Drawing.Size(196, 20)
        Me.cboFavorites.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(185, 423)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Favorites:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnAddFavorite
        '
        Me.BtnAddFavorite.Location = New System.Drawing.Point(439, 419)
        Me.BtnAddFavorite.Name = "BtnAddFavorite"
        Me.BtnAddFavorite.Size = New System.Drawing.Size(22, 23)
        toolTipTitleItem11.Text = "Favorite Color Scheme"
        toolTipItem11.LeftIndent = 6
        toolTipItem11.Text = "Add the current color scheme to your favorite's list."
        superToolTip11.Items.Add(toolTipTitleItem11)
        superToolTip11.Items.Add(toolTipItem11)
        Me.BtnAddFavorite.SuperTip = superToolTip11
        Me.BtnAddFavorite.TabIndex = 97
        Me.BtnAddFavorite.Text = "+"
        '
        'btnDeleteFavorite
        '
        Me.btnDeleteFavorite.Location = New System.Drawing.Point(462, 419)
        Me.btnDeleteFavorite.Name = "btnDeleteFavorite"
        Me.btnDeleteFavorite.Size = New System.Drawing.Size(22, 23)
        toolTipTitleItem12.Text = "Remove Favorite"
        toolTipItem12.LeftIndent = 6
        toolTipItem12.Text = "Remove the currently selected Favorite color scheme from the list."
        superToolTip12.Items.Add(toolTipTitleItem12)
        superToolTip12.Items.Add(toolTipItem12)
        Me.btnDeleteFavorite.SuperTip = superToolTip12
        Me.btnDeleteFavorite.TabIndex = 98
        Me.btnDeleteFavorite.Text = "X"
        '
        'PerformanceBookColorPicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 454)
        Me.Controls.Add(Me.btnDeleteFavorite)
        Me.Controls.Add(Me.BtnAddFavorite)
        Me.Controls.Add(Me.cboFavorites)
        Me.Controls.Add(Me.btnRestoreDefault)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.Label26)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PerformanceBookColorPicker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Chart Color Schemes"
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tbLines.ResumeLayout(False)
        Me.tbLines.PerformLayout()
        CType(Me.lineColor12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineColor1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPie.ResumeLayout(False)
        Me.tpPie.PerformLayout()
        CType(Me.PieColorTo12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorTo1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PieColorFrom1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFavorites.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
