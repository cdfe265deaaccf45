' Lets the designer edit per-field number formats and column headers, pick the active book filter
' profile, and apply the report's palette colours to the quadrant charts. The format dialog is
' filled from three sources in turn: saved formats in m_CurReport.format, then any columns found
' in quadrant data as "general" fields, then titles taken from the quadrant grids. On OK, the
' format list is rebuilt and the titles are written back to the grids. Both filter loaders rebuild
' the btnCurrentBookFilter dropdown with profile names as text and profile ids as Tag, then set
' m_CurrentBookFilterProfile to the first item or to -1. Every quadrant walk runs top-left,
' bottom-left, top-right, bottom-right, so for duplicate field names the earliest quadrant wins.
Imports PBLib.ELDENIA.PerformanceBooks
Imports NorteVo.LanreVex
Imports PBLib.ELDENIA.PerformanceBooks.Reports


Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Definitions"

#End Region

#Region "Helper Classes"
    ''' <summary>
    ''' Pairs a display name with an id; ToString returns the name, so list controls that call
    ''' ToString show the name rather than the type name.
    ''' </summary>
    Public Class listReportItem
        Public Name As String
        Public Id As Integer

        Public Sub New(ByVal ReportName As String, ByVal ReportId As Integer)
            Name = ReportName
            Id = ReportId
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Enum TabSides
        Right = 0
        Left = 1
    End Enum

#End Region

