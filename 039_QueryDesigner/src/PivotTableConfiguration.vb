' Shows a dialog for editing a pivot-field collection: fields are split between a key list, a
' measure list and one variable field picked in a combo box, with options for camel case, default
' nulls and a column separator. The constructor only stores the values; the form's Load event
' calls LoadDialog to fill the controls. While the dialog is open, the user drags names between
' the two lists, reorders them from menu items, or swaps the variable field. OK calls SaveDialog
' to rebuild the collection and sets Status True; Cancel sets Status False and skips SaveDialog.
' The caller reads Status and the properties after the form closes.
Option Strict On
Option Explicit On

Imports NorteVo

Public Class PivotTableConfiguration
    Private m_PivotFields As PivotFieldCollection
    ''' <summary>
    ''' LoadDialog maps only " " and "_" to separator combo indexes 0 and 1; any other value leaves
    ''' the combo's selection as it was.
    ''' </summary>
    Private m_ColumnSeparator As String
    Private m_CamelCase As Boolean
    Private m_DefaultNulls As Boolean
    ''' <summary>
    ''' Set True only by OK, so a caller can tell whether the edited values were written back.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' True while LoadDialog fills the controls, so cboPivotField_SelectedIndexChanged returns
    ''' early instead of moving items between the lists.
    ''' </summary>
    Private m_IsLoading As Boolean
    ''' <summary>
    ''' Name now held as the variable field; the selection handler returns it to lstKeys when
    ''' another name is chosen. It starts empty so the first change adds no blank entry.
    ''' </summary>
    Private m_CurrentPivotField As String

    ''' <summary>
    ''' InitializeComponent runs first so the controls exist; the arguments are only stored here and
    ''' shown later by LoadDialog.
    ''' </summary>
    Public Sub New(ByVal PivotFields As PivotFieldCollection, _
                   ByVal ColumnSeparator As String, _
                   ByVal CamelCase As Boolean, _
                   ByVal DefaultNulls As Boolean)
        InitializeComponent()
        m_PivotFields = PivotFields
        m_ColumnSeparator = ColumnSeparator
        m_CamelCase = CamelCase
        m_DefaultNulls = DefaultNulls
        m_Status = False
        m_IsLoading = False
        m_CurrentPivotField = ""
    End Sub

    Private Sub PivotTableConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDialog()
    End Sub

    Public Property PivotFields() As PivotFieldCollection
        Get
            Return m_PivotFields
        End Get
        Set(ByVal Value As PivotFieldCollection)
            m_PivotFields = Value
        End Set
    End Property
    Public Property ColumnSeparator() As String
        Get
            Return m_ColumnSeparator
        End Get
        Set(ByVal Value As String)
            m_ColumnSeparator = Value
        End Set
    End Property
    Public Property CamelCase() As Boolean
        Get
            Return m_CamelCase
        End Get
        Set(ByVal Value As Boolean)
            m_CamelCase = Value
        End Set
    End Property
    Public Property DefaultNulls() As Boolean
        Get
            Return m_DefaultNulls
        End Get
        Set(ByVal Value As Boolean)
            m_DefaultNulls = Value
        End Set
    End Property

    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property

    ''' <summary>
    ''' Each key goes into lstKeys and the combo, each measure into lstMeasures and the combo, and
    ''' the variable only into the combo as its current text. For example, keys A,B, measure C and
    ''' variable D give lstKeys A,B, lstMeasures C and combo A,B,C,D showing D.
    ''' </summary>
    Public Sub LoadDialog()
        Dim Name As String
        Dim KeyFields As ArrayList = Nothing
        Dim Measures As ArrayList = Nothing
        Dim VariableField As String = ""

        Name = ""

        Try
            'Loading data
            m_IsLoading = True
            ' With no collection the controls keep their designer state, and Finally still clears
            ' the loading flag.
            If Not m_PivotFields Is Nothing Then
                lstKeys.Items.Clear()
                cboPivotField.Items.Clear()

                'Load Keys
                KeyFields = m_PivotFields.GetKeyFields
                For Each Name In KeyFields

                    lstKeys.Items.Add(Name)
                    cboPivotField.Items.Add(Name)
                Next

                'Load Measures
                Measures = m_PivotFields.GetMeasureFields
                lstMeasures.Items.Clear()
                For Each Name In Measures

                    lstMeasures.Items.Add(Name)
                    cboPivotField.Items.Add(Name)
                Next

                'Load Variable
                VariableField = m_PivotFields.GetVariableField
                cboPivotField.Items.Add(VariableField)
                ' Setting Text can raise SelectedIndexChanged; m_IsLoading makes that handler exit
                ' so nothing moves during loading.
                cboPivotField.Text = VariableField
                m_CurrentPivotField = VariableField

                chkCamelCase.Checked = m_CamelCase
                chkDefaultNulls.Checked = m_DefaultNulls

                If m_ColumnSeparator = " " Then
                    cboSeparator.SelectedIndex = 0
                End If
                If m_ColumnSeparator = "_" Then
                    cboSeparator.SelectedIndex = 1
                End If
            End If

        Catch ex As Exception

        Finally
            ' Runs even when the empty Catch swallows an error, so the selection handler is never
            ' left disabled.
            m_IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the collection from the controls: keys first, then measures, in on-screen order,
    ''' then the variable field. A separator index other than 0 or 1 leaves m_ColumnSeparator
    ''' unchanged.
    ''' </summary>
    Private Sub SaveDialog()
        Dim Name As String

        Name = ""


        'Save keys
        m_PivotFields.Clear()
        For Each Name In lstKeys.Items
            m_PivotFields.Add(Name, PivotField.PivotTypes.Key)
        Next

        'Save measures
        For Each Name In lstMeasures.Items
            m_PivotFields.Add(Name, PivotField.PivotTypes.Measure)
        Next

        ' The variable comes from the combo's text, which the selection handler keeps equal to
        ' m_CurrentPivotField after each change.
        m_PivotFields.Add(cboPivotField.Text, PivotField.PivotTypes.Variable)
        m_CamelCase = chkCamelCase.Checked
        m_DefaultNulls = chkDefaultNulls.Checked

        Select Case cboSeparator.SelectedIndex
            Case 0 : m_ColumnSeparator = " "
            Case 1 : m_ColumnSeparator = "_"
        End Select

    End Sub

    ''' <summary>
    ''' SaveDialog must run before Close so the caller sees the edited values along with Status
    ''' True.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveDialog()
        m_Status = True
        Me.Close()
    End Sub


    ''' <summary>
    ''' SaveDialog is not called, so the collection and options keep the values they had before the
    ''' dialog opened.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Swaps the variable field with the chosen name. Example: variable D, user picks A, so D is
    ''' appended to lstKeys and A is removed from lstKeys (the lstMeasures removal does nothing).
    ''' The old variable always goes back to keys, even if it began as a measure.
    ''' </summary>
    Private Sub cboPivotField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPivotField.SelectedIndexChanged
        If m_IsLoading Then Exit Sub

        Try
            If cboPivotField.Text <> m_CurrentPivotField Then
                If m_CurrentPivotField <> "" Then lstKeys.Items.Add(m_CurrentPivotField)
                m_CurrentPivotField = cboPivotField.Text
                lstKeys.Items.Remove(cboPivotField.Text)
                lstMeasures.Items.Remove(cboPivotField.Text)
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a drag with the payload "KEYS|name"; the tag lets lstMeasures_DragDrop accept the
    ''' item and lets lstKeys_DragDrop ignore a drop back onto its own list.
    ''' </summary>
    Private Sub lstKeys_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstKeys.MouseDown
        Dim itm As System.Windows.Forms.DragDropEffects
        Dim index As Integer
        Dim col As String = ""

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If lstKeys.Items.Count = 0 Then Exit Sub

                ' IndexFromPoint returns -1 for a click below the last item, and that skips the
                ' drag.
                index = lstKeys.IndexFromPoint(e.X, e.Y)
                If index >= 0 Then
                    col = "KEYS|" & lstKeys.Items(index).ToString
                    ' DoDragDrop returns only when the drop ends; the returned effect is not used.
                    itm = DoDragDrop(col, Windows.Forms.DragDropEffects.All)
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Splits the payload on "|" into the source tag and the field name, and acts only on items
    ''' dragged from lstKeys.
    ''' </summary>
    Private Sub lstMeasures_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstMeasures.DragDrop
        Dim col() As String
        Dim delimStr As String = "|"
        Dim delimiter As Char() = delimStr.ToCharArray()
        Dim column As String

        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            column = CType(e.Data.GetData(DataFormats.StringFormat), String)
            col = column.Split(delimiter)

            If Not col Is Nothing Then
                If Not col(0) Is Nothing AndAlso col(0) = "KEYS" Then
                    column = col(1)
                    lstMeasures.Items.Add(column)
                    lstKeys.Items.Remove(column)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows Move for any data over the list; lstMeasures_DragDrop does the filtering by tag.
    ''' </summary>
    Private Sub lstMeasures_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstMeasures.DragOver
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Mirrors lstKeys_MouseDown, tagging the payload "MEASURES|" so that only lstKeys accepts the
    ''' drop.
    ''' </summary>
    Private Sub lstMeasures_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMeasures.MouseDown
        Dim itm As System.Windows.Forms.DragDropEffects
        Dim index As Integer
        Dim col As String = ""

        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If lstMeasures.Items.Count = 0 Then Exit Sub

                index = lstMeasures.IndexFromPoint(e.X, e.Y)
                If index >= 0 Then
                    col = "MEASURES|" & lstMeasures.Items(index).ToString
                    itm = DoDragDrop(col, Windows.Forms.DragDropEffects.All)
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mirror of lstMeasures_DragDrop: accepts only "MEASURES|" payloads and moves the name from
    ''' measures to keys.
    ''' </summary>
    Private Sub lstKeys_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstKeys.DragDrop
        Dim col() As String
        Dim delimStr As String = "|"
        Dim delimiter As Char() = delimStr.ToCharArray()
        Dim column As String

        If e.Data.GetDataPresent(DataFormats.StringFormat) Then
            column = CType(e.Data.GetData(DataFormats.StringFormat), String)
            col = column.Split(delimiter)

            If Not col Is Nothing Then
                If Not col(0) Is Nothing AndAlso col(0) = "MEASURES" Then
                    column = col(1)
                    lstKeys.Items.Add(column)
                    lstMeasures.Items.Remove(column)
                End If
            End If
        End If
    End Sub
    Private Sub lstKeys_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstKeys.DragOver
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' The four move menu items share MoveUp and MoveDown, passing the list they belong to.
    ''' </summary>
    Private Sub mnuMoveUpKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveUpKeys.Click
        MoveUp(lstKeys)
    End Sub

    Private Sub mnuMoveDownKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveDownKeys.Click
        MoveDown(lstKeys)
    End Sub

    Private Sub mnuMoveUpMeasures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveUpMeasures.Click
        MoveUp(lstMeasures)
    End Sub

    Private Sub mnuMoveDownMeasures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoveDownMeasures.Click
        MoveDown(lstMeasures)
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one above by writing both strings back, then moves the
    ''' selection so repeated clicks keep moving the same item. Example: A,B,C with C selected
    ''' (index 2) gives A,C,B with index 1 selected. Index 0 is skipped. With no selection,
    ''' Items(-1) throws before any write, and the empty Catch leaves the list unchanged.
    ''' </summary>
    Private Sub MoveUp(ByRef lst As System.Windows.Forms.ListBox)
        Try
            Dim val As String
            Dim again As String
            Dim ndx As Integer

            If Not lst.SelectedIndex = 0 Then
                'Store the index of the item.
                ndx = lst.SelectedIndex
                'Set the contents of the drop down box to what is in val.
                val = lst.Items(ndx).ToString
                again = lst.Items(ndx - 1).ToString
                'Update the data source, removing and then re-adding the item.
                lst.Items(ndx - 1) = val
                lst.Items(ndx) = again
                'Whatever was selected is now what is in val.
                lst.SelectedIndex = (ndx - 1)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one below and follows it with the selection. Example: A,B,C
    ''' with A selected gives B,A,C with index 1 selected. For the last item, Items(ndx + 1) throws
    ''' before any write, and the empty Catch leaves the list unchanged.
    ''' </summary>
    Private Sub MoveDown(ByRef lst As System.Windows.Forms.ListBox)
        Try
            'Set the necessary variables.
            '----------------------------
            Dim val As String
            Dim again As String
            Dim ndx As Integer

            'Only move the item down if the item is not the last one in the drop-down list.
            '------------------------------------------------------------------------------
            If Not lst.SelectedIndex = lst.Items.Count Then
                'Store the index of the item.
                '-----------------------------
                ndx = lst.SelectedIndex
                'Set the contents of the drop down box to what is in val.
                '----------------------------------------------------------
                val = lst.Items(ndx).ToString
                again = lst.Items(ndx + 1).ToString
                'Update the data source, removing and then re-adding the item.
                '-------------------------------------------------------------
                lst.Items(ndx + 1) = val
                lst.Items(ndx) = again
                'Whatever was selected is now what is in val.
                '----------------------------------------------
                lst.SelectedIndex = (ndx + 1)
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
