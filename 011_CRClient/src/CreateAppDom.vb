' Shows the application domains held on a server and lets the user add one, change an existing
' one's server directory, or delete one. Each action builds a CRProcessCommand, sends it through
' m_SendAndWait and returns at once. Replies come back later through the ServerResponse callback,
' which dispatches on the command name. Because of that round trip, m_Modes records the pending
' action so that ProcessAppDomainList knows whether to select a newly added name, clear an edit,
' or show the delete notice. Loading the form requests the first list, and closing it unhooks the
' helper's events.
Imports PelreTo
Imports PelreTo.PririRia
Imports XDoc.CRDocument
Imports System.ComponentModel
Imports CRAdmin.CRAdmin

Public Class CreateAppDom
    Inherits System.Windows.Forms.Form

#Region "  Enumerations  "
    ''' <summary>
    ''' Which user action is waiting on the server. None means idle, and the list and field handlers
    ''' use it to decide whether to prompt or reset.
    ''' </summary>
    Enum Modes
        Add
        Edit
        Delete
        None
    End Enum
#End Region
#Region "  Private Variables  "
    Private m_SendAndWait As CRSendAndWait
    ''' <summary>
    ''' Set by the Add, path, and Delete handlers. Cleared when the refreshed list arrives, or when
    ''' the user declines to apply changes.
    ''' </summary>
    Private m_Modes As Modes
    Private HelpPath As String
    ''' <summary>
    ''' Made lazily on the first Help click and reused after that.
    ''' </summary>
    Private m_HelpForm As Form
#End Region
#Region "  Form Load & Context  "
    Private Sub CreateAppDom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces a trailing backslash so the help file name can be appended directly.
        HelpPath = AppDomain.CurrentDomain.BaseDirectory
        If Not HelpPath(HelpPath.Length - 1) = "\" Then
            HelpPath += "\"
        End If

        Me.HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"

        m_Modes = Modes.None
        ' ServerResponse receives each reply, and ServerTimeout runs when no reply arrives within
        ' ServerWaitTime.
        m_SendAndWait = New CRSendAndWait(MyConnection, ServerWaitTime, AddressOf ServerResponse, AddressOf ServerTimeout)
        ' The reply to this request comes back as ADMIN_PROCESSAPPDOMAINLIST and fills the list
        ' box.
        Dim m_CommOut As New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Execute)
        m_CommOut.ObjectToProcess = Nothing
        m_SendAndWait.Send(m_CommOut)
        ' The wait cursor stays on until a reply, a server error, or a timeout resets it.
        Me.Cursor = Cursors.WaitCursor
        ' This is removed again in CreateAppDom_Closing before the helper is released.
        AddHandler Me.m_SendAndWait.ServerClosed, AddressOf Me.ServerConnectionClosed
    End Sub

    ''' <summary>
    ''' Raised by the helper when the connection drops. It marks the shared ValidConnection flag
    ''' false.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        Me.Cursor = Cursors.Default
        MsgBox("Server Connection Closed!")
        ValidConnection = False
    End Sub

#End Region
#Region "  Rebuild Trees  "
    ''' <summary>
    ''' Sends the same request as form load. It runs after a PROCESSDIRECTORYINFO reply so the list
    ''' and fields show the server's current state.
    ''' </summary>
    Private Sub Rebuild()
        Dim m_CommOut As CRProcessCommand
        '  Request an updated AppDomain List from the system
        m_CommOut = New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Execute)
        m_CommOut.ObjectToProcess = Nothing
        m_SendAndWait.Send(m_CommOut)
        Me.Cursor = Cursors.WaitCursor
    End Sub
