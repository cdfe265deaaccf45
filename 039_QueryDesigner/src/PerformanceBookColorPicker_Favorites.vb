' Draws gradient previews for pie color slots 8 to 12 and saves, lists, loads and deletes favorite
' chart color schemes as XML files in a per-user folder. Saving packs the form's twelve pie
' gradient pairs and twelve line colors into a palettes object and serializes it under a name the
' user types. ReloadFavoritesList then refills the favorites combo from the folder's file names.
' Closing the combo's drop-down deserializes the chosen file back into those same color fields,
' and deleting removes the file and refills the list. Each of these four methods builds the folder
' path the same way and creates the folder if it is missing, so none depends on another having run
' first.
Imports System.Drawing.Drawing2D
Imports NorteVo
Imports NorteVo.Globals

Partial Public Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm

#Region "InitSettings"
    ''' <summary>
    ''' Paints the preview for pie slot 8 as a left-to-right gradient from the PieColorFrom8
    ''' control's color to the PieColorTo8 control's color. It then draws a raised inner 3D border
    ''' on the same rectangle, after the fill, so the frame sits on top of the gradient. The
    ''' handlers for slots 9 to 12 below repeat this with their own controls.
    ''' </summary>
    Private Sub SamplePieColor8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor8.Paint
        Dim g As Graphics = e.Graphics
        ' The rectangle starts at 0,0 because Paint coordinates are relative to the control
        ' itself, so the gradient spans the control's full current width and height.
        Dim rect = New Rectangle(0, 0, SamplePieColor8.Width, SamplePieColor8.Height)
        Dim brush = New LinearGradientBrush(rect, Me.PieColorFrom8.Color, Me.PieColorTo8.Color, LinearGradientMode.Horizontal)
        g.FillRectangle(brush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
    End Sub


    ''' <summary>
    ''' Same preview as slot 8, using the slot 9 from/to color controls.
    ''' </summary>
    Private Sub SamplePieColor9_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor9.Paint
        Dim g As Graphics = e.Graphics
        Dim rect = New Rectangle(0, 0, SamplePieColor9.Width, SamplePieColor9.Height)
        Dim brush = New LinearGradientBrush(rect, Me.PieColorFrom9.Color, Me.PieColorTo9.Color, LinearGradientMode.Horizontal)
        g.FillRectangle(brush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
    End Sub


    Private Sub SamplePieColor10_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor10.Paint
        Dim g As Graphics = e.Graphics
        Dim rect = New Rectangle(0, 0, SamplePieColor10.Width, SamplePieColor10.Height)
        Dim brush = New LinearGradientBrush(rect, Me.PieColorFrom10.Color, Me.PieColorTo10.Color, LinearGradientMode.Horizontal)
        g.FillRectangle(brush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
    End Sub


    Private Sub SamplePieColor11_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor11.Paint
        Dim g As Graphics = e.Graphics
        Dim rect = New Rectangle(0, 0, SamplePieColor11.Width, SamplePieColor11.Height)
        Dim brush = New LinearGradientBrush(rect, Me.PieColorFrom11.Color, Me.PieColorTo11.Color, LinearGradientMode.Horizontal)
        g.FillRectangle(brush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
    End Sub


    Private Sub SamplePieColor12_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor12.Paint
        Dim g As Graphics = e.Graphics
        Dim rect = New Rectangle(0, 0, SamplePieColor12.Width, SamplePieColor12.Height)
        Dim brush = New LinearGradientBrush(rect, Me.PieColorFrom12.Color, Me.PieColorTo12.Color, LinearGradientMode.Horizontal)
        g.FillRectangle(brush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedInner)
    End Sub


#End Region
#Region "Favorite Color Schemes"
    ''' <summary>
    ''' Serializes the current twelve pie gradient pairs and twelve line colors into an XML file
    ''' named by the user, then refreshes the favorites combo and selects the new entry.
    ''' </summary>
    Private Sub BtnAddFavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddFavorite.Click
        Dim fcolor As PBLib.ELDENIA.PerformanceBooks.Reports.color
        Dim lstream As System.IO.FileStream = Nothing
        Dim GetNameForm As GetNameForm
        Dim palette As New PBLib.ELDENIA.PerformanceBooks.Reports.palettes

        ' Both lists must exist before items are added. Each list is filled in slot order 1 to 12,
        ' and the loader reads the entries back by index 0 to 11 in that same order.
        palette.lineSeries = New PBLib.ELDENIA.PerformanceBooks.Reports.lineSeries
        palette.pieSeries = New PBLib.ELDENIA.PerformanceBooks.Reports.pieSeries

        Try
            ' Each pie entry stores the slot's start and end colors with ratios fixed at "0" and
            ' "1". Only the two colors are read back when a favorite is loaded.
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom1
            fcolor.toValue = cPieColorTo1
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom2
            fcolor.toValue = cPieColorTo2
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom3
            fcolor.toValue = cPieColorTo3
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom4
            fcolor.toValue = cPieColorTo4
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom5
            fcolor.toValue = cPieColorTo5
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom6
            fcolor.toValue = cPieColorTo6
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom7
            fcolor.toValue = cPieColorTo7
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom8
            fcolor.toValue = cPieColorTo8
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom9
            fcolor.toValue = cPieColorTo9
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom10
            fcolor.toValue = cPieColorTo10
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom11
            fcolor.toValue = cPieColorTo11
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)
            fcolor = New PBLib.ELDENIA.PerformanceBooks.Reports.color
            fcolor.fromValue = cPieColorFrom12
            fcolor.toValue = cPieColorTo12
            fcolor.fromRatio = "0"
            fcolor.toRatio = "1"
            palette.pieSeries.Add(fcolor)


            ' Line entries carry only a start color and a fixed weight of "3". As with the pie
            ' ratios, the loader restores just the color.
            Dim linestroke As PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor1
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor2
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor3
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor4
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor5
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor6
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor7
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor8
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor9
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor10
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor11
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)
            linestroke = New PBLib.ELDENIA.PerformanceBooks.Reports.stroke
            linestroke.fromColor = cLineColor12
            linestroke.weight = "3"
            palette.lineSeries.Add(linestroke)

            Dim sPath As String
            sPath = GetMyDocumentsPath()
            ' GetMyDocumentsPath is concatenated without a separator, so its result must end in a
            ' backslash for the new folder to land inside it.
            sPath = sPath & "ELDENIA\FavChartColors\"

            If Not System.IO.Directory.Exists(sPath) Then System.IO.Directory.CreateDirectory(sPath)

            GetNameForm = New GetNameForm
            GetNameForm.Setup("Name:", "Favorites")
            GetNameForm.ShowDialog()
            ' When Status is False nothing is written, and the method ends with only the Finally
            ' block running.
            If GetNameForm.Status Then
                ' An existing file with this name is replaced only after the user answers Yes. No
                ' leaves through Exit Sub, and Finally still runs with lstream still Nothing.
                ' NewName is used directly as the file name, so characters a file name cannot hold
                ' make the FileStream constructor throw, and the Catch reports it.
                If System.IO.File.Exists(sPath & GetNameForm.NewName & ".xml") AndAlso bsMessageBox(GetNameForm.NewName & " already exists.  Overwrite?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Exclamation, "Overwrite?") = bsMsgBox.ReturnValues.No Then Exit Sub
                ' FileMode.Create truncates an existing file, so a confirmed overwrite replaces
                ' the whole old scheme rather than merging with it.
                lstream = New System.IO.FileStream(sPath & GetNameForm.NewName & ".xml", IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                If lstream IsNot Nothing Then
                    Dim settings As New System.Xml.Serialization.XmlSerializer(GetType(PBLib.ELDENIA.PerformanceBooks.Reports.palettes))
                    settings.Serialize(lstream, palette)
                    ' The list is reloaded while the stream is still open. The file already exists
                    ' on disk at this point, so its name is among those listed and can be selected
                    ' by setting the text.
                    ReloadFavoritesList()
                    cboFavorites.Text = GetNameForm.NewName
                End If

            End If
        Catch ex As Exception
            ' Any failure, from folder creation through serialization, is shown to the user
            ' instead of being rethrown.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            ' Closing here releases the file on success, on error and after an overwrite refusal
            ' alike.
            If lstream IsNot Nothing Then
                lstream.Close()
                lstream = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refills the favorites combo from the names of all files in the folder, creating the folder
    ''' first so GetFiles is not run on a missing directory.
    ''' </summary>
    Private Sub ReloadFavoritesList()
        Dim sPath As String
        sPath = GetMyDocumentsPath()
        sPath = sPath & "ELDENIA\FavChartColors\"

        If Not System.IO.Directory.Exists(sPath) Then System.IO.Directory.CreateDirectory(sPath)

        ' Clearing first keeps repeated reloads after a save or delete from duplicating entries.
        cboFavorites.Properties.Items.Clear()

        Dim di As System.IO.DirectoryInfo
        Dim fi As System.IO.FileInfo = Nothing
        Dim fileList As System.IO.FileInfo()
        Dim i As Integer

        di = New IO.DirectoryInfo(sPath)
        fileList = di.GetFiles

        For i = 0 To fileList.GetUpperBound(0)
            fi = fileList(i)
            ' The shown name is everything before the first ".xml", matched case-insensitively
            ' through ToUpper; InStr is 1-based, hence the -1. For "Blues.XML", InStr returns 6
            ' and Substring(0, 5) gives "Blues". Every file in the folder is assumed to contain
            ' ".xml": for one that does not, InStr returns 0 and Substring(0, -1) throws out of
            ' this method to its caller.
            cboFavorites.Properties.Items.Add(fi.Name.Substring(0, InStr(fi.Name.ToUpper(), ".XML") - 1))
        Next
    End Sub

    ''' <summary>
    ''' Loads the favorite named in the combo text as its drop-down closes, copying the stored
    ''' colors back into the form's line and pie color fields. The file name is the text plus
    ''' ".xml", matching how BtnAddFavorite saves it. e.Cancel is never set, so the drop-down closes
    ''' whether or not loading succeeds.
    ''' </summary>
    Private Sub cboFavorites_QueryCloseUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboFavorites.QueryCloseUp

        Dim lstream As System.IO.FileStream = Nothing
        Try
            Dim fName As String
            fName = cboFavorites.Text
            fName = fName & ".xml"

            Dim lPalettes As PBLib.ELDENIA.PerformanceBooks.Reports.palettes
            Dim sPath As String
            sPath = GetMyDocumentsPath()
            sPath = sPath & "ELDENIA\FavChartColors\"
            If Not System.IO.Directory.Exists(sPath) Then System.IO.Directory.CreateDirectory(sPath)

            ' A missing file makes FileMode.Open throw. The empty Catch below swallows that, along
            ' with any other failure, so the user sees no message and the colors stay as they
            ' were.
            lstream = New System.IO.FileStream(sPath & fName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            If lstream IsNot Nothing Then
                Dim settings As New System.Xml.Serialization.XmlSerializer(GetType(PBLib.ELDENIA.PerformanceBooks.Reports.palettes))
                ' XML that does not match the palettes type makes Deserialize throw. That is
                ' swallowed too, and no color field changes.
                lPalettes = settings.Deserialize(lstream)

                If Not lPalettes Is Nothing Then

                    ' Line colors are restored by fixed index 0 to 11, the order BtnAddFavorite
                    ' wrote them. A list with fewer than 12 entries throws at the first missing
                    ' index: fields assigned before that keep their new values, later ones keep
                    ' their old values, and the pie colors are not touched at all.
                    If Not lPalettes.lineSeries Is Nothing Then
                        cLineColor1 = lPalettes.lineSeries.Item(0).fromColor
                        cLineColor2 = lPalettes.lineSeries.Item(1).fromColor
                        cLineColor3 = lPalettes.lineSeries.Item(2).fromColor
                        cLineColor4 = lPalettes.lineSeries.Item(3).fromColor
                        cLineColor5 = lPalettes.lineSeries.Item(4).fromColor
                        cLineColor6 = lPalettes.lineSeries.Item(5).fromColor
                        cLineColor7 = lPalettes.lineSeries.Item(6).fromColor
                        cLineColor8 = lPalettes.lineSeries.Item(7).fromColor
                        cLineColor9 = lPalettes.lineSeries.Item(8).fromColor
                        cLineColor10 = lPalettes.lineSeries.Item(9).fromColor
                        cLineColor11 = lPalettes.lineSeries.Item(10).fromColor
                        cLineColor12 = lPalettes.lineSeries.Item(11).fromColor
                    End If

                    ' All pie start colors are copied before any end colors. With a 5-entry list,
                    ' for example, Item(5) throws while cPieColorFrom6 is being set. Start colors
                    ' 1 to 5 change, and no end color changes.
                    If Not lPalettes.pieSeries Is Nothing Then
                        cPieColorFrom1 = lPalettes.pieSeries.Item(0).fromValue
                        cPieColorFrom2 = lPalettes.pieSeries.Item(1).fromValue
                        cPieColorFrom3 = lPalettes.pieSeries.Item(2).fromValue
                        cPieColorFrom4 = lPalettes.pieSeries.Item(3).fromValue
                        cPieColorFrom5 = lPalettes.pieSeries.Item(4).fromValue
                        cPieColorFrom6 = lPalettes.pieSeries.Item(5).fromValue
                        cPieColorFrom7 = lPalettes.pieSeries.Item(6).fromValue
                        cPieColorFrom8 = lPalettes.pieSeries.Item(7).fromValue
                        cPieColorFrom9 = lPalettes.pieSeries.Item(8).fromValue
                        cPieColorFrom10 = lPalettes.pieSeries.Item(9).fromValue
                        cPieColorFrom11 = lPalettes.pieSeries.Item(10).fromValue
                        cPieColorFrom12 = lPalettes.pieSeries.Item(11).fromValue

                        cPieColorTo1 = lPalettes.pieSeries.Item(0).toValue
                        cPieColorTo2 = lPalettes.pieSeries.Item(1).toValue
                        cPieColorTo3 = lPalettes.pieSeries.Item(2).toValue
                        cPieColorTo4 = lPalettes.pieSeries.Item(3).toValue
                        cPieColorTo5 = lPalettes.pieSeries.Item(4).toValue
                        cPieColorTo6 = lPalettes.pieSeries.Item(5).toValue
                        cPieColorTo7 = lPalettes.pieSeries.Item(6).toValue
                        cPieColorTo8 = lPalettes.pieSeries.Item(7).toValue
                        cPieColorTo9 = lPalettes.pieSeries.Item(8).toValue
                        cPieColorTo10 = lPalettes.pieSeries.Item(9).toValue
                        cPieColorTo11 = lPalettes.pieSeries.Item(10).toValue
                        cPieColorTo12 = lPalettes.pieSeries.Item(11).toValue
                    End If

                End If

            End If
        Catch ex As Exception

        Finally
            ' Closing here releases the file whether loading succeeded or failed.
            If lstream IsNot Nothing Then
                lstream.Close()
                lstream = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the favorite file named by the combo text after the user confirms, then clears the
    ''' text and refills the list.
    ''' </summary>
    Private Sub btnDeleteFavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFavorite.Click
        Dim folderName As String = ""
        Try
            ' The blank check trims the text, but the file name built below does not. Text with
            ' leading or trailing spaces passes here, yet looks for a file whose name includes
            ' those spaces.
            If cboFavorites.Text.Trim() = "" Then
                bsMessageBox("Please select a favorite to remove...", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
                Exit Sub
            End If
            If bsMessageBox("Remove Favorite: " + cboFavorites.Text + "?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Exclamation, "Remove?") = bsMsgBox.ReturnValues.No Then Exit Sub

            folderName = cboFavorites.Text
            folderName = folderName & ".xml"

            Dim sPath As String
            sPath = GetMyDocumentsPath()
            sPath = sPath & "ELDENIA\FavChartColors\"

            If Not System.IO.Directory.Exists(sPath) Then System.IO.Directory.CreateDirectory(sPath)

            ' When no such file exists, nothing is deleted, the text stays and the list is not
            ' reloaded. Exceptions from the delete are swallowed by the empty Catch, with no
            ' message.
            If System.IO.File.Exists(sPath & folderName) Then
                System.IO.File.Delete(sPath & folderName)
                cboFavorites.Text = ""
                ReloadFavoritesList()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region
End Class
