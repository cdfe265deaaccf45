' A dialog that lists saved favorite connections with an icon per connection type, and lets the
' user pick one, save the caller's current connection under a new unique name, or remove one. The
' caller sets CurrentConnection before showing it and reads SelectedConnection after it closes: a
' double-click fills that property and the close button clears it. Each handler builds its own
' FavoriteConnections, works on its Favorites collection, writes it back after a change and calls
' Cleanup in Finally, so no collection is held between events.
Imports DevExpress.XtraEditors.Controls
Imports NorteVo
Imports BrasaZa.DatabaseClasses

Public Class FavoriteConnectionsDialog
    ''' <summary>
    ''' Indexes into the image list used by lstConn; LoadList picks one of these for each connection
    ''' type.
    ''' </summary>
    Private Const imgODBC As Integer = 0
    Private Const imgOLEDB As Integer = 1
    Private Const imgMSSQL As Integer = 2
    Private Const imgODPNET As Integer = 3
    Private Const imgSQLITE As Integer = 4
    Private Const imgTERADATA As Integer = 5
    Private Const imgMYSQL As Integer = 6
    Private Const imgACCESS As Integer = 7
    Private Const imgEXCEL As Integer = 8
    ''' <summary>
    ''' Supplied by the caller; btnAdd_Click renames this same object and adds it to the favorites.
    ''' </summary>
    Private m_CurrentConnection As ConnectionObject
    ''' <summary>
    ''' The result the caller reads after the dialog closes; btnClose sets it to Nothing.
    ''' </summary>
    Private m_SelectedConnection As ConnectionObject
    ''' <summary>
    ''' Reset on each Load and set after a successful add, so the current connection can be added
    ''' only once while the dialog stays open.
    ''' </summary>
    Private m_AlreadyAdded As Boolean

    Private Sub FavoriteConnectionsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_AlreadyAdded = False
        Me.LoadList()
    End Sub

    Public Property CurrentConnection() As ConnectionObject
        Get
            Return m_CurrentConnection
        End Get
        Set(ByVal value As ConnectionObject)
            m_CurrentConnection = value
        End Set
    End Property
    Public Property SelectedConnection() As ConnectionObject
        Get
            Return m_SelectedConnection
        End Get
        Set(ByVal value As ConnectionObject)
            m_SelectedConnection = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the list from scratch. Each favorite becomes an item whose value is its
    ''' DescriptiveName, and the double-click and remove handlers later use that name as the key.
    ''' </summary>
    Private Sub LoadList()
        Dim aFav As ConnectionObject
        Dim favs As FavoriteConnections = Nothing
        Dim imageIndex As Integer = 0
        Try
            lstConn.Items.Clear()
            favs = New FavoriteConnections
            If favs.Favorites IsNot Nothing Then
                For Each aFav In favs.Favorites
                    Select Case aFav.ConnectionType
                        Case ConnectionTypes.Access
                            imageIndex = imgACCESS
                        Case ConnectionTypes.Excel
                            imageIndex = imgEXCEL
                        Case ConnectionTypes.MsSql
                            imageIndex = imgMSSQL
                        Case ConnectionTypes.MySQL
                            imageIndex = imgMYSQL
                        Case ConnectionTypes.Odbc
                            imageIndex = imgODBC
                        Case ConnectionTypes.Oledb
                            imageIndex = imgOLEDB
                        Case ConnectionTypes.Oracle
                            imageIndex = imgODPNET
                        Case ConnectionTypes.SqlLite
                            imageIndex = imgSQLITE
                        ' Any type not named above shows the OLE DB icon.
                        Case Else
                            imageIndex = imgOLEDB
                    End Select
                    Me.lstConn.Items.Add(aFav.DescriptiveName, imageIndex)
                Next

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ErrorIcon, "Error")
        Finally
            If favs IsNot Nothing Then
                favs.Cleanup()
                favs = Nothing
            End If
        End Try
    End Sub

    Private Sub lstConn_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConn.DoubleClick
        Dim anItem As ImageListBoxItem = Nothing
        Dim favs As FavoriteConnections = Nothing
        Try
            ' The item's value is the descriptive name set in LoadList, which ItemData uses to
            ' find the stored ConnectionObject.
            anItem = CType(lstConn.SelectedItem, ImageListBoxItem)
            favs = New FavoriteConnections
            If favs.Favorites IsNot Nothing Then
                m_SelectedConnection = favs.Favorites.ItemData(CStr(anItem.Value))
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ErrorIcon, "Error")
        Finally
            If favs IsNot Nothing Then
                favs.Cleanup()
                favs = Nothing
            End If
        End Try
        ' Runs even after an error, leaving SelectedConnection as it was before the double-click.
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        m_SelectedConnection = Nothing
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim favs As FavoriteConnections = Nothing, aConnObj As ConnectionObject, doList As Boolean = False
        ' Blocks a second add in the same session without opening the name dialog.
        If Me.m_AlreadyAdded Then
            bsMessageBox("You already added the current connection", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ExclamationIcon, "Validation")
            Exit Sub
        End If
        Try
            If m_CurrentConnection IsNot Nothing Then
                favs = New FavoriteConnections
                Dim dbName As GetFavoriteDBName = New GetFavoriteDBName()
                ' The loop lets the user retry a name. A name matching an existing favorite
                ' without regard to case, such as "prod" against "PROD", asks Try Again. Yes
                ' resets Status and Continue Do reopens the name dialog, while No exits the Do
                ' without saving.
                Do
                    dbName.ShowDialog()
                    If dbName.Status = True Then
                        For Each aConnObj In favs.Favorites
                            If aConnObj.DescriptiveName.ToUpper = dbName.FavoriteDbName.ToUpper Then
                                If bsMessageBox("That connection name already exists.  Try Again?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.QuestionIcon, "Validation") = bsMsgBox.ReturnValues.Yes Then
                                    dbName.Status = False
                                    Continue Do
                                Else
                                    Exit Do
                                End If
                            End If
                        Next
                        ' Renaming happens only after the name has passed the duplicate check.
                        Me.m_CurrentConnection.DescriptiveName = dbName.FavoriteDbName
                        favs.Favorites.Add(m_CurrentConnection)
                        favs.WriteFavoritesFile()
                        doList = True
                        Me.m_AlreadyAdded = True
                    End If
                    ' Reached after a save or a cancelled dialog, so the loop repeats only through
                    ' the Continue Do above.
                    Exit Do
                Loop
                dbName.Dispose()
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ErrorIcon, "Error")
        Finally
            If favs IsNot Nothing Then
                favs.Cleanup()
                favs = Nothing
            End If
            ' Reloads only after a successful save, and only once Cleanup has run on this
            ' handler's collection.
            If doList Then LoadList()
        End Try
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        Dim anItem As ImageListBoxItem, favs As FavoriteConnections = Nothing
        Try
            anItem = CType(lstConn.SelectedItem, ImageListBoxItem)
            ' Answering No exits before favs is created, so the Finally block has nothing to clean
            ' up.
            If bsMessageBox("Remove: " + anItem.Value, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.QuestionIcon, "Remove Connection") = bsMsgBox.ReturnValues.No Then Exit Sub
            favs = New FavoriteConnections
            If favs.Favorites IsNot Nothing Then
                ' Removes the entry by its descriptive name and saves the file, then drops the
                ' matching item from the list directly instead of reloading it.
                favs.Favorites.Remove(anItem.Value)
                favs.WriteFavoritesFile()
                lstConn.Items.Remove(anItem)
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.ErrorIcon, "Error")
        Finally
            If favs IsNot Nothing Then
                favs.Cleanup()
                favs = Nothing
            End If
        End Try
    End Sub

End Class
