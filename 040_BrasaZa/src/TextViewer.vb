' Read-only text display window. Callers set the text and the font through its methods before
' showing it.
Imports System.Windows.Forms

Public Class TextViewer
    Private Sub TextViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Focus starts on the Close button.
        btnClose.Focus()
    End Sub

    Public Sub SetText(ByVal sText As String)
        txtText.Text = sText
    End Sub

    Public Sub SetFontSize(ByVal size As Single)
        With txtText
            ' The new font reuses the old family and style, so SetFontSize(12) changes only the
            ' size. Using then disposes the replaced font.
            Using currentFont As System.Drawing.Font = .Font
                .Font = New System.Drawing.Font(currentFont.FontFamily, size, currentFont.Style)
            End Using
        End With
    End Sub

    Public Sub SetToFixedFont()
        txtText.Font = New System.Drawing.Font("Courier New", 10!, System.Drawing.FontStyle.Regular)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
