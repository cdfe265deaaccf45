<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PivotTableConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PivotTableConfiguration))
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lstKeys = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuMoveUpKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDownKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstMeasures = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuMoveUpMeasures = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveDownMeasures = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboPivotField = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkCamelCase = New DevExpress.XtraEditors.CheckEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSeparator = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkDefaultNulls = New DevExpress.XtraEditors.CheckEdit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.chkCamelCase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultNulls.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Appearance.Options.UseForeColor = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(357, 419)
        Me.btnCancel.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.btnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Appearance.Options.UseForeColor = True
        Me.btnOK.Location = New System.Drawing.Point(276, 419)
        Me.btnOK.LookAndFeel.SkinName = "DevExpress Dark Style"
        Me.btnOK.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.btnOK.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.lblHeader)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(446, 72)
        Me.Panel1.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(98, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(337, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Drag and drop the columns to specify the layout of your Pivot table. "
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(96, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(149, 13)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "Pivot Table Configuration"
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(90, 72)
        Me.Panel3.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(55, 382)
        Me.Panel2.TabIndex = 12
        '
        'lstKeys
        '
        Me.lstKeys.AllowDrop = True
        Me.lstKeys.BackColor = System.Drawing.Color.White
        Me.lstKeys.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstKeys.ForeColor = System.Drawing.Color.Black
        Me.lstKeys.FormattingEnabled = True
        Me.lstKeys.Location = New System.Drawing.Point(58, 137)
        Me.lstKeys.Name = "lstKeys"
        Me.lstKeys.Size = New System.Drawing.Size(171, 173)
        Me.lstKeys.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpKeys, Me.mnuMoveDownKeys})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(139, 48)
        '
        'mnuMoveUpKeys
        '
        Me.mnuMoveUpKeys.Name = "mnuMoveUpKeys"
        Me.mnuMoveUpKeys.Size = New System.Drawing.Size(138, 22)
        Me.mnuMoveUpKeys.Text = "Move Up"
        '
        'mnuMoveDownKeys
        '
        Me.mnuMoveDownKeys.Name = "mnuMoveDownKeys"
        Me.mnuMoveDownKeys.Size = New System.Drawing.Size(138, 22)
        Me.mnuMoveDownKeys.Text = "Move Down"
        '
        'lstMeasures
        '
        Me.lstMeasures.AllowDrop = True
        Me.lstMeasures.BackColor = System.Drawing.Color.White
        Me.lstMeasures.ContextMenuStrip = Me.ContextMenuStrip2
        Me.lstMeasures.ForeColor = System.Drawing.Color.Black
        Me.lstMeasures.FormattingEnabled = True
        Me.lstMeasures.Location = New System.Drawing.Point(239, 137)
        Me.lstMeasures.Name = "lstMeasures"
        Me.lstMeasures.Size = New System.Drawing.Size(193, 173)
        Me.lstMeasures.TabIndex = 2
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMoveUpMeasures, Me.mnuMoveDownMeasures})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(139, 48)
        '
        'mnuMoveUpMeasures
        '
        Me.mnuMoveUpMeasures.Name = "mnuMoveUpMeasures"
        Me.mnuMoveUpMeasures.Size = New System.Drawing.Size(138, 22)
        Me.mnuMoveUpMeasures.Text = "Move Up"
        '
        'mnuMoveDownMeasures
        '
        Me.mnuMoveDownMeasures.Name = "mnuMoveDownMeasures"
        Me.mnuMoveDownMeasures.Size = New System.Drawing.Size(138, 22)
        Me.mnuMoveDownMeasures.Text = "Move Down"
        '
        'cboPivotField
        '
        Me.cboPivotField.FormattingEnabled = True
        Me.cboPivotField.Location = New System.Drawing.Point(239, 96)
        Me.cboPivotField.Name = "cboPivotField"
        Me.cboPivotField.Size = New System.Drawing.Size(193, 21)
        Me.cboPivotField.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(58, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Key Fields"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(236, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Measures"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(236, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Pivot on:"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(292, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 17)
        Me.Label4.TabIndex = 19
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(61, 351)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Camel case column names: "
        '
        'chkCamelCase
        '
        Me.chkCamelCase.Location = New System.Drawing.Point(217, 349)
        Me.chkCamelCase.Name = "chkCamelCase"
        Me.chkCamelCase.Properties.Caption = ""
        Me.chkCamelCase.Size = New System.Drawing.Size(26, 19)
        Me.chkCamelCase.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(61, 379)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Column name separator char: "
        '
        'cboSeparator
        '
        Me.cboSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeparator.FormattingEnabled = True
        Me.cboSeparator.Items.AddRange(New Object() {"Space", "Underscore"})
        Me.cboSeparator.Location = New System.Drawing.Point(219, 374)
        Me.cboSeparator.Name = "cboSeparator"
        Me.cboSeparator.Size = New System.Drawing.Size(84, 21)
        Me.cboSeparator.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(61, 326)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Default NULL's to Zero"
        '
        'chkDefaultNulls
        '
        Me.chkDefaultNulls.Location = New System.Drawing.Point(217, 323)
        Me.chkDefaultNulls.Name = "chkDefaultNulls"
        Me.chkDefaultNulls.Properties.Caption = ""
        Me.chkDefaultNulls.Size = New System.Drawing.Size(26, 19)
        Me.chkDefaultNulls.TabIndex = 3
        '
        'PivotTableConfiguration
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 454)
        Me.Controls.Add(Me.chkDefaultNulls)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboSeparator)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkCamelCase)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboPivotField)
        Me.Controls.Add(Me.lstMeasures)
        Me.Controls.Add(Me.lstKeys)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PivotTableConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pivot Table"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.chkCamelCase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultNulls.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lstKeys As System.Windows.Forms.ListBox
    Friend WithEvents lstMeasures As System.Windows.Forms.ListBox
    Friend WithEvents cboPivotField As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkCamelCase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuMoveUpKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDownKeys As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuMoveUpMeasures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveDownMeasures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkDefaultNulls As DevExpress.XtraEditors.CheckEdit
End Class
