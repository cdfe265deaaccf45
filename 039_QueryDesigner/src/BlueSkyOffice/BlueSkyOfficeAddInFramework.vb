' Runs a desktop add-in's dataset workflow against a remote web service: it resolves the user,
' lets them create, open, copy, share and run datasets through a series of modal dialogs, and
' reports each outcome as a DatasetResult. The constructor only stores settings, and Initialize
' must run before anything that calls the service. Initialize creates the service client, looks up
' the user id and the worlds the user may access, and builds the dataset manager. NewDataset,
' OpenDataset, SaveAs and RunDatasetQuery each load or replace the shared document in m_DatasetDoc
' and then hand it to ShowDatasetBuilder or ExecuteDataset, which both work on that field. Server
' replies are raw strings decoded by Parsers objects split on the application separator, while
' save replies signal failure with an "[ERROR]" prefix. Cleanup releases the manager, the document
' and the client.
Imports QueryDesigner.Documents
Imports NorteVo.LanreVex
Imports PBLib
Imports System.Xml
Imports System.Data.SqlClient
Imports NorteVo

Namespace BlueSkyOffice
''' <summary>
''' Holds one user session and one current dataset document at a time. Every loading operation
''' overwrites m_DatasetDoc, so after OpenDataset or SaveAs the Document property returns the
''' document that was opened or copied, not the one held before.
''' </summary>
Public Class BlueSkyOfficeAddInFramework

    Private m_WebServiceURL As String
    ''' <summary>
    ''' Milliseconds, copied onto the service client's Timeout each time Initialize builds a client.
    ''' </summary>
    Private m_Timeout As Integer
    ''' <summary>
    ''' Keys and values are the same upper-cased world names, so any lookup must upper-case its key
    ''' too. Initialize fills it, and it is handed to the quick query wizard and the dataset
    ''' builder.
    ''' </summary>
    Private m_WorldsUserCanAccess As System.Collections.Hashtable

    Private m_UserName As String
    ''' <summary>
    ''' Filled by Initialize from the GetUserId reply. If that reply does not parse as success, the
    ''' field keeps its previous value (0 on the first call), and that value is then sent with later
    ''' requests.
    ''' </summary>
    Private m_UserId As Integer
    ''' <summary>
    ''' Delimiter that every Parsers object splits server replies on. When an "[ERROR]" save reply
    ''' is shown to the user, each occurrence is replaced by ": ".
    ''' </summary>
    Private m_AppSeparator As String
    ''' <summary>
    ''' Always ends in a backslash once the constructor has run, because file names are appended to
    ''' it directly. It is handed to the dataset builder as its cache folder.
    ''' </summary>
    Private m_TempCachePath As String = ""

    ''' <summary>
    ''' The single document that the open, new, save-as, builder and execute paths all read and
    ''' replace.
    ''' </summary>
    Private m_DatasetDoc As DatasetDocument
    ''' <summary>
    ''' Created by Initialize. Several methods rebuild it with the same arguments when it is
    ''' Nothing, so they can still serialize or deserialize after the field has been cleared.
    ''' </summary>
    Private m_DatasetMgr As DatasetDocumentManager
    ''' <summary>
    ''' Log table from the most recent server job that produced log events. Callers read it through
    ''' LastZENTAVIOLog and pass it to ShowZENTAVIOLog.
    ''' </summary>
    Private m_LastZENTAVIOLog As DataTable
    ''' <summary>
    ''' Cleared by ExecuteDataset before a server job starts and set by ZENTAVIOJobHasCompleted.
    ''' </summary>
    Private m_ZENTAVIOJobCompletedFlag As Boolean
    ''' <summary>
    ''' Created by Initialize and disposed by Cleanup. Every server call in this class goes through
    ''' this instance.
    ''' </summary>
    Private ws As LanreVexWebServices


    ''' <summary>
    ''' Raised only by OpenFileEventHandler, after a path chosen in the explorer has been resolved
    ''' to an id and passed through OpenDataset. The result is whatever OpenDataset returned,
    ''' including Cancelled or HasErrors.
    ''' </summary>
    Public Event OpenEvent(ByVal sender As BlueSkyOfficeAddInFramework, ByVal result As DatasetResult)

    ''' <summary>
    ''' Stores the settings and prepares the temp folder. No server call happens here, so Initialize
    ''' must follow before any other operation.
    ''' </summary>
    Sub New(ByVal WebServiceURL As String, ByVal TimeoutMilliseconds As Integer, ByVal UserName As String, ByVal AppSeparator As String)

        m_WebServiceURL = WebServiceURL
        m_UserName = UserName
        m_Timeout = TimeoutMilliseconds
        m_AppSeparator = AppSeparator
        m_LastZENTAVIOLog = Nothing

        ' Example: a base directory of C:\App becomes C:\App\ and then C:\App\Temp\. A base
        ' directory that already ends in a backslash is not given a second one.
        m_TempCachePath = AppDomain.CurrentDomain.BaseDirectory
        If m_TempCachePath(m_TempCachePath.Length - 1) <> "\" Then m_TempCachePath = m_TempCachePath & "\"
        m_TempCachePath = m_TempCachePath & "Temp\"
        ' A failure to create the folder is swallowed. The path is still handed to the builder, so
        ' the folder may not exist when it is used.
        If Not System.IO.Directory.Exists(m_TempCachePath) Then
            Try
                System.IO.Directory.CreateDirectory(m_TempCachePath)
            Catch ex As System.Exception
            End Try
        End If

        ' ServicePointManager is process-wide. The callback therefore replaces any callback set
        ' elsewhere and governs certificate checks for every HTTPS request in the app domain, not
        ' only those of this client. A failure to assign it is ignored.
        Try
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf NorteVo.Globals.ValidateCertificate
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exposes the shared document directly. A caller can assign a document here and then call
    ''' ExecuteDataset, which throws when the document is Nothing.
    ''' </summary>
    Public Property Document() As DatasetDocument
        Get
            Return m_DatasetDoc
        End Get
        Set(ByVal value As DatasetDocument)
            m_DatasetDoc = value
        End Set
    End Property

    ''' <summary>
    ''' Read and write. ShowZENTAVIOLog does not read this property; callers pass the table to it.
    ''' </summary>
    Public Property LastZENTAVIOLog() As DataTable
        Get
            Return m_LastZENTAVIOLog
        End Get
        Set(ByVal value As DataTable)
            m_LastZENTAVIOLog = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True whenever it finishes, because result is never changed. Failures of the two
    ''' service calls are not caught here and reach the caller as exceptions. Only per-entry
    ''' failures while reading the world list are swallowed.
    ''' </summary>
    Public Function Initialize() As Boolean
        Dim res As String = ""
        Dim i As Integer = 0
        Dim s As String = ""
        Dim result As Boolean = True
        Dim objp As Parsers.GetObjectId

        ' Disposing the old client first lets Initialize run more than once; each call ends with
        ' exactly one client using the current URL and timeout.
        If ws IsNot Nothing Then
            ws.Dispose()
            ws = Nothing
        End If
        ws = New LanreVexWebServices
        ws.Url = m_WebServiceURL
        ws.Timeout = m_Timeout

        ' The reply is one delimited string. GetObjectId splits it on m_AppSeparator and exposes
        ' ReturnType and ID. The user id is updated only when ReturnType is Succeeded.
        res = ws.GetUserId(m_UserName, NorteVo.Globals.GenCert("GetUserId"))
        objp = New Parsers.GetObjectId(res, m_AppSeparator)
        If objp.ReturnType = Parsers.ReturnTypes.Succeeded Then
            m_UserId = objp.ID
        End If

        ' A new table on every call, so worlds loaded by an earlier Initialize do not carry over.
        m_WorldsUserCanAccess = Nothing
        m_WorldsUserCanAccess = New Hashtable()

        ' Sends m_UserId even when the lookup above failed, in which case it is 0 or an earlier
        ' value.
        Dim result2() As Object = ws.GetWorldLocationsUserHasAccessTo(m_UserId, NorteVo.Globals.GenCert("GetWorldLocationsUserHasAccessTo"))
        If result2 IsNot Nothing Then
            ' GetUpperBound(0) of an empty array is -1, so the loop body does not run.
            For i = 0 To result2.GetUpperBound(0)
                ' Entries that are Nothing or blank are skipped. Hashtable.Add throws on a
                ' duplicate key, and the Try swallows that, so "north" arriving after "NORTH" is
                ' dropped instead of ending the loop. A non-string entry that fails the conversion
                ' to s is skipped the same way.
                Try
                    s = result2(i)
                    If s Is Nothing Then s = ""
                    If s.Trim <> "" Then
                        m_WorldsUserCanAccess.Add(s.ToUpper, s.ToUpper)
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        ' Built after the user id is resolved, because the id is a constructor argument of the
        ' manager.
        m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)

        Return result
    End Function

    ''' <summary>
    ''' Each release sits in its own Try, so an exception from the manager's Cleanup still lets the
    ''' client be disposed. The Finally clears the document even when that Cleanup throws. Once this
    ''' has run, Initialize must run again before any method that calls the service.
    ''' </summary>
    Public Sub Cleanup()

        Try
            If m_DatasetMgr IsNot Nothing Then
                m_DatasetMgr.Cleanup()
                m_DatasetMgr = Nothing
            End If
        Catch ex As System.Exception
        Finally
            m_DatasetDoc = Nothing
        End Try

        Try
            If ws IsNot Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' goodlog is set before the viewer is built. A Nothing or empty table therefore produces the
    ''' "no log" message, while an exception thrown by the viewer is swallowed with no message at
    ''' all.
    ''' </summary>
    Public Sub ShowZENTAVIOLog(ByVal dt As DataTable)
        Dim goodlog As Boolean = False
        Dim MyLog As ZENTAVIOLogViewer

        Try
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                goodlog = True
                MyLog = New ZENTAVIOLogViewer(dt)
                MyLog.ShowDialog()
            End If
        Catch ex As Exception
        Finally
            MyLog = Nothing
        End Try

        If Not goodlog Then
            NorteVo.Globals.bsMessageBox("There is no log available at this time. Please execute this Dataset first, then you can view the resulting log", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Validation")
        End If
    End Sub

    ''' <summary>
    ''' Shows the quick query wizard, builds a new document holding one World query, optionally
    ''' hands it to the dataset builder, optionally saves it under a new id and path, and then
    ''' executes it. Cancelling the wizard, or cancelling the builder after switching to it, returns
    ''' Cancelled before any save or run.
    ''' </summary>
    Public Function NewDataset() As DatasetResult
        Dim MyResult As New DatasetResult
        Dim MyDatasetQuery As QueryDesignObjects.DatasetQuery = Nothing
        Dim MyOpenSaveForm As BlueSkyOpenSaveForm
        Dim MyQQWizard As QuickQueryWizardForm
        Dim PathForSave As String = ""
        Dim MyXML As String = ""
        Dim MyRes As String = ""
        Dim MyUnique As Parsers.GetUniqueId
        Dim MyQueryDoc As Documents.QueryDocument = Nothing
        Dim showmsg As String
        Dim MineOrShared As BlueSkyOpenSaveForm.MyOrSharedAreas

        Try

            ' MyQueryDoc is Nothing, so the wizard starts with an empty query. OpenDataset passes
            ' an existing query document here instead.
            MyQQWizard = New QuickQueryWizardForm(MyQueryDoc, m_WebServiceURL, m_UserId, m_UserName, m_WorldsUserCanAccess)
            ' Defaults for a new query: export options shown, pivot table and ZENTAVIO run on, log
            ' download off, empty description.
            MyQQWizard.ShowExportOptions = True
            MyQQWizard.BuildPivotTable = True
            MyQQWizard.RunViaZENTAVIO = True
            MyQQWizard.DownloadZENTAVIOLog = False
            MyQQWizard.Description = ""
            MyQQWizard.ShowDialog()

            ' Cancelled is the only wizard outcome that stops here. Every other return type goes
            ' on to build a document.
            If MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.Cancelled Then

                MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                Return MyResult

            Else

                ' Processes pending window messages, such as repainting behind the closed wizard,
                ' before the longer work that follows.
                System.Windows.Forms.Application.DoEvents()

                ' A new document replaces whatever m_DatasetDoc held, so the Document property now
                ' returns this one.
                m_DatasetDoc = New DatasetDocument
                m_DatasetDoc.ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.QuickQuery
                ' The options are read from the wizard's QueryBuilder rather than from the
                ' properties set before ShowDialog, so edits the user made in the wizard are kept.
                m_DatasetDoc.BuildPivotTable = MyQQWizard.QueryBuilder.ExcelOptionsBuildPivotTable
                m_DatasetDoc.RunViaZENTAVIO = MyQQWizard.QueryBuilder.ExcelOptionsRunViaZENTAVIO
                m_DatasetDoc.DownloadZENTAVIOLog = MyQQWizard.QueryBuilder.ExcelOptionsDownloadZENTAVIOLog
                m_DatasetDoc.Description = MyQQWizard.QueryBuilder.DatasetDescription

                ' The quick query is stored as a World-type entry with alias q1. OpenDataset
                ' recognises an editable quick query by the first entry being a World entry with a
                ' QueryDoc, so these values must stay in step with that check.
                MyDatasetQuery = New QueryDesignObjects.DatasetQuery
                MyDatasetQuery.QueryDoc = MyQQWizard.QueryBuilder.Document()
                MyDatasetQuery.Alias = "q1"
                MyDatasetQuery.DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World
                MyDatasetQuery.Left = 50
                MyDatasetQuery.Top = 50
                MyDatasetQuery.GridSize = 6
                MyDatasetQuery.Name = "Quick Query"
                ' The counter is incremented before it is used, so a counter of n produces the tag
                ' QuickQuery(n+1); for example, 0 gives QuickQuery1.
                m_DatasetDoc.DatasetKeyIndexNumber = m_DatasetDoc.DatasetKeyIndexNumber + 1
                MyDatasetQuery.Tag = "QuickQuery" & m_DatasetDoc.DatasetKeyIndexNumber.ToString
                m_DatasetDoc.DatasetArray.Add(MyDatasetQuery)

                ' The quick query stays as the first entry, but the document is re-marked as a
                ' full Dataset and opened in the builder. A cancelled builder returns at once,
                ' without the save prompt or execution.
                If MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.SwitchToDatasetBuilder Then

                    m_DatasetDoc.ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.Dataset
                    ' MyResult now holds the builder's outcome. It is replaced again by the save
                    ' steps and finally by ExecuteDataset.
                    MyResult = ShowDatasetBuilder()
                    If MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled Then
                        Return MyResult
                    End If

                End If

                ' Declining skips the whole save block and leaves the document's Id and Filename
                ' unset. Execution still happens below, in which case ExecuteDataset runs it as an
                ' unnamed report with id 0.
                showmsg = "Would you like to Save this query to reuse in the future?" & vbCrLf & vbCrLf
                showmsg &= "NOTE: If you do not save this query, you will not be able" & vbCrLf
                showmsg &= "to refresh this workbook as the query will not be available"
                If NorteVo.Globals.bsMessageBox(showmsg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Save?") = bsMsgBox.ReturnValues.Yes Then

                    ' The new id is requested before the path dialog. If the user then dismisses
                    ' the dialog, the id is already stored on both m_DatasetDoc and MyResult.
                    MyUnique = New Parsers.GetUniqueId(ws.GetUniqueId(NorteVo.Globals.GenCert("GetUniqueId")), m_AppSeparator)
                    If MyUnique.ReturnType = Parsers.ReturnTypes.Succeeded Then

                        MyResult.DatasetId = MyUnique.UID
                        m_DatasetDoc.Id = MyUnique.UID

                        ' GetServerPathInfo returns False when the dialog is dismissed, and it
                        ' fills PathForSave and MineOrShared only when it returns True.
                        If GetServerPathInfo(BlueSkyOpenSaveForm.DialogTypes.SaveNew, BlueSkyOpenSaveForm.ServerAreas.SPDatasets, PathForSave, MineOrShared) Then

                            MyResult.ReturnType = DatasetResult.ReturnTypes.Saved
                            m_DatasetDoc.Filename = PathForSave

                            ' The manager serializes whatever its Document property holds, so that
                            ' property is set to the new document immediately before
                            ' SerializeToText.
                            If m_DatasetMgr Is Nothing Then m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                            m_DatasetMgr.Document = m_DatasetDoc
                            MyXML = m_DatasetMgr.SerializeToText()

                            MyResult.DatasetPath = PathForSave
                            ' The date is sent as the machine's short date string, so its format
                            ' follows the current culture.
                            MyRes = ws.SaveDataset(m_DatasetDoc.Id, PathForSave, MyXML, False, m_DatasetDoc.Description, "MsOffice", m_UserId, Now.ToShortDateString(), NorteVo.Globals.GenCert("SaveDataset"))
                            ' A Nothing reply counts as success; only a reply that starts with
                            ' "[ERROR]" counts as failure. Example: with separator "|",
                            ' "[ERROR]|Path exists" is shown as "[ERROR]: Path exists".
                            If MyRes Is Nothing Then MyRes = ""
                            If MyRes.StartsWith("[ERROR]") Then
                                MyRes = MyRes.Replace(m_AppSeparator, ": ")
                                NorteVo.Globals.bsMessageBox(MyRes, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                MyResult.ErrorString = MyRes
                            End If

                        Else

                            ' NotSaved means the user dismissed the path dialog after a unique id
                            ' had been obtained.
                            MyResult.ReturnType = DatasetResult.ReturnTypes.NotSaved

                        End If


                    Else

                        ' The server's message is shown together with the note that nothing was
                        ' saved. Execution still follows below.
                        showmsg = "Unable to obtain a unique id from the server" & vbCrLf
                        showmsg = showmsg & "Error: " & MyUnique.ErrorMessage & vbCrLf & vbCrLf
                        showmsg = showmsg & "Query not saved!"
                        MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                        MyResult.ErrorString = MyUnique.ErrorMessage
                        NorteVo.Globals.bsMessageBox(showmsg, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")

                    End If

                End If

                ' Runs whatever the save outcome was, and replaces MyResult, so a HasErrors or
                ' NotSaved result from the save step does not reach the caller. The id and path
                ' still reach the caller because ExecuteDataset copies them from m_DatasetDoc.
                MyResult = ExecuteDataset()

            End If

        Catch ex As Exception
            ' Any exception from the wizard, the builder, the server calls or execution ends up
            ' here as HasErrors, and the message is shown to the user.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message()
        End Try

        Return MyResult

    End Function

    ''' <summary>
    ''' Copies an existing dataset under a new id and a user-chosen path: it looks up the original
    ''' path, loads and deserializes the stored text, gets a new id, asks for a destination, then
    ''' serializes and saves. The original on the server is left as it was. A blank path, a Nothing
    ''' document or a failed id request each end without setting ReturnType, so the caller gets a
    ''' new DatasetResult's initial value.
    ''' </summary>
    Public Function SaveAs(ByVal OriginalDatasetId As Integer) As DatasetResult
        Dim theResult As New DatasetResult
        Dim TheRes As String = ""
        Dim ThePath As String = ""
        Dim SaveResult As DatasetResult
        Dim PathForSave As String = ""
        Dim MyXML As String = ""
        Dim MyDataset As Parsers.GetDataset
        Dim MyDatasetPath As Parsers.GetDatasetPath
        Dim MyRes As String
        Dim MyUnique As Parsers.GetUniqueId
        Dim MineOrShared As BlueSkyOpenSaveForm.MyOrSharedAreas

        Try

            ' Every early return in this chain reports the parser's ErrorMessage without showing a
            ' message box. Only a failed save, or an exception, is shown to the user.
            TheRes = ws.GetDatasetPath(OriginalDatasetId, NorteVo.Globals.GenCert("GetDatasetPath"))
            MyDatasetPath = New Parsers.GetDatasetPath(TheRes, m_AppSeparator)
            If MyDatasetPath.ReturnType = Parsers.ReturnTypes.Succeeded Then
                ThePath = MyDatasetPath.DatasetPath
            Else
                theResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                theResult.ErrorString = MyDatasetPath.ErrorMessage
                Return theResult
            End If

            If theResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors Then


                ' A Nothing path is treated as empty, and a blank or whitespace-only path skips
                ' the load entirely.
                If ThePath Is Nothing Then ThePath = ""
                If ThePath.Trim <> "" Then

                    TheRes = ws.GetDataset(ThePath, False, NorteVo.Globals.GenCert("GetDataset"))
                    MyDataset = New Parsers.GetDataset(TheRes, m_AppSeparator)
                    If MyDataset.ReturnType = Parsers.ReturnTypes.Succeeded Then
                        MyXML = MyDataset.DatasetXML
                    Else
                        theResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                        theResult.ErrorString = MyDataset.ErrorMessage
                        Return theResult
                    End If

                    If m_DatasetMgr Is Nothing Then m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                    ' The session document is replaced before the destination dialog appears. Even
                    ' a cancelled Save As therefore leaves m_DatasetDoc holding the reloaded
                    ' server copy, and after a successful id request that copy already carries the
                    ' new id.
                    m_DatasetDoc = m_DatasetMgr.DeserializeFromText(MyXML)
                    If m_DatasetDoc IsNot Nothing Then

                        MyUnique = New Parsers.GetUniqueId(ws.GetUniqueId(NorteVo.Globals.GenCert("GetUniqueId")), m_AppSeparator)
                        If MyUnique.ReturnType = Parsers.ReturnTypes.Succeeded Then

                            theResult.DatasetId = MyUnique.UID
                            ' The new id overwrites the id in the loaded text, so the document is
                            ' saved as a separate server object rather than over the original.
                            m_DatasetDoc.Id = MyUnique.UID

                            ' Dismissing the dialog returns Cancelled, which OpenDataset treats as
                            ' abandoning the whole edit.
                            If Not GetServerPathInfo(BlueSkyOpenSaveForm.DialogTypes.SaveAs, BlueSkyOpenSaveForm.ServerAreas.SPDatasets, PathForSave, MineOrShared) Then
                                theResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                                Return theResult
                            End If

                            ' The filename becomes the new path. OpenDataset reads it back from
                            ' m_DatasetDoc.Filename to direct later saves at the copy.
                            m_DatasetDoc.Filename = PathForSave
                            theResult.DatasetPath = PathForSave

                            If m_DatasetMgr Is Nothing Then m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                            m_DatasetMgr.Document = m_DatasetDoc
                            MyXML = m_DatasetMgr.SerializeToText()

                            ' The same save call and "[ERROR]" convention as NewDataset. Here a
                            ' reply without the prefix, or a Nothing reply, sets Saved.
                            TheRes = ws.SaveDataset(m_DatasetDoc.Id, PathForSave, MyXML, False, m_DatasetDoc.Description, "MsOffice", m_UserId, Now.ToShortDateString(), NorteVo.Globals.GenCert("SaveDataset"))
                            If TheRes Is Nothing Then TheRes = ""
                            If TheRes.StartsWith("[ERROR]") Then
                                TheRes = TheRes.Replace(m_AppSeparator, ": ")
                                NorteVo.Globals.bsMessageBox(TheRes, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                theResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                theResult.ErrorString = TheRes
                            Else
                                theResult.ReturnType = DatasetResult.ReturnTypes.Saved
                            End If

                        End If  ' unique is good

                    End If   ' have dataset doc


                End If   ' is path good

            End If   ' check for errors

        Catch ex As Exception
            ' Exceptions from any service call or from deserialization become HasErrors and are
            ' shown to the user.
            theResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            theResult.ErrorString = ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return theResult

    End Function

    ''' <summary>
    ''' Loads a dataset by id, or by a path the user picks, into m_DatasetDoc. It then asks whether
    ''' to open for editing or to run, unless ForceModify is set. Editing a dataset owned by someone
    ''' else first requires a Save As copy. Quick queries are edited in the wizard and full datasets
    ''' in the builder, and changes are saved to the same path and id before the user is offered a
    ''' run.
    ''' </summary>
    Public Function OpenDataset(ByVal DatasetId As Integer, ByVal ForceModify As Boolean) As DatasetResult

        Dim TheOpenPath As String = ""
        Dim MyXML As String = ""
        Dim MyDataset As Parsers.GetDataset
        Dim MyDatasetPath As Parsers.GetDatasetPath
        Dim MyObjectId As Parsers.GetObjectIdFromPath
        Dim TheRes As String = ""
        Dim showmsg As String
        Dim theDatasetQuery As QueryDesignObjects.DatasetQuery = Nothing
        Dim theDatasetDescription As String
        Dim MyQueryDoc As Documents.QueryDocument = Nothing
        Dim MyDescription As String = ""
        Dim Owner As String = ""
        Dim MyOwner As Parsers.GetDatasetOwner = Nothing
        Dim MsgRtn As bsMsgBox.ReturnValues
        Dim SaveAsResult As DatasetResult
        Dim MyQQWizard As QuickQueryWizardForm
        Dim MyResult As New DatasetResult
        Dim MyDescriptionParser As Parsers.GetDatasetDescription
        Dim MineOrShared As BlueSkyOpenSaveForm.MyOrSharedAreas
        Dim AddinDialog As AddinAskOpenOrRun
        Dim TheSaveRss As String
        Dim MyOpenSavePath As String
        Try

            ' Starts as Saved, so an open that ends without errors or cancellation reports Saved
            ' even when nothing was written to the server.
            MyResult.ReturnType = DatasetResult.ReturnTypes.Saved

            MyOpenSavePath = ""
            ' An id of zero or less means "ask the user": the open dialog supplies the path and
            ' the id lookup is skipped.
            If DatasetId <= 0 Then
                If Not GetServerPathInfo(BlueSkyOpenSaveForm.DialogTypes.Open, BlueSkyOpenSaveForm.ServerAreas.SPDatasets, MyOpenSavePath, MineOrShared) Then
                    MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                    Return MyResult
                End If
            Else
                TheRes = ws.GetDatasetPath(DatasetId, NorteVo.Globals.GenCert("GetDatasetPath"))
                MyDatasetPath = New Parsers.GetDatasetPath(TheRes, m_AppSeparator)
                If MyDatasetPath.ReturnType = Parsers.ReturnTypes.Succeeded Then
                    MyOpenSavePath = MyDatasetPath.DatasetPath
                Else
                    MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                    MyResult.ErrorString = MyDatasetPath.ErrorMessage
                    Return MyResult
                End If
            End If

            ' A Nothing or blank path falls to the final Else, which reports the "File does not
            ' exist" error.
            If MyOpenSavePath Is Nothing Then MyOpenSavePath = ""
            If MyOpenSavePath.Trim <> "" Then

                TheRes = ws.GetDataset(MyOpenSavePath, False, NorteVo.Globals.GenCert("GetDataset"))
                MyDataset = New Parsers.GetDataset(TheRes, m_AppSeparator)
                If MyDataset.ReturnType = Parsers.ReturnTypes.Succeeded Then
                    MyXML = MyDataset.DatasetXML
                Else
                    MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                    MyResult.ErrorString = MyDataset.ErrorMessage
                    Return MyResult
                End If

                If m_DatasetMgr Is Nothing Then m_DatasetMgr = New DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                ' When deserialization returns Nothing, the method returns the initial Saved
                ' result with no id or path set.
                m_DatasetDoc = m_DatasetMgr.DeserializeFromText(MyXML)
                If m_DatasetDoc IsNot Nothing Then

                    ' Only -1 triggers the id lookup from the path. A caller passing 0 or another
                    ' negative value still opens the file, and that value becomes the document's
                    ' Id.
                    If DatasetId = -1 Then

                        TheRes = ws.GetDatasetIdFromPath(MyOpenSavePath, NorteVo.Globals.GenCert("GetDatasetIdFromPath"))
                        MyObjectId = New Parsers.GetObjectIdFromPath(TheRes, m_AppSeparator)
                        DatasetId = MyObjectId.ID

                    End If


                    ' The id from the caller or from the lookup overrides whatever id the stored
                    ' text carried.
                    m_DatasetDoc.Id = DatasetId
                    MyResult.DatasetId = m_DatasetDoc.Id
                    MyResult.DatasetPath = MyOpenSavePath
                    MyResult.QueryType = m_DatasetDoc.ValtaTecOfficeQueryType

                    ' The description lookup is best effort: any exception is swallowed, and a
                    ' failed parse keeps the description from the stored text.
                    Try
                        TheRes = ws.GetDatasetDescription(m_DatasetDoc.Id, NorteVo.Globals.GenCert("GetDatasetDescription"))
                        MyDescriptionParser = New Parsers.GetDatasetDescription(TheRes, m_AppSeparator)
                        If MyDescriptionParser.ReturnType = Parsers.ReturnTypes.Succeeded Then
                            m_DatasetDoc.Description = MyDescriptionParser.Description
                        End If
                    Catch ex As Exception
                    End Try

                    System.Windows.Forms.Application.DoEvents()

                    ' ForceModify skips the Open/Run prompt and behaves as if OpenEdit had been
                    ' chosen. In that case the dialog object is created only to carry that choice
                    ' to the checks below and is never shown.
                    If Not ForceModify Then
                        AddinDialog = New AddinAskOpenOrRun
                        AddinDialog.ShowDialog()
                        System.Windows.Forms.Application.DoEvents()
                        ' None means the prompt was dismissed without a choice, so the method
                        ' returns Cancelled before any ownership check or edit.
                        If AddinDialog.SelectedValue = AddinAskOpenOrRun.SelectedValues.None Then
                            MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                            Return MyResult
                        End If
                    Else
                        AddinDialog = New AddinAskOpenOrRun
                        AddinDialog.SelectedValue = AddinAskOpenOrRun.SelectedValues.OpenEdit
                    End If

                    If AddinDialog.SelectedValue = AddinAskOpenOrRun.SelectedValues.OpenEdit Then

                        ' The owner lookup runs only for editing; running a dataset needs no
                        ' ownership check.
                        TheRes = ws.GetDatasetOwner(m_DatasetDoc.Id, NorteVo.Globals.GenCert("GetDatasetOwner"))
                        MyOwner = New Parsers.GetDatasetOwner(TheRes, m_AppSeparator)
                        If MyOwner.ReturnType = Parsers.ReturnTypes.Succeeded Then
                            Owner = MyOwner.Owner
                        End If

                        ' A failed owner lookup leaves Owner empty. Because the comparison below
                        ' is case-insensitive through ToUpper, an empty owner differs from any
                        ' non-empty user name, so the user is treated as a non-owner and asked to
                        ' save a copy.
                        If Owner Is Nothing Then Owner = ""

                        If Owner.ToUpper <> m_UserName.ToUpper Then

                            showmsg = "This query is owned by " & Owner & "." & vbCrLf & vbCrLf
                            showmsg = showmsg & "In order to modify it, you must Save it under your account, thereby creating your own personal copy of this query." & vbCrLf & vbCrLf
                            showmsg = showmsg & "Would you like to Save this query?" & vbCrLf & vbCrLf
                            MsgRtn = NorteVo.Globals.bsMessageBox(showmsg, bsMsgBox.Buttons.OKCancel, bsMsgBox.MsgBoxStyle.Question, "Save As?")

                            If MsgRtn = bsMsgBox.ReturnValues.OK Then

                                ' SaveAs reloads the dataset from the server into m_DatasetDoc
                                ' under a new id. The description fetched above is therefore
                                ' replaced by the one in the stored text.
                                SaveAsResult = SaveAs(m_DatasetDoc.Id)

                                ' When the copy is saved, MyOpenSavePath is switched to the copy's
                                ' filename, so every later save in this method writes to the copy
                                ' and not to the original.
                                If SaveAsResult.ReturnType = DatasetResult.ReturnTypes.Saved Then
                                    MyOpenSavePath = m_DatasetDoc.Filename
                                    MyResult.DatasetId = SaveAsResult.DatasetId
                                    MyResult.DatasetPath = SaveAsResult.DatasetPath
                                    MyResult.ReturnType = DatasetResult.ReturnTypes.Saved
                                End If

                                ' An outcome other than Saved, Cancelled or HasErrors matches none
                                ' of these three checks, and the edit continues with the path
                                ' unchanged.
                                If SaveAsResult.ReturnType = DatasetResult.ReturnTypes.Cancelled Then
                                    MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                                    Return MyResult
                                End If

                                If SaveAsResult.ReturnType = DatasetResult.ReturnTypes.HasErrors Then
                                    MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                    MyResult.ErrorString = SaveAsResult.ErrorString
                                    Return MyResult
                                End If

                            Else

                                ' Refusing to save a copy cancels the edit, and nothing else
                                ' happens.
                                MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                                Return MyResult

                            End If

                        End If

                        If m_DatasetDoc.ValtaTecOfficeQueryType = Documents.DatasetDocument.ValtaTecOfficeQueryTypes.QuickQuery Then

                            ' The stored query is reused only when the first entry is a World
                            ' query with a query document. Otherwise the wizard starts empty, as
                            ' it does in NewDataset.
                            If m_DatasetDoc.DatasetArray.Count > 0 AndAlso Not m_DatasetDoc.DatasetArray(0).QueryDoc Is Nothing AndAlso m_DatasetDoc.DatasetArray(0).DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
                                MyQueryDoc = m_DatasetDoc.DatasetArray(0).QueryDoc
                            End If

                            ' The wizard is seeded from the document's stored options and
                            ' description, so fields the user does not touch keep their saved
                            ' values.
                            MyQQWizard = New QuickQueryWizardForm(MyQueryDoc, m_WebServiceURL, m_UserId, m_UserName, m_WorldsUserCanAccess)
                            MyQQWizard.ShowExportOptions = True
                            MyQQWizard.BuildPivotTable = m_DatasetDoc.BuildPivotTable
                            MyQQWizard.RunViaZENTAVIO = m_DatasetDoc.RunViaZENTAVIO
                            MyQQWizard.DownloadZENTAVIOLog = m_DatasetDoc.DownloadZENTAVIOLog
                            MyQQWizard.Description = m_DatasetDoc.Description
                            MyQQWizard.ShowDialog()

                            If MyQQWizard.ReturnType <> QuickQueryWizardForm.ReturnTypes.Cancelled Then

                                System.Windows.Forms.Application.DoEvents()


                                m_DatasetDoc.ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.QuickQuery
                                m_DatasetDoc.BuildPivotTable = MyQQWizard.QueryBuilder.ExcelOptionsBuildPivotTable
                                m_DatasetDoc.RunViaZENTAVIO = MyQQWizard.QueryBuilder.ExcelOptionsRunViaZENTAVIO
                                m_DatasetDoc.DownloadZENTAVIOLog = MyQQWizard.QueryBuilder.ExcelOptionsDownloadZENTAVIOLog
                                m_DatasetDoc.Description = MyQQWizard.QueryBuilder.DatasetDescription

                                theDatasetQuery = New QueryDesignObjects.DatasetQuery
                                theDatasetQuery.QueryDoc = MyQQWizard.QueryBuilder.Document()
                                theDatasetQuery.Alias = "q1"
                                theDatasetQuery.DatasetQueryType = QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World
                                theDatasetQuery.Left = 50
                                theDatasetQuery.Top = 50
                                theDatasetQuery.GridSize = 6
                                theDatasetQuery.Name = "Quick Query"
                                ' Clearing before adding makes the edited quick query replace
                                ' every existing entry, so the document holds exactly one entry
                                ' after this step. The counter still increases; for example, a
                                ' stored counter of 1 gives the tag QuickQuery2 even though the
                                ' entry is the only one.
                                m_DatasetDoc.DatasetArray.Clear()
                                m_DatasetDoc.DatasetKeyIndexNumber = m_DatasetDoc.DatasetKeyIndexNumber + 1
                                theDatasetQuery.Tag = "QuickQuery" & m_DatasetDoc.DatasetKeyIndexNumber.ToString
                                m_DatasetDoc.DatasetArray.Add(theDatasetQuery)

                                ' Switching marks the document as a full Dataset and opens the
                                ' builder on it. If the builder is confirmed, the document is
                                ' saved to the same path and id, and the user is offered a run.
                                If MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.SwitchToDatasetBuilder Then

                                    m_DatasetDoc.ValtaTecOfficeQueryType = DatasetDocument.ValtaTecOfficeQueryTypes.Dataset
                                    ' MyResult is replaced by the builder's result, which carries
                                    ' no DatasetId. Only DatasetPath is set back before the save.
                                    ' If ExecuteDataset runs, it restores both the id and the path
                                    ' from m_DatasetDoc.
                                    MyResult = ShowDatasetBuilder()
                                    ' ShowDatasetBuilder reports a confirmed builder as Saved, so
                                    ' in practice only a confirmed builder reaches the save.
                                    If (MyResult.ReturnType <> DatasetResult.ReturnTypes.Cancelled) And _
                                        (MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors) Then

                                        If m_DatasetMgr Is Nothing Then m_DatasetMgr = New Documents.DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                                        m_DatasetMgr.Document = m_DatasetDoc
                                        MyXML = m_DatasetMgr.SerializeToText()
                                        MyResult.DatasetPath = MyOpenSavePath
                                        ' Writes over the opened path, or over the copy's path
                                        ' after a Save As, with the document's current id, so the
                                        ' server object is updated in place.
                                        TheSaveRss = ws.SaveDataset(m_DatasetDoc.Id, MyOpenSavePath, MyXML, False, m_DatasetDoc.Description, "MsOffice", m_UserId, Now.ToShortDateString(), NorteVo.Globals.GenCert("SaveDataset"))
                                        If TheSaveRss Is Nothing Then TheSaveRss = ""
                                        If TheSaveRss.StartsWith("[ERROR]") Then
                                            TheSaveRss = TheSaveRss.Replace(m_AppSeparator, ": ")
                                            NorteVo.Globals.bsMessageBox(TheSaveRss, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                            MyResult.ErrorString = TheSaveRss
                                        End If

                                        ' The run prompt appears only when the save reply did not
                                        ' start with "[ERROR]". Declining keeps the save result as
                                        ' the return value.
                                        If MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors Then
                                            If NorteVo.Globals.bsMessageBox("Would you like to run the query?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Run Query?") = bsMsgBox.ReturnValues.Yes Then
                                                MyResult = ExecuteDataset()
                                            End If
                                        End If

                                    End If
                                End If

                                ' SaveAndRun and SaveAndClose both save to the same path, and only
                                ' SaveAndRun then executes. Any other outcome apart from Cancelled
                                ' and the builder switch leaves the edits in m_DatasetDoc without
                                ' saving them.
                                If MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.SaveAndRun Or
                                   MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.SaveAndClose Then

                                    If m_DatasetMgr Is Nothing Then m_DatasetMgr = New Documents.DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                                    m_DatasetMgr.Document = m_DatasetDoc
                                    MyXML = m_DatasetMgr.SerializeToText()
                                    MyResult.DatasetPath = MyOpenSavePath
                                    TheSaveRss = ws.SaveDataset(m_DatasetDoc.Id, MyOpenSavePath, MyXML, False, m_DatasetDoc.Description, "MsOffice", m_UserId, Now.ToShortDateString(), NorteVo.Globals.GenCert("SaveDataset"))
                                    If TheSaveRss Is Nothing Then TheSaveRss = ""
                                    If TheSaveRss.StartsWith("[ERROR]") Then
                                        TheSaveRss = TheSaveRss.Replace(m_AppSeparator, ": ")
                                        NorteVo.Globals.bsMessageBox(TheSaveRss, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                        MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                        MyResult.ErrorString = TheSaveRss
                                    End If

                                    If MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors Then
                                        If MyQQWizard.ReturnType = QuickQueryWizardForm.ReturnTypes.SaveAndRun Then
                                            MyResult = ExecuteDataset()
                                        End If
                                    End If

                                End If

                            Else

                                ' A cancelled wizard discards nothing on the server; the edits
                                ' were never applied to m_DatasetDoc.
                                MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled

                            End If

                        End If

                        ' Full datasets reopen in the builder. Changes are saved back to the same
                        ' path and Id before offering to run. A quick query switched to the builder
                        ' in the wizard has had its builder above.
                        If m_DatasetDoc.ValtaTecOfficeQueryType = Documents.DatasetDocument.ValtaTecOfficeQueryTypes.Dataset AndAlso MyQQWizard Is Nothing Then
                            ' As in the quick query switch, the builder's result replaces
                            ' MyResult, and only the path is restored before the save.
                            MyResult = ShowDatasetBuilder()
                            If (MyResult.ReturnType <> DatasetResult.ReturnTypes.Cancelled) And _
                                (MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors) Then
                                If m_DatasetMgr Is Nothing Then m_DatasetMgr = New Documents.DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
                                m_DatasetMgr.Document = m_DatasetDoc
                                MyXML = m_DatasetMgr.SerializeToText()
                                MyResult.DatasetPath = MyOpenSavePath
                                TheSaveRss = ws.SaveDataset(m_DatasetDoc.Id, MyOpenSavePath, MyXML, False, m_DatasetDoc.Description, "MsOffice", m_UserId, Now.ToShortDateString(), NorteVo.Globals.GenCert("SaveDataset"))
                                If TheSaveRss Is Nothing Then TheSaveRss = ""
                                If TheSaveRss.StartsWith("[ERROR]") Then
                                    TheSaveRss = TheSaveRss.Replace(m_AppSeparator, ": ")
                                    NorteVo.Globals.bsMessageBox(TheSaveRss, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                                    MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                                    MyResult.ErrorString = TheSaveRss
                                End If
                                If MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors Then
                                    If NorteVo.Globals.bsMessageBox("Would you like to run the query?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Run Query?") = bsMsgBox.ReturnValues.Yes Then
                                        MyResult = ExecuteDataset()
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' RunIt executes the freshly loaded document without editing. For OpenEdit
                    ' this test is False, so an edited dataset runs only through the prompts
                    ' above.
                    If AddinDialog.SelectedValue = AddinAskOpenOrRun.SelectedValues.RunIt Then
                        MyResult = ExecuteDataset()
                    End If


                End If

            Else

                ' A blank path from the dialog or from the id lookup ends here without any server
                ' load.
                MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                MyResult.ErrorString = "Server Error: File does not exist:"

            End If

        Catch ex As Exception
            ' Exceptions anywhere in the open, edit, save or run chain become HasErrors and are
            ' shown to the user.
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message()
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return MyResult

    End Function

    ''' <summary>
    ''' Loads a dataset by id and executes it without the Open/Run prompt. Only the prompts that
    ''' ExecuteDataset itself shows appear. The document keeps the id stored in its text, which
    ''' ExecuteDataset then reports. When deserialization returns Nothing, nothing runs and the
    ''' initial result is returned.
    ''' </summary>
    Public Function RunDatasetQuery(ByVal DatasetId As Integer) As DatasetResult
        Dim TheRes As String = ""
        Dim ThePath As String = ""
        Dim MyXML As String = ""
        Dim MyDataset As Parsers.GetDataset
        Dim MyDatasetPath As Parsers.GetDatasetPath
        Dim MyResult As New DatasetResult

        Try

            TheRes = ws.GetDatasetPath(DatasetId, NorteVo.Globals.GenCert("GetDatasetPath"))
            MyDatasetPath = New Parsers.GetDatasetPath(TheRes, m_AppSeparator)
            If MyDatasetPath.ReturnType = Parsers.ReturnTypes.Succeeded Then
                ThePath = MyDatasetPath.DatasetPath
            Else
                MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                MyResult.ErrorString = MyDatasetPath.ErrorMessage
                Return MyResult
            End If

            ' The path goes to GetDataset without a blank check. A failed load is reported through
            ' the parser's ErrorMessage.
            TheRes = ws.GetDataset(ThePath, False, NorteVo.Globals.GenCert("GetDataset"))
            MyDataset = New Parsers.GetDataset(TheRes, m_AppSeparator)
            If MyDataset.ReturnType = Parsers.ReturnTypes.Succeeded Then
                MyXML = MyDataset.DatasetXML
            Else
                MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                MyResult.ErrorString = MyDataset.ErrorMessage
                Return MyResult
            End If

            If m_DatasetMgr Is Nothing Then m_DatasetMgr = New Documents.DatasetDocumentManager(m_WebServiceURL, m_UserId, m_UserName, True)
            m_DatasetDoc = m_DatasetMgr.DeserializeFromText(MyXML)
            If m_DatasetDoc IsNot Nothing Then
                ' These fields are set for readability only; ExecuteDataset's result replaces
                ' MyResult on the next lines.
                MyResult.DatasetId = m_DatasetDoc.Id
                MyResult.DatasetPath = ThePath
                MyResult.QueryType = m_DatasetDoc.ValtaTecOfficeQueryType
                ' Setting Filename makes ExecuteDataset name the report after the file and use the
                ' document's id. Without it, the report would run under the fixed name with id 0.
                m_DatasetDoc.Filename = ThePath
                MyResult = ExecuteDataset()
            End If

        Catch ex As Exception
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message()
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return MyResult
    End Function

    ''' <summary>
    ''' Shows the shared open/save dialog modally and reports whether the user confirmed it. The
    ''' ByRef outputs are written only on confirmation, so callers must ignore them when the
    ''' function returns False.
    ''' </summary>
    Private Function GetServerPathInfo(ByVal DialogType As BlueSkyOpenSaveForm.DialogTypes, _
                                       ByVal SelectedArea As BlueSkyOpenSaveForm.ServerAreas, _
                                       ByRef SelectedPath As String, _
                                       ByRef MineOrShared As BlueSkyOpenSaveForm.MyOrSharedAreas) As Boolean
        Dim theExistingPath As String = ""
        Dim res As Boolean = False
        Dim f As BlueSkyOpenSaveForm

        f = New BlueSkyOpenSaveForm(DialogType, m_WebServiceURL)
        f.CurrentUserId = m_UserId
        f.CurrentUserName = m_UserName
        f.SelectedArea = SelectedArea

        ' Only the listed dialog types get a title suffix; Browse and any other type keep the
        ' form's own title.
        Select Case DialogType
            Case BlueSkyOpenSaveForm.DialogTypes.SaveNew, BlueSkyOpenSaveForm.DialogTypes.Save
                f.Text = f.Text & " - Save"
            Case BlueSkyOpenSaveForm.DialogTypes.SaveAs
                f.Text = f.Text & " - Save As"
            Case BlueSkyOpenSaveForm.DialogTypes.Open, BlueSkyOpenSaveForm.DialogTypes.OpenOrRun
                f.Text = f.Text & " - Open"
        End Select
        ' Wired before ShowDialog, so deletions requested inside the dialog reach this class while
        ' it is open.
        AddHandler f.DeleteFile, AddressOf Me.DeleteFileEventHandler
        f.ShowDialog()

        ' Status is read after the modal dialog closes. FullPath and MyOrSharedArea are taken only
        ' when Status is True.
        If f.Status Then
            res = True
            SelectedPath = f.FullPath
            MineOrShared = f.MyOrSharedArea
        End If

        Return res
    End Function

    ''' <summary>
    ''' Resolves the dataset's server path only to build a display name, then opens the share dialog
    ''' for that id. The result stays at its initial value unless the path lookup fails or an
    ''' exception occurs. The Finally disposes the dialog in every case, including after an
    ''' exception.
    ''' </summary>
    Public Function ShowShareDialog(ByVal DatasetId As Integer) As DatasetResult

        Dim TheRes As String = ""
        Dim ThePath As String = ""
        Dim MyDatasetPath As Parsers.GetDatasetPath
        Dim SharingFileName As String = ""
        Dim MyShareDialog As ShareObjectForm = Nothing
        Dim MyResult As New DatasetResult

        Try

            TheRes = ws.GetDatasetPath(DatasetId, NorteVo.Globals.GenCert("GetDatasetPath"))
            MyDatasetPath = New Parsers.GetDatasetPath(TheRes, m_AppSeparator)
            If MyDatasetPath.ReturnType = Parsers.ReturnTypes.Succeeded Then
                ThePath = MyDatasetPath.DatasetPath
            Else
                MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                MyResult.ErrorString = MyDatasetPath.ErrorMessage
                Return MyResult
            End If

            If ThePath Is Nothing Then ThePath = ""
            If ThePath.Trim <> "" Then
                ' Drops the folders and the extension; for example, "Shared\Sales Report.xml"
                ' becomes "Sales Report". A blank path leaves the name empty, and the dialog still
                ' opens.
                SharingFileName = IO.Path.GetFileNameWithoutExtension(ThePath)
            End If

            MyShareDialog = New ShareObjectForm(m_WebServiceURL, DatasetId, SharingFileName, m_UserName, m_UserId, ShareObjectForm.SharedObjectTypes.ExcelAddInDataset)
            MyShareDialog.ShowDialog()

        Catch ex As Exception
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message()
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If MyShareDialog IsNot Nothing Then
                MyShareDialog.Dispose()
                MyShareDialog = Nothing
            End If
        End Try

        Return MyResult

    End Function

    ''' <summary>
    ''' Shows the open dialog limited to shared items, resolves the chosen path to an id, and then
    ''' delegates to OpenDataset with the Open/Run prompt. Dismissing the dialog returns the initial
    ''' result without any server call.
    ''' </summary>
    Public Function OpenSharedDataset() As DatasetResult

        Dim theFile As BlueSkyOpenSaveForm
        Dim TargetId As Integer
        Dim MyObjectId As Parsers.GetObjectIdFromPath
        Dim MyOpenRes As DatasetResult

        Dim TheRes As String = ""
        Dim ThePath As String = ""
        Dim MyResult As New DatasetResult


        Try

            theFile = New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Open, m_WebServiceURL)
            theFile.CurrentUserId = m_UserId
            theFile.CurrentUserName = m_UserName
            theFile.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.SPDatasets
            ' ConfigureForSharedOnly is what separates this dialog from the plain open dialog
            ' built by GetServerPathInfo; apart from that flag, the setup matches
            ' GetServerPathInfo for Open.
            theFile.ConfigureForSharedOnly = True
            theFile.Text = theFile.Text & " - Open"
            AddHandler theFile.DeleteFile, AddressOf Me.DeleteFileEventHandler
            theFile.ShowDialog()

            If theFile.Status Then

                ThePath = theFile.FullPath

                ' A failed id lookup is shown immediately and skips OpenDataset. Otherwise
                ' OpenDataset's full result becomes the return value.
                TheRes = ws.GetDatasetIdFromPath(ThePath, NorteVo.Globals.GenCert("GetDatasetIdFromPath"))
                MyObjectId = New Parsers.GetObjectIdFromPath(TheRes, m_AppSeparator)
                If MyObjectId.ReturnType = Parsers.ReturnTypes.Succeeded Then
                    TargetId = MyObjectId.ID
                Else
                    MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                    MyResult.ErrorString = MyObjectId.ErrorMessage
                    NorteVo.Globals.bsMessageBox(MyObjectId.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                End If

                If MyResult.ReturnType <> DatasetResult.ReturnTypes.HasErrors Then
                    MyOpenRes = OpenDataset(TargetId, False)
                    MyResult = MyOpenRes
                End If

            End If

        Catch ex As Exception
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message()
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return MyResult

    End Function

    ''' <summary>
    ''' Edits m_DatasetDoc in the builder form. On confirmation it copies back the edited document
    ''' and any results table the builder produced. Saved here means only that the builder was
    ''' confirmed; every server save is done by the callers.
    ''' </summary>
    Private Function ShowDatasetBuilder() As DatasetResult

        Dim MyForm As DataSetBuilder = Nothing
        Dim TheRtn As String = ""
        Dim stream As IO.MemoryStream = Nothing
        Dim objlist As New System.Collections.ArrayList
        Dim msg As String
        Dim Result As New DatasetResult

        Try

            ' If Initialize has not filled the world table, the builder receives an empty table
            ' instead of Nothing.
            If m_WorldsUserCanAccess Is Nothing Then m_WorldsUserCanAccess = New Hashtable()
            Result.ReturnType = DatasetResult.ReturnTypes.Saved

            MyForm = New DataSetBuilder(m_WebServiceURL, m_UserId, m_UserName)
            MyForm.AddInConfiguration = True
            ' The builder caches into the Temp folder prepared by the constructor.
            MyForm.CachePath = m_TempCachePath
            MyForm.DatasetDoc = m_DatasetDoc
            MyForm.WorldsUserCanAccess = m_WorldsUserCanAccess
            MyForm.JobName = "BlueSkyOfficeQuery"
            MyForm.ShowDialog()

            ' Status False means the user closed the builder without confirming, and the document
            ' is not copied back.
            If MyForm.Status Then

                m_DatasetDoc = MyForm.DatasetDoc
                Result.QueryType = Documents.DatasetDocument.ValtaTecOfficeQueryTypes.Dataset

                If MyForm.LastResultsDataTable IsNot Nothing Then
                    ' The table is renamed "Results" and then shared with the result; the
                    ' builder's table object and the returned one are the same instance.
                    MyForm.LastResultsDataTable.TableName = "Results"
                    Result.ResultsTable = MyForm.LastResultsDataTable
                    Result.RowsReturned = Result.ResultsTable.Rows.Count
                    ' QueryWasExecuted is set only when the builder actually produced a results
                    ' table; a confirmed builder without a run leaves it unset.
                    Result.QueryWasExecuted = True
                End If

            Else

                Result.ReturnType = DatasetResult.ReturnTypes.Cancelled

            End If

        Catch ex As Exception
            ' An exception from the builder becomes HasErrors, and the message is shown to the
            ' user.
            Result.ReturnType = DatasetResult.ReturnTypes.HasErrors
            Result.ErrorString = ex.Message()
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            If MyForm IsNot Nothing Then
                MyForm = Nothing
            End If
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Runs m_DatasetDoc through a BlueSkyOlapReport and returns a result carrying its results
    ''' table. Parameters are first restored from a per-user LastUsedParams.xml and may be edited in
    ''' a dialog. The query is then either run directly with a timeout the user picks, or run as a
    ''' server job behind a progress dialog. Every other run path in this class ends here.
    ''' </summary>
    Public Function ExecuteDataset() As DatasetResult

        Dim TheRes As String = ""
        Dim TheRtn As DatasetResult
        Dim IsQueryBuilderQuery As Boolean = False
        Dim MyReportObject As Documents.BlueSkyOlapReport = Nothing
        Dim stream As IO.MemoryStream = Nothing
        Dim ZENTAVIOLogTableList As New ArrayList
        Dim RptForm As BSParametersMgmtForm
        Dim MyNewParams As BSParameter
        Dim MyBSParamFunctions As BSParameterFunctions = Nothing
        Dim MyParam As BSParameter
        Dim SaveParamFileName As String = ""
        Dim descriptions As ArrayList
        Dim RowsReturned As Integer = 0
        ' This initial value is overwritten by the report's QueryExecutionType before routing.
        Dim ExecutionType As BlueSkyOlapReport.QueryExecutionTypes = BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
        Dim SelectOkResult As bsMsgBox.ReturnValues
        Dim WaitOnCount As Integer = 0
        Dim frmDatasetExecutionProgress As AddinExecutionProgressForZENTAVIOJobs = Nothing
        Dim MyResult As New DatasetResult
        Try

            MyResult.ReturnType = DatasetResult.ReturnTypes.Saved

            ' The exception is caught below, so a missing document returns HasErrors with this
            ' message instead of throwing to the caller.
            If m_DatasetDoc Is Nothing Then Throw New Exception("Dataset Document has not been initialized")

            MyReportObject = New Documents.BlueSkyOlapReport(m_WebServiceURL, m_UserId, m_UserName, Documents.BlueSkyOlapReport.ConnectivityTypes.Online, Documents.BlueSkyOlapReport.InitModes.ExistingReport, Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
            MyReportObject.DatasetObject = m_DatasetDoc
            ' Only the local ExecutionType is switched by the routing below; the report object's
            ' own QueryExecutionType keeps this value.
            MyReportObject.QueryExecutionType = BlueSkyOlapReport.QueryExecutionTypes.EnterpriseViaWebService
            MyReportObject.ReportType = BlueSkyOlapReport.BlueSkyOlapReportTypes.User
            MyReportObject.OwnerId = m_UserId
            MyReportObject.Owner = m_UserName
            MyReportObject.CurrentUserId = m_UserId
            MyReportObject.CurrentUserName = m_UserName
            ' Example: the filename "Team\Q1 Sales.xml" gives the report name "Q1 Sales" with the
            ' document's id. An unsaved document, with a Nothing or blank filename, runs as
            ' "BlueSkyOfficeQuery" with id 0.
            If m_DatasetDoc.Filename Is Nothing Then m_DatasetDoc.Filename = ""
            If m_DatasetDoc.Filename.Trim <> "" Then
                MyReportObject.ReportName = System.IO.Path.GetFileNameWithoutExtension(m_DatasetDoc.Filename)
                MyReportObject.ReportId = m_DatasetDoc.Id
            Else
                MyReportObject.ReportName = "BlueSkyOfficeQuery"
                MyReportObject.ReportId = 0
            End If

            ' The path and id are copied here, which is how NewDataset and OpenDataset keep them
            ' after replacing their result with this one.
            MyResult.DatasetPath = m_DatasetDoc.Filename
            MyResult.DatasetId = m_DatasetDoc.Id

            If Not MyReportObject Is Nothing AndAlso Not MyReportObject.DatasetObject Is Nothing Then

                ' The parameter steps run only when the document has at least one parameter.
                If MyReportObject.DatasetObject.Parameters IsNot Nothing AndAlso _
                   MyReportObject.DatasetObject.Parameters.Count > 0 Then

                    Try

                        ' Restoring the last-used values is best effort: a missing or unreadable
                        ' cache file is swallowed, and the document's own values stay in place.
                        Try

                            ' LastUsedParams.xml lives in the per-user cache folder that the
                            ' report computes, with a trailing backslash added when missing, as in
                            ' the constructor.
                            SaveParamFileName = MyReportObject.BuildCurrentCacheDatabasePath(m_UserName)
                            If SaveParamFileName(SaveParamFileName.Length - 1) <> "\" Then SaveParamFileName = SaveParamFileName & "\"
                            SaveParamFileName = SaveParamFileName & "LastUsedParams.xml"

                            MyBSParamFunctions = New BSParameterFunctions(SaveParamFileName, 3)
                            MyBSParamFunctions.LoadParameterList()
                            ' Stored values are matched by exact pName onto the first document
                            ' parameter with that name, and stored names with no match are
                            ' ignored. Example: a stored Region=West over a document parameter
                            ' Region=East leaves Region=West.
                            For Each MyParam In MyBSParamFunctions.Parameters
                                For Each MyNewParams In MyReportObject.DatasetObject.Parameters
                                    If MyNewParams.pName = MyParam.pName Then
                                        MyNewParams.pValue = MyParam.pValue
                                        Exit For
                                    End If
                                Next
                            Next

                        Catch ex As Exception
                        Finally
                            If MyBSParamFunctions IsNot Nothing Then
                                MyBSParamFunctions.Cleanup()
                                MyBSParamFunctions = Nothing
                            End If
                        End Try

                        ' When Globals.ShowParametersDialog returns False, no dialog appears and
                        ' the restored values are used as they are.
                        If Globals.ShowParametersDialog(MyReportObject.DatasetObject.Parameters) Then
                            RptForm = New BSParametersMgmtForm(MyReportObject.DatasetObject.Parameters, BSParametersMgmtForm.Modes.ExecuteSingleModule, MyReportObject.DatasetObject, MyReportObject.WebServiceURL, New System.Collections.Hashtable, m_UserId, m_UserName)
                            RptForm.ShowDialog()
                            ' Confirmed values replace the document's parameters and are written
                            ' back to the cache file, so the next run restores them above. A
                            ' failure to write them is swallowed.
                            If RptForm.Status Then
                                MyReportObject.DatasetObject.Parameters = RptForm.Parameters()
                                Try
                                    SaveParamFileName = MyReportObject.BuildCurrentCacheDatabasePath(m_UserName)
                                    If SaveParamFileName(SaveParamFileName.Length - 1) <> "\" Then SaveParamFileName = SaveParamFileName & "\"
                                    SaveParamFileName = SaveParamFileName & "LastUsedParams.xml"
                                    MyBSParamFunctions = New BSParameterFunctions(SaveParamFileName, 3)
                                    MyBSParamFunctions.CreateParameters(RptForm.Parameters())
                                Catch ex As Exception
                                Finally
                                    If MyBSParamFunctions IsNot Nothing Then
                                        MyBSParamFunctions.Cleanup()
                                        MyBSParamFunctions = Nothing
                                    End If
                                End Try
                            Else
                                ' Cancelling the parameter form returns before anything runs. The
                                ' Finally still executes on this Return.
                                MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                                Return MyResult
                            End If
                        End If

                    Catch ex As Exception
                        ' Other exceptions in the parameter steps, such as from the parameter
                        ' form, are shown to the user, and execution continues with the parameters
                        ' as they stand.
                        NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Finally
                        RptForm = Nothing
                        System.Windows.Forms.Application.DoEvents()
                    End Try

                End If


                IsQueryBuilderQuery = True

                MyReportObject.LastExecutedOn = Now()
                ExecutionType = MyReportObject.QueryExecutionType()
                ' Routing rule: more than one query, a single query that is not a World query, or
                ' RunViaZENTAVIO all force EnterpriseWithCache, which goes to the server job branch
                ' below. Only one World query with RunViaZENTAVIO off, or an empty array, runs
                ' directly.
                If MyReportObject.DatasetObject.DatasetArray.QueryCount() > 1 Then
                    ExecutionType = BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
                ElseIf MyReportObject.DatasetObject.DatasetArray.QueryCount() = 1 AndAlso MyReportObject.DatasetObject.DatasetArray(0).DatasetQueryType <> QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
                    ExecutionType = BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
                End If

                ' Checked after the count rules, so RunViaZENTAVIO also moves a single World query
                ' to the server job route.
                If MyReportObject.DatasetObject.RunViaZENTAVIO Then
                    ExecutionType = BlueSkyOlapReport.QueryExecutionTypes.EnterpriseWithCache
                End If

                ' EnterpriseLocal can come only from the report's own QueryExecutionType, because
                ' the routing above only ever sets EnterpriseWithCache.
                If ExecutionType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseLocal Or _
                    ExecutionType = Documents.BlueSkyOlapReport.QueryExecutionTypes.EnterpriseViaWebService Then

                    Try

                        Dim slctdMaxTimeout As Integer
                        Dim form As NoteAndAskMaxTimeout = Nothing
                        Dim res4 As MsgBoxResult

                        ' Get the timeout
                        slctdMaxTimeout = 120

                        ' 120 is used when the don't-ask marker file exists. Otherwise the user
                        ' picks a value, and closing that form without confirming returns
                        ' Cancelled before any query runs.
                        If Not Globals.DontAskTimeoutFileExists() Then
                            form = New NoteAndAskMaxTimeout
                            form.ShowDialog()
                            If Not form.Status Then
                                MyResult.ReturnType = DatasetResult.ReturnTypes.Cancelled
                                Return MyResult
                            Else
                                slctdMaxTimeout = form.Timeout
                                form = Nothing
                            End If
                        Else
                            slctdMaxTimeout = 120
                            'Do Nothing, use default timeout
                        End If

                        ' ReportType is set to User earlier in this method, so the User case is
                        ' the branch taken. It runs under the current user id with the chosen
                        ' timeout.
                        Select Case MyReportObject.ReportType
                            Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.User
                                MyReportObject.ExecuteEnterpriseAsLocalDataSet(m_UserName, MyReportObject.CurrentUserId, slctdMaxTimeout)
                            Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.Group
                                MyReportObject.ExecuteEnterpriseAsLocalDataSet(m_UserName, MyReportObject.OwnerId, slctdMaxTimeout)
                        End Select
                        ' RowsReturned is recomputed after the Try from the report's results
                        ' table, so this count matters only when that table is still present
                        ' there.
                        RowsReturned = 0
                        If MyReportObject.DatasetResults IsNot Nothing Then
                            MyResult.QueryWasExecuted = True
                            RowsReturned = MyReportObject.DatasetResults.Rows.Count()
                            MyResult.RowsReturned = RowsReturned
                        End If

                    Catch ex1 As Exception
                        ' A failure of the direct run is shown to the user and recorded as
                        ' HasErrors; any partial results the report holds are still attached
                        ' below.
                        NorteVo.Globals.bsMessageBox(ex1.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                        MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
                        MyResult.ErrorString = ex1.Message
                    Finally
                    End Try


                Else

                    ' Reset before the server job route starts.
                    m_ZENTAVIOJobCompletedFlag = False
                    ' As on the direct route, ReportType is User here, so a progress form is
                    ' always created. A Group report would pass the owner id instead of the
                    ' current user id.
                    Select Case MyReportObject.ReportType
                        Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.User
                            frmDatasetExecutionProgress = New AddinExecutionProgressForZENTAVIOJobs
                            frmDatasetExecutionProgress.ReportDoc = MyReportObject
                            frmDatasetExecutionProgress.UserId = MyReportObject.CurrentUserId
                            frmDatasetExecutionProgress.UserName = m_UserName
                        Case Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes.Group
                            frmDatasetExecutionProgress = New AddinExecutionProgressForZENTAVIOJobs
                            frmDatasetExecutionProgress.ReportDoc = MyReportObject
                            frmDatasetExecutionProgress.UserId = MyReportObject.OwnerId
                            frmDatasetExecutionProgress.UserName = m_UserName
                    End Select

                    If frmDatasetExecutionProgress IsNot Nothing Then
                        ' The progress dialog is modal. Its ReportDoc's results are copied back
                        ' onto MyReportObject after it closes, so the attachment below sees them.
                        frmDatasetExecutionProgress.ShowDialog()
                        MyReportObject.DatasetResults = frmDatasetExecutionProgress.ReportDoc.DatasetResults
                        If frmDatasetExecutionProgress.ReportDoc IsNot Nothing AndAlso _
                           frmDatasetExecutionProgress.ReportDoc.DatasetManager IsNot Nothing AndAlso _
                           frmDatasetExecutionProgress.ReportDoc.DatasetManager.LastRunZENTAVIOLogEvents IsNot Nothing Then
                            ' The log is replaced only when the job produced log events. Otherwise
                            ' m_LastZENTAVIOLog keeps the previous run's log, so ShowZENTAVIOLog can show an
                            ' older job.
                            m_LastZENTAVIOLog = frmDatasetExecutionProgress.ReportDoc.DatasetManager.LastRunZENTAVIOLogEvents.GetDataTable(9999999)
                        End If
                        ' Set whenever the progress dialog ran, even if the job produced no
                        ' results table.
                        MyResult.QueryWasExecuted = True
                    End If

                End If


            End If    'If Not MyReportObject Is Nothing AndAlso Not MyReportObject.DatasetObject Is Nothing Then

        Catch ex As Exception

            ' Exceptions that escape the inner handlers, including the missing-document case, are
            ' shown to the user and recorded as HasErrors.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = ex.Message

        Finally

        End Try

        ' The results are attached after the Try, so a failure part-way still returns whatever
        ' DatasetResults the report holds. RowsReturned is recomputed from that table, overriding
        ' any earlier count. MyReportObject is Nothing only when the failure came before or during
        ' its construction.
        If MyReportObject IsNot Nothing Then
            MyResult.ResultsTable = MyReportObject.DatasetResults
            If MyResult.ResultsTable IsNot Nothing Then
                MyResult.RowsReturned = MyResult.ResultsTable.Rows.Count
            End If
            Return MyResult
        Else
            MyResult.ReturnType = DatasetResult.ReturnTypes.HasErrors
            MyResult.ErrorString = "Report object is nothing"
            Return MyResult
        End If
    End Function

    Private Sub ZENTAVIOJobHasCompleted(ByVal thePath As String)
        m_ZENTAVIOJobCompletedFlag = True
    End Sub

    ''' <summary>
    ''' Opens a browse dialog for the datasets area. Open and share requests made inside the dialog
    ''' run OpenFileEventHandler and ShareObjectEventHandler while the dialog stays open.
    ''' </summary>
    Public Sub ShowExplorer()
        Try
            Dim newForm As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Browse, m_WebServiceURL)

            newForm.CurrentUserId = m_UserId
            newForm.CurrentUserName = m_UserName

            newForm.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.SPDatasets
            AddHandler newForm.OpenFile, AddressOf OpenFileEventHandler
            AddHandler newForm.ShareEvent, AddressOf ShareObjectEventHandler
            AddHandler newForm.DeleteFile, AddressOf Me.DeleteFileEventHandler
            newForm.ShowAreaSelection = False
            ' Sizes the dialog to 80% of the primary screen, centred horizontally and placed a
            ' third of the way down. On a 1920×1080 screen it is 1536×864 at left 192 and top 72.
            Dim sWidth As Int16 = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            Dim sHeight As Int16 = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            newForm.Width = CInt(sWidth * 0.8)
            newForm.Height = CInt(sHeight * 0.8)
            newForm.Left = CInt((sWidth - newForm.Width) / 2)
            newForm.Top = CInt((sHeight - newForm.Height) / 3)
            newForm.FormBorderStyle = FormBorderStyle.FixedDialog
            newForm.ShowDialog()
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Public Sub DeleteFileEventHandler(ByVal Id As Integer, ByVal TheArea As BlueSkyOpenSaveForm.ServerAreas)
    End Sub

    ''' <summary>
    ''' Raises OpenEvent only when the path resolves to an id; an unresolved path is ignored without
    ''' a message. OpenDataset shows its own prompts and errors, so the event can carry Cancelled or
    ''' HasErrors.
    ''' </summary>
    Public Sub OpenFileEventHandler(ByVal SourcePath As String, ByVal TheArea As BlueSkyOpenSaveForm.ServerAreas)
        Dim TheRes As String = ""
        Dim MyObjectId As Parsers.GetObjectIdFromPath
        Dim TargetId As Integer
        Dim ResultobjForOpenEvent As DatasetResult = Nothing

        Try

            ' The area argument is not used; the path alone identifies the dataset.
            TheRes = ws.GetDatasetIdFromPath(SourcePath, NorteVo.Globals.GenCert("GetDatasetIdFromPath"))
            MyObjectId = New Parsers.GetObjectIdFromPath(TheRes, m_AppSeparator)
            If MyObjectId.ReturnType = Parsers.ReturnTypes.Succeeded Then
                TargetId = MyObjectId.ID
                ResultobjForOpenEvent = OpenDataset(TargetId, False)
                RaiseEvent OpenEvent(Me, ResultobjForOpenEvent)

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the path to an id and opens the share dialog. The result of ShowShareDialog is
    ''' discarded, because that method already shows its own error messages.
    ''' </summary>
    Public Sub ShareObjectEventHandler(ByVal SourcePath As String, ByVal TheArea As BlueSkyOpenSaveForm.ServerAreas)
        Dim TheRes As String = ""
        Dim MyObjectId As Parsers.GetObjectIdFromPath
        Dim TargetId As Integer
        Dim MyResult As DatasetResult = Nothing

        Try

            TheRes = ws.GetDatasetIdFromPath(SourcePath, NorteVo.Globals.GenCert("GetDatasetIdFromPath"))
            MyObjectId = New Parsers.GetObjectIdFromPath(TheRes, m_AppSeparator)
            If MyObjectId.ReturnType = Parsers.ReturnTypes.Succeeded Then
                TargetId = MyObjectId.ID
                ShowShareDialog(TargetId)

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

End Class
End Namespace
