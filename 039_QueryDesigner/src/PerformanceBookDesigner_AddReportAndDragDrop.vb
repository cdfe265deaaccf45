' Handles adding reports to the performance book's selected tab, plus drag and drop of the chart,
' grid and learn-more labels onto four quadrant panels. AddNewReport and AddExistingReport each
' take a server path from a file dialog, reach the web service for a report id and the book home
' folder, then append a tab entry with a relative url and load the report. Both share form state
' with the rest of the designer: m_CurReport, m_CurReportId, m_Reports, m_Tabs and the current tab
' entry and its index. Each label starts a Link drag carrying a tag string, and each quadrant's
' DragDrop checks that a report is open and the panel is empty before calling PanelDrop. Many
' click handlers only hide the floating lstReports list.
Imports System.Data.SQLite
Imports System.IO
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.Skins
Imports DevExpress.XtraGrid.Views.Grid


Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region

#Region "Add Report"
    ''' <summary>
    ''' Runs two dialogs, the server open dialog and then the name and description form, and changes
    ''' nothing if either is cancelled. On success it creates the server record, builds a new report
    ''' document and a matching tab entry, makes them the current report, saves, and reloads. Both
    ''' dialogs are disposed on every normal exit path.
    ''' </summary>
    Private Sub AddNewReport()
        Dim xReportName As String = ""
        Dim xDescription As String = ""
        Dim FullFileName As String = ""
        Dim CurrentFolderPath As String = ""
        Dim TypeList As String = ""
        Dim relativeReportPath As String = ""
        Dim CurReportId As Integer
        Dim FileName As String
        Dim xCreateReport As NorteVo.Parsers.CreatePerformanceBookReportRecord

        '-----
        Dim index As Integer = -1
        Dim bookRptIndex As Integer
        Dim Rpt As PBLib.ELDENIA.PerformanceBooks.Reports.report
        Dim CurTab As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab
        Dim tabRpt As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report
        Dim TabName As String
        Dim xInfoObjects As String = ""
        Dim secondDot As Integer
        '-----

        Dim dlg As New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.OpenDialog, m_WebServiceURL)
        dlg.CurrentUserId = m_CurUserId
        dlg.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.PerformanceBookReports
        dlg.ShowDialog()
        If dlg.Status = True Then
            CurrentFolderPath = dlg.FullPath
            Dim fi As New FileInfo(dlg.FullPath)
            FileName = fi.Name
            ' InStr is 1-based, so the position minus one is the zero-based length before the
            ' first dot: "Budget.Q1.xml" gives 7, and Substring(0, 6) gives "Budget". Only the
            ' text before the first dot is kept as the default name.
            secondDot = InStr(FileName, ".")
            If secondDot > 0 Then
                FileName = FileName.Substring(0, secondDot - 1)
            End If
            ' This local has the same name as the enclosing method and shadows it inside this
            ' block; it is the name and description dialog.
            Dim AddNewReport As New NewPerformanceBookReport()
            AddNewReport.txtName.Text = FileName
            AddNewReport.ShowDialog()
            If AddNewReport.Status = True Then
                xReportName = AddNewReport.ReportName
                xDescription = AddNewReport.Description
                Dim ws As New NorteVo.LanreVex.LanreVexWebServices()
                ws.Url = m_WebServiceURL
                ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

                ' The returned string is split by GetBlueSkyHomes using m_AppSeparator; only its
                ' PerformanceBookHome value is used below.
                xInfoObjects = ws.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))

                Dim xBlueSkyHomes As New NorteVo.Parsers.GetBlueSkyHomes(xInfoObjects, m_AppSeparator)
                Dim xPBHome As String = xBlueSkyHomes.PerformanceBookHome

                ' The relative url is the full path with the home folder removed, compared without
                ' case, then prefixed with "..". Example: path "C:\PB\Sales\r1.xml" and home
                ' "c:\pb" give "\SALES\R1.XML", then "..\SALES\R1.XML". The result stays upper
                ' case, Replace removes every occurrence rather than only a leading one, and if
                ' the home is not found the whole path gets the prefix.
                relativeReportPath = CurrentFolderPath.ToUpper().Replace(xPBHome.ToUpper(), "")
                relativeReportPath = ".." + relativeReportPath

                ' Sends the name, description, full and relative paths, the user and today's date
                ' as a short date string in the current culture.
                xInfoObjects = ws.CreatePerformanceBookReportRecord(xReportName, xDescription, CurrentFolderPath, relativeReportPath, m_CurUserId, Now.Date.ToShortDateString, NorteVo.Globals.GenCert("CreatePerformanceBookReportRecord"))
                xCreateReport = New NorteVo.Parsers.CreatePerformanceBookReportRecord(xInfoObjects, m_AppSeparator)

                ' Form state changes only on success; on any other return type the error text is
                ' shown and the report that was already open stays loaded.
                If xCreateReport.ReturnType = NorteVo.Parsers.ReturnTypes.CallWasSuccessful Then
                    ' The previous report is cleared before the new objects are assigned to the
                    ' current-report fields.
                    ClearTheCurrentReport()
                    CurReportId = xCreateReport.ReportId
                    TabName = GetSelectedTabName()
                    ' The new entry goes into whichever tab is selected when the server call
                    ' returns, looked up by its name.
                    CurTab = m_Tabs.Document.tabCollection.GetTabByName(TabName)

                    ' The report document and the tab entry receive the same id string and the
                    ' same name, which is how the tab entry points at this report.
                    Rpt = New PBLib.ELDENIA.PerformanceBooks.Reports.report()
                    Rpt.name = xReportName
                    Rpt.title.label = xReportName
                    Rpt.id = CurReportId.ToString

                    tabRpt = New PBLib.ELDENIA.PerformanceBooks.TabNavigation.report()
                    tabRpt.name = xReportName
                    tabRpt.id = xCreateReport.ReportId.ToString
                    tabRpt.url = relativeReportPath
                    ' Add returns the entry's position in the tab's report list; it is kept in
                    ' m_CurTabReportIndex alongside the entry itself.
                    bookRptIndex = CurTab.reports.Add(tabRpt)

                    ' These four fields make the new report the one the rest of the designer works
                    ' on.
                    m_CurReport = Rpt
                    m_CurReportId = CurReportId
                    m_CurTabReport = tabRpt
                    m_CurTabReportIndex = bookRptIndex

                    ' The container is created on first use, then its document is replaced by the
                    ' new report so that Save writes it before LoadReport reads it back.
                    If m_Reports Is Nothing Then m_Reports = New PBLib.ELDENIA.PerformanceBooks.PBReport()
                    m_Reports.Document = m_CurReport
                    Save()
                    LoadReport()
                Else
                    NorteVo.Globals.bsMessageBox(xCreateReport.ErrorMessage, , , "Error")
                End If
            End If
            AddNewReport.Dispose()
        End If
        dlg.Dispose()

    End Sub
    ''' <summary>
    ''' Uses the import dialog to pick an existing report file and asks the server for its id. On an
    ''' error it shows the message and closes the whole designer form. Otherwise it saves any open
    ''' report, clears it, loads the chosen one, redraws the quadrants and appends a tab entry.
    ''' Unlike AddNewReport it does not set m_CurTabReport or m_CurTabReportIndex.
    ''' </summary>
    Private Sub AddExistingReport()
        Dim xReportName As String = ""
        Dim FullFileName As String = ""
        Dim CurrentFolderPath As String = ""
        Dim TypeList As String = ""
        Dim relativeReportPath As String = ""

        Dim CurTabName As String
        Dim ObjId As NorteVo.Parsers.GetObjectIdFromPath
        Dim xReportId As Integer

        Dim dlg As New NorteVo.BlueSkyOpenSaveForm(NorteVo.BlueSkyOpenSaveForm.DialogTypes.ImportDialog, m_WebServiceURL)
        dlg.CurrentUserId = m_CurUserId
        dlg.SelectedArea = NorteVo.BlueSkyOpenSaveForm.ServerAreas.PerformanceBookReports
        dlg.ShowDialog()
        If dlg.Status = True Then
            FullFileName = dlg.FullPath
            Dim ws As New LanreVex.LanreVexWebServices()
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            TypeList = ws.GetPerformanceBookReportIdFromPath(FullFileName, NorteVo.Globals.GenCert("GetPerformanceBookReportIdFromPath"))
            ObjId = New NorteVo.Parsers.GetObjectIdFromPath(TypeList, m_AppSeparator)
            If ObjId.ReturnType = NorteVo.Parsers.ReturnTypes.ErrorOccured Then
                NorteVo.Globals.bsMessageBox(ObjId.ErrorMessage & vbNewLine & "Add Existing Report", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                Me.Close()
            Else
                ' Save runs only when a report is open, so its edits are written before
                ' ClearTheCurrentReport discards them.
                If Not (m_CurReport Is Nothing) Then
                    Save()
                End If
                ClearTheCurrentReport()
                xReportId = ObjId.ID
                ' Loading comes before the tab entry is built, because the entry's name and id are
                ' read from m_Reports.Document afterwards.
                LoadReport(xReportId)
                RefreshQuadrants()
                TypeList = ws.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
                Dim xBlueSkyHomes As New NorteVo.Parsers.GetBlueSkyHomes(TypeList, m_AppSeparator)
                Dim xPBHome As String = xBlueSkyHomes.PerformanceBookHome

                relativeReportPath = FullFileName.ToUpper().Replace(xPBHome.ToUpper(), "")              'remove folder up to that starting with repdev
                ' Same derivation as in AddNewReport: the result is upper case and starts with
                ' "..".
                relativeReportPath = ".." + relativeReportPath

                CurTabName = GetSelectedTabName()
                Dim CurTab As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = m_Tabs.Document.tabCollection.GetTabByName(CurTabName)
                Dim TabRpt As New PBLib.ELDENIA.PerformanceBooks.TabNavigation.report()
                ' Name and id come from the document that LoadReport(xReportId) just placed in
                ' m_Reports, not from the file name.
                TabRpt.name = m_Reports.Document.name
                TabRpt.id = m_Reports.Document.id()
                TabRpt.url = relativeReportPath
                Dim BookRptIndex As Integer = CurTab.reports.Add(TabRpt)
                ' The floating report list is hidden once the entry has been added.
                lstReports.Visible = False
            End If
        End If
        dlg.Dispose()
    End Sub
    ''' <summary>
    ''' Double-clicking an entry in the report list switches to that report. Nothing happens when no
    ''' item is selected or when the chosen id equals m_CurReportId, so the open report is not saved
    ''' and reloaded needlessly. Otherwise the open report is saved first, then the chosen one
    ''' loaded.
    ''' </summary>
    Private Sub lstReports_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstReports.DoubleClick

        Dim chosen As listReportItem = CType(lstReports.SelectedItem, listReportItem)
        If chosen Is Nothing Then Return
        If chosen.Id = m_CurReportId Then Return
        Save()
        LoadReport(chosen.Id)
        ' DoEvents lets pending window messages, such as repaints from the load, run before the
        ' quadrants are refreshed.
        Application.DoEvents()
        RefreshQuadrants()
    End Sub

#End Region


#Region "Menu Events"
    ''' <summary>
    ''' Opening the tabs menu hides the floating report list; DoEvents processes the hide at once so
    ''' the list is gone before the menu draws.
    ''' </summary>
    Private Sub TabsMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TabsMenu.Opening
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
#End Region

#Region "Bottom Events"
    ''' <summary>
    ''' Clicking any bottom quadrant panel hides the floating report list; the handlers in this
    ''' region and the next two repeat the same two steps for other panels.
    ''' </summary>
    Private Sub pBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pBottom.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pBottomLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pBottomLeft.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pBottomRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pBottomRight.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub

#End Region
#Region "TopX Events"
    ''' <summary>
    ''' Same as the bottom panels: a click on any top-area panel hides the report list and repaints
    ''' at once.
    ''' </summary>
    Private Sub pLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pToolbarLeft.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pTabs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTabs.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pToolbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pToolbar.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pTopLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTopLeft.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pTopRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pTopRight.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
#End Region

#Region "Off Events"
    ''' <summary>
    ''' Clicks on the tool strip and on the remaining background panels also dismiss the report
    ''' list.
    ''' </summary>
    Private Sub ToolStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub buffer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buffer.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub pToolbarHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pToolbarHeader.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
    Private Sub Panel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.Click
        lstReports.Visible = False
        Application.DoEvents()
    End Sub
#End Region

    Private Sub pToolbarHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pToolbarHeader.Paint

    End Sub

    Private Sub pToolbarLeft_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pToolbarLeft.Paint

    End Sub

    ''' <summary>
    ''' Picks black or white text for a background by summing its red, green and blue values (range
    ''' 0 to 765). A sum above 254 gives black, otherwise white: (100, 100, 60) sums to 260 and gets
    ''' black, (80, 80, 80) sums to 240 and gets white. A new brush is created on every call, and
    ''' brushes are disposable.
    ''' </summary>
    Private Function GetAppropriateBrush(ByVal clr As Color) As SolidBrush
        Dim lum As Integer
        lum = CInt(clr.R) + CInt(clr.G) + CInt(clr.B)
        If lum > 254 Then
            Return New SolidBrush(Color.Black)
        Else
            Return New SolidBrush(Color.White)
        End If

    End Function

    ''' <summary>
    ''' Runs on every form paint. It stores the skin-translated back color in m_CurrentBackColor and
    ''' picks m_DarkColor by skin name for seven named skins. For any other skin m_DarkColor keeps
    ''' whatever value it already had. The two toolbar panels are invalidated afterwards so they
    ''' repaint once both colors have been updated.
    ''' </summary>
    Private Sub PerformanceBookDesigner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim skinName As String

        m_CurrentBackColor = CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(Me.BackColor)
        skinName = CommonSkins.GetSkin(Me.LookAndFeel).Name
        If skinName = "Caramel" Then
            m_DarkColor = Color.FromArgb(225, 210, 181)
        ElseIf skinName = "Money Twins" Then
            m_DarkColor = Color.FromArgb(117, 179, 238)
        ElseIf skinName = "Lilian" Then
            m_DarkColor = Color.FromArgb(145, 154, 195)
        ElseIf skinName = "The Asphalt World" Then
            m_DarkColor = Color.FromArgb(92, 162, 227)
        ElseIf skinName = "iMaginary" Then
            m_DarkColor = Color.FromArgb(137, 205, 255)
        ElseIf skinName = "Black" Then
            m_DarkColor = Color.FromArgb(199, 199, 202)
        ElseIf skinName = "Blue" Then
            m_DarkColor = Color.FromArgb(176, 195, 217)
        End If
        Me.pToolbarLeft.Invalidate()
        Me.pToolbarHeader.Invalidate()



    End Sub
    '------------------------------------
    '-----Action QuadrantControls------
    '------------------------------------
#Region "ObjectLabels"
    ''' <summary>
    ''' Raised repeatedly while a drag from this label is under way. When Cursor_FromImage returns a
    ''' cursor built from the label's image, the default drag cursors are switched off and the form
    ''' shows that cursor; when it returns Nothing, the system drag cursors stay.
    ''' </summary>
    Private Sub lblPieChart_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblPieChart.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblPieChart.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    ''' <summary>
    ''' The form cursor is reset when the drag ends by a drop or a cancel; while the drag continues,
    ''' the image cursor stays.
    ''' </summary>
    Private Sub lblPieChart_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblPieChart.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' A left press starts a Link drag whose data is only the string "PIECHART"; this tag is what
    ''' the quadrant's drop handler passes on to PanelDrop. DoDragDrop does not return until the
    ''' drag ends. Quadrant DragEnter handlers set the Link effect, which must be among the effects
    ''' offered here for a drop to be accepted.
    ''' </summary>
    Private Sub lblPieChart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPieChart.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("PIECHART", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Leaving the label removes the hover border and restores the cursor in case a drag cursor is
    ''' still shown.
    ''' </summary>
    Private Sub lblPieChart_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblPieChart.MouseLeave
        Me.lblPieChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Hovering draws a single border to mark the label as draggable.
    ''' </summary>
    Private Sub lblPieChart_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblPieChart.MouseHover
        Me.lblPieChart.BorderStyle = BorderStyle.FixedSingle
    End Sub
    ''' <summary>
    ''' Releasing the button clears the hover border and the drag cursor, the same as leaving the
    ''' label.
    ''' </summary>
    Private Sub lblPieChart_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPieChart.MouseUp
        Me.lblPieChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Bar chart label: same feedback, drag-end, hover and release handling as the pie chart label.
    ''' </summary>
    Private Sub lblBarChart_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblBarChart.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblBarChart.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    Private Sub lblBarChart_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblBarChart.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub lblBarChart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBarChart.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The tag for this label is "BARCHART".
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("BARCHART", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub lblBarChart_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblBarChart.MouseHover
        Me.lblBarChart.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub lblBarChart_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblBarChart.MouseLeave
        Me.lblBarChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblBarChart_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBarChart.MouseUp
        Me.lblBarChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Line chart label: same handling as the pie chart label.
    ''' </summary>
    Private Sub lblLineChart_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblLineChart.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblLineChart.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    Private Sub lblLineChart_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblLineChart.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub lblLineChart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLineChart.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The tag for this label is "LINECHART".
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("LINECHART", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub lblLineChart_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblLineChart.MouseHover
        Me.lblLineChart.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub lblLineChart_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblLineChart.MouseLeave
        Me.lblLineChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblLineChart_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLineChart.MouseUp
        Me.lblLineChart.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Combined line and bar label: same handling as the pie chart label.
    ''' </summary>
    Private Sub lblLineBar_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblLineBar.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblLineBar.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    Private Sub lblLineBar_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblLineBar.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub lblLineBar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLineBar.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The tag is "LINEBARCHART", which differs from the label's name.
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("LINEBARCHART", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub lblLineBar_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblLineBar.MouseHover
        Me.lblLineBar.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub lblLineBar_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblLineBar.MouseLeave
        Me.lblLineBar.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblLineBar_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLineBar.MouseUp
        Me.lblLineBar.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Data grid label: same handling as the pie chart label.
    ''' </summary>
    Private Sub lblDataGrid_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblDataGrid.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblDataGrid.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    Private Sub lblDataGrid_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblDataGrid.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub lblDataGrid_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDataGrid.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The tag for this label is "DATAGRID".
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("DATAGRID", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub lblDataGrid_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblDataGrid.MouseHover
        Me.lblDataGrid.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub lblDataGrid_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblDataGrid.MouseLeave
        Me.lblDataGrid.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblDataGrid_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDataGrid.MouseUp
        Me.lblDataGrid.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Learn-more label: same handling as the pie chart label.
    ''' </summary>
    Private Sub lblLearnMore_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lblLearnMore.GiveFeedback
        Dim cur As Cursor = Cursors.Default
        cur = Cursor_FromImage(Me.lblLearnMore.Image)
        If Not (cur Is Nothing) Then
            e.UseDefaultCursors = False
            Me.Cursor = cur
        End If
    End Sub
    Private Sub lblLearnMore_QueryContinueDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lblLearnMore.QueryContinueDrag
        If e.Action = DragAction.Drop Then
            Me.Cursor = Cursors.Default
        End If
        If e.Action = DragAction.Cancel Then
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub lblLearnMore_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLearnMore.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The tag for this label is "LEARNMORE".
                DirectCast(sender, System.Windows.Forms.Label).DoDragDrop("LEARNMORE", System.Windows.Forms.DragDropEffects.[Link])
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub lblLearnMore_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles lblLearnMore.MouseHover
        Me.lblLearnMore.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub lblLearnMore_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblLearnMore.MouseLeave
        Me.lblLearnMore.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub lblLearnMore_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLearnMore.MouseUp
        Me.lblLearnMore.BorderStyle = BorderStyle.None
        Me.Cursor = Cursors.Default
    End Sub

#End Region
#Region "Quadrants"
    ''' <summary>
    ''' A drop is refused while m_CurReportId is -1, the value meaning no report is open. It is also
    ''' refused when the panel already holds any control, which keeps each quadrant to one
    ''' information object. Only after both checks does PanelDrop receive this panel with the drag
    ''' arguments.
    ''' </summary>
    Private Sub pTopLeft_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pTopLeft.DragDrop
        If m_CurReportId = -1 Then
            NorteVo.Globals.bsMessageBox("You must first create a report.  Right-click on the Tab, and select Add Report", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If
        If pTopLeft.Controls.Count >= 1 Then
            NorteVo.Globals.bsMessageBox("Information Object already exists in this quadrant.  To change this object, simply double-click it and modify it in the Wizard.", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            ' The highlight set by DragEnter is cleared here, because this branch ends the drop
            ' without calling PanelDrop.
            pTopLeft.BorderStyle = BorderStyle.None
            Exit Sub
        End If
        PanelDrop(pTopLeft, sender, e)
    End Sub
    ''' <summary>
    ''' Every drag entering the panel is offered Link, whatever its data format; the tag is checked
    ''' only at drop time. The border marks the target.
    ''' </summary>
    Private Sub pTopLeft_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pTopLeft.DragEnter
        e.Effect = DragDropEffects.Link
        pTopLeft.BorderStyle = BorderStyle.FixedSingle
    End Sub
    ''' <summary>
    ''' The highlight is removed when the drag moves off without dropping.
    ''' </summary>
    Private Sub pTopLeft_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pTopLeft.DragLeave
        pTopLeft.BorderStyle = BorderStyle.None
    End Sub
    '------------------------------------
    Private Sub pBottomLeft_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pBottomLeft.DragDrop
        ' Bottom-left quadrant: same two checks as the top-left one before PanelDrop.
        If m_CurReportId = -1 Then
            NorteVo.Globals.bsMessageBox("You must first create a report.  Right-click on the Tab, and select Add Report", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If
        If pBottomLeft.Controls.Count >= 1 Then
            NorteVo.Globals.bsMessageBox("Information Object already exists in this quadrant.  To change this object, simply double-click it and modify it in the Wizard.", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            pBottomLeft.BorderStyle = BorderStyle.None
            Exit Sub
        End If
        PanelDrop(pBottomLeft, sender, e)
    End Sub
    ''' <summary>
    ''' Same enter and leave highlighting as the top-left quadrant.
    ''' </summary>
    Private Sub pBottomLeft_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pBottomLeft.DragEnter
        e.Effect = DragDropEffects.Link
        pBottomLeft.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub pBottomLeft_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pBottomLeft.DragLeave
        pBottomLeft.BorderStyle = BorderStyle.None
    End Sub
    '------------------------------------
    Private Sub pTopRight_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pTopRight.DragDrop
        ' Top-right quadrant: same two checks as the top-left one before PanelDrop.
        If m_CurReportId = -1 Then
            NorteVo.Globals.bsMessageBox("You must first create a report.  Right-click on the Tab, and select Add Report", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If
        If pTopRight.Controls.Count >= 1 Then
            NorteVo.Globals.bsMessageBox("Information Object already exists in this quadrant.  To change this object, simply double-click it and modify it in the Wizard.", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            pTopRight.BorderStyle = BorderStyle.None
            Exit Sub
        End If
        PanelDrop(pTopRight, sender, e)
    End Sub
    ''' <summary>
    ''' Same enter and leave highlighting as the top-left quadrant.
    ''' </summary>
    Private Sub pTopRight_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pTopRight.DragEnter
        e.Effect = DragDropEffects.Link
        pTopRight.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub pTopRight_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pTopRight.DragLeave
        pTopRight.BorderStyle = BorderStyle.None
    End Sub
    '------------------------------------
    Private Sub pBottomRight_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles pBottomRight.DragDrop
        ' Bottom-right quadrant: same two checks as the top-left one before PanelDrop.
        If m_CurReportId = -1 Then
            NorteVo.Globals.bsMessageBox("You must first create a report.  Right-click on the Tab, and select Add Report", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If
        If pBottomRight.Controls.Count >= 1 Then
            NorteVo.Globals.bsMessageBox("Information Object already exists in this quadrant.  To change this object, simply double-click it and modify it in the Wizard.", , NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            pBottomRight.BorderStyle = BorderStyle.None
            Exit Sub
        End If
        PanelDrop(pBottomRight, sender, e)
    End Sub
    ''' <summary>
    ''' Same enter and leave highlighting as the top-left quadrant.
    ''' </summary>
    Private Sub pBottomRight_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles pBottomRight.DragEnter
        e.Effect = DragDropEffects.Link
        pBottomRight.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub pBottomRight_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pBottomRight.DragLeave
        pBottomRight.BorderStyle = BorderStyle.None
    End Sub

#End Region

End Class
