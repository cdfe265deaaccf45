' Provides a dialog for pivot-grid top-N settings: a count, whether that count is absolute or a
' percent, and whether the remaining values are grouped as others. The caller sets the three
' properties, shows the form, and reads them back only when Status is True. Status turns True only
' after OK finds a numeric count.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports NorteVo

Public Class TopNForm

    ''' <summary>
    ''' Load resets this to False, so closing the window any way other than a validated OK leaves it
    ''' False.
    ''' </summary>
    Private m_Status As Boolean

    Private Sub TopNForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False

    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public Property TopValueCount() As Integer
        Get
            ' Relies on implicit string-to-Integer conversion, so this should be read only after
            ' Status is True.
            Return txtTopNValue.Text
        End Get
        Set(ByVal value As Integer)
            txtTopNValue.Text = value.ToString
        End Set
    End Property

    Public Property TopValueType() As DevExpress.XtraPivotGrid.PivotTopValueType
        Get
            ' Index 0 maps to Absolute; any other index, including -1 when nothing is selected,
            ' maps to Percent.
            If cboTopValueType.SelectedIndex = 0 Then
                Return DevExpress.XtraPivotGrid.PivotTopValueType.Absolute
            Else
                Return DevExpress.XtraPivotGrid.PivotTopValueType.Percent
            End If
        End Get
        Set(ByVal value As DevExpress.XtraPivotGrid.PivotTopValueType)
            If value = DevExpress.XtraPivotGrid.PivotTopValueType.Absolute Then
                cboTopValueType.SelectedIndex = 0
                lblPercentSign.Visible = False
            Else
                cboTopValueType.SelectedIndex = 1
                lblPercentSign.Visible = True
            End If
        End Set
    End Property
    Public Property TopValueShowOthers() As Boolean
        Get
            Return chkShowOthers.Checked
        End Get
        Set(ByVal value As Boolean)
            chkShowOthers.Checked = value
        End Set
    End Property

    Private Sub cboTopValueType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTopValueType.SelectedIndexChanged
        ' This matches on the displayed text, so item 0 must read exactly "Absolute" to agree with
        ' the index-based TopValueType.
        If cboTopValueType.Text = "Absolute" Then
            lblPercentSign.Visible = False
        Else
            lblPercentSign.Visible = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure the form stays open and Status keeps its current value.
        If IsNumeric(txtTopNValue.Text) = False Then
            bsMessageBox("The Top N value must be a number", , , "Validation")
            Exit Sub
        End If

        m_Status = True
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Close()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtTopNValue.Text = "0"
    End Sub

    Private Sub txtTopNValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTopNValue.KeyPress
        ' A keystroke passes only if IsNumeric accepts the character or it is Backspace (code 8).
        ' For example, typing "a" is swallowed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If
    End Sub
End Class
