Imports DevExpress.Utils

''' <summary>
''' Dialog that edits one appearance of a report grid (its colours and font) in a property grid. The
''' report forms open it from their appearance buttons with the grid's cell, selected cell, total or
''' grand total appearance; each change applies to that appearance as it is made.
''' </summary>
Public Class PivotGridAppearanceProperties
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal Appearance As AppearanceObject, ByVal Caption As String)
        Dim props As New System.Windows.Forms.PropertyGrid
        Dim ok As New System.Windows.Forms.Button

        Me.Text = Caption
        Me.Size = New System.Drawing.Size(360, 320)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow

        props.Dock = System.Windows.Forms.DockStyle.Fill
        props.ToolbarVisible = False
        props.SelectedObject = Appearance

        ok.Text = "OK"
        ok.Dock = System.Windows.Forms.DockStyle.Bottom
        ok.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Controls.Add(props)
        Me.Controls.Add(ok)
        Me.AcceptButton = ok
    End Sub

End Class
