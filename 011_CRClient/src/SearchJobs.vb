' Searches job files inside one application domain on the server and shows the matches in a grid.
' On load, a modal send-and-wait dialog asks the server for the domain list. The full array is
' kept, but the combo box shows only the domains the user's roles allow designing in. A search
' turns the selected domain into a folder path, sends the text and option flags, and binds the
' returned DataTable to the grid. Printing and Excel export work on whatever the grid holds. Both
' requests use the connection given to the constructor, and a search depends on the domain array
' filled at load.
Imports CRUsersRoles.CRAdmin
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports Infragistics.Win.UltraWinGrid

Public Class SearchJobs
    ''' <summary>
    ''' Read by SetEditable: False makes every band-0 cell activate-only and blocks adding and
    ''' deleting rows; True allows all three.
    ''' </summary>
    Private m_Editable As Boolean
    Private ptrConn As SmartConnection
    ''' <summary>
    ''' Holds every domain the server returned, including ones hidden from the combo box, because
    ''' the search needs the file path of the selected entry. It stays Nothing if the list request
    ''' fails, times out or returns another type.
    ''' </summary>
    Private AppDomains() As CRApplicationDomain
    ''' <summary>
    ''' Handed to CRSecurityCheck to decide which domains appear in the combo box.
    ''' </summary>
    Private m_UserRoles As Collections.ArrayList


    ''' <summary>
    ''' Only stores the connection and roles; no server request is made until the Load event.
    ''' </summary>
    Public Sub New(ByVal conn As SmartConnection, ByVal UserRoles As Collections.ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ptrConn = conn
        m_UserRoles = UserRoles
    End Sub

    Private Sub SearchJobs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form always opens read-only, then blocks in the modal request below until the domain
        ' list arrives or the wait ends.
        m_Editable = False

        RefreshAppDomainsList()
    End Sub

    ''' <summary>
    ''' Sends ADMIN_REQUESTAPPDOMAINLIST with no payload and waits, with the value 30, for an
    ''' ADMIN_PROCESSAPPDOMAINLIST reply. The dialog sends on show and returns when that reply
    ''' arrives or it times out.
    ''' </summary>
    Private Sub RefreshAppDomainsList()
        Dim frm As CRSendAndWaitForm = Nothing
        Dim ptrCmd As CRProcessCommand
        Try

            frm = New CRSendAndWaitForm(ptrConn, 30)

            ptrCmd = New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Unhandled)
            ptrCmd.ObjectToProcess = Nothing

            frm.SendObject = ptrCmd
            frm.SendOnShowDialog = True

            frm.ExpectedReturnCommand = "ADMIN_PROCESSAPPDOMAINLIST"
            frm.ShowDialog()

            ' A timeout, an empty reply or a non-command reply all leave the combo box empty with
            ' no message. Only exceptions reach the message box.
            If frm.TimedOutFlag = False Then
                If frm.ReturnObject Is Nothing = False Then
                    If TypeOf (frm.ReturnObject) Is CRProcessCommand Then
                        ProcessAppDomainList(CType(frm.ReturnObject, CRProcessCommand).ObjectToProcess)
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            ' Runs on success and on exceptions alike, so the wait form's event hooks on the
            ' shared connection are removed and the form is disposed every time it was created.
            If frm Is Nothing = False Then
                frm.Reset(ptrConn, 30)
                frm.UnHookEvents()
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the cursor even when the payload is not a domain array. Any other payload is ignored
    ''' and leaves AppDomains and the combo box as they were.
    ''' </summary>
    Private Sub ProcessAppDomainList(ByVal obj As Object)
        Dim Security As CRSecurityCheck
        Dim AppDomain As CRApplicationDomain
        Me.Cursor = Cursors.Default
        If TypeOf (obj) Is CRApplicationDomain() Then
            Security = New CRSecurityCheck(m_UserRoles)

            ' The whole array is stored before filtering, so the search lookup can match names
            ' against it.
            AppDomains = CType(obj, CRApplicationDomain())

            Me.cboAppDomains.Items.Clear()

            For Each AppDomain In AppDomains
                ' Only an explicit Yes adds the domain; every other answer leaves it out of the
                ' list.
                If Security.CanUserDesignIn(AppDomain.m_ApplicationDomainName) = CRSecurityCheck.SecurityAnswers.Yes Then Me.cboAppDomains.Items.Add(AppDomain.m_ApplicationDomainName)
            Next

            Security = Nothing

            ' Preselecting the first entry gives the search a selected item; with an empty list
            ' nothing is selected and a search ends in the error message.
            If Me.cboAppDomains.Items.Count > 0 Then
                Me.cboAppDomains.SelectedIndex = 0
            End If

        End If
    End Sub


    ''' <summary>
    ''' Applies m_Editable to every column of band 0 and to the row add/delete rules. Any exception,
    ''' such as when the grid has no layout yet, is swallowed silently.
    ''' </summary>
    Private Sub SetEditable()
        Dim Col As UltraGridColumn

        Try
            Dim ColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            ColEnum = Me.SearchGrid.DisplayLayout.Bands(0).Columns.GetEnumerator()

            While ColEnum.MoveNext()
                Col = ColEnum.Current

                If m_Editable = True Then
                    Col.CellActivation = Activation.AllowEdit
                Else
                    Col.CellActivation = Activation.ActivateOnly
                End If

            End While

            If m_Editable = False Then
                Me.SearchGrid.DisplayLayout.Bands(0).Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                Me.SearchGrid.DisplayLayout.Bands(0).Override.AllowAddNew = AllowAddNew.No
            Else
                Me.SearchGrid.DisplayLayout.Bands(0).Override.AllowDelete = Infragistics.Win.DefaultableBoolean.True
                Me.SearchGrid.DisplayLayout.Bands(0).Override.AllowAddNew = AllowAddNew.Yes
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fires when a data source is bound. It styles five result columns by name with captions,
    ''' gradient headers, ellipsis trimming and fixed widths. MatchingText is 1024 wide so long
    ''' matches stay readable.
    ''' </summary>
    Private Sub SearchGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SearchGrid.InitializeLayout
        e.Layout.Bands(0).Columns("FoundIn").Header.Caption = "Found In"
        e.Layout.Bands(0).Columns("FoundIn").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("FoundIn").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("FoundIn").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalCenterExplorerBar
        e.Layout.Bands(0).Columns("FoundIn").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("FoundIn").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("FoundIn").Width = 70

        e.Layout.Bands(0).Columns("Path").Header.Caption = "Path"
        e.Layout.Bands(0).Columns("Path").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("Path").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("Path").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalCenterExplorerBar
        e.Layout.Bands(0).Columns("Path").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("Path").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("Path").Width = 160

        e.Layout.Bands(0).Columns("JobName").Header.Caption = "Job"
        e.Layout.Bands(0).Columns("JobName").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("JobName").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("JobName").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalCenterExplorerBar
        e.Layout.Bands(0).Columns("JobName").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("JobName").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("JobName").Width = 160

        ' The server's Property column is shown to the user as Location.
        e.Layout.Bands(0).Columns("Property").Header.Caption = "Location"
        e.Layout.Bands(0).Columns("Property").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("Property").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("Property").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalCenterExplorerBar
        e.Layout.Bands(0).Columns("Property").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("Property").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("Property").Width = 90

        e.Layout.Bands(0).Columns("MatchingText").Header.Caption = "Results"
        e.Layout.Bands(0).Columns("MatchingText").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("MatchingText").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("MatchingText").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalCenterExplorerBar
        e.Layout.Bands(0).Columns("MatchingText").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("MatchingText").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("MatchingText").Width = 1024

    End Sub


    ''' <summary>
    ''' Builds and sends the search request, then shows a DataTable reply in the grid. Exceptions,
    ''' including a failed domain lookup, are shown in a message box.
    ''' </summary>
    Private Sub llSearch_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSearch.LinkClicked
        Dim frmWait As CRSendAndWaitForm = Nothing
        Dim ptrCmd As CRProcessCommand
        Dim dt As DataTable
        Dim Msg As CRSimpleMessage
        Dim AppDomainPath As String
        Dim AppDomainName As String

        Try
            ' The combo box lists only domains the user may design in, so the selected name is
            ' looked up in the full AppDomains array. With nothing selected, the lookup runs off
            ' the end and throws; the Catch below reports that in a message box.
            Dim iDomain As Integer = 0
            While AppDomains(iDomain).m_ApplicationDomainName <> CStr(cboAppDomains.SelectedItem)
                iDomain += 1
            End While
            AppDomainPath = AppDomains(iDomain).m_FilePath
            AppDomainName = AppDomains(iDomain).m_ApplicationDomainName
            ' Ensures exactly one separator before the domain name. Example: "C:\Domains" with
            ' "Sales" gives "C:\Domains\Sales\", and "C:\Domains\" gives the same. An empty
            ' m_FilePath makes Chars(-1) throw, which the Catch reports.
            If AppDomainPath.Chars(AppDomainPath.Length - 1) <> "\" Then AppDomainPath = AppDomainPath & "\"
            AppDomainPath = AppDomainPath & AppDomainName & "\"

            ' This wait is created with 60 rather than the 30 used for the domain list.
            frmWait = New CRSendAndWaitForm(ptrConn, 60)

            ptrCmd = New CRProcessCommand("FILEIO_SEARCHJOBS", CRProcessCommand.CRCommandState.Unhandled)

            ' The message body is the raw search text. UDF1 carries the folder to search, UDF2
            ' carries case sensitivity as the strings "True" or "False", and UDF3 carries the
            ' match mode.
            Msg = New CRSimpleMessage(txtSearchText.Text)
            Msg.UDF1 = AppDomainPath

            If Me.chkCaseSensitive.Checked Then
                Msg.UDF2 = "True"
            Else
                Msg.UDF2 = "False"
            End If

            ' The exact-match radio maps to "PROP"; any other choice sends "FULL".
            If Me.rdoExactMatch.Checked Then
                Msg.UDF3 = "PROP"
            Else
                Msg.UDF3 = "FULL"
            End If

            ptrCmd.ObjectToProcess = Msg

            frmWait.SendObject = ptrCmd
            frmWait.SendOnShowDialog = True

            frmWait.ExpectedReturnCommand = "PROCESSGETSEARCHRESULTS"
            frmWait.ShowDialog()

            If frmWait.TimedOutFlag = False Then
                If frmWait.ReturnObject Is Nothing = False Then
                    If TypeOf (frmWait.ReturnObject) Is CRProcessCommand Then
                        ' Only a DataTable payload replaces the grid contents; a timeout or any
                        ' other reply leaves the previous results showing.
                        If TypeOf (CType(frmWait.ReturnObject, CRProcessCommand).ObjectToProcess) Is DataTable Then
                            dt = CType(CType(frmWait.ReturnObject, CRProcessCommand).ObjectToProcess, DataTable)

                            ' Binding raises SearchGrid_InitializeLayout, which applies the column
                            ' captions and widths.
                            Me.SearchGrid.DataSource = dt
                            Me.SearchGrid.Refresh()

                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            If frmWait Is Nothing = False Then
                frmWait.Reset(ptrConn, 30)
                frmWait.UnHookEvents()
                frmWait.Dispose()
                frmWait = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Previews whatever the grid currently shows, including an empty grid before any search.
    ''' </summary>
    Private Sub llPrint_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPrint.LinkClicked
        Me.SearchGrid.PrintPreview()
    End Sub

    Private Sub llClose_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llClose.LinkClicked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the grid as displayed to a chosen file. CheckFileExists is False so a new file name
    ''' is accepted, and any export error is shown without a title.
    ''' </summary>
    Private Sub llExportToExcel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExportToExcel.LinkClicked
        Dim dlg As New System.Windows.Forms.SaveFileDialog

        Try

            dlg.Filter = "XLS Files (*.xls)|*.xls|All files (*.*)|*.*"
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True
            dlg.CheckFileExists = False

            If dlg.ShowDialog() = DialogResult.OK Then

                UltraGridExcelExporter1.Export(Me.SearchGrid, dlg.FileName)

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
End Class
