' Shows one database table on a query design surface as a WinForms user control. It has a coloured
' header with the alias and table name, an owner-drawn list of the table's columns, thin border
' panels that move the box and corner grips that resize it. Assigning Table fills the list from a
' TableObject and subscribes to its rename events, which are passed upward as this control's own
' events. Left-dragging list rows hands delimited column text to DoDragDrop. Right-dragging draws
' a line on the parent DesignerPanel and reports it to the ERDocument through
' TableDragDropHitTest. Layout, colour, alias and table are copied into an xmlTableDesignObject
' for ISerializable persistence and restored from it.
Imports BrasaZa.DatabaseClasses
Imports NorteVo
Imports CyroVia
Imports QueryDesigner.Documents
Imports System.Runtime.InteropServices

Imports ELDENIAWebSerializers

Namespace QueryDesignObjects
''' <summary>
''' Serialization writes a single value named SerializedTableDesignObject, and the TableObject
''' travels inside it. Any state that SyncronizeSerializedMembers does not copy into that object is
''' lost on a save and load round trip.
''' </summary>
<System.Serializable()> Public Class TableDesignObject
    Inherits System.Windows.Forms.UserControl
    Implements System.Runtime.Serialization.ISerializable

#Region " Members "
    Private Const WM_VSCROLL As Integer = 277
    Private Const WS_EX_TRANSPARENT As Integer = 32
    Private Const WM_NCLBUTTONDOWN As Integer = 161
    Private Const HTCAPTION As Integer = 2

    Private Declare Function ReleaseCapture Lib "user32" () As Long
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' m_IsResizing is set by a left press on any corner grip and cleared by a MouseUp on a grip or
    ''' on the panel. m_PreviousX and m_PreviousY hold the press position in that grip's own
    ''' coordinates, and every resize move measures its delta against them.
    ''' </summary>
    Private m_IsResizing As Boolean
    Private m_PreviousX As Integer
    Private m_PreviousY As Integer

    ''' <summary>
    ''' Any resize move that would leave the height or width at 40 px or less is dropped whole, on
    ''' both axes.
    ''' </summary>
    Private Const MIN_WINDOW_SIZE As Integer = 40

    ''' <summary>
    ''' MouseDownX and MouseDownY are the list-relative point of a right-button press that landed on
    ''' a row. m_X1/m_Y1 and m_X2/m_Y2 are the start and end of the drawn line, in DesignerPanel
    ''' client coordinates.
    ''' </summary>
    Private MouseDownX As Integer
    Private MouseDownY As Integer
    Private m_X1 As Integer
    Private m_X2 As Integer
    Private m_Y1 As Integer
    Private m_Y2 As Integer

    ''' <summary>
    ''' Holds the last text put on the header tooltip. It is stored as the bubble help text when the
    ''' control is serialized.
    ''' </summary>
    Private m_HeaderToolTip As String

    Private m_IsSelected As Boolean
    Private tt As ToolTip
    Private m_Alias As String
    ''' <summary>
    ''' m_DBColor fills the header and also picks the text brush for the header name and for
    ''' selected rows. m_UseUserDefinedColor becomes true only through the colour menu or when it is
    ''' restored from serialized data.
    ''' </summary>
    Private m_DBColor As Color
    Private m_UseUserDefinedColor As Boolean

    Private m_TableObject As BrasaZa.DatabaseClasses.TableObject


    ''' <summary>
    ''' lastMouseUpItemIndex follows SelectedIndex through SelectedIndexChanged.
    ''' lastMouseDownItemIndex is the row under the pointer at the latest list MouseDown, or -1 when
    ''' the press missed every row, and the move, up and drop handlers all reuse it.
    ''' </summary>
    Private lastMouseUpItemIndex As Integer = -1
    Private lastMouseDownItemIndex As Integer = -1
    Private isDropSource As Boolean = False
    ''' <summary>
    ''' Holds a snapshot of SelectedIndices taken at a control- or shift-MouseUp. A
    ''' control-MouseDown and each control-MouseMove clear the list selection and replay this
    ''' snapshot, so the earlier multi-selection is put back each time.
    ''' </summary>
    Private lastSelectedIndexCollection As System.Collections.ArrayList

    Private m_DesignerPanel As CyroVia.CustomControls.DesignerPanel

    ''' <summary>
    ''' m_MouseDownAtX and m_MouseDownAtY are the list-relative press point that the control-drag
    ''' distance is measured from. m_DragValues is the text payload handed to DoDragDrop.
    ''' </summary>
    Private m_MouseDownAtX As Integer
    Private m_MouseDownAtY As Integer
    Private m_DragValues As String

    ''' <summary>
    ''' m_FirstClickFlag starts true and is set true again by a plain left MouseUp. The first
    ''' control-click after that also adds the previously pressed row to the selection and the
    ''' payload. Using it, or a shift-MouseUp, clears it.
    ''' </summary>
    Private m_ControlKeyDown As Boolean
    Private m_ShiftKeyDown As Boolean
    Private m_FirstClickFlag As Boolean
    Private m_Document As QueryDesigner.Documents.ERDocument
    ''' <summary>
    ''' blnDrawing is true from a right press that hits a row until the right MouseUp. While it is
    ''' true, right-button moves draw the line and run the hit test.
    ''' </summary>
    Private blnDrawing As Boolean
    Private m_IsDragging As Boolean

    'Repaint the lines and move the indicator when the main
    'components are modified.
    Public Event RepaintObjects()
    ''' <summary>
    ''' Raised with this control as sender whenever sl reports that the field list scrolled. At that
    ''' point the rows, and so the points GetListItemPoint returns, have moved.
    ''' </summary>
    Public Event TableListScrolled(ByVal sender As Object)
    ''' <summary>
    ''' Passes on a column's DescriptiveColumnNameChanged with the new value and key unchanged.
    ''' </summary>
    Public Event DescriptiveColumnNameChanged(ByVal NewValue As String, ByVal Key As String)
    Event RemoveTable(ByVal AliasValue As String)
    ''' <summary>
    ''' Raised from a header press, and from every MouseDown on this control or on its
    ''' DesignerPanel.
    ''' </summary>
    Event TableSelected(ByVal tbl As TableDesignObject)

    Public InMouseDown As Integer = 0
    Public InMouseUp As Integer = 0
    Public InMouseMove As Integer = 0

    Public SerializedTableDesignObject As xmlTableDesignObject

    ''' <summary>
    ''' Created in Load around lbFields. Its ControlScrolled event is turned into TableListScrolled.
    ''' </summary>
    Private WithEvents sl As ScrollEventListener

    ''' <summary>
    ''' This constructor leaves m_DesignerPanel as Nothing. AddToParent or ParentContainer must
    ''' supply a panel before Load runs, because Load detaches and attaches handlers on that panel.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Set up object instances that will be used.
        m_DesignerPanel = Nothing
        tt = New ToolTip

        m_DBColor = Color.DarkBlue
        m_UseUserDefinedColor = False

        SerializedTableDesignObject = New xmlTableDesignObject
    End Sub

    ''' <summary>
    ''' ParentContainer is converted with CType, so an object that is not a DesignerPanel raises
    ''' InvalidCastException. Nothing passes the conversion, which leaves the same requirement as
    ''' the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal ParentContainer As Object)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Set up object instances that will be used.
        m_DesignerPanel = CType(ParentContainer, CyroVia.CustomControls.DesignerPanel)
        tt = New ToolTip

        m_DBColor = Color.DarkBlue
        m_UseUserDefinedColor = False

        SerializedTableDesignObject = New xmlTableDesignObject
    End Sub

    Private Sub TableDesignObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set up object instances that will be used.

        m_IsResizing = False
        blnDrawing = False

        ' Removing each handler before adding it leaves exactly one subscription even when
        ' AddToParent has already attached them, so one panel click is not handled twice. With
        ' m_DesignerPanel still Nothing, this line throws NullReferenceException.
        RemoveHandler m_DesignerPanel.MouseUp, AddressOf BottomRightResizer_MouseUp
        RemoveHandler m_DesignerPanel.MouseDown, AddressOf Container_MouseDown
        ' With these handlers on the panel, a release over empty surface ends any resize, and a
        ' click there hides this table's sizers.
        AddHandler m_DesignerPanel.MouseUp, AddressOf BottomRightResizer_MouseUp
        AddHandler m_DesignerPanel.MouseDown, AddressOf Container_MouseDown

        sl = New ScrollEventListener(lbFields)

        ' The multi-selection snapshot and the key flags start fresh each time Load runs.
        lastSelectedIndexCollection = New System.Collections.ArrayList
        m_ControlKeyDown = False
        m_FirstClickFlag = True
        m_IsDragging = False

        'Do a 'Lostfocus' type activity - this is done
        'because the controls are loaded with handles to 
        'the current (main) form, instead of the form that
        'is loaded into and is currently being displayed in the
        'FORMS TAB plus the control is loaded from a designer
        'panel, not the one that is currently being displayed
        'in the FORMS TAB.
        ShowSizers(False)

    End Sub
    ''' <summary>
    ''' Sets the flag whenever a key arrives with Control held. KeyUp clears it only when Control is
    ''' no longer held, so releasing some other key while Control stays down keeps the flag. The
    ''' container can also write the flag through ControlKeyDown.
    ''' </summary>
    Private Sub TableDesignObject_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            m_ControlKeyDown = True
        End If
    End Sub
    Private Sub TableDesignObject_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If Not e.Control Then
            m_ControlKeyDown = False
        End If
    End Sub

    ''' <summary>
    ''' Attaches the panel handlers and then adds the control to the panel's Controls. When Load
    ''' later runs it removes and re-adds the same handlers, so each one ends up subscribed once.
    ''' </summary>
    Public Sub AddToParent(ByVal ParentContainer As CyroVia.CustomControls.DesignerPanel)
        'Add a designer panel to our private member.
        m_DesignerPanel = ParentContainer
        AddHandler m_DesignerPanel.MouseUp, AddressOf BottomRightResizer_MouseUp
        AddHandler m_DesignerPanel.MouseDown, AddressOf Container_MouseDown

        'Add the control on the form.
        m_DesignerPanel.Controls.Add(Me)

    End Sub

    ''' <summary>
    ''' Deserialization constructor. tt is never created here, so InitializeSerializedMembers skips
    ''' the tooltip and m_HeaderToolTip stays Nothing. m_DesignerPanel must still be set before
    ''' Load.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()

        InitializeComponent()

        Try
            SerializedTableDesignObject = New xmlTableDesignObject
            SerializedTableDesignObject = CType(info.GetValue("SerializedTableDesignObject", GetType(xmlTableDesignObject)), xmlTableDesignObject)
        Catch ex As Exception
            SerializedTableDesignObject = New xmlTableDesignObject
        End Try

        InitializeSerializedMembers()

    End Sub
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Refreshing the snapshot first makes sure the size, position, colour and table written
        ' out are the current ones and not those from an earlier sync.
        SyncronizeSerializedMembers()
        info.AddValue("SerializedTableDesignObject", SerializedTableDesignObject)
    End Sub
    Public Sub SyncronizeSerializedMembers()
        SerializedTableDesignObject.m_Alias = m_Alias
        SerializedTableDesignObject.m_Height = Me.Height
        SerializedTableDesignObject.m_Width = Me.Width
        SerializedTableDesignObject.m_BubbleHelpText = m_HeaderToolTip
        SerializedTableDesignObject.m_Tag = CType(Me.Tag, String)
        SerializedTableDesignObject.X = Me.Location.X
        SerializedTableDesignObject.Y = Me.Location.Y
        ' The colour is stored as its ARGB integer. For example DarkBlue, 0xFF00008B, is stored as
        ' -16777077, and Color.FromArgb turns it back into the same colour on load.
        SerializedTableDesignObject.m_DBColor = m_DBColor.ToArgb()
        SerializedTableDesignObject.m_UseUserDefinedColor = m_UseUserDefinedColor
        SerializedTableDesignObject.m_TableObject = Table

    End Sub

    ''' <summary>
    ''' Applies a stored snapshot to the live control. Alias is assigned before Table, so the alias
    ''' reaches the table's QueryAlias only if a table was already attached. Assigning Table then
    ''' rebuilds the field list through InitTableData.
    ''' </summary>
    Public Sub InitializeSerializedMembers()
        [Alias] = SerializedTableDesignObject.m_Alias
        Me.Height = SerializedTableDesignObject.m_Height
        Me.Width = SerializedTableDesignObject.m_Width
        If Not tt Is Nothing Then
            tt.RemoveAll()
            tt.SetToolTip(Header, SerializedTableDesignObject.m_BubbleHelpText)
            m_HeaderToolTip = SerializedTableDesignObject.m_BubbleHelpText
        End If
        Me.Tag = SerializedTableDesignObject.m_Tag
        Dim pt As New Point
        pt.X = SerializedTableDesignObject.X
        pt.Y = SerializedTableDesignObject.Y
        Me.Location = pt
        Table = SerializedTableDesignObject.m_TableObject
        If Not m_TableObject Is Nothing Then
            AddHandler m_TableObject.DescriptiveNameChanged, AddressOf Me.DescriptiveNameChanged
        End If
        ' Goes through HeaderColor so the header repaints in the restored colour. The user-defined
        ' flag is restored separately on the next line.
        HeaderColor = Color.FromArgb(SerializedTableDesignObject.m_DBColor)
        m_UseUserDefinedColor = SerializedTableDesignObject.m_UseUserDefinedColor

    End Sub


