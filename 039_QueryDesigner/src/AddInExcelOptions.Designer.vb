<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddInExcelOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddInExcelOptions))
        Me.Logo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkIncludePivotTable = New DevExpress.XtraEditors.CheckEdit
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.chkRunViaZENTAVIO = New DevExpress.XtraEditors.CheckEdit
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.chkDownloadZENTAVIOLog = New DevExpress.XtraEditors.CheckEdit
        CType(Me.chkIncludePivotTable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunViaZENTAVIO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDownloadZENTAVIOLog.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(238, 5)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(150, 112)
        Me.Logo.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 35)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Query Properties"
        '
        'chkIncludePivotTable
        '
        Me.chkIncludePivotTable.Location = New System.Drawing.Point(17, 48)
        Me.chkIncludePivotTable.Name = "chkIncludePivotTable"
        Me.chkIncludePivotTable.Properties.Caption = "Include Pivot Table"
        Me.chkIncludePivotTable.Size = New System.Drawing.Size(211, 18)
        Me.chkIncludePivotTable.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(224, 204)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(305, 204)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'chkRunViaZENTAVIO
        '
        Me.chkRunViaZENTAVIO.Location = New System.Drawing.Point(17, 71)
        Me.chkRunViaZENTAVIO.Name = "chkRunViaZENTAVIO"
        Me.chkRunViaZENTAVIO.Properties.Caption = "Run via BlueSky Integration Server"
        Me.chkRunViaZENTAVIO.Size = New System.Drawing.Size(211, 18)
        Me.chkRunViaZENTAVIO.TabIndex = 1
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(19, 144)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(361, 49)
        Me.txtDescription.TabIndex = 2
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(21, 125)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl1.TabIndex = 26
        Me.LabelControl1.Text = "Description:"
        '
        'chkDownloadZENTAVIOLog
        '
        Me.chkDownloadZENTAVIOLog.Location = New System.Drawing.Point(17, 93)
        Me.chkDownloadZENTAVIOLog.Name = "chkDownloadZENTAVIOLog"
        Me.chkDownloadZENTAVIOLog.Properties.Caption = "Download BlueSky Integration Server Log"
        Me.chkDownloadZENTAVIOLog.Size = New System.Drawing.Size(236, 18)
        Me.chkDownloadZENTAVIOLog.TabIndex = 27
        '
        'AddInExcelOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Tile
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(400, 239)
        Me.Controls.Add(Me.chkDownloadZENTAVIOLog)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.chkRunViaZENTAVIO)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkIncludePivotTable)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Logo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AddInExcelOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Query Properties"
        CType(Me.chkIncludePivotTable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunViaZENTAVIO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDownloadZENTAVIOLog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Logo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkIncludePivotTable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkRunViaZENTAVIO As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDownloadZENTAVIOLog As DevExpress.XtraEditors.CheckEdit
End Class
