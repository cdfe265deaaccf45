Public Class GetParametersForm
    Inherits System.Windows.Forms.Form

    Private m_AllowUpdate As Boolean
    Private dtParams As DataTable
    Private m_Filename As String
    Private m_Conn As PelreTo.PririRia.SmartConnection
    Private ServerWaitTime As Integer
    Private m_Parameters As CRAdmin.CRAdmin.CRParametersCollection
    Private m_Status As Boolean
    Private HelpPath As String
    Private HelpOwner As Form

    ''' <summary>
    ''' WaitTime is handed to the send dialog as its server wait. Editing starts enabled until
    ''' AllowUpdate is set.
    ''' </summary>
    Public Sub New(ByVal ParamFile As String, ByVal conn As PelreTo.PririRia.SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_Filename = ParamFile
        m_Conn = conn
        ServerWaitTime = WaitTime
        m_AllowUpdate = True
    End Sub

    Private Sub GetParametersForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '  Must return false unless OK hit on this form
        '  2/17/2006  MKS#7192
        m_Status = False

        ' The base directory may or may not end in a backslash; add one so "C:\App" gives
        ' "C:\App\VISHelp.chm".
        HelpPath = System.AppDomain.CurrentDomain.BaseDirectory
        If Not HelpPath.Chars(HelpPath.Length - 1) = "\" Then
            HelpPath &= "\"
        End If
        ' Point help at the application folder, so it does not depend on the current directory.
        HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"

        If m_Conn Is Nothing Then
            MsgBox("Not connected to server, local or remote", MsgBoxStyle.Information, "Error")
            Me.Close()
            Exit Sub
        End If

        ' The request runs from the timer, so it starts only after Load has returned and the form
        ' can show.
        Timer1.Enabled = True
    End Sub


    ''' <summary>
    ''' True only after OK is pressed; Load resets it to False.
    ''' </summary>
    ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Property Parameters() As CRAdmin.CRAdmin.CRParametersCollection
        Get
            Return m_Parameters
        End Get
        Set(ByVal Value As CRAdmin.CRAdmin.CRParametersCollection)
            m_Parameters = Value
        End Set
    End Property

    ''' <summary>
    ''' Payloads that are not a parameter collection are ignored.
    ''' </summary>
    Private Sub ProcessJobParameters(ByVal obj As Object)
        If TypeOf obj Is CRAdmin.CRAdmin.CRParametersCollection Then
            m_Parameters = CType(obj, CRAdmin.CRAdmin.CRParametersCollection)
            InitParameters()
        End If
    End Sub

    Private Sub CleanupAndExit()
        If Not m_Parameters Is Nothing Then
            m_Parameters.Clear()
            m_Parameters = Nothing
        End If
        Me.Close()
    End Sub

    Private Sub SyncParams()
        Dim Row As DataRow
        Dim Val As String
        Dim ParamName As String
        Dim ParamValue As String

        Val = ""
        ' The collection is rebuilt from the grid, so rows deleted in the grid drop out.
        ' Nothing is synced when m_Parameters or the table is not set.
        If m_Parameters Is Nothing OrElse dtParams Is Nothing Then Exit Sub
        m_Parameters.Clear()

        ' if the last row in the grid is empty, remove it before syncing
        If dtParams.Rows.Count > 0 Then
            ' Only the last row is checked, because that is where the blank entry row gets
            ' appended. A DBNull name makes CStr throw, which counts as empty.
            Row = dtParams.Rows(dtParams.Rows.Count - 1)
            Try
                ParamName = CStr(Row("NAME"))
            Catch e As Exception
                ParamName = ""
            End Try
            Try
                ParamValue = CStr(Row("VALUE"))
            Catch e As Exception
                ParamValue = ""
            End Try
            If ParamName = "" Then
                dtParams.Rows.RemoveAt(dtParams.Rows.Count - 1)
                ug.Refresh()
            End If
        End If

        For Each Row In dtParams.Rows
            If Not Row("NAME") Is Nothing AndAlso Not Row("VALUE") Is Nothing Then
                ' AndAlso keeps the string comparison from running on DBNull. Rows without a name
                ' are skipped, a missing value becomes "", and duplicate names are kept in grid
                ' order.
                If Not IsDBNull(Row("NAME")) AndAlso Row("NAME") <> "" Then
                    Val = ""
                    If Not IsDBNull(Row("VALUE")) Then
                        Val = CStr(Row("VALUE"))
                    End If
                    m_Parameters.Add(New CRAdmin.CRAdmin.CRParameter(CStr(Row("NAME")), Val))
                End If
            End If

        Next
    End Sub

    Private Sub InitParameters()

        If Not dtParams Is Nothing Then
            dtParams = Nothing
        End If
        ' A new table is built on every call. The NAME and VALUE column names must match
        ' SyncParams and the layout handler.
        dtParams = New DataTable("dtParams")
        Dim dr As DataRow
        Dim p As CRAdmin.CRAdmin.CRParameter
        Dim dcName As New DataColumn("NAME", GetType(String))
        Dim dcValue As New DataColumn("VALUE", GetType(String))

        dtParams.Columns.Add(dcName)
        dtParams.Columns.Add(dcValue)

        '  Insert values into dt table 
        If Not m_Parameters Is Nothing Then
            For Each p In m_Parameters
                dr = dtParams.NewRow()
                dr.Item("NAME") = p.pName
                dr.Item("VALUE") = p.pValue
                dtParams.Rows.Add(dr)
            Next
        End If

        'add row for entry only if not already filled from file
        If dtParams.Rows.Count = 0 Then
            ' A blank entry row is added only when the server sent no parameters and editing is
            ' allowed.
            If m_AllowUpdate Then
                AddParameterRow()
            End If
        End If

        ' Binding raises InitializeLayout, which sizes and captions these columns, so the columns
        ' must exist first.
        ug.DataSource = dtParams

    End Sub

    '  12/08
    Property AllowUpdate() As Boolean
        Get
            Return m_AllowUpdate
        End Get
        Set(ByVal Value As Boolean)
            m_AllowUpdate = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent to the server as the request body. Changing it after the timer has ticked has no
    ''' effect.
    ''' </summary>
    Property Filename() As String
        Get
            Filename = m_Filename
        End Get
        Set(ByVal Value As String)
            Me.m_Filename = Value
        End Set
    End Property

    ''' <summary>
    ''' dtParams must already be built by InitParameters.
    ''' </summary>
    Sub AddParameterRow()
        Dim dr As DataRow

        dr = dtParams.NewRow()
        dr.Item("NAME") = ""
        dr.Item("VALUE") = ""
        dtParams.Rows.Add(dr)
        ug.Refresh()

    End Sub

    Sub ParamsGotoFirstRow()
        Try
            ' Edit mode is left before moving and entered again on the new row. Errors are
            ' ignored, so the move is best effort.
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch e1 As Exception
            'nothing to do
        End Try
    End Sub

    Sub ParamsGotoLastRow()
        Try
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
            ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch e As Exception
            'nothing to do
        End Try
    End Sub

    '  12/7/2005
    '  Added handler for the initializelayout event in the grid 
    '            autofit columns
    '            change grid titles
    '            change header GUI
    Private Sub ug_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ug.InitializeLayout
        Dim num_visible_cols As Integer
        Dim client_width As Integer
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim temp_col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' client_width is in pixels. With 503 pixels and two visible columns, each
        ' column gets CInt(251.5) = 252.
        client_width = e.Layout.ColScrollRegions(0).GetClientWidth(e.Layout.RowScrollRegions(0))

        num_visible_cols = 0

        For Each temp_col In e.Layout.Bands(0).Columns
            If temp_col.Hidden = False Then
                num_visible_cols += 1
            End If
        Next

        '  divide all columns evenly across the bottom grid
        For Each col In e.Layout.Bands(0).Columns
            ' Hidden columns also get a width but are not counted. At least one visible column is
            ' required.
            col.Width = CInt(client_width / num_visible_cols)
        Next

        e.Layout.Bands(0).Columns("NAME").Header.Caption = "Parameter Name"
        e.Layout.Bands(0).Columns("NAME").Header.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(239, Byte), CType(239, Byte), CType(239, Byte))
        e.Layout.Bands(0).Columns("NAME").Header.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(214, Byte), CType(214, Byte))
        e.Layout.Bands(0).Columns("NAME").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        e.Layout.Bands(0).Columns("NAME").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("NAME").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        ' In read-only mode only the names are locked; the values stay editable.
        If Not m_AllowUpdate Then
            e.Layout.Bands(0).Columns("NAME").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        End If

        If m_AllowUpdate Then
            e.Layout.Bands(0).Columns("VALUE").Header.Caption = "Default Value"
        Else
            e.Layout.Bands(0).Columns("VALUE").Header.Caption = "Value"
        End If
        e.Layout.Bands(0).Columns("VALUE").Header.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(239, Byte), CType(239, Byte), CType(239, Byte))
        e.Layout.Bands(0).Columns("VALUE").Header.Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(214, Byte), CType(214, Byte), CType(214, Byte))
        e.Layout.Bands(0).Columns("VALUE").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        e.Layout.Bands(0).Columns("VALUE").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("VALUE").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

    End Sub

    Private Sub ug_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ug.KeyUp
        If Not m_AllowUpdate Then Exit Sub
        '  12/08
        ' ignore any keystrokes but letters, numbers, symbols
        ' handle backspace, delete from here
        ' catch the arrow keys, backspace and delete in the KEYDOWN event
        If e.KeyValue < 32 Then
            Exit Sub
        End If

        '  Check if last row on the grid and last 
        '  column is occupied, if so add another row
        If Not ug.ActiveCell Is Nothing AndAlso _
            Not ug.ActiveRow.Cells(0).Text = "" Then
            If Not ug.ActiveCell.Row.HasNextSibling() Then
                AddParameterRow()

            End If
        End If

    End Sub

    Private Sub ug_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ug.KeyDown
        If Not m_AllowUpdate Then Exit Sub
        '  Trap the home, end key and move cursor to 
        '  top or end of page.  By default the key moves
        '  the cursor to the beginning of the string when editing mode.
        '  2/15/2007
        '  MKS#83884
        '  Only fire key action when cell selected not necessarily in edit mode
        '
        '  Also handle the arrow key action in this event, handles editing cell more appropriately.
        '
        '  2/26/2007    MKS#8614
        ' allow access to the standard arrow keys when doing data entry on a single cell in the currently activated row

        Select Case e.KeyValue
            Case Keys.Home
                ' Home, End, Left and Right move between cells only when the whole cell text is
                ' selected, or the cell is empty. Otherwise the key stays in the editor.
                ' Nothing happens when there is no active cell.
                If ug.ActiveCell IsNot Nothing AndAlso ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                    e.Handled = True
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If
            Case Keys.End
                If ug.ActiveCell IsNot Nothing AndAlso ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                    e.Handled = True
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If
            ' Up and Down always move rows. Handled stops the grid from handling the key a second
            ' time.
            Case Keys.Up
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Down
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case Keys.Right
                If ug.ActiveCell IsNot Nothing AndAlso ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                    e.Handled = True
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If
            Case Keys.Left
                If ug.ActiveCell IsNot Nothing AndAlso ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                    e.Handled = True
                    ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                End If
        End Select

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Parameters are synced before Status becomes True. Callers should read Parameters only
        ' when Status is True.
        SyncParams()
        m_Status = True
        Me.Close()
    End Sub

    '  12/2007
    '  Return OK of it passes, then process the radio button selection
    Protected Function ProcessSaveJobParameters(ByVal obj As Object) As Boolean
        Dim status As Boolean

        status = False
        ' Returns True only for a simple message whose text is exactly "OK". Other text is shown
        ' to the user, and other reply types return False without a message.
        If TypeOf obj Is PelreTo.PririRia.CRSimpleMessage Then
            Dim msg As String
            msg = CType(obj, PelreTo.PririRia.CRSimpleMessage).Message
            If msg = "OK" Then
                status = True
            Else
                status = False
                MsgBox(msg, MsgBoxStyle.Exclamation, "Error")
            End If
        End If

        Return status

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        ' After Cancel, Parameters returns Nothing, because the collection is cleared and
        ' released.
        CleanupAndExit()
    End Sub

    ' retrieve job parameters exist in .ini file setup from sender to server
    ' 1/11/2006
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disable first so the request goes out once; the modal ShowDialog below runs its own
        ' message loop, where the timer could tick again.
        Timer1.Enabled = False
        Dim dlg As New PelreTo.PririRia.CRSendAndWaitForm(m_Conn, ServerWaitTime)
        Dim p As New PelreTo.PririRia.CRSimpleMessage(m_Filename)
        Dim cmd As New PelreTo.PririRia.CRProcessCommand("ADMIN_REQUESTJOBPARAMETERS", PelreTo.PririRia.CRProcessCommand.CRCommandState.None)

        cmd.ObjectToProcess = p
        dlg.SendObject = cmd
        dlg.SendOnShowDialog = True
        dlg.ExpectedReturnCommand = "PROCESSJOBPARAMETERS"
        dlg.ShowDialog()
        ' Only a reply that did not time out and is a process command gets bound; anything else
        ' leaves the grid without rows.
        If Not dlg.TimedOutFlag AndAlso dlg.ReturnObject IsNot Nothing AndAlso TypeOf dlg.ReturnObject Is PelreTo.PririRia.CRProcessCommand Then
            ProcessJobParameters(CType(dlg.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess)
        End If
        dlg.Reset(m_Conn, ServerWaitTime)
        dlg.UnHookEvents()
        dlg.Dispose()
        dlg = Nothing
    End Sub

    '  12/08
    '  Added help button event
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The form serves as the help owner until the next click or the form's close. Errors
            ' opening help are ignored.
            If Not HelpOwner Is Nothing Then HelpOwner.Dispose()
            Dim frm As New Form
            HelpOwner = frm
            frm.CreateControl()
            frm.FormBorderStyle = FormBorderStyle.Sizable
            Help.ShowHelp(frm, HelpPath & "VISHelp.chm", HelpNavigator.Topic, "Parameters.htm")
        Catch exc As Exception
        End Try
    End Sub

    Private Sub GetParametersForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not HelpOwner Is Nothing Then HelpOwner.Dispose()
    End Sub

End Class
