' Handles part of the performance book designer form: dropping chart types onto the four page
' panels, the menus that reorder, rename and delete tabs and reports, the web preview and the
' deferred loading of quadrants. Each tab or report change is made twice, once to the in-memory
' document in m_Tabs.Document.tabCollection and once to the visible tab controls or lstReports, so
' the two stay in the same order. Tabs are looked up in the document by their page text, so the
' page caption acts as the key. The MouseUp handlers record the right-clicked tab header in
' m_RightClickedTabPage, and the tab menu items act only on that page. Each page panel holds its
' quadrant as Controls(0), and that is where GetQuadrantObject and Timer1_Tick look for it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports VIS.VISUtils
Imports PBLib.ELDENIA
Imports PelreTo
Imports NorteVo.BrasaZa
Imports System.Web.Services
Imports Framework
Imports NorteVo
Imports DevExpress.XtraEditors
Imports System.Data.SQLite
Imports CR.Framework

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Web Reference Declarations "

#End Region

#Region " Default Code "
    ''' <summary>
    ''' Runs when a chart label is dropped on one of the four page panels. The dragged string names
    ''' the kind of quadrant and is compared in upper case. The drop clears the highlight border on
    ''' the panel and on the source label. Chart and grid drops open a wizard and add its quadrant
    ''' only if the wizard ends with Status True. A learn-more drop skips the wizard and builds a
    ''' text quadrant directly. Any other string adds nothing.
    ''' </summary>
    Private Sub PanelDrop(ByRef pnl As System.Windows.Forms.Panel, ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim objPerfBookQuadrantWizard As PerformanceBookQuadrantWizard = Nothing
        Dim strPage As String = ""

        pnl.BorderStyle = BorderStyle.None

        ' The drag data is read as a String; if the data holds no string this is Nothing and
        ' neither branch below runs.
        Dim strWizardType As String = CType(e.Data.GetData(GetType(String)), String)

        If Not strWizardType Is Nothing Then

            Select Case strWizardType.ToUpper
                Case "PIECHART"
                    Me.lblPieChart.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.Pie, Me.m_WebServiceURL, Me.m_AppSeparator, Me.m_WebServerBase)

                Case "LINECHART"
                    Me.lblLineChart.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.Line, Me.m_WebServiceURL, Me.m_AppSeparator, Me.m_WebServerBase)

                Case "LINEBARCHART"
                    Me.lblLineBar.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.LineBar, Me.m_WebServiceURL, Me.m_AppSeparator, Me.m_WebServerBase)

                Case "BARCHART"
                    Me.lblBarChart.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.Bar, Me.m_WebServiceURL, Me.m_AppSeparator, Me.m_WebServerBase)

                Case "DATAGRID"
                    Me.lblDataGrid.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.Grid, Me.m_WebServiceURL, Me.m_AppSeparator, Me.m_WebServerBase)

                ' Learn-more has no wizard, so the object stays Nothing here and the second block
                ' near the end of the method builds it.
                Case "LEARNMORE"
                    Me.lblLearnMore.BorderStyle = BorderStyle.None
                    objPerfBookQuadrantWizard = Nothing
            End Select

        End If ' if not strWizardType is nothing

        If Not objPerfBookQuadrantWizard Is Nothing Then

            ' The wizard runs its queries as the run-as user and records the designer separately.
            ' GetQuadrantObject instead sets CurrentUserId to m_CurUserId.
            objPerfBookQuadrantWizard.CurrentUserId = Me.m_RunQueryAsUserId
            objPerfBookQuadrantWizard.DesignerUserId = Me.m_CurUserId

            ' The page-level filter passed to the new quadrant is the text of the currently
            ' selected page filter entry. The drop-down field name is forced to an empty string so
            ' the quadrant never receives Nothing.
            strPage = Me.PageFilterList.Properties.Items(Me.PageFilterList.SelectedIndex).ToString()
            If strPage Is Nothing Then strPage = ""
            If Me.m_DropDownListFieldName Is Nothing Then Me.m_DropDownListFieldName = ""

            objPerfBookQuadrantWizard.QuadrantComponent.PageLevelFilterValue = strPage
            objPerfBookQuadrantWizard.QuadrantComponent.PageLevelFilterField = Me.m_DropDownListFieldName
            objPerfBookQuadrantWizard.QuadrantComponent.CurrentBookFilterProfile = Me.m_CurrentBookFilterProfile

            objPerfBookQuadrantWizard.ShowDialog()

            If objPerfBookQuadrantWizard.Status = True Then
                If Not objPerfBookQuadrantWizard.QuadrantComponent Is Nothing Then

                    ' The panel name decides which page corner the quadrant is saved under. A
                    ' panel with any other name leaves PageQuadrant as the wizard set it.
                    If pnl.Name = "pTopLeft" Then
                        objPerfBookQuadrantWizard.QuadrantComponent.PageQuadrant = QuadrantObject.PageQuadrants.TopLeft
                    End If
                    If pnl.Name = "pBottomLeft" Then
                        objPerfBookQuadrantWizard.QuadrantComponent.PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft
                    End If

                    If pnl.Name = "pTopRight" Then
                        objPerfBookQuadrantWizard.QuadrantComponent.PageQuadrant = QuadrantObject.PageQuadrants.TopRight
                    End If
                    If pnl.Name = "pBottomRight" Then
                        objPerfBookQuadrantWizard.QuadrantComponent.PageQuadrant = QuadrantObject.PageQuadrants.BottomRight
                    End If

                    ' Controls(0) is the control that gets docked. The new quadrant therefore
                    ' fills the panel only when the panel was empty before the drop, which is also
                    ' the slot the rest of the form reads.
                    pnl.Controls.Add(objPerfBookQuadrantWizard.QuadrantComponent)
                    pnl.Controls(0).Dock = DockStyle.Fill
                    ' These handlers let the form react when the quadrant asks to be configured,
                    ' is double-clicked, deleted or moved. Without them the quadrant would show
                    ' but ignore those actions.
                    AddHandler objPerfBookQuadrantWizard.QuadrantComponent.ConfigureEvents, AddressOf ConfigureEvents
                    AddHandler objPerfBookQuadrantWizard.QuadrantComponent.DblClick, AddressOf Quadrant_DblClick
                    AddHandler objPerfBookQuadrantWizard.QuadrantComponent.DeleteQuadrant, AddressOf Quadrant_Delete
                    AddHandler objPerfBookQuadrantWizard.QuadrantComponent.MoveQuadrant, AddressOf Quadrant_Move

                    RefreshQuadrants()
                End If
            End If
        End If

        If Not strWizardType Is Nothing Then
            If strWizardType.ToUpper = "LEARNMORE" Then
                ' Builds a learn-more quadrant with empty title, URL and cube fields and
                ' placeholder text in both the data and the text box. Unlike the wizard path, it
                ' is added without calling RefreshQuadrants.
                Dim objQuadrantObject As QuadrantObject = New QuadrantObject(Me.m_WebServiceURL, Me.m_WebServerBase, Me.m_WebProviderBase, Me.m_AppSeparator)

                objQuadrantObject.View = QuadrantObject.ViewTypes.learnMore
                objQuadrantObject.Quadrant.[default] = "learnMore"
                objQuadrantObject.Quadrant.url = ""
                objQuadrantObject.Quadrant.title.label = ""
                objQuadrantObject.Quadrant.cubeURL = ""
                objQuadrantObject.Quadrant.cubeTip = ""

                objQuadrantObject.Quadrant.learnMore = "(enter text/html here...)"
                objQuadrantObject.TextBox.Text = "(enter text/html here...)"

                If pnl.Name = "pTopLeft" Then
                    objQuadrantObject.PageQuadrant = QuadrantObject.PageQuadrants.TopLeft
                End If
                If pnl.Name = "pBottomLeft" Then
                    objQuadrantObject.PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft
                End If

                If pnl.Name = "pTopRight" Then
                    objQuadrantObject.PageQuadrant = QuadrantObject.PageQuadrants.TopRight
                End If
                If pnl.Name = "pBottomRight" Then
                    objQuadrantObject.PageQuadrant = QuadrantObject.PageQuadrants.BottomRight
                End If

                pnl.Controls.Add(objQuadrantObject)
                pnl.Controls(0).Dock = DockStyle.Fill
                AddHandler objQuadrantObject.ConfigureEvents, AddressOf ConfigureEvents

                AddHandler objQuadrantObject.DblClick, AddressOf Quadrant_DblClick
                AddHandler objQuadrantObject.DeleteQuadrant, AddressOf Quadrant_Delete
                AddHandler objQuadrantObject.MoveQuadrant, AddressOf Quadrant_Move

            End If
        End If


    End Sub
    ''' <summary>
    ''' Copies the image onto a new bitmap of the same size and builds a cursor from that bitmap's
    ''' icon handle. The temporary Graphics and Bitmap are disposed once the cursor exists.
    ''' </summary>
    Public Function Cursor_FromImage(ByVal pic As System.Drawing.Image) As System.Windows.Forms.Cursor
        Dim pic2 As Bitmap
        Dim pic2Graphics As Graphics

        pic2 = New Bitmap(pic.Width, pic.Height)
        pic2Graphics = Graphics.FromImage(pic2)
        pic2Graphics.DrawImage(pic, 0, 0, pic.Width, pic.Height)
        pic2Graphics.Dispose()
        Dim objCursor As Cursor = New Cursor(pic2.GetHicon)
        pic2.Dispose()
        Return objCursor
    End Function
    ''' <summary>
    ''' Returns the QuadrantObject held as the panel's first control, or Nothing when the panel is
    ''' empty or holds some other control. It also stamps the designer's user id on the quadrant it
    ''' returns.
    ''' </summary>
    Public Function GetQuadrantObject(ByVal pnl As Panel) As QuadrantObject
        Dim objReturnValue As QuadrantObject = Nothing

        If pnl.Controls.Count > 0 Then
            If TypeOf (pnl.Controls(0)) Is QuadrantObject Then
                objReturnValue = CType(pnl.Controls(0), QuadrantObject)
                objReturnValue.CurrentUserId = Me.m_CurUserId
            End If
        End If
        Return objReturnValue
    End Function
