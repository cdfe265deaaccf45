''' <summary>
''' Dialog form that reports through Status whether the user closed it with OK; callers read Status
''' after it closes.
''' </summary>
Public Class QuadrantProperties
    Public Status As Boolean
    Private Sub QuadrantProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Reset on each load, so a window closed without OK reads False.
        Status = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Status = False
        Me.Close()
    End Sub
End Class
