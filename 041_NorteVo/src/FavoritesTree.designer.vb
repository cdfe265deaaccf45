<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FavoritesTree
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FavoritesTree))
        Me.FavTree = New DevExpress.XtraTreeList.TreeList
        Me.FavColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.CommentColumn = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRefreshTree = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuNewFolder = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.FavTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FavTree
        '
        Me.FavTree.AllowDrop = True
        Me.FavTree.Appearance.FocusedCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.FocusedCell.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.FocusedCell.ForeColor = System.Drawing.Color.Black
        Me.FavTree.Appearance.FocusedCell.Options.UseBackColor = True
        Me.FavTree.Appearance.FocusedCell.Options.UseForeColor = True
        Me.FavTree.Appearance.FocusedRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.FocusedRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.FavTree.Appearance.FocusedRow.Options.UseBackColor = True
        Me.FavTree.Appearance.FocusedRow.Options.UseForeColor = True
        Me.FavTree.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.Black
        Me.FavTree.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.FavTree.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.FavTree.Appearance.SelectedRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.FavTree.Appearance.SelectedRow.ForeColor = System.Drawing.Color.Black
        Me.FavTree.Appearance.SelectedRow.Options.UseBackColor = True
        Me.FavTree.Appearance.SelectedRow.Options.UseForeColor = True
        Me.FavTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.FavColumn, Me.CommentColumn})
        Me.FavTree.ContextMenuStrip = Me.ContextMenuStrip1
        Me.FavTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FavTree.Location = New System.Drawing.Point(0, 0)
        Me.FavTree.Name = "FavTree"
        Me.FavTree.OptionsBehavior.DragNodes = True
        Me.FavTree.OptionsBehavior.Editable = False
        Me.FavTree.OptionsBehavior.ImmediateEditor = False
        Me.FavTree.OptionsMenu.EnableColumnMenu = False
        Me.FavTree.OptionsMenu.EnableFooterMenu = False
        Me.FavTree.OptionsView.ShowFocusedFrame = False
        Me.FavTree.OptionsView.ShowHorzLines = False
        Me.FavTree.OptionsView.ShowIndicator = False
        Me.FavTree.OptionsView.ShowVertLines = False
        Me.FavTree.Size = New System.Drawing.Size(504, 241)
        Me.FavTree.StateImageList = Me.ImageList1
        Me.FavTree.TabIndex = 0
        '
        'FavColumn
        '
        Me.FavColumn.Caption = "Favorites"
        Me.FavColumn.FieldName = "Favorites"
        Me.FavColumn.MinWidth = 41
        Me.FavColumn.Name = "FavColumn"
        Me.FavColumn.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.FavColumn.Visible = True
        Me.FavColumn.VisibleIndex = 0
        Me.FavColumn.Width = 182
        '
        'CommentColumn
        '
        Me.CommentColumn.Caption = "Comments"
        Me.CommentColumn.FieldName = "Comments"
        Me.CommentColumn.Name = "CommentColumn"
        Me.CommentColumn.Visible = True
        Me.CommentColumn.VisibleIndex = 1
        Me.CommentColumn.Width = 341
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefreshTree, Me.ToolStripMenuItem2, Me.mnuNewFolder, Me.mnuOpen, Me.mnuEdit, Me.mnuRename, Me.ToolStripMenuItem1, Me.mnuRemove})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(164, 170)
        '
        'mnuRefreshTree
        '
        Me.mnuRefreshTree.Name = "mnuRefreshTree"
        Me.mnuRefreshTree.Size = New System.Drawing.Size(163, 22)
        Me.mnuRefreshTree.Text = "Refresh Favorites"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 6)
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(163, 22)
        Me.mnuOpen.Text = "Open"
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(163, 22)
        Me.mnuEdit.Text = "Edit"
        '
        'mnuRename
        '
        Me.mnuRename.Name = "mnuRename"
        Me.mnuRename.Size = New System.Drawing.Size(163, 22)
        Me.mnuRename.Text = "Rename"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(160, 6)
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(163, 22)
        Me.mnuRemove.Text = "Remove"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "folder24.gif")
        Me.ImageList1.Images.SetKeyName(1, "OlapReportIcon24.gif")
        Me.ImageList1.Images.SetKeyName(2, "OpenSharedWorkbookIcon24.gif")
        '
        'mnuNewFolder
        '
        Me.mnuNewFolder.Name = "mnuNewFolder"
        Me.mnuNewFolder.Size = New System.Drawing.Size(163, 22)
        Me.mnuNewFolder.Text = "New Folder"
        '
        'FavoritesTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FavTree)
        Me.Name = "FavoritesTree"
        Me.Size = New System.Drawing.Size(504, 241)
        CType(Me.FavTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FavTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FavColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CommentColumn As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mnuRefreshTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewFolder As System.Windows.Forms.ToolStripMenuItem

End Class
