<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchJobs
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchJobs))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdoContains = New System.Windows.Forms.RadioButton
        Me.rdoExactMatch = New System.Windows.Forms.RadioButton
        Me.llSearch = New System.Windows.Forms.LinkLabel
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.txtSearchText = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.llPrint = New System.Windows.Forms.LinkLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cboAppDomains = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.llExportToExcel = New System.Windows.Forms.LinkLabel
        Me.llClose = New System.Windows.Forms.LinkLabel
        Me.SearchGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.SearchGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.rdoContains)
        Me.Panel3.Controls.Add(Me.rdoExactMatch)
        Me.Panel3.Controls.Add(Me.llSearch)
        Me.Panel3.Controls.Add(Me.chkCaseSensitive)
        Me.Panel3.Controls.Add(Me.txtSearchText)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.llPrint)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(792, 106)
        Me.Panel3.TabIndex = 17
        '
        'rdoContains
        '
        Me.rdoContains.AutoSize = True
        Me.rdoContains.Checked = True
        Me.rdoContains.Location = New System.Drawing.Point(353, 81)
        Me.rdoContains.Name = "rdoContains"
        Me.rdoContains.Size = New System.Drawing.Size(66, 17)
        Me.rdoContains.TabIndex = 3
        Me.rdoContains.TabStop = True
        Me.rdoContains.Text = "Contains"
        Me.rdoContains.UseVisualStyleBackColor = True
        '
        'rdoExactMatch
        '
        Me.rdoExactMatch.AutoSize = True
        Me.rdoExactMatch.Location = New System.Drawing.Point(256, 81)
        Me.rdoExactMatch.Name = "rdoExactMatch"
        Me.rdoExactMatch.Size = New System.Drawing.Size(85, 17)
        Me.rdoExactMatch.TabIndex = 2
        Me.rdoExactMatch.Text = "Exact Match"
        Me.rdoExactMatch.UseVisualStyleBackColor = True
        '
        'llSearch
        '
        Me.llSearch.AutoSize = True
        Me.llSearch.Location = New System.Drawing.Point(425, 62)
        Me.llSearch.Name = "llSearch"
        Me.llSearch.Size = New System.Drawing.Size(41, 13)
        Me.llSearch.TabIndex = 4
        Me.llSearch.TabStop = True
        Me.llSearch.Text = "Search"
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.AutoSize = True
        Me.chkCaseSensitive.Location = New System.Drawing.Point(144, 81)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.Size = New System.Drawing.Size(94, 17)
        Me.chkCaseSensitive.TabIndex = 1
        Me.chkCaseSensitive.Text = "Case sensitive"
        Me.chkCaseSensitive.UseVisualStyleBackColor = True
        '
        'txtSearchText
        '
        Me.txtSearchText.Location = New System.Drawing.Point(144, 55)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(275, 20)
        Me.txtSearchText.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Search Text: "
        '
        'llPrint
        '
        Me.llPrint.AutoSize = True
        Me.llPrint.Location = New System.Drawing.Point(491, 62)
        Me.llPrint.Name = "llPrint"
        Me.llPrint.Size = New System.Drawing.Size(28, 13)
        Me.llPrint.TabIndex = 5
        Me.llPrint.TabStop = True
        Me.llPrint.Text = "Print"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboAppDomains)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(553, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(235, 102)
        Me.Panel1.TabIndex = 7
        '
        'cboAppDomains
        '
        Me.cboAppDomains.FormattingEnabled = True
        Me.cboAppDomains.Location = New System.Drawing.Point(7, 55)
        Me.cboAppDomains.Name = "cboAppDomains"
        Me.cboAppDomains.Size = New System.Drawing.Size(218, 21)
        Me.cboAppDomains.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Search in:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(356, 37)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Enter a search string to look for in the jobs.  For instance: find all jobs that " & _
            "reference a particular database table or server name..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Search Jobs"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 102)
        Me.Label3.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 534)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 28)
        Me.Panel2.TabIndex = 18
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.llExportToExcel)
        Me.Panel4.Controls.Add(Me.llClose)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(612, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(180, 28)
        Me.Panel4.TabIndex = 14
        '
        'llExportToExcel
        '
        Me.llExportToExcel.AutoSize = True
        Me.llExportToExcel.Location = New System.Drawing.Point(12, 8)
        Me.llExportToExcel.Name = "llExportToExcel"
        Me.llExportToExcel.Size = New System.Drawing.Size(78, 13)
        Me.llExportToExcel.TabIndex = 9
        Me.llExportToExcel.TabStop = True
        Me.llExportToExcel.Text = "Export to Excel"
        '
        'llClose
        '
        Me.llClose.AutoSize = True
        Me.llClose.Location = New System.Drawing.Point(122, 8)
        Me.llClose.Name = "llClose"
        Me.llClose.Size = New System.Drawing.Size(33, 13)
        Me.llClose.TabIndex = 8
        Me.llClose.TabStop = True
        Me.llClose.Text = "Close"
        '
        'SearchGrid
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SearchGrid.DisplayLayout.Appearance = Appearance1
        Me.SearchGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SearchGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.SearchGrid.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SearchGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.SearchGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SearchGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.SearchGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.SearchGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SearchGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.SearchGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.SearchGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.SearchGrid.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.SearchGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SearchGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.SearchGrid.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SearchGrid.DisplayLayout.Override.CellAppearance = Appearance8
        Me.SearchGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.SearchGrid.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.SearchGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.SearchGrid.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.SearchGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SearchGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.SearchGrid.DisplayLayout.Override.RowAppearance = Appearance11
        Me.SearchGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.SearchGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SearchGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SearchGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SearchGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchGrid.Location = New System.Drawing.Point(0, 106)
        Me.SearchGrid.Name = "SearchGrid"
        Me.SearchGrid.Size = New System.Drawing.Size(792, 428)
        Me.SearchGrid.TabIndex = 7
        Me.SearchGrid.Text = "UltraGrid1"
        Me.SearchGrid.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'SearchJobs
        '
        Me.AcceptButton = Me.llSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 562)
        Me.Controls.Add(Me.SearchGrid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SearchJobs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search Jobs"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.SearchGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents txtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents llPrint As System.Windows.Forms.LinkLabel
    Friend WithEvents cboAppDomains As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SearchGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents llSearch As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents llClose As System.Windows.Forms.LinkLabel
    Friend WithEvents rdoContains As System.Windows.Forms.RadioButton
    Friend WithEvents rdoExactMatch As System.Windows.Forms.RadioButton
    Friend WithEvents llExportToExcel As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
End Class
