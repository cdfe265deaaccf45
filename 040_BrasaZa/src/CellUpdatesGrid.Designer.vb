<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CellUpdatesGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CellUpdatesGrid))
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnShowCalendar = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cSheetName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.riSheetName = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.cCellAddress = New DevExpress.XtraGrid.Columns.GridColumn
        Me.riCellAddress = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.cDefaultValue = New DevExpress.XtraGrid.Columns.GridColumn
        Me.cDataType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.riDataTypes = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.cOnEvent = New DevExpress.XtraGrid.Columns.GridColumn
        Me.riEvents = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.btnDeleteRow = New DevExpress.XtraEditors.SimpleButton
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riSheetName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riCellAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riDataTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.riEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.btnOK)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(583, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(161, 47)
        Me.Panel3.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(83, 10)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(14, 10)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 27)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 46)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(13, 245)
        Me.Panel4.TabIndex = 24
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnDeleteRow)
        Me.Panel2.Controls.Add(Me.btnShowCalendar)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 291)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(744, 47)
        Me.Panel2.TabIndex = 23
        '
        'btnShowCalendar
        '
        Me.btnShowCalendar.Location = New System.Drawing.Point(115, 10)
        Me.btnShowCalendar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnShowCalendar.Name = "btnShowCalendar"
        Me.btnShowCalendar.Size = New System.Drawing.Size(129, 27)
        Me.btnShowCalendar.TabIndex = 1
        Me.btnShowCalendar.Text = "Show me a Calendar"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(744, 46)
        Me.Panel1.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(47, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(474, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Here you can update specific cell values to update either before or after refreshi" & _
            "ng the workbook"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(47, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Worksheet Cell Updates"
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(10, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(731, 46)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(13, 245)
        Me.Panel5.TabIndex = 25
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(13, 46)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.riSheetName, Me.riCellAddress, Me.riDataTypes, Me.riEvents})
        Me.grd.Size = New System.Drawing.Size(718, 245)
        Me.grd.TabIndex = 26
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.cSheetName, Me.cCellAddress, Me.cDefaultValue, Me.cDataType, Me.cOnEvent})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowSort = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'cSheetName
        '
        Me.cSheetName.Caption = "Sheet Name"
        Me.cSheetName.ColumnEdit = Me.riSheetName
        Me.cSheetName.FieldName = "SHEETNAME"
        Me.cSheetName.Name = "cSheetName"
        Me.cSheetName.Visible = True
        Me.cSheetName.VisibleIndex = 0
        '
        'riSheetName
        '
        Me.riSheetName.AutoHeight = False
        Me.riSheetName.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.riSheetName.Name = "riSheetName"
        '
        'cCellAddress
        '
        Me.cCellAddress.Caption = "Cell Address"
        Me.cCellAddress.ColumnEdit = Me.riCellAddress
        Me.cCellAddress.FieldName = "CELLADDRESS"
        Me.cCellAddress.Name = "cCellAddress"
        Me.cCellAddress.Visible = True
        Me.cCellAddress.VisibleIndex = 1
        '
        'riCellAddress
        '
        Me.riCellAddress.AutoHeight = False
        Me.riCellAddress.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.riCellAddress.Name = "riCellAddress"
        '
        'cDefaultValue
        '
        Me.cDefaultValue.Caption = "Set to Value"
        Me.cDefaultValue.FieldName = "DEFAULTVALUE"
        Me.cDefaultValue.Name = "cDefaultValue"
        Me.cDefaultValue.Visible = True
        Me.cDefaultValue.VisibleIndex = 2
        '
        'cDataType
        '
        Me.cDataType.Caption = "Data Type"
        Me.cDataType.ColumnEdit = Me.riDataTypes
        Me.cDataType.FieldName = "DATATYPE"
        Me.cDataType.Name = "cDataType"
        Me.cDataType.Visible = True
        Me.cDataType.VisibleIndex = 3
        '
        'riDataTypes
        '
        Me.riDataTypes.AutoHeight = False
        Me.riDataTypes.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riDataTypes.Items.AddRange(New Object() {"Text", "Numeric", "Date"})
        Me.riDataTypes.Name = "riDataTypes"
        Me.riDataTypes.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'cOnEvent
        '
        Me.cOnEvent.Caption = "Run Event"
        Me.cOnEvent.ColumnEdit = Me.riEvents
        Me.cOnEvent.FieldName = "ONEVENT"
        Me.cOnEvent.Name = "cOnEvent"
        Me.cOnEvent.Visible = True
        Me.cOnEvent.VisibleIndex = 4
        '
        'riEvents
        '
        Me.riEvents.AutoHeight = False
        Me.riEvents.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riEvents.Items.AddRange(New Object() {"Before Refresh", "After Refresh"})
        Me.riEvents.Name = "riEvents"
        Me.riEvents.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Location = New System.Drawing.Point(12, 10)
        Me.btnDeleteRow.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Size = New System.Drawing.Size(83, 27)
        Me.btnDeleteRow.TabIndex = 2
        Me.btnDeleteRow.Text = "Delete Row"
        '
        'CellUpdatesGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 338)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CellUpdatesGrid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cell Updates"
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riSheetName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riCellAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riDataTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cSheetName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cCellAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cDefaultValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cDataType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cOnEvent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents riSheetName As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents riCellAddress As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents riDataTypes As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents riEvents As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents btnShowCalendar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteRow As DevExpress.XtraEditors.SimpleButton
End Class
