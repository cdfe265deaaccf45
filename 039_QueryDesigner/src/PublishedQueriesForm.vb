' Lists the queries the server reports as published and lets the user create, edit, publish,
' unpublish and run them. Each method that talks to the server creates its own LanreVexWebServices
' client. FillList rebuilds the list and the m_Hash lookup from the QUERIES table. Every handler
' that acts on the selection reads its PublishedQuery back from m_Hash by list position. Editing
' turns the id into a server path, loads the document with an access check through
' OpenQueryDocumentFromServer, and opens DatasetQueryWizard on it; creating opens the wizard with
' no document. A confirmed wizard result goes through Save and SaveQuery, which store the query,
' publish it and attach an administrator role.
Imports DevExpress.XtraEditors
Imports NorteVo
Imports NorteVo.LanreVex


Public Class PublishedQueriesForm

    ''' <summary>
    ''' Address assigned to every service client before its first call.
    ''' </summary>
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Passed, along with the reply text, to each Parsers constructor except Parsers.Ping.
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' One flag drives both directions: OpenQueryDocumentFromServer requests the query with it and
    ''' GZip-decompresses when it is on, and SaveQuery GZip-compresses before upload and sends the
    ''' same flag with the save.
    ''' </summary>
    Private m_UseCompression As Boolean
    ''' <summary>
    ''' Sent with the world-location, access-rights and save calls, and handed to the open/save
    ''' dialogs and the wizard.
    ''' </summary>
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String
    ''' <summary>
    ''' When True, OpenQueryDocumentFromServer skips the per-object access lookup entirely.
    ''' </summary>
    Private m_IsUserASysAdmin As Boolean

    ''' <summary>
    ''' Maps a list position (Integer) to the PublishedQuery shown there; FillList clears and
    ''' refills this table together with lstQueries, which keeps key n matching item n.
    ''' </summary>
    Private m_Hash As Hashtable

    ''' <summary>
    ''' Only stores the settings; no server call happens until the form loads.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal AppSeparator As String, ByVal UseCompression As Boolean, _
                   ByVal CurrentUserId As Integer, ByVal CurrentUserName As String, ByVal IsUserASysAdmin As Boolean)

        MyBase.New()
        Me.InitializeComponent()

        Me.m_WebServiceURL = WebServiceURL
        Me.m_CurrentUserId = CurrentUserId
        Me.m_CurrentUserName = CurrentUserName
        Me.m_AppSeparator = AppSeparator
        Me.m_UseCompression = UseCompression
        Me.m_IsUserASysAdmin = IsUserASysAdmin

    End Sub

    Private Sub PublishedQueriesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Blanks the label before loading, so an empty or failed load leaves no description
        ' showing.
        Me.lblDescription.Text = ""
        Me.FillList()

    End Sub

    ''' <summary>
    ''' Rebuilds lstQueries and m_Hash from GetPublishedQueries called with "*". Both are cleared
    ''' before the call, so a failed call or an error reply leaves them empty rather than stale.
    ''' Only a reply with exactly one table is used: QUERIES fills the list, ERRORS shows its first
    ''' message, and any other table name is ignored without a message. Exceptions are shown in a
    ''' message box, and the client is disposed in every case.
    ''' </summary>
    Private Sub FillList()

        Dim xDS As DataSet
        Dim xDR As DataRow
        Dim xDT As DataTable

        Dim pq As PublishedQuery

        Dim ex As Exception
        Dim sQueryName As String
        Dim sQueryDesc As String
        Dim nQueryId As Integer

        Dim bsess As LanreVexWebServices = Nothing

        Try

            bsess = New LanreVexWebServices
            bsess.Url = Me.m_WebServiceURL
            bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            Me.lstQueries.Items.Clear()

            ' Replacing the table here, together with the Clear above, makes keys start again at
            ' position 0.
            If Me.m_Hash Is Nothing = False Then
                Me.m_Hash = Nothing
            End If

            Me.m_Hash = New Hashtable

            xDS = bsess.GetPublishedQueries("*", NorteVo.Globals.GenCert("GetPublishedQueries"))

            If xDS Is Nothing = False Then
                If xDS.Tables Is Nothing = False Then
                    ' A reply with zero tables or several tables falls through with no message and
                    ' an empty list.
                    If xDS.Tables.Count = 1 Then
                        If xDS.Tables(0).TableName = "QUERIES" Then
                            'This is the dataset we want back
                            xDT = xDS.Tables(0)

                            For Each xDR In xDT.Rows

                                ' These defaults make a row with a null QUERY_ID or QUERY_NAME
                                ' fail the test below, so the row is skipped instead of listed.
                                nQueryId = -1
                                sQueryName = ""
                                sQueryDesc = ""

                                If IsDBNull(xDR("QUERY_ID")) = False Then
                                    nQueryId = xDR("QUERY_ID")
                                End If

                                If IsDBNull(xDR("QUERY_NAME")) = False Then
                                    sQueryName = xDR("QUERY_NAME")
                                End If

                                If IsDBNull(xDR("QUERY_DESCRIPTION")) = False Then
                                    sQueryDesc = xDR("QUERY_DESCRIPTION")
                                End If

                                ' Keeps the Trim below from failing if the row value came through
                                ' as Nothing.
                                If sQueryName Is Nothing = True Then
                                    sQueryName = ""
                                End If

                                If sQueryDesc Is Nothing = True Then
                                    sQueryDesc = ""
                                End If

                                ' Example: QUERY_ID 7 with name "  " is skipped, and QUERY_ID 0
                                ' with name "Sales" is listed; the description may be empty. And
                                ' evaluates both sides, which does no harm because the name is
                                ' never Nothing here.
                                If nQueryId >= 0 And sQueryName.Trim <> "" Then

                                    pq = New PublishedQuery

                                    pq.QueryId = nQueryId
                                    pq.QueryName = sQueryName
                                    pq.QueryDesc = sQueryDesc

                                    ' The lookup is keyed by the entry's position in the list, so
                                    ' rows that share a name keep their own details.
                                    Me.m_Hash.Add(Me.lstQueries.Items.Count, pq)

                                    ' The item is added after its table entry, so the Items.Count
                                    ' used as the key equals the index this item receives; for
                                    ' example, the third kept row gets key 2.
                                    Me.lstQueries.Items.Add(sQueryName)

                                End If

                            Next

                            ' Selecting the first entry lets the SelectedIndexChanged handler show
                            ' its description; with no kept rows nothing is selected.
                            If Me.lstQueries.Items.Count > 0 Then
                                Me.lstQueries.SelectedIndex = 0
                            End If

                        ElseIf xDS.Tables(0).TableName = "ERRORS" Then
                            ' An ERRORS table shows the ERRORMESSAGE of its first row; an empty
                            ' table or a null message gives the generic text instead.
                            If xDS.Tables(0).Rows.Count > 0 Then
                                If IsDBNull(xDS.Tables(0).Rows(0).Item("ERRORMESSAGE")) = False Then
                                    NorteVo.Globals.bsMessageBox(xDS.Tables(0).Rows(0).Item("ERRORMESSAGE"), , , "Error")
                                Else
                                    NorteVo.Globals.bsMessageBox("No data returned", , , "Error")
                                End If
                            Else
                                NorteVo.Globals.bsMessageBox("No data returned", , , "Error")
                            End If
                        End If

                    End If
                End If

            End If

        Catch ex
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' The client is disposed whether the call succeeded or threw.
            If bsess Is Nothing = False Then
                bsess.Dispose()
                bsess = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the description of the selected query, read from m_Hash by position. The label is
    ''' blanked first, so a selection of -1, a missing entry or a Nothing description leaves it
    ''' empty rather than showing the previous query's text.
    ''' </summary>
    Private Sub lstQueries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstQueries.SelectedIndexChanged

        Dim pq As PublishedQuery

        Me.lblDescription.Text = ""

        If Me.m_Hash Is Nothing = False Then
            If Me.lstQueries.SelectedIndex >= 0 Then
                If Me.lstQueries.Items.Count > 0 Then

                    ' Indexing a Hashtable with a missing key returns Nothing instead of throwing,
                    ' which the Nothing check below relies on.
                    pq = CType(Me.m_Hash(Me.lstQueries.SelectedIndex), PublishedQuery)

                    If pq Is Nothing = False Then
                        If pq.QueryDesc Is Nothing = False Then
                            Me.lblDescription.Text = pq.QueryDesc
                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for a name, collects the world locations the user may access, then opens the wizard
    ''' with no document. Only when the wizard reports success is the result saved and the list
    ''' refreshed; cancelling either dialog skips both.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        Dim sList() As Object
        Dim sItem As String
        Dim nCounter As Integer

        Dim ex As Exception
        Dim ex2 As Exception

        Dim dlg As GetNameForm

        Dim cd As QueryDesigner.Documents.QueryDocument

        Dim wiz As DatasetQueryWizard
        Dim h As Hashtable = Nothing

        Dim bsess As LanreVexWebServices = Nothing

        dlg = New GetNameForm
        dlg.Setup("Query name", "New query name:")
        dlg.ShowDialog()

        If dlg.Status = True Then

            ' This client serves only the world-location lookup and is disposed before the wizard
            ' opens.
            bsess = New LanreVexWebServices
            bsess.Url = Me.m_WebServiceURL
            bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            Try

                h = Nothing
                h = New Hashtable

                ' Entries are upper-cased and used as both key and value, so differences in case
                ' collapse. Example: {"north", "", Nothing, "North"} yields the single key
                ' "NORTH". Blanks and Nothing are skipped, and the second "NORTH" makes
                ' Hashtable.Add throw, which the inner Catch swallows so the loop continues.
                sList = bsess.GetWorldLocationsUserHasAccessTo(Me.m_CurrentUserId, NorteVo.Globals.GenCert("GetWorldLocationsUserHasAccessTo"))
                If sList Is Nothing = False Then
                    For nCounter = 0 To sList.GetUpperBound(0)
                        Try
                            sItem = CType(sList(nCounter), String)
                            If sItem Is Nothing = True Then
                                sItem = ""
                            End If
                            If sItem.Trim <> "" Then
                                h.Add(sItem.ToUpper, sItem.ToUpper)
                            End If
                        Catch ex2
                        End Try
                    Next
                End If
            Catch ex
                ' A failed lookup is reported, but the wizard still opens with whatever entries
                ' were collected, possibly none.
                NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
            Finally
                bsess.Dispose()
                bsess = Nothing
            End Try

            ' The wizard gets the upper-cased world names and no runtime parameters.
            wiz = New DatasetQueryWizard(Me.m_WebServiceURL, Nothing, Me.m_CurrentUserId, Me.m_CurrentUserName)
            wiz.CurrentUserId = Me.m_CurrentUserId
            wiz.CurrentUserName = Me.m_CurrentUserName
            wiz.RuntimeParameters = Nothing
            wiz.WorldsUserCanAccess = h

            cd = Nothing

            wiz.QueryName = dlg.NewName

            ' Here the wizard is opened with Nothing; btnEdit opens it with the document loaded
            ' from the server.
            wiz.OpenQueryDocument(cd)

            wiz.ShowDialog()
            ' Save uses the document's Id to decide whether to ask for a location, then FillList
            ' reloads the list.
            If wiz.Status = True Then
                cd = wiz.QueryDocument
                Me.Save(cd)
                Me.FillList()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Edits the selected query. Its id is turned into a server path, OpenQueryDocumentFromServer
    ''' loads the document and enforces access rights, and the wizard opens on that document. A
    ''' confirmed wizard result goes through Save. The Finally always resets the cursor and reloads
    ''' the list, even when nothing was selected or the wizard was cancelled.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        Dim pq As PublishedQuery

        Dim oParser As Parsers.GetQueryPath

        Dim xDoc As QueryDesigner.Documents.QueryDocument
        Dim sWorldPath As String = ""

        Dim sPathResults As String = ""
        Dim sResults As String = ""
        Dim wiz As DatasetQueryWizard = Nothing

        Dim ex As Exception
        Dim ex2 As Exception

        Dim sList() As Object
        Dim sItem As String
        Dim nCounter As Integer

        Dim h As Hashtable = Nothing
        nCounter = 0

        Dim bsess As LanreVexWebServices = Nothing

        Try

            If Me.m_Hash Is Nothing = False Then

                If Me.lstQueries.SelectedIndex >= 0 Then
                    If Me.lstQueries.Items.Count > 0 Then

                        pq = CType(Me.m_Hash(Me.lstQueries.SelectedIndex), PublishedQuery)

                        If pq Is Nothing = False Then
                            Me.Cursor = Cursors.WaitCursor

                            bsess = New LanreVexWebServices
                            bsess.Url = Me.m_WebServiceURL
                            bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                            ' The id comes from m_Hash as filled by the last FillList; if the path
                            ' lookup replies with an error, that message is shown and nothing
                            ' opens.
                            sPathResults = bsess.GetQueryPath(pq.QueryId, NorteVo.Globals.GenCert("GetQueryPath"))
                            oParser = New Parsers.GetQueryPath(sPathResults, Me.m_AppSeparator)

                            If oParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then
                                'open it up

                                xDoc = Me.OpenQueryDocumentFromServer(oParser.QueryPath, sResults)

                                ' Nothing here means the id lookup, access check, fetch or
                                ' world-path lookup failed and has already been reported, so the
                                ' edit ends without another message.
                                If xDoc Is Nothing = False Then

                                    wiz = New DatasetQueryWizard(Me.m_WebServiceURL, Nothing, Me.m_CurrentUserId, Me.m_CurrentUserName)
                                    wiz.QueryName = xDoc.QueryName
                                    wiz.CurrentUserId = Me.m_CurrentUserId
                                    wiz.CurrentUserName = Me.m_CurrentUserName
                                    wiz.RuntimeParameters = Nothing

                                    ' Unlike in btnNew, a failed world-location lookup here is
                                    ' swallowed without a message, and the wizard gets whatever
                                    ' entries were collected.
                                    Try

                                        h = Nothing
                                        h = New Hashtable

                                        sList = bsess.GetWorldLocationsUserHasAccessTo(Me.m_CurrentUserId, NorteVo.Globals.GenCert("GetWorldLocationsUserHasAccessTo"))
                                        If sList Is Nothing = False Then
                                            For nCounter = 0 To sList.GetUpperBound(0)
                                                Try
                                                    sItem = CType(sList(nCounter), String)
                                                    If sItem Is Nothing = True Then
                                                        sItem = ""
                                                    End If
                                                    If sItem.Trim <> "" Then
                                                        h.Add(sItem.ToUpper, sItem.ToUpper)
                                                    End If
                                                Catch ex2
                                                End Try
                                            Next
                                        End If
                                    Catch ex
                                    End Try

                                    wiz.WorldsUserCanAccess = h

                                    wiz.OpenQueryDocument(xDoc)

                                    wiz.ShowDialog()
                                    If wiz.Status = True Then
                                        xDoc = wiz.QueryDocument
                                        Me.Save(xDoc)
                                    End If

                                End If

                            Else
                                NorteVo.Globals.bsMessageBox(oParser.ErrorMessage, , , "Error")
                            End If

                        End If
                    End If
                End If

            End If

        Catch ex

            ' The cursor is reset here as well as in Finally, so it is back to normal while the
            ' error box is showing.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally
            Me.Cursor = Cursors.Default

            If bsess Is Nothing = False Then
                Try
                    bsess.Dispose()
                    bsess = Nothing
                Catch ex2
                    bsess = Nothing
                End Try
            End If

            ' Reloading in Finally runs after every attempt, successful or not.
            Me.FillList()

        End Try

    End Sub

    ''' <summary>
    ''' Publishes a query picked from the server's query area: the chosen path is turned into an id,
    ''' and PublishQuery is called with it. The reply of PublishQuery is not examined, so only an
    ''' exception or a failed path lookup is reported. Cancelling the picker skips both calls, but
    ''' the list is still reloaded in Finally.
    ''' </summary>
    Private Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublish.Click

        Dim dlg As BlueSkyOpenSaveForm
        Dim ex As Exception
        Dim ex2 As Exception
        Dim sResults As String = ""
        Dim oParser As Parsers.GetObjectIdFromPath = Nothing

        Dim nPortalQueryId As Integer = -1

        Dim bsess As LanreVexWebServices = Nothing

        Try

            dlg = New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.OpenQuery, Me.m_WebServiceURL)
            dlg.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.Queries
            dlg.CurrentUserId = Me.m_CurrentUserId
            dlg.CurrentUserName = Me.m_CurrentUserName
            dlg.ShowDialog()

            If dlg.Status = True Then
                ' Lets pending window messages be handled before the wait cursor appears and the
                ' blocking server calls start.
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                bsess = New LanreVexWebServices
                bsess.Url = Me.m_WebServiceURL
                bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                sResults = bsess.GetQueryIdFromPath(dlg.FullPath, NorteVo.Globals.GenCert("GetQueryIdFromPath"))
                oParser = New Parsers.GetObjectIdFromPath(sResults, Me.m_AppSeparator)

                If oParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then

                    nPortalQueryId = oParser.ID
                    bsess.PublishQuery(nPortalQueryId, NorteVo.Globals.GenCert("PublishQuery"))

                Else
                    NorteVo.Globals.bsMessageBox(oParser.ErrorMessage, , , "Error")
                End If

            End If

        Catch ex

            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally

            Me.Cursor = Cursors.Default

            If bsess Is Nothing = False Then
                Try
                    bsess.Dispose()
                    bsess = Nothing
                Catch ex2
                    bsess = Nothing
                End Try
            End If

            Me.FillList()

        End Try

    End Sub

    ''' <summary>
    ''' Unpublishes the selected query at once, without confirmation, using the id stored in m_Hash.
    ''' The reply is not examined. The list is reloaded in Finally whether or not the call
    ''' succeeded.
    ''' </summary>
    Private Sub btnUnpublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnpublish.Click

        Dim pq As PublishedQuery

        Dim ex As Exception
        Dim ex2 As Exception

        Dim bsess As LanreVexWebServices = Nothing

        Try

            If Me.m_Hash Is Nothing = False Then

                If Me.lstQueries.SelectedIndex >= 0 Then
                    If Me.lstQueries.Items.Count > 0 Then

                        pq = CType(Me.m_Hash(Me.lstQueries.SelectedIndex), PublishedQuery)

                        If pq Is Nothing = False Then
                            Me.Cursor = Cursors.WaitCursor

                            bsess = New LanreVexWebServices
                            bsess.Url = Me.m_WebServiceURL
                            bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                            bsess.UnPublishQuery(pq.QueryId, NorteVo.Globals.GenCert("UnPublishQuery"))

                        End If
                    End If
                End If

            End If

        Catch ex

            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally
            Me.Cursor = Cursors.Default

            If bsess Is Nothing = False Then
                Try
                    bsess.Dispose()
                    bsess = Nothing
                Catch ex2
                    bsess = Nothing
                End Try
            End If

            Me.FillList()

        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the query stored at ServerPath and returns Nothing on any failure, after telling the
    ''' user why. The steps run in order: path to id, access check (skipped for system
    ''' administrators), fetch of the text, optional GZip decompression, deserialization, then a
    ''' GetWorldPath lookup for the document's SourceId. WorldPath is set, and the document
    ''' returned, only when that last lookup also succeeds.
    ''' </summary>
    Private Function OpenQueryDocumentFromServer(ByVal ServerPath As String, ByRef WorldPath As String) As QueryDesigner.Documents.QueryDocument

        Dim c As NorteVo.SolreVio = Nothing
        Dim sOriginalText As String = ""
        Dim sNewLine As String = vbCrLf
        Dim sSecurity As String = "NONE"
        Dim cd As QueryDesigner.Documents.QueryDocument = Nothing
        Dim sResults As String
        Dim oParser As Parsers.GetQuery
        Dim sFinal As String
        Dim dm As QueryDesigner.Documents.QueryDocumentManager
        Dim ex As Exception
        Dim sw As Stopwatch

        Dim oWorldParser As Parsers.GetWorldPath
        Dim oIDParser As Parsers.GetObjectIdFromPath

        Dim bsess As LanreVexWebServices = Nothing

        Try

            Try

                Me.Cursor = Cursors.WaitCursor

                bsess = New LanreVexWebServices
                bsess.Url = Me.m_WebServiceURL
                bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                sResults = bsess.GetQueryIdFromPath(ServerPath, NorteVo.Globals.GenCert("GetQueryIdFromPath"))
                oIDParser = New Parsers.GetObjectIdFromPath(sResults, Me.m_AppSeparator)

                If oIDParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then

                    ' System administrators skip the per-object access check. For everyone else, a
                    ' missing or blank answer counts as "NONE". Only "ADMINISTRATOR" and "DESIGNER"
                    ' let the document open; "USER" and any other value block it. The comparisons
                    ' are exact and case-sensitive.
                    If Me.m_IsUserASysAdmin = False Then
                        sSecurity = bsess.GetUserAccessRightsToObject(oIDParser.ID, Me.m_CurrentUserId, "QUERY", NorteVo.Globals.GenCert("GetUserAccessRightsToObject"))
                        If sSecurity Is Nothing = True Then
                            sSecurity = "NONE"
                        End If

                        If sSecurity.Trim = "" Then
                            sSecurity = "NONE"
                        End If

                        ' Only the blank test uses Trim; the value itself is compared untrimmed.
                        ' Example: a reply of " designer " is not blank, is not equal to
                        ' "DESIGNER", and so gets the no-access message. Exactly "DESIGNER" or
                        ' "ADMINISTRATOR" falls through to loading.
                        If sSecurity <> "ADMINISTRATOR" AndAlso sSecurity <> "DESIGNER" AndAlso sSecurity <> "USER" Then
                            NorteVo.Globals.bsMessageBox("You do not have access to this object" & sNewLine & sNewLine & "Please verify security settings, or request access" & sNewLine & "and try again.", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Security")
                            ' cd is still Nothing here, so the caller sees a failed open; the
                            ' outer Finally still resets the cursor on these early returns.
                            Return cd
                        ElseIf sSecurity = "USER" Then
                            NorteVo.Globals.bsMessageBox("You do not have access to design this object" & sNewLine & sNewLine & "Please verify security settings, or request access" & sNewLine & "and try again. You are marked with only USER access" & sNewLine & "which means you can use the object, but not design or alter it", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Security")
                            Return cd
                        End If
                    End If

                    sw = New Stopwatch
                    sw.Start()
                    ' The same m_UseCompression flag sent here selects the decode branch below.
                    sResults = bsess.GetQuery(ServerPath, Me.m_UseCompression, NorteVo.Globals.GenCert("GetQuery"))
                    sw.Stop()

                    oParser = New Parsers.GetQuery(sResults, Me.m_AppSeparator)

                    If oParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then

                        ' With compression on, QueryXML is passed through DecompressString before
                        ' use; with it off, QueryXML is deserialized as received.
                        If Me.m_UseCompression = True Then

                            c = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZip)
                            sOriginalText = c.DecompressString(oParser.QueryXML)
                            sFinal = sOriginalText

                        Else
                            sFinal = oParser.QueryXML
                        End If

                        dm = New QueryDesigner.Documents.QueryDocumentManager
                        ' DeserializeFromText fills dm.Document, whose SourceId is needed for the
                        ' world lookup that follows.
                        dm.DeserializeFromText(sFinal)

                        sResults = bsess.GetWorldPath(dm.Document.SourceId, NorteVo.Globals.GenCert("GetWorldPath"))
                        oWorldParser = New Parsers.GetWorldPath(sResults, Me.m_AppSeparator)

                        ' On a world-path error the deserialized document is dropped, so a query
                        ' whose world path cannot be found is not opened.
                        If oWorldParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then
                            WorldPath = oWorldParser.WorldPath
                            cd = dm.Document
                        Else
                            NorteVo.Globals.bsMessageBox(oWorldParser.ErrorMessage, , , "Error")
                        End If
                        dm = Nothing

                    Else
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox(oParser.ErrorMessage, , , "Error")
                    End If

                Else
                    NorteVo.Globals.bsMessageBox(oIDParser.ErrorMessage, , , "Error")
                End If

            Catch ex
                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
            End Try

        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return cd

    End Function

    ''' <summary>
    ''' A document with Id -1 is treated as new: the user picks a save location, and SaveQuery is
    ''' told to fetch a fresh id. Any other Id goes to SaveQuery with an empty path, which makes it
    ''' look up the stored location by id. Cancelling the location dialog saves nothing and shows no
    ''' message.
    ''' </summary>
    Private Sub Save(ByVal Document As QueryDesigner.Documents.QueryDocument)

        Dim sPath As String = ""

        If Document.Id = -1 Then
            'new
            If Me.GetServerPathInfo(BlueSkyOpenSaveForm.DialogTypes.SaveQuery, BlueSkyOpenSaveForm.ServerAreas.Queries, sPath) = True Then
                SaveQuery(Document, sPath, True)
            End If
        Else
            SaveQuery(Document, "", False)
        End If

    End Sub

    ''' <summary>
    ''' Stores the document on the server and publishes it. The steps run in this order: obtain an
    ''' id when needed, resolve the target path, mark the document published, serialize and
    ''' optionally compress, call SaveQuery, call PublishQuery, then ensure an administrator role
    ''' holds the query. A step that fails before the save shows a message and returns without
    ''' saving. Exit Sub inside the Try still runs the outer Finally, so the cursor is reset.
    ''' </summary>
    Private Sub SaveQuery(ByVal Document As QueryDesigner.Documents.QueryDocument, ByVal ToServerPath As String, ByVal CreateNewId As Boolean)

        Dim ex As Exception
        Dim sMsg As String = ""
        Dim c As NorteVo.SolreVio = Nothing
        Dim sResults As String
        Dim oParser As Parsers.SaveQuery
        Dim sQueryXML As String
        Dim sCompressedText As String = ""
        Dim sPathResults As String
        Dim oPathParser As Parsers.GetQueryPath
        Dim oGetId As Parsers.GetUniqueId

        Dim sNewLine As String = vbCrLf

        Dim sServerPath As String = ""
        Dim sw As Stopwatch

        Dim bsess As LanreVexWebServices = Nothing

        Try

            Try

                Me.Cursor = Cursors.WaitCursor

                sServerPath = ToServerPath

                bsess = New LanreVexWebServices
                bsess.Url = Me.m_WebServiceURL
                bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                ' From Save, a new document meets both conditions and an existing one meets
                ' neither, so an existing document keeps its id.
                If Document.Id = -1 Or CreateNewId = True Then
                    oGetId = New Parsers.GetUniqueId(bsess.GetUniqueId(NorteVo.Globals.GenCert("GetUniqueId")), Me.m_AppSeparator)
                    If oGetId.ReturnType = Parsers.ReturnTypes.ReturnsData Then
                        Document.Id = oGetId.UID
                    Else
                        sMsg = "Unable to obtain a unique id from the server" & sNewLine
                        sMsg = sMsg & "Error: " & oGetId.ErrorMessage & sNewLine & sNewLine
                        sMsg = sMsg & "Query not saved!"
                        NorteVo.Globals.bsMessageBox(sMsg, , , "Error")
                        Exit Sub
                    End If
                End If

                If sServerPath Is Nothing = True Then
                    sServerPath = ""
                End If

                ' With no path given, the stored location for the id is requested; an error reply
                ' ends the save with a message.
                If sServerPath = "" Then
                    sPathResults = bsess.GetQueryPath(Document.Id, NorteVo.Globals.GenCert("GetQueryPath"))
                    oPathParser = New Parsers.GetQueryPath(sPathResults, Me.m_AppSeparator)

                    If oPathParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then
                        sServerPath = oPathParser.QueryPath
                    Else
                        NorteVo.Globals.bsMessageBox(oPathParser.ErrorMessage, , , "Error")
                        Exit Sub
                    End If

                End If

                If sServerPath Is Nothing = True Then
                    sServerPath = ""
                End If

                ' A lookup that succeeds but still yields a blank path falls back to asking the
                ' user; cancelling that dialog ends the save quietly.
                If sServerPath.Trim = "" Then
                    If Me.GetServerPathInfo(BlueSkyOpenSaveForm.DialogTypes.SaveQuery, BlueSkyOpenSaveForm.ServerAreas.Queries, sServerPath) = False Then
                        Exit Sub
                    End If
                End If

                ' Set before SerializeToXMLText is called, so the text is produced from a document
                ' already marked published.
                Document.IsPublished = True

                sQueryXML = Document.SerializeToXMLText


                ' The text is compressed only when m_UseCompression is on, and the same flag is
                ' passed to SaveQuery alongside the text.
                If Me.m_UseCompression = True Then
                    c = New NorteVo.SolreVio(NorteVo.SolreVio.CompressionTypes.GZip)
                    sCompressedText = c.CompressString(sQueryXML)
                    sQueryXML = sCompressedText
                End If

                sw = New Stopwatch
                sw.Start()

                ' The date is sent as Now.ToShortDateString, so its format follows the client's
                ' current culture settings.
                sResults = bsess.SaveQuery(Document.Id, _
                                           Document.SourceId, _
                                           Document.SourceType.ToString, _
                                           sServerPath, _
                                           sQueryXML, _
                                           Me.m_UseCompression, _
                                           Document.QueryName, _
                                           Document.Description, _
                                           Me.m_CurrentUserId, _
                                           Now.ToShortDateString, _
                                           NorteVo.Globals.GenCert("SaveQuery"))

                sw.Stop()

                oParser = New Parsers.SaveQuery(sResults, Me.m_AppSeparator)

                ' Only an explicit error reply stops here; any other return type is treated as
                ' saved, and publishing goes ahead.
                If oParser.ReturnType = Parsers.ReturnTypes.ReturnsError Then
                    NorteVo.Globals.bsMessageBox(oParser.ErrorMessage, , , "Error")
                    Exit Sub
                End If

                ' The publish reply is assigned but not examined.
                sResults = bsess.PublishQuery(Document.Id, NorteVo.Globals.GenCert("PublishQuery"))

                Try
                    ' Any failure while adding the administrator role is ignored; the save and
                    ' publish above stay in place.
                    Me.CreateAdminRoleIfNotExists(Document)
                Catch ex
                End Try

            Catch ex
                Me.Cursor = Cursors.Default
                NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
            End Try

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows the open/save dialog for the given type and area. Returns True and sets SelectedPath
    ''' to the dialog's FullPath only when the dialog reports success. Otherwise SelectedPath is
    ''' left as passed in, and False is returned.
    ''' </summary>
    Private Function GetServerPathInfo(ByVal DialogType As BlueSkyOpenSaveForm.DialogTypes, ByVal SelectedArea As BlueSkyOpenSaveForm.ServerAreas, ByRef SelectedPath As String) As Boolean

        Dim sMsg As String = ""
        Dim bStatus As Boolean = False
        Dim dlg As BlueSkyOpenSaveForm

        dlg = New BlueSkyOpenSaveForm(DialogType, Me.m_WebServiceURL)
        dlg.CurrentUserId = Me.m_CurrentUserId
        dlg.CurrentUserName = Me.m_CurrentUserName
        dlg.SelectedArea = SelectedArea
        dlg.ShowDialog()

        If dlg.Status = True Then
            bStatus = True
            SelectedPath = dlg.FullPath
        End If

        Return bStatus

    End Function

    ''' <summary>
    ''' Makes sure the query belongs to a role named ADMINISTRATOR. It pings the service and stops
    ''' on an error reply, then scans the query's roles; a match ends the method. Otherwise it looks
    ''' the role up by name and adds the query to every returned row with a ROLE_ID of 0 or more.
    ''' Every exception is swallowed, so the caller never learns of a failure.
    ''' </summary>
    Public Sub CreateAdminRoleIfNotExists(ByVal Document As QueryDesigner.Documents.QueryDocument)
        Dim bFound As Boolean = False
        Dim xDS As DataSet
        Dim xDR As DataRow
        Dim sRoleName As String
        Dim sResults As String
        Dim sAppSep As String
        Dim oPing As Parsers.Ping
        Dim nRoleId As Integer

        Dim oService As LanreVexWebServices

        Try

            oService = New LanreVexWebServices
            oService.Url = Me.m_WebServiceURL
            oService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            sResults = oService.Ping(NorteVo.Globals.GenCert("Ping"))
            oPing = New Parsers.Ping(sResults)
            If oPing.ReturnType = Parsers.ReturnTypes.ReturnsError Then
                Exit Sub
            End If
            sAppSep = oPing.AppSeparator

            xDS = oService.GetRolesForQuery(Document.Id, NorteVo.Globals.GenCert("GetRolesForQuery"))
            If xDS Is Nothing = False Then
                If xDS.Tables Is Nothing = False Then
                    If xDS.Tables(0).TableName = "ROLES" Then
                        For Each xDR In xDS.Tables(0).Rows
                            If IsDBNull(xDR("ROLE_NAME")) = False Then
                                sRoleName = xDR("ROLE_NAME")
                                If sRoleName Is Nothing = True Then
                                    sRoleName = ""
                                End If
                                ' This match ignores case, so "Administrator" counts; the access
                                ' check in OpenQueryDocumentFromServer compares exactly.
                                If sRoleName.ToUpper = "ADMINISTRATOR" Then
                                    bFound = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            If bFound = True Then Exit Sub

            xDS = Nothing
            xDS = oService.GetRoleByName("ADMINISTRATOR", NorteVo.Globals.GenCert("GetRoleByName"))
            If xDS Is Nothing = False Then
                If xDS.Tables("ROLES") Is Nothing = False Then
                    If xDS.Tables("ROLES").Rows.Count > 0 Then
                        ' Each row with a usable id gets the query, so several rows returned by
                        ' name would each receive it; the AddQueryToRole replies are not checked.
                        For Each xDR In xDS.Tables("ROLES").Rows

                            nRoleId = -1
                            If IsDBNull(xDR.Item("ROLE_ID")) = False Then
                                nRoleId = xDR.Item("ROLE_ID")
                            End If

                            If nRoleId >= 0 Then
                                sResults = oService.AddQueryToRole(Document.Id, nRoleId, NorteVo.Globals.GenCert("AddQueryToRole"))
                            End If

                        Next
                    End If
                End If
            End If

        Catch ex As Exception
        Finally
            oService = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs the server-side export of the selected query and reports the rows affected. Unless
    ''' Globals.DontAskTimeoutFileExists is True, the user is asked for a timeout (default 120
    ''' seconds) and may cancel; otherwise 120 is used. An error reply is rethrown as an exception
    ''' so the shared Catch shows it. Unlike the other action buttons, this one does not reload the
    ''' list.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click

        Dim sMsg As String = ""
        Dim nRowsAffected As Integer = 0
        Dim sApp As String = ""
        Dim sResults As String = ""
        Dim ex As Exception
        Dim oParser As Parsers.ExportQueryToPerformanceBooksXML
        Dim ex2 As Exception
        Dim sNewLine As String = vbCrLf

        Dim pq As PublishedQuery
        Dim nTimeoutSeconds As Integer = 120
        Dim dlg As NoteAndAskMaxTimeout = Nothing

        Dim bsess As LanreVexWebServices = Nothing

        Try

            If Me.m_Hash Is Nothing = False Then

                If Me.lstQueries.SelectedIndex >= 0 Then
                    If Me.lstQueries.Items.Count > 0 Then

                        pq = CType(Me.m_Hash(Me.lstQueries.SelectedIndex), PublishedQuery)

                        If pq Is Nothing = False Then

                            If Globals.DontAskTimeoutFileExists = False Then
                                dlg = New NoteAndAskMaxTimeout
                                dlg.Timeout = 120
                                dlg.ShowDialog()
                                ' Cancelling returns before any client exists; Finally still runs
                                ' but finds nothing to dispose.
                                If dlg.Status = False Then
                                    Exit Sub
                                Else
                                    nTimeoutSeconds = dlg.Timeout
                                    dlg = Nothing
                                End If
                            Else
                                nTimeoutSeconds = 120
                            End If

                            Me.Cursor = Cursors.WaitCursor

                            bsess = New LanreVexWebServices
                            bsess.Url = Me.m_WebServiceURL
                            bsess.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

                            ' nTimeoutSeconds goes to the server as an argument of the export;
                            ' bsess.Timeout, set above from GetWebServiceTimeoutMilliSeconds, is a
                            ' separate client-side value.
                            sResults = bsess.ExportQueryToPerformanceBooksXML(pq.QueryId, nTimeoutSeconds, NorteVo.Globals.GenCert("ExportQueryToPerformanceBooksXML"))

                            Me.Cursor = Cursors.Default

                            oParser = New Parsers.ExportQueryToPerformanceBooksXML(sResults, Me.m_AppSeparator)

                            If oParser.ReturnType = Parsers.ReturnTypes.ReturnsData Then
                                nRowsAffected = oParser.RowsAffected
                                sMsg = "Query has completed!" & sNewLine
                                sMsg = sMsg & "Rows Affected: " & nRowsAffected.ToString & sNewLine
                                NorteVo.Globals.bsMessageBox(sMsg, , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                            Else
                                ' Throwing routes the parser's message into the same Catch that
                                ' handles transport errors.
                                Throw New Exception(oParser.ErrorMessage)
                            End If

                        End If
                    End If
                End If

            End If

        Catch ex
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If bsess Is Nothing = False Then
                Try
                    bsess.Dispose()
                    bsess = Nothing
                Catch ex2
                    bsess = Nothing
                End Try
            End If
        End Try

    End Sub

End Class
