<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatasetJoinsDesigner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatasetJoinsDesigner))
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.JoinGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnAdvanced = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.rdoJoinType = New DevExpress.XtraEditors.RadioGroup
        Me.lblCrossJoin = New System.Windows.Forms.Label
        Me.lblInnerJoin = New System.Windows.Forms.Label
        Me.lblLeftOuter = New DevExpress.XtraEditors.LabelControl
        CType(Me.JoinGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoJoinType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(118, 386)
        Me.Panel1.TabIndex = 0
        '
        'JoinGrid
        '
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.JoinGrid.DisplayLayout.Appearance = Appearance11
        Me.JoinGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.JoinGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.JoinGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.JoinGrid.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.JoinGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
        Me.JoinGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance8.BackColor2 = System.Drawing.SystemColors.Control
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.JoinGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
        Me.JoinGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.JoinGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JoinGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance10
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.JoinGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.JoinGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.JoinGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.JoinGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True
        Me.JoinGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        Me.JoinGrid.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.True
        Me.JoinGrid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        Me.JoinGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.JoinGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.JoinGrid.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.JoinGrid.DisplayLayout.Override.CellAppearance = Appearance14
        Me.JoinGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.JoinGrid.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.JoinGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance5.TextHAlignAsString = "Left"
        Me.JoinGrid.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.JoinGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.JoinGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Me.JoinGrid.DisplayLayout.Override.RowAppearance = Appearance4
        Me.JoinGrid.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.JoinGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        Me.JoinGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.JoinGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.JoinGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance6
        Me.JoinGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.JoinGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.JoinGrid.Location = New System.Drawing.Point(125, 35)
        Me.JoinGrid.Name = "JoinGrid"
        Me.JoinGrid.Size = New System.Drawing.Size(509, 205)
        Me.JoinGrid.TabIndex = 0
        Me.JoinGrid.Text = "UltraGrid1"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(478, 351)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(559, 351)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(124, 351)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(93, 23)
        Me.btnAdvanced.TabIndex = 4
        Me.btnAdvanced.Text = "Advanced >>"
        Me.btnAdvanced.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(125, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(395, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Define how the queries join to one another by selecting the corresponding fields." & _
            ""
        '
        'rdoJoinType
        '
        Me.rdoJoinType.EditValue = "Inner Join"
        Me.rdoJoinType.Location = New System.Drawing.Point(125, 247)
        Me.rdoJoinType.Name = "rdoJoinType"
        Me.rdoJoinType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Cross Join", "All Rows from both queries"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Left Outer Join", "Matching Rows: non-filtered"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Inner Join", "Matching Rows: filtered")})
        Me.rdoJoinType.Size = New System.Drawing.Size(509, 94)
        Me.rdoJoinType.TabIndex = 1
        '
        'lblCrossJoin
        '
        Me.lblCrossJoin.AutoSize = True
        Me.lblCrossJoin.BackColor = System.Drawing.Color.White
        Me.lblCrossJoin.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCrossJoin.ForeColor = System.Drawing.Color.Gray
        Me.lblCrossJoin.Location = New System.Drawing.Point(287, 261)
        Me.lblCrossJoin.Name = "lblCrossJoin"
        Me.lblCrossJoin.Size = New System.Drawing.Size(158, 11)
        Me.lblCrossJoin.TabIndex = 12
        Me.lblCrossJoin.Text = "(include all records from both queries)"
        '
        'lblInnerJoin
        '
        Me.lblInnerJoin.AutoSize = True
        Me.lblInnerJoin.BackColor = System.Drawing.Color.White
        Me.lblInnerJoin.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInnerJoin.ForeColor = System.Drawing.Color.Gray
        Me.lblInnerJoin.Location = New System.Drawing.Point(288, 316)
        Me.lblInnerJoin.Name = "lblInnerJoin"
        Me.lblInnerJoin.Size = New System.Drawing.Size(52, 11)
        Me.lblInnerJoin.TabIndex = 13
        Me.lblInnerJoin.Text = "lblInnerJoin"
        '
        'lblLeftOuter
        '
        Me.lblLeftOuter.Appearance.BackColor = System.Drawing.Color.White
        Me.lblLeftOuter.Appearance.BackColor2 = System.Drawing.Color.White
        Me.lblLeftOuter.Appearance.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeftOuter.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblLeftOuter.Appearance.Options.UseBackColor = True
        Me.lblLeftOuter.Appearance.Options.UseFont = True
        Me.lblLeftOuter.Appearance.Options.UseForeColor = True
        Me.lblLeftOuter.Appearance.Options.UseTextOptions = True
        Me.lblLeftOuter.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblLeftOuter.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblLeftOuter.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLeftOuter.Location = New System.Drawing.Point(290, 288)
        Me.lblLeftOuter.Name = "lblLeftOuter"
        Me.lblLeftOuter.Size = New System.Drawing.Size(328, 25)
        Me.lblLeftOuter.TabIndex = 14
        Me.lblLeftOuter.Text = "lblLeftOuter"
        '
        'DatasetJoinsDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 386)
        Me.Controls.Add(Me.lblInnerJoin)
        Me.Controls.Add(Me.lblLeftOuter)
        Me.Controls.Add(Me.lblCrossJoin)
        Me.Controls.Add(Me.rdoJoinType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.JoinGrid)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DatasetJoinsDesigner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Joins"
        CType(Me.JoinGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoJoinType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents JoinGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAdvanced As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoJoinType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblCrossJoin As System.Windows.Forms.Label
    Friend WithEvents lblInnerJoin As System.Windows.Forms.Label
    Friend WithEvents lblLeftOuter As DevExpress.XtraEditors.LabelControl
End Class
