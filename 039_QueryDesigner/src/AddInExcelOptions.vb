''' <summary>
''' Dialog that collects export options: each Boolean property reads and writes a checkbox and
''' Description wraps a text box, so a caller can preset values before showing the form and read
''' them back afterwards. Status records how the dialog ended: Load clears it, OK sets it True and
''' Cancel sets it False, so the caller should check Status before using the properties.
''' </summary>
Public Class AddInExcelOptions

    ''' <summary>
    ''' Stays False when the form is closed without either button, for example from the title bar,
    ''' because only btnOK sets it True.
    ''' </summary>
    Public Status As Boolean

    Private Sub AddInExcelOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Status = False
    End Sub

    Public Property IncludePivotTable() As Boolean
        Get
            Return chkIncludePivotTable.Checked
        End Get
        Set(ByVal value As Boolean)
            chkIncludePivotTable.Checked = value
        End Set
    End Property

    Public Property RunViaZENTAVIO() As Boolean
        Get
            Return chkRunViaZENTAVIO.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRunViaZENTAVIO.Checked = value
        End Set
    End Property

    Public Property DownloadZENTAVIOLog() As Boolean
        Get
            Return chkDownloadZENTAVIOLog.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDownloadZENTAVIOLog.Checked = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return txtDescription.Text
        End Get
        Set(ByVal Value As String)
            txtDescription.Text = Value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Status = False
        Me.Close()
    End Sub

End Class
