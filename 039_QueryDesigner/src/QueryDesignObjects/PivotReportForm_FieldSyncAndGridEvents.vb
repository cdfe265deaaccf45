Imports QueryDesigner.Documents
Imports NorteVo
Imports VIS.Util
Imports PBLib.XmlHelper
Imports PBLib
Imports System
Imports DevExpress.Data
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports DevExpress.Utils
Imports NorteVo.SystemTables
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports System.IO
Imports VIS.VISUtils
Imports DevExpress.XtraVerticalGrid
Imports VIS.VISUtils.OlapXmlaResponse
Imports DevExpress.XtraPivotGrid.ViewInfo


Namespace QueryDesignObjects
    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm


#Region "User Defined Methods"


        Private Sub RelockTheChartIfLocked()
            Dim st1, st2 As MemoryStream
            Dim SelCells() As System.Drawing.Point
            Dim chartOpts As BlueSkyOlapReportView
            st1 = Nothing
            st2 = Nothing

            Try
                grd.Cursor = Cursors.WaitCursor

                chartOpts = m_Report.Views.ItemData(GetCurrentViewName())
                If chartOpts Is Nothing Then
                    Exit Sub
                End If

                If chartOpts.cChartLockChart Then
                    chartOpts.cacheLoaded = False
                    If chartOpts.cacheLoaded Then
                    Else
                        'we could be updating and thus relocking as new data has been brought in
                        'remember key settings for speed
                        SelCells = GetCellSelection()

                        'if this is a lock we can simply remove report since we still got the data
                        UnlockChart()


                        ' Treats a missing locking state the same as an empty one for the
                        ' comparisons below.
                        If chartOpts.ViewCollapsedStateAtLockingBase64 Is Nothing Then chartOpts.ViewCollapsedStateAtLockingBase64 = ""

                        'only need to change pivot expand settings if saved ones different
                        If chartOpts.ViewCollapsedStateAtLockingBase64 <> "" _
                            And chartOpts.ViewCollapsedStateAtLockingBase64 <> chartOpts.ViewCollapsedStateBase64 Then

                            'remember right expanded fields
                            Try
                                ' Captures the collapsed state as it is now, before the locking
                                ' layout is loaded, so it can be put back after
                                ' SetReportAndChartOptions. The rewind lets the later load read
                                ' from the start.
                                st1 = New MemoryStream()
                                grd.SaveCollapsedStateToStream(st1)
                                st1.Flush()
                                st1.Seek(0, SeekOrigin.Begin)
                            Catch ex As Exception
                            End Try


                            'try to restore the design layout from last time chart was locked
                            grd.RefreshData()
                            ' Lets the refresh be processed before the saved state is applied to
                            ' the grid.
                            Application.DoEvents()
                            Try
                                If chartOpts.ViewCollapsedStateAtLockingBase64 <> "" Then
                                    st2 = chartOpts.ViewCollapsedStateAtLockingMemoryStream
                                    grd.LoadCollapsedStateFromStream(st2)
                                End If
                            Catch ex As Exception
                                bsMessageBox(ex.Message, , , "Error")
                            End Try
                            Application.DoEvents()
                        End If

                        ' Selection order matters: the cells cached at lock time are applied
                        ' before options are reapplied, and the selection taken on entry is
                        ' restored last.
                        SelectCells(chartOpts.cachedSelectedCells)
                        Application.DoEvents()

                        'refresh everything
                        SetReportAndChartOptions(True, "RelockChart")

                        Try
                            ' st1 is only set when a different locking state was loaded, so this
                            ' puts back the expansion the user had before the relock.
                            If Not st1 Is Nothing Then
                                'if there are dimension fields in the report 
                                'restore them to original design
                                grd.RefreshData()
                                Application.DoEvents()
                                grd.LoadCollapsedStateFromStream(st1)
                            End If
                        Catch ex As Exception
                        End Try
                        Application.DoEvents()

                        'reselect cells to keep update quick
                        SelectCells(SelCells)
                        Application.DoEvents()

                    End If
                End If


            Catch ex As Exception
                grd.Cursor = Cursors.Default
            Finally
                ' Every path ends here, including the early Exit Sub, so the wait cursor never
                ' sticks. Errors are swallowed and callers never see a failure.
                grd.Cursor = Cursors.Default
            End Try
        End Sub



#End Region