#End Region

#Region " Properties "
    ''' <summary>
    ''' Unlike AddToParent, this setter neither attaches handlers nor adds the control to the panel.
    ''' Load attaches the handlers once it runs.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property ParentContainer() As CyroVia.CustomControls.DesignerPanel
        Get
            Return m_DesignerPanel
        End Get
        Set(ByVal Value As CyroVia.CustomControls.DesignerPanel)
            m_DesignerPanel = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property [Alias]() As String
        Get
            Return m_Alias
        End Get
        Set(ByVal Value As String)
            ' When a table is attached, the alias is pushed into its QueryAlias. Otherwise only
            ' the local copy changes and Header_Paint shows it.
            m_Alias = Value
            If Not m_TableObject Is Nothing Then
                m_TableObject.QueryAlias = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property ControlKeyDown() As Boolean
        Get
            Return m_ControlKeyDown
        End Get
        Set(ByVal Value As Boolean)
            m_ControlKeyDown = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property ShiftKeyDown() As Boolean
        Get
            Return m_ShiftKeyDown
        End Get
        Set(ByVal Value As Boolean)
            m_ShiftKeyDown = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property FieldsListBox() As ListBox
        Get
            Return lbFields
        End Get
        Set(ByVal Value As ListBox)
            ' The Handles clauses in this class bind to lbFields, so assigning a new ListBox here
            ' moves those list handlers over to it.
            lbFields = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public Property HeaderToolTip() As String
        Get
            ' The getter returns the attached table's DescriptiveName, not the stored tooltip
            ' text, so it needs Table to be set. The setter takes effect only when tt exists.
            Return Table.DescriptiveName
        End Get
        Set(ByVal Value As String)
            If tt IsNot Nothing Then
                tt.RemoveAll()
                tt.SetToolTip(Header, Value)
                m_HeaderToolTip = Value
            End If
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property HeaderWidth() As Integer
        Get
            Return Header.Width
        End Get
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property HeaderHeight() As Integer
        Get
            Return Header.Height
        End Get
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SizerWidth() As Integer
        Get
            ' SizerWidth and SizerHeight report the current border thickness: 6 px while the table
            ' is selected and 2 px otherwise, as ShowSizers sets it.
            Return LeftSizer.Width
        End Get
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SizerHeight() As Integer
        Get
            Return TopSizer.Height
        End Get
    End Property

    <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
    Public Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal Value As Boolean)
            ' Selection has no separate storage here. ShowSizers resizes the borders and keeps
            ' m_IsSelected in step.
            Me.ShowSizers(Value)
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property HeaderColor() As System.Drawing.Color
        Get
            Return m_DBColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' Repaints the header in the new colour. Unlike the colour menu, it leaves
            ' UseUserDefinedColor as it was.
            m_DBColor = Value
            Header.Invalidate()
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property UseUserDefinedColor() As Boolean
        Get
            Return m_UseUserDefinedColor
        End Get
        Set(ByVal Value As Boolean)
            m_UseUserDefinedColor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property Table() As BrasaZa.DatabaseClasses.TableObject
        Get
            Return m_TableObject
        End Get
        Set(ByVal Value As BrasaZa.DatabaseClasses.TableObject)
            ' Assigning Nothing leaves the current list and header text in place, because
            ' InitTableData does nothing without a table.
            m_TableObject = Value
            InitTableData()
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
    Public Property Document() As ERDocument
        Get
            Return m_Document
        End Get
        Set(ByVal Value As ERDocument)
            m_Document = Value
        End Set
    End Property

#End Region

#Region " Methods "


    ''' <summary>
    ''' Subscribed to the table's DescriptiveNameChanged. It puts the new descriptive name on the
    ''' header tooltip.
    ''' </summary>
    Public Sub DescriptiveNameChanged(ByVal sDescriptiveName As String)
        HeaderToolTip = sDescriptiveName
    End Sub

    ''' <summary>
    ''' Rebuilds the header text and the column list from m_TableObject and resubscribes to the
    ''' table's and each column's rename events. Calling it several times for the same table keeps a
    ''' single subscription per event source.
    ''' </summary>
    Public Sub InitTableData()
        'Set up the fields collection.
        Dim sfs As DBInstance.DatabaseClasses.FileStructure
        Dim SelectedValue As Integer = 0

        If Not m_TableObject Is Nothing Then
            'Set the header to the table name
            Try
                ' RemoveHandler runs first and any error from it is ignored. AddHandler sits in
                ' Finally so it always runs, which means repeat calls do not stack handlers.
                RemoveHandler m_TableObject.DescriptiveNameChanged, AddressOf Me.DescriptiveNameChanged

            Catch ex As Exception

            Finally

                AddHandler m_TableObject.DescriptiveNameChanged, AddressOf Me.DescriptiveNameChanged

            End Try

            ' The header text holds only the simple table name. Header_Paint draws the alias in
            ' brackets in front of it.
            Header.Text = m_TableObject.SimpleTableName

            lbFields.BeginUpdate()
            Try
                lbFields.Items.Clear()

                ' Each row is the column's SimpleColumnName string. The mouse and draw handlers
                ' map a row back to its column with GetBySimpleColumnName, so the list text serves
                ' as the lookup key.
                For Each sfs In m_TableObject.FileStructure
                    SelectedValue = lbFields.Items.Add(sfs.SimpleColumnName)
                    Try

                        RemoveHandler sfs.DescriptiveColumnNameChanged, AddressOf DescColumnNameChanged

                    Catch ex As Exception

                    Finally

                        AddHandler sfs.DescriptiveColumnNameChanged, AddressOf DescColumnNameChanged

                    End Try

                Next
            Catch ex As Exception

            Finally
                ' An error while filling the list is swallowed. EndUpdate still runs, so the list
                ' always resumes painting.
                lbFields.EndUpdate()
            End Try
        End If


    End Sub
    Private Sub DescColumnNameChanged(ByVal NewValue As String, ByVal Key As String)
        RaiseEvent DescriptiveColumnNameChanged(NewValue, Key)
    End Sub

    Private Sub ListScrolledEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles sl.ControlScrolled
        RaiseEvent TableListScrolled(Me)
    End Sub

    ''' <summary>
    ''' Returns the panel-client point of a field's row, used as a line anchor. A field scrolled out
    ''' of view is pinned to the list edge instead, and a field not in the list gives an index of
    ''' -1.
    ''' </summary>
    Public Function GetListItemPoint(ByVal Field As String) As Point
        Dim k As Integer               'The last visible item on the list
        Dim TargetRectangle As Rectangle
        Dim Index As Integer
        Dim Visibility As ListItemVisibility
        Dim pt As New Point

        'Get the last visible item.
        Index = -1
        Visibility = ListItemVisibility.Visible 'set defaulr value

        Index = lbFields.Items.IndexOf(Field)
        Visibility = IsListItemVisible(lbFields, Index)

        'Set the point structure according to its
        'visibility.
        Select Case Visibility
            Case ListItemVisibility.Visible

                'Convert it to screen coordinates and then client (form) coordinates.
                TargetRectangle = lbFields.GetItemRectangle(Index)
                ' PointToScreen and then PointToClient turn the row's list-relative top-left
                ' corner into DesignerPanel client coordinates.
                pt = m_DesignerPanel.PointToClient(lbFields.PointToScreen(New Point(TargetRectangle.X, TargetRectangle.Y)))

            Case ListItemVisibility.Top

                TargetRectangle = lbFields.GetItemRectangle(lbFields.TopIndex)
                ' When the field is above the visible rows, the anchor is the first visible row
                ' moved up 10 px, so it sits just above the list.
                pt = m_DesignerPanel.PointToClient(lbFields.PointToScreen(New Point(TargetRectangle.X, TargetRectangle.Y)))

                pt.Y -= 10

            Case ListItemVisibility.Bottom
                'Convert it o screen coordinates and then client (form) coordinates.
                Dim Vis As Integer = CInt(lbFields.ClientSize.Height / lbFields.ItemHeight)

                k = lbFields.TopIndex + Vis - 1
                TargetRectangle = lbFields.GetItemRectangle(k)
                pt = m_DesignerPanel.PointToClient(lbFields.PointToScreen(New Point(TargetRectangle.X, TargetRectangle.Y)))
                pt.Y += 10

        End Select

        Return pt

    End Function

    ''' <summary>
    ''' i is the row at the list's top-left corner and k is the row under a probe point at half
    ''' width. When no row lies under the probe, k becomes the last item. For example with i=3 and
    ''' k=9, index 5 is Visible, 1 is Top and 12 is Bottom. An index of -1 with i of 0 or more comes
    ''' back as Top.
    ''' </summary>
    Public Function IsListItemVisible(ByVal list As ListBox, ByVal Index As Integer) As ListItemVisibility
        Dim i As Integer                   'The first visible item in the list.
        Dim k As Integer               'The last visible item on the list
        Dim d As Integer
        d = list.Height \ list.ItemHeight * list.ItemHeight

        i = list.IndexFromPoint(New Point(0, 0))
        k = list.IndexFromPoint(New Point(CInt(list.Width / 2), d - 5))

        If k = -1 Then
            k = list.Items.Count - 1
        End If

        If Index >= i And Index <= k Then Return ListItemVisibility.Visible
        If Index < i Then Return ListItemVisibility.Top
        If Index > k Then Return ListItemVisibility.Bottom

    End Function

#Region " Drag and Hit Test Utilities "
    Private Sub Header_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Header.Click
        'Don't do anything here... Handled by the container.
    End Sub
    ''' <summary>
    ''' Handles this control's MouseDown and, through Load and AddToParent, the panel's too. A click
    ''' on empty panel surface therefore hides every attached table's sizers, and each of those
    ''' tables raises TableSelected.
    ''' </summary>
    Private Sub Container_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        'Turn this thing off when someone clicks the form.
        ShowSizers(False)
        RaiseEvent TableSelected(Me)

    End Sub

