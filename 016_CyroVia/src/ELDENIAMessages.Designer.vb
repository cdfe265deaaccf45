<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ELDENIAMessages
    Inherits System.Windows.Forms.UserControl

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
        Me.Buffer = New System.Windows.Forms.Panel
        Me.pLeft = New System.Windows.Forms.Panel
        Me.pRight = New System.Windows.Forms.Panel
        Me.pBottom = New System.Windows.Forms.Panel
        Me.pHeader = New System.Windows.Forms.Panel
        Me.pContainer = New System.Windows.Forms.Panel
        Me.bw = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'Buffer
        '
        Me.Buffer.BackColor = System.Drawing.Color.White
        Me.Buffer.Dock = System.Windows.Forms.DockStyle.Top
        Me.Buffer.Location = New System.Drawing.Point(6, 22)
        Me.Buffer.Name = "Buffer"
        Me.Buffer.Size = New System.Drawing.Size(635, 10)
        Me.Buffer.TabIndex = 10
        '
        'pLeft
        '
        Me.pLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pLeft.Location = New System.Drawing.Point(0, 22)
        Me.pLeft.Name = "pLeft"
        Me.pLeft.Size = New System.Drawing.Size(6, 195)
        Me.pLeft.TabIndex = 7
        '
        'pRight
        '
        Me.pRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pRight.Location = New System.Drawing.Point(641, 22)
        Me.pRight.Name = "pRight"
        Me.pRight.Size = New System.Drawing.Size(6, 195)
        Me.pRight.TabIndex = 9
        '
        'pBottom
        '
        Me.pBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBottom.Location = New System.Drawing.Point(0, 217)
        Me.pBottom.Name = "pBottom"
        Me.pBottom.Size = New System.Drawing.Size(647, 8)
        Me.pBottom.TabIndex = 8
        '
        'pHeader
        '
        Me.pHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pHeader.Location = New System.Drawing.Point(0, 0)
        Me.pHeader.Name = "pHeader"
        Me.pHeader.Size = New System.Drawing.Size(647, 22)
        Me.pHeader.TabIndex = 6
        '
        'pContainer
        '
        Me.pContainer.AutoScroll = True
        Me.pContainer.BackColor = System.Drawing.Color.White
        Me.pContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pContainer.Location = New System.Drawing.Point(6, 32)
        Me.pContainer.Name = "pContainer"
        Me.pContainer.Size = New System.Drawing.Size(635, 185)
        Me.pContainer.TabIndex = 11
        '
        'ELDENIAMessages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pContainer)
        Me.Controls.Add(Me.Buffer)
        Me.Controls.Add(Me.pLeft)
        Me.Controls.Add(Me.pRight)
        Me.Controls.Add(Me.pBottom)
        Me.Controls.Add(Me.pHeader)
        Me.Name = "ELDENIAMessages"
        Me.Size = New System.Drawing.Size(647, 225)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Buffer As System.Windows.Forms.Panel
    Friend WithEvents pLeft As System.Windows.Forms.Panel
    Friend WithEvents pRight As System.Windows.Forms.Panel
    Friend WithEvents pBottom As System.Windows.Forms.Panel
    Friend WithEvents pHeader As System.Windows.Forms.Panel
    Friend WithEvents pContainer As System.Windows.Forms.Panel
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker

End Class