#Region "Event Handlers"


        Private Sub LoadingPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadingPanel.Click
            ' Clicking the panel dismisses it and resets its caption to "Loading...".
            HideLoadingPanel()
        End Sub


        Private Sub lblStatus_ItemDoubleClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblStatus.ItemDoubleClick
            'Double click on status bar to show load time breakdown
            bsMessageBox(m_LastLoadOverview, , bsMsgBox.MsgBoxStyle.Information, "Load Time Breakdown")
        End Sub


#End Region


#Region "Functions and Subroutines"


        Public Function GetCurrentViewName() As String
            Dim tName As String = ""

            If Not ViewTabs Is Nothing AndAlso Not ViewTabs.TabPages Is Nothing AndAlso ViewTabs.TabPages.Count > 0 Then
                ' The tab text is the view key. m_CurrentViewObject is only updated when tabs
                ' exist, and with no tabs "" is returned.
                tName = ViewTabs.SelectedTabPage.Text
                m_CurrentViewObject = m_Report.Views.ItemData(tName)
            End If

            Return tName
        End Function


        ''' <summary>
        ''' Adds each dataset column missing from the grid as a filter-area field, then lists grid
        ''' fields with no dataset column. MissingFields is always replaced, and is empty when there
        ''' is no dataset.
        ''' </summary>
        Private Function SyncReportFieldsToDataSource(ByRef MissingFields As ArrayList) As String
            'If any fields in the report are missing from the data, then create a list of the missing fields,
            'to report to the user.  We'll create a list for the return value and build a string dilineated with crNewline.
            'Return an empty string if all report fields are OK, otherwise return a pretty error message.
            Dim sTitle As String = ""
            Dim MissingFieldList As New ArrayList
            Dim MissingFieldMessage As String = ""
            Dim ErrorMsgTitle As String = ""
            Dim MissingFieldsCount As Integer = 0
            Dim crNewline As String = vbCrLf
            Dim FieldName As String = ""

            'Go thru each column in the dataset.
            'If the grid has no field for it, add one and give it a caption made from the column name.
            'If the grid has a field for it, make sure the field has a format.
            'Then go thru each field in the grid of non-bsFnX type and add it to a list of missing fields
            'if the dataset does not have it.
            If Not m_Report Is Nothing AndAlso Not m_Report.DatasetResults Is Nothing AndAlso Not m_Report.DatasetResults.Columns Is Nothing AndAlso m_Report.DatasetResults.Columns.Count > 0 Then
                For Each dr_col As DataColumn In m_Report.DatasetResults.Columns
                    If Not dr_col Is Nothing Then
                        Dim ReportField As PivotGridField
                        Dim DatasetField As PivotGridField

                        ReportField = grd.Fields(dr_col.ColumnName)
                        If ReportField Is Nothing Then
                            'I only care about adding Fields so they can Pivot on this data, so this dataset column
                            'needs to be added to the report as a field....
                            DatasetField = grd.Fields.Add(dr_col.ColumnName, PivotArea.FilterArea)
                            DatasetField.Name = "field" & dr_col.ColumnName
                            ' Integer format with no grouping, e.g. 1234.6 shows as 1235.
                            DatasetField.CellFormat.FormatString = "#########0"
                            DatasetField.Options.AllowFilter = DevExpress.Utils.DefaultBoolean.True
                            DatasetField.Options.AllowSort = DevExpress.Utils.DefaultBoolean.True
                            DatasetField.Options.AllowDrag = DevExpress.Utils.DefaultBoolean.True


                            If Not DatasetField Is Nothing Then
                                If DatasetField.Caption Is Nothing Then
                                    'under some circumstances the dataset field Caption is Nothing,
                                    'which would cause an exception on the Trim comparison below
                                    DatasetField.Caption = ""
                                End If

                                If DatasetField.Caption.Trim = "" Then
                                    'the Dataset field caption is empty
                                    'set DatasetField caption from the field name
                                    FieldName = DatasetField.FieldName
                                    If Not FieldName Is Nothing Then

                                        ' Each prefix check runs in turn, so stacked prefixes are
                                        ' all stripped, e.g. "q1_q2_x" becomes "x".
                                        If FieldName.StartsWith("q1_") Then FieldName = FieldName.Substring(3)
                                        If FieldName.StartsWith("q2_") Then FieldName = FieldName.Substring(3)
                                        If FieldName.StartsWith("q3_") Then FieldName = FieldName.Substring(3)
                                        If FieldName.StartsWith("q4_") Then FieldName = FieldName.Substring(3)
                                        If FieldName.StartsWith("q5_") Then FieldName = FieldName.Substring(3)

                                        FieldName = FieldName.Replace("_", " ")

                                        'changed to TitleCase so words are capitalized
                                        FieldName = Globalization.CultureInfo.CurrentCulture.TextInfo().ToTitleCase(FieldName.ToLower)

                                        DatasetField.Caption = FieldName
                                    End If
                                End If
                            End If
                        Else
                            'make sure the report field has a format
                            If ReportField.CellFormat.FormatString Is Nothing Then
                                ReportField.CellFormat.FormatString = "#########0"
                            End If

                            If ReportField.CellFormat.FormatString.Trim = "" Then
                                ReportField.CellFormat.FormatString = "#########0"
                            End If
                        End If

                    End If
                Next

                For Each TheField As PivotGridField In grd.Fields
                    If TheField Is Nothing Then Continue For
                    If TheField.FieldName Is Nothing Then Continue For
                    ' Fields whose FieldName starts with "bsFnX" are never reported as missing.
                    If TheField.FieldName.StartsWith("bsFnX") Then Continue For
                    If m_Report Is Nothing Then Continue For
                    If m_Report.DatasetResults Is Nothing Then Continue For
                    If m_Report.DatasetResults.Columns Is Nothing Then Continue For

                    Dim FNd As DataColumn = m_Report.DatasetResults.Columns(TheField.FieldName)
                    If FNd Is Nothing Then

                        'The only way to test for missing pivot grid fields...is to 
                        'get an instance of a missing field.
                        MissingFieldList.Add(TheField)

                        MissingFieldsCount += 1
                        ' The message names the first 10 fields and adds "More..." on the 11th.
                        ' MissingFieldList still holds them all, e.g. 14 missing gives 10 names
                        ' plus "More..." and a list of 14.
                        If MissingFieldsCount = 11 Then
                            MissingFieldMessage &= "More..." & crNewline
                        ElseIf MissingFieldsCount < 11 Then
                            MissingFieldMessage &= TheField.FieldName & crNewline
                        End If


                    End If
                Next
                If MissingFieldList.Count > 0 Then
                    sTitle &= "The following fields are no longer being selected" & crNewline
                    sTitle &= "in the Dataset.  Please either remove the field(s) from " & crNewline
                    sTitle &= "this report, or re-select them in the Dataset. " & crNewline & crNewline
                    sTitle &= MissingFieldMessage & crNewline

                End If
            End If

            MissingFields = MissingFieldList

            Return sTitle
        End Function


        Sub RemoveMissingFields(ByVal ArrayListOfPivotGridFields As ArrayList)
            Dim pg As PivotGridField
            Dim tEx As Exception
            Try
                Cursor = Cursors.WaitCursor
                ' BeginUpdate is paired with EndUpdate in Finally, so the grid is released even
                ' when a removal fails.
                grd.BeginUpdate()
                For Each pg In ArrayListOfPivotGridFields
                    grd.Fields.Remove(pg)
                Next

            Catch tEx
                Cursor = Cursors.Default
                bsMessageBox(tEx.Message, , , "Error")
            Finally
                Cursor = Cursors.Default
                grd.EndUpdate()
            End Try
        End Sub


        Public Sub ShowLoadingPanel(ByVal Msg As String)
            Dim p As Point
            p = grd.DisplayRectangle.Location
            ' Integer division centres the panel, e.g. width 800 and panel 300 gives offset 250. A
            ' panel larger than the grid gets a negative offset.
            p.X = p.X + ((grd.DisplayRectangle.Width - LoadingPanel.Width) \ 2)
            p.Y = p.Y + ((grd.DisplayRectangle.Height - LoadingPanel.Height) \ 2)
            LoadingPanel.Location = p
            lblLoadingCaption.Text = Msg
            LoadingPanel.BringToFront()
            LoadingPanel.Visible = True
        End Sub


        Public Sub HideLoadingPanel()
            LoadingPanel.Visible = False
            lblLoadingCaption.Text = "Loading..."
        End Sub


        ''' <summary>
        ''' Never returns Nothing: a Nothing source yields a blank field. Caption, format, name,
        ''' summary and interval are copied only when the source caption is not Nothing. Otherwise
        ''' only FieldName and Area are copied.
        ''' </summary>
        Private Function DuplicatePivotGridField(ByVal p As PivotGridField, ByVal NewName As String) As PivotGridField
            Dim pp As New PivotGridField

            If Not p Is Nothing Then
                pp = New PivotGridField
                pp.FieldName = p.FieldName
                pp.Area = p.Area
                If Not p.Caption Is Nothing Then
                    pp.Caption = NewName
                    pp.CellFormat.FormatType = p.CellFormat.FormatType
                    If Not p.CellFormat.FormatString Is Nothing AndAlso Not p.CellFormat.FormatString.Trim = "" Then
                        pp.CellFormat.FormatString = p.CellFormat.FormatString
                    End If
                    ' The new name is the source name with NewName appended.
                    pp.Name = p.Name & NewName
                    pp.SummaryType = p.SummaryType
                    pp.GroupInterval = p.GroupInterval
                End If
            End If

            Return pp
        End Function


        Public Function GetCurrentParameters() As BSParametersCollection
            'For the currently open view, load the last used parameter list
            'from the cache folder of the current user
            Dim FullParamTableName As String = ""
            Dim LastParamFunc As BSParameterFunctions = Nothing
            Dim RetColl As New BSParametersCollection

            ' Any failure, including an empty path making Chars throw, returns the empty
            ' collection. Cleanup always runs.
            Try
                FullParamTableName = m_Report.BuildCurrentCacheDatabasePath(m_CurUserName)
                If Not FullParamTableName.Chars(FullParamTableName.Length - 1) = "\" Then FullParamTableName &= "\"
                FullParamTableName &= "LastUsedParams.xml"
                LastParamFunc = New BSParameterFunctions(FullParamTableName, 3)
                LastParamFunc.LoadParameterList()
                RetColl = LastParamFunc.Parameters
            Catch ex As Exception
            Finally
                If Not LastParamFunc Is Nothing Then
                    LastParamFunc.Cleanup()
                    LastParamFunc = Nothing
                End If
            End Try

            Return RetColl
        End Function

        Private Sub SaveBarLayout(ByVal ThePath As String, ByVal Value As String)
            'If the layout file does not exist, then create it.
            'write the value to the layout file
            Dim fsGridPrefs As FileStream = Nothing
            Dim swGridPrefs As StreamWriter = Nothing
            Dim TableValue As String = ""

            Try
                ' OpenOrCreate does not truncate, so a shorter value leaves old bytes after the
                ' new line. Only the first line is read back.
                fsGridPrefs = New FileStream(ThePath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                swGridPrefs = New StreamWriter(fsGridPrefs)
                TableValue = Value
                ' Nothing is written as an empty line, which restores as Top.
                If TableValue Is Nothing Then TableValue = ""
                swGridPrefs.WriteLine(TableValue)
            Catch ex As Exception
            Finally
                If Not swGridPrefs Is Nothing Then
                    swGridPrefs.Close()
                    swGridPrefs.Dispose()
                    swGridPrefs = Nothing
                End If
                If Not fsGridPrefs Is Nothing Then
                    fsGridPrefs.Close()
                    fsGridPrefs.Dispose()
                    fsGridPrefs = Nothing
                End If
            End Try


        End Sub


        Private Sub RestoreBarLayout(ByVal ThePath As String)
            Dim fsGridPrefs As FileStream = Nothing
            Dim swGridPrefs As StreamReader = Nothing
            Dim DockStyle As String = ""

            Try
                Try
                    ' A missing file is created empty. ReadLine then gives Nothing and the bar
                    ' docks at Top.
                    fsGridPrefs = New FileStream(ThePath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                    swGridPrefs = New StreamReader(fsGridPrefs)
                    DockStyle = swGridPrefs.ReadLine
                    If DockStyle Is Nothing Then DockStyle = ""

                    ' Using the stored value, set the correct DockStyle for the toolbar
                    Select Case DockStyle
                        Case "Top"
                            Bar1.DockStyle = BarDockStyle.Top
                        Case "Bottom"
                            Bar1.DockStyle = BarDockStyle.Bottom
                        Case "Left"
                            Bar1.DockStyle = BarDockStyle.Left
                        Case "Right"
                            Bar1.DockStyle = BarDockStyle.Right
                        ' Any other saved value, including other dock styles, falls back to Top.
                        Case Else
                            Bar1.DockStyle = BarDockStyle.Top
                    End Select

                    ' Exit Sub still runs the Finally block, so both streams are closed.
                    Exit Sub
                Catch ex As Exception
                End Try

            Finally
                If Not swGridPrefs Is Nothing Then
                    swGridPrefs.Close()
                    swGridPrefs.Dispose()
                    swGridPrefs = Nothing
                End If
                If Not fsGridPrefs Is Nothing Then
                    fsGridPrefs.Close()
                    fsGridPrefs.Dispose()
                    fsGridPrefs = Nothing
                End If
            End Try
        End Sub


        Private Sub Bar1_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bar1.DockChanged
            'Save the value to the layout file
            Try
                ' The file sits in the application folder, so every user of this install shares
                ' one toolbar position.
                Dim CurDir As String = AppDomain.CurrentDomain.BaseDirectory
                If Not CurDir.Chars(CurDir.Length - 1) = "\" Then CurDir &= "\"

                SaveBarLayout(CurDir & "BarLayout.xml", Bar1.DockStyle.ToString)
            Catch ex As Exception

            End Try
        End Sub


        Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Click
            Dim ReportName As String
            Dim StkNoteColl As QueryDesigner.Controls.StickyNote
            Dim OlapRptView As BlueSkyOlapReportView
            Try
                'Let's mark all StickyNotes unselected
                ReportName = GetCurrentViewName()

                OlapRptView = m_Report.Views.ItemData(ReportName)
                ' Any failure in the lookup or the loop is swallowed, so a click on the grid never
                ' raises.
                For Each StkNoteColl In OlapRptView.StickyNoteArray
                    StkNoteColl.IsSelected = False
                Next
            Catch Tex As System.Exception
            End Try
        End Sub


        Private Sub grd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseDown
            ' LastHI is recorded for every button before the highlighting early return, so it is
            ' set even when nothing below runs.
            LastHI = grd.CalcHitInfo(e.Location)
            Dim cvi As PivotFieldsAreaCellViewInfo
            Dim pg As PivotGridField
            Dim hi As PivotGridHitInfo
            Dim AreaIndex As Integer = 0
            Dim AreaIndex1_Y As Integer = 0

            ' With highlighting allowed, none of the click blocking below applies.
            If Not m_Report Is Nothing AndAlso m_Report.AllowRowColumnHighlighting = True Then
                'don't do anything. Just let them do row/column highlighting.
                Return
            End If


            Try
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    hi = grd.CalcHitInfo(e.Location)
                    If hi Is Nothing Then Return
                    If hi.ValueInfo Is Nothing Then Return
                    If hi.ValueInfo.Field Is Nothing Then Return

                    If hi.ValueInfo.Field.Area = PivotArea.RowArea Then
                        'let's first see if you are going to disable the plus points 
                        For Each pg In grd.Fields
                            If pg.Area = PivotArea.RowArea Then
                                'The plan is that the last row will be disabled, if enabled the + points
                                If pg.AreaIndex > AreaIndex Then
                                    AreaIndex = pg.AreaIndex
                                End If
                            End If
                        Next
                        ' Check that there is more than 1 field in the row area, because if you use rows only
                        ' then the data is black when it is not focused.
                        ' The last field's + point is never turned off
                        If AreaIndex > 0 Then
                            'there is more than 1 field in the row area
                            If hi.ValueInfo.Field.AreaIndex < AreaIndex Then
                                '
                                '   skip if not right most column header...
                                '
                                cvi = TryCast(hi.ValueInfo.Data.ViewInfo.GetViewInfoAtPoint(hi.HitPoint), PivotFieldsAreaCellViewInfo)
                                If Not cvi Is Nothing Then
                                    ' Only expanded headers that are not the last row field are
                                    ' checked. Clicks inside the 16x16 box at the cell's top-left
                                    ' corner (the +/- button) pass through, and any click right of
                                    ' or below it is swallowed. E.g. cell at X=100, click at X=110
                                    ' passes, click at X=120 is blocked.
                                    If hi.HitPoint.X > cvi.ControlBounds.X + 16 _
                                    Or hi.HitPoint.Y > cvi.ControlBounds.Y + 16 _
                                    Then
                                        If hi.ValueInfo.IsCollapsed = False Then
                                            'Mark the event as handled, so it'll have no effect.
                                            'Something happens about 10 pixels to right and bottom of the +
                                            'that allows horizontal scrolling.  Disable it here by disabling the 
                                            'event for the +/-'s
                                            DXMouseEventArgs.GetMouseArgs(e).Handled = True

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If hi.ValueInfo.Field.Area = PivotArea.ColumnArea Then
                        'first let's find the rightmost column header and disable the + button for it
                        For Each pg In grd.Fields
                            If pg.Area = PivotArea.ColumnArea Then
                                'The goal is to disable the plus points in the last column header, when it is a + point
                                ' when you have all of the dimensions layed out ready to be collapsed
                                If pg.AreaIndex > AreaIndex1_Y Then
                                    AreaIndex1_Y = pg.AreaIndex
                                End If
                            End If
                        Next
                        ' AreaIndex1_Y starts at 0, so a lone column field counts as the last one.
                        ' Every left click on its values is swallowed, the button included.
                        If hi.ValueInfo.Field.AreaIndex = AreaIndex1_Y Then
                            ' You clicked on the last column header
                            DXMouseEventArgs.GetMouseArgs(e).Handled = True
                        Else
                            ' Not the last column header, handle clicking in it, but not the total 
                            ' and collapse buttons on the left side of all column headers.
                            cvi = TryCast(hi.ValueInfo.Data.ViewInfo.GetViewInfoAtPoint(hi.HitPoint), PivotFieldsAreaCellViewInfo)
                            If Not cvi Is Nothing Then
                                ' On other column headers, only the leftmost 14 pixels (total and
                                ' collapse buttons) stay clickable.
                                If hi.HitPoint.X > cvi.ControlBounds.X + 14 Then
                                    DXMouseEventArgs.GetMouseArgs(e).Handled = True
                                End If
                            End If
                        End If
                    End If


                    If hi.ValueInfo.Field.Area = PivotArea.DataArea Then
                        ' This controls turning off the ascending and descending sort buttons
                        cvi = TryCast(hi.ValueInfo.Data.ViewInfo.GetViewInfoAtPoint(hi.HitPoint), PivotFieldsAreaCellViewInfo)
                        If Not cvi Is Nothing Then
                            ' these are the ascending or descending arrows in the data headers
                            If hi.HitPoint.X > cvi.ControlBounds.X + 2 And hi.HitPoint.X < cvi.ControlBounds.X + cvi.ControlBounds.Width - 2 Then
                                ' turn off the ascending and descending sort of the data field values in the data area
                                DXMouseEventArgs.GetMouseArgs(e).Handled = True
                            Else
                                'don't do anything. Let them click in data cells to select cells, etc. 
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub grd_EndRefresh(ByVal sender As Object, ByVal e As EventArgs) Handles grd.EndRefresh
            Try
                ' If this is the last operation in loading an index then turn off the Loading state
                If m_InLoadingWorkbook AndAlso LOAD_KEY = "SET DATASET" Then
                    ' Means that this is the last step if LOAD_KEY with "SET DATASET"...
                    Cursor = Cursors.Default
                    m_InLoadingWorkbook = False
                End If
            Catch Tex As Exception
                Cursor = Cursors.Default
                m_InLoadingWorkbook = False
            Finally
                'Show the last load overview in the status bar.
                UpdateStatus(m_LastLoadStatusMsg & " (Grid Rows: " & GetFormattedGridRowCount() & ")", False)
            End Try

        End Sub

        Sub ChangeFont(ByVal FontName As String)
            Dim ft As System.Drawing.Font
            Dim theCell As PivotCellEventArgs
            Dim pg As PivotGridField = Nothing


            theCell = grd.Cells.GetFocusedCellInfo
            pg = theCell.DataField
            ' Font changes need a focused data field; otherwise nothing changes.
            If Not pg Is Nothing Then
                ft = pg.Appearance.Value.Font
                ' The value font's size, style and unit are reused for header and total too, so
                ' all three end up the same size.
                pg.Appearance.Value.Font = New System.Drawing.Font(FontName, ft.Size, ft.Style, ft.Unit)
                pg.Appearance.Header.Font = New System.Drawing.Font(FontName, ft.Size, ft.Style, ft.Unit)
                pg.Appearance.ValueTotal.Font = New System.Drawing.Font(FontName, ft.Size, ft.Style, ft.Unit)
            End If
        End Sub
        Private Sub mnuGridFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGridFormat.Click
            ShowFormatDialog(0)
        End Sub

#End Region


    End Class


End Namespace
