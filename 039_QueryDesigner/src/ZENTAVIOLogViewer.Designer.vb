<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZENTAVIOLogViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZENTAVIOLogViewer))
        Me.txtLogText = New DevExpress.XtraEditors.MemoEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.grd = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.LogEventID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.LogEventType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.LogEventDateTime = New DevExpress.XtraGrid.Columns.GridColumn
        Me.LogEventMessage = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.txtLogText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtLogText
        '
        Me.txtLogText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtLogText.Location = New System.Drawing.Point(0, 301)
        Me.txtLogText.Name = "txtLogText"
        Me.txtLogText.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogText.Properties.Appearance.Options.UseFont = True
        Me.txtLogText.Properties.AppearanceReadOnly.BackColor = System.Drawing.Color.White
        Me.txtLogText.Properties.AppearanceReadOnly.BackColor2 = System.Drawing.Color.White
        Me.txtLogText.Properties.AppearanceReadOnly.Options.UseBackColor = True
        Me.txtLogText.Properties.AppearanceReadOnly.Options.UseTextOptions = True
        Me.txtLogText.Properties.AppearanceReadOnly.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.txtLogText.Properties.ReadOnly = True
        Me.txtLogText.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogText.Properties.WordWrap = False
        Me.txtLogText.Size = New System.Drawing.Size(797, 238)
        Me.txtLogText.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 539)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(797, 46)
        Me.PanelControl1.TabIndex = 1
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.btnClose)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl2.Location = New System.Drawing.Point(655, 2)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(140, 42)
        Me.PanelControl2.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(45, 10)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SplitterControl1.Location = New System.Drawing.Point(0, 295)
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(797, 6)
        Me.SplitterControl1.TabIndex = 2
        Me.SplitterControl1.TabStop = False
        '
        'grd
        '
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.EmbeddedNavigator.Name = ""
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.MainView = Me.GridView1
        Me.grd.Name = "grd"
        Me.grd.Size = New System.Drawing.Size(797, 295)
        Me.grd.TabIndex = 3
        Me.grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.Color.SeaShell
        Me.GridView1.Appearance.HideSelectionRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.HideSelectionRow.ForeColor = System.Drawing.Color.White
        Me.GridView1.Appearance.HideSelectionRow.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.GridView1.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.GridView1.Appearance.HideSelectionRow.Options.UseForeColor = True
        Me.GridView1.Appearance.SelectedRow.BackColor = System.Drawing.Color.SeaShell
        Me.GridView1.Appearance.SelectedRow.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridView1.Appearance.SelectedRow.Options.UseBackColor = True
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.LogEventID, Me.LogEventType, Me.LogEventDateTime, Me.LogEventMessage})
        Me.GridView1.GridControl = Me.grd
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'LogEventID
        '
        Me.LogEventID.AppearanceCell.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LogEventID.AppearanceCell.Options.UseFont = True
        Me.LogEventID.Caption = "ID"
        Me.LogEventID.FieldName = "LogEventID"
        Me.LogEventID.Name = "LogEventID"
        Me.LogEventID.OptionsColumn.AllowEdit = False
        Me.LogEventID.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.LogEventID.OptionsColumn.ReadOnly = True
        Me.LogEventID.Visible = True
        Me.LogEventID.VisibleIndex = 0
        Me.LogEventID.Width = 45
        '
        'LogEventType
        '
        Me.LogEventType.AppearanceCell.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.LogEventType.AppearanceCell.Options.UseFont = True
        Me.LogEventType.Caption = "Type"
        Me.LogEventType.FieldName = "LogEventType"
        Me.LogEventType.Name = "LogEventType"
        Me.LogEventType.OptionsColumn.AllowEdit = False
        Me.LogEventType.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.LogEventType.OptionsColumn.ReadOnly = True
        Me.LogEventType.Visible = True
        Me.LogEventType.VisibleIndex = 1
        Me.LogEventType.Width = 119
        '
        'LogEventDateTime
        '
        Me.LogEventDateTime.AppearanceCell.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.LogEventDateTime.AppearanceCell.Options.UseFont = True
        Me.LogEventDateTime.Caption = "Date/Time"
        Me.LogEventDateTime.FieldName = "LogEventDateTime"
        Me.LogEventDateTime.Name = "LogEventDateTime"
        Me.LogEventDateTime.OptionsColumn.AllowEdit = False
        Me.LogEventDateTime.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.LogEventDateTime.OptionsColumn.ReadOnly = True
        Me.LogEventDateTime.Visible = True
        Me.LogEventDateTime.VisibleIndex = 2
        Me.LogEventDateTime.Width = 166
        '
        'LogEventMessage
        '
        Me.LogEventMessage.AppearanceCell.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.LogEventMessage.AppearanceCell.Options.UseFont = True
        Me.LogEventMessage.Caption = "Message"
        Me.LogEventMessage.FieldName = "LogEventMessage"
        Me.LogEventMessage.Name = "LogEventMessage"
        Me.LogEventMessage.OptionsColumn.AllowEdit = False
        Me.LogEventMessage.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.LogEventMessage.OptionsColumn.ReadOnly = True
        Me.LogEventMessage.Visible = True
        Me.LogEventMessage.VisibleIndex = 3
        Me.LogEventMessage.Width = 463
        '
        'ZENTAVIOLogViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(797, 585)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.txtLogText)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "ZENTAVIOLogViewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Viewer"
        CType(Me.txtLogText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtLogText As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LogEventID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LogEventType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LogEventDateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LogEventMessage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
End Class