#End Region

#Region " Add/Delete/Modify Performance Book "
    ''' <summary>
    ''' Opens the role assignment dialog for this performance book, keyed by m_PerfBookId, and waits
    ''' for it to close.
    ''' </summary>
    Private Sub btnRoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoles.Click
        Dim objForm As RoleAssignment = New RoleAssignment(Me.m_WebServiceURL, Me.m_PerfBookId, NorteVo.RoleAssignment.ObjectTypes.PerformanceBook)
        objForm.ShowDialog()
    End Sub
#End Region

#Region " Add/Delete/Modify Report Under Tab "
    ''' <summary>
    ''' Both add-report menu items reuse the button handler, so there is a single add path.
    ''' </summary>
    Private Sub mnuAddReport2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddReport2.Click
        btnAddReport_Click(sender, e)
    End Sub
    Private Sub mnuAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddReport.Click
        btnAddReport_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Moves the selected report one place earlier, both in the tab's report list in the document
    ''' and in lstReports. The selected list item's Id is matched against report ids to find its
    ''' position in the document.
    ''' </summary>
    Private Sub mnuMoveReportUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveReportUp.Click
        Dim strTabName As String
        Dim intReportIndex As Integer = -1
        Dim blnFound As Boolean = False

        Try

            strTabName = Me.GetSelectedTabName
            Dim objTab As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = Me.m_Tabs.Document.tabCollection.GetTabByName(strTabName)
            Dim objReportItem As listReportItem = CType(Me.lstReports.SelectedItem, listReportItem)
            Dim intReportId As Integer = objReportItem.Id
            Dim objReport As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report

            ' intReportIndex starts at -1, so after the loop it holds the zero-based position of
            ' the matching report.
            For Each objReport In objTab.reports
                intReportIndex += 1

                If objReport.id = intReportId Then
                    Exit For
                End If
            Next

            ' A report already first (index 0) cannot move up, so nothing changes.
            If intReportIndex <= 0 Then Exit Sub


            objReport = objTab.reports(intReportIndex)
            objTab.reports.Remove(intReportIndex)
            objTab.reports.Insert(intReportIndex - 1, objReport)

            ' A copy of the selected entry is inserted one slot above, the entry at SelectedIndex
            ' is removed, and the selection moves to the new slot. For example, with the selection
            ' at 2, the copy goes in at 1 and the selection ends at 1.
            Dim intListSelect As Integer = Me.lstReports.SelectedIndex - 1
            Me.lstReports.Items.Insert(intListSelect, Me.lstReports.Items(Me.lstReports.SelectedIndex))
            Me.lstReports.Items.RemoveAt(Me.lstReports.SelectedIndex)
            Me.lstReports.SelectedIndex = intListSelect

            ' The form's current-report position and object are updated so later actions use the
            ' report's new place.
            Me.m_CurTabReportIndex = objTab.reports.IndexOf(objReport)
            Me.m_CurTabReport = objReport

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Move Report Up", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.DefaultYes, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Moves the selected report one place later; it mirrors mnuMoveReportUp but in the other
    ''' direction.
    ''' </summary>
    Private Sub mnuMoveReportDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveReportDown.Click
        Dim strTabName As String
        Dim intReportIndex As Integer = -1
        Dim blnFound As Boolean = False

        Try

            strTabName = Me.GetSelectedTabName
            Dim objTab As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = Me.m_Tabs.Document.tabCollection.GetTabByName(strTabName)
            Dim objReportItem As listReportItem = CType(Me.lstReports.SelectedItem, listReportItem)
            Dim intReportId As Integer = objReportItem.Id
            Dim objReport As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report

            For Each objReport In objTab.reports
                intReportIndex += 1

                If objReport.id = intReportId Then
                    Exit For
                End If
            Next

            ' The last-position check is against the number of list entries, so the bottom report
            ' stays where it is.
            If intReportIndex >= Me.lstReports.Items.Count - 1 Then Exit Sub


            objReport = objTab.reports(intReportIndex)
            objTab.reports.Remove(intReportIndex)
            objTab.reports.Insert(intReportIndex + 1, objReport)

            ' Example: in list [a,b,c,d] with b selected at 1, b is inserted at 3 giving
            ' [a,b,c,b,d]. Removing index 1 gives [a,c,b,d], and selecting 3 - 1 = 2 keeps b
            ' selected.
            Dim intListSelect As Integer = Me.lstReports.SelectedIndex + 2
            Me.lstReports.Items.Insert(intListSelect, Me.lstReports.Items(Me.lstReports.SelectedIndex))
            Me.lstReports.Items.RemoveAt(Me.lstReports.SelectedIndex)
            Me.lstReports.SelectedIndex = intListSelect - 1

            Me.m_CurTabReportIndex = objTab.reports.IndexOf(objReport)
            Me.m_CurTabReport = objReport

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Move Report Down", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.DefaultYes, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' After a Yes confirmation, removes the current report (m_CurReportId) from the selected tab
    ''' and loads a neighbouring report. If the tab is left empty, it selects the first tab that
    ''' still has reports.
    ''' </summary>
    Private Sub btnDeleteReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteReport.Click
        Dim strTabName As String
        Dim intReportIndex As Integer = -1

        Try
            If NorteVo.Globals.bsMessageBox("Remove the current report from this book?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.DefaultNo, "Remove?") = bsMsgBox.ReturnValues.No Then Exit Sub

            strTabName = Me.GetSelectedTabName
            Dim objTab As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = Me.m_Tabs.Document.tabCollection.GetTabByName(strTabName)
            Dim objReport As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report

            For Each objReport In objTab.reports
                intReportIndex += 1

                If objReport.id = Me.m_CurReportId Then
                    Exit For
                End If
            Next

            ' If the tab has no reports the index stays -1 and nothing is removed; the empty-tab
            ' branch below then runs.
            If intReportIndex >= 0 Then objTab.reports.Remove(intReportIndex)

            Me.ClearTheCurrentReport()
            ' After removal the same index points at the report that followed the deleted one. If
            ' the deleted report was last, the first report is loaded instead. Example: with
            ' reports [10,20,30], deleting 20 (index 1) loads 30, and deleting 30 (index 2) loads
            ' 10.
            If objTab.reports.Count > 0 Then
                If objTab.reports.Count - 1 >= intReportIndex Then
                    If Not objTab.reports(intReportIndex) Is Nothing Then
                        Me.LoadReport(objTab.reports(intReportIndex).id)
                        Me.RefreshQuadrants()
                    Else
                        Me.LoadReport(objTab.reports(0).id)
                        Me.RefreshQuadrants()
                    End If
                Else
                    Me.LoadReport(objTab.reports(0).id)
                    Me.RefreshQuadrants()
                End If
            Else
                If Me.m_Tabs.Document.tabCollection.Count > 0 Then
                    Dim objTab2 As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = Nothing
                    intReportIndex = -1

                    ' Here intReportIndex is reused as the tab's position in the document, which
                    ' is then mapped onto the two tab controls.
                    For Each objTab2 In Me.m_Tabs.Document.tabCollection
                        intReportIndex += 1

                        If objTab2.reports.Count > 0 Then
                            Me.lstReports.Visible = False

                            ' Tab positions 0 to 3 are selected in tabsRight and later positions
                            ' in tabsLeft, counted from the first page of tabsLeft.
                            If intReportIndex <= 3 Then
                                Me.tabsRight.SelectedTabPageIndex = intReportIndex
                            ElseIf intReportIndex >= 4 Then
                                Me.tabsLeft.SelectedTabPageIndex = intReportIndex - 4
                            End If
                            ' Lets pending window messages from the tab selection be processed
                            ' before the report and its quadrants are loaded.
                            Application.DoEvents()
                            Me.LoadReport(objTab2.reports(0).id)
                            Me.RefreshQuadrants()

                            Exit For
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Remove Report", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.DefaultYes, "Error")
        End Try
    End Sub
#End Region

#Region " Add/Delete/Modify Tabs "
    ''' <summary>
    ''' The menu item reuses the add-tab button handler.
    ''' </summary>
    Private Sub mnuAddTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddTab.Click
        Me.btnAddTab_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Moves the right-clicked tab one place left within its own tab control, and one place up in
    ''' the document, which finds the tab by its caption. The first page of a control is not moved.
    ''' </summary>
    Private Sub mnuMoveTabLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveTabLeft.Click
        If Not Me.m_RightClickedTabPage Is Nothing Then
            Dim clickedTabControl As DevExpress.XtraTab.XtraTabControl = Me.m_RightClickedTabPage.TabControl
            Dim clickedTabPage As DevExpress.XtraTab.XtraTabPage = Me.m_RightClickedTabPage

            If Not clickedTabControl Is Nothing Then
                If clickedTabControl.TabPages.IndexOf(clickedTabPage) > 0 Then
                    Me.m_Tabs.Document.tabCollection.MoveUp(clickedTabPage.Text)
                    clickedTabControl.TabPages.Move(clickedTabControl.TabPages.IndexOf(clickedTabPage) - 1, clickedTabPage)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the right-clicked tab one place right by shifting its neighbour back one slot. For
    ''' example, with pages [A,B,C] and B clicked, C is moved to index 1, giving [A,C,B]. The
    ''' document moves the same tab down by caption.
    ''' </summary>
    Private Sub mnuMoveTabRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveTabRight.Click
        If Not Me.m_RightClickedTabPage Is Nothing Then
            Dim clickedTabControl As DevExpress.XtraTab.XtraTabControl = Me.m_RightClickedTabPage.TabControl
            Dim clickedTabPage As DevExpress.XtraTab.XtraTabPage = Me.m_RightClickedTabPage
            Dim nextTabPage As DevExpress.XtraTab.XtraTabPage

            If Not clickedTabControl Is Nothing Then
                If clickedTabControl.TabPages.IndexOf(clickedTabPage) < (clickedTabControl.TabPages.Count - 1) Then
                    nextTabPage = clickedTabControl.TabPages(clickedTabControl.TabPages.IndexOf(clickedTabPage) + 1)
                    Me.m_Tabs.Document.tabCollection.MoveDown(clickedTabPage.Text)
                    clickedTabControl.TabPages.Move(clickedTabControl.TabPages.IndexOf(nextTabPage) - 1, nextTabPage)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks for a new name and, only when the dialog reports Status True, renames the tab. The
    ''' document is renamed first using the old caption as the key, then the page caption is changed
    ''' to match.
    ''' </summary>
    Private Sub mnuRenameTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenameTab.Click
        Dim objForm As GetNameForm = New GetNameForm()

        If Not Me.m_RightClickedTabPage Is Nothing Then

            objForm.Setup("Tab name: ", "Rename Tab")

            objForm.ShowDialog()
            If objForm.Status = True Then
                Dim clickedTabControl As DevExpress.XtraTab.XtraTabControl = Me.m_RightClickedTabPage.TabControl
                Me.m_Tabs.Document.tabCollection.Rename(Me.m_RightClickedTabPage.Text, objForm.NewName)
                clickedTabControl.TabPages(clickedTabControl.TabPages.IndexOf(Me.m_RightClickedTabPage)).Text = objForm.NewName
            End If

        End If
    End Sub
    ''' <summary>
    ''' After a Yes confirmation, removes the right-clicked tab from the document by caption, along
    ''' with its reports, then removes the page from whichever tab control holds it.
    ''' </summary>
    Private Sub mnuDeleteThisTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteThisTab.Click
        Dim objForm As GetNameForm = New GetNameForm()
        Dim strMessage As String = ""
        Dim strNewLine As String = vbCrLf

        If Not Me.m_RightClickedTabPage Is Nothing Then
            strMessage = "Delete tab: " & Me.m_RightClickedTabPage.Text & "?" & strNewLine & strNewLine
            strMessage &= "Note: This will remove all of the reports under this tab as well"

            If NorteVo.Globals.bsMessageBox(strMessage, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.DefaultNo, "Delete Tab?") = bsMsgBox.ReturnValues.Yes Then

                Me.m_Tabs.Document.tabCollection.Remove(Me.m_RightClickedTabPage.Text)

                With (Me.m_RightClickedTabPage.TabControl)
                    .TabPages.RemoveAt(.TabPages.IndexOf(Me.m_RightClickedTabPage))
                End With

            End If
        End If
    End Sub

    ''' <summary>
    ''' Every mouse-up clears the recorded tab, so the tab menu items do nothing unless the last
    ''' click was a right click on a tab header. A right click also clears the selection in the
    ''' other tab control, so only one of the two controls shows a selected page.
    ''' </summary>
    Private Sub tabsLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabsLeft.MouseUp
        Dim hi As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo
        Dim tabCtrl As DevExpress.XtraTab.XtraTabControl
        Dim ptCursor As Point

        Me.m_RightClickedTabPage = Nothing
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            tabCtrl = CType(sender, DevExpress.XtraTab.XtraTabControl)
            If tabCtrl.Name = "tabsLeft" Then
                Me.tabsRight.SelectedTabPage = Nothing
            Else
                Me.tabsLeft.SelectedTabPage = Nothing
            End If
            ' MousePosition is in screen coordinates, so it is converted to the control's client
            ' coordinates before the hit test.
            ptCursor = MousePosition
            hi = tabCtrl.CalcHitInfo(tabCtrl.PointToClient(ptCursor))
            If hi.HitTest = DevExpress.XtraTab.ViewInfo.XtraTabHitTest.PageHeader Then
                Me.m_RightClickedTabPage = hi.Page
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same logic as tabsLeft_MouseUp, applied when tabsRight is clicked.
    ''' </summary>
    Private Sub tabsRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabsRight.MouseUp
        Dim hi As DevExpress.XtraTab.ViewInfo.XtraTabHitInfo
        Dim tabCtrl As DevExpress.XtraTab.XtraTabControl

        Dim ptCursor As Point

        Me.m_RightClickedTabPage = Nothing
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            tabCtrl = CType(sender, DevExpress.XtraTab.XtraTabControl)
            If tabCtrl.Name = "tabsLeft" Then
                Me.tabsRight.SelectedTabPage = Nothing
            Else
                Me.tabsLeft.SelectedTabPage = Nothing
            End If
            ptCursor = MousePosition
            hi = tabCtrl.CalcHitInfo(tabCtrl.PointToClient(ptCursor))
            If hi.HitTest = DevExpress.XtraTab.ViewInfo.XtraTabHitTest.PageHeader Then
                Me.m_RightClickedTabPage = hi.Page
            End If

        End If
    End Sub
