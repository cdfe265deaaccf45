<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BSParametersMgmtForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BSParametersMgmtForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnDeleteRow = New DevExpress.XtraEditors.SimpleButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblHelpText = New System.Windows.Forms.Label
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.Prompt = New DevExpress.XtraGrid.Columns.GridColumn
        Me.ParameterName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.DefaultValue = New DevExpress.XtraGrid.Columns.GridColumn
        Me.rpItemButtonEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.HelpText = New DevExpress.XtraGrid.Columns.GridColumn
        Me.FormatMask = New DevExpress.XtraGrid.Columns.GridColumn
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rpItemButtonEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(107, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(26, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 37
        Me.btnOK.Text = "OK"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.lblDescription)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(632, 51)
        Me.ToolTipController1.SetSuperTip(Me.Panel2, Nothing)
        Me.Panel2.TabIndex = 36
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(581, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(51, 51)
        Me.ToolTipController1.SetSuperTip(Me.Panel5, Nothing)
        Me.Panel5.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(10, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 30)
        ToolTipTitleItem1.Text = "Dataset Parameters"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Help"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label2, SuperToolTip1)
        Me.Label2.TabIndex = 5
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(59, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(496, 13)
        Me.ToolTipController1.SetSuperTip(Me.lblDescription, Nothing)
        Me.lblDescription.TabIndex = 21
        Me.lblDescription.Text = "Enter the Prompt phrase, Parameter name and Default value for the parameters you " & _
            "would like to use"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(56, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 19)
        Me.ToolTipController1.SetSuperTip(Me.Label9, Nothing)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Parameters"
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(12, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 32)
        Me.ToolTipController1.SetSuperTip(Me.Panel1, Nothing)
        Me.Panel1.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnDeleteRow)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.lblHelpText)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 267)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(632, 45)
        Me.ToolTipController1.SetSuperTip(Me.Panel3, Nothing)
        Me.Panel3.TabIndex = 39
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Location = New System.Drawing.Point(12, 12)
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Size = New System.Drawing.Size(124, 23)
        Me.btnDeleteRow.TabIndex = 38
        Me.btnDeleteRow.Text = "Delete selected row"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnCancel)
        Me.Panel4.Controls.Add(Me.btnOK)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(438, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(194, 45)
        Me.ToolTipController1.SetSuperTip(Me.Panel4, Nothing)
        Me.Panel4.TabIndex = 0
        '
        'lblHelpText
        '
        Me.lblHelpText.AutoEllipsis = True
        Me.lblHelpText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpText.Location = New System.Drawing.Point(12, 14)
        Me.lblHelpText.Name = "lblHelpText"
        Me.lblHelpText.Size = New System.Drawing.Size(403, 23)
        Me.ToolTipController1.SetSuperTip(Me.lblHelpText, Nothing)
        Me.lblHelpText.TabIndex = 39
        Me.lblHelpText.Text = "This is the Help text label that gets shown when a user is in GetValues mode"
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grd.EmbeddedNavigator
        '
        Me.grd.EmbeddedNavigator.Name = ""
        Me.grd.Location = New System.Drawing.Point(0, 51)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.rpItemButtonEdit})
        Me.grd.Size = New System.Drawing.Size(632, 216)
        Me.grd.TabIndex = 40
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.Prompt, Me.ParameterName, Me.DefaultValue, Me.FormatMask, Me.HelpText})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'Prompt
        '
        Me.Prompt.Caption = "Prompt"
        Me.Prompt.FieldName = "PROMPT"
        Me.Prompt.Name = "Prompt"
        Me.Prompt.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[True]
        Me.Prompt.OptionsColumn.AllowIncrementalSearch = False
        Me.Prompt.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.Prompt.OptionsColumn.AllowMove = False
        Me.Prompt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.Prompt.OptionsFilter.AllowAutoFilter = False
        Me.Prompt.OptionsFilter.AllowFilter = False
        Me.Prompt.Visible = True
        Me.Prompt.VisibleIndex = 0
        '
        'ParameterName
        '
        Me.ParameterName.Caption = "Parameter Name"
        Me.ParameterName.FieldName = "NAME"
        Me.ParameterName.Name = "ParameterName"
        Me.ParameterName.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[True]
        Me.ParameterName.OptionsColumn.AllowIncrementalSearch = False
        Me.ParameterName.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.ParameterName.OptionsColumn.AllowMove = False
        Me.ParameterName.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.ParameterName.OptionsColumn.ShowInCustomizationForm = False
        Me.ParameterName.OptionsFilter.AllowAutoFilter = False
        Me.ParameterName.OptionsFilter.AllowFilter = False
        Me.ParameterName.Visible = True
        Me.ParameterName.VisibleIndex = 1
        '
        'DefaultValue
        '
        Me.DefaultValue.Caption = "Default Value"
        Me.DefaultValue.ColumnEdit = Me.rpItemButtonEdit
        Me.DefaultValue.FieldName = "DEFAULTVALUE"
        Me.DefaultValue.Name = "DefaultValue"
        Me.DefaultValue.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[True]
        Me.DefaultValue.OptionsColumn.AllowIncrementalSearch = False
        Me.DefaultValue.OptionsColumn.AllowMerge = DevExpress.Utils.DefaultBoolean.[True]
        Me.DefaultValue.OptionsColumn.AllowMove = False
        Me.DefaultValue.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.DefaultValue.OptionsColumn.ShowInCustomizationForm = False
        Me.DefaultValue.OptionsFilter.AllowAutoFilter = False
        Me.DefaultValue.OptionsFilter.AllowFilter = False
        Me.DefaultValue.Visible = True
        Me.DefaultValue.VisibleIndex = 2
        '
        'rpItemButtonEdit
        '
        Me.rpItemButtonEdit.AutoHeight = False
        Me.rpItemButtonEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.rpItemButtonEdit.Name = "rpItemButtonEdit"
        '
        'HelpText
        '
        Me.HelpText.Caption = "Help Message"
        Me.HelpText.FieldName = "HELPTEXT"
        Me.HelpText.Name = "HelpText"
        Me.HelpText.Visible = True
        Me.HelpText.VisibleIndex = 4
        '
        'FormatMask
        '
        Me.FormatMask.Caption = "Format Mask"
        Me.FormatMask.FieldName = "FORMATMASK"
        Me.FormatMask.Name = "FormatMask"
        Me.FormatMask.Visible = True
        Me.FormatMask.VisibleIndex = 3
        '
        'BSParametersMgmtForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 312)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BSParametersMgmtForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolTipController1.SetSuperTip(Me, Nothing)
        Me.Text = "Parameters"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rpItemButtonEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Prompt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ParamName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DefaultValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ParameterName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnDeleteRow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents HelpText As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblHelpText As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rpItemButtonEdit As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents FormatMask As DevExpress.XtraGrid.Columns.GridColumn
End Class
