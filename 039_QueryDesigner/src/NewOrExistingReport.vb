''' <summary>
''' A small dialog that shows a prompt and a two-option radio list, where index 0 maps to New and
''' index 1 to Existing. Callers set Prompt and NewOrExisting, show the form, and after it closes
''' read Status to learn whether OK was pressed. Each time the form loads, Status goes back to False
''' and the first option is selected.
''' </summary>
Public Class NewOrExistingReport
    Dim m_Status As Boolean
    Public Enum NewOrExistingTypes
        [New] = 0
        [Existing] = 1
    End Enum

    Private Sub NewOrExistingReport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        rdoNewOrExisting.SelectedIndex = 0
    End Sub
    Public ReadOnly Property [Status]() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public Property Prompt() As String
        Get
            Return lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
        End Set
    End Property
    Public Property NewOrExisting() As NewOrExistingTypes
        Get
            ' Any index other than 0 or 1, such as -1 when nothing is selected, falls through the
            ' Select, so the property returns the enum default 0, which is New.
            Select Case rdoNewOrExisting.SelectedIndex
                Case 0
                    Return NewOrExistingTypes.New
                Case 1
                    Return NewOrExistingTypes.Existing
            End Select
        End Get
        Set(ByVal value As NewOrExistingTypes)
            Select Case value
                Case NewOrExistingTypes.New
                    rdoNewOrExisting.SelectedIndex = 0
                Case NewOrExistingTypes.Existing
                    rdoNewOrExisting.SelectedIndex = 1
                ' Values outside the enum leave the current selection unchanged.
                Case Else
            End Select
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only OK sets Status to True, so closing from the title bar leaves the False set at load.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
