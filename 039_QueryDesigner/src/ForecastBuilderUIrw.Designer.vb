<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ForecastBuilderUIrw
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ForecastBuilderUIrw))
        Me.Logo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pgCurrent = New DevExpress.XtraEditors.ProgressBarControl
        Me.Label2 = New System.Windows.Forms.Label
        Me.pgTotal = New DevExpress.XtraEditors.ProgressBarControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton
        Me.lblForecastName = New System.Windows.Forms.Label
        Me.bw = New System.ComponentModel.BackgroundWorker
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.llShowLastLog = New System.Windows.Forms.LinkLabel
        CType(Me.pgCurrent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pgTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(582, 9)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(152, 113)
        Me.Logo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 27)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Forecast Generation"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(72, 75)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(504, 49)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "{lblStatus}"
        '
        'pgCurrent
        '
        Me.pgCurrent.EditValue = "10"
        Me.pgCurrent.Location = New System.Drawing.Point(16, 152)
        Me.pgCurrent.Name = "pgCurrent"
        Me.pgCurrent.Properties.ShowTitle = True
        Me.pgCurrent.Size = New System.Drawing.Size(718, 40)
        Me.pgCurrent.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Status of the current operation"
        '
        'pgTotal
        '
        Me.pgTotal.EditValue = "40"
        Me.pgTotal.Location = New System.Drawing.Point(16, 229)
        Me.pgTotal.Name = "pgTotal"
        Me.pgTotal.Properties.ShowTitle = True
        Me.pgTotal.Size = New System.Drawing.Size(718, 40)
        Me.pgTotal.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 210)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Overall status"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(291, 287)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(164, 52)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Stop!"
        '
        'lblForecastName
        '
        Me.lblForecastName.AutoSize = True
        Me.lblForecastName.BackColor = System.Drawing.Color.Transparent
        Me.lblForecastName.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForecastName.Location = New System.Drawing.Point(72, 45)
        Me.lblForecastName.Name = "lblForecastName"
        Me.lblForecastName.Size = New System.Drawing.Size(140, 17)
        Me.lblForecastName.TabIndex = 16
        Me.lblForecastName.Text = "{lblForecastName}"
        '
        'bw
        '
        Me.bw.WorkerReportsProgress = True
        Me.bw.WorkerSupportsCancellation = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Name:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 17)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Status:"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'llShowLastLog
        '
        Me.llShowLastLog.AutoSize = True
        Me.llShowLastLog.Location = New System.Drawing.Point(16, 326)
        Me.llShowLastLog.Name = "llShowLastLog"
        Me.llShowLastLog.Size = New System.Drawing.Size(71, 13)
        Me.llShowLastLog.TabIndex = 20
        Me.llShowLastLog.TabStop = True
        Me.llShowLastLog.Text = "View Run Log"
        '
        'ForecastBuilderUI
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(750, 354)
        Me.Controls.Add(Me.llShowLastLog)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblForecastName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pgTotal)
        Me.Controls.Add(Me.pgCurrent)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Logo)
        Me.Controls.Add(Me.Label6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ForecastBuilderUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Forecast Generation"
        CType(Me.pgCurrent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pgTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Logo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pgCurrent As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pgTotal As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblForecastName As System.Windows.Forms.Label
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents llShowLastLog As System.Windows.Forms.LinkLabel
End Class
