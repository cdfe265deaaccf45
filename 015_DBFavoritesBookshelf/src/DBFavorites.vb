' Shows the saved database connections from the favorites file FavDbs.xml and lets the user add,
' remove and pick entries. Each change opens a new FavoritesFile, edits its Favorites collection,
' rebuilds the ListView from that collection, writes the file back, then cleans up and drops the
' object, so m_Favs holds something only while one of those calls runs. Two labels act as add and
' delete buttons: their mouse handlers set a ButtonState field and invalidate the label, and the
' label's Paint handler draws according to that state. An add click is only reported through
' AddButtonClicked, while a double-click reports the chosen item through DBFavorites_ItemSelected.
#Region "Imports"

Imports DBFavoritesBookshelf.DBFavoritesObjects


#End Region

Public Class DBFavorites
    Inherits System.Windows.Forms.UserControl

#Region "Events"
    ''' <summary>
    ''' Raised from lblAdd's click. The control adds nothing itself, so the host has to build a
    ''' ConnectionObject and call Add.
    ''' </summary>
    Event AddButtonClicked()
    ''' <summary>
    ''' Carries the Tag of the first selected list item, which LoadListView sets to the result of
    ''' ConnectionObject.Clone.
    ''' </summary>
    Event DBFavorites_ItemSelected(co As ConnectionObject)
#End Region

#Region "Structures"

    ''' <summary>
    ''' Read by lblAdd_Paint and lblDelete_Paint: MouseIn draws the hover look, MouseClick draws the
    ''' pressed look, and MouseOut draws nothing extra, so the label keeps its normal appearance.
    ''' </summary>
    Public Enum ButtonState As Integer
        MouseIn = 0
        MouseOut
        MouseClick

    End Enum

#End Region

#Region "Private Members"

    Private m_AddButtonState As ButtonState
    Private m_RemoveButtonState As ButtonState
    ''' <summary>
    ''' Assigned only inside LoadFavorites, Add and lblDelete_Click, and set back to Nothing at the
    ''' end of each.
    ''' </summary>
    Private m_Favs As FavoritesFile
#End Region

#Region "Constructor(s)"

#End Region

