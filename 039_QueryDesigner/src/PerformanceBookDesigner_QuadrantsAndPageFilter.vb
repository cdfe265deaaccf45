' Manages the four chart quadrants of the performance book designer and the page-level filter
' drop-down that drives them. Each quadrant is the first control of one of four panels (pTopLeft,
' pBottomLeft, pTopRight, pBottomRight), and the methods here read it from Controls(0). The
' drop-down settings are held in two places: the m_DropDownList* fields, and the report's title
' label, which carries the filter field as a " ({field})" suffix. Configuring or clearing the
' filter updates both, fills or empties PageFilterList, and then refilters or reloads the
' quadrants. The layout switches between two fixed pixel templates depending on width, and
' quadrants can be edited through a wizard or swapped between panels.
Imports PBLib
Imports NorteVo
Imports CyroVia
Imports CyroVia.CustomControls
Imports DevExpress.XtraEditors

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Pushes the run-as user and the current book filter profile into each quadrant, then starts
    ''' its asynchronous load. Application.DoEvents runs first so pending window messages are
    ''' processed before the wait cursor is shown. The Finally block restores the default cursor on
    ''' every path, and an exception is shown with the "Timer Load" tag.
    ''' </summary>
    Public Sub RefreshQuadrants()
        Application.DoEvents()
        Try
            Cursor = Cursors.WaitCursor

            ' Refresh the data on the quadrants
            If pTopLeft.Controls.Count > 0 AndAlso TypeOf pTopLeft.Controls(0) Is QuadrantObject Then
                ' The user and profile are set before LoadAsync so the load runs with them. A
                ' panel that is empty, or whose first control is not a QuadrantObject, is skipped.
                ' The same three steps repeat for the other three panels.
                DirectCast(pTopLeft.Controls(0), QuadrantObject).CurrentUserId = m_RunQueryAsUserId
                DirectCast(pTopLeft.Controls(0), QuadrantObject).CurrentBookFilterProfile = m_CurrentBookFilterProfile
                DirectCast(pTopLeft.Controls(0), QuadrantObject).LoadAsync()
            End If

            If pBottomLeft.Controls.Count > 0 AndAlso TypeOf pBottomLeft.Controls(0) Is QuadrantObject Then
                DirectCast(pBottomLeft.Controls(0), QuadrantObject).CurrentUserId = m_RunQueryAsUserId
                DirectCast(pBottomLeft.Controls(0), QuadrantObject).CurrentBookFilterProfile = m_CurrentBookFilterProfile
                DirectCast(pBottomLeft.Controls(0), QuadrantObject).LoadAsync()
            End If

            If pTopRight.Controls.Count > 0 AndAlso TypeOf pTopRight.Controls(0) Is QuadrantObject Then
                DirectCast(pTopRight.Controls(0), QuadrantObject).CurrentUserId = m_RunQueryAsUserId
                DirectCast(pTopRight.Controls(0), QuadrantObject).CurrentBookFilterProfile = m_CurrentBookFilterProfile
                DirectCast(pTopRight.Controls(0), QuadrantObject).LoadAsync()
            End If

            If pBottomRight.Controls.Count > 0 AndAlso TypeOf pBottomRight.Controls(0) Is QuadrantObject Then
                DirectCast(pBottomRight.Controls(0), QuadrantObject).CurrentUserId = m_RunQueryAsUserId
                DirectCast(pBottomRight.Controls(0), QuadrantObject).CurrentBookFilterProfile = m_CurrentBookFilterProfile
                DirectCast(pBottomRight.Controls(0), QuadrantObject).LoadAsync()
            End If

            Cursor = Cursors.Default

        Catch ex As Exception
            Cursor = Cursors.Default
            bsMessageBox(ex.Message + vbCrLf + "Timer Load", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Lays out the designer on one of two fixed templates. A width of 1024 pixels or less picks
    ''' the 800 background and 321x185 quadrants; anything wider picks the 975 background and
    ''' 388x231 quadrants. On load the primary screen width decides, and after that the form's own
    ''' width does, so a resize across 1024 switches layout. For example, a form resized from 1200
    ''' to 1000 wide moves to the smaller template.
    ''' </summary>
    Public Sub FormatScreenForSize(ByVal OnLoad As Boolean)
        Dim ScreenPath As String = ""
        Dim P As New System.Drawing.Point

        ' The base directory is given a trailing backslash so the image file names can be appended
        ' directly.
        ScreenPath = AppDomain.CurrentDomain.BaseDirectory
        If ScreenPath(ScreenPath.Length - 1) <> "\" Then ScreenPath += "\"

        Dim iWidth As Integer
        ' The current background is kept here so it can be disposed once the replacement image has
        ' been assigned.
        Dim OldImage As System.Drawing.Image = Me.PbDesignerPanel.BackgroundImage

        If OnLoad Then
            iWidth = Screen.PrimaryScreen.Bounds.Width
        Else
            iWidth = Me.Width
        End If

        If iWidth <= 1024 Then
            ' The image is read from the application folder. If the file is missing, OpenRead
            ' throws and the layout is not applied.
            Me.PbDesignerPanel.BackgroundImage = System.Drawing.Image.FromStream(System.IO.File.OpenRead(ScreenPath + "PerfBookTemplateClean800.gif"))
            PbDesignerPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
            PbDesignerPanel.Height = 455
            ' Every position in this branch is a fixed pixel value matched to the 800 template
            ' artwork: the two quadrant columns start at x 13 and 467, and the rows at y 36 and
            ' 244.
            P.X = 490 : P.Y = 3 : Me.tabsRight.Location = P

            P.X = 13 : P.Y = 36 : Me.pTopLeft.Location = P
            pTopLeft.Width = 321 : pTopLeft.Height = 185

            P.X = 13 : P.Y = 244 : Me.pBottomLeft.Location = P
            pBottomLeft.Width = 321 : pBottomLeft.Height = 185

            P.X = 467 : P.Y = 36 : Me.pTopRight.Location = P
            pTopRight.Width = 321 : pTopRight.Height = 185

            P.X = 467 : P.Y = 244 : Me.pBottomRight.Location = P
            pBottomRight.Width = 321 : pBottomRight.Height = 185

            ' The buffer label's text is a fixed run of spaces, longer in the wide layout, and the
            ' label is placed at the bottom of the panel.
            buffer.Text = "                                                                                                                                                "
            P.X = 3 : P.Y = 438 : Me.buffer.Location = P

            ' The filter list, its configure button and its clear button sit in one row in the
            ' header. The list is 224 wide here and 290 in the wide layout.
            P.X = 64 : P.Y = 4 : Me.PageFilterList.Location = P : Me.PageFilterList.Width = 224
            P.X = 291 : P.Y = 3 : Me.btnConfigDropDown.Location = P
            P.X = 313 : P.Y = 3 : Me.btnClearPageFilterList.Location = P
        Else
            ' The same layout for the 975 template: columns at x 18 and 561, rows at y 36 and 280,
            ' and a panel height of 550.
            Me.PbDesignerPanel.BackgroundImage = System.Drawing.Image.FromStream(System.IO.File.OpenRead(ScreenPath + "PerfBookTemplateClean975.gif"))
            PbDesignerPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
            PbDesignerPanel.Height = 550
            P.X = 575 : P.Y = 3 : Me.tabsRight.Location = P

            P.X = 18 : P.Y = 36 : Me.pTopLeft.Location = P
            pTopLeft.Width = 388 : pTopLeft.Height = 231

            P.X = 18 : P.Y = 280 : Me.pBottomLeft.Location = P
            pBottomLeft.Width = 388 : pBottomLeft.Height = 231

            P.X = 561 : P.Y = 36 : Me.pTopRight.Location = P
            pTopRight.Width = 388 : pTopRight.Height = 231

            P.X = 561 : P.Y = 280 : Me.pBottomRight.Location = P
            pBottomRight.Width = 388 : pBottomRight.Height = 231

            buffer.Text = "                                                                                                                                                                                                                           "
            P.X = 3 : P.Y = 537 : Me.buffer.Location = P

            P.X = 64 : P.Y = 6 : Me.PageFilterList.Location = P : Me.PageFilterList.Width = 290
            P.X = 360 : P.Y = 5 : Me.btnConfigDropDown.Location = P
            P.X = 384 : P.Y = 5 : Me.btnClearPageFilterList.Location = P
        End If
        ' The old image is released only after the new one has been assigned, whichever branch
        ' ran.
        If Not OldImage Is Nothing Then OldImage.Dispose()
    End Sub

    ''' <summary>
    ''' Every resize reapplies the layout from the form width, which reloads the template image from
    ''' disk.
    ''' </summary>
    Private Sub PerformanceBookDesigner_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        FormatScreenForSize(False)
    End Sub

    ''' <summary>
    ''' Opens the drop-down wizard on the current page filter settings. If the wizard is accepted
    ''' and returns data, it stores the new field, query, URL and default, writes the default into
    ''' the report definition, rebuilds the filter list from the returned rows and refilters every
    ''' quadrant. A temporary QuadrantObject carries the current settings into the wizard, and
    ''' Finally disposes both it and the wizard.
    ''' </summary>
    Private Sub btnConfigDropDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfigDropDown.Click
        Dim DDWizard As New PerformanceBookQuadrantWizard(PerformanceBookQuadrantWizard.WizardTypes.DropDown, m_WebServiceURL, m_AppSeparator, m_WebServerBase)
        DDWizard.CurrentUserId = m_CurUserId
        DDWizard.DesignerUserId = m_CurUserId
        Dim ddRow As DataRow = Nothing
        Dim repQuad As PBLib.ELDENIA.PerformanceBooks.Reports.quadrant = Nothing
        Dim repConsumers As PBLib.ELDENIA.PerformanceBooks.Reports.consumers = Nothing
        Dim repConsumersColumn As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn = Nothing
        Dim quadObject As New QuadrantObject(m_WebServiceURL, m_WebServerBase, m_WebProviderBase, m_AppSeparator)

        quadObject.CurrentUserId = m_CurUserId
        Dim bFound As Boolean = False
        Dim PageFilterCat As String = ""

        Try
            quadObject.DropDownListFieldName = m_DropDownListFieldName
            ' The query id is stored as a string. A null, blank or non-numeric value becomes query
            ' 0, so "" and "abc" both give 0, while "42" gives 42.
            If m_DropDownListQueryId Is Nothing Then m_DropDownListQueryId = ""
            If m_DropDownListQueryId.Trim = "" Or Not IsNumeric(m_DropDownListQueryId) Then
                quadObject.DropDownListQueryId = 0
            Else
                quadObject.DropDownListQueryId = CInt(m_DropDownListQueryId)
            End If
            quadObject.DropDownListDataURL = m_DropDownListDataURL
            quadObject.DropDownListDataPhysical = m_DropDownListDataPhysical
            quadObject.DropDownListDataXSD = m_DropDownListDataXSD
            quadObject.DropDownListDefaultValue = m_DropDownListDefaultValue

            DDWizard.LoadFrom(quadObject.DropDownListFieldName, quadObject.DropDownListQueryId, quadObject.DropDownListDefaultValue)
            DDWizard.ShowDialog()

            ' The list is cleared whenever the wizard is accepted. If the wizard returns no rows,
            ' the list stays empty and the stored settings are left as they were.
            If DDWizard.Status Then
                'reload drop down, update definition, and refresh data on all quadrants
                PageFilterList.Properties.Items.Clear()
                If Not DDWizard.QuadrantComponent.ObjectData Is Nothing AndAlso DDWizard.QuadrantComponent.ObjectData.Rows.Count > 0 Then
                    m_DropDownListFieldName = DDWizard.DropDownListFieldName
                    m_DropDownListDataURL = DDWizard.URLDataPath
                    m_DropDownListQueryId = CStr(DDWizard.QueryId)
                    m_DropDownListDefaultValue = DDWizard.DropDownListDefaultValue

                    PageFilterList.Properties.Items.Clear()
                    ' The new default goes to the title defaults and to each consumers column, in
                    ' any quadrant, whose name equals the filter field. Quadrants without a
                    ' consumers list are skipped.
                    m_CurReport.title.defaults.field = m_DropDownListFieldName
                    m_CurReport.title.defaults.value = DDWizard.DropDownListDefaultValue
                    For Each repQuad In m_CurReport.quadrants
                        If Not repQuad Is Nothing AndAlso Not repQuad.chart.events.consumers Is Nothing Then
                            For Each repConsumersColumn In repQuad.chart.events.consumers
                                If Not repConsumersColumn Is Nothing AndAlso Not repConsumersColumn.name Is Nothing AndAlso repConsumersColumn.name = m_DropDownListFieldName Then
                                    repConsumersColumn.[default] = DDWizard.DropDownListDefaultValue
                                End If
                            Next
                        End If
                    Next

                    'Update the Title if it contains the current DropDownListFieldName
                    PageFilterCat = m_CurReport.title.label
                    ' The label's suffix is cut at the first " ({" and rebuilt from the new field
                    ' name. For "Sales ({region})", InStr gives 6 and Substring(0, 5) yields
                    ' "Sales"; a field of "sector" then produces "Sales ({sector})", while an
                    ' empty field leaves just "Sales".
                    If InStr(PageFilterCat, " ({") > 0 Then
                        PageFilterCat = PageFilterCat.Substring(0, InStr(PageFilterCat, " ({") - 1)
                    End If

                    If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
                    If m_DropDownListFieldName.Trim <> "" Then
                        PageFilterCat = PageFilterCat + " ({" + m_DropDownListFieldName + "})"
                    End If
                    m_CurReport.title.label = PageFilterCat

                    ' Only the first column of each returned row becomes a list item, and DBNull
                    ' values are skipped.
                    For Each ddRow In DDWizard.QuadrantComponent.ObjectData.Rows
                        If Not IsDBNull(ddRow(0)) Then
                            Me.PageFilterList.Properties.Items.Add(CStr(ddRow(0)))
                        End If
                    Next

                    ' The default is selected only after the items exist, because
                    ' RefilterQuadrants reads that selection to filter the quadrants.
                    SetDefaultDropDownListValue()
                    Me.RefilterQuadrants(True)
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message + " [Page-ConfigureDropDown]", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            DDWizard.Dispose()
            quadObject.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the stored default in PageFilterList, or the first item when there is no default,
    ''' and makes sure the list is never left empty. A default that is not in the list leaves the
    ''' selection unchanged, since IndexOf returns -1.
    ''' </summary>
    Public Sub SetDefaultDropDownListValue()
        Dim PageFilterCat As String
        Dim iDefault As Integer = 0
        PageFilterCat = ""


        If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
        If m_DropDownListDefaultValue.Trim <> "" Then
            iDefault = PageFilterList.Properties.Items.IndexOf(m_DropDownListDefaultValue)
            If iDefault >= 0 Then PageFilterList.SelectedIndex = iDefault
        ElseIf PageFilterList.Properties.Items.Count > 0 Then
            PageFilterList.SelectedIndex = 0
        End If

        If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
        ' With no filter field, a lone item is dropped and replaced below by the title label. For
        ' a title of "Sales ({region})" and an empty field, the list ends as the single item
        ' "Sales".
        If PageFilterList.Properties.Items.Count = 1 And m_DropDownListFieldName.Trim = "" Then
            PageFilterList.Properties.Items.Clear()
        End If
        ' An empty list gets the title label, without its " ({field})" suffix, as a placeholder
        ' item, and that item is selected.
        If PageFilterList.Properties.Items.Count = 0 Then
            PageFilterCat = m_CurReport.title.label
            If PageFilterCat Is Nothing Then PageFilterCat = ""
            If InStr(PageFilterCat, " ({") > 0 Then
                PageFilterCat = PageFilterCat.Substring(0, InStr(PageFilterCat, " ({") - 1)
            End If

            Me.PageFilterList.Properties.Items.Add(PageFilterCat)
            Me.PageFilterList.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Gives every quadrant the current filter field and the selected list text as its page-level
    ''' filter. When ShouldRefresh is True it also asks each quadrant to refilter; with False the
    ''' values are only stored. An empty selected value leaves all quadrants unchanged. A
    ''' SelectedIndex of -1 makes the item lookup throw, and any exception ends the method without a
    ''' message.
    ''' </summary>
    Public Sub RefilterQuadrants(ByVal ShouldRefresh As Boolean)
        Dim strPageFilterValue As String
        Dim quadObject As QuadrantObject = Nothing
        strPageFilterValue = ""

        Try
            strPageFilterValue = PageFilterList.Properties.Items.Item(Me.PageFilterList.SelectedIndex).ToString
            If strPageFilterValue Is Nothing Then strPageFilterValue = ""
            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""

            ' This block repeats for each panel, using only the panel's first control. Refilter
            ' receives a fixed text that names this method as the caller.
            If strPageFilterValue <> "" Then
                If pTopLeft.Controls.Count >= 1 AndAlso TypeOf pTopLeft.Controls(0) Is QuadrantObject Then
                    quadObject = DirectCast(pTopLeft.Controls(0), QuadrantObject)
                    quadObject.PageLevelFilterField = m_DropDownListFieldName
                    quadObject.PageLevelFilterValue = strPageFilterValue
                    If ShouldRefresh Then quadObject.Refilter("PerformanceBookDesigner-RefilterQuadrants")
                End If
            End If

            If strPageFilterValue <> "" Then
                If pBottomLeft.Controls.Count >= 1 AndAlso TypeOf pBottomLeft.Controls(0) Is QuadrantObject Then
                    quadObject = DirectCast(pBottomLeft.Controls(0), QuadrantObject)
                    quadObject.PageLevelFilterField = m_DropDownListFieldName
                    quadObject.PageLevelFilterValue = strPageFilterValue
                    If ShouldRefresh Then quadObject.Refilter("PerformanceBookDesigner-RefilterQuadrants")
                End If
            End If

            If strPageFilterValue <> "" Then
                If pTopRight.Controls.Count >= 1 AndAlso TypeOf pTopRight.Controls(0) Is QuadrantObject Then
                    quadObject = DirectCast(pTopRight.Controls(0), QuadrantObject)
                    quadObject.PageLevelFilterField = m_DropDownListFieldName
                    quadObject.PageLevelFilterValue = strPageFilterValue
                    If ShouldRefresh Then quadObject.Refilter("PerformanceBookDesigner-RefilterQuadrants")
                End If
            End If

            If strPageFilterValue <> "" Then
                If pBottomRight.Controls.Count >= 1 AndAlso TypeOf pBottomRight.Controls(0) Is QuadrantObject Then
                    quadObject = DirectCast(pBottomRight.Controls(0), QuadrantObject)
                    quadObject.PageLevelFilterField = m_DropDownListFieldName
                    quadObject.PageLevelFilterValue = strPageFilterValue
                    If ShouldRefresh Then quadObject.Refilter("PerformanceBookDesigner-RefilterQuadrants")
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Removes the page-level filter. Each quadrant loses its filter field, its filter value and
    ''' the first consumers column named after the filter field. Then the list is emptied, all
    ''' drop-down settings are reset, the title loses its " ({field})" suffix, and every quadrant is
    ''' reloaded.
    ''' </summary>
    Private Sub btnClearPageFilterList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearPageFilterList.Click
        Dim PageFilterCat As String
        Dim repConsumersColumn As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
        Dim bFound As Boolean = False
        Dim iQuadrant As Integer
        Dim quadObject As QuadrantObject = Nothing
        iQuadrant = 0
        PageFilterCat = ""


        Try
            ' The loop visits the panels in the order top-left, bottom-left, top-right,
            ' bottom-right, and skips a panel with no quadrant.
            For iQuadrant = 1 To 4
                Select Case iQuadrant
                    Case 1
                        quadObject = GetQuadrantObject(pTopLeft)
                    Case 2
                        quadObject = GetQuadrantObject(pBottomLeft)
                    Case 3
                        quadObject = GetQuadrantObject(pTopRight)
                    Case 4
                        quadObject = GetQuadrantObject(pBottomRight)
                End Select

                If Not quadObject Is Nothing Then
                    quadObject.PageLevelFilterValue = ""
                    quadObject.PageLevelFilterField = ""

                    '----------------------------------------
                    ' Removing the consumersCol Node from the report
                    ' At this point this is to lookup which quadrant 
                    ' Has been setup for the page level level layout field (sector, ccp, cap)
                    ' And remove it, so page level layout no longer exists
                    bFound = False
                    repConsumersColumn = Nothing
                    ' Only the first consumers column named after the page filter field is removed
                    ' from each quadrant. A quadrant with no consumers list is skipped.
                    If Not quadObject.Quadrant.chart.events.consumers Is Nothing Then
                        ' The match uses m_DropDownListFieldName before it is reset further down,
                        ' so that reset must stay after this loop.
                        For Each repConsumersColumn In quadObject.Quadrant.chart.events.consumers
                            If repConsumersColumn.name = m_DropDownListFieldName Then
                                bFound = True
                                Exit For
                            End If
                        Next
                    End If

                    ' The column is removed only after the For Each has ended, because removing
                    ' from the consumers list while enumerating it would break the enumeration.
                    ' bFound is checked because, with no match, the loop variable is left on the
                    ' last column.
                    If bFound AndAlso repConsumersColumn Is Nothing = False Then
                        quadObject.Quadrant.chart.events.consumers.Remove(repConsumersColumn)
                    End If
                End If
            Next

            PageFilterCat = m_CurReport.title.label
            If InStr(PageFilterCat, " ({") > 0 Then
                PageFilterCat = PageFilterCat.Substring(0, InStr(PageFilterCat, " ({") - 1)
            End If

            ' The list is emptied and its text set to the title label without its suffix, so the
            ' box shows the plain title.
            Me.PageFilterList.Properties.Items.Clear()
            Me.PageFilterList.Text = PageFilterCat

            ' All stored drop-down settings are cleared, so later calls see no page filter.
            m_DropDownListFieldName = ""
            m_DropDownListDataURL = ""
            m_DropDownListQueryId = ""
            m_DropDownListDataPhysical = ""
            m_DropDownListDataXSD = ""
            m_DropDownObjectData = Nothing
            m_DropDownListDefaultValue = ""

            ' The field name is now empty, so this rebuild always leaves the title without a
            ' suffix; "Sales ({region})" becomes "Sales".
            PageFilterCat = m_CurReport.title.label
            If InStr(PageFilterCat, " ({") > 0 Then
                PageFilterCat = PageFilterCat.Substring(0, InStr(PageFilterCat, " ({") - 1)
            End If

            If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
            If m_DropDownListFieldName.Trim <> "" Then
                PageFilterCat = PageFilterCat + " ({" + m_DropDownListFieldName + "})"
            End If
            m_CurReport.title.label = PageFilterCat

            ' RefreshQuadrants reloads each quadrant now that its filter is cleared.
            Me.RefreshQuadrants()
        Catch ex As Exception
            bsMessageBox(ex.Message + vbCrLf + "Clear Page Filter List", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows each list value prefixed with the title label, so with a title of "Sales ({region})"
    ''' the value "North" displays as "Sales (North)". A single item equal to the plain title, such
    ''' as the placeholder from SetDefaultDropDownListValue, is shown unchanged. A null or blank
    ''' value, or a missing report, title or label, leaves the raw value as the display text.
    ''' </summary>
    Private Sub PageFilterList_CustomDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.CustomDisplayTextEventArgs) Handles PageFilterList.CustomDisplayText
        Dim PageFilterCat As String = ""
        Dim bFound As Boolean = False

        e.DisplayText = CStr(e.Value)

        If Not m_CurReport Is Nothing AndAlso Not m_CurReport.title Is Nothing AndAlso Not m_CurReport.title.label Is Nothing AndAlso _
           Not e.Value Is Nothing AndAlso e.Value.Trim <> "" Then

            PageFilterCat = m_CurReport.title.label
            If InStr(PageFilterCat, " ({") > 0 Then
                PageFilterCat = PageFilterCat.Substring(0, InStr(PageFilterCat, " ({") - 1)
            End If

            If Me.PageFilterList.Properties.Items.Count = 1 And PageFilterCat.Trim = e.Value.Trim And Not bFound Then
                e.DisplayText = CStr(e.Value)
            Else
                e.DisplayText = PageFilterCat + " (" + e.Value + ")"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selection changes are ignored while m_IsLoading is set. Otherwise every quadrant is
    ''' refiltered to the newly selected value.
    ''' </summary>
    Private Sub PageFilterList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageFilterList.SelectedIndexChanged
        If Not m_IsLoading Then RefilterQuadrants(True)
    End Sub

    ''' <summary>
    ''' Opens the quadrant wizard for the quadrant at the given position, choosing the wizard type
    ''' from its chart type. If the wizard is accepted, its result is copied into the existing
    ''' quadrant object and all quadrants are reloaded. If the panel holds no quadrant, reading
    ''' ChartType throws and the error is shown with the "Quad Dbl-click" tag.
    ''' </summary>
    Public Sub Quadrant_DblClick(ByVal PageQuadrant As QuadrantObject.PageQuadrants)
        Dim quadObject As QuadrantObject = Nothing
        Dim quadWizard As PerformanceBookQuadrantWizard = Nothing
        Dim wizType As PerformanceBookQuadrantWizard.WizardTypes

        Try
            'Load the quadrant based on the dbl-click
            Select Case PageQuadrant
                Case QuadrantObject.PageQuadrants.TopLeft
                    quadObject = GetQuadrantObject(pTopLeft)
                Case QuadrantObject.PageQuadrants.BottomLeft
                    quadObject = GetQuadrantObject(pBottomLeft)
                Case QuadrantObject.PageQuadrants.TopRight
                    quadObject = GetQuadrantObject(pTopRight)
                Case QuadrantObject.PageQuadrants.BottomRight
                    quadObject = GetQuadrantObject(pBottomRight)
            End Select

            ' A chart type outside these four leaves wizType at its default enum value.
            Select Case quadObject.ChartType
                Case QuadrantObject.ChartTypes.Bar
                    wizType = PerformanceBookQuadrantWizard.WizardTypes.Bar
                Case QuadrantObject.ChartTypes.Line
                    wizType = PerformanceBookQuadrantWizard.WizardTypes.Line
                Case QuadrantObject.ChartTypes.LineBar
                    wizType = PerformanceBookQuadrantWizard.WizardTypes.LineBar
                Case QuadrantObject.ChartTypes.Pie
                    wizType = PerformanceBookQuadrantWizard.WizardTypes.Pie
            End Select

            quadWizard = New PerformanceBookQuadrantWizard(wizType, m_WebServiceURL, m_AppSeparator, m_WebServerBase)
            quadWizard.CurrentUserId = m_RunQueryAsUserId
            quadWizard.DesignerUserId = m_CurUserId
            ' The quadrant gets the run-as user and filter profile before LoadFrom, so the wizard
            ' starts from the current context.
            quadObject.CurrentUserId = m_RunQueryAsUserId
            quadObject.CurrentBookFilterProfile = m_CurrentBookFilterProfile
            quadWizard.LoadFrom(quadObject)
            quadWizard.ShowDialog()

            If quadWizard.Status Then
                ' The result is copied into the quadrant object already in the panel, so that
                ' object stays where it is.
                quadWizard.QuadrantComponent.CopyInto(quadObject)
                RefreshQuadrants()
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message + vbCrLf + "Quad Dbl-click", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            If Not quadWizard Is Nothing Then quadWizard.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Swaps a quadrant with its neighbour in the given direction, ignoring case. Each position
    ''' accepts only the two directions that stay on the 2x2 grid; for example, "LEFT" from the
    ''' top-left does nothing.
    ''' </summary>
    Public Sub Quadrant_Move(ByVal PageQuadrant As QuadrantObject.PageQuadrants, ByVal Direction As String)
        Select Case PageQuadrant
            Case QuadrantObject.PageQuadrants.TopLeft
                Select Case Direction.ToUpper
                    Case "RIGHT"
                        SwapQuadrants(pTopLeft, pTopRight)
                    Case "DOWN"
                        SwapQuadrants(pTopLeft, pBottomLeft)
                End Select
            Case QuadrantObject.PageQuadrants.BottomLeft
                Select Case Direction.ToUpper
                    Case "RIGHT"
                        SwapQuadrants(pBottomLeft, pBottomRight)
                    Case "UP"
                        SwapQuadrants(pBottomLeft, pTopLeft)
                End Select
            Case QuadrantObject.PageQuadrants.TopRight
                Select Case Direction.ToUpper
                    Case "LEFT"
                        SwapQuadrants(pTopRight, pTopLeft)
                    Case "DOWN"
                        SwapQuadrants(pTopRight, pBottomRight)
                End Select
            Case QuadrantObject.PageQuadrants.BottomRight
                Select Case Direction.ToUpper
                    Case "LEFT"
                        SwapQuadrants(pBottomRight, pBottomLeft)
                    Case "UP"
                        SwapQuadrants(pBottomRight, pTopRight)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Exchanges the quadrants of two panels and updates each object's PageQuadrant to match its
    ''' new panel. Either panel may be empty, in which case the other panel's quadrant simply moves
    ''' across.
    ''' </summary>
    Private Sub SwapQuadrants(ByVal FromPanel As Panel, ByVal ToPanel As Panel)
        Dim quadFrom As QuadrantObject = Nothing
        Dim quadTo As QuadrantObject = Nothing
        quadFrom = GetQuadrantObject(FromPanel)
        quadTo = GetQuadrantObject(ToPanel)

        'Move FromQuad to ToQuad
        If Not quadFrom Is Nothing Then
            If Not quadTo Is Nothing Then
                ' The target's quadrant is removed first, so the moved quadrant becomes the
                ' panel's first control, which the other methods read as Controls(0).
                ToPanel.Controls.Remove(quadTo)
            End If
            ' In Windows Forms, adding a control to another panel also takes it out of its
            ' previous parent, so quadFrom leaves FromPanel here.
            ToPanel.Controls.Add(quadFrom)
            ' PageQuadrant is chosen by matching the panel's Name string, so a renamed panel would
            ' leave the position unchanged.
            Select Case ToPanel.Name
                Case "pTopLeft"
                    quadFrom.PageQuadrant = QuadrantObject.PageQuadrants.TopLeft
                Case "pBottomLeft"
                    quadFrom.PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft
                Case "pTopRight"
                    quadFrom.PageQuadrant = QuadrantObject.PageQuadrants.TopRight
                Case "pBottomRight"
                    quadFrom.PageQuadrant = QuadrantObject.PageQuadrants.BottomRight
            End Select
        End If

        'Move ToQuad to FromQuad
        If Not quadTo Is Nothing Then
            If Not quadFrom Is Nothing Then
                FromPanel.Controls.Remove(quadFrom)
            End If
            ' quadTo, already taken out of ToPanel above, is placed in FromPanel, and its position
            ' is set from that panel's name.
            FromPanel.Controls.Add(quadTo)
            Select Case FromPanel.Name
                Case "pTopLeft"
                    quadTo.PageQuadrant = QuadrantObject.PageQuadrants.TopLeft
                Case "pBottomLeft"
                    quadTo.PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft
                Case "pTopRight"
                    quadTo.PageQuadrant = QuadrantObject.PageQuadrants.TopRight
                Case "pBottomRight"
                    quadTo.PageQuadrant = QuadrantObject.PageQuadrants.BottomRight
            End Select
        End If

    End Sub

End Class
