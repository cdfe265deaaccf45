<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyTableOptionsUI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CopyTableOptionsUI))
        Dim resource As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resource1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resource2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resource3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resource4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim resource5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblHeaderDescription = New System.Windows.Forms.Label()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSQLTimeout = New DevExpress.XtraEditors.SpinEdit()
        Me.txtMaxParallelProcesses = New DevExpress.XtraEditors.SpinEdit()
        Me.txtRowsPerTransaction = New DevExpress.XtraEditors.SpinEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDestBeginQuotedIdentifier = New DevExpress.XtraEditors.TextEdit()
        Me.txtDestEndQuotedIdentifier = New DevExpress.XtraEditors.TextEdit()
        Me.txtSourceEndQuotedIdentifier = New DevExpress.XtraEditors.TextEdit()
        Me.txtSourceBeginQuotedIdentifier = New DevExpress.XtraEditors.TextEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkCreateIndexes = New DevExpress.XtraEditors.CheckEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel3.SuspendLayout()
        CType(Me.txtSQLTimeout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxParallelProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRowsPerTransaction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestBeginQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestEndQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceEndQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSourceBeginQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateIndexes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Max Number of Parallel Processses: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(18, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Rows per Transaction: "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "SQL Timeout (seconds): "
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(151, 260)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(232, 260)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblHeaderDescription)
        Me.Panel3.Controls.Add(Me.lblHeaderText)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(321, 49)
        Me.Panel3.TabIndex = 12
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.AutoSize = True
        Me.lblHeaderDescription.Location = New System.Drawing.Point(45, 25)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.Size = New System.Drawing.Size(255, 13)
        Me.lblHeaderDescription.TabIndex = 2
        Me.lblHeaderDescription.Text = "Set the specific options for the Copy Table process."
        '
        'lblHeaderText
        '
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblHeaderText.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.lblHeaderText.Location = New System.Drawing.Point(45, 7)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(49, 14)
        Me.lblHeaderText.TabIndex = 1
        Me.lblHeaderText.Text = "Options"
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(6, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 32)
        Me.Label5.TabIndex = 0
        '
        'txtSQLTimeout
        '
        Me.txtSQLTimeout.EditValue = New Decimal(New Integer() {180, 0, 0, 0})
        Me.txtSQLTimeout.Location = New System.Drawing.Point(221, 112)
        Me.txtSQLTimeout.Name = "txtSQLTimeout"
        Me.txtSQLTimeout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSQLTimeout.Properties.MaxValue = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.txtSQLTimeout.Properties.MinValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.txtSQLTimeout.Size = New System.Drawing.Size(68, 20)
        Me.txtSQLTimeout.TabIndex = 2
        '
        'txtMaxParallelProcesses
        '
        Me.txtMaxParallelProcesses.EditValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.txtMaxParallelProcesses.Location = New System.Drawing.Point(221, 59)
        Me.txtMaxParallelProcesses.Name = "txtMaxParallelProcesses"
        Me.txtMaxParallelProcesses.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtMaxParallelProcesses.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.txtMaxParallelProcesses.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMaxParallelProcesses.Size = New System.Drawing.Size(68, 20)
        Me.txtMaxParallelProcesses.TabIndex = 0
        '
        'txtRowsPerTransaction
        '
        Me.txtRowsPerTransaction.EditValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtRowsPerTransaction.Location = New System.Drawing.Point(221, 85)
        Me.txtRowsPerTransaction.Name = "txtRowsPerTransaction"
        Me.txtRowsPerTransaction.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtRowsPerTransaction.Properties.MaxValue = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.txtRowsPerTransaction.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtRowsPerTransaction.Size = New System.Drawing.Size(68, 20)
        Me.txtRowsPerTransaction.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(18, 185)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Destination Column Delimiters: "
        '
        'txtDestBeginQuotedIdentifier
        '
        Me.txtDestBeginQuotedIdentifier.Location = New System.Drawing.Point(221, 182)
        Me.txtDestBeginQuotedIdentifier.Name = "txtDestBeginQuotedIdentifier"
        Me.txtDestBeginQuotedIdentifier.Size = New System.Drawing.Size(32, 20)
        Me.txtDestBeginQuotedIdentifier.TabIndex = 5
        '
        'txtDestEndQuotedIdentifier
        '
        Me.txtDestEndQuotedIdentifier.Location = New System.Drawing.Point(257, 182)
        Me.txtDestEndQuotedIdentifier.Name = "txtDestEndQuotedIdentifier"
        Me.txtDestEndQuotedIdentifier.Size = New System.Drawing.Size(32, 20)
        Me.txtDestEndQuotedIdentifier.TabIndex = 6
        '
        'txtSourceEndQuotedIdentifier
        '
        Me.txtSourceEndQuotedIdentifier.Location = New System.Drawing.Point(257, 156)
        Me.txtSourceEndQuotedIdentifier.Name = "txtSourceEndQuotedIdentifier"
        Me.txtSourceEndQuotedIdentifier.Size = New System.Drawing.Size(32, 20)
        Me.txtSourceEndQuotedIdentifier.TabIndex = 4
        '
        'txtSourceBeginQuotedIdentifier
        '
        Me.txtSourceBeginQuotedIdentifier.Location = New System.Drawing.Point(221, 156)
        Me.txtSourceBeginQuotedIdentifier.Name = "txtSourceBeginQuotedIdentifier"
        Me.txtSourceBeginQuotedIdentifier.Size = New System.Drawing.Size(32, 20)
        Me.txtSourceBeginQuotedIdentifier.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(18, 159)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(134, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Source Column Delimiters: "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(294, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem1.Text = "Column Delimiters"
        ToolTipItem1.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        ToolTipItem1.Appearance.Options.UseImage = True
        ToolTipItem1.Image = CType(resources.GetObject("ToolTipItem1.Image"), System.Drawing.Image)
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = resources.GetString("ToolTipItem1.Text")
        resource.Items.Add(ToolTipTitleItem1)
        resource.Items.Add(ToolTipItem1)
        Me.ToolTipController1.SetSuperTip(Me.Label7, resource)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "?"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(294, 185)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem2.Text = "Column Delimiters"
        ToolTipItem2.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        ToolTipItem2.Appearance.Options.UseImage = True
        ToolTipItem2.Image = CType(resources.GetObject("ToolTipItem2.Image"), System.Drawing.Image)
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = resources.GetString("ToolTipItem2.Text")
        resource1.Items.Add(ToolTipTitleItem2)
        resource1.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me.Label8, resource1)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "?"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(294, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem3.Text = "SQL Timeout"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "How long should a command wait if it gets no response from the database before ti" & _
            "ming out with an error?"
        resource2.Items.Add(ToolTipTitleItem3)
        resource2.Items.Add(ToolTipItem3)
        Me.ToolTipController1.SetSuperTip(Me.Label9, resource2)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "?"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(294, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem4.Text = "Rows Per Transaction"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "How many rows do you want to send to the destination database during each batch t" & _
            "ransaction?"
        resource3.Items.Add(ToolTipTitleItem4)
        resource3.Items.Add(ToolTipItem4)
        Me.ToolTipController1.SetSuperTip(Me.Label10, resource3)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "?"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(294, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem5.Text = "Parallel Processes"
        ToolTipItem5.Appearance.Image = CType(resources.GetObject("resource.Image2"), System.Drawing.Image)
        ToolTipItem5.Appearance.Options.UseImage = True
        ToolTipItem5.Image = CType(resources.GetObject("ToolTipItem5.Image"), System.Drawing.Image)
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Set this to the number of table copy processes you want to run at the same time.  " & _
            "When one completes, the next table will start. "
        resource4.Items.Add(ToolTipTitleItem5)
        resource4.Items.Add(ToolTipItem5)
        Me.ToolTipController1.SetSuperTip(Me.Label11, resource4)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "?"
        '
        'chkCreateIndexes
        '
        Me.chkCreateIndexes.EditValue = True
        Me.chkCreateIndexes.Location = New System.Drawing.Point(19, 223)
        Me.chkCreateIndexes.Name = "chkCreateIndexes"
        Me.chkCreateIndexes.Properties.Caption = "Re-create table indexes where possible."
        Me.chkCreateIndexes.Size = New System.Drawing.Size(234, 19)
        Me.chkCreateIndexes.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(19, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(294, 225)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 14)
        ToolTipTitleItem6.Text = "Re-create Indexes"
        ToolTipItem6.Appearance.Image = CType(resources.GetObject("resource.Image3"), System.Drawing.Image)
        ToolTipItem6.Appearance.Options.UseImage = True
        ToolTipItem6.Image = CType(resources.GetObject("ToolTipItem6.Image"), System.Drawing.Image)
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "This option will attempt to re-create the indexes for the tables using informatio" & _
            "n from the source database, if available."
        resource5.Items.Add(ToolTipTitleItem6)
        resource5.Items.Add(ToolTipItem6)
        Me.ToolTipController1.SetSuperTip(Me.Label12, resource5)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "?"
        '
        'CopyTableOptionsUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(321, 298)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.chkCreateIndexes)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSourceEndQuotedIdentifier)
        Me.Controls.Add(Me.txtSourceBeginQuotedIdentifier)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDestEndQuotedIdentifier)
        Me.Controls.Add(Me.txtDestBeginQuotedIdentifier)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRowsPerTransaction)
        Me.Controls.Add(Me.txtMaxParallelProcesses)
        Me.Controls.Add(Me.txtSQLTimeout)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CopyTableOptionsUI"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtSQLTimeout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxParallelProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRowsPerTransaction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestBeginQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestEndQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceEndQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSourceBeginQuotedIdentifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateIndexes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderDescription As System.Windows.Forms.Label
    Friend WithEvents lblHeaderText As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSQLTimeout As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtMaxParallelProcesses As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtRowsPerTransaction As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDestBeginQuotedIdentifier As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDestEndQuotedIdentifier As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSourceEndQuotedIdentifier As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSourceBeginQuotedIdentifier As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkCreateIndexes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
