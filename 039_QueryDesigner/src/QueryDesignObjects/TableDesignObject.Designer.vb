Namespace QueryDesignObjects
Partial Class TableDesignObject
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TopSizer As System.Windows.Forms.Panel
    Friend WithEvents LeftSizer As System.Windows.Forms.Panel
    Friend WithEvents BottomSizer As System.Windows.Forms.Panel
    Friend WithEvents RightSizer As System.Windows.Forms.Panel
    Friend WithEvents HeaderBase As System.Windows.Forms.Panel
    Friend WithEvents Header As System.Windows.Forms.Panel
    Friend WithEvents BottomLeftResizer As System.Windows.Forms.Panel
    Friend WithEvents BottomRightResizer As System.Windows.Forms.Panel
    Friend WithEvents TopLeftResizer As System.Windows.Forms.Panel
    Friend WithEvents TopRightResizer As System.Windows.Forms.Panel
    Friend WithEvents lbFields As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XSmallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XLargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SyncronizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbFields = New System.Windows.Forms.ListBox()
        Me.HeaderBase = New System.Windows.Forms.Panel()
        Me.Header = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XSmallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XLargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SyncronizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightSizer = New System.Windows.Forms.Panel()
        Me.BottomSizer = New System.Windows.Forms.Panel()
        Me.BottomRightResizer = New System.Windows.Forms.Panel()
        Me.LeftSizer = New System.Windows.Forms.Panel()
        Me.BottomLeftResizer = New System.Windows.Forms.Panel()
        Me.TopSizer = New System.Windows.Forms.Panel()
        Me.TopRightResizer = New System.Windows.Forms.Panel()
        Me.TopLeftResizer = New System.Windows.Forms.Panel()
        Me.Panel3.SuspendLayout()
        Me.HeaderBase.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.BottomSizer.SuspendLayout()
        Me.LeftSizer.SuspendLayout()
        Me.TopSizer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.lbFields)
        Me.Panel3.Controls.Add(Me.HeaderBase)
        Me.Panel3.Controls.Add(Me.RightSizer)
        Me.Panel3.Controls.Add(Me.BottomSizer)
        Me.Panel3.Controls.Add(Me.LeftSizer)
        Me.Panel3.Controls.Add(Me.TopSizer)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(152, 216)
        Me.Panel3.TabIndex = 2
        '
        'lbFields
        '
        Me.lbFields.AllowDrop = True
        Me.lbFields.BackColor = System.Drawing.Color.White
        Me.lbFields.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbFields.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbFields.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFields.ForeColor = System.Drawing.Color.Black
        Me.lbFields.ItemHeight = 12
        Me.lbFields.Location = New System.Drawing.Point(6, 31)
        Me.lbFields.Name = "lbFields"
        Me.lbFields.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbFields.Size = New System.Drawing.Size(140, 168)
        Me.lbFields.TabIndex = 9
        '
        'HeaderBase
        '
        Me.HeaderBase.BackColor = System.Drawing.Color.Transparent
        Me.HeaderBase.Controls.Add(Me.Header)
        Me.HeaderBase.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderBase.Location = New System.Drawing.Point(6, 6)
        Me.HeaderBase.Name = "HeaderBase"
        Me.HeaderBase.Size = New System.Drawing.Size(140, 25)
        Me.HeaderBase.TabIndex = 4
        '
        'Header
        '
        Me.Header.BackColor = System.Drawing.Color.Transparent
        Me.Header.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Header.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(140, 25)
        Me.Header.TabIndex = 2
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColorToolStripMenuItem, Me.FontSizeToolStripMenuItem, Me.ToolStripMenuItem1, Me.SyncronizeToolStripMenuItem, Me.ToolStripMenuItem2, Me.RemoveTableToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(239, 104)
        '
        'ColorToolStripMenuItem
        '
        Me.ColorToolStripMenuItem.Name = "ColorToolStripMenuItem"
        Me.ColorToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ColorToolStripMenuItem.Text = "Color"
        '
        'FontSizeToolStripMenuItem
        '
        Me.FontSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XSmallToolStripMenuItem, Me.SmallToolStripMenuItem, Me.MediumToolStripMenuItem, Me.LargeToolStripMenuItem, Me.XLargeToolStripMenuItem})
        Me.FontSizeToolStripMenuItem.Name = "FontSizeToolStripMenuItem"
        Me.FontSizeToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.FontSizeToolStripMenuItem.Text = "Font Size"
        '
        'XSmallToolStripMenuItem
        '
        Me.XSmallToolStripMenuItem.Name = "XSmallToolStripMenuItem"
        Me.XSmallToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.XSmallToolStripMenuItem.Text = "xSmall"
        '
        'SmallToolStripMenuItem
        '
        Me.SmallToolStripMenuItem.Name = "SmallToolStripMenuItem"
        Me.SmallToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.SmallToolStripMenuItem.Text = "Small"
        '
        'MediumToolStripMenuItem
        '
        Me.MediumToolStripMenuItem.Name = "MediumToolStripMenuItem"
        Me.MediumToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.MediumToolStripMenuItem.Text = "Medium"
        '
        'LargeToolStripMenuItem
        '
        Me.LargeToolStripMenuItem.Name = "LargeToolStripMenuItem"
        Me.LargeToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.LargeToolStripMenuItem.Text = "Large"
        '
        'XLargeToolStripMenuItem
        '
        Me.XLargeToolStripMenuItem.Name = "XLargeToolStripMenuItem"
        Me.XLargeToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.XLargeToolStripMenuItem.Text = "xLarge"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(235, 6)
        '
        'SyncronizeToolStripMenuItem
        '
        Me.SyncronizeToolStripMenuItem.Name = "SyncronizeToolStripMenuItem"
        Me.SyncronizeToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.SyncronizeToolStripMenuItem.Text = "Syncronize from database"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(235, 6)
        '
        'RemoveTableToolStripMenuItem
        '
        Me.RemoveTableToolStripMenuItem.Name = "RemoveTableToolStripMenuItem"
        Me.RemoveTableToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.RemoveTableToolStripMenuItem.Text = "Remove Table"
        '
        'RightSizer
        '
        Me.RightSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.RightSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.RightSizer.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightSizer.Location = New System.Drawing.Point(146, 6)
        Me.RightSizer.Name = "RightSizer"
        Me.RightSizer.Size = New System.Drawing.Size(6, 204)
        Me.RightSizer.TabIndex = 3
        '
        'BottomSizer
        '
        Me.BottomSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.BottomSizer.Controls.Add(Me.BottomRightResizer)
        Me.BottomSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.BottomSizer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomSizer.Location = New System.Drawing.Point(6, 210)
        Me.BottomSizer.Name = "BottomSizer"
        Me.BottomSizer.Size = New System.Drawing.Size(146, 6)
        Me.BottomSizer.TabIndex = 2
        '
        'BottomRightResizer
        '
        Me.BottomRightResizer.BackColor = System.Drawing.Color.White
        Me.BottomRightResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomRightResizer.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.BottomRightResizer.Dock = System.Windows.Forms.DockStyle.Right
        Me.BottomRightResizer.Location = New System.Drawing.Point(140, 0)
        Me.BottomRightResizer.Name = "BottomRightResizer"
        Me.BottomRightResizer.Size = New System.Drawing.Size(6, 6)
        Me.BottomRightResizer.TabIndex = 0
        '
        'LeftSizer
        '
        Me.LeftSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LeftSizer.Controls.Add(Me.BottomLeftResizer)
        Me.LeftSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.LeftSizer.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftSizer.Location = New System.Drawing.Point(0, 6)
        Me.LeftSizer.Name = "LeftSizer"
        Me.LeftSizer.Size = New System.Drawing.Size(6, 210)
        Me.LeftSizer.TabIndex = 1
        '
        'BottomLeftResizer
        '
        Me.BottomLeftResizer.BackColor = System.Drawing.Color.White
        Me.BottomLeftResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BottomLeftResizer.Cursor = System.Windows.Forms.Cursors.SizeNESW
        Me.BottomLeftResizer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLeftResizer.Location = New System.Drawing.Point(0, 204)
        Me.BottomLeftResizer.Name = "BottomLeftResizer"
        Me.BottomLeftResizer.Size = New System.Drawing.Size(6, 6)
        Me.BottomLeftResizer.TabIndex = 0
        '
        'TopSizer
        '
        Me.TopSizer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TopSizer.Controls.Add(Me.TopRightResizer)
        Me.TopSizer.Controls.Add(Me.TopLeftResizer)
        Me.TopSizer.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.TopSizer.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopSizer.Location = New System.Drawing.Point(0, 0)
        Me.TopSizer.Name = "TopSizer"
        Me.TopSizer.Size = New System.Drawing.Size(152, 6)
        Me.TopSizer.TabIndex = 0
        '
        'TopRightResizer
        '
        Me.TopRightResizer.BackColor = System.Drawing.Color.White
        Me.TopRightResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopRightResizer.Cursor = System.Windows.Forms.Cursors.SizeNESW
        Me.TopRightResizer.Dock = System.Windows.Forms.DockStyle.Right
        Me.TopRightResizer.Location = New System.Drawing.Point(146, 0)
        Me.TopRightResizer.Name = "TopRightResizer"
        Me.TopRightResizer.Size = New System.Drawing.Size(6, 6)
        Me.TopRightResizer.TabIndex = 1
        '
        'TopLeftResizer
        '
        Me.TopLeftResizer.BackColor = System.Drawing.Color.White
        Me.TopLeftResizer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TopLeftResizer.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.TopLeftResizer.Dock = System.Windows.Forms.DockStyle.Left
        Me.TopLeftResizer.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftResizer.Name = "TopLeftResizer"
        Me.TopLeftResizer.Size = New System.Drawing.Size(6, 6)
        Me.TopLeftResizer.TabIndex = 0
        '
        'TableDesignObject
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel3)
        Me.Name = "TableDesignObject"
        Me.Size = New System.Drawing.Size(152, 216)
        Me.Panel3.ResumeLayout(False)
        Me.HeaderBase.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.BottomSizer.ResumeLayout(False)
        Me.LeftSizer.ResumeLayout(False)
        Me.TopSizer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
