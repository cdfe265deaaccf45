' A form that lists the stored versions of one object from a web service, creates new version
' snapshots and rolls the object back to a chosen version. Load builds the service client, pings
' it and calls FillList, which fetches the versions and shows their formatted stamps. The client
' ws and the last fetched array vFiles are shared by all handlers. The snapshot handler refills
' the list afterwards, and rollback matches the selected list text against vFiles. Closing the
' form disposes the client.
Imports System.IO

Imports NorteVo.LanreVex
Imports VersionManager.Versioning

Public Class VersionManagement
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These constructor arguments are passed to every service call, and m_ObjectPath also supplies
    ''' the name shown in the label and in the rollback prompt.
    ''' </summary>
    Private m_ObjectPath As String
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_CurrentUserName As String
    Private m_ObjectType As String

    ''' <summary>
    ''' Created in Load, or in the snapshot handler if it is still Nothing, and disposed and cleared
    ''' when the form closes.
    ''' </summary>
    Private ws As LanreVex.LanreVexWebServices
    ''' <summary>
    ''' Holds the most recent result from the service. Rollback searches it by formatted stamp, so
    ''' it has to stay in step with what the list box shows.
    ''' </summary>
    Private vFiles() As LanreVex.VersionFile

    Public Sub New(ByVal ObjectPath As String, ByVal CurrentUserName As String, ByVal ObjectType As String, ByVal WebServiceURL As String, ByVal AppSeparator As String)
        MyBase.New()
        InitializeComponent()

        m_ObjectPath = ObjectPath
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_CurrentUserName = CurrentUserName
        m_ObjectType = ObjectType
    End Sub

    Private Sub VersionManagement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ws IsNot Nothing Then
            ws.Dispose()
            ws = Nothing
        End If
    End Sub

    Private Sub VersionManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure during load is caught here, shown to the user and leaves the list unfilled;
        ' the cursor is reset either way.
        Try
            Cursor = Cursors.WaitCursor
            Me.lblObjectName.Text = Path.GetFileNameWithoutExtension(m_ObjectPath)

            ws = New LanreVex.LanreVexWebServices()
            ws.Url = m_WebServiceURL
            ws.Timeout = GetWebServiceTimeoutMilliSeconds()

            ' The service is contacted before any listing, so an unreachable service throws here,
            ' goes to the Catch below and leaves the list empty.
            Dim site As String = ws.PingSimple()

            FillList()

        Catch ex As Exception
            ' The cursor is reset before the message box so the wait cursor is not shown over the
            ' dialog; Finally resets it again on success.
            Cursor = Cursors.Default
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FillList()
        Dim found As Boolean = True
        Dim errInfo As String = ""
        Dim idx As Integer = 0
        Dim msg As String
        Dim versionFile As LanreVex.VersionFile = Nothing
        Try
            ' A failure here only shows a message. vFiles then keeps its previous contents, and
            ' the list is rebuilt from those.
            vFiles = ws.VersioningGetVersionList(Me.m_ObjectPath, Me.m_CurrentUserName, Me.m_ObjectType, errInfo, GenCert("VersioningGetVersionList"))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        End Try
        If vFiles IsNot Nothing Then
            ' Keys are version group stamps, ordered by DescendingComparer, and the values are the
            ' display text. A repeated stamp makes Add throw.
            Dim vList As SortedList = New SortedList(New DescendingComparer())
            For idx = 0 To vFiles.GetUpperBound(0)
                vList.Add(vFiles(idx).VersionGroupStamp, vFiles(idx).VersionedStampFormatted)
            Next
            Me.lstVersions.Items.Clear()
            For Each msg In vList.Values
                lstVersions.Items.Add(msg)
            Next
            ' Selecting the first entry gives rollback a selection without the user having to
            ' click.
            If lstVersions.Items.Count > 0 Then
                lstVersions.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub btnCreateSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateSnapshot.Click
        Dim errInfo As String = ""
        Dim versioningStatus As String = ""
        Dim iCount As Integer = 0
        Dim iCurrentCount As Integer = 0
        Try
            Try

                If ws Is Nothing Then
                    ws = New LanreVex.LanreVexWebServices()
                    ws.Url = Me.m_WebServiceURL
                    ws.Timeout = GetWebServiceTimeoutMilliSeconds()
                End If


                ' The versions are counted before and after creation, and success is judged only
                ' by the count growing. For example, 3 before and 4 after shows the success
                ' message. With 3 and 3, errInfo is shown, unless it reads "[OK]", in which case
                ' the generic message ends in [3][3].
                vFiles = ws.VersioningGetVersionList(Me.m_ObjectPath, Me.m_CurrentUserName, Me.m_ObjectType, errInfo, GenCert("VersioningGetVersionList"))
                If vFiles IsNot Nothing Then iCount = vFiles.GetUpperBound(0) + 1

                vFiles = ws.VersioningCreateNewVersion(Me.m_ObjectPath, Me.m_CurrentUserName, Me.m_ObjectType, errInfo, GenCert("VersioningCreateNewVersion"))
                If vFiles IsNot Nothing Then iCurrentCount = vFiles.GetUpperBound(0) + 1

                If iCurrentCount > iCount Then
                    bsMessageBox("New version snapshot has been created!", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                Else
                    ' errInfo may come back as Nothing, so it is normalized before Trim is called.
                    If errInfo Is Nothing Then
                        errInfo = ""
                    End If
                    If errInfo.Trim <> "[OK]" Then
                        bsMessageBox(errInfo, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                    Else
                        bsMessageBox("Unable to complete request, version has not been created[" & iCount.ToString & "][" & iCurrentCount.ToString & "]", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Information")
                    End If
                End If

            Catch ex As Exception
                bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End Try
        Finally
            ' The list is refetched whether creation succeeded, reported a problem or threw.
            FillList()
        End Try
    End Sub

    Private Sub btnRollback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRollback.Click
        Dim found As Boolean = True
        Dim i As Integer = 0
        Dim errInfo As String = ""
        Dim selectedVersionToRollbackTo As String
        Dim aList As ArrayList
        Dim vresult() As Object


        Dim msg As String = ""
        Dim msgSpacer As String = vbCrLf

        ' With no entries there is no version to roll back to.
        If Me.lstVersions.Items Is Nothing Then Exit Sub
        If Me.lstVersions.Items.Count <= 0 Then Exit Sub

        Dim vfileToRollbackTo As LanreVex.VersionFile = Nothing

        selectedVersionToRollbackTo = Me.lstVersions.SelectedItem

        msg = "Rollback " & Path.GetFileNameWithoutExtension(Me.m_ObjectPath) & " to " & selectedVersionToRollbackTo & "?" & msgSpacer & msgSpacer
        msg = msg & "Note: This process will completely overwrite the current file" & msgSpacer
        msg = msg & "and replace it with the selected version."
        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Overwrite?") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim vFileItem As LanreVex.VersionFile = Nothing

        ' The match ignores case and stops at the first entry whose formatted stamp equals the
        ' selected text.
        If vFiles IsNot Nothing Then
            For i = 0 To vFiles.GetUpperBound(0)
                vFileItem = Nothing
                vFileItem = vFiles(i)
                If vFileItem.VersionedStampFormatted.ToUpper = selectedVersionToRollbackTo.ToUpper Then
                    vfileToRollbackTo = vFileItem
                    Exit For
                End If
            Next
        End If

        If vfileToRollbackTo Is Nothing Then
            msg = "Unable to obtain version information for this job" & msgSpacer
            msg = msg & "The rollback process has not been completed" & msgSpacer
            msg = msg & "[version file is null]"
            MsgBox(msg, MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        ' Nothing is turned into an empty string so the Trim check below cannot throw.
        If vfileToRollbackTo.VersionGroupStamp Is Nothing Then vfileToRollbackTo.VersionGroupStamp = ""

        If vfileToRollbackTo.VersionGroupStamp.Trim = "" Then
            msg = "Unable to obtain version information for this job" & msgSpacer
            msg = msg & "The rollback process has not been completed" & msgSpacer
            msg = msg & "[version group stamp is empty]"
            MsgBox(msg, MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        Try
            ' The rollback is requested by version group stamp, not by object path.
            vresult = ws.VersioningRollbackVersion(vfileToRollbackTo.VersionGroupStamp, Me.m_CurrentUserName, Me.m_ObjectType, errInfo, GenCert("VersioningRollbackVersion"))

            ' Every non-blank entry in the result is treated as an error message. A result that is
            ' Nothing or all blank counts as success.
            aList = New ArrayList()
            If vresult IsNot Nothing Then
                For i = 0 To vresult.GetUpperBound(0)
                    If vresult(i).ToString.Trim <> "" Then aList.Add(vresult(i).ToString())
                Next
            End If


            If aList.Count > 0 Then
                msg = ""
                For Each item As String In aList
                    msg = msg & item & msgSpacer
                Next
                MsgBox(msg, MsgBoxStyle.Exclamation, "Error(s)")
            Else
                msg = "Rollback to " & selectedVersionToRollbackTo & " has been completed!"
                MsgBox(msg, MsgBoxStyle.Information, "Rollback")
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Closing raises FormClosing, which disposes the web service client.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
