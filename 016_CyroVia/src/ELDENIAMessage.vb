''' <summary>
''' One message line of the ELDENIAMessages panel ("a|b|c"): the first field in bold, the second and
''' the third below it, each wrapped to the width the panel gives.
''' </summary>
Public Class ELDENIAMessage
    Inherits UserControl

    Public Sub New(ByVal field1 As String, ByVal field2 As String, ByVal field3 As String, ByVal width As Integer)
        Dim lbl As Label
        Dim fields As String() = {field3, field2, field1}
        Dim idx As Integer
        Dim total As Integer = 4

        Me.BackColor = Drawing.Color.White
        Me.Width = width
        ' Top-docked labels added later are docked first, so they are added last field first.
        For idx = 0 To fields.GetUpperBound(0)
            lbl = New Label
            lbl.Text = fields(idx)
            If idx = fields.GetUpperBound(0) Then lbl.Font = New Font(Me.Font, FontStyle.Bold)
            lbl.Height = TextRenderer.MeasureText(lbl.Text, lbl.Font, New Size(Math.Max(width - 8, 1), 0), TextFormatFlags.WordBreak).Height + 2
            lbl.Dock = DockStyle.Top
            Me.Controls.Add(lbl)
            total += lbl.Height
        Next
        Me.Height = total
    End Sub

End Class
