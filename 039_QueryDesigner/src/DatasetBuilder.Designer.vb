<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataSetBuilder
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
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipImageItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataSetBuilder))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.btnNewQuery = New DevExpress.XtraBars.BarButtonItem
        Me.btnLocalDataSources = New DevExpress.XtraBars.BarSubItem
        Me.btnExcelLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnAccessLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnODBCLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnOLEDBLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnSQLServerLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnOracleLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnMySQLLocal = New DevExpress.XtraBars.BarButtonItem
        Me.btnConnector = New DevExpress.XtraBars.BarButtonItem
        Me.btnParameters = New DevExpress.XtraBars.BarButtonItem
        Me.btnExecuteDataset = New DevExpress.XtraBars.BarButtonItem
        Me.btnViewLastLog = New DevExpress.XtraBars.BarButtonItem
        Me.btnExportResultsetTab = New DevExpress.XtraBars.BarButtonItem
        Me.btnSave = New DevExpress.XtraBars.BarButtonItem
        Me.btnOpen = New DevExpress.XtraBars.BarButtonItem
        Me.btnNewDataset = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnShowLog = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.DesignerPanel = New CyroVia.CustomControls.DesignerPanel
        Me.QueryResultsTabs = New DevExpress.XtraTab.XtraTabControl
        Me.tp1 = New DevExpress.XtraTab.XtraTabPage
        Me.tbLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tbSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ProgressBar = New DevExpress.XtraEditors.MarqueeProgressBarControl
        Me.btnOfficeAddinProperties = New DevExpress.XtraBars.BarButtonItem
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.QueryResultsTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QueryResultsTabs.SuspendLayout()
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnNewQuery, Me.btnConnector, Me.btnOpen, Me.btnSave, Me.btnExecuteDataset, Me.btnExportResultsetTab, Me.btnNewDataset, Me.btnViewLastLog, Me.btnParameters, Me.btnLocalDataSources, Me.btnExcelLocal, Me.btnAccessLocal, Me.btnODBCLocal, Me.btnOLEDBLocal, Me.btnSQLServerLocal, Me.btnOracleLocal, Me.btnMySQLLocal, Me.btnOfficeAddinProperties})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 19
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewQuery, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLocalDataSources), New DevExpress.XtraBars.LinkPersistInfo(Me.btnConnector), New DevExpress.XtraBars.LinkPersistInfo(Me.btnParameters, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExecuteDataset, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnViewLastLog), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportResultsetTab, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewDataset), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOfficeAddinProperties, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'btnNewQuery
        '
        Me.btnNewQuery.Caption = "New Query"
        Me.btnNewQuery.Id = 0
        Me.btnNewQuery.ImageIndex = 0
        Me.btnNewQuery.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys))
        Me.btnNewQuery.Name = "btnNewQuery"
        ToolTipTitleItem20.Text = "Add World Query"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Add a new server based World query to the set of queries in this Dataset.  Once t" & _
            "he queries are created, you can join them together to produce a combined dataset" & _
            "."
        ToolTipTitleItem21.LeftIndent = 6
        ToolTipTitleItem21.Text = "Ctrl-Q"
        SuperToolTip19.Items.Add(ToolTipTitleItem20)
        SuperToolTip19.Items.Add(ToolTipItem5)
        SuperToolTip19.Items.Add(ToolTipTitleItem21)
        Me.btnNewQuery.SuperTip = SuperToolTip19
        '
        'btnLocalDataSources
        '
        Me.btnLocalDataSources.Caption = "Local Data Sources"
        Me.btnLocalDataSources.Id = 10
        Me.btnLocalDataSources.ImageIndex = 11
        Me.btnLocalDataSources.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnExcelLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAccessLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnODBCLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOLEDBLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSQLServerLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOracleLocal), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMySQLLocal)})
        Me.btnLocalDataSources.Name = "btnLocalDataSources"
        Me.btnLocalDataSources.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem22.Text = "Local Data Source Query"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Add a new query to this dataset that will be run on a local data source, such as " & _
            "an Excel File, Access database, or Database driver."
        SuperToolTip3.Items.Add(ToolTipTitleItem22)
        SuperToolTip3.Items.Add(ToolTipItem6)
        Me.btnLocalDataSources.SuperTip = SuperToolTip3
        '
        'btnExcelLocal
        '
        Me.btnExcelLocal.Caption = "MS Excel File"
        Me.btnExcelLocal.Id = 11
        Me.btnExcelLocal.ImageIndex = 15
        Me.btnExcelLocal.Name = "btnExcelLocal"
        '
        'btnAccessLocal
        '
        Me.btnAccessLocal.Caption = "MS Access Database"
        Me.btnAccessLocal.Id = 12
        Me.btnAccessLocal.ImageIndex = 14
        Me.btnAccessLocal.Name = "btnAccessLocal"
        '
        'btnODBCLocal
        '
        Me.btnODBCLocal.Caption = "ODBC Data Source"
        Me.btnODBCLocal.Id = 13
        Me.btnODBCLocal.ImageIndex = 17
        Me.btnODBCLocal.Name = "btnODBCLocal"
        '
        'btnOLEDBLocal
        '
        Me.btnOLEDBLocal.Caption = "OLE DB Data Provider"
        Me.btnOLEDBLocal.Id = 14
        Me.btnOLEDBLocal.ImageIndex = 13
        Me.btnOLEDBLocal.Name = "btnOLEDBLocal"
        '
        'btnSQLServerLocal
        '
        Me.btnSQLServerLocal.Caption = "MS Sql Server Database"
        Me.btnSQLServerLocal.Id = 15
        Me.btnSQLServerLocal.ImageIndex = 16
        Me.btnSQLServerLocal.Name = "btnSQLServerLocal"
        '
        'btnOracleLocal
        '
        Me.btnOracleLocal.Caption = "Oracle Database"
        Me.btnOracleLocal.Id = 16
        Me.btnOracleLocal.ImageIndex = 12
        Me.btnOracleLocal.Name = "btnOracleLocal"
        '
        'btnMySQLLocal
        '
        Me.btnMySQLLocal.Caption = "MySQL Database"
        Me.btnMySQLLocal.Id = 17
        Me.btnMySQLLocal.ImageIndex = 18
        Me.btnMySQLLocal.Name = "btnMySQLLocal"
        '
        'btnConnector
        '
        Me.btnConnector.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnConnector.Caption = "btnLine"
        Me.btnConnector.Id = 1
        Me.btnConnector.ImageIndex = 1
        Me.btnConnector.Name = "btnConnector"
        ToolTipTitleItem23.Text = "Join State Toggle"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Click this button to put the designer window in Join mode.  Once in Join mode, yo" & _
            "u can drag a join line from one query to another to define how the queries are j" & _
            "oined to one another."
        SuperToolTip4.Items.Add(ToolTipTitleItem23)
        SuperToolTip4.Items.Add(ToolTipItem7)
        Me.btnConnector.SuperTip = SuperToolTip4
        '
        'btnParameters
        '
        Me.btnParameters.Caption = "Parameters"
        Me.btnParameters.Id = 9
        Me.btnParameters.ImageIndex = 10
        Me.btnParameters.Name = "btnParameters"
        Me.btnParameters.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem24.Text = "Parameters"
        ToolTipItem8.LeftIndent = 6
        SuperToolTip5.Items.Add(ToolTipTitleItem24)
        SuperToolTip5.Items.Add(ToolTipItem8)
        Me.btnParameters.SuperTip = SuperToolTip5
        '
        'btnExecuteDataset
        '
        Me.btnExecuteDataset.Id = 5
        Me.btnExecuteDataset.ImageIndex = 4
        Me.btnExecuteDataset.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.btnExecuteDataset.Name = "btnExecuteDataset"
        ToolTipTitleItem25.Text = "Execute Dataset"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Executing the dataset will run all of the queries together and join them based on " & _
            "the join criteria.  Results will be shown in the Dataset Results tab below."
        ToolTipTitleItem26.LeftIndent = 6
        ToolTipTitleItem26.Text = "F9"
        SuperToolTip6.Items.Add(ToolTipTitleItem25)
        SuperToolTip6.Items.Add(ToolTipItem9)
        SuperToolTip6.Items.Add(ToolTipTitleItem26)
        Me.btnExecuteDataset.SuperTip = SuperToolTip6
        '
        'btnViewLastLog
        '
        Me.btnViewLastLog.Caption = "Log"
        Me.btnViewLastLog.Id = 8
        Me.btnViewLastLog.ImageIndex = 9
        Me.btnViewLastLog.Name = "btnViewLastLog"
        ToolTipTitleItem27.Text = "View Execution Log"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "View the last execution log from the server"
        SuperToolTip7.Items.Add(ToolTipTitleItem27)
        SuperToolTip7.Items.Add(ToolTipItem10)
        Me.btnViewLastLog.SuperTip = SuperToolTip7
        '
        'btnExportResultsetTab
        '
        Me.btnExportResultsetTab.Caption = "Export"
        Me.btnExportResultsetTab.Id = 6
        Me.btnExportResultsetTab.ImageIndex = 5
        Me.btnExportResultsetTab.Name = "btnExportResultsetTab"
        ToolTipTitleItem29.Text = "Export"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Export the currently selected tab data"
        SuperToolTip8.Items.Add(ToolTipTitleItem29)
        SuperToolTip8.Items.Add(ToolTipItem11)
        Me.btnExportResultsetTab.SuperTip = SuperToolTip8
        '
        'btnSave
        '
        Me.btnSave.Caption = "Save"
        Me.btnSave.Id = 3
        Me.btnSave.ImageIndex = 8
        Me.btnSave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.btnSave.Name = "btnSave"
        ToolTipTitleItem31.Text = "Save Dataset"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Save Dataset on your local machine for future use.  This function saves the curre" & _
            "nt Dataset definition in an XML document file on your local machine. "
        ToolTipTitleItem32.LeftIndent = 6
        ToolTipTitleItem32.Text = "Ctrl-S"
        SuperToolTip9.Items.Add(ToolTipTitleItem31)
        SuperToolTip9.Items.Add(ToolTipItem12)
        SuperToolTip9.Items.Add(ToolTipTitleItem32)
        Me.btnSave.SuperTip = SuperToolTip9
        '
        'btnOpen
        '
        Me.btnOpen.Caption = "Open"
        Me.btnOpen.Id = 2
        Me.btnOpen.ImageIndex = 7
        Me.btnOpen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.btnOpen.Name = "btnOpen"
        ToolTipTitleItem33.Text = "Open Dataset"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Open a locally saved Dataset file.  This function will clear the current dataset " & _
            "and load the screen with the saved Dataset information."
        ToolTipTitleItem34.LeftIndent = 6
        ToolTipTitleItem34.Text = "Ctrl-O"
        SuperToolTip10.Items.Add(ToolTipTitleItem33)
        SuperToolTip10.Items.Add(ToolTipItem13)
        SuperToolTip10.Items.Add(ToolTipTitleItem34)
        Me.btnOpen.SuperTip = SuperToolTip10
        '
        'btnNewDataset
        '
        Me.btnNewDataset.Caption = "New Dataset"
        Me.btnNewDataset.Id = 7
        Me.btnNewDataset.ImageIndex = 6
        Me.btnNewDataset.Name = "btnNewDataset"
        Me.btnNewDataset.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "DatasetExport32.gif")
        Me.ImageList1.Images.SetKeyName(8, "DatasetImport32.gif")
        Me.ImageList1.Images.SetKeyName(9, "JobControl_Logs.gif")
        Me.ImageList1.Images.SetKeyName(10, "ParameterIcon32.gif")
        Me.ImageList1.Images.SetKeyName(11, "conference_screen_down_32.gif")
        Me.ImageList1.Images.SetKeyName(12, "ODPNETSmall.gif")
        Me.ImageList1.Images.SetKeyName(13, "OLEDBSmall.gif")
        Me.ImageList1.Images.SetKeyName(14, "ACCESSSmall.gif")
        Me.ImageList1.Images.SetKeyName(15, "EXCELSmall.gif")
        Me.ImageList1.Images.SetKeyName(16, "MSSQLSmall.gif")
        Me.ImageList1.Images.SetKeyName(17, "ODBCSmall.gif")
        Me.ImageList1.Images.SetKeyName(18, "MySQLSmall.gif")
        Me.ImageList1.Images.SetKeyName(19, "PropertiesGlassy32.gif")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnShowLog)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 601)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(844, 43)
        Me.Panel1.TabIndex = 4
        '
        'btnShowLog
        '
        Me.btnShowLog.Location = New System.Drawing.Point(3, 30)
        Me.btnShowLog.Name = "btnShowLog"
        Me.btnShowLog.Size = New System.Drawing.Size(10, 10)
        Me.btnShowLog.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 11)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 13)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "{Status}"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(661, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(183, 43)
        Me.Panel2.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(93, 11)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 383)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(844, 6)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'DesignerPanel
        '
        Me.DesignerPanel.BackColor = System.Drawing.Color.White
        Me.DesignerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DesignerPanel.Location = New System.Drawing.Point(0, 42)
        Me.DesignerPanel.Name = "DesignerPanel"
        Me.DesignerPanel.Size = New System.Drawing.Size(844, 341)
        Me.DesignerPanel.TabIndex = 7
        '
        'QueryResultsTabs
        '
        Me.QueryResultsTabs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.QueryResultsTabs.Location = New System.Drawing.Point(0, 401)
        Me.QueryResultsTabs.Name = "QueryResultsTabs"
        Me.QueryResultsTabs.SelectedTabPage = Me.tp1
        Me.QueryResultsTabs.Size = New System.Drawing.Size(844, 200)
        Me.QueryResultsTabs.TabIndex = 5
        Me.QueryResultsTabs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tp1})
        '
        'tp1
        '
        Me.tp1.Name = "tp1"
        Me.tp1.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.tp1.Size = New System.Drawing.Size(837, 171)
        Me.tp1.Text = "Dataset Results"
        Me.tp1.Tooltip = "Dataset results as a whole (all queries)"
        '
        'tbLargeIcons
        '
        Me.tbLargeIcons.ImageStream = CType(resources.GetObject("tbLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.tbLargeIcons.Images.SetKeyName(0, "MultiQueryServerIcon.gif")
        '
        'tbSmallIcons
        '
        Me.tbSmallIcons.ImageStream = CType(resources.GetObject("tbSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.tbSmallIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.tbSmallIcons.Images.SetKeyName(0, "ServerWorldIcon.gif")
        Me.tbSmallIcons.Images.SetKeyName(1, "EXCEL.gif")
        Me.tbSmallIcons.Images.SetKeyName(2, "ACCESS.gif")
        Me.tbSmallIcons.Images.SetKeyName(3, "ODBC.gif")
        Me.tbSmallIcons.Images.SetKeyName(4, "OLEDB.gif")
        Me.tbSmallIcons.Images.SetKeyName(5, "MSSQL.gif")
        Me.tbSmallIcons.Images.SetKeyName(6, "ODPNET.gif")
        Me.tbSmallIcons.Images.SetKeyName(7, "MYSQL.gif")
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar.EditValue = 0
        Me.ProgressBar.Enabled = False
        Me.ProgressBar.Location = New System.Drawing.Point(0, 389)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.ShowToolTips = False
        Me.ProgressBar.Size = New System.Drawing.Size(844, 12)
        Me.ProgressBar.TabIndex = 8
        '
        'btnOfficeAddinProperties
        '
        Me.btnOfficeAddinProperties.Caption = "Properties"
        Me.btnOfficeAddinProperties.Id = 18
        Me.btnOfficeAddinProperties.ImageIndex = 19
        Me.btnOfficeAddinProperties.Name = "btnOfficeAddinProperties"
        ToolTipTitleItem35.Text = "Additional Properties" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        toolTipImageItem3.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        toolTipImageItem3.Appearance.Options.UseImage = True
        toolTipImageItem3.Image = CType(resources.GetObject("ToolTipItem19.Image"), System.Drawing.Image)
        toolTipImageItem3.LeftIndent = 6
        toolTipImageItem3.Text = "Click here for additional properties for this query and enter a description for a" & _
            "ll users to see throughout the ValtaTec Enterprise system"
        SuperToolTip11.Items.Add(ToolTipTitleItem35)
        SuperToolTip11.Items.Add(toolTipImageItem3)
        Me.btnOfficeAddinProperties.SuperTip = SuperToolTip11
        Me.btnOfficeAddinProperties.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DataSetBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 644)
        Me.Controls.Add(Me.DesignerPanel)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.QueryResultsTabs)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.LookAndFeel.SkinName = "Black"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataSetBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dataset Designer"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.QueryResultsTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QueryResultsTabs.ResumeLayout(False)
        CType(Me.ProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnNewQuery As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DesignerPanel As CyroVia.CustomControls.DesignerPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents QueryResultsTabs As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tp1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbLargeIcons As System.Windows.Forms.ImageList
    Friend WithEvents tbSmallIcons As System.Windows.Forms.ImageList
    Friend WithEvents btnConnector As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExecuteDataset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ProgressBar As DevExpress.XtraEditors.MarqueeProgressBarControl
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnExportResultsetTab As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnNewDataset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnShowLog As System.Windows.Forms.Panel
    Friend WithEvents btnViewLastLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnParameters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLocalDataSources As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnExcelLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAccessLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnODBCLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOLEDBLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSQLServerLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOracleLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMySQLLocal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOfficeAddinProperties As DevExpress.XtraBars.BarButtonItem
End Class
