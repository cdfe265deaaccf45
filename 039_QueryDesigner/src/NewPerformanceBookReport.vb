' Modal dialog that collects a name and description for a new performance book report. The caller
' reads ReportName, Description and Status after it closes. Status becomes True only when OK is
' pressed with a non-blank name; Cancel or the window's close box leaves it False.
#Region " NewPerformanceBookReport "
Public Class NewPerformanceBookReport
    Dim m_Status As Boolean

    Private Sub NewPerformanceBookReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load resets the flag, so any Status value set by the caller before showing the form is
        ' discarded.
        m_Status = False
        Me.txtName.Focus()
    End Sub

#Region " Properties "
    Public Property ReportName() As String
        Get
            ' Returns the text untrimmed, even though validation trims it.
            Return txtName.Text
        End Get
        Set(ByVal value As String)
            txtName.Text = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return txtDescription.Text
        End Get
        Set(ByVal value As String)
            txtDescription.Text = value
        End Set
    End Property
    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal value As Boolean)
            m_Status = value
        End Set
    End Property
#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Trim makes a name of only spaces count as empty; the form stays open and Status stays
        ' False.
        If Me.txtName.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a name for this Performance Book Report", NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            Exit Sub
        End If

        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
#End Region
