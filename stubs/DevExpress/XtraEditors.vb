' Stand-in for DevExpress.XtraEditors (no registry serves DevExpress): each editor derives from the nearest
' Windows Forms control, holds and returns EditValue/Text, and keeps the designer settings the parts write.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    Public Enum ImageLocation
        [Default]
        TopCenter
        TopLeft
        TopRight
        MiddleCenter
        MiddleLeft
        MiddleRight
        BottomCenter
        BottomLeft
        BottomRight
    End Enum

    Public Enum ImageAlignToText
        None
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    Public Class XtraUserControl
        Inherits UserControl
    End Class

    Public Class SimpleButton
        Inherits Button
        Private ReadOnly m_Tip As New ToolTip
        Private m_ToolTip As String = ""

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public Property ButtonStyle As BorderStyles = BorderStyles.Default

        Public Shadows Property ImageLocation As ImageLocation
            Get
                Return m_ImageLocation
            End Get
            Set(value As ImageLocation)
                m_ImageLocation = value
                Select Case value
                    Case ImageLocation.MiddleLeft : ImageAlign = ContentAlignment.MiddleLeft
                    Case ImageLocation.MiddleRight : ImageAlign = ContentAlignment.MiddleRight
                    Case ImageLocation.TopCenter : ImageAlign = ContentAlignment.TopCenter
                    Case Else : ImageAlign = ContentAlignment.MiddleCenter
                End Select
            End Set
        End Property
        Private m_ImageLocation As ImageLocation = ImageLocation.Default

        Public Property ToolTip As String
            Get
                Return m_ToolTip
            End Get
            Set(value As String)
                m_ToolTip = value
                m_Tip.SetToolTip(Me, value)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_SuperTip
            End Get
            Set(value As SuperToolTip)
                m_SuperTip = value
                ToolTip = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private m_SuperTip As SuperToolTip
    End Class

    Public Class LabelControl
        Inherits Label

        Public Sub New()
            AddHandler Appearance.Changed, Sub()
                                               Appearance.ApplyTo(Me)
                                               If Appearance.Image IsNot Nothing Then Image = Appearance.Image
                                           End Sub
        End Sub

        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public Property ImageAlignToText As ImageAlignToText = ImageAlignToText.None

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return m_BorderStyle
            End Get
            Set(value As BorderStyles)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder OrElse value = BorderStyles.Default, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Private m_BorderStyle As BorderStyles = BorderStyles.Default

        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return m_AutoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                m_AutoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
            End Set
        End Property
        Private m_AutoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SplitterControl
        Inherits Splitter
    End Class

    Partial Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As RepositoryItemTextEdit

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private ReadOnly m_Tip As New ToolTip
        Private m_ToolTip As String = ""

        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub

        Public Property ToolTip As String
            Get
                Return m_ToolTip
            End Get
            Set(value As String)
                m_ToolTip = value
                m_Tip.SetToolTip(Me, value)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_SuperTip
            End Get
            Set(value As SuperToolTip)
                m_SuperTip = value
                ToolTip = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private m_SuperTip As SuperToolTip
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        Private ReadOnly m_Tip As New ToolTip
        Private m_ToolTip As String = ""

        Public Sub New()
            Properties = New RepositoryItemCheckEdit(Me)
        End Sub
        Public ReadOnly Property Properties As RepositoryItemCheckEdit

        Public Property ToolTip As String
            Get
                Return m_ToolTip
            End Get
            Set(value As String)
                m_ToolTip = value
                m_Tip.SetToolTip(Me, value)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = CBool(value)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_SuperTip
            End Get
            Set(value As SuperToolTip)
                m_SuperTip = value
                ToolTip = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private m_SuperTip As SuperToolTip
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public Sub New()
            Properties = New RepositoryItemComboBox(Items)
        End Sub
        Public ReadOnly Property Properties As RepositoryItemComboBox

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private ReadOnly m_Tip As New ToolTip
        Private m_ToolTip As String = ""
        Public Event EditValueChanged As EventHandler

        Public Property ToolTip As String
            Get
                Return m_ToolTip
            End Get
            Set(value As String)
                m_ToolTip = value
                m_Tip.SetToolTip(Me, value)
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Properties.TextEditStyle <> TextEditStyles.Standard Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

    Public Class DateEdit
        Inherits DateTimePicker
        Public Event DateTimeChanged As EventHandler
        Public ReadOnly Property Properties As New RepositoryItemDateEdit

        Public Property DateTime As Date
            Get
                Return Value
            End Get
            Set(v As Date)
                Value = v
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                If v IsNot Nothing AndAlso Not TypeOf v Is DBNull Then Value = CDate(v)
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent DateTimeChanged(Me, e)
        End Sub
    End Class

    Public Class TimeEdit
        Inherits DateEdit
        Public Shadows ReadOnly Property Properties As New RepositoryItemTimeEdit

        Public Sub New()
            Format = DateTimePickerFormat.Time
            ShowUpDown = True
        End Sub

        Public Property Time As Date
            Get
                Return Value
            End Get
            Set(v As Date)
                Value = v
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            OnTextChanged(e)
        End Sub
    End Class

    Public Class MarqueeProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As New RepositoryItemMarqueeProgressBar
        Public Property ShowToolTips As Boolean
        Public Property EditValue As Object

        Public Sub New()
            Style = ProgressBarStyle.Marquee
        End Sub
    End Class

    ''' <summary>Items are CheckedListBoxItem objects whose CheckState follows the check boxes.</summary>
    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize
        Public Shadows Event ItemCheck As Controls.ItemCheckEventHandler

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub New()
            CheckOnClick = True
            Items = New CheckedListBoxItemCollection(Me)
        End Sub

        Public Shadows ReadOnly Property Items As CheckedListBoxItemCollection

        Friend ReadOnly Property BaseItems As CheckedListBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Protected Overrides Sub OnItemCheck(ice As System.Windows.Forms.ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            Dim item As CheckedListBoxItem = TryCast(MyBase.Items(ice.Index), CheckedListBoxItem)
            If item IsNot Nothing Then item.CheckState = ice.NewValue
            RaiseEvent ItemCheck(Me, New Controls.ItemCheckEventArgs(ice.NewValue))
        End Sub
    End Class

    Public Class CheckedListBoxItemCollection
        Implements IEnumerable
        Private ReadOnly m_Owner As CheckedListBoxControl
        Friend Sub New(owner As CheckedListBoxControl)
            m_Owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Owner.BaseItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As CheckedListBoxItem
            Get
                Return DirectCast(m_Owner.BaseItems(index), CheckedListBoxItem)
            End Get
        End Property

        Public Function Add(item As CheckedListBoxItem) As Integer
            Dim i As Integer = m_Owner.BaseItems.Add(item)
            m_Owner.SetItemCheckState(i, item.CheckState)
            Return i
        End Function

        Public Function Add(value As Object, isChecked As Boolean) As Integer
            Return Add(New CheckedListBoxItem(value, isChecked))
        End Function

        Public Sub AddRange(items As CheckedListBoxItem())
            For Each it As CheckedListBoxItem In items
                Add(it)
            Next
        End Sub

        Public Sub Clear()
            m_Owner.BaseItems.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Owner.BaseItems.GetEnumerator()
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        OK
        Plus
        Minus
        Redo
        Undo
        Delete
        Ellipsis
        Combo
        DropDown
        SpinUp
        SpinDown
        SpinRight
        SpinLeft
    End Enum

    Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class

    Public Class CheckedListBoxItem
        Public Sub New()
        End Sub
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Sub New(value As Object, isChecked As Boolean)
            Me.Value = value
            CheckState = If(isChecked, System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)
        End Sub
        Public Property Value As Object
        Public Property Description As String
        Public Property CheckState As System.Windows.Forms.CheckState = System.Windows.Forms.CheckState.Unchecked

        Public Overrides Function ToString() As String
            If Not String.IsNullOrEmpty(Description) Then Return Description
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    Public Class ImageComboBoxItem
        Public Sub New()
        End Sub
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
        Public Property Description As String = ""
        Public Property Value As Object
        Public Property ImageIndex As Integer = -1
    End Class

    Public Class ImageComboBoxItemCollection
        Inherits List(Of ImageComboBoxItem)

        ''' <summary>The item whose Value equals value, or Nothing.</summary>
        Public Function GetItem(value As Object) As ImageComboBoxItem
            For Each it As ImageComboBoxItem In Me
                If Object.Equals(it.Value, value) OrElse (it.Value IsNot Nothing AndAlso value IsNot Nothing AndAlso it.Value.ToString() = value.ToString()) Then Return it
            Next
            Return Nothing
        End Function
    End Class

    Public Class ItemCheckEventArgs
        Inherits EventArgs
        Public Sub New(state As System.Windows.Forms.CheckState)
            Me.State = state
        End Sub
        Public ReadOnly Property State As System.Windows.Forms.CheckState
    End Class

    Public Delegate Sub ItemCheckEventHandler(sender As Object, e As ItemCheckEventArgs)
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Editor settings; the designer brackets them with BeginInit/EndInit.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Protected ReadOnly m_Owner As TextBox
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject

        Public Sub New()
        End Sub
        Friend Sub New(owner As TextBox)
            m_Owner = owner
        End Sub

        Public Property PasswordChar As Char
            Get
                Return If(m_Owner Is Nothing, ChrW(0), m_Owner.PasswordChar)
            End Get
            Set(value As Char)
                If m_Owner IsNot Nothing Then m_Owner.PasswordChar = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return m_Owner IsNot Nothing AndAlso m_Owner.ReadOnly
            End Get
            Set(value As Boolean)
                If m_Owner IsNot Nothing Then m_Owner.ReadOnly = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private ReadOnly m_Owner As CheckBox
        Private m_Caption As String = ""
        Public Sub New()
        End Sub
        Friend Sub New(owner As CheckBox)
            m_Owner = owner
        End Sub
        Public Property Caption As String
            Get
                Return If(m_Owner Is Nothing, m_Caption, m_Owner.Text)
            End Get
            Set(value As String)
                m_Caption = value
                If m_Owner IsNot Nothing Then m_Owner.Text = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
        Private ReadOnly m_Items As ComboBox.ObjectCollection
        Public Sub New()
            m_Items = New ComboBox.ObjectCollection(New ComboBox)
        End Sub
        Friend Sub New(items As ComboBox.ObjectCollection)
            m_Items = items
        End Sub
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return m_Items
            End Get
        End Property
        Public Property ImmediatePopup As Boolean
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject
        Public Event MouseWheel As MouseEventHandler

        ''' <summary>HideTextEditor and DisableTextEditor leave the user the list only (the code may still set any text).</summary>
        Public Property TextEditStyle As TextEditStyles = TextEditStyles.Standard
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItem
        Public ReadOnly Property VistaTimeProperties As New RepositoryItemTimeEdit
        Public Event Spin As SpinEventHandler
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemMarqueeProgressBar
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Public Property Maximum As Integer = 100
    End Class

    ''' <summary>Value-to-image mapping for a grid column: a cell shows the image of the item whose Value it holds.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem
        Public ReadOnly Property Items As New ImageComboBoxItemCollection
        Public Property SmallImages As Object
        Public Property LargeImages As Object
    End Class

    Public Class RepositoryItemCollection
        Inherits List(Of RepositoryItem)
    End Class
End Namespace
