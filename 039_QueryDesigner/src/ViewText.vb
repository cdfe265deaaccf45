''' <summary>
''' The text viewer the query designer opens on logs and messages: BrasaZa's TextViewer filled with
''' the text it is made with, with a chosen font and a size relative to the screen.
''' </summary>
Public Class ViewText
    Inherits BrasaZa.TextViewer

    Public Sub New(ByVal Text As String)
        MyBase.New()
        SetText(Text)
    End Sub

    Public Sub SetFont(ByVal FontName As String, ByVal Size As Single)
        Me.Controls("txtText").Font = New System.Drawing.Font(FontName, Size)
    End Sub

    ''' <summary>
    ''' Fraction is the share of the screen's working area the window takes in each direction, so
    ''' 0.7 gives a window 70% as wide and as high as the screen.
    ''' </summary>
    Public Sub SizeWindow(ByVal Fraction As Decimal)
        Dim Area As System.Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.Size = New System.Drawing.Size(CInt(Area.Width * Fraction), CInt(Area.Height * Fraction))
    End Sub

End Class
