<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenSharedObject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpenSharedObject))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.lblHeader2 = New System.Windows.Forms.Label
        Me.lblHeader1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FilesTree = New DevExpress.XtraTreeList.TreeList
        Me.cFolders = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.cKeyValue = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.WorkbookImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOpen = New DevExpress.XtraEditors.SimpleButton
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.ExcelAddInDatasetImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHeader2
        '
        Me.lblHeader2.AutoSize = True
        Me.lblHeader2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader2.Location = New System.Drawing.Point(59, 30)
        Me.lblHeader2.Name = "lblHeader2"
        Me.lblHeader2.Size = New System.Drawing.Size(170, 13)
        Me.lblHeader2.TabIndex = 21
        Me.lblHeader2.Text = "Select a shared workbook to open"
        '
        'lblHeader1
        '
        Me.lblHeader1.AutoSize = True
        Me.lblHeader1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader1.Location = New System.Drawing.Point(56, 8)
        Me.lblHeader1.Name = "lblHeader1"
        Me.lblHeader1.Size = New System.Drawing.Size(185, 19)
        Me.lblHeader1.TabIndex = 20
        Me.lblHeader1.Text = "Open Shared Workbooks"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 32)
        Me.Panel1.TabIndex = 1
        '
        'FilesTree
        '
        Me.FilesTree.AllowDrop = True
        Me.FilesTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFolders, Me.cKeyValue})
        Me.FilesTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilesTree.Location = New System.Drawing.Point(10, 63)
        Me.FilesTree.Name = "FilesTree"
        Me.FilesTree.OptionsBehavior.Editable = False
        Me.FilesTree.OptionsBehavior.ImmediateEditor = False
        Me.FilesTree.OptionsMenu.EnableColumnMenu = False
        Me.FilesTree.OptionsMenu.EnableFooterMenu = False
        Me.FilesTree.OptionsSelection.InvertSelection = True
        Me.FilesTree.OptionsView.ShowHorzLines = False
        Me.FilesTree.OptionsView.ShowIndicator = False
        Me.FilesTree.OptionsView.ShowVertLines = False
        Me.FilesTree.Size = New System.Drawing.Size(491, 322)
        Me.FilesTree.StateImageList = Me.WorkbookImageList
        Me.FilesTree.TabIndex = 44
        '
        'cFolders
        '
        Me.cFolders.Caption = "Folders"
        Me.cFolders.FieldName = "Folders"
        Me.cFolders.MinWidth = 43
        Me.cFolders.Name = "cFolders"
        Me.cFolders.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.cFolders.Visible = True
        Me.cFolders.VisibleIndex = 0
        '
        'cKeyValue
        '
        Me.cKeyValue.FieldName = "KeyValue"
        Me.cKeyValue.Name = "cKeyValue"
        Me.cKeyValue.OptionsColumn.AllowEdit = False
        Me.cKeyValue.OptionsColumn.AllowMove = False
        Me.cKeyValue.OptionsColumn.AllowSort = False
        Me.cKeyValue.OptionsColumn.ReadOnly = True
        Me.cKeyValue.OptionsColumn.ShowInCustomizationForm = False
        '
        'WorkbookImageList
        '
        Me.WorkbookImageList.ImageStream = CType(resources.GetObject("WorkbookImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.WorkbookImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.WorkbookImageList.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.WorkbookImageList.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.WorkbookImageList.Images.SetKeyName(2, "OlapReportIcon16.gif")
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Open Shared"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Other users in the system can Share workbooks and queries with you.  Once a user" & _
            " has shared his/her work, you can select it from here, open it, and interact wit" & _
            "h it."
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "BlueSky"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(4, 8)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 42
        Me.btnOpen.Text = "Open"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(85, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 43
        Me.btnCancel.Text = "Cancel"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Panel8)
        Me.Panel2.Controls.Add(Me.lblHeader2)
        Me.Panel2.Controls.Add(Me.lblHeader1)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(511, 51)
        Me.Panel2.TabIndex = 41
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(463, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(48, 51)
        Me.Panel8.TabIndex = 22
        '
        'ExcelAddInDatasetImageList
        '
        Me.ExcelAddInDatasetImageList.ImageStream = CType(resources.GetObject("ExcelAddInDatasetImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ExcelAddInDatasetImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ExcelAddInDatasetImageList.Images.SetKeyName(2, "ExcelAddInDatasetIcon16.gif")
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 385)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(511, 38)
        Me.Panel3.TabIndex = 45
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnOpen)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(341, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(170, 38)
        Me.Panel4.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 51)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(10, 334)
        Me.Panel5.TabIndex = 46
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(501, 51)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(10, 334)
        Me.Panel6.TabIndex = 47
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(10, 51)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(491, 12)
        Me.Panel7.TabIndex = 48
        '
        'OpenSharedObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 423)
        Me.Controls.Add(Me.FilesTree)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenSharedObject"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open Shared "
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader2 As System.Windows.Forms.Label
    Friend WithEvents lblHeader1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FilesTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cFolders As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents WorkbookImageList As System.Windows.Forms.ImageList
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnOpen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cKeyValue As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ExcelAddInDatasetImageList As System.Windows.Forms.ImageList
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
End Class
