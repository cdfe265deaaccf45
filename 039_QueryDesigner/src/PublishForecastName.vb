Imports NorteVo.Globals
Imports NorteVo.bsMsgBox

''' <summary>
''' Asks for the name a forecast is published under, offering the names already published, with
''' the date format and the rows per transaction of the copy. The caller reads the values only when
''' Status is True.
''' </summary>
Public Class PublishForecastName

    Private m_Status As Boolean

    Public Sub New(ByVal ExistingNames As ArrayList, ByVal ExistingForecastName As String)
        InitializeComponent()
        If ExistingNames IsNot Nothing Then
            For Each s As String In ExistingNames
                cboName.Properties.Items.Add(s)
            Next
        End If
        cboName.Text = IIf(ExistingForecastName Is Nothing, "", ExistingForecastName)
    End Sub

    Private Sub PublishForecastName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property SelectedValue() As String
        Get
            Return cboName.Text.Trim
        End Get
    End Property

    Public Property DateFormat() As String
        Get
            Return txtDateFormat.Text
        End Get
        Set(ByVal value As String)
            txtDateFormat.Text = value
        End Set
    End Property

    Public Property RowsPerTransaction() As Integer
        Get
            Return CInt(spnRowsPerTransaction.Value)
        End Get
        Set(ByVal value As Integer)
            spnRowsPerTransaction.Value = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The dialog stays open until a name is given.
        If cboName.Text.Trim = "" Then
            bsMessageBox("Please enter a name for the forecast.", Buttons.OK, MsgBoxStyle.Exclamation, "Validation")
            Return
        End If
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