#Region "Private Methods Methods"
    Private Sub DBFavorites_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Default mouse state for the add/remove button controls.
        m_AddButtonState = ButtonState.MouseOut
        m_RemoveButtonState = ButtonState.MouseOut

        ' Fills the list as soon as the control loads, by reading the favorites file from disk.
        LoadFavorites()

    End Sub

    ''' <summary>
    ''' Draws the header in two passes. The first is a full-size vertical gradient from dark blue to
    ''' linen with a raised border. The second is a white overlay that fades from opaque to alpha 75
    ''' over the top 70 percent of the height, for example 21 of 30 pixels.
    ''' </summary>
    Private Sub pnlHeader_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlHeader.Paint
        Dim graphicsObj As Graphics
        Dim fillRectangle As Rectangle

        graphicsObj = e.Graphics

        'Paint the entire panel.
        fillRectangle = New Rectangle(0, 0, pnlHeader.Width, pnlHeader.Height)

        Dim myFont As Font = New Font(pnlHeader.Font, FontStyle.Bold)
        Dim myBrush As Brush = New SolidBrush(Color.Black)

        Dim myLinearGradientBrush As New Drawing2D.LinearGradientBrush(fillRectangle, Color.DarkBlue, Color.Linen, Drawing2D.LinearGradientMode.Vertical)

        ' Fill the rectangle with a gradient.
        graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

        ' Draw the border.
        ControlPaint.DrawBorder3D(graphicsObj, fillRectangle, Border3DStyle.RaisedOuter)

        'Draw glosiness over top of the panel.    
        fillRectangle = New Rectangle(0, 0, pnlHeader.Width - 1, pnlHeader.Height * 0.7)

        ' The first brush is disposed before the variable is reused for the gloss brush, so that
        ' brush is released as well.
        myLinearGradientBrush.Dispose()
        myLinearGradientBrush = New Drawing2D.LinearGradientBrush(fillRectangle, Color.FromArgb(255, Color.White), Color.FromArgb(75, Color.White), Drawing2D.LinearGradientMode.Vertical)
        graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)
        myLinearGradientBrush.Dispose()
        myFont.Dispose()
        myBrush.Dispose()
    End Sub

    ''' <summary>
    ''' The four lblAdd mouse handlers form a small state machine. Enter and mouse-up give MouseIn,
    ''' mouse-down gives MouseClick, and leave gives MouseOut. Each one invalidates the label so
    ''' that Paint redraws it with the new state.
    ''' </summary>
    Private Sub lblAdd_MouseEnter(sender As System.Object, e As System.EventArgs) Handles lblAdd.MouseEnter
        m_AddButtonState = ButtonState.MouseIn
        lblAdd.Invalidate()
    End Sub

    Private Sub lblAdd_MouseLeave(sender As System.Object, e As System.EventArgs) Handles lblAdd.MouseLeave
        m_AddButtonState = ButtonState.MouseOut
        lblAdd.Invalidate()
    End Sub

    Private Sub lblAdd_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lblAdd.MouseDown
        m_AddButtonState = ButtonState.MouseClick
        lblAdd.Invalidate()
    End Sub

    Private Sub lblAdd_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lblAdd.MouseUp
        ' Mouse-up goes back to MouseIn rather than MouseOut because the pointer is still over the
        ' label after the press.
        m_AddButtonState = ButtonState.MouseIn
        lblAdd.Invalidate()
    End Sub

    ''' <summary>
    ''' The two If blocks test different states, so at most one of them runs. In the hover state it
    ''' draws a yellow-to-orange gradient, a border and gloss over the top half, then the plus sign.
    ''' In the pressed state it draws the reversed orange-to-yellow gradient with no gloss. In
    ''' MouseOut nothing is drawn here.
    ''' </summary>
    Private Sub lblAdd_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles lblAdd.Paint
        Dim graphicsObj As Graphics
        Dim fillRectangle As Rectangle

        If m_AddButtonState = ButtonState.MouseIn Then
            graphicsObj = e.Graphics

            'Paint the entire label.
            fillRectangle = New Rectangle(0, 0, lblAdd.Width, lblAdd.Height)

            Dim myFont As Font = New Font(lblAdd.Font, FontStyle.Regular)
            Dim myBrush As Brush = New SolidBrush(Color.Black)

            Dim myLinearGradientBrush As New Drawing2D.LinearGradientBrush(fillRectangle, Color.Yellow, Color.Orange, Drawing2D.LinearGradientMode.Vertical)

            ' Fill the rectangle with a gradient.
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            ' Draw the border.
            ControlPaint.DrawBorder3D(graphicsObj, fillRectangle, Border3DStyle.RaisedOuter)

            'Draw glosiness over top of the label.    
            fillRectangle = New Rectangle(0, 0, lblAdd.Width - 1, lblAdd.Height / 2)

            ' The gloss height is Height / 2, a Double that is converted to Integer. A 15-pixel
            ' label gives 7.5, which rounds to 8.
            myLinearGradientBrush.Dispose()
            myLinearGradientBrush = New Drawing2D.LinearGradientBrush(fillRectangle, Color.FromArgb(255, Color.White), Color.FromArgb(75, Color.White), Drawing2D.LinearGradientMode.Vertical)
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            ' The glyph is drawn after the gloss so that the white overlay does not cover it.
            graphicsObj.DrawString("+", myFont, myBrush, 0, -3)
            myLinearGradientBrush.Dispose()
            myFont.Dispose()
            myBrush.Dispose()
        End If

        If m_AddButtonState = ButtonState.MouseClick Then
            graphicsObj = e.Graphics

            'Paint the entire label.
            fillRectangle = New Rectangle(0, 0, lblAdd.Width, lblAdd.Height)

            Dim myFont As Font = New Font(lblAdd.Font, FontStyle.Regular)
            Dim myBrush As Brush = New SolidBrush(Color.Black)

            Dim myLinearGradientBrush As New Drawing2D.LinearGradientBrush(fillRectangle, Color.Orange, Color.Yellow, Drawing2D.LinearGradientMode.Vertical)

            ' Fill the rectangle with a gradient.
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            ' Draw the border.
            ControlPaint.DrawBorder3D(graphicsObj, fillRectangle, Border3DStyle.RaisedOuter)

            graphicsObj.DrawString("+", myFont, myBrush, 0, -3)
            myLinearGradientBrush.Dispose()
            myFont.Dispose()
            myBrush.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' These handlers follow the same state transitions as lblAdd but update m_RemoveButtonState.
    ''' </summary>
    Private Sub lblDelete_MouseEnter(sender As System.Object, e As System.EventArgs) Handles lblDelete.MouseEnter
        m_RemoveButtonState = ButtonState.MouseIn
        lblDelete.Invalidate()
    End Sub

    Private Sub lblDelete_MouseLeave(sender As System.Object, e As System.EventArgs) Handles lblDelete.MouseLeave
        m_RemoveButtonState = ButtonState.MouseOut
        lblDelete.Invalidate()
    End Sub

    Private Sub lblDelete_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lblDelete.MouseDown
        m_RemoveButtonState = ButtonState.MouseClick
        lblDelete.Invalidate()
    End Sub

    Private Sub lblDelete_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lblDelete.MouseUp
        m_RemoveButtonState = ButtonState.MouseIn
        lblDelete.Invalidate()
    End Sub

    ''' <summary>
    ''' Uses the same hover and pressed scheme as lblAdd_Paint, with the X glyph drawn at (4, 2).
    ''' </summary>
    Private Sub lblDelete_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles lblDelete.Paint
        Dim graphicsObj As Graphics
        Dim fillRectangle As Rectangle

        If m_RemoveButtonState = ButtonState.MouseIn Then
            graphicsObj = e.Graphics

            'Paint the entire label.
            fillRectangle = New Rectangle(0, 0, lblDelete.Width, lblDelete.Height)

            Dim myFont As Font = New Font(lblDelete.Font, FontStyle.Regular)
            Dim myBrush As Brush = New SolidBrush(Color.Black)

            Dim myLinearGradientBrush As New Drawing2D.LinearGradientBrush(fillRectangle, Color.Yellow, Color.Orange, Drawing2D.LinearGradientMode.Vertical)

            ' Fill the rectangle with a gradient.
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            ' Draw the border.
            ControlPaint.DrawBorder3D(graphicsObj, fillRectangle, Border3DStyle.RaisedOuter)

            'Draw glosiness over top of the label.    
            fillRectangle = New Rectangle(0, 0, lblDelete.Width - 1, lblDelete.Height / 2)

            myLinearGradientBrush.Dispose()
            myLinearGradientBrush = New Drawing2D.LinearGradientBrush(fillRectangle, Color.FromArgb(255, Color.White), Color.FromArgb(75, Color.White), Drawing2D.LinearGradientMode.Vertical)
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            graphicsObj.DrawString("X", myFont, myBrush, 4, 2)
            myLinearGradientBrush.Dispose()
            myFont.Dispose()
            myBrush.Dispose()
        End If

        If m_RemoveButtonState = ButtonState.MouseClick Then
            graphicsObj = e.Graphics

            'Paint the entire label.
            fillRectangle = New Rectangle(0, 0, lblDelete.Width, lblDelete.Height)

            Dim myFont As Font = New Font(lblDelete.Font, FontStyle.Regular)
            Dim myBrush As Brush = New SolidBrush(Color.Black)

            Dim myLinearGradientBrush As New Drawing2D.LinearGradientBrush(fillRectangle, Color.Orange, Color.Yellow, Drawing2D.LinearGradientMode.Vertical)

            ' Fill the rectangle with a gradient.
            graphicsObj.FillRectangle(myLinearGradientBrush, fillRectangle)

            ' Draw the border.
            ControlPaint.DrawBorder3D(graphicsObj, fillRectangle, Border3DStyle.RaisedOuter)

            graphicsObj.DrawString("X", myFont, myBrush, 4, 2)
            myLinearGradientBrush.Dispose()
            myFont.Dispose()
            myBrush.Dispose()

        End If

    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Rereads the file on every call instead of keeping it in memory, so the list shows what is on
    ''' disk now.
    ''' </summary>
    Public Sub LoadFavorites()
        m_Favs = New FavoritesFile("FavDbs.xml")
        LoadListView(m_Favs.Favorites)
        m_Favs.Cleanup()
        m_Favs = Nothing
    End Sub

    ''' <summary>
    ''' Clears the items and columns, adds one 200-pixel Name column, and maps each connection type
    ''' to an image index: Odbc 0, Oledb 1, MsSql 2, Oracle 3, Teradata 4, the next listed type 5,
    ''' and any other type 0. The items are gathered into an array and added with one AddRange
    ''' between BeginUpdate and EndUpdate. Nothing happens if DbList is Nothing.
    ''' </summary>
    Public Sub LoadListView(ByVal c As DBFavoritesObjects.ConnectionObjectCollection)
        Dim a As ListViewItem() = Nothing

        If Not DbList Is Nothing Then
            Try
                DbList.BeginUpdate()
                DbList.Items.Clear() 'Empty list
                DbList.Columns.Clear()

                Dim ch As New ColumnHeader()
                ch.Text = "Name"
                ch.Width = 200
                ch.TextAlign = HorizontalAlignment.Left
                DbList.Columns.Add(ch)


                Dim idx As Integer = 0
                For Each co As ConnectionObject In c
                    Dim li As ListViewItem
                    Select Case co.ConnectionType
                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.MsSql
                            li = New ListViewItem(co.ConnectionName, 2)

                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.Odbc
                            li = New ListViewItem(co.ConnectionName, 0)

                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oledb
                            li = New ListViewItem(co.ConnectionName, 1)

                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.Oracle
                            li = New ListViewItem(co.ConnectionName, 3)

                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.Teradata
                            li = New ListViewItem(co.ConnectionName, 4)
                        Case DBFavoritesObjects.ConnectionObject.ConnectionTypes.BlueSkyDatabase
                            li = New ListViewItem(co.ConnectionName, 5)

                        Case Else
                            li = New ListViewItem(co.ConnectionName, 0)
                    End Select

                    'Attach the connection object to the list view item.
                    li.Tag = co.Clone

                    ' The array grows by one slot for each connection. For three connections, idx
                    ' takes the values 0, 1 and 2, and a ends with upper bound 2.
                    ReDim Preserve a(idx)
                    a(idx) = li
                    idx = idx + 1
                Next co

                'Make sure we actually have something before doing the add.
                If Not a Is Nothing Then
                    ' For an empty collection, a stays Nothing and the outer check skips AddRange,
                    ' so the list shows only its column header.
                    If a.GetUpperBound(0) >= 0 Then
                        DbList.Items.AddRange(a)
                    End If
                End If
            Catch ex As Exception
            Finally
                ' Runs even when the loop throws, so every BeginUpdate is matched and the list
                ' does not stay frozen.
                DbList.EndUpdate()
            End Try
        End If
    End Sub

