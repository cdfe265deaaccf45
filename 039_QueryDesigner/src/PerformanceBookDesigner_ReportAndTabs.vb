' Loads a performance book report into the designer form and manages the tab strips used to pick
' reports. LoadReport first clears the four quadrant panels and then finds the tab that holds the
' current report. It reads the page-level drop-down filter data through the web service proxy and
' fills PageFilterList from it. It then builds one QuadrantObject per quadrant and docks each into
' a panel chosen by its position. The rest treats the right and left tab strips, four pages each,
' as one strip with a single selection, and shows a report list (lstReports) under the clicked
' tab. All of these methods share the form's m_Reports, m_Tabs, m_Cur* and m_DropDownList* fields.
Imports System.Windows.Forms
Imports NorteVo
Imports System.Xml.Serialization
Imports System.Web.Services
Imports PBLib.ELDENIA
Imports CyroVia.CustomControls
Imports NorteVo.LanreVex

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "CLASS VARIABLES"

#End Region

#Region "LOADING THE REPORT"
    'pTopLeft
    'pBottomLeft
    'pTopRight
    'pBottomRight
    Public Sub LoadReport()
        ' Builds the whole designer view from m_Reports.Document. It also fills Nothing members of
        ' that document with empty values, so the data object itself is changed while loading.
        Dim objQuadrant As QuadrantObject
        Dim objQuadrantData As PerformanceBooks.Reports.quadrant
        Dim objTitleDefault As PerformanceBooks.Reports.QuadrantTitleDefaults
        Dim dr As DataRow
        Dim strProtocal As String = ""
        Dim objGCQP As NorteVo.Parsers.GetQueryPath
        Dim ds As DataSet
        Dim tabObj As PerformanceBooks.TabNavigation.tab
        Dim tabReport As PerformanceBooks.TabNavigation.report
        Dim strBase As String = ""
        Dim strPerformanceBasePath As String = ""
        Dim strXML As String = ""
        Dim objColumn As PerformanceBooks.Reports.consumerscolumn
        Dim objDataHandler As Documents.QueryDocumentManager
        Dim txt As String = ""
        Dim strNewLine As String
        Dim QuadrantCount As Integer
        Dim strXSD As String

        strXSD = ""
        strNewLine = Microsoft.VisualBasic.vbNewLine
        QuadrantCount = 0
        ' Runs before the Nothing check, so when no document is loaded the designer is left empty
        ' with its filter fields reset.
        ClearTheCurrentReport()
        If m_Reports Is Nothing OrElse m_Reports.Document Is Nothing Then Return
        m_CurReport = m_Reports.Document
        m_CurReportId = m_Reports.Document.id

        ' -1 is the "not found" value that the outer loop below tests, so the reset must come
        ' before the scan.
        m_CurTabReportIndex = -1
        For Each tabObj In m_Tabs.Document.tabCollection
            ' The scan stops at the first tab that holds the report. The index is its position in
            ' that tab's list, or -1 when no tab holds it.
            For Each tabReport In tabObj.reports
                If tabReport.id = m_CurReportId Then
                    m_CurTabReport = tabReport
                    m_CurTabReportIndex = tabObj.reports.IndexOf(tabReport)
                    Exit For
                End If
            Next
            If m_CurTabReportIndex >= 0 Then Exit For
        Next
        ' These fills guarantee that the title members are non-Nothing. Later code relies on that,
        ' such as the .Trim on m_DropDownListQueryId.
        If m_Reports.Document.title Is Nothing Then m_Reports.Document.title = New PerformanceBooks.Reports.title
        If m_Reports.Document.title.list Is Nothing Then m_Reports.Document.title.list = ""
        If m_Reports.Document.title.url Is Nothing Then m_Reports.Document.title.url = ""
        If m_Reports.Document.title.QueryId Is Nothing Then m_Reports.Document.title.QueryId = ""
        If m_Reports.Document.title.defaults Is Nothing Then m_Reports.Document.title.defaults = New PerformanceBooks.Reports.defaults
        If m_Reports.Document.title.defaults.value Is Nothing Then m_Reports.Document.title.defaults.value = ""

        'LOAD UP THE DROP DOWN INFORMATION
        m_DropDownListFieldName = m_Reports.Document.title.list
        m_DropDownListDataURL = m_Reports.Document.title.url
        m_DropDownListQueryId = m_Reports.Document.title.QueryId
        m_DropDownListDefaultValue = m_Reports.Document.title.defaults.value

        'WebServices
        Dim objBS As New NorteVo.LanreVex.LanreVexWebServices
        ' One proxy serves both the GetQueryPath call and the ReadFromTextFile calls below. Each
        ' call passes a certificate that GenCert builds for that method's name.
        objBS.Url = m_WebServiceURL
        objBS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

        'LOAD UP THE ACTUAL PERFORMANCE BOOK QUERY DATA
        'SET THE BLUE SKY HOME DIRECTORY
        strBase = m_BlueSkyHome
        strPerformanceBasePath = m_PerformanceBookHome
        ' Both home paths must be non-empty, because indexing the last character fails on an empty
        ' string. A trailing backslash is added so the Replace below matches: "Home" becomes
        ' "Home\".
        If strBase(strBase.Length - 1) <> "\" Then strBase &= "\"
        If strPerformanceBasePath(strPerformanceBasePath.Length - 1) <> "\" Then strPerformanceBasePath &= "\"

        If m_DropDownListQueryId.Trim <> "" Then
            strProtocal = objBS.GetQueryPath(m_DropDownListQueryId, NorteVo.Globals.GenCert("GetQueryPath"))
            objGCQP = New NorteVo.Parsers.GetQueryPath(strProtocal, m_AppSeparator)
            ' Moves the query's path from the base Queries folder to the book's DataSets folder.
            ' With base "B\" and book "P\", "B\Queries\x.xml" becomes "P\DataSets\x.xml". The
            ' Replace is case-sensitive, so a path in other casing is kept unchanged.
            m_DropDownListDataPhysical = objGCQP.QueryPath.Replace(strBase & "Queries\", strPerformanceBasePath & "DataSets\")
            ' The whole path is uppercased before the extension swap. For example,
            ' "P\DataSets\x.xml" becomes "P\DATASETS\X.XSD".
            m_DropDownListDataXSD = m_DropDownListDataPhysical.ToUpper.Replace(".XML", ".XSD")
        Else
            m_DropDownListDataPhysical = ""
            m_DropDownListDataXSD = ""
        End If

        If m_DropDownListDataPhysical.Trim <> "" Then
            ' The data file and its schema are both read as ISO-8859-1 text. Nothing is read when
            ' no query id was set.
            strXML = objBS.ReadFromTextFile(m_DropDownListDataPhysical, "ISO-8859-1", NorteVo.Globals.GenCert("ReadFromTextFile"))
            strXSD = objBS.ReadFromTextFile(m_DropDownListDataXSD, "ISO-8859-1", NorteVo.Globals.GenCert("ReadFromTextFile"))
        End If

        ' Guards against a Nothing result from the read, so the <> "" test below cannot fail.
        If strXML Is Nothing Then strXML = ""
        ' Cleared before the attempt, so a failed or skipped load leaves the filter with no data
        ' table.
        m_DropDownObjectData = Nothing
        If strXML <> "" Then
            objDataHandler = New QueryDesigner.Documents.QueryDocumentManager
            ds = objDataHandler.DataSetFromPerformanceBookDataFile(strXML, strXSD)
            ' The table is used only when the data set has exactly one table. With zero or several
            ' tables the filter stays empty.
            If Not ds Is Nothing AndAlso ds.Tables IsNot Nothing AndAlso ds.Tables.Count = 1 Then
                m_DropDownObjectData = ds.Tables(0)
            End If
        End If
        ' Only the first column of each row becomes an item. DBNull values are skipped, and
        ' duplicate values are added as they are.
        PageFilterList.Properties.Items.Clear()
        If Not m_DropDownObjectData Is Nothing AndAlso m_DropDownObjectData.Rows.Count > 0 Then
            For Each dr In m_DropDownObjectData.Rows
                If IsDBNull(dr(0)) = False Then
                    PageFilterList.Properties.Items.Add(CStr(dr(0)))
                End If
            Next
        End If


        SetDefaultDropDownListValue()



        ' The running count picks the panel for each quadrant. A fifth or later quadrant matches
        ' no Case below, so it is placed in no panel but still gets its handlers.
        QuadrantCount = 0
        For Each objQuadrantData In m_CurReport.quadrants
            QuadrantCount += 1
            objQuadrant = New QuadrantObject(m_WebServiceURL, m_WebServerBase, m_WebProviderBase, m_AppSeparator)
            objQuadrant.CurrentUserId = m_CurUserId
            objQuadrant.CurrentReportName = m_CurReport.title.label
            objQuadrant.WebServiceURL = m_WebServiceURL
            objQuadrant.AppSeparator = m_AppSeparator
            objQuadrant.Quadrant = objQuadrantData
            If objQuadrantData.QueryId Is Nothing Then objQuadrantData.QueryId = ""
            ' Chart type strings are matched by exact case. "pie" maps to Pie and "line" to Line.
            ' "bar" maps to Bar, or to LineBar when the overlay has a non-blank chart type. Any
            ' other value leaves ChartType as the constructor set it.
            If Not objQuadrantData.chart Is Nothing Then
                If Not objQuadrantData.chart.chartType Is Nothing Then
                    Select Case objQuadrantData.chart.chartType
                        Case "pie"
                            objQuadrant.ChartType = QuadrantObject.ChartTypes.Pie
                        Case "line"
                            objQuadrant.ChartType = QuadrantObject.ChartTypes.Line
                        Case "bar"
                            ' Creates an empty overlay in the quadrant data when there is none, so
                            ' the overlay test cannot hit Nothing. This also changes the loaded
                            ' document.
                            If objQuadrant.Quadrant.overlay Is Nothing Then objQuadrant.Quadrant.overlay = New PerformanceBooks.Reports.overlay
                            If objQuadrant.Quadrant.overlay.chartType Is Nothing Then objQuadrant.Quadrant.overlay.chartType = ""
                            If (objQuadrant.Quadrant.overlay.chartType.Trim = "") Then
                                objQuadrant.ChartType = QuadrantObject.ChartTypes.Bar
                            Else
                                objQuadrant.ChartType = QuadrantObject.ChartTypes.LineBar
                            End If
                    End Select
                End If
            End If


            'Fix the learnMore if need be
            If objQuadrantData.learnMore Is Nothing Then objQuadrantData.learnMore = ""
            ' Unwraps a CDATA-style body and turns <br> into line breaks. For example,
            ' "![CDATA[Line1<br>Line2]]" becomes "Line1", a new line, then "Line2".
            txt = objQuadrantData.learnMore
            txt = txt.Replace("![CDATA[", "")
            If txt.Trim.EndsWith("]]") = True Then
                txt = txt.Substring(0, txt.Length - 2)
            End If
            txt = txt.Replace("<br>", strNewLine)
            objQuadrant.TextBoxControl.Text = txt

            'Set the view type
            If Not objQuadrantData.default Is Nothing Then
                ' Names are matched by exact case. An unknown or missing value leaves View at the
                ' control's own default.
                Select Case objQuadrantData.default
                    Case "chart"
                        objQuadrant.View = QuadrantObject.ViewTypes.Chart
                    Case "learnMore"
                        objQuadrant.View = QuadrantObject.ViewTypes.learnMore
                    Case "dataGrid"
                        objQuadrant.View = QuadrantObject.ViewTypes.dataGrid
                End Select
            End If
            'Set the consumer sorting option values
            If Not objQuadrantData.chart Is Nothing Then
                ' Requires chart.series to be set whenever chart is set. IIf evaluates both
                ' branches, and Nothing axes become "".
                objQuadrant.XAxis = IIf(objQuadrantData.chart.series.xAxis Is Nothing, "", objQuadrantData.chart.series.xAxis)
                objQuadrant.YAxis = IIf(objQuadrantData.chart.series.yAxis Is Nothing, "", objQuadrantData.chart.series.yAxis)
                objQuadrant.GroupBy = IIf(objQuadrantData.chart.multiplesBy Is Nothing, "", objQuadrantData.chart.multiplesBy)
                ' YAxisOverlay is set only when an overlay with a chart type exists. After the
                ' "bar" branch above this is always true, so a bar chart with a blank overlay gets
                ' "".
                If Not objQuadrantData.overlay Is Nothing Then
                    If Not objQuadrantData.overlay.chartType Is Nothing Then
                        If objQuadrantData.overlay.chartType.Trim <> "" Then
                            objQuadrant.YAxisOverlay = objQuadrantData.overlay.series.yAxis
                        Else
                            objQuadrant.YAxisOverlay = ""
                        End If
                    End If
                End If
            End If


            'Set the drop down list filters
            objQuadrant.DropDownListFieldName = objQuadrant.Quadrant.title.list
            objQuadrant.DropDownListDataURL = objQuadrant.Quadrant.title.url
            If objQuadrant.Quadrant.title.QueryId Is Nothing Then objQuadrant.Quadrant.title.QueryId = ""
            If objQuadrant.Quadrant.title.QueryId.Trim = "" Then
                objQuadrant.DropDownListQueryId = 0
            Else
                objQuadrant.DropDownListQueryId = objQuadrant.Quadrant.title.QueryId
            End If

            'attempt to fetch the default value by field List
            If Not objQuadrant.DropDownListFieldName Is Nothing AndAlso objQuadrant.DropDownListFieldName.Trim <> "" Then
                If Not objQuadrant.Quadrant.title.defaultsCollection Is Nothing AndAlso objQuadrant.Quadrant.title.defaultsCollection.Count > 0 Then
                    For Each objTitleDefault In objQuadrant.Quadrant.title.defaultsCollection
                        If objTitleDefault.field = objQuadrant.DropDownListFieldName Then
                            objQuadrant.DropDownListDefaultValue = objTitleDefault.value
                            Exit For
                        End If
                    Next
                End If
            End If
            If Not objQuadrant.DropDownListFieldName Is Nothing AndAlso objQuadrant.DropDownListFieldName.Trim <> "" Then
                If objQuadrant.DropDownListDefaultValue Is Nothing Then objQuadrant.DropDownListDefaultValue = ""
                If objQuadrant.DropDownListDefaultValue.Trim = "" AndAlso Not objQuadrant.Quadrant.chart Is Nothing Then
                    ' Needs events and consumers to be present whenever a chart is set. The loop
                    ' does not exit, so the last matching column wins.
                    For Each objColumn In objQuadrant.Quadrant.chart.events.consumers.columnCollection
                        If Not objColumn Is Nothing Then
                            If objColumn.name = objQuadrant.DropDownListFieldName Then
                                objQuadrant.DropDownListDefaultValue = objColumn.default
                                If objQuadrant.DropDownListDefaultValue Is Nothing Then objQuadrant.DropDownListDefaultValue = ""
                            End If
                        End If
                    Next
                End If
            End If


            ' Panels are filled column by column: 1 goes top-left, 2 bottom-left, 3 top-right and
            ' 4 bottom-right.
            Select Case QuadrantCount
                Case 1
                    objQuadrant.Dock = DockStyle.Fill
                    objQuadrant.PageQuadrant = QuadrantObject.PageQuadrants.TopLeft
                    pTopLeft.Controls.Add(objQuadrant)
                Case 2
                    objQuadrant.Dock = DockStyle.Fill
                    objQuadrant.PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft
                    pBottomLeft.Controls.Add(objQuadrant)
                Case 3
                    objQuadrant.Dock = DockStyle.Fill
                    objQuadrant.PageQuadrant = QuadrantObject.PageQuadrants.TopRight
                    pTopRight.Controls.Add(objQuadrant)
                Case 4
                    objQuadrant.Dock = DockStyle.Fill
                    objQuadrant.PageQuadrant = QuadrantObject.PageQuadrants.BottomRight
                    pBottomRight.Controls.Add(objQuadrant)
            End Select
            ' The form handles these quadrant events for configuring events, double-clicking,
            ' deleting and moving a quadrant.
            AddHandler objQuadrant.ConfigureEvents, AddressOf ConfigureEvents
            AddHandler objQuadrant.DblClick, AddressOf Quadrant_DblClick
            AddHandler objQuadrant.DeleteQuadrant, AddressOf Quadrant_Delete
            AddHandler objQuadrant.MoveQuadrant, AddressOf Quadrant_Move
            ' Called once per quadrant, after each one is added.
            SetChartColors()
        Next
        ' Runs once, after all quadrants are placed. The form title then picks up the tab report
        ' name found in the scan above.
        RefilterQuadrants(False)
        UpdateFormName()

    End Sub

    ''' <summary>
    ''' Removes and disposes only the first control of each panel, which is where LoadReport puts
    ''' each quadrant. m_DropDownListDefaultValue is not reset here; LoadReport reassigns it from
    ''' the title. Any exception is swallowed, so a failure partway through leaves the later fields
    ''' as they were.
    ''' </summary>
    Public Sub ClearTheCurrentReport()
        Try
            PageFilterList.Properties.Items.Clear()
            m_DropDownListFieldName = ""
            m_DropDownListDataURL = ""
            m_DropDownListQueryId = ""
            m_DropDownListDataPhysical = ""
            m_DropDownListDataXSD = ""
            m_DropDownObjectData = Nothing
            Dim ctlRemoved As Control
            If pTopLeft.Controls.Count > 0 Then
                ctlRemoved = pTopLeft.Controls(0)
                pTopLeft.Controls.RemoveAt(0)
                ctlRemoved.Dispose()
            End If
            If pBottomLeft.Controls.Count > 0 Then
                ctlRemoved = pBottomLeft.Controls(0)
                pBottomLeft.Controls.RemoveAt(0)
                ctlRemoved.Dispose()
            End If
            If pTopRight.Controls.Count > 0 Then
                ctlRemoved = pTopRight.Controls(0)
                pTopRight.Controls.RemoveAt(0)
                ctlRemoved.Dispose()
            End If
            If pBottomRight.Controls.Count > 0 Then
                ctlRemoved = pBottomRight.Controls(0)
                pBottomRight.Controls.RemoveAt(0)
                ctlRemoved.Dispose()
            End If
            m_CurReport = Nothing
            m_CurReportId = Nothing

            m_CurTabReport = Nothing
            m_CurTabReportIndex = Nothing
            ' Processes pending window messages before LoadReport goes on to rebuild the panels.
            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "HANDLE UI EVENTS"
    ''' <summary>
    ''' Clicking or scrolling the designer panel hides the report list. The scroll handlers also
    ''' invalidate the panel so it repaints at the new offset.
    ''' </summary>
    Private Sub PbDesignerPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PbDesignerPanel.Click
        lstReports.Visible = False
    End Sub

    Private Sub PbDesignerPanel_OnHScroll() Handles PbDesignerPanel.OnHScroll
        PbDesignerPanel.Invalidate()
        lstReports.Visible = False
    End Sub

    Private Sub PbDesignerPanel_OnVScroll() Handles PbDesignerPanel.OnVScroll
        PbDesignerPanel.Invalidate()
        lstReports.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Builds the caption from fixed text plus optional parts. A book named "Sales" with tab report
    ''' "Q1" gives "Performance Book Designer [Sales] [Q1]". Without a book name, the report part
    ''' follows the fixed text directly.
    ''' </summary>
    Private Sub UpdateFormName()
        Dim strTabName As String = ""
        Me.Text = "Performance Book Designer"
        If m_PerfBookName Is Nothing Then m_PerfBookName = ""
        If m_PerfBookName.Trim <> "" Then
            Me.Text &= " [" & m_PerfBookName & "] "
        End If
        If Not m_CurTabReport Is Nothing Then
            Me.Text &= "[" & m_CurTabReport.name & "]"
        End If
    End Sub

    Private Sub PerformanceBookDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            lstReports.Visible = False
        End If
    End Sub

#Region "HANDLE THE TAB ADDING"
    ''' <summary>
    ''' Checks the name for duplicates before checking capacity. A new tab is added to the tab
    ''' document first and then to the UI.
    ''' </summary>
    Private Sub btnAddTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTab.Click
        Dim vFrm As New GetNameForm
        Dim vTab As PerformanceBooks.TabNavigation.tab
        lstReports.Visible = False
        Application.DoEvents()
        vFrm.Setup("Tab name: ", "New Tab")
        vFrm.ShowDialog()
        If vFrm.Status = True Then
            If DoesTabNameExist(vFrm.NewName) Then
                NorteVo.Globals.bsMessageBox("Tab name already exists, please enter a different tab name", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            ElseIf tabsRight.TabPages.Count >= 4 AndAlso tabsLeft.TabPages.Count >= 4 Then
                NorteVo.Globals.bsMessageBox("No more tabs can be added", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Validation")
            Else
                vTab = New PerformanceBooks.TabNavigation.tab
                vTab.name = vFrm.NewName
                m_Tabs.Document.tabCollection.Add(vTab)
                AddTabToUI(vFrm.NewName)

            End If

        End If
    End Sub

    Private Sub AddTabToUI(ByVal name As String)
        Dim NewTab As DevExpress.XtraTab.XtraTabPage
        ' Each strip holds at most four pages, right first, then left. The left strip is shown
        ' only once it gets a page. With eight pages, a new tab gets no page.
        If tabsRight.TabPages.Count < 4 Then
            NewTab = tabsRight.TabPages.Add(name)
            ' The width is a quarter of the strip's width, so four pages fill the strip. For
            ' example, a strip 400 wide gives pages 100 wide.
            NewTab.Width = Math.Abs(tabsRight.Width / 4)
        ElseIf tabsLeft.TabPages.Count < 4 Then
            tabsLeft.Visible = True
            NewTab = tabsLeft.TabPages.Add(name)
            NewTab.Width = Math.Abs(tabsLeft.Width / 4)
        End If
        SyncSelectedTabs()
    End Sub

    ''' <summary>
    ''' Compares names without regard to case, so "Sales" and "SALES" clash. Every tab in the
    ''' document must have a name, because ToUpper is called on it.
    ''' </summary>
    Private Function DoesTabNameExist(ByVal name As String) As Boolean
        Dim tab As PerformanceBooks.TabNavigation.tab
        Dim Status As Boolean = False
        For Each tab In m_Tabs.Document.tabCollection
            If tab.name.ToUpper = name.ToUpper Then
                Status = True
                Exit For
            End If
        Next
        Return Status
    End Function

    ''' <summary>
    ''' The page is removed from the document by its caption and from both strips, since the side it
    ''' came from is not tracked. Nothing happens when neither strip has a selection.
    ''' </summary>
    Private Sub btnDeleteTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTab.Click
        Dim curTab As DevExpress.XtraTab.XtraTabPage = Nothing
        lstReports.Visible = False
        Application.DoEvents()

        'find out if a tab is selected
        curTab = GetSelectedTabPage()
        If Not curTab Is Nothing Then
            If NorteVo.Globals.bsMessageBox("Delete tab: " & curTab.Text & "?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Warning, "Delete tab") = NorteVo.bsMsgBox.ReturnValues.Yes Then
                m_Tabs.Document.tabCollection.Remove(curTab.Text)
                tabsRight.TabPages.Remove(curTab)
                tabsLeft.TabPages.Remove(curTab)
            End If
        End If
        SyncSelectedTabs()
    End Sub

    ''' <summary>
    ''' The right strip wins when both strips have a selection. The result is Nothing when neither
    ''' does.
    ''' </summary>
    Private Function GetSelectedTabPage() As DevExpress.XtraTab.XtraTabPage
        Dim tabPage As DevExpress.XtraTab.XtraTabPage = Nothing
        If Not tabsRight.SelectedTabPage Is Nothing Then
            tabPage = tabsRight.SelectedTabPage
        ElseIf Not tabsLeft.SelectedTabPage Is Nothing Then
            tabPage = tabsLeft.SelectedTabPage
        End If
        Return tabPage
    End Function

    ''' <summary>
    ''' Callers must make sure a tab is selected. With no selection, tabPage stays Nothing and
    ''' reading .Text fails.
    ''' </summary>
    Private Function GetSelectedTabName() As String
        Dim tabPage As DevExpress.XtraTab.XtraTabPage = Nothing
        If Not tabsRight.SelectedTabPage Is Nothing Then
            tabPage = tabsRight.SelectedTabPage
        ElseIf Not tabsLeft.SelectedTabPage Is Nothing Then
            tabPage = tabsLeft.SelectedTabPage
        End If
        Return tabPage.Text
    End Function

    ''' <summary>
    ''' Returns Right both when the right strip has the selection and when neither strip does.
    ''' </summary>
    Private Function GetSelectedTabSide() As TabSides
        Dim ts As TabSides = TabSides.Right
        If Not tabsRight.SelectedTabPage Is Nothing Then
            ts = TabSides.Right
        ElseIf Not tabsLeft.SelectedTabPage Is Nothing Then
            ts = TabSides.Left
        End If
        Return ts
    End Function

    ''' <summary>
    ''' Keeps at most one strip selected. When neither strip has a selection, the side defaults to
    ''' Right and the left strip is cleared.
    ''' </summary>
    Private Sub SyncSelectedTabs()
        Dim side As TabSides
        Dim ts As TabSides = TabSides.Right
        If Not tabsRight.SelectedTabPage Is Nothing Then
            ts = TabSides.Right
        ElseIf Not tabsLeft.SelectedTabPage Is Nothing Then
            ts = TabSides.Left
        End If
        side = ts
        Select Case side
            Case TabSides.Left
                tabsRight.SelectedTabPage = Nothing
            Case TabSides.Right
                tabsLeft.SelectedTabPage = Nothing
        End Select
    End Sub

    Private Sub SetTabSideUnselected(ByVal tabSide As TabSides)
        If tabSide = TabSides.Left Then
            tabsLeft.SelectedTabPage = Nothing
        Else
            tabsRight.SelectedTabPage = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Clearing the other strip first keeps the selection on one side. A click while the list is
    ''' shown only hides it, so clicking twice toggles the list.
    ''' </summary>
    Private Sub tabsRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabsRight.Click
        tabsLeft.SelectedTabPage = Nothing

        If lstReports.Visible = True Then
            lstReports.Visible = False
            Exit Sub
        End If
        Dim g As Graphics = tabsRight.CreateGraphics
        Dim SizeControls As SizeF
        Dim i As Integer
        Dim xTabWidth As Int32 = 0
        Dim p As Point
        ' Adds the measured caption widths of the pages before the selected one, plus 4 for each.
        ' For example, captions measuring 40 and 60 give 40 + 4 + 60 + 4 = 108.
        If tabsRight.SelectedTabPageIndex > 0 Then
            For i = 0 To tabsRight.SelectedTabPageIndex - 1
                SizeControls = g.MeasureString(tabsRight.TabPages.Item(i).Text, tabsRight.Font)
                xTabWidth += SizeControls.Width + 4
            Next
        End If
        g.Dispose()

        If Not tabsRight.SelectedTabPage Is Nothing Then
            ' Converts the page's position to screen coordinates and then to the designer panel's
            ' coordinates. This puts the list at the top of the panel, under the clicked tab.
            p = tabsRight.SelectedTabPage.PointToScreen(New Point(tabsRight.SelectedTabPage.Left, tabsRight.SelectedTabPage.Top))
            lstReports.Left = PbDesignerPanel.PointToClient(p).X + xTabWidth
            lstReports.Top = 0
            BuildReportList(tabsRight.SelectedTabPage.Text)
            ' A tab with no reports shows a single "<empty>" entry with id -1 and a fixed height
            ' of 50.
            If lstReports.Items.Count = 0 Then
                lstReports.Items.Add(New listReportItem("<empty>", -1))
                lstReports.Height = 50
            End If

            lstReports.BringToFront()
            lstReports.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Mirrors tabsRight_Click for the left strip, clearing the right strip's selection first.
    ''' </summary>
    Private Sub tabsLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabsLeft.Click
        tabsRight.SelectedTabPage = Nothing

        If lstReports.Visible = True Then
            lstReports.Visible = False
            Exit Sub
        End If

        Dim g As Graphics = tabsLeft.CreateGraphics
        Dim SizeControls As SizeF
        Dim i As Integer
        Dim xTabWidth As Int32 = 0
        Dim p As Point
        If tabsLeft.SelectedTabPageIndex > 0 Then
            For i = 0 To tabsLeft.SelectedTabPageIndex - 1
                SizeControls = g.MeasureString(tabsLeft.TabPages.Item(i).Text, tabsLeft.Font)
                xTabWidth += SizeControls.Width + 4
            Next
        End If
        g.Dispose()


        If Not tabsLeft.SelectedTabPage Is Nothing Then
            p = tabsLeft.SelectedTabPage.PointToScreen(New Point(tabsLeft.SelectedTabPage.Left, tabsLeft.SelectedTabPage.Top))
            lstReports.Left = PbDesignerPanel.PointToClient(p).X + xTabWidth
            lstReports.Top = 0
            BuildReportList(tabsLeft.SelectedTabPage.Text)
            If lstReports.Items.Count = 0 Then
                lstReports.Items.Add(New listReportItem("<empty>", -1))
                lstReports.Height = 50
            End If

            lstReports.BringToFront()
            lstReports.Visible = True
        End If

    End Sub

    'Reports       tabsLeft      lstReports
    Private Sub BuildReportList(ByVal TabName As String)
        ' Fills lstReports with the named tab's reports and sizes it. The width is the widest
        ' measured name, at least 100, plus 10. The height uses the height of the last measured
        ' name times the item count, capped at 20 rows, plus 10. For example, 5 names of height 13
        ' give 75.
        Dim i As Int32
        Dim g As Graphics
        Dim SizeControls As SizeF
        Dim t As PerformanceBooks.TabNavigation.tab
        Dim r As PerformanceBooks.TabNavigation.report
        Dim MaxLen, MaxHeight As Int32
        MaxLen = 100
        i = 100
        g = Nothing
        Try
            t = m_Tabs.Document.tabCollection.GetTabByName(TabName)
            lstReports.Items.Clear()
            g = lstReports.CreateGraphics
            For Each r In t.reports
                lstReports.Items.Add(New listReportItem(r.name, r.id))
                SizeControls = g.MeasureString(r.name, lstReports.Font)
                MaxLen = SizeControls.Width
                MaxHeight = SizeControls.Height
                If MaxLen > i Then i = MaxLen
            Next
            lstReports.Width = i + 10
            If (lstReports.Items.Count <= 20) Then
                lstReports.Height = (MaxHeight * lstReports.ItemCount) + 10
            Else
                lstReports.Height = (MaxHeight * 20) + 10
            End If

        Catch ex As Exception
        Finally
            If Not g Is Nothing Then
                g.Dispose()
                g = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The chosen path runs only when the dialog's Status is True. New or existing is then
    ''' dispatched to its own method.
    ''' </summary>
    Private Sub btnAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddReport.Click
        Dim vFrm As New NewOrExistingReport
        vFrm.ShowDialog()
        If vFrm.Status = True Then
            Select Case vFrm.NewOrExisting
                Case NewOrExistingReport.NewOrExistingTypes.New
                    AddNewReport()
                Case NewOrExistingReport.NewOrExistingTypes.Existing
                    AddExistingReport()
            End Select
        End If
    End Sub

#End Region

End Class