#Region "Toolbar Buttons Methods"

    ''' <summary>
    ''' Round trip between the report's format list and the field format dialog. On cancel the
    ''' format list is not rebuilt and no grid titles change.
    ''' </summary>
    Private Sub btnDataFormats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDataFormats.Click
        Dim col As column
        Dim dataFormats As PBDataFormats
        Dim dFmt As PBDataFormat
        Dim frm As PerformanceBooksFieldFormats
        Dim newHeader As String = Nothing

        If m_CurReport Is Nothing Then Exit Sub
        frm = New PerformanceBooksFieldFormats

        ' An empty format list lets the loop below run zero times, and lets Clear on OK work when
        ' the report had no formats yet.
        If m_CurReport.format Is Nothing Then m_CurReport.format = New format
        For Each col In m_CurReport.format
            dFmt = New PBDataFormat
            dFmt.fieldName = col.field
            dFmt.dataType = col.dataType
            dFmt.useThousandSeparator = col.useThousandsSeparator
            ' A missing or blank precision is written back into the report column as "0" before
            ' CInt, even if the dialog is later cancelled. A non-numeric value such as "2.5x"
            ' would make CInt throw.
            If col.precision Is Nothing Then col.precision = "0"
            If (col.precision.Trim = "") Then col.precision = "0"
            dFmt.precision = CInt(col.precision)
            ' Only currency keeps a symbol and alignment; every other type is shown with an empty
            ' symbol and "left".
            If dFmt.dataType = "currency" Then
                dFmt.currencySymbol = col.currencySymbol
                dFmt.symbolAlign = col.alignSymbol
            Else
                dFmt.currencySymbol = ""
                dFmt.symbolAlign = "left"
            End If
            frm.AddField(dFmt)
        Next

        ' Columns present in quadrant data but with no saved format are added as "general".
        ' AddFieldIfNotExists keeps the saved format when a field has both.
        dataFormats = GetAllFieldsInReport()
        If Not dataFormats Is Nothing Then
            For Each dFmt In dataFormats
                frm.AddFieldIfNotExists(dFmt.Clone)
            Next
        End If


        ' A Hashtable lookup with a missing key returns Nothing, and CStr(Nothing) stays Nothing,
        ' so fields with no grid column keep whatever header the dialog already had.
        Dim colHeaders As Hashtable
        colHeaders = GetAllColumnHeaders()
        If Not colHeaders Is Nothing Then
            For Each dFmt In frm.DataFormats
                If dFmt Is Nothing Then Continue For
                newHeader = CStr(colHeaders(dFmt.fieldName))
                If Not newHeader Is Nothing Then frm.UpdateColumnHeader(dFmt.fieldName, newHeader)
            Next
        End If

        frm.ShowDialog()

        ' Status is read only after the modal dialog closes; False means cancel.
        If (frm.Status = True) Then
            ' The list is rebuilt from scratch and "general" fields (compared case-insensitively
            ' through ToUpper) are not re-added. Setting a field back to general therefore drops
            ' its saved format entirely.
            m_CurReport.format.Clear()
            Dim exc As Exception
            colHeaders = Nothing
            colHeaders = New Hashtable
            For Each dFmt In frm.DataFormats
                If dFmt.dataType.ToUpper <> "GENERAL" Then
                    col = New column
                    col.dataType = dFmt.dataType
                    col.field = dFmt.fieldName
                    col.precision = dFmt.precision.ToString
                    col.rounding = "nearest"
                    col.useThousandsSeparator = dFmt.useThousandSeparator
                    If dFmt.dataType = "currency" Then
                        col.currencySymbol = dFmt.currencySymbol
                        col.alignSymbol = dFmt.symbolAlign
                    Else
                        ' Non-currency columns get Nothing here, while the load path above maps
                        ' them to "" and "left" for the dialog.
                        col.currencySymbol = Nothing
                        col.alignSymbol = Nothing
                    End If
                    m_CurReport.format.Add(col)
                End If

                ' Hashtable.Add throws on a duplicate field name; the empty Catch keeps the first
                ' header and carries on. This runs for general fields too, so their headers still
                ' reach the grids.
                Try
                    colHeaders.Add(dFmt.fieldName, dFmt.columnHeader)
                Catch exc
                End Try

            Next
            ' Writes titles to every grid column whose field name is a key, in all four quadrants.
            UpdateColumnHeaders(colHeaders)
        End If
        frm.Dispose()


    End Sub

    ''' <summary>
    ''' Returns Nothing when no report is loaded; otherwise returns a collection, possibly empty,
    ''' with one "general" entry per distinct column name across the quadrants. Example: top-left
    ''' has columns A and B, bottom-right has B and C; the result is A, B, C, each with precision 0
    ''' and thousands separator on.
    ''' </summary>
    Private Function GetAllFieldsInReport() As PBDataFormats
        Dim fmts As PBDataFormats = Nothing
        Dim t As Integer
        Dim fld As PBDataFormat = Nothing
        Dim qo As QuadrantObject = Nothing
        Dim col As System.Data.DataColumn = Nothing

        If m_CurReport Is Nothing Then Return fmts

        fmts = New PBDataFormats
        For t = 1 To 4
            ' Maps t = 1..4 to the fixed quadrant order used by every walk in this file.
            Select Case t
                Case 1
                    qo = GetQuadrantObject(Me.pTopLeft)
                Case 2
                    qo = GetQuadrantObject(Me.pBottomLeft)
                Case 3
                    qo = GetQuadrantObject(Me.pTopRight)
                Case 4
                    qo = GetQuadrantObject(Me.pBottomRight)
            End Select
            ' A quadrant with no object, no data or no columns contributes nothing; it is not an
            ' error.
            If Not qo Is Nothing Then
                If Not qo.ObjectData Is Nothing Then
                    If Not qo.ObjectData.Columns Is Nothing AndAlso qo.ObjectData.Columns.Count > 0 Then
                        For Each col In qo.ObjectData.Columns
                            ' ItemData returning Nothing is treated as "not yet added", which
                            ' removes duplicates across quadrants.
                            If fmts.ItemData(col.ColumnName) Is Nothing Then
                                fld = New PBDataFormat
                                fld.fieldName = col.ColumnName
                                fld.dataType = "general"
                                fld.precision = 0
                                fld.useThousandSeparator = True
                                fmts.Add(fld)
                            End If
                        Next
                    End If
                End If
            End If
        Next

        Return fmts
    End Function

    ''' <summary>
    ''' Collects field-name-to-title pairs from each quadrant's grid column definitions, not from
    ''' the data table. A quadrant is skipped unless it also has ObjectData, even though the data
    ''' itself is not read. Returns Nothing only when no report is loaded.
    ''' </summary>
    Private Function GetAllColumnHeaders() As Hashtable
        Dim t As Integer
        Dim qo As QuadrantObject = Nothing
        Dim col As dataColumn
        Dim hdrs As Hashtable = Nothing

        If m_CurReport Is Nothing Then Return hdrs
        hdrs = New Hashtable
        For t = 1 To 4
            Select Case t
                Case 1
                    qo = GetQuadrantObject(Me.pTopLeft)
                Case 2
                    qo = GetQuadrantObject(Me.pBottomLeft)
                Case 3
                    qo = GetQuadrantObject(Me.pTopRight)
                Case 4
                    qo = GetQuadrantObject(Me.pBottomRight)
            End Select

            If Not qo Is Nothing Then
                If Not qo.ObjectData Is Nothing Then
                    If Not qo.Quadrant Is Nothing Then
                        If Not qo.Quadrant.dataGrid Is Nothing Then
                            If qo.Quadrant.dataGrid.Count > 0 Then
                                For Each col In qo.Quadrant.dataGrid
                                    ' A field shown in two quadrants throws on the second Add;
                                    ' swallowing it keeps the title from the earlier quadrant in
                                    ' walk order.
                                    Try
                                        hdrs.Add(col.fieldName, col.title)
                                    Catch ex As Exception
                                    End Try

                                Next
                            End If
                        End If
                    End If
                End If
            End If
        Next

        Return hdrs
    End Function

    ''' <summary>
    ''' Applies titles by field name to every grid column in all quadrants, so one field shown in
    ''' two quadrants gets the same title in both. headers must not be Nothing, because it is
    ''' indexed directly. Unlike GetAllColumnHeaders, this does not require ObjectData.
    ''' </summary>
    Private Sub UpdateColumnHeaders(ByVal headers As Hashtable)
        Dim t As Integer
        Dim qo As QuadrantObject = Nothing
        Dim col As dataColumn
        Dim hdr As String = Nothing

        If m_CurReport Is Nothing Then Exit Sub
        For t = 1 To 4
            Select Case t
                Case 1
                    qo = GetQuadrantObject(Me.pTopLeft)
                Case 2
                    qo = GetQuadrantObject(Me.pBottomLeft)
                Case 3
                    qo = GetQuadrantObject(Me.pTopRight)
                Case 4
                    qo = GetQuadrantObject(Me.pBottomRight)
            End Select
            If Not qo Is Nothing Then
                If Not qo.Quadrant Is Nothing Then
                    If Not qo.Quadrant.dataGrid Is Nothing Then
                        If qo.Quadrant.dataGrid.Count > 0 Then
                            For Each col In qo.Quadrant.dataGrid
                                ' A missing key yields Nothing, which leaves that column's current
                                ' title in place.
                                hdr = CStr(headers(col.fieldName))
                                If Not hdr Is Nothing Then col.title = hdr
                            Next
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the filter profile dialog for this book and user. On OK, it reloads the dropdown from
    ''' the profiles the dialog returns, then selects the first one and refreshes the quadrants.
    ''' </summary>
    Private Sub btnBookFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookFilters.Click
        Dim frm As PerformanceBookFilters
        Dim bHideButton As Boolean = True
        Dim iProfileId As Integer = 0

        frm = New PerformanceBookFilters(m_PerfBookId, m_WebServiceURL, m_CurUserId)
        frm.ShowDialog()
        ' On cancel the dialog is disposed and the existing dropdown and current profile stay as
        ' they were.
        If Not frm.Status Then
            frm.Dispose()
            Exit Sub
        End If

        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim iCount As Integer = 0
        Dim dataText As String

        ds = frm.SelectedProfiles
        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If Not ds.Tables(0) Is Nothing Then
                    ' Only a first table named "PROFILES" is accepted; any other shape leaves
                    ' bHideButton True.
                    If ds.Tables(0).TableName = "PROFILES" Then
                        dt = ds.Tables(0)
                        If dt.Rows.Count > 0 Then

                            'reload the book filters dropdown menu
                            Dim tsi As ToolStripItem
                            btnCurrentBookFilter.DropDownItems.Clear()
                            iCount = 0
                            For Each dr In dt.Rows
                                dataText = Nothing
                                ' Rows with a DBNull name are skipped before PROFILE_ID is read. A
                                ' row with a name but a DBNull id would make CInt throw.
                                If Not IsDBNull(dr("PROFILE_NAME")) Then
                                    dataText = CStr(dr("PROFILE_NAME"))
                                    iProfileId = CInt(dr("PROFILE_ID"))
                                End If
                                If dataText Is Nothing Then Continue For
                                If dataText.Trim = "" Then Continue For
                                iCount = iCount + 1
                                ' The Tag carries the profile id that DropDownItemClicked and the
                                ' selection below read back.
                                tsi = btnCurrentBookFilter.DropDownItems.Add(dataText)
                                tsi.Tag = iProfileId
                            Next dr

                            ' If rows exist but every name is blank, the dropdown was already
                            ' cleared above and the hide branch runs.
                            If iCount > 0 Then bHideButton = False
                        End If
                    End If
                End If
            End If
        End If

        ' No usable profiles: -1 marks "no filter" and the button is hidden. DoEvents lets the
        ' toolbar repaint before continuing.
        If bHideButton Then
            m_CurrentBookFilterProfile = -1
            btnCurrentBookFilter.Visible = False
            btnCurrentBookFilter.DropDownItems.Clear()
            Application.DoEvents()
        Else
            ' Guards the index 0 access; the first profile becomes current and the quadrants
            ' reload with it.
            If btnCurrentBookFilter.DropDownItems.Count > 0 Then
                btnCurrentBookFilter.Visible = True
                btnCurrentBookFilter.Text = btnCurrentBookFilter.DropDownItems(0).Text
                m_CurrentBookFilterProfile = CInt(btnCurrentBookFilter.DropDownItems(0).Tag)
                RefreshQuadrants()
            End If
        End If
        frm.Dispose()


    End Sub

    ''' <summary>
    ''' Same dropdown rebuild as the filters button, but the profiles come straight from the web
    ''' service. The first profile is selected without calling RefreshQuadrants, so the quadrants
    ''' are not reloaded here.
    ''' </summary>
    Private Sub InitBookFilters()
        Dim bHideButton As Boolean = True
        Dim iProfileId As Integer = 0

        Dim ws As LanreVexWebServices = Nothing
        ws = New LanreVexWebServices
        ws.Url = m_WebServiceURL
        ' The timeout is in milliseconds and comes from a shared setting, not a fixed value.
        ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim iCount As Integer = 0
        Dim dataText As String

        ' GenCert receives the web method's name as its argument.
        ds = ws.GetProfilesForPerformanceBook(m_PerfBookId, NorteVo.Globals.GenCert("GetProfilesForPerformanceBook"))
        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If Not ds.Tables(0) Is Nothing Then
                    If ds.Tables(0).TableName = "PROFILES" Then
                        dt = ds.Tables(0)
                        If dt.Rows.Count > 0 Then

                            'reload the book filters dropdown menu
                            Dim tsi As ToolStripItem
                            btnCurrentBookFilter.DropDownItems.Clear()
                            iCount = 0
                            For Each dr In dt.Rows
                                dataText = Nothing
                                If Not IsDBNull(dr("PROFILE_NAME")) Then
                                    dataText = CStr(dr("PROFILE_NAME"))
                                    iProfileId = CInt(dr("PROFILE_ID"))
                                End If
                                If dataText Is Nothing Then Continue For
                                If dataText.Trim = "" Then Continue For
                                iCount = iCount + 1
                                tsi = btnCurrentBookFilter.DropDownItems.Add(dataText)
                                tsi.Tag = iProfileId
                            Next dr

                            If iCount > 0 Then bHideButton = False
                        End If
                    End If
                End If
            End If
        End If

        If bHideButton Then
            m_CurrentBookFilterProfile = -1
            btnCurrentBookFilter.Visible = False
            btnCurrentBookFilter.DropDownItems.Clear()
            Application.DoEvents()
        Else
            If btnCurrentBookFilter.DropDownItems.Count > 0 Then
                btnCurrentBookFilter.Visible = True
                btnCurrentBookFilter.Text = btnCurrentBookFilter.DropDownItems(0).Text
                m_CurrentBookFilterProfile = CInt(btnCurrentBookFilter.DropDownItems(0).Tag)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the current profile when a different dropdown entry is clicked. Clicking the entry
    ''' already shown does nothing.
    ''' </summary>
    Private Sub btnCurrentBookFilter_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles btnCurrentBookFilter.DropDownItemClicked
        Dim iProfileId As Integer
        Dim sProfileName As String = ""

        iProfileId = -1
        Dim toolItem As ToolStripItem
        If btnCurrentBookFilter.Text = e.ClickedItem.Text Then Exit Sub
        btnCurrentBookFilter.Text = e.ClickedItem.Text
        sProfileName = e.ClickedItem.Text
        ' Items are matched by text, not by reference. If two profiles share a name, each match
        ' sets the profile and refreshes, so the last match's id wins after two refreshes.
        For Each toolItem In btnCurrentBookFilter.DropDownItems
            If toolItem.Text = sProfileName Then
                iProfileId = CInt(toolItem.Tag)
                m_CurrentBookFilterProfile = iProfileId
                RefreshQuadrants()
            End If
        Next

    End Sub

#End Region


#Region "Chart Styles"

    ''' <summary>
    ''' Applies report palette colours to all four quadrant charts in order. Any exception stops the
    ''' remaining quadrants silently.
    ''' </summary>
    Private Sub SetChartColors()
        Try
            Dim qo As QuadrantObject = GetQuadrantObject(Me.pTopLeft)
            SetChartSpecificColors(qo)

            qo = GetQuadrantObject(Me.pBottomLeft)
            SetChartSpecificColors(qo)

            qo = GetQuadrantObject(Me.pTopRight)
            SetChartSpecificColors(qo)

            qo = GetQuadrantObject(Me.pBottomRight)
            SetChartSpecificColors(qo)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites entries 0 to 11 of the chart's "BlueSkyDefault" palette. Line charts use
    ''' lineSeries fromColor; all other chart types use pieSeries toValue for Color and fromValue
    ''' for Color2. Stored values of the form "0x1F4E79" become "#1F4E79" so
    ''' ColorTranslator.FromHtml can parse them.
    ''' </summary>
    Private Sub SetChartSpecificColors(ByVal qo As QuadrantObject)
        If qo Is Nothing Then Exit Sub

        Dim blueTheme As DevExpress.XtraCharts.Palette = qo.ChartControl.PaletteRepository("BlueSkyDefault")
        If qo.ChartType = QuadrantObject.ChartTypes.Line Then
            Try
                ' One Try covers all twelve assignments. If entry k throws (a short list, a
                ' missing palette or an unparsable colour), entries before k keep the new colour
                ' and the rest keep their previous colour.
                blueTheme.Item(0).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(0).fromColor.Replace("0x", "#"))
                blueTheme.Item(1).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(1).fromColor.Replace("0x", "#"))
                blueTheme.Item(2).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(2).fromColor.Replace("0x", "#"))
                blueTheme.Item(3).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(3).fromColor.Replace("0x", "#"))
                blueTheme.Item(4).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(4).fromColor.Replace("0x", "#"))
                blueTheme.Item(5).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(5).fromColor.Replace("0x", "#"))
                blueTheme.Item(6).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(6).fromColor.Replace("0x", "#"))
                blueTheme.Item(7).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(7).fromColor.Replace("0x", "#"))
                blueTheme.Item(8).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(8).fromColor.Replace("0x", "#"))
                blueTheme.Item(9).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(9).fromColor.Replace("0x", "#"))
                blueTheme.Item(10).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(10).fromColor.Replace("0x", "#"))
                blueTheme.Item(11).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.lineSeries(11).fromColor.Replace("0x", "#"))
            Catch ex As Exception

            End Try
        Else
            Try
                blueTheme.Item(0).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(0).toValue.Replace("0x", "#"))
                blueTheme.Item(1).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(1).toValue.Replace("0x", "#"))
                blueTheme.Item(2).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(2).toValue.Replace("0x", "#"))
                blueTheme.Item(3).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(3).toValue.Replace("0x", "#"))
                blueTheme.Item(4).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(4).toValue.Replace("0x", "#"))
                blueTheme.Item(5).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(5).toValue.Replace("0x", "#"))
                blueTheme.Item(6).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(6).toValue.Replace("0x", "#"))
                blueTheme.Item(7).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(7).toValue.Replace("0x", "#"))
                blueTheme.Item(8).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(8).toValue.Replace("0x", "#"))
                blueTheme.Item(9).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(9).toValue.Replace("0x", "#"))
                blueTheme.Item(10).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(10).toValue.Replace("0x", "#"))
                blueTheme.Item(11).Color = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(11).toValue.Replace("0x", "#"))
            Catch ex As Exception

            End Try

            ' A separate Try, so Color2 is still applied even if the Color block above stopped
            ' partway.
            Try
                blueTheme.Item(0).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(0).fromValue.Replace("0x", "#"))
                blueTheme.Item(1).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(1).fromValue.Replace("0x", "#"))
                blueTheme.Item(2).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(2).fromValue.Replace("0x", "#"))
                blueTheme.Item(3).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(3).fromValue.Replace("0x", "#"))
                blueTheme.Item(4).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(4).fromValue.Replace("0x", "#"))
                blueTheme.Item(5).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(5).fromValue.Replace("0x", "#"))
                blueTheme.Item(6).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(6).fromValue.Replace("0x", "#"))
                blueTheme.Item(7).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(7).fromValue.Replace("0x", "#"))
                blueTheme.Item(8).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(8).fromValue.Replace("0x", "#"))
                blueTheme.Item(9).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(9).fromValue.Replace("0x", "#"))
                blueTheme.Item(10).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(10).fromValue.Replace("0x", "#"))
                blueTheme.Item(11).Color2 = System.Drawing.ColorTranslator.FromHtml(Me.m_CurReport.palettes.pieSeries(11).fromValue.Replace("0x", "#"))
            Catch ex As Exception

            End Try

        End If
        ' Redraws the chart so the changed palette entries show.
        qo.ChartControl.Refresh()
    End Sub

#End Region

End Class
