''' <summary>
''' Lets the user pick one name from a list passed to the constructor; the Load handler fills the
''' list box and preselects the first entry. OK or Cancel records the choice in SelectedSheet and
''' Status, then closes the form. Closing the form any other way leaves Status False and
''' SelectedSheet Nothing.
''' </summary>
Public Class GetSheetNames
    Inherits DevExpress.XtraEditors.XtraForm

    Private m_Sheets As ArrayList
    Private m_SelectedSheet As String
    Private m_Status As Boolean
    Public Sub New(ByVal Sheets As ArrayList)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_Sheets = Sheets
    End Sub

    Private Sub GetSheetNames_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A Nothing list becomes empty, so the form opens with no entries.
        If m_Sheets Is Nothing Then
            m_Sheets = New ArrayList
        End If
        Dim TabName As String
        For Each TabName In m_Sheets
            lstWorksheets.Items.Add(TabName)
        Next
        ' Preselecting the first entry lets OK return a name without a click.
        If lstWorksheets.Items.Count > 0 Then
            lstWorksheets.SelectedIndex = 0
        End If
    End Sub
    Public ReadOnly Property SelectedSheet() As String
        Get
            Return m_SelectedSheet
        End Get
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_SelectedSheet = CStr(lstWorksheets.SelectedItem)
        ' An empty list gives Nothing here, so Status is False.
        m_Status = (m_SelectedSheet IsNot Nothing)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves an empty string, not Nothing, so callers should test Status.
        m_SelectedSheet = ""
        m_Status = False
        Me.Close()
    End Sub
End Class
