' Shows a grid of the editors shared with the current user and lets the user pick one. On load,
' the form builds an empty local table and checks the web-service connection. It then asks the
' service for the shares and copies each returned row into the table. The service may instead
' return an error table, whose first cell is shown as a message. OK or a double-click copies the
' focused row's location, id and name into the Selected properties and sets Status to True before
' closing. Every close runs CleanUp, so callers read Status and the Selected properties after the
' form has closed.
Imports System.IO


Public Class SelectEditorList
    Private m_WebServiceURL As String
    Private m_Timeout As Integer
    Private m_AppSeparator As String

    ''' <summary>
    ''' Set only by the second constructor. CleanUp disposes it on close, even when the caller
    ''' supplied it.
    ''' </summary>
    Private ws As LanreVex.LanreVexWebServices

    ''' <summary>
    ''' Recreated by BuildTable on each LoadGrid and bound to the grid. CleanUp disposes it.
    ''' </summary>
    Private m_EditorsDT As DataTable

    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String

    ''' <summary>
    ''' Stays False unless OK finds a selected row with a location. Cancel, the close box and a
    ''' failed OK all leave it False.
    ''' </summary>
    Private m_Status As Boolean

    Private m_SelectedEditorName As String
    Private m_SelectedEditorPath As String
    Private m_SelectedEditorId As String

    Public Sub New(ByVal WebServiceURL As String,
                   ByVal TimeoutInSeconds As Integer,
                   ByVal AppSeparator As String,
                   ByVal CurrentUserId As Integer,
                   ByVal CurrentUserName As String)

        ' The Finally restores the cursor. Exceptions from InitializeComponent or the assignments
        ' are swallowed, so the form can open with fields left unset.
        Cursor = Cursors.WaitCursor

        Try
            Me.InitializeComponent()

            m_Status = False
            m_WebServiceURL = WebServiceURL
            m_Timeout = TimeoutInSeconds

            ' The timeout has a floor of 60 seconds: 30 becomes 60, while 90 stays 90.
            If m_Timeout < 60 Then
                m_Timeout = 60
            End If

            m_AppSeparator = AppSeparator
            m_CurrentUserId = CurrentUserId
            m_CurrentUserName = CurrentUserName

        Catch ex As Exception

        Finally
            Cursor = Cursors.Default

        End Try


    End Sub

    ''' <summary>
    ''' ByRef only lets this constructor copy the caller's object reference into ws. CleanUp later
    ''' sets ws to Nothing without touching the caller's variable, but it disposes that same shared
    ''' object.
    ''' </summary>
    Public Sub New(ByRef wsPtr As LanreVex.LanreVexWebServices,
                   ByVal WebServiceURL As String,
                   ByVal TimeoutInSeconds As Integer,
                   ByVal AppSeparator As String,
                   ByVal CurrentUserId As Integer,
                   ByVal CurrentUserName As String)

        Cursor = Cursors.WaitCursor

        Try
            Me.InitializeComponent()

            ws = wsPtr


            m_Status = False
            m_WebServiceURL = WebServiceURL
            m_Timeout = TimeoutInSeconds

            If m_Timeout < 60 Then
                m_Timeout = 60
            End If

            m_AppSeparator = AppSeparator
            m_CurrentUserId = CurrentUserId
            m_CurrentUserName = CurrentUserName

        Catch ex As Exception

        Finally
            Cursor = Cursors.Default

        End Try


    End Sub

    Private Sub SelectEditorList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        LoadGrid()

    End Sub

    Private Sub SelectEditorList_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        CleanUp()

    End Sub

    ''' <summary>
    ''' Public and safe to call more than once, because each field is checked for Nothing and then
    ''' cleared. Any exception during disposal is swallowed.
    ''' </summary>
    Public Sub CleanUp()
        Try

            If ws IsNot Nothing Then
                ws.Dispose()
                ws = Nothing
            End If


            If m_EditorsDT IsNot Nothing Then
                m_EditorsDT.Dispose()
                m_EditorsDT = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get

    End Property

    ''' <summary>
    ''' SelectEditor overwrites this and the next two properties when OK succeeds, so a value set by
    ''' a caller is lost after a successful selection.
    ''' </summary>
    Public Property SelectedEditorPath() As String
        Get
            Return m_SelectedEditorPath
        End Get
        Set(value As String)
            m_SelectedEditorPath = value
        End Set
    End Property

    Public Property SelectedEditorId() As String
        Get
            Return m_SelectedEditorId
        End Get
        Set(value As String)
            m_SelectedEditorId = value
        End Set
    End Property

    Public Property SelectedEditorName() As String
        Get
            Return m_SelectedEditorName
        End Get
        Set(value As String)
            m_SelectedEditorName = value
        End Set
    End Property

