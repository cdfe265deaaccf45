''' <summary>
''' Form that shows one QuadrantObject in its pnlControl panel with the quadrant's editing and
''' navigation buttons and labels hidden; its close button simply closes the form.
''' </summary>
Public Class PerformanceBookQuadrantZoom

    Private Sub PerformanceBookQuadrantZoom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub SetControl(ByRef ctrl As QuadrantObject)
        ctrl.btnZoom.Visible = False
        ctrl.btnConfigDropDown.Visible = False
        ctrl.btnClearList.Visible = False
        ctrl.lblClose.Visible = False
        ctrl.lblDragDrop.Visible = False
        ctrl.btnConfigureEvents.Visible = False
        ctrl.btnCube.Visible = False
        ' Adding the control here moves it out of any container that held it before, so it leaves
        ' its previous place.
        Me.pnlControl.Controls.Add(ctrl)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
