Imports System.Runtime.Serialization
Imports CyroVia.CustomControls
Imports QueryDesigner.Documents

Namespace QueryDesignObjects

    ''' <summary>
    ''' One query of a dataset design, drawn on the dataset designer's canvas as an icon (the label "a", its image by
    ''' query type from the large or small image list) with its alias below it, a selection frame, and a text box for
    ''' renaming the alias. The icon is dragged to move the query (snapped to the grid); with the connector button down
    ''' a drag from one icon to another asks the document to join the two. Only SerializedDatasetQuery (and the query
    ''' document) is written when the design is saved: SyncronizeSerializedMembers copies the state into it and
    ''' InitializeSerializedMembers copies it back.
    ''' </summary>
    <Serializable()> Public Class DatasetQuery
        Implements ISerializable, IDisposable

        ''' <summary>The kinds of source; the icon's image index is the kind's value.</summary>
        Public Enum DatasetQueryTypes
            World = 0
            MSSQL = 1
            ORACLE = 2
            MYSQL = 3
            ODBC = 4
            OLEDB = 5
            Access = 6
            Excel = 7
        End Enum

        Public Enum DatasetQuerySize
            LargeIcons = 0
            SmallIcons = 1
        End Enum

        Private Const SelectFrame As Integer = 3

        ' The canvas controls (made by AddToParent)
        <Xml.Serialization.XmlIgnore()> Public a As Label
        Private m_Text As Label
        Private WithEvents m_EditText As TextBox
        Private m_Select As Label

        Private m_Container As DesignerPanel
        Private m_ParentDocument As DatasetDocument
        Private m_LargeIconImages As ImageList
        Private m_SmallIconImages As ImageList

        Private MouseDownX As Integer
        Private MouseDownY As Integer
        Private blnMoving As Boolean
        Private blnDrawing As Boolean
        Private m_GridSize As Integer = 6
        Private m_ViewIconSize As DatasetQuerySize = DatasetQuerySize.LargeIcons
        Private m_Top As Integer
        Private m_Left As Integer
        Private m_LineButtonStatus As Boolean
        Private m_Tag As String = ""
        Private m_Alias As String = ""
        Private m_Name As String = ""
        Private m_IsSelected As Boolean
        Private m_FilterCode As String = ""
        Private m_Comments As String = ""
        Private m_DatasetQueryType As DatasetQueryTypes = DatasetQueryTypes.World
        Private m_QueryDoc As QueryDocument
        Private m_LocalDataObject As BrasaZa.DatabaseClasses.LocalDataSourceObject

        Public SerializedDatasetQuery As xmlDatasetQuery

        Public Event DatasetQueryDeleted(ByVal ObjectPtr As DatasetQuery)
        Public Event DatasetQueryMouseDown(ByVal sender As Object)
        Public Event RepaintObjects()
        Public Event DatasetQueryDblClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' F4 and F5 reach the designer form first (its KeyPreview is on): it opens or runs the selected query itself.
        Public Event DatasetQueryF4(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event DatasetQueryExecute(ByVal obj As DatasetQuery, ByVal originator As Object)

        ''' <summary>A query with no canvas (the Office add-in's quick query, a forecast's dataset).</summary>
        Public Sub New()
            SerializedDatasetQuery = New xmlDatasetQuery
            m_LocalDataObject = New BrasaZa.DatabaseClasses.LocalDataSourceObject
        End Sub

        Public Sub New(ByVal ParentDocument As DatasetDocument, ByVal Container As DesignerPanel, ByVal QueryType As DatasetQueryTypes)
            Me.New()
            m_ParentDocument = ParentDocument
            m_Container = Container
            m_DatasetQueryType = QueryType
            m_Alias = "q" & (ParentDocument.DatasetKeyIndexNumber + 1).ToString
            m_Name = m_Alias
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            Try
                SerializedDatasetQuery = CType(info.GetValue("SerializedDatasetQuery", GetType(xmlDatasetQuery)), xmlDatasetQuery)
            Catch ex As Exception
                SerializedDatasetQuery = New xmlDatasetQuery
            End Try
            Try
                m_QueryDoc = CType(info.GetValue("QueryDoc", GetType(QueryDocument)), QueryDocument)
            Catch ex As Exception
                m_QueryDoc = Nothing
            End Try
        End Sub

        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
            SyncronizeSerializedMembers()
            info.AddValue("SerializedDatasetQuery", SerializedDatasetQuery)
            info.AddValue("QueryDoc", m_QueryDoc)
        End Sub

        Public Sub SyncronizeSerializedMembers()
            With SerializedDatasetQuery
                .MouseDownX = MouseDownX
                .MouseDownY = MouseDownY
                .blnMoving = blnMoving
                .blnDrawing = blnDrawing
                .m_GridSize = m_GridSize
                If m_LargeIconImages IsNot Nothing Then .m_LargeIconSize = m_LargeIconImages.ImageSize.Width
                If m_SmallIconImages IsNot Nothing Then .m_SmallIconSize = m_SmallIconImages.ImageSize.Width
                .m_ViewIconSize = m_ViewIconSize
                .m_Top = m_Top
                .m_Left = m_Left
                .m_LineButtonStatus = m_LineButtonStatus
                .m_Tag = m_Tag
                .m_Alias = m_Alias
                .m_Name = m_Name
                .m_IsSelected = m_IsSelected
                .m_FilterCode = m_FilterCode
                .m_Comments = m_Comments
                .DatasetQueryType = m_DatasetQueryType
                .DatasetQueryImageIndex = CInt(m_DatasetQueryType)
                .LocalDataObject = m_LocalDataObject
                If a IsNot Nothing Then
                    .DatasetQueryWidth = a.Width : .DatasetQueryHeight = a.Height : .DatasetQueryX = a.Left : .DatasetQueryY = a.Top
                    .DatasetQueryTextText = m_Text.Text : .DatasetQueryTextWidth = m_Text.Width : .DatasetQueryTextHeight = m_Text.Height
                    .DatasetQueryTextX = m_Text.Left : .DatasetQueryTextY = m_Text.Top
                    .DatasetQueryEditTextText = m_EditText.Text : .DatasetQueryEditTextWidth = m_EditText.Width
                    .DatasetQueryEditTextHeight = m_EditText.Height : .DatasetQueryEditTextX = m_EditText.Left : .DatasetQueryEditTextY = m_EditText.Top
                    .DatasetQuerySelectText = m_Select.Text : .DatasetQuerySelectWidth = m_Select.Width : .DatasetQuerySelectHeight = m_Select.Height
                    .DatasetQuerySelectX = m_Select.Left : .DatasetQuerySelectY = m_Select.Top : .DatasetQuerySelectVisible = m_Select.Visible
                End If
            End With
        End Sub

        ''' <summary>Takes the saved state back; the canvas controls are laid out again by AddToParent.</summary>
        Public Sub InitializeSerializedMembers()
            With SerializedDatasetQuery
                MouseDownX = CInt(.MouseDownX)
                MouseDownY = CInt(.MouseDownY)
                blnMoving = False
                blnDrawing = False
                m_GridSize = CInt(.m_GridSize)
                m_ViewIconSize = .m_ViewIconSize
                m_Top = CInt(.m_Top)
                m_Left = CInt(.m_Left)
                m_LineButtonStatus = .m_LineButtonStatus
                m_Tag = If(.m_Tag, "")
                m_Alias = If(.m_Alias, "")
                m_Name = If(.m_Name, "")
                m_IsSelected = .m_IsSelected
                m_FilterCode = .m_FilterCode
                m_Comments = .m_Comments
                m_DatasetQueryType = .DatasetQueryType
                m_LocalDataObject = .LocalDataObject
            End With
        End Sub

        ''' <summary>Reattaches a restored query to its document, canvas and image lists.</summary>
        Public Sub SetExternalMembers(ByVal ParentDocument As DatasetDocument, ByVal Container As DesignerPanel, ByVal LargeImageList As ImageList, ByVal SmallImageList As ImageList)
            m_ParentDocument = ParentDocument
            m_Container = Container
            m_LargeIconImages = LargeImageList
            m_SmallIconImages = SmallImageList
        End Sub

        ''' <summary>Makes the canvas controls (once), puts them on the canvas and lays them out.</summary>
        Public Sub AddToParent(ByVal TagValue As String)
            m_Tag = If(TagValue, "")
            If a Is Nothing Then
                a = New Label With {.BackColor = Color.Transparent, .ImageAlign = ContentAlignment.MiddleCenter}
                m_Text = New Label With {.AutoSize = True, .BackColor = Color.Transparent}
                m_EditText = New TextBox With {.Visible = False}
                m_Select = New Label With {.BackColor = SystemColors.Highlight, .Visible = False}
                AddHandler a.MouseDown, AddressOf Icon_MouseDown
                AddHandler a.MouseMove, AddressOf Icon_MouseMove
                AddHandler a.MouseUp, AddressOf Icon_MouseUp
                AddHandler a.DoubleClick, AddressOf Icon_DoubleClick
                AddHandler m_Text.DoubleClick, AddressOf Text_DoubleClick
            End If
            If m_Container IsNot Nothing Then
                m_Container.Controls.Add(m_Select)
                m_Container.Controls.Add(a)
                m_Container.Controls.Add(m_Text)
                m_Container.Controls.Add(m_EditText)
                a.BringToFront()
                m_Text.BringToFront()
                m_EditText.BringToFront()
            End If
            SetDatasetQueryImage()
            SetupDatasetQuerySelector(m_IsSelected)
        End Sub

        Public Sub RemoveFromParent()
            If a Is Nothing OrElse m_Container Is Nothing Then Return
            m_Container.Controls.Remove(a)
            m_Container.Controls.Remove(m_Text)
            m_Container.Controls.Remove(m_EditText)
            m_Container.Controls.Remove(m_Select)
        End Sub

        ''' <summary>The icon of the query's type in the current icon size, and the layout that follows from it.</summary>
        Public Sub SetDatasetQueryImage()
            If a Is Nothing Then Return
            Dim images As ImageList = If(m_ViewIconSize = DatasetQuerySize.LargeIcons, m_LargeIconImages, m_SmallIconImages)
            Dim edge As Integer = If(m_ViewIconSize = DatasetQuerySize.LargeIcons, 32, 16)
            a.Image = Nothing
            If images IsNot Nothing Then
                edge = images.ImageSize.Width
                If CInt(m_DatasetQueryType) < images.Images.Count Then a.Image = images.Images(CInt(m_DatasetQueryType))
            End If
            a.Size = New Size(edge + 4, edge + 4)
            Layout()
        End Sub

        Private Sub Layout()
            If a Is Nothing Then Return
            a.Location = New Point(m_Left, m_Top)
            m_Text.Text = m_Alias
            m_Text.Location = New Point(m_Left + (a.Width - m_Text.PreferredWidth) \ 2, m_Top + a.Height + 2)
            m_EditText.Location = New Point(m_Left, m_Top + a.Height + 1)
            m_EditText.Width = Math.Max(a.Width * 2, 60)
            m_Select.Bounds = New Rectangle(m_Left - SelectFrame, m_Top - SelectFrame, a.Width + 2 * SelectFrame, a.Height + 2 * SelectFrame)
        End Sub

        ''' <summary>Shows or hides the selection frame; the query is selected while it shows.</summary>
        Public Sub SetupDatasetQuerySelector(ByVal Selected As Boolean)
            m_IsSelected = Selected
            If m_Select IsNot Nothing Then m_Select.Visible = Selected
        End Sub

        ''' <summary>Asks the document to remove the query (its joins, its controls and itself).</summary>
        Public Sub DeleteDatasetQuery()
            RaiseEvent DatasetQueryDeleted(Me)
        End Sub

        Public Sub MoveObjectRight(ByVal AddPx As Integer)
            m_Left += AddPx
            Layout()
        End Sub

        Public Sub MoveObjectDown(ByVal AddPx As Integer)
            m_Top += AddPx
            Layout()
        End Sub

        Private Function Snap(ByVal Value As Integer) As Integer
            If m_GridSize <= 0 Then Return Value
            Dim r As Integer = Value Mod m_GridSize
            If r < m_GridSize / 2 Then Return Value - r
            Return Value + m_GridSize - r
        End Function

        Private Sub Icon_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left Then Return
            If m_LineButtonStatus Then
                blnDrawing = True
                Return
            End If
            SetupDatasetQuerySelector(True)
            RaiseEvent DatasetQueryMouseDown(Me)
            MouseDownX = e.X
            MouseDownY = e.Y
            blnMoving = True
        End Sub

        Private Sub Icon_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            If Not blnMoving Then Return
            Dim newLeft As Integer = Snap(a.Left + e.X - MouseDownX)
            Dim newTop As Integer = Snap(a.Top + e.Y - MouseDownY)
            If newLeft = m_Left AndAlso newTop = m_Top Then Return
            m_Left = newLeft
            m_Top = newTop
            Layout()
            If m_ParentDocument IsNot Nothing Then m_ParentDocument.DocumentChanged = True
            RaiseEvent RepaintObjects()
        End Sub

        Private Sub Icon_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            If blnDrawing Then
                blnDrawing = False
                If m_ParentDocument IsNot Nothing AndAlso m_Container IsNot Nothing Then
                    Dim pt As Point = m_Container.PointToClient(a.PointToScreen(e.Location))
                    m_ParentDocument.DatasetQueryHitTest(m_Tag, pt.X, pt.Y)
                End If
            ElseIf blnMoving Then
                blnMoving = False
                RaiseEvent RepaintObjects()
            End If
        End Sub

        Private Sub Icon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DatasetQueryDblClick(Me, e)
        End Sub

        ''' <summary>A double click on the alias opens the text box to rename it.</summary>
        Private Sub Text_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            If m_ParentDocument IsNot Nothing Then m_ParentDocument.InRename = True
            m_EditText.Text = m_Alias
            m_EditText.Visible = True
            m_EditText.Focus()
            m_EditText.SelectAll()
        End Sub

        Private Sub m_EditText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_EditText.KeyDown
            If e.KeyCode = Keys.Enter Then
                EndRename(True)
                e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                EndRename(False)
                e.Handled = True
            End If
        End Sub

        Private Sub m_EditText_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles m_EditText.Leave
            If m_EditText.Visible Then EndRename(True)
        End Sub

        Private Sub EndRename(ByVal Keep As Boolean)
            m_EditText.Visible = False
            If m_ParentDocument IsNot Nothing Then m_ParentDocument.InRename = False
            If Keep AndAlso m_EditText.Text.Trim <> "" Then [Alias] = m_EditText.Text.Trim
        End Sub

#Region " Properties "

        <Xml.Serialization.XmlIgnore()> Public Property ParentDocument() As DatasetDocument
            Get
                Return m_ParentDocument
            End Get
            Set(ByVal Value As DatasetDocument)
                m_ParentDocument = Value
            End Set
        End Property

        Public Property QueryDoc() As QueryDocument
            Get
                Return m_QueryDoc
            End Get
            Set(ByVal Value As QueryDocument)
                m_QueryDoc = Value
            End Set
        End Property

        Public Property LocalDataObject() As BrasaZa.DatabaseClasses.LocalDataSourceObject
            Get
                Return m_LocalDataObject
            End Get
            Set(ByVal Value As BrasaZa.DatabaseClasses.LocalDataSourceObject)
                m_LocalDataObject = Value
            End Set
        End Property

        Public Property DatasetQueryType() As DatasetQueryTypes
            Get
                Return m_DatasetQueryType
            End Get
            Set(ByVal Value As DatasetQueryTypes)
                m_DatasetQueryType = Value
            End Set
        End Property

        ''' <summary>The joins name the query by its alias: a new alias is carried into them.</summary>
        Public Property [Alias]() As String
            Get
                Return m_Alias
            End Get
            Set(ByVal Value As String)
                Dim old As String = m_Alias
                m_Alias = Value
                If m_ParentDocument IsNot Nothing AndAlso old <> Value Then
                    m_ParentDocument.AliasChange(old, Value)
                    m_ParentDocument.DocumentChanged = True
                End If
                Layout()
            End Set
        End Property

        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal Value As String)
                m_Name = Value
            End Set
        End Property

        Public Property Tag() As String
            Get
                Return m_Tag
            End Get
            Set(ByVal Value As String)
                m_Tag = Value
            End Set
        End Property

        Public Property Left() As Integer
            Get
                Return m_Left
            End Get
            Set(ByVal Value As Integer)
                m_Left = Value
                Layout()
            End Set
        End Property

        Public Property Top() As Integer
            Get
                Return m_Top
            End Get
            Set(ByVal Value As Integer)
                m_Top = Value
                Layout()
            End Set
        End Property

        Public Property GridSize() As Integer
            Get
                Return m_GridSize
            End Get
            Set(ByVal Value As Integer)
                m_GridSize = Value
            End Set
        End Property

        ''' <summary>While the connector button is down, a drag from the icon draws a join instead of moving it.</summary>
        Public Property LineButtonStatus() As Boolean
            Get
                Return m_LineButtonStatus
            End Get
            Set(ByVal Value As Boolean)
                m_LineButtonStatus = Value
            End Set
        End Property

        Public Property ViewIconSize() As DatasetQuerySize
            Get
                Return m_ViewIconSize
            End Get
            Set(ByVal Value As DatasetQuerySize)
                m_ViewIconSize = Value
                SetDatasetQueryImage()
            End Set
        End Property

        Public ReadOnly Property IsSelected() As Boolean
            Get
                Return m_IsSelected
            End Get
        End Property

        Public WriteOnly Property LargeIconImages() As ImageList
            Set(ByVal Value As ImageList)
                m_LargeIconImages = Value
            End Set
        End Property

        Public WriteOnly Property SmallIconImages() As ImageList
            Set(ByVal Value As ImageList)
                m_SmallIconImages = Value
            End Set
        End Property

#End Region

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveFromParent()
            If a IsNot Nothing Then
                a.Dispose()
                m_Text.Dispose()
                m_EditText.Dispose()
                m_Select.Dispose()
                a = Nothing
            End If
        End Sub

    End Class

End Namespace
