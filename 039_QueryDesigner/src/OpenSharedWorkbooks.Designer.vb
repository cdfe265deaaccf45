<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenSharedWorkbooks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpenSharedWorkbooks))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        ToolTipItem1 = New DevExpress.Utils.ToolTipItem
        Me.FilesTree = New DevExpress.XtraTreeList.TreeList
        Me.cFolders = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOpen = New DevExpress.XtraEditors.SimpleButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'FilesTree
        '
        Me.FilesTree.AllowDrop = True
        Me.FilesTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFolders})
        Me.FilesTree.Location = New System.Drawing.Point(12, 63)
        Me.FilesTree.Name = "FilesTree"
        Me.FilesTree.OptionsBehavior.Editable = False
        Me.FilesTree.OptionsBehavior.ImmediateEditor = False
        Me.FilesTree.OptionsMenu.EnableColumnMenu = False
        Me.FilesTree.OptionsMenu.EnableFooterMenu = False
        Me.FilesTree.OptionsSelection.InvertSelection = True
        Me.FilesTree.OptionsView.ShowHorzLines = False
        Me.FilesTree.OptionsView.ShowIndicator = False
        Me.FilesTree.OptionsView.ShowVertLines = False
        Me.FilesTree.Size = New System.Drawing.Size(447, 306)
        Me.FilesTree.StateImageList = Me.ImageList16
        Me.FilesTree.TabIndex = 40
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
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ImageList16.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ImageList16.Images.SetKeyName(2, "OlapReportIcon16.gif")
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(384, 380)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Cancel"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(303, 380)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen.TabIndex = 38
        Me.btnOpen.Text = "Open"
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
        Me.Panel2.Size = New System.Drawing.Size(469, 51)
        Me.Panel2.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(59, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Select a shared workbook to open"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(56, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(185, 19)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Open Shared Workbooks"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 32)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(429, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Open Shared Workbooks"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Other users in the system can Share workbooks with you.  Once a user has shared h" & _
            "is/her workbook, you can select it from here, open it, and interact with it. "
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'OpenSharedWorkbooks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 413)
        Me.Controls.Add(Me.FilesTree)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OpenSharedWorkbooks"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open"
        CType(Me.FilesTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FilesTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cFolders As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOpen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
End Class
