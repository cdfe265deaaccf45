<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalculatedColumnEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalculatedColumnEditor))
        Dim DefaultFormattingStrategy2 As VIS.CodingWindow.Document.DefaultFormattingStrategy = New VIS.CodingWindow.Document.DefaultFormattingStrategy
        Dim DefaultHighlightingStrategy2 As VIS.CodingWindow.Document.DefaultHighlightingStrategy = New VIS.CodingWindow.Document.DefaultHighlightingStrategy
        Dim GapTextBufferStrategy2 As VIS.CodingWindow.Document.GapTextBufferStrategy = New VIS.CodingWindow.Document.GapTextBufferStrategy
        Dim DefaultTextEditorProperties2 As VIS.CodingWindow.Document.DefaultTextEditorProperties = New VIS.CodingWindow.Document.DefaultTextEditorProperties
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WorldTree = New DevExpress.XtraTreeList.TreeList
        Me.World = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.WorldTreeImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ttc = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TreeB = New System.Windows.Forms.TreeView
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.TreeA = New System.Windows.Forms.TreeView
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.SQLEditor = New DorbeTo.DorbeToControl
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblTableName = New System.Windows.Forms.Label
        Me.lblFieldName = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.txtAliasName = New System.Windows.Forms.TextBox
        Me.lblAlias = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.chkGroupThisColumn = New DevExpress.XtraEditors.CheckEdit
        Me.Panel1.SuspendLayout()
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.chkGroupThisColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.WorldTree)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(187, 448)
        Me.ttc.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 0
        '
        'WorldTree
        '
        Me.WorldTree.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.World})
        Me.WorldTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WorldTree.Location = New System.Drawing.Point(0, 0)
        Me.WorldTree.Name = "WorldTree"
        Me.WorldTree.OptionsBehavior.Editable = False
        Me.WorldTree.OptionsBehavior.ImmediateEditor = False
        Me.WorldTree.OptionsBehavior.ResizeNodes = False
        Me.WorldTree.OptionsBehavior.ShowToolTips = False
        Me.WorldTree.OptionsBehavior.UseTabKey = True
        Me.WorldTree.OptionsMenu.EnableColumnMenu = False
        Me.WorldTree.OptionsMenu.EnableFooterMenu = False
        Me.WorldTree.OptionsView.ShowHorzLines = False
        Me.WorldTree.OptionsView.ShowIndicator = False
        Me.WorldTree.OptionsView.ShowVertLines = False
        Me.WorldTree.Size = New System.Drawing.Size(187, 406)
        Me.WorldTree.StateImageList = Me.WorldTreeImages
        Me.WorldTree.TabIndex = 0
        Me.WorldTree.ToolTipController = Me.ttc
        Me.WorldTree.TreeLevelWidth = 12
        '
        'World
        '
        Me.World.Caption = "World"
        Me.World.FieldName = "World"
        Me.World.MinWidth = 27
        Me.World.Name = "World"
        Me.World.OptionsColumn.AllowEdit = False
        Me.World.OptionsColumn.AllowMove = False
        Me.World.OptionsColumn.AllowSort = False
        Me.World.OptionsColumn.ReadOnly = True
        Me.World.Visible = True
        Me.World.VisibleIndex = 0
        Me.World.Width = 92
        '
        'WorldTreeImages
        '
        Me.WorldTreeImages.ImageStream = CType(resources.GetObject("WorldTreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.WorldTreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.WorldTreeImages.Images.SetKeyName(0, "WorldFolder.gif")
        Me.WorldTreeImages.Images.SetKeyName(1, "WorldItemFolder.gif")
        Me.WorldTreeImages.Images.SetKeyName(2, "ItemDot.gif")
        Me.WorldTreeImages.Images.SetKeyName(3, "HierarchyTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(4, "HierarchyItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(5, "RoleTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(6, "RoleItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(7, "ConditionTopLevel.gif")
        Me.WorldTreeImages.Images.SetKeyName(8, "ConditionItem.gif")
        Me.WorldTreeImages.Images.SetKeyName(9, "bolean_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(10, "bynary_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(11, "calendar_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(12, "field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(13, "image_field_16.gif")
        Me.WorldTreeImages.Images.SetKeyName(14, "Number.gif")
        Me.WorldTreeImages.Images.SetKeyName(15, "String.gif")
        Me.WorldTreeImages.Images.SetKeyName(16, "maths_16.gif")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(187, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 448)
        Me.ttc.SetSuperTip(Me.Splitter1, Nothing)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TreeB)
        Me.Panel2.Controls.Add(Me.Splitter3)
        Me.Panel2.Controls.Add(Me.TreeA)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(193, 263)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(441, 185)
        Me.ttc.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 2
        '
        'TreeB
        '
        Me.TreeB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeB.Location = New System.Drawing.Point(213, 0)
        Me.TreeB.Name = "TreeB"
        Me.TreeB.Size = New System.Drawing.Size(228, 143)
        Me.ttc.SetSuperTip(Me.TreeB, Nothing)
        Me.TreeB.TabIndex = 3
        '
        'Splitter3
        '
        Me.Splitter3.Location = New System.Drawing.Point(207, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(6, 143)
        Me.ttc.SetSuperTip(Me.Splitter3, Nothing)
        Me.Splitter3.TabIndex = 2
        Me.Splitter3.TabStop = False
        '
        'TreeA
        '
        Me.TreeA.Dock = System.Windows.Forms.DockStyle.Left
        Me.TreeA.Location = New System.Drawing.Point(0, 0)
        Me.TreeA.Name = "TreeA"
        Me.TreeA.Size = New System.Drawing.Size(207, 143)
        Me.ttc.SetSuperTip(Me.TreeA, Nothing)
        Me.TreeA.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkGroupThisColumn)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 143)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(441, 42)
        Me.ttc.SetSuperTip(Me.Panel3, Nothing)
        Me.Panel3.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(241, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 42)
        Me.ttc.SetSuperTip(Me.Panel4, Nothing)
        Me.Panel4.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(113, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.ttc.SetSuperTip(Me.btnCancel, Nothing)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(23, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.ttc.SetSuperTip(Me.btnOK, Nothing)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(193, 257)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(441, 6)
        Me.ttc.SetSuperTip(Me.Splitter2, Nothing)
        Me.Splitter2.TabIndex = 3
        Me.Splitter2.TabStop = False
        '
        'SQLEditor
        '
        Me.SQLEditor.AutoScroll = True
        Me.SQLEditor.CustomTriggers = True
        Me.SQLEditor.Dock = System.Windows.Forms.DockStyle.Fill
        DefaultHighlightingStrategy2.Extensions = New String() {".vb"}
        DefaultTextEditorProperties2.AllowCaretBeyondEOL = False
        DefaultTextEditorProperties2.AutoInsertCurlyBracket = True
        DefaultTextEditorProperties2.BracketMatchingStyle = VIS.CodingWindow.Document.BracketMatchingStyle.After
        DefaultTextEditorProperties2.ConvertTabsToSpaces = False
        DefaultTextEditorProperties2.CreateBackupCopy = False
        DefaultTextEditorProperties2.DocumentSelectionMode = VIS.CodingWindow.Document.DocumentSelectionMode.Normal
        DefaultTextEditorProperties2.EnableFolding = False
        DefaultTextEditorProperties2.Encoding = CType(resources.GetObject("DefaultTextEditorProperties1.Encoding"), System.Text.Encoding)
        DefaultTextEditorProperties2.Font = New System.Drawing.Font("Courier New", 10.0!)
        DefaultTextEditorProperties2.HideMouseCursor = False
        DefaultTextEditorProperties2.IndentStyle = VIS.CodingWindow.Document.IndentStyle.Smart
        DefaultTextEditorProperties2.IsIconBarVisible = False
        DefaultTextEditorProperties2.LineTerminator = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DefaultTextEditorProperties2.LineViewerStyle = VIS.CodingWindow.Document.LineViewerStyle.None
        DefaultTextEditorProperties2.MouseWheelScrollDown = True
        DefaultTextEditorProperties2.MouseWheelTextZoom = True
        DefaultTextEditorProperties2.ShowEOLMarker = False
        DefaultTextEditorProperties2.ShowHorizontalRuler = False
        DefaultTextEditorProperties2.ShowInvalidLines = False
        DefaultTextEditorProperties2.ShowLineNumbers = False
        DefaultTextEditorProperties2.ShowMatchingBracket = False
        DefaultTextEditorProperties2.ShowSpaces = False
        DefaultTextEditorProperties2.ShowTabs = False
        DefaultTextEditorProperties2.ShowVerticalRuler = False
        DefaultTextEditorProperties2.TabIndent = 4
        DefaultTextEditorProperties2.UseAntiAliasedFont = False
        DefaultTextEditorProperties2.UseCustomLine = False
        DefaultTextEditorProperties2.VerticalRulerRow = 80
        Me.SQLEditor.Editable = True
        Me.SQLEditor.EnableFolding = False
        Me.SQLEditor.Encoding = CType(resources.GetObject("SQLEditor.Encoding"), System.Text.Encoding)
        Me.SQLEditor.IsIconBarVisible = False
        Me.SQLEditor.Location = New System.Drawing.Point(193, 32)
        Me.SQLEditor.Name = "SQLEditor"
        Me.SQLEditor.PopupListsEnabled = True
        Me.SQLEditor.ReflectionClass = Nothing
        Me.SQLEditor.ShowInvalidLines = False
        Me.SQLEditor.ShowLineNumbers = False
        Me.SQLEditor.ShowMatchingBracket = False
        Me.SQLEditor.Size = New System.Drawing.Size(441, 225)
        Me.ttc.SetSuperTip(Me.SQLEditor, Nothing)
        Me.SQLEditor.TabIndex = 4
        Me.SQLEditor.TextEditorProperties = DefaultTextEditorProperties2
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblTableName)
        Me.Panel5.Controls.Add(Me.lblFieldName)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 406)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(187, 42)
        Me.ttc.SetSuperTip(Me.Panel5, Nothing)
        Me.Panel5.TabIndex = 1
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Location = New System.Drawing.Point(8, 21)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(70, 13)
        Me.ttc.SetSuperTip(Me.lblTableName, Nothing)
        Me.lblTableName.TabIndex = 1
        Me.lblTableName.Text = "lblTableName"
        '
        'lblFieldName
        '
        Me.lblFieldName.AutoSize = True
        Me.lblFieldName.Location = New System.Drawing.Point(8, 4)
        Me.lblFieldName.Name = "lblFieldName"
        Me.lblFieldName.Size = New System.Drawing.Size(66, 13)
        Me.ttc.SetSuperTip(Me.lblFieldName, Nothing)
        Me.lblFieldName.TabIndex = 0
        Me.lblFieldName.Text = "lblFieldName"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtAliasName)
        Me.Panel6.Controls.Add(Me.lblAlias)
        Me.Panel6.Controls.Add(Me.txtName)
        Me.Panel6.Controls.Add(Me.lblName)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(193, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(441, 32)
        Me.ttc.SetSuperTip(Me.Panel6, Nothing)
        Me.Panel6.TabIndex = 5
        '
        'txtAliasName
        '
        Me.txtAliasName.Location = New System.Drawing.Point(259, 5)
        Me.txtAliasName.Name = "txtAliasName"
        Me.txtAliasName.Size = New System.Drawing.Size(170, 20)
        ToolTipTitleItem1.Text = "Column Alias"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "This is the name of the column that is returned from the query in the resulting r" & _
            "ecord set."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ttc.SetSuperTip(Me.txtAliasName, SuperToolTip1)
        Me.txtAliasName.TabIndex = 3
        '
        'lblAlias
        '
        Me.lblAlias.AutoSize = True
        Me.lblAlias.Location = New System.Drawing.Point(224, 8)
        Me.lblAlias.Name = "lblAlias"
        Me.lblAlias.Size = New System.Drawing.Size(33, 13)
        Me.ttc.SetSuperTip(Me.lblAlias, Nothing)
        Me.lblAlias.TabIndex = 2
        Me.lblAlias.Text = "Alias:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(47, 5)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(171, 20)
        Me.ttc.SetSuperTip(Me.txtName, Nothing)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(7, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.ttc.SetSuperTip(Me.lblName, Nothing)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'chkGroupThisColumn
        '
        Me.chkGroupThisColumn.Location = New System.Drawing.Point(8, 12)
        Me.chkGroupThisColumn.Name = "chkGroupThisColumn"
        Me.chkGroupThisColumn.Properties.Caption = "GROUP this calculated column"
        Me.chkGroupThisColumn.Size = New System.Drawing.Size(210, 19)
        Me.chkGroupThisColumn.TabIndex = 3
        '
        'CalculatedColumnEditor
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.SQLEditor)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CalculatedColumnEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ttc.SetSuperTip(Me, Nothing)
        Me.Text = "Calculated Column Editor"
        Me.Panel1.ResumeLayout(False)
        CType(Me.WorldTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.chkGroupThisColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents WorldTreeImages As System.Windows.Forms.ImageList
    Friend WithEvents WorldTree As DevExpress.XtraTreeList.TreeList
    Friend WithEvents World As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SQLEditor As DorbeTo.DorbeToControl
    Friend WithEvents ttc As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblFieldName As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TreeA As System.Windows.Forms.TreeView
    Friend WithEvents TreeB As System.Windows.Forms.TreeView
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txtAliasName As System.Windows.Forms.TextBox
    Friend WithEvents lblAlias As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents chkGroupThisColumn As DevExpress.XtraEditors.CheckEdit
End Class
