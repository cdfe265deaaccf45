''' <summary>
''' A user control that fetches the reports recently shared with one user from a web service on a
''' background worker and lists them. InitData shows a spinner and starts the worker. bw_DoWork
''' fills the shared ds, GetDataErrorFlag and ErrorString fields. bw_RunWorkerCompleted then calls
''' LoadData to rebuild the list view and reports any error. The URL, timeout and user id are read
''' only inside the worker, so they must be set before InitData. Double-clicking a row raises
''' OpenWorkbook with the location kept in that row's Tag.
''' </summary>
Public Class RecentlySharedReports

#Region " INITIALIZERS "

    ''' <summary>
    ''' Leaves the user id at 0 and the URL empty, so the caller must set the properties before
    ''' calling InitData.
    ''' </summary>
    Public Sub New()

        Call InitializeComponent()
        m_CurrentUserId = 0
        m_CurrentUserName = ""

        m_WebServiceURL = ""
        ' Seconds; bw_DoWork multiplies this by 1000 for the client timeout.
        m_TimeoutInSeconds = 180
        m_ViewType = ViewTypes.FullView

    End Sub

    ''' <summary>
    ''' Takes every setting at once, but the view still starts as FullView.
    ''' </summary>
    Public Sub New(ByVal CurrentUserName As String, ByVal CurrentUserId As Integer, ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer)

        Call InitializeComponent()
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName


        m_WebServiceURL = WebServiceURL
        m_TimeoutInSeconds = TimeoutInSeconds
        m_ViewType = ViewTypes.FullView

    End Sub

#End Region

#Region " PROPERTIES "

    Private m_WebServiceURL As String

    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal Value As String)
            m_WebServiceURL = Value
        End Set
    End Property

    Private m_TimeoutInSeconds As Integer

    ''' <summary>
    ''' Converted to milliseconds in bw_DoWork, so 180 becomes 180000.
    ''' </summary>
    Public Property TimeoutInSeconds() As Integer
        Get
            Return m_TimeoutInSeconds
        End Get
        Set(ByVal Value As Integer)
            m_TimeoutInSeconds = Value
        End Set
    End Property

    Private m_CurrentUserName As String

    Public Property CurrentUserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal Value As String)
            m_CurrentUserName = Value
        End Set
    End Property

    Private m_CurrentUserId As Integer

    Public Property CurrentUserId() As Integer
        Get
            Return m_CurrentUserId
        End Get
        Set(ByVal Value As Integer)
            m_CurrentUserId = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only inside LoadData, so a change shows after the next InitData finishes.
    ''' </summary>
    Private m_ViewType As ViewTypes

    Public Property ViewType() As ViewTypes
        Get
            Return m_ViewType
        End Get
        Set(ByVal Value As ViewTypes)
            m_ViewType = Value
        End Set
    End Property

#End Region

#Region " ENUMERATIONS "

    Public Enum ViewTypes
        FullView = 0
        ShortView = 1
    End Enum
#End Region

    ''' <summary>
    ''' Written on the worker thread in bw_DoWork and read by LoadData after the worker completes;
    ''' Nothing means there is nothing to show.
    ''' </summary>
    Private ds As DataSet
    Private GetDataErrorFlag As Boolean
    Private ErrorString As String
    ''' <summary>
    ''' RunWorkerAsync throws if the worker is still busy, so a second call before completion fails.
    ''' </summary>
    Public Sub InitData()
        ShowLoadingCircle()
        bw.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Rebuilds the columns and rows from ds and always leaves at least one row, because an empty
    ''' result gets a placeholder.
    ''' </summary>
    Private Sub LoadData()
        Dim lvitem() As ListViewItem = Nothing
        Dim nLVCount As Integer
        Dim NL As String = vbCrLf
        Dim m_description As String = ""
        Dim m_Owner As String = ""
        Dim m_DateFormatted As String = ""
        Dim lvi As ListViewItem
        Dim lch As ColumnHeader
        Dim dt As DataTable
        Dim dr As DataRow
        Dim m_Location As String
        Dim m_RptId As Integer
        Dim m_RptName As String
        Dim m_SharedOn As Decimal

        Try
            ' Paired with EndUpdate in the Finally block so the list always resumes painting, even
            ' after an error.
            lvObjects.BeginUpdate()
            lvObjects.View = View.Details

            lvObjects.Items.Clear()
            lvObjects.Columns.Clear()


            'Column 0:
            lch = New ColumnHeader
            lch.Text = "Report Name"
            lch.Width = 125
            lch.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(lch)
            'Column 1:
            lch = New ColumnHeader
            lch.Text = "Owner"
            lch.Width = 100
            lch.TextAlign = HorizontalAlignment.Left
            lvObjects.Columns.Add(lch)

            ' The short view has only name and owner columns; the sub-items added below follow the
            ' same switch so each row matches its columns.
            If m_ViewType = ViewTypes.FullView Then
                'Column 2:
                lch = New ColumnHeader
                lch.Text = "Shared On"
                lch.Width = 100
                lch.TextAlign = HorizontalAlignment.Left
                lvObjects.Columns.Add(lch)
                'Column 3:
                lch = New ColumnHeader
                lch.Text = "Description"
                lch.Width = 200
                lch.TextAlign = HorizontalAlignment.Left
                lvObjects.Columns.Add(lch)
            End If

            If Not ds Is Nothing Then
                If (Not ds.Tables Is Nothing) Then
                    ' Only a table named LATESTSHARES is listed. An ERRORS table that bw_DoWork
                    ' kept in ds falls through to the empty placeholder.
                    If ds.Tables(0).TableName = "LATESTSHARES" Then

                        dt = ds.Tables(0)

                        If Not dt Is Nothing Then
                            nLVCount = 0
                            ' Every field is reset per row so a null column never carries over the
                            ' previous row's value.
                            For Each dr In dt.Rows
                                m_RptId = 0
                                m_RptName = ""
                                m_Owner = ""
                                m_Location = ""
                                m_SharedOn = 0
                                m_description = ""
                                m_DateFormatted = ""

                                If Not IsDBNull(dr("RPT_ID")) Then
                                    m_RptId = CInt(dr("RPT_ID"))
                                End If
                                If Not IsDBNull(dr("RPT_NAME")) Then
                                    m_RptName = CStr(dr("RPT_NAME"))
                                End If
                                If Not IsDBNull(dr("OWNER")) Then
                                    m_Owner = CStr(dr("OWNER"))
                                End If
                                If Not IsDBNull(dr("LOCATION")) Then
                                    m_Location = CStr(dr("LOCATION"))
                                End If
                                ' The value holds the date as yyyyMMdd digits; GetFormattedDate
                                ' drops any fraction and gives an empty string if parsing fails.
                                If Not IsDBNull(dr("SHARED_ON")) Then
                                    m_SharedOn = CDec(dr("SHARED_ON"))
                                    m_DateFormatted = GetFormattedDate(m_SharedOn)
                                End If
                                If Not IsDBNull(dr("RPT_DESCRIPTION")) Then
                                    m_description = CStr(dr("RPT_DESCRIPTION"))
                                End If


                                ' Rows with a missing or zero RPT_ID are skipped entirely.
                                If m_RptId > 0 Then
                                    lvi = New ListViewItem(m_RptName, 0)

                                    lvi.SubItems.Add(m_Owner)
                                    If m_ViewType = ViewTypes.FullView Then
                                        lvi.SubItems.Add(m_DateFormatted)
                                        lvi.SubItems.Add(m_description)
                                    End If

                                    lvi.UseItemStyleForSubItems = False
                                    ' OpenSelectedWorkbook reads the location back from here when
                                    ' the row is opened.
                                    lvi.Tag = m_Location

                                    ' Grows the array by one slot per kept row, so the rows can be
                                    ' added in a single AddRange call.
                                    ReDim Preserve lvitem(nLVCount)
                                    lvitem(nLVCount) = lvi
                                    nLVCount = nLVCount + 1
                                End If

                            Next
                        End If
                    End If
                End If
            End If

            If Not lvitem Is Nothing Then
                If lvitem.GetUpperBound(0) >= 0 Then
                    lvObjects.Items.AddRange(lvitem)
                End If
            End If

            ' The placeholder has a Nothing Tag, and OpenSelectedWorkbook recognises it by its
            ' text.
            If lvObjects.Items.Count = 0 Then
                lvi = New ListViewItem("<Empty>", 0)
                lvi.SubItems.Add("")
                If m_ViewType = ViewTypes.FullView Then
                    lvi.SubItems.Add("")
                    lvi.SubItems.Add("No new workbooks have been shared with you recently")
                End If

                lvi.UseItemStyleForSubItems = False
                lvi.Tag = Nothing
                lvObjects.Items.Add(lvi)
            End If

            Try
                ' Sizes columns to their content first, then raises any column below its starting
                ' width back to that minimum. Failures here are ignored so the rows still show.
                Call lvObjects.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

                System.Windows.Forms.Application.DoEvents()

                'Column 0:
                If lvObjects.Columns(0).Width < 125 Then
                    lvObjects.Columns(0).Width = 125
                End If
                'Column 1:
                If lvObjects.Columns(1).Width < 100 Then
                    lvObjects.Columns(1).Width = 100
                End If
                If m_ViewType = ViewTypes.FullView Then
                    'Column 2:
                    If lvObjects.Columns(2).Width < 100 Then
                        lvObjects.Columns(2).Width = 100
                    End If
                    'Column 3:
                    If lvObjects.Columns(3).Width < 100 Then
                        lvObjects.Columns(3).Width = 100
                    End If
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' The Finally block hides the spinner again, which does no harm.
            HideLoadingCircle()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            HideLoadingCircle()
            lvObjects.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches no controls; its results reach the UI only through ds
    ''' and the two error fields.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        Dim ws As LanreVex.LanreVexWebServices = Nothing

        Try
            ' Cleared first so a previous run's error or data cannot leak into this one.
            GetDataErrorFlag = False
            ErrorString = ""
            ds = Nothing

            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = m_TimeoutInSeconds * 1000

            ' If validation fails, ds stays Nothing and no error is flagged, so the user just sees
            ' the empty placeholder.
            If Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_TimeoutInSeconds, True) Then

                ds = ws.GetLatestSharedWorkbooks(m_CurrentUserId, GenCert("GetLatestSharedWorkbooks"))

                If Not ds Is Nothing Then
                    If Not ds.Tables Is Nothing Then
                        ' The service reports failures as a table named ERRORS. Its first cell
                        ' becomes the message, and only non-blank text raises the flag.
                        If ds.Tables(0).TableName = "ERRORS" Then
                            Try
                                If ds.Tables(0).Rows.Count > 0 Then
                                    ErrorString = ""
                                    If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                        ErrorString = CStr(ds.Tables(0).Rows(0)(0))
                                        If Not ErrorString Is Nothing Then
                                            If ErrorString.Trim <> "" Then
                                                GetDataErrorFlag = True
                                            End If
                                        End If
                                    End If
                                End If
                            Catch exTables As Exception

                            End Try
                        End If
                        ' EMPTYDATASET is turned into Nothing so LoadData shows the placeholder.
                        If ds.Tables(0).TableName = "EMPTYDATASET" Then
                            ds = Nothing
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorString = ex.Message
            GetDataErrorFlag = True
            ds = Nothing
        Finally
            ' Disposed in Finally so the client is released on every path.
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The list is rebuilt before the message box appears, so the dialog shows over the updated
    ''' view.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        LoadData()
        If GetDataErrorFlag Then
            bsMessageBox(ErrorString, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End If
    End Sub

    Private Sub lvObjects_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvObjects.DoubleClick
        OpenSelectedWorkbook()
    End Sub

    ''' <summary>
    ''' The placeholder row gets a prompt instead of an event, and a row with a blank location
    ''' raises nothing.
    ''' </summary>
    Private Sub OpenSelectedWorkbook()
        Dim litm As ListViewItem
        litm = GetSelectedListItem()
        If Not litm Is Nothing Then
            If litm.Text = "<Empty>" Then
                bsMessageBox("Really?", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Question, "Not a workbook...")
            Else
                If Not litm.Tag Is Nothing Then
                    If litm.Tag.Trim <> "" Then
                        RaiseEvent OpenWorkbook(CType(litm.Tag, String))
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the first selected item, or Nothing when the list is empty, nothing is selected or
    ''' reading the selection throws.
    ''' </summary>
    Public Function GetSelectedListItem() As ListViewItem
        Dim itm As ListViewItem = Nothing

        Try
            If lvObjects.Items.Count > 0 Then
                If lvObjects.SelectedItems.Count > 0 AndAlso Not lvObjects.SelectedItems(0) Is Nothing Then
                    itm = lvObjects.SelectedItems(0)
                End If
            End If
        Catch ex As Exception
            itm = Nothing
        End Try

        Return itm
    End Function


    ''' <summary>
    ''' Turns a numeric yyyyMMdd value into an MM/dd/yyyy string and returns an empty string on any
    ''' parse failure.
    ''' </summary>
    Private Function GetFormattedDate(ByVal DecDate As Decimal) As String
        Dim fmtInfo As New System.Globalization.DateTimeFormatInfo
        Dim sdate As String
        Dim fdate As String
        Dim adate As Date
        Dim foundat As Integer

        sdate = ""
        fdate = ""
        foundat = 0

        Try
            ' Invariant culture guarantees the decimal separator is a dot, which the InStr search
            ' below relies on.
            sdate = DecDate.ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' InStr is 1-based, so foundat - 1 is the number of digits before the dot.
            foundat = InStr(sdate, ".")
            If foundat > 0 Then
                sdate = sdate.Substring(0, foundat - 1)
            End If
            adate = DateTime.ParseExact(sdate, "yyyyMMdd", fmtInfo)
            ' In a .NET custom format the slashes become the current culture's date separator.
            fdate = Format(adate, "MM/dd/yyyy")
        Catch ex As Exception
            fdate = ""
        End Try

        Return fdate

    End Function

    ''' <summary>
    ''' Centres the spinner over the list view. With the list at X 10 and width 200 and a spinner 40
    ''' wide, X becomes 10 + 100 - 20 = 90.
    ''' </summary>
    Private Sub ShowLoadingCircle()
        Dim pt As New Point

        Me.LoadingCircle.Visible = False
        Me.LoadingCircle.Active = False

        '' set the location in the center of the list view
        pt.X = Me.lvObjects.Location.X + Me.lvObjects.Width / 2 - Me.LoadingCircle.Width / 2
        pt.Y = Me.lvObjects.Location.Y + Me.lvObjects.Height / 2 - Me.LoadingCircle.Height / 2

        ' A spinner larger than the list would give a position left of or above the list, so it is
        ' pinned to the list's top-left corner.
        If pt.X < Me.lvObjects.Location.X Then pt.X = Me.lvObjects.Location.X
        If pt.Y < Me.lvObjects.Location.Y Then pt.Y = Me.lvObjects.Location.Y

        Me.LoadingCircle.Location = pt

        Me.LoadingCircle.Visible = True
        Me.LoadingCircle.Active = True

        ' Lets the spinner paint before the worker starts, since InitData starts it straight after
        ' this returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub HideLoadingCircle()
        Me.LoadingCircle.Visible = False
        Me.LoadingCircle.Active = False

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Carries the location string taken from the selected row's Tag.
    ''' </summary>
    Public Event OpenWorkbook(ByVal Location As String)


End Class
