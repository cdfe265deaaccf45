''' <summary>
''' Prompts for one decimal value and reports back what the user chose. The constructor seeds the
''' value, labels and caption, and sets the form height to end 50 pixels below either the
''' spread-option list or the text box, which hides the list when ShowSpreadOptions is False; Load
''' then copies the starting value into the text box. OK accepts only text that converts to Decimal,
''' sets Status to True and closes; Cancel sets Status to False and closes, and Status also stays
''' False if the form is closed any other way. Afterwards a caller reads Status, then NewValue,
''' which converts the text box contents again, and SpreadOption, which maps list positions 0 to 4
''' onto the matching enum member and yields Allocation when nothing is selected. ShowPercentSign
''' only makes the percent label visible.
''' </summary>
Public Class GetForecastValueForm
    Private m_CurrentValue As Decimal
    Private m_NewValue As Decimal
    Private m_Status As Boolean

#Region "Enumerations"
    Public Enum SpreadOptions
        Allocation = 0
        Evenly = 1
        EvenlyToNonZero = 2
        Addition = 3
        AdditionToNonZero = 4
    End Enum
#End Region

#Region "New Lifetime Methods"
    Public Sub New(ByVal CurrentValue As Decimal, ByVal Header As String, ByVal DescriptiveLabel As String, _
                   ByVal SelectionString As String, ByVal ShowSpreadOptions As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_Status = False
        m_CurrentValue = CurrentValue
        m_NewValue = CurrentValue
        lblPercentSign.Visible = False
        lblSelection.Text = ""
        lblDescriptiveLabel.Text = DescriptiveLabel
        lblSelection.Text = IIf(SelectionString Is Nothing, "", SelectionString)
        Me.Text = Header
        If ShowSpreadOptions Then
            Me.Height = rdoSpreadOptions.Top + rdoSpreadOptions.Height + 50
        Else
            Me.Height = txtValue.Top + txtValue.Height + 50
        End If
    End Sub

    Private Sub AllocateToValueForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtValue.Text = m_CurrentValue.ToString
    End Sub
#End Region

#Region "Public Property Procedures"
    Public ReadOnly Property Status() As Boolean
        Get
            Status = m_Status
        End Get
    End Property

    Public ReadOnly Property NewValue() As Decimal
        Get
            NewValue = CDec(txtValue.Text)
        End Get
    End Property

    Public ReadOnly Property SpreadOption() As SpreadOptions
        Get
            Select Case rdoSpreadOptions.SelectedIndex
                Case 0 : SpreadOption = SpreadOptions.Allocation
                Case 1 : SpreadOption = SpreadOptions.Evenly
                Case 2 : SpreadOption = SpreadOptions.EvenlyToNonZero
                Case 3 : SpreadOption = SpreadOptions.Addition
                Case 4 : SpreadOption = SpreadOptions.AdditionToNonZero
            End Select
        End Get
    End Property
#End Region

    Public Sub ShowPercentSign()
        lblPercentSign.Visible = True
    End Sub

#Region "OK and Cancel Click"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Text that does not convert is rejected here, before Status is set, and the dialog stays open.
        Try
            m_NewValue = CType(txtValue.Text, Decimal)
        Catch ex As InvalidCastException
            txtValue.Focus()
            txtValue.SelectAll()
            Return
        End Try
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
#End Region
End Class
