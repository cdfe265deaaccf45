''' <summary>
''' Asks whether a rejected VMI load is to be ignored from now on by its GTIN or by its DUNS number.
''' Selection stays Cancel unless OK is pressed.
''' </summary>
Public Class GTINorDUNS

    Public Enum GTINOrDUNSSelections
        Cancel
        GTIN
        DUNS
    End Enum

    Private m_Selection As GTINOrDUNSSelections = GTINOrDUNSSelections.Cancel

    Public Sub New(ByVal DUNS As String, ByVal GTIN As String)
        InitializeComponent()
        rdoSelection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() { _
            New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "GTIN: " & GTIN), _
            New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "DUNS: " & DUNS)})
        rdoSelection.SelectedIndex = 0
    End Sub

    Public ReadOnly Property Selection() As GTINOrDUNSSelections
        Get
            Return m_Selection
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rdoSelection.SelectedIndex = 1 Then
            m_Selection = GTINOrDUNSSelections.DUNS
        Else
            m_Selection = GTINOrDUNSSelections.GTIN
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Selection = GTINOrDUNSSelections.Cancel
        Me.Close()
    End Sub

End Class
