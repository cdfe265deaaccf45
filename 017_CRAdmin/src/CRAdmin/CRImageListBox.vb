' Owner-drawn list box that draws an icon from an ImageList before each item's text, using the
' image index stored on each CRImageListItem. The second constructor copies an existing ListBox's
' settings and items, then takes its place among the parent's controls.
Namespace CRAdmin

    Public Class CRImageListBox
        Inherits ListBox

        Private _imageList As ImageList
        Private _imageindexmember As String
        Private _imageIndex As Integer

        Public Property ImageList() As ImageList
            Get
                Return Me._imageList
            End Get
            Set(ByVal Value As ImageList)
                Me._imageList = Value
                ' Row height follows the image height so each row fits one image. Setting Nothing
                ' leaves the height unchanged.
                If Not Me._imageList Is Nothing Then Me.ItemHeight = Me._imageList.ImageSize.Height
            End Set
        End Property

        Public Property ImageIndex() As Integer
            Get
                Return _imageIndex
            End Get
            Set(ByVal Value As Integer)
                _imageIndex = Value
            End Set
        End Property

        Public ReadOnly Property SelectedText() As String
            Get
                ' Reads the DisplayMember property by reflection. A name that is not a public
                ' property of the item makes GetProperty return Nothing, and the read then throws.
                If SelectedItem Is Nothing Then Return String.Empty

                If Me.DisplayMember = String.Empty Then
                    SelectedText = SelectedItem.ToString()
                Else
                    SelectedText = SelectedItem.GetType().GetProperty(Me.DisplayMember).GetValue(SelectedItem, Nothing)
                End If
            End Get
        End Property

        Protected Overrides Sub OnDrawItem(ByVal ea As DrawItemEventArgs)
            Dim rect As Rectangle
            Dim imgSize As Size
            Dim itemText As String
            Dim ndx As Integer
            Dim textBrush As New SolidBrush(ea.ForeColor)

            ea.DrawBackground()
            ea.DrawFocusRectangle()

            rect = ea.Bounds
            Try
                If Not ImageList Is Nothing Then
                    imgSize = Me.ImageList.ImageSize
                End If

                ' Items must be CRImageListItem, and any other item fails the cast so the Catch
                ' draws its plain text. ea.Index is -1 when the list is empty, which also lands in
                ' the Catch and draws the control's Text.
                ndx = DirectCast(Items(ea.Index), CRImageListItem).ImageIndex
                itemText = DirectCast(Items(ea.Index), CRImageListItem).ToString()

                ' An index of -1 means no image. The text is shifted right by the image width,
                ' which is zero without an ImageList. With an index but no ImageList, Draw throws
                ' and the Catch draws text only.
                If ndx <> -1 Then
                    Me.ImageList.Draw(ea.Graphics, rect.Left, rect.Top, ndx)
                    ea.Graphics.DrawString(itemText, ea.Font, textBrush, rect.Left + imgSize.Width, rect.Top)
                Else
                    ea.Graphics.DrawString(itemText, ea.Font, textBrush, rect.Left, rect.Top)
                End If

            Catch ex As Exception
                If ea.Index <> -1 Then
                    ea.Graphics.DrawString(Items(ea.Index).ToString(), ea.Font, textBrush, rect.Left, rect.Top)
                Else
                    ea.Graphics.DrawString(Text, ea.Font, textBrush, rect.Left, rect.Top)
                End If
            Finally
                ' The brush is disposed on every path, and the base call still raises the DrawItem
                ' event.
                textBrush.Dispose()
                MyBase.OnDrawItem(ea)
            End Try

        End Sub

        Public Sub New()
            ' OwnerDrawFixed makes the control call OnDrawItem for each row, with one shared
            ' height.
            Me.DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Public Sub New(ByRef lbo As ListBox)

            Dim c_oParent As Object
            Dim values As Object()
            Dim lb As CRImageListBox

            Me.ColumnWidth = lbo.ColumnWidth
            Me.MultiColumn = lbo.MultiColumn

            Me.Anchor = lbo.Anchor
            Me.BackColor = lbo.BackColor
            Me.BackgroundImage = lbo.BackgroundImage
            Me.CausesValidation = lbo.CausesValidation
            Me.ContextMenu = lbo.ContextMenu
            Me.DataSource = lbo.DataSource
            Me.DisplayMember = lbo.DisplayMember

            Me.Dock = lbo.Dock
            Me.Enabled = lbo.Enabled
            Me.Font = lbo.Font
            Me.ForeColor = lbo.ForeColor
            Me.IntegralHeight = lbo.IntegralHeight

            ' Items are copied only when there is no DataSource, since a bound list gets its items
            ' from the source and does not accept direct additions.
            If lbo.DataSource Is Nothing AndAlso lbo.Items.Count > 0 Then
                values = New Object(lbo.Items.Count - 1) {}
                lbo.Items.CopyTo(values, 0)
                Me.Items.AddRange(values)
            End If

            ' Sorted is set after the items are added, so a sorted source list sorts the copies
            ' too.
            Me.Sorted = lbo.Sorted
            Me.Text = lbo.Text
            Me.TabStop = lbo.TabStop
            Me.ValueMember = lbo.ValueMember
            Me.Visible = lbo.Visible

            Me.Location = lbo.Location
            Me.Size = lbo.Size
            Me.TabIndex = lbo.TabIndex

            Me.DrawMode = DrawMode.OwnerDrawFixed
            Me.ItemHeight = lbo.ItemHeight

            ' The parent is used late-bound. The original list must have a parent or this throws,
            ' and it is taken out of the parent's controls but not disposed.
            c_oParent = lbo.Parent
            c_oParent.Controls.Remove(lbo)
            c_oParent.Controls.Add(Me)
            Me._imageIndex = 0
        End Sub

    End Class

    ''' <summary>
    ''' Pairs display text with an image index for CRImageListBox. An index of -1 draws the text
    ''' without an image, and ToString returns Text so the list shows it.
    ''' </summary>
    Public Class CRImageListItem
        Public Text As String
        Public ImageIndex As Integer

        Public Sub New(ByVal ItemText As String, ByVal Index As Integer)
            Me.Text = ItemText
            Me.ImageIndex = Index
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

End Namespace