#End Region

    Private Sub cmdGetPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetPath.Click
        ' A domain being added has no files yet, so no warning is needed. For an existing domain,
        ' confirming switches to Edit so that Apply sends ADMIN_EDITAPPDOMAIN.
        If m_Modes <> Modes.Add Then
            Dim msg As String, cr As String
            cr = vbCrLf
            msg &= "Warning! Changing the Application Domain's "
            msg &= "directory location DOES NOT physically move "
            msg &= "the associated server files.  This feature "
            msg &= "should only be used when it is necessary to "
            msg &= "move an Application Domain's server-side directory "
            msg &= "structure to another location. "
            msg &= "If this is the case, you should first move "
            msg &= "the directory structure and all associated files manually, "
            msg &= "then change the directory to the new location. "
            msg &= "It is best to stop the server process while the "
            msg &= "movement is taking place..." & cr & cr
            msg &= "Do you want to continue?"

            If MsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Warning!") = MsgBoxResult.No Then
                Exit Sub
            End If
            m_Modes = Modes.Edit
        End If
        Dim m_SFD As ServerFileDialog
        m_SFD = New ServerFileDialog(MyConnection)
        m_SFD.ShowFiles = False
        m_SFD.ShowDialog()
        ' The dialog reports cancellation through the literal text "CANCEL" in SelectedPath, so
        ' only a real choice changes the path box.
        If m_SFD.SelectedPath <> "CANCEL" Then
            If Not m_SFD.SelectedPath(m_SFD.SelectedPath.Length - 1) = "\" Then
                m_SFD.SelectedPath &= "\"
            End If
            Me.txtServerPath.Text = m_SFD.SelectedPath
        End If
        m_SFD = Nothing
    End Sub

