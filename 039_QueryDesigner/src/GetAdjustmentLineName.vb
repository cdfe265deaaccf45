Imports NorteVo.Globals
Imports NorteVo.bsMsgBox

''' <summary>
''' Asks for the name of a new forecast adjustment line. The caller reads SelectedValue only when
''' Status is True.
''' </summary>
Public Class GetAdjustmentLineName

    Private m_Status As Boolean

    Private Sub GetAdjustmentLineName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property SelectedValue() As String
        Get
            Return txtName.Text.Trim
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The dialog stays open until a name is given.
        If txtName.Text.Trim = "" Then
            bsMessageBox("Please enter a name for the adjustment line.", Buttons.OK, MsgBoxStyle.Exclamation, "Validation")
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
