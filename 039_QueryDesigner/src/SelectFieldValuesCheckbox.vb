' Shows a checkable list of values for the user to pick from, and hands the checked ones back to
' the caller. The caller sets options such as InitSelectedValues and ShowDateFormats first, then
' supplies values through DataSource (first column of a DataTable) or DataArray; each setter fills
' lstValues at once. Table values that are strings or dates are escaped and wrapped in single
' quotes, so the item text can go straight into a SQL literal. OK copies the checked items into
' ReturnValues and sets Status to True. Changing the date format combo rebuilds the list from the
' table.
Imports DevExpress.XtraEditors

Public Class SelectFieldValuesCheckbox

    ''' <summary>
    ''' Only the first column of each row is read, by FillList; other columns are ignored.
    ''' </summary>
    Private m_DataTable As DataTable
    ''' <summary>
    ''' Strings shown exactly as given by FillListFromDataArray, with no quoting or escaping.
    ''' </summary>
    Private m_DataArray As ArrayList
    ''' <summary>
    ''' Reset to False on each Load and by Cancel; only OK sets it True.
    ''' </summary>
    Private m_Status As Boolean

    ''' <summary>
    ''' Created anew in Load and refilled on OK, so it holds the checked values from the last OK
    ''' click.
    ''' </summary>
    Private m_ReturnValues As ArrayList

    ''' <summary>
    ''' When True, Load shows the date format controls, and FillList formats each value with the
    ''' combo text.
    ''' </summary>
    Private m_ShowDateFormats As Boolean
    Private m_ValidateTwoSelectionRange As Boolean

    ''' <summary>
    ''' Lets the combo Leave and SelectedValueChanged handlers skip their refill while Load sets up
    ''' the controls.
    ''' </summary>
    Private m_InLoadEvent As Boolean

    ''' <summary>
    ''' Values to pre-check. They are compared with the final item text, quotes included, e.g.
    ''' 'O''Brien' for a string cell holding O'Brien.
    ''' </summary>
    Private m_InitSelectedValues As System.Collections.ArrayList

    ''' <summary>
    ''' Decides whether PrepForSQL also doubles backslashes.
    ''' </summary>
    Private m_ConnType As DBInstance.DatabaseClasses.ConnectionTypes


    Public Sub New(ByVal ConnectionType As DBInstance.DatabaseClasses.ConnectionTypes)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_ShowDateFormats = False
        m_ValidateTwoSelectionRange = False
        m_InitSelectedValues = New System.Collections.ArrayList
        m_ConnType = ConnectionType
    End Sub

    Private Sub SelectFieldValuesCheckbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Starts fully transparent; FadeTimer_Tick raises Opacity until the form is opaque.
        Me.Opacity = 0.0
        Me.FadeTimer.Enabled = True

        m_Status = False
        m_ReturnValues = New ArrayList

        Try
            ' Setting the default format below must not trigger the combo handlers; the list is
            ' refilled once after the format is set.
            m_InLoadEvent = True
            If m_ShowDateFormats = True Then
                Me.lblDateFormat.Visible = True
                Me.cboDateFormat.Visible = True
                Me.cboDateFormat.Text = "MM/dd/yyyy"
                Call FillList()
            Else
                Me.lblDateFormat.Visible = False
                Me.cboDateFormat.Visible = False
            End If
        Catch ex As Exception
        Finally
            ' Cleared in Finally so the combo handlers refill again even if setting up the
            ' controls throws.
            m_InLoadEvent = False
        End Try


    End Sub

    Public Property InitSelectedValues() As ArrayList
        Get
            Return m_InitSelectedValues
        End Get
        Set(ByVal Value As ArrayList)
            m_InitSelectedValues = Value
        End Set
    End Property

    Public Property ValidateTwoSelectionRange() As Boolean
        Get
            Return m_ValidateTwoSelectionRange
        End Get
        Set(ByVal Value As Boolean)
            m_ValidateTwoSelectionRange = Value
        End Set
    End Property

    Public Property ShowDateFormats() As Boolean
        Get
            Return Me.m_ShowDateFormats
        End Get
        Set(ByVal Value As Boolean)
            Me.m_ShowDateFormats = Value
        End Set
    End Property

    Public Property DataSource() As DataTable
        Get
            Return m_DataTable
        End Get
        Set(ByVal Value As DataTable)
            ' The list is filled immediately, so InitSelectedValues must be set before DataSource
            ' or it will not be applied. With ShowDateFormats, Load refills it in the default format.
            m_DataTable = Value
            Call FillList()
        End Set
    End Property

    ''' <summary>
    ''' As with DataSource, the list is filled here, so InitSelectedValues must already be set for
    ''' items to be pre-checked.
    ''' </summary>
    Public Property DataArray() As ArrayList
        Get
            Return m_DataArray
        End Get
        Set(ByVal Value As ArrayList)
            m_DataArray = Value
            Call FillListFromDataArray()
        End Set
    End Property

    ''' <summary>
    ''' True after OK; False after Cancel or any other close, because Load starts it at False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Strings taken from item.Value.ToString, in list order.
    ''' </summary>
    Public ReadOnly Property ReturnValues() As ArrayList
        Get
            Return m_ReturnValues
        End Get
    End Property

    ''' <summary>
    ''' Each non-null first-column value becomes item text in three steps: optional formatting with
    ''' cboDateFormat, escaping by PrepForSQL, then wrapping by GetFieldWrapperBasedOnType. The item
    ''' is checked when that final text is in InitSelectedValues.
    ''' </summary>
    Private Sub FillList()
        Dim FieldWrapper As String = ""

        Dim recorditem As DataRow
        Dim sVal As String = ""

        ' Set of preselected strings; duplicates in InitSelectedValues are skipped so
        ' Hashtable.Add does not throw.
        Dim alreadySelected As New System.Collections.Hashtable

        If (m_DataTable Is Nothing) Then
            Return
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.lstValues.BeginUpdate()

            ' With an empty table the old items stay, because Clear runs only when there are rows.
            If m_DataTable.Rows.Count > 0 Then

                Me.lstValues.Items.Clear()

                '---- if selectedValues were passed in, then make a hashtable
                If (Not m_InitSelectedValues Is Nothing) AndAlso (m_InitSelectedValues.Count > 0) Then
                    For Each sVal In m_InitSelectedValues
                        If (alreadySelected.Item(sVal) Is Nothing) Then
                            alreadySelected.Add(sVal, sVal)
                        End If
                    Next
                End If

                For Each recorditem In m_DataTable.Rows

                    ' Null cells are left out of the list.
                    If (IsDBNull(recorditem.Item(0)) = False) Then
                        ' The wrapper follows the cell's runtime type, not the column's declared
                        ' type.
                        FieldWrapper = GetFieldWrapperBasedOnType(recorditem.Item(0).GetType)
                        ' Implicit conversion to String; a date gets the current culture's default
                        ' form unless a format is applied next.
                        sVal = recorditem.Item(0)

                        If m_ShowDateFormats = True AndAlso Me.cboDateFormat.Text.Trim <> "" Then
                            sVal = Format(recorditem.Item(0), Me.cboDateFormat.Text)
                        End If

                        ' The original cell type is passed, so a formatted date is still escaped
                        ' as a DateTime. Example: the string It's becomes It''s, then 'It''s' once
                        ' wrapped.
                        sVal = PrepForSQL(sVal, recorditem.Item(0).GetType)

                        '---- if already selected, then check it
                        If (Not alreadySelected.Item(FieldWrapper & sVal & FieldWrapper) Is Nothing) Then
                            Me.lstValues.Items.Add((FieldWrapper & sVal & FieldWrapper), CheckState.Checked)
                        Else
                            Me.lstValues.Items.Add((FieldWrapper & sVal & FieldWrapper), CheckState.Unchecked)
                        End If
                    End If

                Next

            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
        Finally
            ' EndUpdate runs in Finally to pair with BeginUpdate, so the list repaints even after
            ' an error.
            Me.lstValues.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillList but uses the strings as given: no wrapper, no escaping, no date format.
    ''' InitSelectedValues entries must therefore match the raw strings.
    ''' </summary>
    Private Sub FillListFromDataArray()
        Dim FieldWrapper As String = ""
        Dim sVal As String = ""
        Dim alreadySelected As New System.Collections.Hashtable

        If (m_DataArray Is Nothing) Then
            Return
        End If

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.lstValues.BeginUpdate()

            If m_DataArray.Count > 0 Then

                Me.lstValues.Items.Clear()

                '---- if selectedValues were passed in, then make a hashtable
                If (Not m_InitSelectedValues Is Nothing) AndAlso (m_InitSelectedValues.Count > 0) Then
                    For Each sVal In m_InitSelectedValues
                        If (alreadySelected.Item(sVal) Is Nothing) Then
                            alreadySelected.Add(sVal, sVal)
                        End If
                    Next
                End If

                ' Each element is converted to String by the For Each variable.
                For Each sVal In m_DataArray

                    '---- if already selected, then check it
                    If (Not alreadySelected.Item(sVal) Is Nothing) Then
                        Me.lstValues.Items.Add((sVal), CheckState.Checked)
                    Else
                        Me.lstValues.Items.Add((sVal), CheckState.Unchecked)
                    End If
                Next

            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
        Finally
            Me.lstValues.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Only String and DateTime values change: single quotes are doubled, and for Access
    ''' connections each backslash is doubled too. For example, C:\a'b becomes C:\\a''b on Access
    ''' and C:\a''b otherwise. Other types come back unchanged.
    ''' </summary>
    Private Function PrepForSQL(ByVal val As String, ByVal type As System.Type) As String
        Dim rVal As String = val
        If type Is GetType(String) Or type Is GetType(DateTime) Then
            rVal = rVal.Replace("'", "''")

            '---- for ms access, we have to replace all backslashes with two backslashes....
            '---- but only for flat paths where the backslash is in the middle of the text (yeah, doing more than we should here...)
            If (m_ConnType = DBInstance.DatabaseClasses.ConnectionTypes.Access) Then
                rVal = rVal.Replace("\", "\\")
            End If
        End If

        Return rVal
    End Function

    ''' <summary>
    ''' Strings and dates get a single quote; every other type, such as numbers, gets an empty
    ''' wrapper and appears unquoted.
    ''' </summary>
    Private Function GetFieldWrapperBasedOnType(ByVal type As System.Type) As String
        Dim FieldWrapper As String = ""
        If type Is GetType(String) Then
            FieldWrapper = "'"
        ElseIf type Is GetType(DateTime) Then
            FieldWrapper = "'"
        End If
        Return FieldWrapper
    End Function

    Private Sub FadeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FadeTimer.Tick
        ' Each tick adds Interval/500, so the fade lasts about 500 ms whatever the interval: at 50
        ' ms that is 0.1 per tick over ten ticks.
        Me.Opacity = Me.Opacity + ((Me.FadeTimer.Interval / 500) * 1.0)

        ' The timer stops once opacity reaches 1.0.
        Me.FadeTimer.Enabled = (Me.Opacity < 1.0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Cleared first so only the checks from this click are returned.
        m_ReturnValues.Clear()

        Dim item As DevExpress.XtraEditors.Controls.CheckedListBoxItem
        For Each item In Me.lstValues.Items
            If item.CheckState = CheckState.Checked Then
                m_ReturnValues.Add(item.Value.ToString)
            End If
        Next

        ' Set before Close, so a caller reading Status after the dialog closes sees True.
        m_Status = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The ReturnValues from any earlier OK click remain in the list.
        m_Status = False
        Me.Close()
    End Sub

    Private Sub cboDateFormat_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDateFormat.KeyUp
        ' Enter applies the typed format at once. Moving focus to the list also raises Leave,
        ' which rebuilds the list a second time.
        If e.KeyCode = Keys.Return Then
            Call FillList()
            Me.lstValues.Focus()
        End If
    End Sub

    Private Sub cboDateFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateFormat.Leave
        ' Leaving the combo applies a typed format without Enter.
        If (m_InLoadEvent = False) Then
            Call FillList()
        End If
    End Sub

    Private Sub cboDateFormat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateFormat.SelectedValueChanged
        ' Skipped during Load, where setting cboDateFormat.Text can raise this event before Load's
        ' own FillList call.
        If (m_InLoadEvent = False) Then
            Call FillList()
        End If
    End Sub

    ''' <summary>
    ''' Checks every item; llSelectAll does the same from its link.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        Try
            For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In lstValues.Items
                item.CheckState = CheckState.Checked
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Unchecks every item; llUnselectAll does the same from its link.
    ''' </summary>
    Private Sub UnselectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectAllToolStripMenuItem.Click
        Try
            For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In lstValues.Items
                item.CheckState = CheckState.Unchecked
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same effect as the Select All menu item.
    ''' </summary>
    Private Sub llSelectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSelectAll.LinkClicked
        Try
            For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In lstValues.Items
                item.CheckState = CheckState.Checked
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same effect as the Unselect All menu item.
    ''' </summary>
    Private Sub llUnselectAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llUnselectAll.LinkClicked
        Try
            For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In lstValues.Items
                item.CheckState = CheckState.Unchecked
            Next

        Catch ex As Exception

        End Try
    End Sub
End Class
