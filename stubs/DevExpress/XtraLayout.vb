' Stand-in for DevExpress.XtraLayout and DevExpress.XtraVerticalGrid (no registry serves DevExpress): the layout control
' is a panel that puts each item's control where the item says; the property grid is the Windows Forms PropertyGrid,
' and its description control shows the selected property's description.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraLayout.Utils
    Public Structure Padding
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Structure
End Namespace

Namespace DevExpress.XtraLayout
    ''' <summary>A place in a layout: where it lies in its group, and its caption settings.</summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property CustomizationFormText As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property Padding As DevExpress.XtraLayout.Utils.Padding
        Public Property Spacing As DevExpress.XtraLayout.Utils.Padding
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer
        Public Property TextVisible As Boolean = True
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An item that holds a control.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Public Property Control As Control
        Public Property ControlAlignment As ContentAlignment = ContentAlignment.TopLeft
    End Class

    Public Class SimpleSeparator
        Inherits BaseLayoutItem
    End Class

    Public Class OptionsItemText
        Public Property TextToControlDistance As Integer
    End Class

    ''' <summary>A group of items, laid out at their locations inside it.</summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem
        Public ReadOnly Property Items As New List(Of BaseLayoutItem)
        Public ReadOnly Property OptionsItemText As New OptionsItemText
    End Class

    ''' <summary>Puts the controls of the root group's items at the items' locations and sizes (a caption shown beside
    ''' a control takes its text width first).</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize
        Public Property Root As LayoutControlGroup

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If Root Is Nothing Then Return
            For Each item As BaseLayoutItem In Root.Items
                Dim ci As LayoutControlItem = TryCast(item, LayoutControlItem)
                If ci Is Nothing OrElse ci.Control Is Nothing Then Continue For
                Dim caption As Integer = If(ci.TextVisible, ci.TextSize.Width + ci.TextToControlDistance, 0)
                ci.Control.Bounds = New Rectangle(ci.Location.X + caption, ci.Location.Y, Math.Max(0, ci.Size.Width - caption), ci.Size.Height)
            Next
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraVerticalGrid
    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
    End Enum

    Public Class PGridOptionsBehavior
        Public Property CopyToClipboardWithRowHeaders As Boolean = True
    End Class

    Public Class VGridOptionsMenu
        Public Property EnableContextMenu As Boolean
    End Class

    ''' <summary>The Windows Forms property grid over SelectedObject; EditorKeyDown/EditorKeyUp follow the keys pressed
    ''' in its editors.</summary>
    Public Class PropertyGridControl
        Inherits PropertyGrid
        Implements ISupportInitialize
        Private Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101
        Public Event EditorKeyDown As KeyEventHandler
        Public Event EditorKeyUp As KeyEventHandler
        Public ReadOnly Property OptionsBehavior As New PGridOptionsBehavior
        Public ReadOnly Property OptionsMenu As New VGridOptionsMenu
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Reads the selected object's properties again.</summary>
        Public Sub RetrieveFields()
            Refresh()
        End Sub

        ''' <summary>The value of the property being edited; a value given (as the property's type or as text) is set on
        ''' the object the property belongs to.</summary>
        Public Property EditingValue As Object
            Get
                Return If(SelectedGridItem Is Nothing, Nothing, SelectedGridItem.Value)
            End Get
            Set(value As Object)
                Dim item As GridItem = SelectedGridItem
                If item Is Nothing OrElse item.PropertyDescriptor Is Nothing Then Return
                Dim pd As PropertyDescriptor = item.PropertyDescriptor
                Dim owner As Object = If(item.Parent IsNot Nothing AndAlso item.Parent.GridItemType = GridItemType.Property, item.Parent.Value, SelectedObject)
                If value IsNot Nothing AndAlso Not pd.PropertyType.IsInstanceOfType(value) Then value = pd.Converter.ConvertFrom(value)
                pd.SetValue(owner, value)
            End Set
        End Property

        ''' <summary>The text editor that has the focus in the grid, if any.</summary>
        Public ReadOnly Property ActiveEditor As Control
            Get
                Return FocusedEditor(Me)
            End Get
        End Property

        Private Shared Function FocusedEditor(parent As Control) As Control
            For Each c As Control In parent.Controls
                If c.Focused AndAlso TypeOf c Is TextBoxBase Then Return c
                Dim f As Control = FocusedEditor(c)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            If m.Msg = WM_KEYDOWN OrElse m.Msg = WM_KEYUP Then
                Dim e As New KeyEventArgs(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys)
                If m.Msg = WM_KEYDOWN Then RaiseEvent EditorKeyDown(Me, e) Else RaiseEvent EditorKeyUp(Me, e)
            End If
            Return MyBase.ProcessKeyPreview(m)
        End Function
    End Class

    ''' <summary>Shows the name and description of the property selected in its PropertyGrid.</summary>
    Public Class PropertyDescriptionControl
        Inherits Label
        Private m_Grid As PropertyGridControl
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Property PropertyGrid As PropertyGridControl
            Get
                Return m_Grid
            End Get
            Set(value As PropertyGridControl)
                If m_Grid IsNot Nothing Then RemoveHandler m_Grid.SelectedGridItemChanged, AddressOf ShowDescription
                m_Grid = value
                If value IsNot Nothing Then AddHandler value.SelectedGridItemChanged, AddressOf ShowDescription
            End Set
        End Property

        Private Sub ShowDescription(sender As Object, e As SelectedGridItemChangedEventArgs)
            Dim item As GridItem = e.NewSelection
            Text = If(item Is Nothing OrElse item.PropertyDescriptor Is Nothing, "", item.Label & vbCrLf & item.PropertyDescriptor.Description)
        End Sub
    End Class
End Namespace