#Region "Grid"

    ''' <summary>
    ''' Fills m_EditorsDT from the service and binds it to the grid. The Finally binds the table
    ''' even after an early exit or an error, so the grid always shows at least an empty table.
    ''' </summary>
    Private Sub LoadGrid()

        Dim dr As DataRow = Nothing
        Dim ds As DataSet

        Dim Location As String = ""
        Dim EditorId As String = ""
        Dim ErrorMessage As String
        Dim GroupName As String

        Dim newrw As DataRow = Nothing

        Try
            Cursor = Cursors.WaitCursor
            ' Pumps pending messages so the wait cursor appears before the blocking service call.
            Application.DoEvents()

            ' The table is built before the connection check, so a failed check still leaves an
            ' empty, correctly shaped table for the Finally to bind.
            BuildTable()

            If ValidateWebServices() = False Then
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' Shares are looked up by user name, not by m_CurrentUserId. The second argument comes
            ' from NorteVo.Globals.GenCert for this method's name.
            ds = ws.GetEditorSharesBySharedWith(m_CurrentUserName, NorteVo.Globals.GenCert("GetEditorSharesBySharedWith"))

            If ds IsNot Nothing AndAlso ds.Tables IsNot Nothing Then

                ' Only the first table is read, and its name decides between data and error. A
                ' DataSet with no tables makes Tables(0) throw, and the Catch reports that as a
                ' message.
                If ds.Tables(0).TableName = "EDITORSHARES" Then

                    For Each dr In ds.Tables(0).Rows
                        EditorId = ""
                        newrw = m_EditorsDT.NewRow
                        ' Every row gets the same icon, the first image in GridImages.
                        newrw.Item("IMAGEICON") = GridImages.Images.Item(0)

                        ' EditorId stays "" when the id is null, which turns off the suffix
                        ' trimming below.
                        If IsDBNull(dr("EDITOR_ID")) = False Then
                            newrw.Item("EDITOR_ID") = dr("EDITOR_ID")
                            EditorId = dr("EDITOR_ID").ToString
                        End If


                        If IsDBNull(dr("LOCATION")) = False Then
                            Location = CStr(dr("LOCATION"))
                            ' Removes both the folder part and the extension, so only the bare
                            ' file name remains.
                            Location = Path.GetFileNameWithoutExtension(Location)
                            ' The name is the file name without its extension and without "_" plus
                            ' the id, so "Sales_42.edt" with id 42 gives "Sales". With an empty id
                            ' the name is kept whole.
                            If EditorId <> "" AndAlso Location.EndsWith("_" & EditorId) Then
                                Location = Location.Substring(0, Location.Length - ("_" & EditorId).Length)
                            End If
                            newrw.Item("EDITOR_NAME") = Location
                        End If

                        ' The full, untrimmed location is kept, because SelectEditor returns it as
                        ' the editor path.
                        If IsDBNull(dr("LOCATION")) = False Then
                            newrw.Item("LOCATION") = dr("LOCATION")
                        End If

                        If IsDBNull(dr("DESCRIPTION")) = False Then
                            newrw.Item("DESCRIPTION") = dr("DESCRIPTION")
                        End If

                        ' Null, empty or whitespace-only group names all become "Default", so "  "
                        ' is shown in the Default group.
                        If IsDBNull(dr("GROUP_NAME")) = False Then
                            GroupName = CStr(dr("GROUP_NAME"))
                            If GroupName Is Nothing Then GroupName = ""
                            If GroupName.Trim = "" Then GroupName = "Default"
                            newrw.Item("GROUP_NAME") = GroupName
                        Else
                            newrw.Item("GROUP_NAME") = "Default"
                        End If

                        m_EditorsDT.Rows.Add(newrw)
                    Next

                ElseIf ds.Tables(0).TableName = "ERRORS" Then

                    ' Only the first cell of the first error row is read. A null or blank message
                    ' shows nothing, and the grid stays empty.
                    If IsDBNull(ds.Tables(0).Rows.Item(0).Item(0)) = False Then
                        ErrorMessage = CStr(ds.Tables(0).Rows.Item(0).Item(0))
                        If ErrorMessage Is Nothing Then ErrorMessage = ""
                        If ErrorMessage.Trim <> "" Then
                            Cursor = Cursors.Default
                            Call NorteVo.Globals.bsMessageBox(ErrorMessage, , , "Error")
                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally
            Cursor = Cursors.Default
            grd.DataSource = m_EditorsDT
            grd.RefreshDataSource()

        End Try

    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' A double-click follows exactly the same path as OK, including the warning when no location
    ''' is selected.
    ''' </summary>
    Private Sub grd_DoubleClick(sender As Object, e As System.EventArgs) Handles grd.DoubleClick
        btnOK_Click(sender, e)

    End Sub

