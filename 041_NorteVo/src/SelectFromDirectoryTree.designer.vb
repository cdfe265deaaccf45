<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectFromDirectoryTree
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectFromDirectoryTree))
        Me.DirTree = New DevExpress.XtraTreeList.TreeList()
        Me.cFolders = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DirTree
        '
        Me.DirTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cFolders})
        Me.DirTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DirTree.Location = New System.Drawing.Point(0, 0)
        Me.DirTree.Name = "DirTree"
        Me.DirTree.OptionsBehavior.Editable = False
        Me.DirTree.OptionsBehavior.ImmediateEditor = False
        Me.DirTree.OptionsMenu.EnableColumnMenu = False
        Me.DirTree.OptionsMenu.EnableFooterMenu = False
        Me.DirTree.OptionsSelection.InvertSelection = True
        Me.DirTree.OptionsView.ShowColumns = False
        Me.DirTree.OptionsView.ShowHorzLines = False
        Me.DirTree.OptionsView.ShowIndicator = False
        Me.DirTree.OptionsView.ShowVertLines = False
        Me.DirTree.Size = New System.Drawing.Size(215, 319)
        Me.DirTree.StateImageList = Me.ImageList16
        Me.DirTree.TabIndex = 8
        '
        'cFolders
        '
        Me.cFolders.Caption = "Folders"
        Me.cFolders.FieldName = "Folders"
        Me.cFolders.MinWidth = 43
        Me.cFolders.Name = "cFolders"
        Me.cFolders.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.cFolders.VisibleIndex = 0
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "TreeFolderClosed.gif")
        Me.ImageList16.Images.SetKeyName(1, "TreeFolderOpen.gif")
        Me.ImageList16.Images.SetKeyName(2, "WorldIcon16.gif")
        Me.ImageList16.Images.SetKeyName(3, "QueryIcon16.gif")
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "TreeFolderClosed32.gif")
        Me.ImageList32.Images.SetKeyName(1, "TreeFolderOpen32.gif")
        Me.ImageList32.Images.SetKeyName(2, "WorldIcon32.gif")
        Me.ImageList32.Images.SetKeyName(3, "QueryIcon32.gif")
        '
        'SelectFromDirectoryTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(215, 319)
        Me.Controls.Add(Me.DirTree)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectFromDirectoryTree"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Folders"
        CType(Me.DirTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DirTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cFolders As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList
End Class
