' Shows flash report rows for each group in a tabbed grid, with the data fetched from a web
' service. RefreshData, which the refresh link also runs, calls LoadTabs. LoadTabs asks the
' service for the user's groups and builds one tab per non-blank group name. It then restores the
' previous tab index where it still exists and loads that tab's rows through LoadTabData.
' LoadTabData also runs whenever the selected tab changes; it binds the returned table to grd and
' formats the columns, mapping each INDICATOR code to an icon through GetIconIndex. Both loaders
' share the ws field, which is created on first use from the stored URL and timeout, and both do
' nothing while IsConnected is False.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Public Class FlashReport

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Leaves the URL and user name empty and the form disconnected, so both loaders exit at once
    ''' until the properties are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_WebServiceURL = ""
        m_CurrentUserName = ""
        m_IsConnected = False
        ws = Nothing
    End Sub


    ''' <summary>
    ''' Only stores the connection settings; no service call happens until RefreshData runs or the
    ''' selected tab changes.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal UserName As String, ByVal IsConnected As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_IsConnected = IsConnected
        m_CurrentUserName = UserName
        ws = Nothing
    End Sub

#End Region

    Private m_WebServiceURL As String
    Private m_CurrentUserName As String
    Private m_IsConnected As Boolean
    ''' <summary>
    ''' Built lazily by LoadTabs or LoadTabData and cleared by Dispose; Nothing means it is rebuilt
    ''' with the current URL and timeout before the next call.
    ''' </summary>
    Private ws As NorteVo.LanreVex.LanreVexWebServices = Nothing

    ''' <summary>
    ''' Image indexes into IndicatorIcons that GetIconIndex returns for indicator codes, so the
    ''' image list must keep this order.
    ''' </summary>
    Public Const WAY_DOWN_ICON As Integer = 0
    Public Const DOWN_ICON As Integer = 1
    Public Const FLAT_ICON As Integer = 2
    Public Const UP_ICON As Integer = 3
    Public Const WAY_UP_ICON As Integer = 4
    Public Const MESSAGE_ICON As Integer = 5
    Public Const WARNING_ICON As Integer = 6
    Public Const FIRE_ICON As Integer = 7

    ''' <summary>
    ''' Setting this after the first load does not change the URL of an existing ws; the new value
    ''' is used only once Dispose has set ws back to Nothing.
    ''' </summary>
    Public Property WebService() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal value As String)
            m_WebServiceURL = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal value As String)
            m_CurrentUserName = value
        End Set
    End Property

    Public Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
        Set(ByVal value As Boolean)
            m_IsConnected = value
        End Set
    End Property

    ''' <summary>
    ''' Releasing and clearing ws means a later load creates a fresh one from the current URL and
    ''' timeout.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not ws Is Nothing Then
            ws.Dispose()
            ws = Nothing
        End If
    End Sub
    Public Sub RefreshData()
        LoadTabs()
    End Sub

    Private Sub LoadTabs()
        Dim xml As String = Nothing
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim TabName As String = ""
        Dim PreviousTabIndex As Integer = 0
        Try
            If Not Me.IsConnected Then Exit Sub

            ' Remembers the selected position before the tabs are rebuilt; it stays 0 when no tabs
            ' exist yet.
            If Tabs.TabPages.Count > 0 Then PreviousTabIndex = Tabs.SelectedTabPageIndex

            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices
                ws.Url = Me.m_WebServiceURL
                ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            End If
            ' The second argument is produced by GenCert for this method name and sent along with
            ' the user name.
            ds = ws.GetPortalFlashReportGroups(Me.m_CurrentUserName, NorteVo.Globals.GenCert("GetPortalFlashReportGroups"))

            ' Any unexpected result shape leaves the existing tabs untouched: Nothing, a table
            ' count other than one, or a table with another name.
            If ds Is Nothing Then Exit Sub
            If ds.Tables Is Nothing Then Exit Sub
            If ds.Tables.Count <> 1 Then Exit Sub
            If ds.Tables(0).TableName <> "FLASHREPORTGROUPS" Then Exit Sub
            dt = ds.Tables(0)
            ' Tabs are cleared only when groups came back, so an empty result keeps the old tabs
            ' on screen.
            If dt.Rows.Count > 0 Then
                Tabs.TabPages.Clear()
            End If
            For Each dr In dt.Rows
                ' Null, empty and whitespace-only group names are skipped, so there can be fewer
                ' tabs than rows.
                If Not IsDBNull(dr("GROUP_NAME")) Then
                    TabName = CType(dr("GROUP_NAME"), String)
                    If TabName Is Nothing Then TabName = ""
                    If TabName.Trim() = "" Then
                    Else
                        Dim TabPage1 As New DevExpress.XtraTab.XtraTabPage
                        TabPage1.Text = TabName
                        Tabs.TabPages.Add(TabName)
                    End If
                End If
            Next

            ' Restores the position by index, not by name; for example, index 3 is kept only if at
            ' least four tabs now exist.
            If Tabs.TabPages.Count > PreviousTabIndex Then Tabs.SelectedTabPageIndex = PreviousTabIndex

            System.Windows.Forms.Application.DoEvents()

            ' A negative selected index, meaning no selection, falls back to the first tab.
            If Tabs.TabPages.Count > 0 Then
                If Tabs.SelectedTabPageIndex >= 0 Then
                    LoadTabData(Tabs.TabPages(Tabs.SelectedTabPageIndex).Text)
                Else
                    Tabs.SelectedTabPageIndex = 0
                    LoadTabData(Tabs.TabPages(0).Text)
                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
        End Try
    End Sub


#Region " Tabs Functions "
    ''' <summary>
    ''' Errors from indexing TabPages are ignored here; LoadTabData reports its own failures through
    ''' bsMessageBox.
    ''' </summary>
    Private Sub Tabs_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Tabs.SelectedPageChanged
        Try
            LoadTabData(Tabs.TabPages(Tabs.SelectedTabPageIndex).Text)
        Catch ex As Exception
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Fetches the rows for one group and the current user, binds them to grd, then formats the
    ''' focused GridView. The formatting expects every named column to be present, otherwise the
    ''' catch shows the error.
    ''' </summary>
    Public Sub LoadTabData(ByVal GroupName As String)
        Dim xml As String = Nothing
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim TabName As String = ""
        Dim PreviousTabIndex As Integer = 0
        Try
            If Not Me.IsConnected Then Exit Sub
            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices
                ws.Url = Me.m_WebServiceURL
                ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            End If
            ds = ws.GetPortalFlashReportByGroupUser(GroupName, Me.m_CurrentUserName, NorteVo.Globals.GenCert("GetPortalFlashReportByGroupUser"))

            If ds Is Nothing Then Exit Sub
            If ds.Tables Is Nothing Then Exit Sub
            If ds.Tables.Count <> 1 Then Exit Sub

            ' Any result other than a single FLASHREPORT table leaves the grid's current data in
            ' place.
            If ds.Tables(0).TableName <> "FLASHREPORT" Then Exit Sub
            grd.DataSource = ds.Tables(0)
            Dim View As GridView

            ' The column setup needs a GridView; with no focused view, or a view of another type,
            ' the data stays bound but unformatted.
            If grd.FocusedView Is Nothing Then Exit Sub
            View = TryCast(grd.FocusedView, GridView)
            If View Is Nothing Then Exit Sub

            Dim riExample As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox = Nothing
            Dim iciNormal As DevExpress.XtraEditors.Controls.ImageComboBoxItem = Nothing

            ' A new image combo editor is built on each load. Each item's value is an indicator
            ' code and its image comes from GetIconIndex, and with the text editor hidden a cell
            ' shows only the icon.
            riExample = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
            riExample.SmallImages = IndicatorIcons
            riExample.LargeImages = IndicatorIcons
            ' Hide the text value.
            riExample.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, GetIconIndex(1))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 2, GetIconIndex(2))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 3, GetIconIndex(3))
            riExample.Items.Add(iciNormal)

            ' Codes 10 to 50 map to the five trend icons, from WAY_DOWN_ICON up to WAY_UP_ICON.
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 10, GetIconIndex(10))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 20, GetIconIndex(20))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 30, GetIconIndex(30))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 40, GetIconIndex(40))
            riExample.Items.Add(iciNormal)
            iciNormal = New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 50, GetIconIndex(50))
            riExample.Items.Add(iciNormal)

            ' Value sort mode orders rows by the stored codes, so 1, 2 and 3 come before 10, and
            ' not by any display text.
            View.Columns("INDICATOR").ColumnEdit = riExample
            View.Columns("INDICATOR").SortMode = ColumnSortMode.Value

            ' These columns are hidden and read-only but remain in the bound table.
            View.Columns("GROUP_ORDINAL").OptionsColumn.AllowEdit = False
            View.Columns("GROUP_ORDINAL").Visible = False

            View.Columns("GROUP_NAME").OptionsColumn.AllowEdit = False
            View.Columns("GROUP_NAME").Visible = False

            View.Columns("USER_NAME").OptionsColumn.AllowEdit = False
            View.Columns("USER_NAME").Visible = False

            View.Columns("INDICATOR").OptionsColumn.AllowEdit = False
            View.Columns("INDICATOR").Caption = "Indicator"
            View.Columns("INDICATOR").Width = 70

            View.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            View.Columns("DESCRIPTION").Caption = "Description"
            View.Columns("DESCRIPTION").Width = 300

            View.Columns("FROM_VALUE_LABEL").OptionsColumn.AllowEdit = False
            View.Columns("FROM_VALUE_LABEL").Caption = "."
            View.Columns("FROM_VALUE_LABEL").Width = 100
            ' Checking Bold first means a new Font is not created on later loads once the column
            ' is already bold.
            If Not View.Columns("FROM_VALUE_LABEL").AppearanceCell.Font.Bold Then View.Columns("FROM_VALUE_LABEL").AppearanceCell.Font = New Font(View.Columns("FROM_VALUE_LABEL").AppearanceCell.Font, FontStyle.Bold)

            View.Columns("FROM_VALUE").OptionsColumn.AllowEdit = False
            View.Columns("FROM_VALUE").Caption = "."
            View.Columns("FROM_VALUE").Width = 100

            View.Columns("TO_VALUE_LABEL").OptionsColumn.AllowEdit = False
            View.Columns("TO_VALUE_LABEL").Caption = "."
            View.Columns("TO_VALUE_LABEL").Width = 100
            If Not View.Columns("TO_VALUE_LABEL").AppearanceCell.Font.Bold Then View.Columns("TO_VALUE_LABEL").AppearanceCell.Font = New Font(View.Columns("TO_VALUE_LABEL").AppearanceCell.Font, FontStyle.Bold)

            View.Columns("TO_VALUE").OptionsColumn.AllowEdit = False
            View.Columns("TO_VALUE").Caption = "."
            View.Columns("TO_VALUE").Width = 100

            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Maps an indicator code to an IndicatorIcons index. For example, 30 gives FLAT_ICON (2), and
    ''' an unlisted code such as 4 falls through to MESSAGE_ICON (5), the same result as code 1.
    ''' </summary>
    Private Function GetIconIndex(ByVal Indicator As Integer) As Integer
        Select Case Indicator
            Case 1
                Return MESSAGE_ICON
            Case 2
                Return WARNING_ICON
            Case 3
                Return FIRE_ICON
            Case 10
                Return WAY_DOWN_ICON
            Case 20
                Return DOWN_ICON
            Case 30
                Return FLAT_ICON
            Case 40
                Return UP_ICON
            Case 50
                Return WAY_UP_ICON
        End Select
        Return MESSAGE_ICON
    End Function

    Private Sub llRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        RefreshData()
    End Sub

    ''' <summary>
    ''' Runs the export wizard on grd with its own open prompt turned off, then asks here instead.
    ''' On Yes it starts the exported file without waiting; a failure to open it is ignored, while
    ''' other errors are shown.
    ''' </summary>
    Private Sub llExport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExport.LinkClicked
        Dim wiz As ExportGridDataWizard = Nothing
        Try
            wiz = New ExportGridDataWizard()
            wiz.AskToOpenExportedFile = False
            wiz.Grid = grd
            wiz.StartingTypeIndex = 0
            wiz.ShowDialog()
            ' Only a True Status leads to the prompt to open the file.
            If wiz.Status = True Then
                Application.DoEvents()
                Dim response As NorteVo.bsMsgBox.ReturnValues = NorteVo.Globals.bsMessageBox("Export has completed!" & vbCrLf & vbCrLf & "Would you like to open the file?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Export")
                If response = NorteVo.bsMsgBox.ReturnValues.Yes Then
                    Dim proc As NorteVo.IxviVio.RSIProcess = Nothing
                    Try
                        proc = New NorteVo.IxviVio.RSIProcess(wiz.FileName, "")
                        proc.RunNoWait()
                        proc = Nothing
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message)
        End Try
        wiz = Nothing
    End Sub
End Class
