<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSUpdater
    Inherits DevExpress.XtraEditors.XtraUserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSUpdater))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.tpOptions = New DevExpress.XtraTab.XtraTabPage()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.DefsTree = New DevExpress.XtraTreeList.TreeList()
        Me.Reports = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tpSpreadsheets = New DevExpress.XtraTab.XtraTabPage()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.Tabs = New DevExpress.XtraTab.XtraTabControl()
        Me.btnAddDependentSpreadsheet = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddUpdateSpreadsheet = New DevExpress.XtraEditors.SimpleButton()
        Me.FillerPanel = New System.Windows.Forms.Panel()
        Me.MenuImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnRunNow = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUpdateCellValues = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSpreadsheets.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabs.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tpOptions
        '
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.PageVisible = False
        Me.tpOptions.Size = New System.Drawing.Size(504, 252)
        Me.tpOptions.Text = "Options"
        '
        'lblStatus
        '
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.Location = New System.Drawing.Point(123, 4)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(430, 20)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "{status}"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Location = New System.Drawing.Point(7, 5)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Size = New System.Drawing.Size(111, 18)
        Me.ProgressBarControl1.TabIndex = 0
        '
        'DefsTree
        '
        Me.DefsTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.White
        Me.DefsTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.SteelBlue
        Me.DefsTree.Appearance.FocusedCell.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DefsTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.DefsTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.White
        Me.DefsTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.DefsTree.Appearance.FocusedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DefsTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.DefsTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.White
        Me.DefsTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.DefsTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.DefsTree.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DefsTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.DefsTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.DefsTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.White
        Me.DefsTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.SteelBlue
        Me.DefsTree.Appearance.SelectedRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.DefsTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.DefsTree.Appearance.TreeLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DefsTree.Appearance.TreeLine.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.DefsTree.Appearance.TreeLine.Options.UseBackColor = True
        Me.DefsTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Reports})
        Me.DefsTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefsTree.Location = New System.Drawing.Point(0, 0)
        Me.DefsTree.Name = "DefsTree"
        Me.DefsTree.OptionsBehavior.Editable = False
        Me.DefsTree.OptionsBehavior.ImmediateEditor = False
        Me.DefsTree.OptionsBehavior.KeepSelectedOnClick = False
        Me.DefsTree.OptionsBehavior.PopulateServiceColumns = True
        Me.DefsTree.OptionsBehavior.ResizeNodes = False
        Me.DefsTree.OptionsBehavior.ShowToolTips = False
        Me.DefsTree.OptionsBehavior.UseTabKey = True
        Me.DefsTree.OptionsMenu.EnableColumnMenu = False
        Me.DefsTree.OptionsMenu.EnableFooterMenu = False
        Me.DefsTree.OptionsView.ShowHorzLines = False
        Me.DefsTree.OptionsView.ShowIndicator = False
        Me.DefsTree.OptionsView.ShowVertLines = False
        Me.DefsTree.Size = New System.Drawing.Size(504, 225)
        Me.DefsTree.StateImageList = Me.TreeImages
        Me.DefsTree.TabIndex = 4
        Me.DefsTree.TreeLevelWidth = 15
        '
        'Reports
        '
        Me.Reports.FieldName = "Email Template"
        Me.Reports.MinWidth = 38
        Me.Reports.Name = "Reports"
        Me.Reports.OptionsColumn.AllowEdit = False
        Me.Reports.OptionsColumn.AllowMove = False
        Me.Reports.OptionsColumn.AllowSort = False
        Me.Reports.OptionsColumn.ReadOnly = True
        Me.Reports.Visible = True
        Me.Reports.VisibleIndex = 0
        Me.Reports.Width = 92
        '
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImages.Images.SetKeyName(0, "AddUpdateSpreadsheetTree16.gif")
        Me.TreeImages.Images.SetKeyName(1, "AddDependentSSTree16.gif")
        '
        'tpSpreadsheets
        '
        Me.tpSpreadsheets.Controls.Add(Me.DefsTree)
        Me.tpSpreadsheets.Controls.Add(Me.FooterPanel)
        Me.tpSpreadsheets.Name = "tpSpreadsheets"
        Me.tpSpreadsheets.Size = New System.Drawing.Size(504, 252)
        Me.tpSpreadsheets.Text = "Spreadsheets"
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.lblStatus)
        Me.FooterPanel.Controls.Add(Me.ProgressBarControl1)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 225)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Size = New System.Drawing.Size(504, 27)
        Me.FooterPanel.TabIndex = 6
        '
        'Tabs
        '
        Me.Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabs.Location = New System.Drawing.Point(55, 5)
        Me.Tabs.Name = "Tabs"
        Me.Tabs.SelectedTabPage = Me.tpSpreadsheets
        Me.Tabs.Size = New System.Drawing.Size(513, 283)
        Me.Tabs.TabIndex = 1
        Me.Tabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpSpreadsheets, Me.tpOptions})
        '
        'btnAddDependentSpreadsheet
        '
        Me.btnAddDependentSpreadsheet.Image = CType(resources.GetObject("btnAddDependentSpreadsheet.Image"), System.Drawing.Image)
        Me.btnAddDependentSpreadsheet.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnAddDependentSpreadsheet.Location = New System.Drawing.Point(5, 47)
        Me.btnAddDependentSpreadsheet.Name = "btnAddDependentSpreadsheet"
        Me.btnAddDependentSpreadsheet.Size = New System.Drawing.Size(45, 35)
        ToolTipTitleItem1.Text = "Add Linked Spreadsheet Dependency"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.btnAddDependentSpreadsheet.SuperTip = SuperToolTip1
        Me.btnAddDependentSpreadsheet.TabIndex = 1
        '
        'btnAddUpdateSpreadsheet
        '
        Me.btnAddUpdateSpreadsheet.Image = CType(resources.GetObject("btnAddUpdateSpreadsheet.Image"), System.Drawing.Image)
        Me.btnAddUpdateSpreadsheet.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnAddUpdateSpreadsheet.Location = New System.Drawing.Point(5, 6)
        Me.btnAddUpdateSpreadsheet.Name = "btnAddUpdateSpreadsheet"
        Me.btnAddUpdateSpreadsheet.Size = New System.Drawing.Size(45, 35)
        ToolTipTitleItem2.Text = "Add Spreadsheet to Update"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Adds a spreadsheet to open, recalculate, and save."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.btnAddUpdateSpreadsheet.SuperTip = SuperToolTip2
        Me.btnAddUpdateSpreadsheet.TabIndex = 0
        '
        'FillerPanel
        '
        Me.FillerPanel.BackColor = System.Drawing.Color.Transparent
        Me.FillerPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.FillerPanel.Location = New System.Drawing.Point(0, 0)
        Me.FillerPanel.Name = "FillerPanel"
        Me.FillerPanel.Size = New System.Drawing.Size(568, 5)
        Me.FillerPanel.TabIndex = 3
        '
        'MenuImages
        '
        Me.MenuImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.MenuImages.ImageSize = New System.Drawing.Size(24, 24)
        Me.MenuImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnUpdateCellValues)
        Me.Panel1.Controls.Add(Me.btnRunNow)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnAddDependentSpreadsheet)
        Me.Panel1.Controls.Add(Me.btnAddUpdateSpreadsheet)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(55, 283)
        Me.Panel1.TabIndex = 4
        '
        'btnRunNow
        '
        Me.btnRunNow.Image = CType(resources.GetObject("btnRunNow.Image"), System.Drawing.Image)
        Me.btnRunNow.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnRunNow.Location = New System.Drawing.Point(5, 197)
        Me.btnRunNow.Name = "btnRunNow"
        Me.btnRunNow.Size = New System.Drawing.Size(45, 35)
        ToolTipTitleItem3.Text = "Update now"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Updates the spreadsheets now.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This function will Open th" & _
            "e spreadsheet(s) and it's dependencies, recalculate it and save it back to the o" & _
            "riginal file. "
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.btnRunNow.SuperTip = SuperToolTip3
        Me.btnRunNow.TabIndex = 3
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnDelete.Location = New System.Drawing.Point(5, 88)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(45, 35)
        ToolTipTitleItem4.Text = "Delete the selected file"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Deletes the selected file from the list"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.btnDelete.SuperTip = SuperToolTip4
        Me.btnDelete.TabIndex = 2
        '
        'btnUpdateCellValues
        '
        Me.btnUpdateCellValues.Image = CType(resources.GetObject("btnUpdateCellValues.Image"), System.Drawing.Image)
        Me.btnUpdateCellValues.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnUpdateCellValues.Location = New System.Drawing.Point(5, 137)
        Me.btnUpdateCellValues.Name = "btnUpdateCellValues"
        Me.btnUpdateCellValues.Size = New System.Drawing.Size(45, 43)
        ToolTipTitleItem5.Text = "Update specific cell values"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = resources.GetString("ToolTipItem3.Text")
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.btnUpdateCellValues.SuperTip = SuperToolTip5
        Me.btnUpdateCellValues.TabIndex = 4
        '
        'SSUpdater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tabs)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.FillerPanel)
        Me.Name = "SSUpdater"
        Me.Size = New System.Drawing.Size(568, 288)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSpreadsheets.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        CType(Me.Tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabs.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tpOptions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents DefsTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Reports As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tpSpreadsheets As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents Tabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents FillerPanel As System.Windows.Forms.Panel
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
    Friend WithEvents MenuImages As System.Windows.Forms.ImageList
    Friend WithEvents btnAddUpdateSpreadsheet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddDependentSpreadsheet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRunNow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUpdateCellValues As DevExpress.XtraEditors.SimpleButton

End Class
