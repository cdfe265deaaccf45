<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecentlySharedReports
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecentlySharedReports))
        Me.lvObjects = New System.Windows.Forms.ListView
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.LoadingCircle = New RSIUIControls.LoadingCircle
        Me.bw = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        '
        'lvObjects
        '
        Me.lvObjects.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvObjects.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lvObjects.FullRowSelect = True
        Me.lvObjects.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvObjects.LargeImageList = Me.ImageList32
        Me.lvObjects.Location = New System.Drawing.Point(0, 0)
        Me.lvObjects.Name = "lvObjects"
        Me.lvObjects.Size = New System.Drawing.Size(305, 258)
        Me.lvObjects.SmallImageList = Me.ImageList16
        Me.lvObjects.TabIndex = 0
        Me.lvObjects.UseCompatibleStateImageBehavior = False
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "OlapReportIcon32.gif")
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "OlapReportIcon16.gif")
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.White
        Me.LoadingCircle.Color = System.Drawing.Color.DarkGray
        Me.LoadingCircle.InnerCircleRadius = 8
        Me.LoadingCircle.Location = New System.Drawing.Point(136, 114)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 10
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(33, 31)
        Me.LoadingCircle.SpokeThickness = 4
        Me.LoadingCircle.TabIndex = 5
        Me.LoadingCircle.Visible = False
        '
        'bw
        '
        '
        'RecentlySharedReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LoadingCircle)
        Me.Controls.Add(Me.lvObjects)
        Me.Name = "RecentlySharedReports"
        Me.Size = New System.Drawing.Size(305, 258)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvObjects As System.Windows.Forms.ListView
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList
    Friend WithEvents LoadingCircle As RSIUIControls.LoadingCircle
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker

End Class