#End Region

#Region " Add/Delete/Modify Quadrants "
    ''' <summary>
    ''' Reloads all quadrants on the page.
    ''' </summary>
    Private Sub btnRefreshAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshAll.Click
        RefreshQuadrants()
    End Sub

    Private Sub btnWebPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebPreview.Click
        Dim objProcess As System.Diagnostics.Process
        Dim strURL As String
        Dim iProfileId As Integer
        Dim strProfile As String = ""

        iProfileId = -1

        Try
            ' Saving first means the preview shows what was just designed, not the last saved
            ' state.
            Me.Save()

            If Me.btnCurrentBookFilter.Visible = True Then

                strURL = "http://" & Me.m_CurrentServer _
                    & "/PerformanceBooks/PB" & Me.m_PerfBookId.ToString.Trim & "/PerformanceBook.aspx?DEBUGID=" & Me.m_RunQueryAsUserId.ToString & "&DEBUGPROFILE=NOTAPPLICABLE&DEBUGPROFILENAME="

                strProfile = Me.btnCurrentBookFilter.Text
                ' The profile id comes from the Tag of the drop-down item whose text equals the
                ' button's caption. If no item matches, 0 is sent.
                iProfileId = 0

                For Each objItem As ToolStripItem In Me.btnCurrentBookFilter.DropDownItems
                    If objItem.Text = strProfile Then
                        iProfileId = CInt(objItem.Tag)
                    End If
                Next

                ' The profile name is escaped with Uri.EscapeDataString, so spaces and symbols
                ' survive in the query string.
                strURL = "http://" & Me.m_CurrentServer _
                    & "/PerformanceBooks/PB" & Me.m_PerfBookId.ToString.Trim & "/PerformanceBook.aspx?DEBUGID=" & Me.m_RunQueryAsUserId.ToString & "&DEBUGPROFILE=" & iProfileId.ToString _
                    & "&DEBUGPROFILENAME=" & Uri.EscapeDataString(strProfile)

            Else

                ' Without a visible book filter the profile is sent as NOTAPPLICABLE with an empty
                ' name.
                strURL = "http://" & Me.m_CurrentServer _
                    & "/PerformanceBooks/PB" & Me.m_PerfBookId.ToString.Trim & "/PerformanceBook.aspx?DEBUGID=" & Me.m_RunQueryAsUserId.ToString & "&DEBUGPROFILE=NOTAPPLICABLE&DEBUGPROFILENAME="

            End If

            objProcess = New System.Diagnostics.Process()
            objProcess.StartInfo.FileName = strURL
            objProcess.StartInfo.Arguments = ""
            ' With UseShellExecute True, the system's default handler for http URLs opens the
            ' page.
            objProcess.StartInfo.UseShellExecute = True
            objProcess.Start()

        Catch ex As Exception
            Throw ex
        Finally

            objProcess = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Works as a one-shot deferred load: the timer disables itself first so it cannot tick again
    ''' during the load. Each of the four panels whose first control is a QuadrantObject gets the
    ''' run-as user and the current filter profile, then starts LoadAsync.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Application.DoEvents()

        Try
            Me.Cursor = Cursors.WaitCursor
            If Me.pTopLeft.Controls.Count > 0 Then
                If TypeOf (Me.pTopLeft.Controls(0)) Is QuadrantObject Then
                    CType(Me.pTopLeft.Controls(0), QuadrantObject).CurrentUserId = Me.m_RunQueryAsUserId
                    CType(Me.pTopLeft.Controls(0), QuadrantObject).CurrentBookFilterProfile = Me.m_CurrentBookFilterProfile
                    CType(Me.pTopLeft.Controls(0), QuadrantObject).LoadAsync()
                End If
            End If
            If Me.pBottomLeft.Controls.Count > 0 Then
                If TypeOf (Me.pBottomLeft.Controls(0)) Is QuadrantObject Then
                    CType(Me.pBottomLeft.Controls(0), QuadrantObject).CurrentUserId = Me.m_RunQueryAsUserId
                    CType(Me.pBottomLeft.Controls(0), QuadrantObject).CurrentBookFilterProfile = Me.m_CurrentBookFilterProfile
                    CType(Me.pBottomLeft.Controls(0), QuadrantObject).LoadAsync()
                End If
            End If
            If Me.pTopRight.Controls.Count > 0 Then
                If TypeOf (Me.pTopRight.Controls(0)) Is QuadrantObject Then
                    CType(Me.pTopRight.Controls(0), QuadrantObject).CurrentUserId = Me.m_RunQueryAsUserId
                    CType(Me.pTopRight.Controls(0), QuadrantObject).CurrentBookFilterProfile = Me.m_CurrentBookFilterProfile
                    CType(Me.pTopRight.Controls(0), QuadrantObject).LoadAsync()
                End If
            End If
            If Me.pBottomRight.Controls.Count > 0 Then
                If TypeOf (Me.pBottomRight.Controls(0)) Is QuadrantObject Then
                    CType(Me.pBottomRight.Controls(0), QuadrantObject).CurrentUserId = Me.m_RunQueryAsUserId
                    CType(Me.pBottomRight.Controls(0), QuadrantObject).CurrentBookFilterProfile = Me.m_CurrentBookFilterProfile
                    CType(Me.pBottomRight.Controls(0), QuadrantObject).LoadAsync()
                End If
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' InStr returns 0 when the text is absent, so only errors whose message lacks "OBJECT
            ' REFERENCE" are shown; the others are dropped silently.
            If InStr(ex.Message.ToUpper, "OBJECT REFERENCE") = 0 Then
                NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Timer Load", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.DefaultYes, "Error")
            End If

        Finally
            ' Runs on success and on failure alike, leaving the timer off and the wait cursor
            ' cleared.
            Me.Timer1.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try
    End Sub
#End Region

End Class
