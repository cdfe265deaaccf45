''' <summary>
''' A dialog that lets the user choose which profiles belong to one performance book. On load it
''' makes two web-service calls: one fills the left list, alProfiles, and a name-to-id map with
''' every profile; the other fills the right list, slProfiles, with the book's current profiles. The
''' move buttons edit only slProfiles by name. OK maps those names back to ids through the map,
''' sends them to the service and closes with Status True only when no error was reported. Cancel
''' closes with Status False.
''' </summary>
Public Class PerformanceBookFilters

    Private m_WebServiceURL As String
    Private m_CurUserId As Integer
    Private m_AppSeparator As String
    ''' <summary>
    ''' Maps profile name to profile id. It is filled in LoadFormData and read in btnOK_Click to
    ''' turn the names in slProfiles back into ids.
    ''' </summary>
    Private m_AvailableProfiles As Hashtable
    ''' <summary>
    ''' Becomes True only after a save with no reported error, so a caller can tell a save from
    ''' Cancel or from closing the window.
    ''' </summary>
    Private m_Status As Boolean
    Private m_PerfBookId As Integer
    ''' <summary>
    ''' Holds the DataSet returned by the last SetPerformanceBookProfiles call. It stays Nothing
    ''' until OK has reached the service.
    ''' </summary>
    Private m_SelectedProfiles As DataSet

    ''' <summary>
    ''' Only stores the arguments; no service call happens until the form's Load event.
    ''' </summary>
    Public Sub New(ByVal PerformanceBookId As Integer, ByVal WebServiceURL As String, ByVal CurrentUserId As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        m_CurUserId = CurrentUserId
        m_PerfBookId = PerformanceBookId
        m_AvailableProfiles = Nothing
        m_Status = False
    End Sub

    Private Sub PerformanceBookFilters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadFormData()
    End Sub

    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get
        Set(ByVal value As Integer)
            m_CurUserId = value
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Nothing until OK has been pressed; after an error it may hold the service's ERRORS table
    ''' rather than profile data.
    ''' </summary>
    Public ReadOnly Property SelectedProfiles() As DataSet
        Get
            Return m_SelectedProfiles
        End Get
    End Property

    ''' <summary>
    ''' Shows a service error in a message box instead of throwing it. The form then still opens,
    ''' but OK may be disabled.
    ''' </summary>
    Private Sub LoadFormData()
        Dim wsQueryDesigner As LanreVex.LanreVexWebServices = Nothing
        Dim dataRow As DataRow
        Dim dsInfo As DataSet
        Dim statusMsg As String = ""
        Dim noError As Boolean = True

        Try
            'instantiating our webservice object.
            wsQueryDesigner = New LanreVex.LanreVexWebServices
            'make WebService point to correct url.
            wsQueryDesigner.Url = m_WebServiceURL
            wsQueryDesigner.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            ' A new map is built on each load, so ids from an earlier load never mix with this
            ' one.
            m_AvailableProfiles = New Hashtable

            dsInfo = wsQueryDesigner.GetProfiles(NorteVo.Globals.GenCert("GetProfiles"))
            If Not (dsInfo Is Nothing) Then
                If Not (dsInfo.Tables("PROFILES") Is Nothing) Then
                    alProfiles.Items.Clear()

                    For Each dataRow In dsInfo.Tables("PROFILES").Rows
                        If Not (IsDBNull(dataRow.Item("PROFILE_NAME"))) Then
                            alProfiles.Items.Add(dataRow.Item("PROFILE_NAME"))
                            ' Hashtable.Add throws on a duplicate name. Swallowing that keeps the
                            ' first id for that name, while the name still appears again in the
                            ' list.
                            Try
                                m_AvailableProfiles.Add(dataRow.Item("PROFILE_NAME"), dataRow.Item("PROFILE_ID"))
                            Catch ex As Exception
                            End Try
                        End If
                    Next

                ElseIf Not (dsInfo.Tables("ERRORS") Is Nothing) Then
                    'show errors.
                    statusMsg = ""
                    ' Joins the messages with CR LF, so the rows "A" and "B" give "A\r\nB\r\n" in
                    ' one message box. Null messages are skipped.
                    For Each dataRow In dsInfo.Tables("ERRORS").Rows
                        If Not (IsDBNull(dataRow.Item("ERRORMESSAGE"))) Then
                            statusMsg = statusMsg + dataRow.Item("ERRORMESSAGE") + Chr(13) + Chr(10)
                        End If
                    Next

                    'show user the errors.
                    If statusMsg.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(statusMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                    End If

                End If
            End If

            ' With no PROFILES table, the name-to-id map is empty and OK could not send any id, so
            ' OK is turned off.
            If dsInfo Is Nothing OrElse dsInfo.Tables("PROFILES") Is Nothing Then
                btnOK.Enabled = False
            End If

            dsInfo = Nothing

            ' The book's own profiles go to slProfiles by name only; their ids are looked up later
            ' from m_AvailableProfiles.
            dsInfo = wsQueryDesigner.GetProfilesForPerformanceBook(m_PerfBookId, NorteVo.Globals.GenCert("GetProfilesForPerformanceBook"))
            If Not (dsInfo Is Nothing) Then
                If Not (dsInfo.Tables("PROFILES") Is Nothing) Then
                    slProfiles.Items.Clear()

                    For Each dataRow In dsInfo.Tables("PROFILES").Rows
                        If Not (IsDBNull(dataRow.Item("PROFILE_NAME"))) Then
                            slProfiles.Items.Add(dataRow.Item("PROFILE_NAME"))
                        End If
                    Next

                ElseIf Not (dsInfo.Tables("ERRORS") Is Nothing) Then
                    'show errors.
                    statusMsg = ""
                    For Each dataRow In dsInfo.Tables("ERRORS").Rows
                        If Not (IsDBNull(dataRow.Item("ERRORMESSAGE"))) Then
                            statusMsg = statusMsg + dataRow.Item("ERRORMESSAGE") + Chr(13) + Chr(10)
                        End If
                    Next

                    'show user the errors.
                    If statusMsg.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(statusMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                    End If

                End If
            End If

        Catch ex As Exception
            ' Any exception in either call leaves the map possibly incomplete, so OK is turned off
            ' here too.
            btnOK.Enabled = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' noError is set True whenever an error message was shown. That flag keeps the dialog open so
    ''' the user can retry or cancel.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim wsQueryDesigner As LanreVex.LanreVexWebServices = Nothing
        Dim i As Integer = 0
        Dim strProfile As String = ""
        Dim intProfile As Integer = 0
        Dim statusMsg As String = ""
        Dim noError As Boolean = False

        Try
            'instantiating our webservice object.
            wsQueryDesigner = New LanreVex.LanreVexWebServices
            'make WebService point to correct url.
            wsQueryDesigner.Url = m_WebServiceURL
            wsQueryDesigner.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            ' The array has one slot for each name in slProfiles; the service receives the ids as
            ' Objects.
            Dim myProfiles(slProfiles.Items.Count - 1) As Object

            i = 0
            ' Names that are not in the map do not advance i, so they add no id.
            For Each strProfile In slProfiles.Items
                If Not (m_AvailableProfiles(strProfile) Is Nothing) Then
                    intProfile = m_AvailableProfiles(strProfile)
                    myProfiles(i) = intProfile
                    i = i + 1
                End If
            Next

            m_SelectedProfiles = wsQueryDesigner.SetPerformanceBookProfiles(m_PerfBookId, myProfiles, NorteVo.Globals.GenCert("SetPerformanceBookProfiles"))


            ' The service reports failure as a first table named ERRORS. Only the first cell of
            ' its first row is shown.
            If (m_SelectedProfiles.Tables(0).TableName = "ERRORS") Then
                Try
                    If m_SelectedProfiles.Tables(0).Rows.Count > 0 Then
                        statusMsg = ""
                        If Not (IsDBNull(m_SelectedProfiles.Tables(0).Rows(0).Item(0))) Then
                            statusMsg = m_SelectedProfiles.Tables(0).Rows(0).Item(0)
                            If Not (statusMsg Is Nothing) AndAlso statusMsg.Trim <> "" Then
                                ' Puts the cursor back before the modal message box, so the user
                                ' does not see a busy cursor while reading it.
                                Me.Cursor = Cursors.Default
                                noError = True
                                NorteVo.Globals.bsMessageBox(statusMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    noError = True
                    NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                Finally
                    Me.Cursor = Cursors.Default
                End Try
            End If

        Catch ex As Exception
            noError = True
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        ' The proxy is disposed on both the success path and the error path before the form
        ' decides whether to close.
        If Not (wsQueryDesigner Is Nothing) Then
            wsQueryDesigner.Dispose()
            wsQueryDesigner = Nothing
        End If
        ' Closing sets Status True only when no error was shown; otherwise the form stays open
        ' with the user's selection kept.
        If noError Then
            Return
        Else
            m_Status = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Discards the list edits; nothing is sent to the service.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every highlighted name from the left list to the right one, in the order of the
    ''' selected indices.
    ''' </summary>
    Private Sub btnSelectOneP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneP.Click
        Dim i As Integer
        Dim indx As Integer = 0
        Dim strName As String

        Do While (indx < (alProfiles.SelectedIndices.Count))
            strName = alProfiles.Items(alProfiles.SelectedIndices.Item(indx))
            i = slProfiles.Items.IndexOf(strName)
            ' Adds the name only when IndexOf returned -1. If "A" is already present and "A" and
            ' "B" are highlighted, only "B" is appended.
            If Not i <> -1 Then slProfiles.Items.Add(strName)
            indx += 1
        Loop

        ' Highlights the last entry. On an empty list this sets -1, which clears the selection.
        slProfiles.SelectedIndex = slProfiles.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Clearing first keeps duplicates out; the right list becomes an exact copy of the left.
    ''' </summary>
    Private Sub btnSelectAllP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllP.Click
        Dim i As Integer

        slProfiles.Items.Clear()

        For i = 0 To alProfiles.Items.Count - 1 Step 1
            slProfiles.Items.Add(alProfiles.Items(i))
        Next i
    End Sub

    ''' <summary>
    ''' Works by name, not by index, because removing an item shifts the indices of the items after
    ''' it.
    ''' </summary>
    Private Sub btnRemoveOneP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneP.Click
        Dim names() As String
        Dim i As Integer
        If slProfiles.SelectedIndex >= 0 Then
            ReDim names(slProfiles.SelectedIndices.Count)
            For i = 0 To slProfiles.SelectedIndices.Count - 1 Step 1
                ' All selected names are read before any removal, while the selected indices still
                ' point at the right items.
                names(i) = slProfiles.Items(slProfiles.SelectedIndices.Item(i))
            Next i
            For i = 0 To slProfiles.SelectedIndices.Count - 1 Step 1
                slProfiles.Items.Remove(names(i))
            Next i
            ' Highlights the new last item so the user can keep removing without clicking.
            If slProfiles.Items.Count > 0 Then
                slProfiles.SelectedIndex = slProfiles.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the right list. Pressing OK then sends an id array with no elements.
    ''' </summary>
    Private Sub btnRemoveAllP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllP.Click
        slProfiles.Items.Clear()
    End Sub
End Class
