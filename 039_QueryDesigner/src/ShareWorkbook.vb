' A dialog for choosing which users an object, identified by m_ObjectId and owned by m_Owner, is
' shared with. On load it pings the web service, then fills the left list (alUsers) with every
' user except the owner and the right list (slUsers) with the users it is already shared with. The
' move buttons and double-clicks copy names between the two lists. OK sends the whole right-hand
' list to SetShareForUsers and closes the form only when no error row comes back. Each web call
' builds its own service object from the stored URL and the global timeout.
Option Strict On

Imports NorteVo

Public Class ShareWorkbook
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts False and is reset to False by Cancel; it becomes True only after OK's save returns
    ''' no error message.
    ''' </summary>
    Private m_Status As Boolean
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Taken from the ping reply during load.
    ''' </summary>
    Private m_AppSeparator As String
    Private m_ObjectId As Integer
    ''' <summary>
    ''' Passed to both share calls, and compared trimmed and upper-cased to keep the owner out of
    ''' the available list.
    ''' </summary>
    Private m_Owner As String

    Public Sub New(ByVal WebServiceURL As String, ByVal ObjectId As Integer, ByVal Owner As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_Status = False
        m_ObjectId = ObjectId
        m_Owner = Owner
    End Sub

    Private Sub ShareWorkbook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim xmlSacramento As String = ""
        Dim tables As Integer = 0
        Dim dr As DataRow
        Dim sUserName As String = ""
        Dim sErrMsg As String = ""

        Try
            Cursor = Cursors.WaitCursor
            Dim sac As New LanreVex.LanreVexWebServices
            sac.Url = m_WebServiceURL
            sac.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            ' Ping runs first; if its parser reports ERRORS, the form closes and returns before
            ' any user list is requested.
            xmlSacramento = sac.Ping(NorteVo.Globals.GenCert("Ping"))
            Dim prsPing As New NorteVo.Parsers.Ping(xmlSacramento)
            If prsPing.ReturnType = Parsers.ReturnTypes.ERRORS Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", Nothing, bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                Call Me.Close()
                Exit Sub
            End If
            ' Only reached when the ping did not report ERRORS.
            m_AppSeparator = prsPing.AppSeparator

            ' The reply is handled only when it holds exactly one table, and that table's name
            ' picks the branch: USERS fills the list, while ERRORS and EMPTYDATASET show a message
            ' and close the form.
            ds = sac.GetUsers(NorteVo.Globals.GenCert("GetUsers"))

            If Not ds Is Nothing Then
                'If we have a user table then get them into the list box
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "USERS" Then
                        For Each dr In ds.Tables(0).Rows
                            sUserName = ""
                            ' A DBNull name stays empty and is skipped by the test below.
                            If Not IsDBNull(dr("USER_NAME")) Then sUserName = CStr(dr("USER_NAME"))
                            ' Example: owner " abc" and row "ABC " both become "ABC", so the row
                            ' is skipped, as are blank names.
                            If Not sUserName Is Nothing AndAlso sUserName.Trim <> "" AndAlso sUserName.Trim.ToUpper <> m_Owner.Trim.ToUpper Then
                                alUsers.Items.Add(sUserName)
                            End If
                        Next
                    End If

                    ' The error text is the first cell of the first row. Close sits in Finally, so
                    ' the form closes even when that text is blank or reading it fails. Close does
                    ' not leave this method, so the shared-users request below still runs.
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                sErrMsg = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                                    sErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                                    If Not sErrMsg Is Nothing AndAlso sErrMsg.Trim() <> "" Then
                                        Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(sErrMsg, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Cursor = Cursors.Default
                        Finally
                            Cursor = Cursors.Default
                            Call Me.Close()
                        End Try
                    End If

                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Call Me.Close()
                    End If

                End If
            End If

            ' Same single-table, name-based dispatch as the user list. Its rows go to the
            ' right-hand list as they are, with no filter against the owner or the available list.
            ds = sac.GetOlapReportSharedWithUsers(m_ObjectId, m_Owner, NorteVo.Globals.GenCert("GetOlapReportSharedWithUsers"))

            If Not ds Is Nothing Then
                'If we have a shared users table then get them into the list box
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "OLAPREPORTSHAREDWITHUSERS" Then
                        For Each dr In ds.Tables(0).Rows
                            sUserName = ""
                            If Not IsDBNull(dr("SHARE_WITH")) Then sUserName = CStr(dr("SHARE_WITH"))
                            If Not sUserName Is Nothing AndAlso sUserName.Trim <> "" Then
                                slUsers.Items.Add(sUserName)
                            End If
                        Next
                    End If

                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                sErrMsg = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                                    sErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                                    If Not sErrMsg Is Nothing AndAlso sErrMsg.Trim() <> "" Then
                                        Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(sErrMsg, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        Finally
                            Cursor = Cursors.Default
                            Call Me.Close()
                        End Try
                    End If

                End If
            End If
        Catch ex As System.Exception
            Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub alUsers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles alUsers.DoubleClick
        btnSelectOneR_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Each selected available name is copied at most once, because IndexOf skips names already on
    ''' the right. Afterwards the last right-hand item is selected.
    ''' </summary>
    Private Sub btnSelectOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneR.Click
        Dim i As Integer
        Dim ind As Integer
        Dim user As String

        For i = 0 To alUsers.SelectedIndices.Count - 1
            user = CStr(alUsers.Items(alUsers.SelectedIndices(i)))
            ind = slUsers.Items.IndexOf(user)
            If ind = -1 Then
                slUsers.Items.Add(user)
            End If
        Next

        slUsers.SelectedIndex = slUsers.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Clears first, so the right list becomes an exact copy of the available list. Previously
    ''' shared names that are not in alUsers are dropped.
    ''' </summary>
    Private Sub btnSelectAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllR.Click
        Dim i As Integer

        slUsers.Items.Clear()

        For i = 0 To alUsers.Items.Count - 1
            slUsers.Items.Add(alUsers.Items(i))
        Next
    End Sub

    Private Sub slUsers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles slUsers.DoubleClick
        btnRemoveOneR_Click(sender, e)
    End Sub

    Private Sub btnRemoveOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneR.Click
        Dim i As Integer
        Dim rmv() As String

        If slUsers.SelectedIndex >= 0 Then
            ' The names are copied before any removal because removing items changes the
            ' selection. ReDim(n) makes n+1 slots, one more than needed.
            ReDim rmv(slUsers.SelectedIndices.Count)

            For i = 0 To slUsers.SelectedIndices.Count - 1
                rmv(i) = CStr(slUsers.Items(slUsers.SelectedIndices(i)))
            Next

            ' VB evaluates the For bound once, so this runs the original selection count even as
            ' removals shift the selection.
            For i = 0 To slUsers.SelectedIndices.Count - 1
                ' Remove matches by value and takes out the first equal entry.
                slUsers.Items.Remove(rmv(i))
            Next
            If slUsers.Items.Count > 0 Then
                slUsers.SelectedIndex = slUsers.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub btnRemoveAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllR.Click
        slUsers.Items.Clear()
        If slUsers.Items.Count > 0 Then
            slUsers.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Sends the full right-hand list as the new share list. An error row keeps the dialog open so
    ''' the user can try again; otherwise m_Status becomes True and the form closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ds As DataSet
        Dim xmlSacramento As String = ""
        Dim sErrMsg As String = ""
        Dim bHasErrors As Boolean = False
        Dim i As Integer
        Dim objUserNames() As Object
        Dim sUserName As String = ""

        Try
            Cursor = Cursors.WaitCursor
            Dim sac As New LanreVex.LanreVexWebServices
            sac.Url = m_WebServiceURL
            sac.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
            ' An empty right list gives ReDim(-1), a zero-length array, so an empty share list is
            ' sent.
            ReDim objUserNames(slUsers.Items.Count - 1)

            i = 0
            For Each sUserName In slUsers.Items
                objUserNames(i) = sUserName
                i = i + 1
            Next

            ds = sac.SetShareForUsers(m_ObjectId, m_Owner, objUserNames, NorteVo.Globals.GenCert("SetShareForUsers"))
            ' Only an ERRORS first table counts as failure; any other first-table name is treated
            ' as success.
            If ds.Tables(0).TableName = "ERRORS" Then
                Try
                    If ds.Tables(0).Rows.Count > 0 Then
                        sErrMsg = ""
                        If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                            sErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                            If Not sErrMsg Is Nothing AndAlso sErrMsg.Trim() <> "" Then
                                Cursor = Cursors.Default
                                ' The flag is set only when the error text is non-blank, or when
                                ' reading it throws. A blank error cell still counts as success.
                                bHasErrors = True
                                NorteVo.Globals.bsMessageBox(sErrMsg, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Cursor = Cursors.Default
                    bHasErrors = True
                    NorteVo.Globals.bsMessageBox(ex.Message, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
                Finally
                    Cursor = Cursors.Default
                End Try
            End If
            ' The service object is disposed before the result decides whether the dialog closes.
            If Not sac Is Nothing Then
                sac.Dispose()
                sac = Nothing
            End If

            If bHasErrors Then
                Exit Sub
            End If

            ' Reached only when no error was flagged.
            m_Status = True
            Call Me.Close()
        Catch ex As System.Exception
            ' An exception leaves m_Status unchanged and the dialog open.
            NorteVo.Globals.bsMessageBox(ex.Message, Nothing, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing by Cancel always records a not-saved result, whatever an earlier attempt did.
        m_Status = False
        Call Me.Close()
    End Sub
End Class
