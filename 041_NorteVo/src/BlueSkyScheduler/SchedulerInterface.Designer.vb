Namespace BlueSkyScheduler
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SchedulerInterface
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.rdoPublishToZENTAVIO = New System.Windows.Forms.RadioButton
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.txtExpireOnTime = New DevExpress.XtraEditors.TimeEdit
        Me.cboExpireOnDate = New DevExpress.XtraEditors.DateEdit
        Me.rdoExpireOn = New DevExpress.XtraEditors.CheckEdit
        Me.txtRunAt = New DevExpress.XtraEditors.TimeEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.lstDays = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.lstWeekDays = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.rdoEvery = New System.Windows.Forms.RadioButton
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.rdoLastDayOfEachMonth = New System.Windows.Forms.RadioButton
        Me.cboOnDate = New DevExpress.XtraEditors.DateEdit
        Me.rdoOn = New System.Windows.Forms.RadioButton
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl
        Me.rdoHoldFlag = New DevExpress.XtraEditors.CheckEdit
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txtExpireOnTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExpireOnDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExpireOnDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoExpireOn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRunAt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.lstDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstWeekDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.cboOnDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOnDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoHoldFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl4
        '
        Me.GroupControl4.Controls.Add(Me.LabelControl3)
        Me.GroupControl4.Controls.Add(Me.rdoPublishToZENTAVIO)
        Me.GroupControl4.Location = New System.Drawing.Point(3, 56)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(485, 51)
        Me.GroupControl4.TabIndex = 43
        Me.GroupControl4.Text = "Publish"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(190, 29)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(225, 13)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "(will run at night as part of the nightly process)"
        '
        'rdoPublishToZENTAVIO
        '
        Me.rdoPublishToZENTAVIO.AutoSize = True
        Me.rdoPublishToZENTAVIO.Location = New System.Drawing.Point(14, 27)
        Me.rdoPublishToZENTAVIO.Name = "rdoPublishToZENTAVIO"
        Me.rdoPublishToZENTAVIO.Size = New System.Drawing.Size(170, 17)
        Me.rdoPublishToZENTAVIO.TabIndex = 2
        Me.rdoPublishToZENTAVIO.TabStop = True
        Me.rdoPublishToZENTAVIO.Text = "Place on the nightly job queue"
        Me.rdoPublishToZENTAVIO.UseVisualStyleBackColor = True
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.rdoHoldFlag)
        Me.GroupControl3.Controls.Add(Me.txtExpireOnTime)
        Me.GroupControl3.Controls.Add(Me.cboExpireOnDate)
        Me.GroupControl3.Controls.Add(Me.rdoExpireOn)
        Me.GroupControl3.Controls.Add(Me.txtRunAt)
        Me.GroupControl3.Controls.Add(Me.LabelControl2)
        Me.GroupControl3.Location = New System.Drawing.Point(312, 181)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(176, 177)
        Me.GroupControl3.TabIndex = 42
        Me.GroupControl3.Text = "Time"
        '
        'txtExpireOnTime
        '
        Me.txtExpireOnTime.EditValue = New Date(2008, 9, 27, 0, 0, 0, 0)
        Me.txtExpireOnTime.Location = New System.Drawing.Point(15, 115)
        Me.txtExpireOnTime.Name = "txtExpireOnTime"
        Me.txtExpireOnTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.txtExpireOnTime.Size = New System.Drawing.Size(153, 20)
        Me.txtExpireOnTime.TabIndex = 8
        '
        'cboExpireOnDate
        '
        Me.cboExpireOnDate.EditValue = Nothing
        Me.cboExpireOnDate.Location = New System.Drawing.Point(15, 89)
        Me.cboExpireOnDate.Name = "cboExpireOnDate"
        Me.cboExpireOnDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboExpireOnDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.cboExpireOnDate.Size = New System.Drawing.Size(153, 20)
        Me.cboExpireOnDate.TabIndex = 7
        '
        'rdoExpireOn
        '
        Me.rdoExpireOn.Location = New System.Drawing.Point(13, 64)
        Me.rdoExpireOn.Name = "rdoExpireOn"
        Me.rdoExpireOn.Properties.Caption = "Expire on"
        Me.rdoExpireOn.Size = New System.Drawing.Size(75, 19)
        Me.rdoExpireOn.TabIndex = 6
        '
        'txtRunAt
        '
        Me.txtRunAt.EditValue = New Date(2008, 9, 27, 0, 0, 0, 0)
        Me.txtRunAt.Location = New System.Drawing.Point(67, 35)
        Me.txtRunAt.Name = "txtRunAt"
        Me.txtRunAt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.txtRunAt.Size = New System.Drawing.Size(101, 20)
        Me.txtRunAt.TabIndex = 5
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(13, 38)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Run time:"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.LabelControl5)
        Me.GroupControl2.Controls.Add(Me.lstDays)
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Controls.Add(Me.lstWeekDays)
        Me.GroupControl2.Controls.Add(Me.rdoEvery)
        Me.GroupControl2.Controls.Add(Me.LabelControl4)
        Me.GroupControl2.Location = New System.Drawing.Point(3, 181)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(303, 177)
        Me.GroupControl2.TabIndex = 41
        Me.GroupControl2.Text = "Recurring"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(190, 26)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(84, 13)
        Me.LabelControl5.TabIndex = 6
        Me.LabelControl5.Text = "Day of the Month"
        '
        'lstDays
        '
        Me.lstDays.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("1"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("2"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("3"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("4"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("5"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("6"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("7"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("8"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("9"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("10"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("11"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("12"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("13"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("14"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("15"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("16"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("17"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("18"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("19"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("20"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("21"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("22"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("23"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("24"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("25"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("26"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("27"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("28"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("29"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("30"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("31")})
        Me.lstDays.Location = New System.Drawing.Point(188, 41)
        Me.lstDays.Name = "lstDays"
        Me.lstDays.Size = New System.Drawing.Size(85, 127)
        Me.lstDays.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(161, 94)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(21, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = " OR "
        '
        'lstWeekDays
        '
        Me.lstWeekDays.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Mon"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Tues"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Weds"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Thurs"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Fri"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Sat"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Sun")})
        Me.lstWeekDays.Location = New System.Drawing.Point(74, 41)
        Me.lstWeekDays.Name = "lstWeekDays"
        Me.lstWeekDays.Size = New System.Drawing.Size(82, 127)
        Me.lstWeekDays.TabIndex = 2
        '
        'rdoEvery
        '
        Me.rdoEvery.AutoSize = True
        Me.rdoEvery.Location = New System.Drawing.Point(14, 40)
        Me.rdoEvery.Name = "rdoEvery"
        Me.rdoEvery.Size = New System.Drawing.Size(53, 17)
        Me.rdoEvery.TabIndex = 1
        Me.rdoEvery.TabStop = True
        Me.rdoEvery.Text = "Every"
        Me.rdoEvery.UseVisualStyleBackColor = True
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(76, 26)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(81, 13)
        Me.LabelControl4.TabIndex = 5
        Me.LabelControl4.Text = "Day of the Week"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.rdoLastDayOfEachMonth)
        Me.GroupControl1.Controls.Add(Me.cboOnDate)
        Me.GroupControl1.Controls.Add(Me.rdoOn)
        Me.GroupControl1.Location = New System.Drawing.Point(3, 113)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(485, 62)
        Me.GroupControl1.TabIndex = 40
        Me.GroupControl1.Text = "Specific day"
        '
        'rdoLastDayOfEachMonth
        '
        Me.rdoLastDayOfEachMonth.AutoSize = True
        Me.rdoLastDayOfEachMonth.Location = New System.Drawing.Point(272, 32)
        Me.rdoLastDayOfEachMonth.Name = "rdoLastDayOfEachMonth"
        Me.rdoLastDayOfEachMonth.Size = New System.Drawing.Size(171, 17)
        Me.rdoLastDayOfEachMonth.TabIndex = 2
        Me.rdoLastDayOfEachMonth.TabStop = True
        Me.rdoLastDayOfEachMonth.Text = "On the last day of each month"
        Me.rdoLastDayOfEachMonth.UseVisualStyleBackColor = True
        '
        'cboOnDate
        '
        Me.cboOnDate.EditValue = Nothing
        Me.cboOnDate.Location = New System.Drawing.Point(130, 31)
        Me.cboOnDate.Name = "cboOnDate"
        Me.cboOnDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboOnDate.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.cboOnDate.Size = New System.Drawing.Size(118, 20)
        Me.cboOnDate.TabIndex = 1
        '
        'rdoOn
        '
        Me.rdoOn.AutoSize = True
        Me.rdoOn.Location = New System.Drawing.Point(14, 32)
        Me.rdoOn.Name = "rdoOn"
        Me.rdoOn.Size = New System.Drawing.Size(107, 17)
        Me.rdoOn.TabIndex = 0
        Me.rdoOn.TabStop = True
        Me.rdoOn.Text = "On a specific day"
        Me.rdoOn.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Appearance.BackColor = System.Drawing.Color.White
        Me.lblStatus.Appearance.Options.UseBackColor = True
        Me.lblStatus.Appearance.Options.UseTextOptions = True
        Me.lblStatus.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblStatus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblStatus.Location = New System.Drawing.Point(3, 3)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.lblStatus.Size = New System.Drawing.Size(485, 47)
        Me.lblStatus.TabIndex = 39
        Me.lblStatus.Text = "{schedule}"
        '
        'rdoHoldFlag
        '
        Me.rdoHoldFlag.Location = New System.Drawing.Point(13, 147)
        Me.rdoHoldFlag.Name = "rdoHoldFlag"
        Me.rdoHoldFlag.Properties.Caption = "Put on hold"
        Me.rdoHoldFlag.Size = New System.Drawing.Size(103, 19)
        Me.rdoHoldFlag.TabIndex = 22
        Me.rdoHoldFlag.ToolTip = "If checked, this scheduled process will be put on hold and not executed"
        '
        'SchedulerInterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupControl4)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "SchedulerInterface"
        Me.Size = New System.Drawing.Size(492, 367)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.txtExpireOnTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExpireOnDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExpireOnDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoExpireOn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRunAt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.lstDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstWeekDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.cboOnDate.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOnDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoHoldFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoPublishToZENTAVIO As System.Windows.Forms.RadioButton
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtExpireOnTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents cboExpireOnDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents rdoExpireOn As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtRunAt As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstDays As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstWeekDays As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rdoEvery As System.Windows.Forms.RadioButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdoLastDayOfEachMonth As System.Windows.Forms.RadioButton
    Friend WithEvents cboOnDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents rdoOn As System.Windows.Forms.RadioButton
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoHoldFlag As DevExpress.XtraEditors.CheckEdit

End Class
End Namespace