#Region "  Data Processing  "
    Public Sub ServerResponse(ByVal obj As Object)
        If TypeOf (obj) Is CRProcessCommand Then
            Dim CmdIn As CRProcessCommand = CType(obj, CRProcessCommand)

            ' Dispatches on the reply's command string. Any command not listed here is shown to
            ' the user as unexpected.
            Select Case CmdIn.Command

                Case "ADMIN_PROCESSAPPDOMAINLIST"
                    ProcessAppDomainList(CmdIn.ObjectToProcess)
                Case "PROCESSSERVERERROR"
                    Me.Cursor = Cursors.Default
                    ' Only Delete is cleared on error, so a later list refresh won't show the
                    ' delete notice. Add or Edit stays set, so the user can correct the fields and
                    ' apply again.
                    If m_Modes = Modes.Delete Then m_Modes = Modes.None
                    Call Globals.BuildServerErrorMessage(CmdIn.ObjectToProcess)
                Case "PROCESSDIRECTORYINFO"
                    Me.Cursor = Cursors.Default
                    Call Rebuild()
                Case Else
                    MsgBox("Unexpected return: " & CmdIn.Command)
            End Select

        End If
    End Sub

    Sub ServerTimeout()
        Me.Cursor = Cursors.Default
        MsgBox("Timed out waiting for Server")
        ' Re-arms the helper so later sends still work. m_Modes is left as it was.
        m_SendAndWait.Reset(MyConnection, ServerWaitTime)
    End Sub

    Private Sub ProcessAppDomainList(ByVal obj As Object)
        ' Any payload that is not a CRApplicationDomain array is ignored.
        If TypeOf (obj) Is CRApplicationDomain() Then
            Me.Cursor = Cursors.Default
            ' Edit is finished once a fresh list arrives. Add and Delete are handled after the
            ' list is redrawn.
            If m_Modes = Modes.Edit Then
                m_Modes = Modes.None
            End If

            Dim m_ApplicationDomains() As CRApplicationDomain = CType(obj, CRApplicationDomain())
            If m_ApplicationDomains Is Nothing Then
                MsgBox("Unable to read AppDomains (Nothing), try re-connecting to the server", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If
            ' Keeps the array in the shared AppDomains field, which LoadDataFromListSelection
            ' searches by name.
            AppDomains = m_ApplicationDomains
            Dim ad As CRApplicationDomain
            ' Clearing also drops any "<New>" placeholder that cmdAdd_Click added.
            Me.lstAppDomains.Items.Clear()
            For Each ad In AppDomains
                Me.lstAppDomains.Items.Add(ad.m_ApplicationDomainName)
            Next
            If m_Modes = Modes.Add Then
                ' The mode is reset before SelectedIndex changes. Changing the selection raises
                ' SelectedIndexChanged, and that handler would otherwise ask to apply changes
                ' again.
                m_Modes = Modes.None
                Me.lstAppDomains.SelectedIndex = Me.lstAppDomains.FindStringExact(Me.txtApplicationDomainName.Text)
                Me.txtApplicationDomainName.ReadOnly = True
            Else
                ' Selects the first domain. Delete mode does not trigger the apply prompt, because
                ' the handler only checks for Add and Edit.
                Me.lstAppDomains.SelectedIndex = 0
            End If
            ' Called explicitly because setting SelectedIndex to its current value raises no
            ' event.
            LoadDataFromListSelection()
            Me.Cursor = Cursors.Default
            ' The notice follows the refreshed list, so the user sees the domain gone before being
            ' told the files remain.
            If m_Modes = Modes.Delete Then
                m_Modes = Modes.None
                Dim msg As String
                msg &= "For safety reasons, the physical files were not removed "
                msg &= "from the hard drive. You may remove them now. "
                MsgBox(msg, MsgBoxStyle.Information, "Information")
            End If
        End If
    End Sub
#End Region
#Region "  Add"
    ''' <summary>
    ''' Starts an add by clearing the fields and putting a "&lt;New&gt;" placeholder into the list.
    ''' Apply must then validate and send the name.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Me.txtApplicationDomainName.ReadOnly = False
        Me.txtApplicationDomainName.Text = "<New>"
        Me.txtApplicationDomainName.SelectAll()
        Me.txtVersion.Text = ""
        Me.txtCreatedBy.Text = ""
        Me.txtCreatedOn.Text = ""
        ' Adding the item does not change the selection, so the placeholder only appears at the
        ' end of the list.
        Me.lstAppDomains.Items.Add("<New>")
        m_Modes = Modes.Add
        Me.txtApplicationDomainName.Focus()
    End Sub
#End Region
#Region "  Apply Changes  "
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Dim m_AppDomain As CRApplicationDomain
        Dim m_CommOut As CRProcessCommand
        ' Applies to both add and edit, and the check ignores case. For example, "MyJobsApp" is
        ' rejected.
        If InStr(Me.txtApplicationDomainName.Text.ToUpper, "JOBS") > 0 Then
            MsgBox("You cannot have the keyword ""Jobs"" in your Application Domain Name", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        '  Edit Existing AppDomain
        If m_Modes = Modes.Edit Then
            m_AppDomain = New CRApplicationDomain
            m_CommOut = New CRProcessCommand("ADMIN_EDITAPPDOMAIN", CRProcessCommand.CRCommandState.Execute)

            m_AppDomain.m_ApplicationDomainName = Trim(Me.txtApplicationDomainName.Text)
            m_AppDomain.m_FilePath = Me.txtServerPath.Text
            m_AppDomain.m_CreatedOn = Now()
            m_AppDomain.m_UserWhoCreated = CurrentUsername
            m_CommOut.ObjectToProcess = m_AppDomain
            m_SendAndWait.Send(m_CommOut)
            Me.Cursor = Cursors.WaitCursor
        End If
        '  Add New AppDomain
        If m_Modes = Modes.Add Then
            ' An empty name is invalid, and so is any character that is not a letter or digit. For
            ' example, "App 1" fails on the space, and the untouched "<New>" fails on its angle
            ' brackets.
            Dim invalid As Boolean = (Me.txtApplicationDomainName.Text.Length() = 0)
            Dim n As Short
            For n = 0 To Me.txtApplicationDomainName.Text.Length() - 1
                If Not Char.IsLetterOrDigit(Me.txtApplicationDomainName.Text.Chars(n)) Then
                    invalid = True
                End If
            Next
            If invalid Then
                MsgBox("Application Domain Name must consist of only letters and numbers, but no spaces or special characters", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If

            m_AppDomain = New CRApplicationDomain
            m_CommOut = New CRProcessCommand("ADMIN_ADDAPPDOMAIN", CRProcessCommand.CRCommandState.Execute)

            m_AppDomain.m_ApplicationDomainName = Trim(Me.txtApplicationDomainName.Text)
            m_AppDomain.m_FilePath = Me.txtServerPath.Text
            m_AppDomain.m_CreatedOn = Now()
            m_AppDomain.m_UserWhoCreated = CurrentUsername
            m_CommOut.ObjectToProcess = m_AppDomain
            m_SendAndWait.Send(m_CommOut)
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub
#End Region
#Region "  Select  "
    Private Sub lstAppDomains_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAppDomains.SelectedIndexChanged
        ' Leaving a pending add or edit asks first. Yes applies the changes directly, and m_Modes
        ' stays set until the reply. No drops the placeholder and returns to idle.
        If m_Modes = Modes.Add Or m_Modes = Modes.Edit Then
            Select Case MsgBox("Would you like to apply your changes?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Error")
                Case MsgBoxResult.Yes
                    cmdApply_Click(Nothing, Nothing)
                Case MsgBoxResult.No
                    Try
                        ' The placeholder may not be present, for example during an edit, and any
                        ' exception from this removal is ignored.
                        Me.lstAppDomains.Items.Remove("<New>")
                    Catch ex As Exception
                        ' do nothing, exception can be ignored
                    Finally
                        m_Modes = Modes.None
                        Me.txtApplicationDomainName.ReadOnly = True
                    End Try
            End Select
        End If
        ' Runs whatever the user answers, so the fields always follow the current selection.
        LoadDataFromListSelection()
    End Sub

    ''' <summary>
    ''' Copies the fields of the domain whose name exactly matches the selected list text. If
    ''' nothing matches, such as for "&lt;New&gt;", the fields keep their current values. A valid
    ''' SelectedIndex is required.
    ''' </summary>
    Private Sub LoadDataFromListSelection()
        Me.Cursor = Cursors.WaitCursor
        Dim ad As CRApplicationDomain
        Dim lad As String = CType(Me.lstAppDomains.Items(Me.lstAppDomains.SelectedIndex), String)
        For Each ad In AppDomains
            If ad.m_ApplicationDomainName = lad Then
                Me.txtApplicationDomainName.Text = ad.m_ApplicationDomainName
                Me.txtServerPath.Text = ad.m_FilePath
                Me.txtVersion.Text = ad.m_Version
                Me.txtCreatedBy.Text = ad.m_UserWhoCreated
                Me.txtCreatedOn.Text = ad.m_CreatedOn
            End If
        Next
        ad = Nothing
        lad = Nothing
        Me.Cursor = Cursors.Default
    End Sub
#End Region
#Region "  Delete  "
    ''' <summary>
    ''' Deleting needs a selected domain. It sends only the name, not a whole domain object as add
    ''' and edit do.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim msg As String, cr As String, AppName As String, m_CommOut As CRProcessCommand
        cr = vbCrLf
        AppName = CType(Me.lstAppDomains.Items(Me.lstAppDomains.SelectedIndex), String)
        ' SharedDomain is protected whatever its case, so "shareddomain" is refused too.
        If AppName.ToUpper = "SHAREDDOMAIN" Then
            MsgBox("Unable to delete the SharedDomain", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        msg = "This will remove all traces of this project within the system and all associated Jobs!" & cr & cr
        msg &= "Are you absolutely sure you want to delete " & Trim(AppName) & "?"
        If MsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Warning!") = MsgBoxResult.No Then Exit Sub
        ' Setting Delete mode makes the next list reply show the note about files left on disk.
        m_Modes = Modes.Delete
        m_CommOut = New CRProcessCommand("ADMIN_DELETEAPPDOMAIN", CRProcessCommand.CRCommandState.Execute)
        m_CommOut.ObjectToProcess = AppName
        m_SendAndWait.Send(m_CommOut)
        Me.Cursor = Cursors.WaitCursor
    End Sub
#End Region

    Private Sub txtServerPath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtServerPath.KeyPress
    End Sub

#Region "  Exit  "
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unhooks the helper's events and drops the reference, so no callback should reach this form
    ''' after it closes.
    ''' </summary>
    Private Sub CreateAppDom_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Cursor = Cursors.Default
        Call Me.m_SendAndWait.UnHookEvents()
        RemoveHandler Me.m_SendAndWait.ServerClosed, AddressOf Me.ServerConnectionClosed
        Me.m_SendAndWait = Nothing
    End Sub
#End Region

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Help is shown against a hidden form, made once. Any failure is caught, so the dialog keeps
            ' running.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = FormBorderStyle.Sizable
            End If
            Help.ShowHelp(m_HelpForm, HelpPath & "VISHelp.chm", HelpNavigator.Topic, "Application_Domains.htm")
        Catch ex As Exception
        End Try


    End Sub
End Class
