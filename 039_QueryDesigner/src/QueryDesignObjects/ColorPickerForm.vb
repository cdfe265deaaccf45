Namespace QueryDesignObjects

    ''' <summary>
    ''' Asks for a colour (the table box's header colour): shows the colour dialog on SelectedColor; Status is True and
    ''' SelectedColor the new colour when the user chose one.
    ''' </summary>
    Public Class ColorPickerForm
        Public SelectedColor As Color
        Public Status As Boolean

        Public Sub ShowDialog()
            Using dlg As New ColorDialog With {.Color = SelectedColor, .FullOpen = True}
                Status = (dlg.ShowDialog() = DialogResult.OK)
                If Status Then SelectedColor = dlg.Color
            End Using
        End Sub
    End Class

End Namespace
