<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QuadrantProperties
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuadrantProperties))
        Me.ScreenShot = New System.Windows.Forms.Panel
        Me.LineMainWorld = New System.Windows.Forms.Label
        Me.LineDownToMainWorldFromQuad = New System.Windows.Forms.Label
        Me.LineMainWorldDown = New System.Windows.Forms.Label
        Me.LineMainQuery = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMainWorld = New System.Windows.Forms.Label
        Me.lblMainQuery = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LineFilterListQuery = New System.Windows.Forms.Label
        Me.LineFilterListWorldToListQuery = New System.Windows.Forms.Label
        Me.LineFilterListFromScreenShot = New System.Windows.Forms.Label
        Me.LineFilterListWorldQuery = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.LineFromScreenShotMainCubeInfo = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LineCubeUpDown = New System.Windows.Forms.Label
        Me.LineCubeLink = New System.Windows.Forms.Label
        Me.LineCubeBubbleHelp = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCubeHelp = New System.Windows.Forms.TextBox
        Me.txtCubeURL = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblMainQueryValue = New System.Windows.Forms.Label
        Me.lblMainQueryWorldValue = New System.Windows.Forms.Label
        Me.lblFilterQueryWorldValue = New System.Windows.Forms.Label
        Me.lblFilterQueryValue = New System.Windows.Forms.Label
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SuspendLayout()
        '
        'ScreenShot
        '
        Me.ScreenShot.Location = New System.Drawing.Point(18, 112)
        Me.ScreenShot.Name = "ScreenShot"
        Me.ScreenShot.Size = New System.Drawing.Size(388, 231)
        Me.ScreenShot.TabIndex = 0
        '
        'LineMainWorld
        '
        Me.LineMainWorld.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineMainWorld.Location = New System.Drawing.Point(60, 391)
        Me.LineMainWorld.Name = "LineMainWorld"
        Me.LineMainWorld.Size = New System.Drawing.Size(300, 1)
        Me.LineMainWorld.TabIndex = 1
        Me.LineMainWorld.Text = "Label1"
        '
        'LineDownToMainWorldFromQuad
        '
        Me.LineDownToMainWorldFromQuad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineDownToMainWorldFromQuad.Location = New System.Drawing.Point(59, 312)
        Me.LineDownToMainWorldFromQuad.Name = "LineDownToMainWorldFromQuad"
        Me.LineDownToMainWorldFromQuad.Size = New System.Drawing.Size(1, 80)
        Me.LineDownToMainWorldFromQuad.TabIndex = 2
        '
        'LineMainWorldDown
        '
        Me.LineMainWorldDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineMainWorldDown.Location = New System.Drawing.Point(104, 392)
        Me.LineMainWorldDown.Name = "LineMainWorldDown"
        Me.LineMainWorldDown.Size = New System.Drawing.Size(1, 25)
        Me.LineMainWorldDown.TabIndex = 3
        '
        'LineMainQuery
        '
        Me.LineMainQuery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineMainQuery.Location = New System.Drawing.Point(105, 416)
        Me.LineMainQuery.Name = "LineMainQuery"
        Me.LineMainQuery.Size = New System.Drawing.Size(300, 1)
        Me.LineMainQuery.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(20, 353)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 5
        '
        'lblMainWorld
        '
        Me.lblMainWorld.AutoSize = True
        Me.lblMainWorld.Location = New System.Drawing.Point(64, 376)
        Me.lblMainWorld.Name = "lblMainWorld"
        Me.lblMainWorld.Size = New System.Drawing.Size(38, 13)
        Me.lblMainWorld.TabIndex = 6
        Me.lblMainWorld.Text = "World:"
        '
        'lblMainQuery
        '
        Me.lblMainQuery.AutoSize = True
        Me.lblMainQuery.Location = New System.Drawing.Point(109, 402)
        Me.lblMainQuery.Name = "lblMainQuery"
        Me.lblMainQuery.Size = New System.Drawing.Size(38, 13)
        Me.lblMainQuery.TabIndex = 7
        Me.lblMainQuery.Text = "Query:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(109, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Query:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "World:"
        '
        'Label4
        '
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(20, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 32)
        Me.Label4.TabIndex = 12
        '
        'LineFilterListQuery
        '
        Me.LineFilterListQuery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineFilterListQuery.Location = New System.Drawing.Point(105, 99)
        Me.LineFilterListQuery.Name = "LineFilterListQuery"
        Me.LineFilterListQuery.Size = New System.Drawing.Size(300, 1)
        Me.LineFilterListQuery.TabIndex = 11
        '
        'LineFilterListWorldToListQuery
        '
        Me.LineFilterListWorldToListQuery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineFilterListWorldToListQuery.Location = New System.Drawing.Point(104, 75)
        Me.LineFilterListWorldToListQuery.Name = "LineFilterListWorldToListQuery"
        Me.LineFilterListWorldToListQuery.Size = New System.Drawing.Size(1, 25)
        Me.LineFilterListWorldToListQuery.TabIndex = 10
        '
        'LineFilterListFromScreenShot
        '
        Me.LineFilterListFromScreenShot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineFilterListFromScreenShot.Location = New System.Drawing.Point(60, 75)
        Me.LineFilterListFromScreenShot.Name = "LineFilterListFromScreenShot"
        Me.LineFilterListFromScreenShot.Size = New System.Drawing.Size(1, 50)
        Me.LineFilterListFromScreenShot.TabIndex = 9
        '
        'LineFilterListWorldQuery
        '
        Me.LineFilterListWorldQuery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineFilterListWorldQuery.Location = New System.Drawing.Point(60, 74)
        Me.LineFilterListWorldQuery.Name = "LineFilterListWorldQuery"
        Me.LineFilterListWorldQuery.Size = New System.Drawing.Size(300, 1)
        Me.LineFilterListWorldQuery.TabIndex = 8
        Me.LineFilterListWorldQuery.Text = "Label1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(30, 13)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Title:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(64, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Filter List Query:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(64, 349)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 15)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Data Query:"
        '
        'LineFromScreenShotMainCubeInfo
        '
        Me.LineFromScreenShotMainCubeInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineFromScreenShotMainCubeInfo.Location = New System.Drawing.Point(398, 233)
        Me.LineFromScreenShotMainCubeInfo.Name = "LineFromScreenShotMainCubeInfo"
        Me.LineFromScreenShotMainCubeInfo.Size = New System.Drawing.Size(35, 1)
        Me.LineFromScreenShotMainCubeInfo.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(430, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 15)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Cube URL Link:"
        '
        'LineCubeUpDown
        '
        Me.LineCubeUpDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineCubeUpDown.Location = New System.Drawing.Point(434, 189)
        Me.LineCubeUpDown.Name = "LineCubeUpDown"
        Me.LineCubeUpDown.Size = New System.Drawing.Size(1, 45)
        Me.LineCubeUpDown.TabIndex = 20
        '
        'LineCubeLink
        '
        Me.LineCubeLink.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineCubeLink.Location = New System.Drawing.Point(435, 189)
        Me.LineCubeLink.Name = "LineCubeLink"
        Me.LineCubeLink.Size = New System.Drawing.Size(300, 1)
        Me.LineCubeLink.TabIndex = 21
        Me.LineCubeLink.Text = "Label6"
        '
        'LineCubeBubbleHelp
        '
        Me.LineCubeBubbleHelp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LineCubeBubbleHelp.Location = New System.Drawing.Point(435, 218)
        Me.LineCubeBubbleHelp.Name = "LineCubeBubbleHelp"
        Me.LineCubeBubbleHelp.Size = New System.Drawing.Size(300, 1)
        Me.LineCubeBubbleHelp.TabIndex = 22
        Me.LineCubeBubbleHelp.Text = "Label6"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(437, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "URL:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(439, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Help text:"
        '
        'txtCubeHelp
        '
        Me.txtCubeHelp.BackColor = System.Drawing.Color.White
        Me.txtCubeHelp.ForeColor = System.Drawing.Color.DarkBlue
        Me.txtCubeHelp.Location = New System.Drawing.Point(497, 197)
        Me.txtCubeHelp.Name = "txtCubeHelp"
        Me.txtCubeHelp.Size = New System.Drawing.Size(238, 20)
        Me.txtCubeHelp.TabIndex = 2
        '
        'txtCubeURL
        '
        Me.txtCubeURL.BackColor = System.Drawing.Color.White
        Me.txtCubeURL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCubeURL.ForeColor = System.Drawing.Color.DarkBlue
        Me.txtCubeURL.Location = New System.Drawing.Point(497, 171)
        Me.txtCubeURL.Name = "txtCubeURL"
        Me.txtCubeURL.ReadOnly = True
        Me.txtCubeURL.Size = New System.Drawing.Size(238, 13)
        Me.txtCubeURL.TabIndex = 1
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.ForeColor = System.Drawing.Color.DarkBlue
        Me.txtTitle.Location = New System.Drawing.Point(49, 10)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(357, 20)
        Me.txtTitle.TabIndex = 0
        '
        'lblMainQueryValue
        '
        Me.lblMainQueryValue.AutoSize = True
        Me.lblMainQueryValue.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMainQueryValue.Location = New System.Drawing.Point(151, 402)
        Me.lblMainQueryValue.Name = "lblMainQueryValue"
        Me.lblMainQueryValue.Size = New System.Drawing.Size(47, 13)
        Me.lblMainQueryValue.TabIndex = 25
        Me.lblMainQueryValue.Text = "<Query>"
        '
        'lblMainQueryWorldValue
        '
        Me.lblMainQueryWorldValue.AutoSize = True
        Me.lblMainQueryWorldValue.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblMainQueryWorldValue.Location = New System.Drawing.Point(101, 376)
        Me.lblMainQueryWorldValue.Name = "lblMainQueryWorldValue"
        Me.lblMainQueryWorldValue.Size = New System.Drawing.Size(47, 13)
        Me.lblMainQueryWorldValue.TabIndex = 26
        Me.lblMainQueryWorldValue.Text = "<World>"
        '
        'lblFilterQueryWorldValue
        '
        Me.lblFilterQueryWorldValue.AutoSize = True
        Me.lblFilterQueryWorldValue.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblFilterQueryWorldValue.Location = New System.Drawing.Point(103, 59)
        Me.lblFilterQueryWorldValue.Name = "lblFilterQueryWorldValue"
        Me.lblFilterQueryWorldValue.Size = New System.Drawing.Size(47, 13)
        Me.lblFilterQueryWorldValue.TabIndex = 28
        Me.lblFilterQueryWorldValue.Text = "<World>"
        '
        'lblFilterQueryValue
        '
        Me.lblFilterQueryValue.AutoSize = True
        Me.lblFilterQueryValue.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblFilterQueryValue.Location = New System.Drawing.Point(149, 85)
        Me.lblFilterQueryValue.Name = "lblFilterQueryValue"
        Me.lblFilterQueryValue.Size = New System.Drawing.Size(47, 13)
        Me.lblFilterQueryValue.TabIndex = 27
        Me.lblFilterQueryValue.Text = "<Query>"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(557, 402)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(649, 402)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        '
        'QuadrantProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(754, 444)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.txtCubeURL)
        Me.Controls.Add(Me.txtCubeHelp)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LineCubeBubbleHelp)
        Me.Controls.Add(Me.LineCubeLink)
        Me.Controls.Add(Me.LineCubeUpDown)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LineFilterListFromScreenShot)
        Me.Controls.Add(Me.LineFromScreenShotMainCubeInfo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LineFilterListQuery)
        Me.Controls.Add(Me.LineFilterListWorldToListQuery)
        Me.Controls.Add(Me.LineFilterListWorldQuery)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LineMainQuery)
        Me.Controls.Add(Me.LineMainWorldDown)
        Me.Controls.Add(Me.LineDownToMainWorldFromQuad)
        Me.Controls.Add(Me.LineMainWorld)
        Me.Controls.Add(Me.ScreenShot)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblMainQuery)
        Me.Controls.Add(Me.lblMainWorld)
        Me.Controls.Add(Me.lblMainQueryWorldValue)
        Me.Controls.Add(Me.lblMainQueryValue)
        Me.Controls.Add(Me.lblFilterQueryWorldValue)
        Me.Controls.Add(Me.lblFilterQueryValue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QuadrantProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Quadrant Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ScreenShot As System.Windows.Forms.Panel
    Friend WithEvents LineMainWorld As System.Windows.Forms.Label
    Friend WithEvents LineDownToMainWorldFromQuad As System.Windows.Forms.Label
    Friend WithEvents LineMainWorldDown As System.Windows.Forms.Label
    Friend WithEvents LineMainQuery As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMainWorld As System.Windows.Forms.Label
    Friend WithEvents lblMainQuery As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LineFilterListQuery As System.Windows.Forms.Label
    Friend WithEvents LineFilterListWorldToListQuery As System.Windows.Forms.Label
    Friend WithEvents LineFilterListFromScreenShot As System.Windows.Forms.Label
    Friend WithEvents LineFilterListWorldQuery As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LineFromScreenShotMainCubeInfo As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LineCubeUpDown As System.Windows.Forms.Label
    Friend WithEvents LineCubeLink As System.Windows.Forms.Label
    Friend WithEvents LineCubeBubbleHelp As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCubeHelp As System.Windows.Forms.TextBox
    Friend WithEvents txtCubeURL As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblMainQueryValue As System.Windows.Forms.Label
    Friend WithEvents lblMainQueryWorldValue As System.Windows.Forms.Label
    Friend WithEvents lblFilterQueryWorldValue As System.Windows.Forms.Label
    Friend WithEvents lblFilterQueryValue As System.Windows.Forms.Label
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
