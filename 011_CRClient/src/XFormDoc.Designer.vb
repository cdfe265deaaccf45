Partial Class XFormDoc
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Properties As PropertiesControl
    Friend WithEvents WindowDockingArea1 As Infragistics.Win.UltraWinDock.WindowDockingArea
    Friend WithEvents DockableWindow1 As Infragistics.Win.UltraWinDock.DockableWindow
    Friend WithEvents tbLargeIcons As System.Windows.Forms.ImageList
    Friend WithEvents tbButtons As System.Windows.Forms.ImageList
    Friend WithEvents tbSmallIcons As System.Windows.Forms.ImageList
    Friend WithEvents _XFormDocUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _XFormDocUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _XFormDocUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _XFormDocUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _XFormDocAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents dm As Infragistics.Win.UltraWinDock.UltraDockManager

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XFormDoc))
        Dim DockAreaPane1 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(CType(0, Infragistics.Win.UltraWinDock.DockedLocation), New System.Guid("fb35c00b-b4d9-4a8f-a4ba-c08fbc6886a6"))
        Dim DockableControlPane1 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("a31bd1e5-6351-4324-b31f-7f632fc2358a"), New System.Guid("fb35c00b-b4d9-4a8f-a4ba-c08fbc6886a6"), -1, New System.Guid("00000000-0000-0000-0000-000000000000"), -1)
        Me.Properties = New PropertiesControl
        Me.tbLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tbSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tbButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.dm = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
        Me._XFormDocUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._XFormDocUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._XFormDocUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._XFormDocUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea
        Me._XFormDocAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl
        Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea
        Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow
        CType(Me.dm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WindowDockingArea1.SuspendLayout()
        Me.DockableWindow1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Properties
        '
        Me.Properties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Properties.Location = New System.Drawing.Point(0, 16)
        Me.Properties.Name = "Properties"
        Me.Properties.Size = New System.Drawing.Size(391, 502)
        Me.Properties.TabIndex = 5
        '
        'tbLargeIcons
        '
        Me.tbLargeIcons.ImageStream = CType(resources.GetObject("tbLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.tbLargeIcons.Images.SetKeyName(0, "")
        Me.tbLargeIcons.Images.SetKeyName(1, "")
        Me.tbLargeIcons.Images.SetKeyName(2, "")
        Me.tbLargeIcons.Images.SetKeyName(3, "")
        Me.tbLargeIcons.Images.SetKeyName(4, "")
        Me.tbLargeIcons.Images.SetKeyName(5, "")
        Me.tbLargeIcons.Images.SetKeyName(6, "")
        Me.tbLargeIcons.Images.SetKeyName(7, "")
        Me.tbLargeIcons.Images.SetKeyName(8, "")
        Me.tbLargeIcons.Images.SetKeyName(9, "")
        Me.tbLargeIcons.Images.SetKeyName(10, "")
        Me.tbLargeIcons.Images.SetKeyName(11, "")
        Me.tbLargeIcons.Images.SetKeyName(12, "")
        Me.tbLargeIcons.Images.SetKeyName(13, "")
        Me.tbLargeIcons.Images.SetKeyName(14, "")
        Me.tbLargeIcons.Images.SetKeyName(15, "")
        Me.tbLargeIcons.Images.SetKeyName(16, "")
        Me.tbLargeIcons.Images.SetKeyName(17, "")
        Me.tbLargeIcons.Images.SetKeyName(18, "")
        Me.tbLargeIcons.Images.SetKeyName(19, "")
        Me.tbLargeIcons.Images.SetKeyName(20, "")
        Me.tbLargeIcons.Images.SetKeyName(21, "")
        Me.tbLargeIcons.Images.SetKeyName(22, "")
        Me.tbLargeIcons.Images.SetKeyName(23, "")
        Me.tbLargeIcons.Images.SetKeyName(24, "")
        Me.tbLargeIcons.Images.SetKeyName(25, "")
        Me.tbLargeIcons.Images.SetKeyName(26, "")
        Me.tbLargeIcons.Images.SetKeyName(27, "")
        Me.tbLargeIcons.Images.SetKeyName(28, "")
        Me.tbLargeIcons.Images.SetKeyName(29, "")
        Me.tbLargeIcons.Images.SetKeyName(30, "")
        Me.tbLargeIcons.Images.SetKeyName(31, "")
        Me.tbLargeIcons.Images.SetKeyName(32, "")
        Me.tbLargeIcons.Images.SetKeyName(33, "")
        Me.tbLargeIcons.Images.SetKeyName(34, "DBSWITCHERLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(35, "MemoryTableLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(36, "TeraDataDotNetLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(37, "TeraDataFastLoadLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(38, "TeraDataMultiLoadLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(39, "TeraDataStoredProcLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(40, "BlueSkyDatabaseLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(41, "MYSQLLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(42, "JALVAVIALarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(43, "DB2Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(44, "DB2LoadLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(45, "DB2StoredProcLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(46, "ExtremeDataLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(47, "PostgreSQLLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(48, "ExtremeDataBulkLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(49, "PostgreSQLBulkLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(50, "RunSQL2Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(51, "SQLiteLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(52, "TeraDataFastLoadSALarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(53, "TeraDataMultiLoadSALarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(54, "SAP_ABAP_Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(55, "SAP_BW_Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(56, "SAP_IDOC_Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(57, "NetezzaBulkLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(58, "SAPQuery_Large.gif")
        Me.tbLargeIcons.Images.SetKeyName(59, "SAPTableLarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(60, "NetezzaBulkSALarge.gif")
        Me.tbLargeIcons.Images.SetKeyName(61, "NetezzaProcLarge.gif")
        '
        'tbSmallIcons
        '
        Me.tbSmallIcons.ImageStream = CType(resources.GetObject("tbSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbSmallIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.tbSmallIcons.Images.SetKeyName(0, "")
        Me.tbSmallIcons.Images.SetKeyName(1, "")
        Me.tbSmallIcons.Images.SetKeyName(2, "")
        Me.tbSmallIcons.Images.SetKeyName(3, "")
        Me.tbSmallIcons.Images.SetKeyName(4, "")
        Me.tbSmallIcons.Images.SetKeyName(5, "")
        Me.tbSmallIcons.Images.SetKeyName(6, "")
        Me.tbSmallIcons.Images.SetKeyName(7, "")
        Me.tbSmallIcons.Images.SetKeyName(8, "")
        Me.tbSmallIcons.Images.SetKeyName(9, "")
        Me.tbSmallIcons.Images.SetKeyName(10, "")
        Me.tbSmallIcons.Images.SetKeyName(11, "")
        Me.tbSmallIcons.Images.SetKeyName(12, "")
        Me.tbSmallIcons.Images.SetKeyName(13, "")
        Me.tbSmallIcons.Images.SetKeyName(14, "")
        Me.tbSmallIcons.Images.SetKeyName(15, "")
        Me.tbSmallIcons.Images.SetKeyName(16, "")
        Me.tbSmallIcons.Images.SetKeyName(17, "")
        Me.tbSmallIcons.Images.SetKeyName(18, "")
        Me.tbSmallIcons.Images.SetKeyName(19, "")
        Me.tbSmallIcons.Images.SetKeyName(20, "")
        Me.tbSmallIcons.Images.SetKeyName(21, "")
        Me.tbSmallIcons.Images.SetKeyName(22, "")
        Me.tbSmallIcons.Images.SetKeyName(23, "")
        Me.tbSmallIcons.Images.SetKeyName(24, "")
        Me.tbSmallIcons.Images.SetKeyName(25, "")
        Me.tbSmallIcons.Images.SetKeyName(26, "")
        Me.tbSmallIcons.Images.SetKeyName(27, "")
        Me.tbSmallIcons.Images.SetKeyName(28, "")
        Me.tbSmallIcons.Images.SetKeyName(29, "")
        Me.tbSmallIcons.Images.SetKeyName(30, "")
        Me.tbSmallIcons.Images.SetKeyName(31, "")
        Me.tbSmallIcons.Images.SetKeyName(32, "")
        Me.tbSmallIcons.Images.SetKeyName(33, "")
        Me.tbSmallIcons.Images.SetKeyName(34, "DBSWITCHERSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(35, "MemoryTableSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(36, "TeraDataDotNetSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(37, "TeraDataFastLoadSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(38, "TeraDataMultiLoadSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(39, "TeraDataStoredProcSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(40, "BlueSkyDatabaseSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(41, "MYSQLSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(42, "JALVAVIASmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(43, "DB2Small.gif")
        Me.tbSmallIcons.Images.SetKeyName(44, "DB2LoadSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(45, "DB2StoredProcSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(46, "ExtremeDataSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(47, "PostgreSQLSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(48, "ExtremeDataBulkSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(49, "PostgreSQLBulkSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(50, "RunSQL2Small.gif")
        Me.tbSmallIcons.Images.SetKeyName(51, "SQLiteSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(52, "TeraDataFastLoadSASmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(53, "TeraDataMultiLoadSASmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(54, "SAP_ABAP_Small.gif")
        Me.tbSmallIcons.Images.SetKeyName(55, "SAP_BW_Small.gif")
        Me.tbSmallIcons.Images.SetKeyName(56, "SAP_IDOC_Small.gif")
        Me.tbSmallIcons.Images.SetKeyName(57, "NetezzaBulkSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(58, "SAPQuery_Small2.gif")
        Me.tbSmallIcons.Images.SetKeyName(59, "SAPTableSmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(60, "NetezzaBulkSASmall.gif")
        Me.tbSmallIcons.Images.SetKeyName(61, "NetezzaProcSmall.gif")
        '
        'tbButtons
        '
        Me.tbButtons.ImageStream = CType(resources.GetObject("tbButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.tbButtons.Images.SetKeyName(0, "")
        Me.tbButtons.Images.SetKeyName(1, "")
        Me.tbButtons.Images.SetKeyName(2, "")
        '
        'dm
        '
        Me.dm.CaptionButtonStyle = CType(16, Infragistics.Win.UIElementButtonStyle)
        Me.dm.CaptionStyle = CType(5, Infragistics.Win.UltraWinDock.CaptionStyle)
        Me.dm.DefaultPaneSettings.AllowClose = Infragistics.Win.DefaultableBoolean.[True]
        DockAreaPane1.FloatingLocation = New System.Drawing.Point(703, 209)
        DockableControlPane1.Closed = True
        DockableControlPane1.Control = Me.Properties
        DockableControlPane1.OriginalControlBounds = New System.Drawing.Rectangle(175, 53, 242, 342)
        DockableControlPane1.Size = New System.Drawing.Size(100, 100)
        DockableControlPane1.Text = "Properties"
        DockAreaPane1.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane1})
        DockAreaPane1.Size = New System.Drawing.Size(391, 518)
        Me.dm.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane1})
        Me.dm.HostControl = Me
        '
        '_XFormDocUnpinnedTabAreaLeft
        '
        Me._XFormDocUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me._XFormDocUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._XFormDocUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 0)
        Me._XFormDocUnpinnedTabAreaLeft.Name = "_XFormDocUnpinnedTabAreaLeft"
        Me._XFormDocUnpinnedTabAreaLeft.Owner = Me.dm
        Me._XFormDocUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 454)
        Me._XFormDocUnpinnedTabAreaLeft.TabIndex = 0
        '
        '_XFormDocUnpinnedTabAreaRight
        '
        Me._XFormDocUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
        Me._XFormDocUnpinnedTabAreaRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._XFormDocUnpinnedTabAreaRight.Location = New System.Drawing.Point(704, 0)
        Me._XFormDocUnpinnedTabAreaRight.Name = "_XFormDocUnpinnedTabAreaRight"
        Me._XFormDocUnpinnedTabAreaRight.Owner = Me.dm
        Me._XFormDocUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 454)
        Me._XFormDocUnpinnedTabAreaRight.TabIndex = 1
        '
        '_XFormDocUnpinnedTabAreaTop
        '
        Me._XFormDocUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
        Me._XFormDocUnpinnedTabAreaTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._XFormDocUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 0)
        Me._XFormDocUnpinnedTabAreaTop.Name = "_XFormDocUnpinnedTabAreaTop"
        Me._XFormDocUnpinnedTabAreaTop.Owner = Me.dm
        Me._XFormDocUnpinnedTabAreaTop.Size = New System.Drawing.Size(704, 0)
        Me._XFormDocUnpinnedTabAreaTop.TabIndex = 2
        '
        '_XFormDocUnpinnedTabAreaBottom
        '
        Me._XFormDocUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._XFormDocUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._XFormDocUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 454)
        Me._XFormDocUnpinnedTabAreaBottom.Name = "_XFormDocUnpinnedTabAreaBottom"
        Me._XFormDocUnpinnedTabAreaBottom.Owner = Me.dm
        Me._XFormDocUnpinnedTabAreaBottom.Size = New System.Drawing.Size(704, 0)
        Me._XFormDocUnpinnedTabAreaBottom.TabIndex = 3
        '
        '_XFormDocAutoHideControl
        '
        Me._XFormDocAutoHideControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._XFormDocAutoHideControl.Location = New System.Drawing.Point(0, 0)
        Me._XFormDocAutoHideControl.Name = "_XFormDocAutoHideControl"
        Me._XFormDocAutoHideControl.Owner = Me.dm
        Me._XFormDocAutoHideControl.Size = New System.Drawing.Size(0, 0)
        Me._XFormDocAutoHideControl.TabIndex = 4
        '
        'WindowDockingArea1
        '
        Me.WindowDockingArea1.Controls.Add(Me.DockableWindow1)
        Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WindowDockingArea1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WindowDockingArea1.Location = New System.Drawing.Point(4, 4)
        Me.WindowDockingArea1.Name = "WindowDockingArea1"
        Me.WindowDockingArea1.Owner = Me.dm
        Me.WindowDockingArea1.Size = New System.Drawing.Size(391, 518)
        Me.WindowDockingArea1.TabIndex = 0
        '
        'DockableWindow1
        '
        Me.DockableWindow1.Controls.Add(Me.Properties)
        Me.DockableWindow1.Location = New System.Drawing.Point(-10000, 0)
        Me.DockableWindow1.Name = "DockableWindow1"
        Me.DockableWindow1.Owner = Me.dm
        Me.DockableWindow1.Size = New System.Drawing.Size(391, 518)
        Me.DockableWindow1.TabIndex = 5
        '
        'XFormDoc
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(704, 454)
        Me.Controls.Add(Me._XFormDocAutoHideControl)
        Me.Controls.Add(Me._XFormDocUnpinnedTabAreaTop)
        Me.Controls.Add(Me._XFormDocUnpinnedTabAreaBottom)
        Me.Controls.Add(Me._XFormDocUnpinnedTabAreaLeft)
        Me.Controls.Add(Me._XFormDocUnpinnedTabAreaRight)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "XFormDoc"
        Me.ShowInTaskbar = False
        Me.Text = "XFormDoc"
        CType(Me.dm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WindowDockingArea1.ResumeLayout(False)
        Me.DockableWindow1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