#End Region

#Region "Button Events"

    ''' <summary>
    ''' Success depends only on LOCATION being present. The id and name may still be Nothing when
    ''' their cells are empty.
    ''' </summary>
    Private Function SelectEditor() As Boolean
        Dim bSuccess As Boolean = False

        Try
            m_SelectedEditorPath = CellText("LOCATION")
            m_SelectedEditorId = CellText("EDITOR_ID")
            m_SelectedEditorName = CellText("EDITOR_NAME")
            If m_SelectedEditorPath IsNot Nothing Then
                bSuccess = True
            Else
                NorteVo.Globals.bsMessageBox("Please select an Editor", , , "Warning")
            End If

        Catch ex As Exception
            bSuccess = False
            Call NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        End Try

        Return bSuccess

    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If SelectEditor() = False Then
            Exit Sub
        End If

        ' Status becomes True only after a successful selection. Close then raises FormClosing,
        ' which runs CleanUp.
        m_Status = True

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        m_Status = False

        Me.Close()

    End Sub

#End Region

#Region "Helper Functions"



    Private Sub BuildTable()
        Dim col As DataColumn

        m_EditorsDT = Nothing

        m_EditorsDT = New DataTable

        col = New DataColumn("IMAGEICON", GetType(System.Drawing.Image))
        m_EditorsDT.Columns.Add(col)

        ' Because this column is typed Int32, the service's EDITOR_ID value is converted when it
        ' is assigned. A value that cannot convert throws, and LoadGrid's Catch reports it.
        col = New DataColumn("EDITOR_ID", GetType(System.Int32))
        m_EditorsDT.Columns.Add(col)

        col = New DataColumn("EDITOR_NAME", GetType(System.String))
        m_EditorsDT.Columns.Add(col)

        col = New DataColumn("DESCRIPTION", GetType(System.String))
        m_EditorsDT.Columns.Add(col)

        col = New DataColumn("LOCATION", GetType(System.String))
        m_EditorsDT.Columns.Add(col)

        col = New DataColumn("GROUP_NAME", GetType(System.String))
        m_EditorsDT.Columns.Add(col)

    End Sub

    Private Function CellText(ByVal FieldName As String) As String
        ' Reads the focused row's cell and returns Nothing for a missing or DBNull value. A
        ' present value is returned as its ToString, so an id of 42 becomes "42".
        Dim v As Object = GridView1.GetRowCellValue(GridView1.FocusedRowHandle, FieldName)
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        Return v.ToString
    End Function

    Private Function ValidateWebServices() As Boolean
        ' Passes the shared ws object, URL and minimum-enforced timeout to the global connection
        ' check. A False result makes LoadGrid stop before calling the service.
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)


    End Function

#End Region

End Class