#End Region
    ''' <summary>
    ''' Selecting widens the four border panels to 6 px and shows the four corner grips. Deselecting
    ''' narrows the borders to 2 px and hides the grips. m_IsSelected follows the argument.
    ''' </summary>
    Public Sub ShowSizers(ByVal bShow As Boolean)
        If bShow = True Then
            TopSizer.Height = 6
            LeftSizer.Width = 6
            RightSizer.Width = 6
            BottomSizer.Height = 6


            TopRightResizer.Visible = True
            TopLeftResizer.Visible = True
            BottomRightResizer.Visible = True
            BottomLeftResizer.Visible = True

            TopSizer.Invalidate()
            LeftSizer.Invalidate()
            RightSizer.Invalidate()
            BottomSizer.Invalidate()

            m_IsSelected = True

        Else
            TopSizer.Height = 2
            LeftSizer.Width = 2
            RightSizer.Width = 2
            BottomSizer.Height = 2

            TopRightResizer.Visible = False
            TopLeftResizer.Visible = False
            BottomRightResizer.Visible = False
            BottomLeftResizer.Visible = False

            TopSizer.Invalidate()
            LeftSizer.Invalidate()
            RightSizer.Invalidate()
            BottomSizer.Invalidate()

            m_IsSelected = False

        End If

        Header.Invalidate()
        lbFields.Invalidate()

    End Sub

    ''' <summary>
    ''' Called after every resize step, because the borders, header and list need repainting at the
    ''' new size.
    ''' </summary>
    Private Sub InvalidateComponents()
        TopSizer.Invalidate()
        LeftSizer.Invalidate()
        RightSizer.Invalidate()
        BottomSizer.Invalidate()

        Header.Invalidate()
        lbFields.Invalidate()
    End Sub

    ''' <summary>
    ''' Paints a solid header in m_DBColor with a raised 3D border and a white gloss over the top
    ''' half. It then draws "[alias]" in light gray and the table name right after it in a colour
    ''' that contrasts with the header.
    ''' </summary>
    Private Sub Header_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Header.Paint
        Dim g As Graphics = e.Graphics
        Dim R As New Rectangle(0, 0, Header.Width, Header.Height)

        Dim fnt As New Font(Header.Font, FontStyle.Bold)
        Dim bk As System.Drawing.Brush = New Drawing.SolidBrush(Color.LightGray)
        ' The gradient's start and end colours are both m_DBColor, so the fill comes out solid.
        Dim hdrBrush As Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(R, m_DBColor, m_DBColor, Drawing2D.LinearGradientMode.Vertical)
        Dim Str As String = ""
        Call g.FillRectangle(hdrBrush, R)
        ControlPaint.DrawBorder3D(g, R, Border3DStyle.RaisedOuter)

        R = New Rectangle(0, 0, Header.Width - 1, CInt(Header.Height / 2))
        hdrBrush.Dispose()
        ' Over the top half, white fades from opaque to alpha 150, which lightens that half.
        hdrBrush = New System.Drawing.Drawing2D.LinearGradientBrush(R, Color.FromArgb(255, Color.White), Color.FromArgb(150, Color.White), Drawing2D.LinearGradientMode.Vertical)
        Call g.FillRectangle(hdrBrush, R)

        Str = "[" & m_Alias & "]"

        Dim SF As SizeF
        ' The alias string is measured so the table name can start right after it. For example a
        ' measured width of 42 places the name at x 47, since the alias itself starts at x 5.
        SF = g.MeasureString(Str, fnt)

        g.DrawString(Str, fnt, bk, 5, 7)

        Dim brush As SolidBrush = GetAppropriateBrush(m_DBColor)


        g.DrawString(Header.Text, fnt, brush, SF.Width + 5, 7)

        brush.Dispose()
        hdrBrush.Dispose()
        bk.Dispose()
        fnt.Dispose()
    End Sub

    ''' <summary>
    ''' Picks black text when R+G+B is above 254 and white otherwise. For example DarkBlue (0,0,139)
    ''' sums to 139 and gets white, while LightGray (211,211,211) sums to 633 and gets black.
    ''' </summary>
    Private Function GetAppropriateBrush(ByVal clr As Color) As SolidBrush
        Dim fontTotal As Integer = CInt(clr.R) + CInt(clr.G) + CInt(clr.B)

        If fontTotal > 254 Then
            Return New SolidBrush(Color.Black)
        End If

        Return New SolidBrush(Color.White)

    End Function
    ''' <summary>
    ''' Every Move, whether from a drag or from a top or left resize changing Top or Left, raises
    ''' RepaintObjects.
    ''' </summary>
    Private Sub StickyNote_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        RaiseEvent RepaintObjects()
    End Sub
    'Move events.
    Private Sub TopSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopSizer.MouseDown
        ' The same drag is used on every border panel, so any edge moves the whole box.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag.Start(Me, sender, e)
        End If
    End Sub

    Private Sub LeftSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftSizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag.Start(Me, sender, e)
        End If
    End Sub

    Private Sub RightSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightSizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag.Start(Me, sender, e)
        End If
    End Sub

    Private Sub BottomSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomSizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag.Start(Me, sender, e)
        End If
    End Sub
    ''' <summary>
    ''' m_Document must be set before the header is pressed. Every table in the document is
    ''' deselected so that exactly one shows sizers. TableSelected is raised before the move starts.
    ''' </summary>
    Private Sub Header_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Header.MouseDown
        Dim t As TableDesignObject
        'First, deselect all.
        For Each t In m_Document.Tables
            t.ShowSizers(False)
        Next

        'Then, Select ONLY THIS one, since this sub
        'is the only one that is MyBase.
        ShowSizers(True)
        RaiseEvent TableSelected(Me)

        ' A press with any button selects the table and raises TableSelected, but only the left
        ' button starts the move.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ControlDrag.Start(Me, sender, e)
        End If
    End Sub

    'Resize events.
    Private Sub TopLeftResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseDown
        ' The four corner MouseDown handlers only record the left-press point and set
        ' m_IsResizing. All the geometry is done in the matching MouseMove handlers.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_IsResizing = True
            m_PreviousX = e.X
            m_PreviousY = e.Y
        End If
    End Sub


    Private Sub TopLeftResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseMove

        'Resize the object.
        If Me.Height - e.Y + m_PreviousY <= MIN_WINDOW_SIZE Then Exit Sub
        ' The top-left grip moves the top and left edges, so the size changes by the opposite of
        ' the pointer delta. For example Height 45 and a move 6 px down give 45-6 = 39, which is
        ' not above 40, so the whole move is ignored.
        If Me.Width - e.X + m_PreviousX <= MIN_WINDOW_SIZE Then Exit Sub

        If m_IsResizing Then
            Me.Height = Me.Height - e.Y + m_PreviousY
            If Me.Height > MIN_WINDOW_SIZE Then
                ' Top moves by the same amount the height shrank, which keeps the bottom edge
                ' where it was. The left edge is handled the same way below.
                Me.Top = Me.Top + e.Y - m_PreviousY
                Me.Width = Me.Width - e.X + m_PreviousX
            End If

            If Me.Width > MIN_WINDOW_SIZE Then
                Me.Left = Me.Left + e.X - m_PreviousX
            End If

            InvalidateComponents()

            'Repaint the text lines.
            RaiseEvent RepaintObjects()

        End If

    End Sub

    ''' <summary>
    ''' Releasing a grip ends resizing and repaints once more, so the final size shows up in the
    ''' connected drawing.
    ''' </summary>
    Private Sub TopLeftResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseUp
        m_IsResizing = False

        InvalidateComponents()

        'Repaint the text lines.
        RaiseEvent RepaintObjects()

    End Sub


    Private Sub TopRightResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_IsResizing = True
            m_PreviousX = e.X
            m_PreviousY = e.Y
        End If
    End Sub
    Private Sub TopRightResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseMove

        'Resize the object.
        If Me.Height - e.Y + m_PreviousY <= MIN_WINDOW_SIZE Then Exit Sub
        ' The top-right grip grows the width with the pointer's x delta and shrinks the height
        ' with its y delta. Only Top is moved, so the left edge stays in place.
        If Me.Width + e.X - m_PreviousX <= MIN_WINDOW_SIZE Then Exit Sub

        If m_IsResizing Then
            Me.Height = Me.Height - e.Y + m_PreviousY
            If Me.Height > MIN_WINDOW_SIZE Then
                Me.Top = Me.Top + e.Y - m_PreviousY
                Me.Width = Me.Width + e.X - m_PreviousX
            End If

            InvalidateComponents()

            'Repaint the text lines.
            RaiseEvent RepaintObjects()

        End If

    End Sub
    Private Sub TopRightResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseUp
        m_IsResizing = False

        InvalidateComponents()

        'Repaint the text lines.
        RaiseEvent RepaintObjects()
    End Sub

    Private Sub BottomLeftResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_IsResizing = True
            m_PreviousX = e.X
            m_PreviousY = e.Y
        End If
    End Sub
    Private Sub BottomLeftResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseMove

        'Resize the object.
        If Me.Height + e.Y - m_PreviousY <= MIN_WINDOW_SIZE Then Exit Sub
        ' The bottom-left grip grows the height with the y delta and shrinks the width with the x
        ' delta. Left then moves so the right edge stays in place.
        If Me.Width - e.X + m_PreviousX <= MIN_WINDOW_SIZE Then Exit Sub

        If m_IsResizing Then
            Me.Height = Me.Height + e.Y - m_PreviousY
            Me.Width = Me.Width - e.X + m_PreviousX

            If Me.Width > MIN_WINDOW_SIZE Then
                Me.Left = Me.Left + e.X - m_PreviousX
            End If

            InvalidateComponents()

            'Repaint the text lines.
            RaiseEvent RepaintObjects()

        End If
    End Sub

    Private Sub BottomLeftResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseUp
        m_IsResizing = False

        InvalidateComponents()

        'Repaint the text lines.
        RaiseEvent RepaintObjects()

    End Sub


    Private Sub BottomRightResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_IsResizing = True
            m_PreviousX = e.X
            m_PreviousY = e.Y
        End If
    End Sub

    Private Sub BottomRightResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseMove

        'Resize the object.

        'This is probably because the the resize point and the lines
        'are not quite synchronized on drawing. MinWindowSize compensates
        'for this issue.
        If Me.Height + e.Y - m_PreviousY <= MIN_WINDOW_SIZE Then Exit Sub
        ' The bottom-right grip adds both deltas directly. For example a press at x 3 and a move
        ' to x 8 adds 5 px to Width, provided the result stays above 40.
        If Me.Width + e.X - m_PreviousX <= MIN_WINDOW_SIZE Then Exit Sub

        If m_IsResizing Then
            Me.Height = Me.Height + e.Y - m_PreviousY
            Me.Width = Me.Width + e.X - m_PreviousX

            InvalidateComponents()

            'Repaint the text lines.
            RaiseEvent RepaintObjects()

        End If



    End Sub


    ''' <summary>
    ''' Besides its own grip, this handler is attached to the panel's MouseUp, so a release anywhere
    ''' on the surface also ends a resize.
    ''' </summary>
    Private Sub BottomRightResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseUp
        m_IsResizing = False

        InvalidateComponents()

        'Repaint the text lines.
        RaiseEvent RepaintObjects()
    End Sub

    ''' <summary>
    ''' Starts one of three gestures. A control-left press builds a multi-row drag payload. A plain
    ''' left press drags the selected row straight away. A right press starts drawing a line from
    ''' the row.
    ''' </summary>
    Private Sub lbFields_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFields.MouseDown

        Dim AddValues As Boolean = True, b2 As String, pt As Point, m2 As String, f2 As Integer = 0
        Dim m As String = "", sc As String = "", idx2 As Integer
        Dim fs As DBInstance.DatabaseClasses.FileStructure = Nothing, idx As Integer
        Dim rect As Rectangle, LastValue As Integer

        ' LastValue keeps the row from the previous press so the first control-click can add it
        ' too.
        LastValue = lastMouseDownItemIndex
        lastMouseDownItemIndex = lbFields.IndexFromPoint(e.X, e.Y)

        m_DragValues = ""
        m_MouseDownAtX = e.X
        m_MouseDownAtY = e.Y

        'special processing. If we detect the control key, then
        'we don't want to 'ClearSelected' for the whole list, as it
        'happens with the click event.
        'We have to get our list built as the mouse down event happens,
        'then preserve those.

        If e.Button = MouseButtons.Left And m_ControlKeyDown Then

            ' Control path: the selection is cleared and rebuilt from the snapshot taken at the
            ' last control- or shift-MouseUp. Each restored row adds one payload entry followed by
            ' a comma.
            lbFields.ClearSelected()

            For Each idx In lastSelectedIndexCollection
                lbFields.SetSelected(idx, True)

                fs = m_TableObject.FileStructure.GetBySimpleColumnName(CType(lbFields.Items(idx), System.String))
                f2 = fs.Id
                m2 = fs.QueryId
                sc = fs.DescriptiveColumnName

                ' Each entry is Id, the first element of MyTagDelimiter, QueryId, the same
                ' delimiter again and then DescriptiveColumnName. For example Id 12, QueryId
                ' c.Name and name Customer give 12, delimiter, c.Name, delimiter, Customer.
                m_DragValues &= f2 & BrasaZa.Globals.MyTagDelimiter(0) & m2 & BrasaZa.Globals.MyTagDelimiter(0) & sc & ","
            Next

            If lastMouseDownItemIndex >= 0 Then
                ' The newly pressed row is selected, but no payload entry is added for it here.
                lbFields.SetSelected(lastMouseDownItemIndex, True)
            End If

            If LastValue >= 0 Then

                If m_FirstClickFlag Then

                    ' On the first control-click after a plain click, the previously pressed row
                    ' is selected too and appended without a trailing comma. The flag then stops
                    ' it from being appended again.
                    lbFields.SetSelected(LastValue, True)
                    fs = m_TableObject.FileStructure.GetBySimpleColumnName(CType(lbFields.Items(LastValue), System.String))
                    f2 = fs.Id
                    m2 = fs.QueryId
                    sc = fs.DescriptiveColumnName
                    m_DragValues &= f2 & BrasaZa.Globals.MyTagDelimiter(0) & m2 & BrasaZa.Globals.MyTagDelimiter(0) & sc
                    m_FirstClickFlag = False

                End If

                If m_DragValues.Length > 0 Then
                    ' Drops a trailing comma left by the last snapshot entry. This runs only when
                    ' a previous press index exists.
                    If m_DragValues(m_DragValues.Length - 1) = "," Then
                        m_DragValues = m_DragValues.Substring(0, m_DragValues.Length - 1)
                    End If
                End If

            End If
        End If

        'check for left mouse button down status
        'See if the user 'control' clicked (this means we want to 'toggle' the selection set).
        If e.Button = MouseButtons.Left And Not m_ControlKeyDown And Not m_ShiftKeyDown Then

            ' Plain left path: the multi-selection snapshot is discarded and the payload becomes
            ' the single entry for the currently selected row.
            lastSelectedIndexCollection.Clear()
            If lbFields.SelectedIndex >= 0 Then
                If Not m_TableObject Is Nothing Then
                    If Not m_TableObject.FileStructure Is Nothing Then

                        fs = m_TableObject.FileStructure.GetBySimpleColumnName(CType(lbFields.Items(lbFields.SelectedIndex), System.String))
                        f2 = fs.Id
                        m2 = fs.QueryId
                        sc = fs.DescriptiveColumnName

                        m_DragValues = ""
                        m_DragValues &= f2 & BrasaZa.Globals.MyTagDelimiter(0) & m2 & BrasaZa.Globals.MyTagDelimiter(0) & sc
                        m_IsDragging = True
                        ' DoDragDrop does not return until the drop completes or is cancelled, and
                        ' QueryContinueDrag runs while it is in progress.
                        lbFields.DoDragDrop(m_DragValues, DragDropEffects.Copy)

                    End If
                End If

            End If
        End If


        'check for right mouse button down status
        If e.Button = MouseButtons.Right Then

            If Not m_DesignerPanel Is Nothing Then

                idx2 = lbFields.IndexFromPoint(e.X, e.Y)
                ' A right press selects the row under the pointer. A press below the last row
                ' gives -1 and leaves nothing selected, so no line starts.
                lbFields.SelectedIndex = idx2

                If lbFields.SelectedIndex >= 0 Then

                    blnDrawing = True
                    MouseDownX = e.X
                    MouseDownY = e.Y

                    rect = lbFields.GetItemRectangle(lbFields.SelectedIndex)

                    lastMouseDownItemIndex = lbFields.SelectedIndex

                    pt = New Point
                    pt.X = e.X
                    pt.Y = e.Y

                    ' The start point is taken from the screen cursor position converted to panel
                    ' coordinates, replacing the list-relative point set just above. Both ends
                    ' start there.
                    pt = m_DesignerPanel.PointToClient(Control.MousePosition)

                    m_X1 = pt.X
                    m_Y1 = pt.Y
                    m_X2 = pt.X
                    m_Y2 = pt.Y

                End If

            End If


        End If

    End Sub

    Private Sub lbFields_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFields.MouseMove
        'check for left mouse button down status AND
        '      the user 'control' clicked then
        '          we don't want to clear the selected items anymore.
        '          (this means we want to 'toggle' the selection set).
        Dim i As Integer = 0

        ' While the control-left button is held, every move clears the list selection and puts the
        ' snapshot and the pressed row back.
        If e.Button = MouseButtons.Left And m_ControlKeyDown Then

            lbFields.ClearSelected()

            For Each i In lastSelectedIndexCollection
                lbFields.SetSelected(i, True)
            Next

            If lastMouseDownItemIndex >= 0 Then
                lbFields.SetSelected(lastMouseDownItemIndex, True)
            End If

            ' The drag begins once the pointer is more than 10 px from the press point on either
            ' axis. For example a press at (20,30) and a move to (25,42) gives dy 12, which starts
            ' the drag.
            If Math.Abs(e.X - m_MouseDownAtX) > 10 Or Math.Abs(e.Y - m_MouseDownAtY) > 10 Then
                m_IsDragging = True
                lbFields.DoDragDrop(m_DragValues, DragDropEffects.Copy)
            End If

        End If

        If e.Button = MouseButtons.Right And blnDrawing Then
            Dim pt As Point

            ' Keeps the row the line started from selected while the pointer passes over other
            ' rows.
            lbFields.SelectedIndex = lastMouseDownItemIndex

            pt = m_DesignerPanel.PointToClient(Control.MousePosition)
            m_X2 = pt.X
            m_Y2 = pt.Y

            RaiseEvent RepaintObjects()
            ' The line is drawn straight onto the panel with a temporary Graphics, so it is not
            ' kept. Each move raises RepaintObjects and then draws the line again from the start
            ' point to the current pointer.
            Using lineGraphics As Graphics = m_DesignerPanel.CreateGraphics()
                lineGraphics.DrawLine(Pens.Gray, m_X1, m_Y1, m_X2, m_Y2)
            End Using

            If Not m_Document Is Nothing Then
                ' Sends the table name, the starting row's text and the current end point to the
                ' document on every move.
                m_Document.TableDragDropHitTest(MouseEvents.MouseMove, Me, m_TableObject.SimpleTableName, lbFields.Items(lastMouseDownItemIndex).ToString, m_X2, m_Y2)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Records selection state for the next press and finishes a right-button line.
    ''' </summary>
    Private Sub lbFields_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbFields.MouseUp
        Dim idx As Integer = 0
        'check for left mouse button down status
        'See if the user 'control' clicked (this means we want to 'toggle' the selection set).
        If e.Button = MouseButtons.Left And m_ControlKeyDown And Not m_ShiftKeyDown Then

            ' Control-release stores the current SelectedIndices as the snapshot that the next
            ' control press replays.
            lastSelectedIndexCollection.Clear()

            For Each idx In lbFields.SelectedIndices
                lastSelectedIndexCollection.Add(idx)
            Next
        Else
            'If the user just clicks on the list, then we want to handle the
            'deselection ourselves.
            If e.Button = MouseButtons.Left And Not m_ControlKeyDown And Not m_ShiftKeyDown Then
                ' A plain left release leaves only the pressed row selected, or nothing when the
                ' press missed every row. It also re-arms the first-click flag.
                lbFields.ClearSelected()
                lastSelectedIndexCollection.Clear()
                If lastMouseDownItemIndex >= 0 Then
                    lbFields.SetSelected(lastMouseDownItemIndex, True)
                End If
                m_FirstClickFlag = True

            Else
                If e.Button = MouseButtons.Left And Not m_ControlKeyDown And m_ShiftKeyDown Then

                    ' A shift-release also stores the selection, so a later control press extends
                    ' a shift range, and it clears the first-click flag.
                    lastSelectedIndexCollection.Clear()

                    For Each idx In lbFields.SelectedIndices
                        lastSelectedIndexCollection.Add(idx)
                    Next

                    m_FirstClickFlag = False

                End If
            End If
        End If

        If e.Button = MouseButtons.Right Then
            'Do combo of logic from MouseDown event and below to compensate for the
            'MouseUp being triggered at the ListView.
            lbFields.ClearSelected()
            ' Selects the row under the pointer, or falls back to the row the press started on
            ' when the release is below the last row.
            lbFields.SelectedIndex = lbFields.IndexFromPoint(e.X, e.Y)
            If lbFields.SelectedIndex = -1 Then
                lbFields.SelectedIndex = lastMouseDownItemIndex
            End If

            If blnDrawing Then
                blnDrawing = False
                RaiseEvent RepaintObjects()
                If Not m_Document Is Nothing Then
                    ' The final hit test uses the end point from the last move. If the pointer
                    ' never moved, that is the start point.
                    m_Document.TableDragDropHitTest(MouseEvents.MouseUp, Me, m_TableObject.SimpleTableName, lbFields.Items(lastMouseDownItemIndex).ToString, m_X2, m_Y2)
                End If
            End If
        End If

    End Sub


    Private Sub lbFields_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lbFields.QueryContinueDrag
        ' On drop, the list goes back to a single selected pressed row. The dragging and control
        ' flags are cleared for the next gesture.
        If e.Action = DragAction.Drop Then
            lbFields.ClearSelected()
            If lastMouseDownItemIndex >= 0 Then
                lbFields.SetSelected(lastMouseDownItemIndex, True)
            End If
            m_IsDragging = False
            m_ControlKeyDown = False

            lbFields.Invalidate()
            ' Processes pending messages so the invalidated list repaints before the drag loop
            ' returns.
            Application.DoEvents()
        End If

    End Sub


    Private Sub lbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbFields.SelectedIndexChanged
        ' Despite its name, this tracks every selection change, whatever caused it.
        lastMouseUpItemIndex = lbFields.SelectedIndex
    End Sub


    Private Sub XSmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XSmallToolStripMenuItem.Click
        ' The five font menu items set the list font to 6, 7, 8, 10 or 12 points in the current
        ' family, always in regular style.
        Dim fnt As New Font(lbFields.Font.FontFamily, 6, FontStyle.Regular)
        lbFields.Font = fnt
        lbFields.Invalidate()
    End Sub

    Private Sub SmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallToolStripMenuItem.Click
        Dim fnt As New Font(lbFields.Font.FontFamily, 7, FontStyle.Regular)
        lbFields.Font = fnt
        lbFields.Invalidate()
    End Sub

    Private Sub MediumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediumToolStripMenuItem.Click
        Dim fnt As New Font(lbFields.Font.FontFamily, 8, FontStyle.Regular)
        lbFields.Font = fnt
        lbFields.Invalidate()
    End Sub

    Private Sub LargeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargeToolStripMenuItem.Click
        Dim fnt As New Font(lbFields.Font.FontFamily, 10, FontStyle.Regular)
        lbFields.Font = fnt
        lbFields.Invalidate()
    End Sub

    Private Sub XLargeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XLargeToolStripMenuItem.Click
        Dim fnt As New Font(lbFields.Font.FontFamily, 12, FontStyle.Regular)
        lbFields.Font = fnt
        lbFields.Invalidate()
    End Sub

    Private Sub ColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorToolStripMenuItem.Click
        Dim c As New ColorPickerForm

        ' The picker starts at the current colour. Only a dialog whose Status is true changes the
        ' header, and that also marks the colour as user-defined for serialization.
        c.SelectedColor = m_DBColor
        c.ShowDialog()
        If c.Status Then
            m_DBColor = c.SelectedColor
            m_UseUserDefinedColor = True
            Header.Invalidate()
        End If

        c = Nothing
    End Sub

    Private Sub RemoveTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveTableToolStripMenuItem.Click
        'Had to bubble this as a an event so that form could call another function
        RaiseEvent RemoveTable(m_Alias)
    End Sub

    Private Sub lbFields_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbFields.DrawItem
        Dim Value As String
        Dim fs As DBInstance.DatabaseClasses.FileStructure = Nothing


        Dim rect As Rectangle = e.Bounds
        ' The list is owner-drawn. Background and focus rectangle come from the system, and the
        ' index check skips calls made with no valid item.
        e.DrawBackground()
        e.DrawFocusRectangle()

        ' Draw the current item text based on the current Font and the custom  
        ' brush settings. 

        If e.Index >= 0 And e.Index < lbFields.Items.Count Then
            Value = CType(lbFields.Items(e.Index), System.String)

            Dim SpaceOffset As Integer = 0

            Dim brush As SolidBrush = GetAppropriateBrush(m_DBColor)

            ' Selected rows use the header-derived brush from GetAppropriateBrush, whatever the
            ' selection background is.
            If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                e.Graphics.DrawString(Value, e.Font, _
                                      brush, rect.Left + SpaceOffset, rect.Top)
            Else

                ' Unselected rows are coloured by column type: keys dark blue, foreign keys dark
                ' green and everything else black. A name with no matching column is also black.
                fs = m_TableObject.FileStructure.GetBySimpleColumnName(Value)

                If Not fs Is Nothing Then
                    If fs.IsKey Then
                        e.Graphics.DrawString(Value, e.Font, _
                                              Brushes.DarkBlue, rect.Left + SpaceOffset, rect.Top)
                    ElseIf fs.IsForeignKey Then
                        e.Graphics.DrawString(Value, e.Font, _
                                              Brushes.DarkGreen, rect.Left + SpaceOffset, rect.Top)
                    Else
                        e.Graphics.DrawString(Value, e.Font, _
                                              Brushes.Black, rect.Left + SpaceOffset, rect.Top)
                    End If
                Else
                    e.Graphics.DrawString(Value, e.Font, _
                                                  Brushes.Black, rect.Left + SpaceOffset, rect.Top)
                End If

            End If
            brush.Dispose()
        End If
    End Sub

    Private Sub SyncronizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SyncronizeToolStripMenuItem.Click
        SyncronizeFromDatabase(True)
    End Sub
    ''' <summary>
    ''' Reloads the table's columns from its original connection through SyncronizeTableSchema,
    ''' repairs missing ids and query ids, rebuilds the list and returns a summary text.
    ''' ShowMessages controls only the success message box. Errors always show a box and return an
    ''' error text.
    ''' </summary>
    Public Function SyncronizeFromDatabase(ByVal ShowMessages As Boolean) As String
        Dim result As String = ""
        Dim CRLF As String = vbCrLf

        Dim db As BrasaZa.DatabaseClasses.DBInstance, sfs As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim NewCount As Integer
        Dim OrigCount As Integer

        Dim cols As ArrayList = Nothing
        Try
            db = New BrasaZa.DatabaseClasses.DBInstance(m_TableObject.OriginalConnection.BuildConnectString, m_TableObject.OriginalConnection.ConnectionType)
            db.Connect()

            ' The column count is taken before and after the schema sync, and the summary reports
            ' both.
            OrigCount = m_TableObject.FileStructure.Count

            cols = db.SyncronizeTableSchema(m_TableObject)

            NewCount = m_TableObject.FileStructure.Count

            For Each sfs In m_TableObject.FileStructure
                ' Columns marked with Id -1 get the document's next field id, so m_Document must
                ' be set whenever new columns can appear.
                If sfs.Id = -1 Then
                    sfs.Id = m_Document.GetNextFieldId
                End If
                If sfs.QueryId Is Nothing Then
                    sfs.QueryId = ""
                End If
                ' A QueryId that is Nothing, empty or "o0" is rebuilt as alias.column. For example
                ' alias c and column Name give c.Name.
                If sfs.QueryId = "o0" Or sfs.QueryId = "" Then
                    sfs.QueryId = m_TableObject.Alias & "." & sfs.SimpleColumnName
                End If
            Next

            InitTableData()

            If cols Is Nothing Then
                cols = New ArrayList
            End If
            If cols.Count > 0 Then
                'Now you can delete the columns...
            End If
            ' For example a five-column table that gains two reports "Orig column count: 5" and
            ' "New column count:  7" below the canonical name.
            result = m_TableObject.CanonicalTableName & " has been syncronized." & CRLF & CRLF

            result &= "Orig column count: " & OrigCount.ToString & CRLF
            result &= "New column count:  " & NewCount.ToString & CRLF & CRLF

            If ShowMessages Then
                NorteVo.Globals.bsMessageBox(result, NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsInformation, "Informational")
            End If

        Catch ex As Exception
            result = "Error on " & m_TableObject.CanonicalTableName & ": " & CRLF & ex.Message & CRLF
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsOKOnly, "Error")
        Finally
        End Try
        Return result

    End Function
    ''' <summary>
    ''' Draws a 20 px diamond on the panel whose centre is 10 px right of the control's left edge
    ''' and 30 px above its top, filled with a blue-to-white gradient. For example Left 100 and Top
    ''' 80 give centre (110,50) and points (110,40), (100,50), (110,60) and (120,50).
    ''' </summary>
    Public Sub DrawIndicator()
        'Draws some cool little indicator to show
        'that the control belongs to the congregation.

        Dim x1 As Integer, y1 As Integer
        Dim x2 As Integer, y2 As Integer
        Dim x3 As Integer, y3 As Integer
        Dim x4 As Integer, y4 As Integer
        Dim x5 As Integer, y5 As Integer

        Dim leftX As Integer, sqrPtSize As Integer = 20
        Dim midPt As Integer = CType(sqrPtSize / 2, Integer)

        Dim myPen As New System.Drawing.Pen(Color.Black)
        Dim rect As New RectangleF

        Dim baseColor As Color = Color.Blue
        Dim linGrBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Dim myIndicatorText As String = "NONE"

        Dim gr As Graphics
        gr = m_DesignerPanel.CreateGraphics()
        Dim pt As Point = m_DesignerPanel.PointToClient(New Point(Me.Left + 10, Me.Top - 30))

        x1 = Me.Left + 10
        y1 = Me.Top - 30

        leftX = x1 - midPt

        'Top point.
        x2 = x1
        y2 = y1 - midPt
        'Bottom point.
        x3 = x1
        y3 = y1 + midPt
        'Left point.
        x4 = x1 - midPt
        y4 = y1
        'Right point.
        x5 = x1 + midPt
        y5 = y1


        ' The points run top, left, bottom, right and back to the top, so DrawPolygon closes the
        ' outline.
        Dim pts(4) As PointF

        pts(0).X = x2
        pts(0).Y = y2

        pts(1).X = x4
        pts(1).Y = y4

        pts(2).X = x3
        pts(2).Y = y3

        pts(3).X = x5
        pts(3).Y = y5

        pts(4).X = x2
        pts(4).Y = y2

        ' The gradient rectangle spans x from the diamond's left point and y from 0 to 20 in panel
        ' coordinates, so the vertical fade is measured from the panel's top, not from the
        ' diamond.
        rect.X = leftX
        rect.Y = 0
        rect.Width = sqrPtSize
        rect.Height = sqrPtSize

        linGrBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, baseColor, Color.White, Drawing2D.LinearGradientMode.Vertical)

        gr.DrawPolygon(myPen, pts)
        gr.FillPolygon(linGrBrush, pts)

        ' A white stroke along the upper-left edge is drawn over the fill.
        gr.DrawLine(Pens.White, x2, y2, x4, y4)

        linGrBrush.Dispose()
        myPen.Dispose()
        gr.Dispose()
    End Sub


    ''' <summary>
    ''' Result of IsListItemVisible. Top and Bottom mean the row lies above or below the visible
    ''' range, and GetListItemPoint uses them to pin the anchor to the list edge.
    ''' </summary>
    Public Enum ListItemVisibility
        Top
        Bottom
        Visible
    End Enum
#End Region

    ''' <summary>
    ''' Tells TableDragDropHitTest which phase of a right-button line drag is being reported.
    ''' </summary>
    Public Enum MouseEvents
        MouseMove
        MouseUp
        MouseDown
    End Enum

End Class
End Namespace