#End Region

#Region "Public Properties"

#End Region

    Private Sub lblAdd_Click(sender As Object, e As System.EventArgs) Handles lblAdd.Click
        RaiseEvent AddButtonClicked()
    End Sub

    ''' <summary>
    ''' Removes the first selected entry, rebuilds the list from the edited collection and then
    ''' writes the file. With nothing selected, it shows the validation message instead.
    ''' </summary>
    Private Sub lblDelete_Click(sender As Object, e As System.EventArgs) Handles lblDelete.Click
        Dim deleted As Boolean = False
        'Some value must be selected
        If Not DbList.SelectedItems Is Nothing AndAlso _
            DbList.SelectedItems.Count > 0 AndAlso _
            Not DbList.SelectedItems(0) Is Nothing Then
            deleted = True

            m_Favs = New FavoritesFile("FavDbs.xml")
            ' Remove receives the item's text, which LoadListView set to the ConnectionName.
            m_Favs.Favorites.Remove(DbList.SelectedItems(0).Text)
            LoadListView(m_Favs.Favorites)
            m_Favs.WriteFavoritesFile()
            m_Favs.Cleanup()
            m_Favs = Nothing
        End If

        If Not deleted Then
            MsgBox("Select an item to delete", MsgBoxStyle.Information, "Validation")
        End If
    End Sub

    'Adds the favorite connection to the list
    Public Sub Add(ByVal ConnectionObj As DBFavoritesObjects.ConnectionObject)
        ' Follows the same open, edit, reload, write and clean-up order as lblDelete_Click, so the
        ' list shows the new entry before the file is written.
        m_Favs = New FavoritesFile("FavDbs.xml")
        m_Favs.Favorites.Add(ConnectionObj)
        LoadListView(m_Favs.Favorites)
        m_Favs.WriteFavoritesFile()
        m_Favs.Cleanup()
        m_Favs = Nothing
    End Sub

    ''' <summary>
    ''' Sends the first selected item's Tag, an Object that the event receives as a
    ''' ConnectionObject.
    ''' </summary>
    Private Sub DbList_DoubleClick(sender As System.Object, e As System.EventArgs) Handles DbList.DoubleClick
        If Not DbList.SelectedItems Is Nothing AndAlso _
           Not DbList.SelectedItems(0) Is Nothing Then

            RaiseEvent DBFavorites_ItemSelected(DbList.SelectedItems(0).Tag)
        End If
    End Sub
End Class
