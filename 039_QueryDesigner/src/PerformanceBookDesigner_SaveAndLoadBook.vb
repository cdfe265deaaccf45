Imports System.Data
Imports NorteVo.LanreVex

Imports NorteVo
Imports NorteVo.Parsers
Imports PBLib.ELDENIA.PerformanceBooks

Imports VIS.VISUtils.Polling
Imports VIS.VISUtils.Questionnaire
Imports VIS.VISUtils.Maps

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "members"

    ' stores values for current quadrant drop down list

#End Region

    Public Sub Save()
        Dim wXml As WritePerformanceBookFile
        Dim sXml As String = ""
        Dim wXml2 As WritePerformanceBookFile
        Dim sXml2 As String = ""
        Dim errMsg As String = ""

        Dim q As LanreVex.LanreVexWebServices
        Try
            Me.Cursor = Cursors.WaitCursor
            lstReports.Visible = False
            ' Lets the form repaint with the wait cursor and the hidden list before the blocking
            ' web service calls.
            System.Windows.Forms.Application.DoEvents()

            ' first save the tabs
            sXml = m_Tabs.SerializeToText()
            q = New LanreVex.LanreVexWebServices
            q.Url = m_WebServiceURL
            q.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            errMsg = q.WritePerformanceBookTabFile(m_PerfBookId, sXml, NorteVo.Globals.GenCert("WritePerformanceBookTabFile"))

            wXml = New WritePerformanceBookFile(errMsg, m_AppSeparator)
            If wXml.ReturnType = ReturnTypes.Failure Then
                NorteVo.Globals.bsMessageBox(wXml.ErrorMessage & vbNewLine + "Save", , bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                Exit Sub
            End If

            ' With no report loaded, only the tabs are saved, followed by the administrator check.
            If Not m_CurReport Is Nothing Then
                ' save the current report (if any is loaded)
                m_Reports = Nothing
                ' make sure you load it as well (probably not necessary)
                m_Reports = New PBReport
                ' The title takes its query, list field and URL from the page-level drop down
                ' members, replacing the values that were loaded.
                m_Reports.Document = m_CurReport
                m_Reports.Document.title.QueryId = m_DropDownListQueryId
                m_Reports.Document.title.list = m_DropDownListFieldName
                m_Reports.Document.title.url = FormatDataURLWithProvider(m_DropDownListDataURL)

                ' rebuild entire quadrant section for XML updates
                m_Reports.Document.quadrants.Clear()

                Dim pquad As QuadrantObject
                Dim equad As PBLib.ELDENIA.PerformanceBooks.Reports.quadrant

                ' Quadrants are added in grid order 1 to 4: top left, bottom left, top right,
                ' bottom right. An empty panel still gets a placeholder entry so the positions
                ' line up. A panel holding some other control adds nothing, and the list then has
                ' fewer than four entries.
                If pTopLeft.Controls.Count > 0 Then
                    ' test if it is really a QuadrantObject
                    If TypeOf (pTopLeft.Controls(0)) Is QuadrantObject Then
                        pquad = CType(pTopLeft.Controls(0), QuadrantObject)
                        pquad.Quadrant.grid = "1"

                        ' isolate default value from user selections among drop down list values
                        SetPageLevelDefaultValueOnQuadrant(pquad)
                        ' Chart-level defaults run after the page-level ones. When both lists use
                        ' the same field, the chart-level value is the one saved, both in the
                        ' consumer and in defaultsCollection.
                        SetChartLevelDefaultValueOnQuadrant(pquad)

                        ' update url with web provider string
                        pquad.Quadrant.title.url = FormatDataURLWithProvider(pquad.Quadrant.title.url)
                        pquad.Quadrant.url = FormatDataURLWithProvider(pquad.Quadrant.url)

                        RebuildChartTitle(pquad)

                        pquad.Quadrant.learnMore = pquad.TextBoxControl.Text ' persist the value in the text box
                        m_Reports.Document.quadrants.Add(pquad.Quadrant)
                    End If
                Else
                    ' build an entry for empty quadrant
                    equad = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                    equad.grid = "1"
                    equad.[default] = "learnMore"
                    equad.learnMore = ""
                    equad.title.label = ""
                    equad.title.url = ""
                    equad.title.QueryId = ""
                    equad.title.list = ""
                    m_Reports.Document.quadrants.Add(equad)
                End If

                If pBottomLeft.Controls.Count > 0 Then
                    ' test if it is really a QuadrantObject
                    If TypeOf (pBottomLeft.Controls(0)) Is QuadrantObject Then
                        pquad = CType(pBottomLeft.Controls(0), QuadrantObject)
                        pquad.Quadrant.grid = "2"

                        ' isolate default value from user selections among drop down list values
                        SetPageLevelDefaultValueOnQuadrant(pquad)
                        SetChartLevelDefaultValueOnQuadrant(pquad)

                        ' update url with web provider string
                        pquad.Quadrant.title.url = FormatDataURLWithProvider(pquad.Quadrant.title.url)
                        pquad.Quadrant.url = FormatDataURLWithProvider(pquad.Quadrant.url)

                        RebuildChartTitle(pquad)

                        pquad.Quadrant.learnMore = pquad.TextBoxControl.Text ' persist the value in the text box
                        m_Reports.Document.quadrants.Add(pquad.Quadrant)
                    End If
                Else
                    ' build an entry for empty quadrant
                    equad = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                    equad.grid = "2"
                    equad.[default] = "learnMore"
                    equad.learnMore = ""
                    equad.title.label = ""
                    equad.title.url = ""
                    equad.title.QueryId = ""
                    equad.title.list = ""
                    m_Reports.Document.quadrants.Add(equad)
                End If

                If pTopRight.Controls.Count > 0 Then
                    ' test if it is really a QuadrantObject
                    If TypeOf (pTopRight.Controls(0)) Is QuadrantObject Then
                        pquad = CType(pTopRight.Controls(0), QuadrantObject)
                        pquad.Quadrant.grid = "3"

                        ' isolate default value from user selections among drop down list values
                        SetPageLevelDefaultValueOnQuadrant(pquad)
                        SetChartLevelDefaultValueOnQuadrant(pquad)

                        ' update url with web provider string
                        pquad.Quadrant.title.url = FormatDataURLWithProvider(pquad.Quadrant.title.url)
                        pquad.Quadrant.url = FormatDataURLWithProvider(pquad.Quadrant.url)

                        RebuildChartTitle(pquad)

                        pquad.Quadrant.learnMore = pquad.TextBoxControl.Text ' persist the value in the text box
                        m_Reports.Document.quadrants.Add(pquad.Quadrant)
                    End If
                Else
                    ' build an entry for empty quadrant
                    equad = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                    equad.grid = "3"
                    equad.[default] = "learnMore"
                    equad.learnMore = ""
                    equad.title.label = ""
                    equad.title.url = ""
                    equad.title.QueryId = ""
                    equad.title.list = ""
                    m_Reports.Document.quadrants.Add(equad)
                End If

                If pBottomRight.Controls.Count > 0 Then
                    ' test if it is really a QuadrantObject
                    If TypeOf (pBottomRight.Controls(0)) Is QuadrantObject Then
                        pquad = CType(pBottomRight.Controls(0), QuadrantObject)
                        pquad.Quadrant.grid = "4"

                        ' isolate default value from user selections among drop down list values
                        SetPageLevelDefaultValueOnQuadrant(pquad)
                        SetChartLevelDefaultValueOnQuadrant(pquad)

                        ' update url with web provider string
                        pquad.Quadrant.title.url = FormatDataURLWithProvider(pquad.Quadrant.title.url)
                        pquad.Quadrant.url = FormatDataURLWithProvider(pquad.Quadrant.url)

                        RebuildChartTitle(pquad)

                        pquad.Quadrant.learnMore = pquad.TextBoxControl.Text ' persist the value in the text box
                        m_Reports.Document.quadrants.Add(pquad.Quadrant)
                    End If
                Else
                    ' build an entry for empty quadrant
                    equad = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                    equad.grid = "4"
                    equad.[default] = "learnMore"
                    equad.learnMore = ""
                    equad.title.label = ""
                    equad.title.url = ""
                    equad.title.QueryId = ""
                    equad.title.list = ""
                    m_Reports.Document.quadrants.Add(equad)
                End If

                sXml2 = m_Reports.SerializeToText()

                errMsg = q.WritePerformanceBookReportFile(m_CurReportId, sXml2, NorteVo.Globals.GenCert("WritePerformanceBookReportFile"))

                wXml2 = New WritePerformanceBookFile(errMsg, m_AppSeparator)
                If wXml2.ReturnType = ReturnTypes.Failure Then
                    NorteVo.Globals.bsMessageBox(wXml2.ErrorMessage & vbNewLine + "Save", , bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                    Exit Sub
                End If
            End If

            ' Runs only after both writes succeeded. Failures here are swallowed so that a role
            ' problem never raises a message after the save has gone through.
            Try
                CreateAdminRoleIfNotExists()
            Catch ex As Exception
                ' do not display anything to prevent added information breaking the designer

            End Try

        Catch ex As Exception
            ' Any exception from serializing or from a web call lands here. The tabs may already
            ' be written while the report is not.
            NorteVo.Globals.bsMessageBox(ex.Message & vbNewLine + "Save", , bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            sXml = Nothing
            sXml2 = Nothing
            q = Nothing
        End Try
    End Sub
    Private Function FormatDataURLWithProvider(ByVal url As String) As String
        Dim strRet As String = ""


        Try
            If url Is Nothing Then
                url = ""
            End If

            strRet = url

            ' remove cases where double, or more, repeated calls to this may have occurred

            strRet = strRet.Replace(m_WebProviderBase & m_WebProviderBase & m_WebProviderBase & m_WebProviderBase, "")
            strRet = strRet.Replace(m_WebProviderBase & m_WebProviderBase & m_WebProviderBase, "")
            strRet = strRet.Replace(m_WebProviderBase & m_WebProviderBase, "")
            strRet = strRet.Replace(m_WebProviderBase, "")

            If strRet.Trim <> "" Then
                strRet = m_WebProviderBase & strRet
            Else
                strRet = ""
            End If

        Catch ex As Exception
            ' If the prefix is Nothing or empty, String.Replace throws, and the URL comes back
            ' without a prefix being added. A Nothing URL comes back as "".
            strRet = url
        End Try

        Return strRet
    End Function
    Public Sub CreateAdminRoleIfNotExists()
        Dim bFlag As Boolean = False
        Dim strRoleName As String
        Dim pingResult As Ping
        Dim xPing As String
        Dim strAppSeparator As String
        Dim ds As DataSet
        Dim r As DataRow
        Dim roleId As Integer
        Dim xMsg As String

        Dim q As NorteVo.LanreVex.LanreVexWebServices

        Try

            q = New NorteVo.LanreVex.LanreVexWebServices
            q.Url = m_WebServiceURL
            q.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            ' A failed ping ends the method quietly, and nothing is checked or added.
            xPing = q.Ping(NorteVo.Globals.GenCert("Ping"))
            pingResult = New Ping(xPing)

            If pingResult.ReturnType = ReturnTypes.Failure Then
                Exit Sub
            End If

            strAppSeparator = pingResult.AppSeparator

            ' first, check if the book is visible to ADMINISTRATOR


            ds = q.GetRolesForPerformanceBook(m_PerfBookId, NorteVo.Globals.GenCert("GetRolesForPerformanceBook"))

            If Not ds Is Nothing Then
                If Not ds.Tables Is Nothing Then
                    ' Only the first table is read, and only when it is named "ROLES". A DataSet
                    ' with no tables throws here, and the outer Catch swallows it.
                    If ds.Tables(0).TableName = "ROLES" Then
                        For Each r In ds.Tables(0).Rows
                            If Not IsDBNull(r("ROLE_NAME")) Then
                                strRoleName = r("ROLE_NAME")
                                If strRoleName Is Nothing Then
                                    strRoleName = ""
                                End If

                                ' The role name match ignores case, so "Administrator" also
                                ' counts.
                                If strRoleName.ToUpper = "ADMINISTRATOR" Then
                                    bFlag = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            If bFlag = True Then
                ' already assigned to the proper role, no need to change anything
                Exit Sub
            End If

            ' now, get "ADMINISTRATOR" roleid
            ds = Nothing
            ds = q.GetRoleByName("ADMINISTRATOR", NorteVo.Globals.GenCert("GetRoleByName"))
            If Not ds Is Nothing Then
                ' Indexing Tables by a name that is not present returns Nothing, so a missing
                ' "ROLES" table skips the add.
                If Not ds.Tables("ROLES") Is Nothing Then

                    If ds.Tables("ROLES").Rows.Count > 0 Then
                        For Each r In ds.Tables("ROLES").Rows
                            ' Reset for each row, so a row with a null ROLE_ID is skipped instead
                            ' of reusing the previous row's id. The book is added to every
                            ' returned row whose id is zero or more.
                            roleId = -1
                            If Not IsDBNull(r("ROLE_ID")) Then
                                roleId = CInt(r("ROLE_ID"))
                            End If

                            If roleId >= 0 Then
                                ' add the book to this role
                                xMsg = q.AddPerformanceBookToRole(m_PerfBookId, roleId, NorteVo.Globals.GenCert("AddPerformanceBookToRole"))
                            End If

                        Next
                    End If

                End If
            End If

        Catch ex As Exception
            ' do not display anything to prevent added information breaking the designer

        Finally
            q = Nothing
        End Try

    End Sub
    ' Takes a quadrant generated within the XtraForm of the Performance Book Designer, pulls
    ' out the current title for the Quadrant, and sets its default value based 
    ' on the settings of the drop down lists before saving.
    Private Sub SetPageLevelDefaultValueOnQuadrant(ByRef quad As QuadrantObject)
        Dim cc As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn

        Dim bFlag As Boolean = False
        Dim flag As Boolean = False

        ' loop through each item within the drop down list for the page level list.  Each
        ' of these corresponds to a field returned by the web service for which there is an assigned
        ' default query field.  The user can select one of those values on the designer form for preview
        ' purposes.
        For Each cc In quad.Quadrant.chart.events.consumers
            ' Test if entry from web service data corresponds to entry in page-level drop down list
            If cc.name = Me.m_DropDownListFieldName Then
                ' Only the first consumer whose name matches the page-level field gets the
                ' default.
                cc.[default] = Me.m_DropDownListDefaultValue
                bFlag = True
                Exit For
            End If
        Next

        ' if not defined, then no default is set at the page level
        If bFlag = False Then
            ' Without a matching consumer, defaultsCollection is left as it was.
            Exit Sub
        End If

        ' now, update the xml XPath quadrants.quadrant.title.defaultsCollection.default
        ' making sure that the defaultsCollection object exists

        ' do not proceed if no quadrant level field is assigned to the quadrant
        If Me.m_DropDownListFieldName Is Nothing Then
            ' The consumer default has already been written by this point. These checks only keep
            ' a blank field name out of defaultsCollection.
            Exit Sub
        End If

        If Me.m_DropDownListFieldName.Trim = "" Then
            Exit Sub
        End If

        ' Update by field: the first entry with the same field gets the new value. Otherwise a new
        ' entry is appended, and the collection is created if it is Nothing. Other entries are
        ' never removed.
        Dim cc2 As PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaults
        If quad.Quadrant.title.defaultsCollection IsNot Nothing Then
            If quad.Quadrant.title.defaultsCollection.Count > 0 Then
                For Each cc2 In quad.Quadrant.title.defaultsCollection
                    If cc2.field = Me.m_DropDownListFieldName Then
                        flag = True
                        cc2.value = Me.m_DropDownListDefaultValue
                        Exit For
                    End If
                Next
            End If
        End If

        If flag = False Then
            ' must create the object and add it to the defaultsCollection arraylist
            If quad.Quadrant.title.defaultsCollection Is Nothing Then
                quad.Quadrant.title.defaultsCollection = New PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaultsCollection
            End If

            cc2 = New PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaults
            cc2.field = Me.m_DropDownListFieldName
            cc2.value = Me.m_DropDownListDefaultValue
            quad.Quadrant.title.defaultsCollection.Add(cc2)
        End If

    End Sub

    ' Takes a quadrant generated within the XtraForm of the Performance Book Designer, pulls
    ' out the drop down list values and sets its default value based 
    ' on the settings of the drop down lists before saving.
    Private Sub SetChartLevelDefaultValueOnQuadrant(ByRef quad As QuadrantObject)
        Dim cc As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn

        Dim bFlag As Boolean = False
        Dim flag As Boolean = False

        ' loop through each item within the drop down list for the chart level list.  Each
        ' of these corresponds to a field returned by the web service for which there is an assigned
        ' default query field.  The user can select one of those values on the designer form for preview
        ' purposes.
        For Each cc In quad.Quadrant.chart.events.consumers
            ' Test if entry from web service data corresponds to entry in chart-level drop down list
            If cc.name = quad.DropDownListFieldName Then
                ' The chart level uses the quadrant's own drop down values, not the form's
                ' page-level members.
                cc.[default] = quad.DropDownListDefaultValue
                bFlag = True
                Exit For
            End If
        Next

        ' if not defined, then no default is set at the chart level
        If bFlag = False Then
            Exit Sub
        End If

        ' now, update the xml XPath quadrants.quadrant.title.defaultsCollection.default
        ' making sure that the defaultsCollection object exists

        ' do not proceed if no quadrant level field is assigned to the quadrant
        If quad.DropDownListFieldName Is Nothing Then
            Exit Sub
        End If

        If quad.DropDownListFieldName.Trim = "" Then
            Exit Sub
        End If

        ' Same update by field as at the page level, keyed on the quadrant's own field.
        Dim cc2 As PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaults
        If quad.Quadrant.title.defaultsCollection IsNot Nothing Then
            If quad.Quadrant.title.defaultsCollection.Count > 0 Then
                For Each cc2 In quad.Quadrant.title.defaultsCollection
                    If cc2.field = quad.DropDownListFieldName Then
                        flag = True
                        cc2.value = quad.DropDownListDefaultValue
                        Exit For
                    End If
                Next
            End If
        End If

        If flag = False Then
            ' must create the object and add it to the defaultsCollection arraylist
            If quad.Quadrant.title.defaultsCollection Is Nothing Then
                quad.Quadrant.title.defaultsCollection = New PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaultsCollection
            End If

            cc2 = New PBLib.ELDENIA.PerformanceBooks.Reports.QuadrantTitleDefaults
            cc2.field = quad.DropDownListFieldName
            cc2.value = quad.DropDownListDefaultValue
            quad.Quadrant.title.defaultsCollection.Add(cc2)
        End If

    End Sub

    Private Sub RebuildChartTitle(ByVal quad As QuadrantObject)
        Dim tString As String = ""
        If Not quad Is Nothing Then
            tString = quad.Quadrant.title.label
            ' InStr is 1-based, so subtracting one gives the length of the text before " ({". For
            ' example, "Sales ({Region})" becomes "Sales". Only the text before the first " ({" is
            ' passed to BuildTitle.
            If InStr(tString, " ({") > 0 Then
                tString = tString.Substring(0, InStr(tString, " ({") - 1)
            End If
            quad.BuildTitle(tString)
        End If
    End Sub

    Private Sub LoadPerformanceBook()
        Dim sXml As String = ""

        InitBookFilters()

        Dim q As New NorteVo.LanreVex.LanreVexWebServices
        q.Url = m_WebServiceURL
        q.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
        sXml = q.ReadPerformanceBookTabFile(m_PerfBookId, NorteVo.Globals.GenCert("ReadPerformanceBookTabFile"))
        Dim parsedXml As New GetPerformanceBooksTabs(sXml, m_AppSeparator)
        ' Failures are thrown, not shown, so the caller must catch them. LoadReport instead shows
        ' its own message and returns.
        If parsedXml.ReturnType = ReturnTypes.Success Then
            m_Tabs.DeserializeFromText(parsedXml.TabsXML)

            If m_Tabs.Document IsNot Nothing Then
                LoadFromTabsDocument()
                UpdateFormName()
            Else
                Throw New Exception("Returned Tabs document is null")
            End If

        Else
            Throw New Exception(parsedXml.ErrorMessage)
        End If

    End Sub

    Private Sub LoadFromTabsDocument()
        Dim i As Integer = 0
        Dim tb As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab
        Dim curReportId As Integer
        tabsLeft.TabPages.Clear()
        tabsRight.TabPages.Clear()
        tabsLeft.Visible = False
        tabsRight.Visible = True

        For Each tb In m_Tabs.Document.tabCollection
            i = i + 1

            ' The first four tabs go on the right control and tabs five to eight on the left. The
            ' left control is shown only when there are at least five tabs. Tabs after the eighth
            ' get no page.
            If i <= 4 Then
                tabsRight.TabPages.Add(tb.name)
            End If

            If i > 4 And i <= 8 Then
                tabsLeft.TabPages.Add(tb.name)
                tabsLeft.Visible = True
            End If
        Next

        ' select first tab automatically
        tabsRight.SelectedTabPageIndex = 0
        SyncSelectedTabs()
        ' now, select the first report and load it
        If m_Tabs.Document.tabCollection.Count > 0 Then
            tb = m_Tabs.Document.tabCollection(0)
            If tb.reports.Count > 0 Then
                m_CurTabReport = tb.reports(0)
                m_CurTabReportIndex = 0
                If Not m_CurTabReport.id Is Nothing Then
                    ' cast it to integer
                    If IsNumeric(m_CurTabReport.id) Then
                        ' IsNumeric accepts "3.7", which CInt rounds to 4, while "2.5" rounds to
                        ' 2. A numeric id outside the Integer range makes CInt throw, and nothing
                        ' in this method catches it.
                        curReportId = CInt(m_CurTabReport.id)
                        m_CurReportId = curReportId
                        LoadReport(m_CurReportId)
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub LoadReport(ByVal Id As Integer)
        Dim sXml As String = ""
        Dim parsedXml As GetPerformanceBookReport

        Try
            Dim q As New NorteVo.LanreVex.LanreVexWebServices
            q.Url = m_WebServiceURL
            q.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            sXml = q.ReadPerformanceBookReportFile(Id, NorteVo.Globals.GenCert("ReadPerformanceBookReportFile"))
            parsedXml = New GetPerformanceBookReport(sXml, m_AppSeparator)

            ' On failure m_Reports keeps the previous report's document.
            If parsedXml.ReturnType = ReturnTypes.Failure Then
                NorteVo.Globals.bsMessageBox(parsedXml.ErrorMessage & vbNewLine + "Load Report", , bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            If m_Reports Is Nothing Then
                m_Reports = New PBReport
            End If

            m_Reports.Document = Nothing
            m_Reports.DeserializeFromText(parsedXml.ReportXML)

            ' m_IsLoading is True only while the form is filled from the new document. The Finally
            ' block resets it even if filling throws.
            m_IsLoading = True
            LoadReport()
            m_IsLoading = False

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbNewLine + "Load Report", , bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IsLoading = False

        End Try

    End Sub
End Class
