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
        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Friend ReadOnly BarManagers As New List(Of DevExpress.XtraBars.BarManager)

        ''' <summary>A bar item's shortcut runs the item before the form's own key handling.</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            For Each bm As DevExpress.XtraBars.BarManager In BarManagers
                If bm.RunShortcut(keyData) Then Return True
            Next
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public Property BackgroundImageStore As Image
            Get
                Return BackgroundImage
            End Get
            Set(value As Image)
                BackgroundImage = value
            End Set
        End Property

        Public Property BackgroundImageLayoutStore As ImageLayout
            Get
                Return BackgroundImageLayout
            End Get
            Set(value As ImageLayout)
                BackgroundImageLayout = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    ''' <summary>The tooltip of an editor: its text, or its super tip shown as plain text.</summary>
    Friend Class EditorTip
        Private ReadOnly m_Tip As New ToolTip
        Private ReadOnly m_Owner As Control
        Private m_Text As String = ""
        Private m_Super As SuperToolTip

        Friend Sub New(owner As Control)
            m_Owner = owner
        End Sub

        Friend Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                m_Tip.SetToolTip(m_Owner, value)
            End Set
        End Property

        Friend Property Super As SuperToolTip
            Get
                Return m_Super
            End Get
            Set(value As SuperToolTip)
                m_Super = value
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class SimpleButton
        Inherits Button
        Private ReadOnly m_Tip As New EditorTip(Me)

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property ButtonStyle As BorderStyles = BorderStyles.Default

        ''' <summary>An ImageList or an ImageCollection; ImageIndex picks the button's image from it.</summary>
        Public Shadows Property ImageList As Object
            Get
                Return m_ImageList
            End Get
            Set(value As Object)
                m_ImageList = value
                MyBase.ImageList = ImageCollection.ToImageList(value)
            End Set
        End Property
        Private m_ImageList As Object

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
                Return m_Tip.Text
            End Get
            Set(value As String)
                m_Tip.Text = value
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_Tip.Super
            End Get
            Set(value As SuperToolTip)
                m_Tip.Super = value
            End Set
        End Property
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
        ''' <summary>The layout control whose look the label takes (kept, not applied).</summary>
        Public Property StyleController As Object
        Private ReadOnly m_Tip As New EditorTip(Me)

        Public Property ToolTip As String
            Get
                Return m_Tip.Text
            End Get
            Set(value As String)
                m_Tip.Text = value
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_Tip.Super
            End Get
            Set(value As SuperToolTip)
                m_Tip.Super = value
            End Set
        End Property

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
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SplitterControl
        Inherits Splitter
        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
    End Class

    Partial Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As RepositoryItemTextEdit
        Public Event EditValueChanged As EventHandler
        Public Property MenuManager As Object

        ''' <summary>The controller that shows this editor's tooltips (the editor's own ToolTip text stays its own).</summary>
        Public Property ToolTipController As ToolTipController

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
            If Properties IsNot Nothing Then Properties.RaiseEditValueChanged(Me)
        End Sub

        ''' <summary>A Numeric mask lets through digits, one decimal separator and a leading minus only.</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric AndAlso Not Char.IsControl(e.KeyChar) Then
                Dim sep As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Dim ok As Boolean = Char.IsDigit(e.KeyChar) OrElse
                    (e.KeyChar.ToString() = sep AndAlso Not Text.Contains(sep)) OrElse
                    (e.KeyChar = "-"c AndAlso SelectionStart = 0 AndAlso Not Text.StartsWith("-"))
                If Not ok Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Private ReadOnly m_Tip As New EditorTip(Me)

        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub

        Public Property ToolTip As String
            Get
                Return m_Tip.Text
            End Get
            Set(value As String)
                m_Tip.Text = value
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return m_Tip.Super
            End Get
            Set(value As SuperToolTip)
                m_Tip.Super = value
            End Set
        End Property
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        Private ReadOnly m_Tip As New EditorTip(Me)

        Public Sub New()
            Properties = New RepositoryItemCheckEdit(Me)
        End Sub
        Public ReadOnly Property Properties As RepositoryItemCheckEdit
        Public Property MenuManager As Object

        Public Property ToolTip As String
            Get
                Return m_Tip.Text
            End Get
            Set(value As String)
                m_Tip.Text = value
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
                Return m_Tip.Super
            End Get
            Set(value As SuperToolTip)
                m_Tip.Super = value
            End Set
        End Property
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public Sub New()
            Properties = New RepositoryItemComboBox(Me)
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
        Private ReadOnly m_Tip As New EditorTip(Me)
        Public Event EditValueChanged As EventHandler

        Public Property ToolTip As String
            Get
                Return m_Tip.Text
            End Get
            Set(value As String)
                m_Tip.Text = value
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

        Public Property MenuManager As Object
        Public Event QueryCloseUp As CancelEventHandler
        Public Event CloseUp As CloseUpEventHandler
        Public Event Closed As ClosedEventHandler
        ''' <summary>A handler may replace the text shown for the value: the box then draws its own text.</summary>
        Public Event CustomDisplayText As CustomDisplayTextEventHandler

        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return DroppedDown
            End Get
        End Property

        ''' <summary>Raised, after the list closes on a choice, for QueryCloseUp, CloseUp and Closed (also on Properties).</summary>
        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent QueryCloseUp(Me, New CancelEventArgs)
            Dim ce As New CloseUpEventArgs(EditValue)
            RaiseEvent CloseUp(Me, ce)
            RaiseEvent Closed(Me, New ClosedEventArgs)
            Properties.RaiseCloseUp(Me, ce)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Properties IsNot Nothing Then Properties.RaiseSelectedIndexChanged(Me)
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            If CustomDisplayTextEvent IsNot Nothing Then DrawMode = DrawMode.OwnerDrawFixed
            MyBase.OnHandleCreated(e)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            Dim text As String = If(e.Index >= 0 AndAlso e.Index < Items.Count, Items(e.Index) & "", Me.Text)
            If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                Dim ce As New CustomDisplayTextEventArgs(EditValue, text)
                RaiseEvent CustomDisplayText(Me, ce)
                text = ce.DisplayText
            End If
            TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

    Public Class DateEdit
        Inherits DateTimePicker
        Public Event DateTimeChanged As EventHandler
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As New RepositoryItemDateEdit

        Public Property DateTime As Date
            Get
                Return Value
            End Get
            Set(v As Date)
                ' An unset date (Date.MinValue) is below what the picker holds: it shows the earliest it can.
                Value = If(v < MinDate, MinDate, If(v > MaxDate, MaxDate, v))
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
            RaiseEvent EditValueChanged(Me, e)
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
        Friend Adding As Boolean
        Private m_BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles

        ''' <summary>The DevExpress border style; the list shows no border or a sunken one.</summary>
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return m_BorderStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.Fixed3D)
            End Set
        End Property

        Friend ReadOnly Property BaseItems As CheckedListBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Protected Overrides Sub OnItemCheck(ice As System.Windows.Forms.ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            Dim item As CheckedListBoxItem = TryCast(MyBase.Items(ice.Index), CheckedListBoxItem)
            If item IsNot Nothing AndAlso Not item.Enabled AndAlso Not Adding Then ice.NewValue = ice.CurrentValue
            If item IsNot Nothing Then item.CheckState = ice.NewValue
            ' An item added in its check state is no check by the user: no ItemCheck.
            If Not Adding Then RaiseEvent ItemCheck(Me, New Controls.ItemCheckEventArgs(ice.Index, ice.NewValue))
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
            m_Owner.Adding = True
            m_Owner.SetItemCheckState(i, item.CheckState)
            m_Owner.Adding = False
            Return i
        End Function

        Public Function Add(value As Object, isChecked As Boolean) As Integer
            Return Add(New CheckedListBoxItem(value, isChecked))
        End Function

        ''' <summary>Adds an item in a check state; the user cannot change the check of an item that is not enabled.</summary>
        Public Function Add(value As Object, state As CheckState, enabled As Boolean) As Integer
            Return Add(New CheckedListBoxItem(value) With {.CheckState = state, .Enabled = enabled})
        End Function

        Public Sub AddRange(items As CheckedListBoxItem())
            For Each it As CheckedListBoxItem In items
                Add(it)
            Next
        End Sub

        Public Sub Clear()
            m_Owner.BaseItems.Clear()
        End Sub

        Public Sub Remove(item As CheckedListBoxItem)
            m_Owner.BaseItems.Remove(item)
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
        Public Property Enabled As Boolean = True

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
        Private ReadOnly m_Changed As Action
        Friend Sub New(changed As Action)
            m_Changed = changed
        End Sub

        Public Shadows Sub AddRange(items As ImageComboBoxItem())
            MyBase.AddRange(items)
            If m_Changed IsNot Nothing Then m_Changed()
        End Sub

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
        Public Sub New(index As Integer, state As System.Windows.Forms.CheckState)
            Me.Index = index
            Me.State = state
        End Sub
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property State As System.Windows.Forms.CheckState
    End Class

    Public Enum CheckStyles
        Standard
        Style2
    End Enum

    Public Enum ProgressKind
        Horizontal
        Vertical
    End Enum

    Public Enum ProgressViewStyle
        Solid
        Broken
    End Enum

    ''' <summary>Raised when a drop-down closes; Value is the value it closed on.</summary>
    Public Class CloseUpEventArgs
        Inherits EventArgs
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Property Value As Object
        Public Property AcceptValue As Boolean = True
    End Class

    Public Delegate Sub CloseUpEventHandler(sender As Object, e As CloseUpEventArgs)

    Public Class ClosedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub ClosedEventHandler(sender As Object, e As ClosedEventArgs)

    ''' <summary>Asks for the text an editor shows for its value.</summary>
    Public Class CustomDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(value As Object, displayText As String)
            Me.Value = value
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    Public Delegate Sub CustomDisplayTextEventHandler(sender As Object, e As CustomDisplayTextEventArgs)

    ''' <summary>Raised before a cell editor's value is kept; the handler may change Value or set Valid False.</summary>
    Public Class BaseContainerValidateEditorEventArgs
        Inherits EventArgs
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Property Value As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class

    Public Delegate Sub BaseContainerValidateEditorEventHandler(sender As Object, e As BaseContainerValidateEditorEventArgs)

    ''' <summary>Raised before a text editor shows its context menu.</summary>
    Public Class BeforeShowMenuEventArgs
        Inherits EventArgs
        Public Sub New(menu As DevExpress.Utils.Menu.DXPopupMenu)
            Me.Menu = menu
        End Sub
        Public ReadOnly Property Menu As DevExpress.Utils.Menu.DXPopupMenu
    End Class

    Public Delegate Sub BeforeShowMenuEventHandler(sender As Object, e As BeforeShowMenuEventArgs)

    Public Delegate Sub ItemCheckEventHandler(sender As Object, e As ItemCheckEventArgs)

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class

    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Editor settings; the designer brackets them with BeginInit/EndInit.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        ''' <summary>The editor these settings belong to (Nothing for settings of grid, tree or bar cells).</summary>
        Friend ReadOnly OwnerControl As Control
        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public Property BorderStyle As BorderStyles = BorderStyles.Default
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler

        Public Sub New()
        End Sub
        ''' <summary>Settings of an editor: its Appearance is applied to it.</summary>
        Friend Sub New(owner As Control)
            OwnerControl = owner
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(owner)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Asks the handlers of EditValueChanging; False when one cancels the change.</summary>
        Friend Function RaiseChanging(sender As Object, oldValue As Object, newValue As Object) As Boolean
            Dim e As New ChangingEventArgs(oldValue, newValue)
            RaiseEvent EditValueChanging(sender, e)
            Return Not e.Cancel
        End Function

        Friend Sub RaiseEditValueChanged(sender As Object)
            RaiseEvent EditValueChanged(sender, EventArgs.Empty)
        End Sub

        Friend Overridable Sub RaiseSelectedIndexChanged(sender As Object)
        End Sub

        ''' <summary>The entries an editor of these settings offers in its list.</summary>
        Friend Overridable Function ListItems() As IEnumerable
            Return New Object() {}
        End Function
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Protected ReadOnly m_Owner As TextBox
        Private m_MaxLength As Integer
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties
        Public Event Enter As EventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event Validating As CancelEventHandler
        Public Event DoubleClick As EventHandler
        Public Event BeforeShowMenu As BeforeShowMenuEventHandler

        Public Sub New()
        End Sub
        Friend Sub New(owner As TextBox)
            MyBase.New(owner)
            m_Owner = owner
        End Sub

        ''' <summary>The most characters the user may type (0: no limit).</summary>
        Public Property MaxLength As Integer
            Get
                Return m_MaxLength
            End Get
            Set(value As Integer)
                m_MaxLength = value
                If m_Owner IsNot Nothing Then m_Owner.MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property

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
            MyBase.New(owner)
            m_Owner = owner
        End Sub
        Public Property CheckStyle As CheckStyles = CheckStyles.Standard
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
        Private ReadOnly m_Box As ComboBox
        Public Sub New()
            m_Box = New ComboBox
            m_Items = m_Box.Items
        End Sub
        Friend Sub New(owner As ComboBox)
            MyBase.New(owner)
            m_Box = owner
            m_Items = owner.Items
        End Sub
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return m_Items
            End Get
        End Property
        Public Property ImmediatePopup As Boolean
        Public Property AutoComplete As Boolean = True
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject
        Public Event MouseWheel As MouseEventHandler
        Public Event SelectedIndexChanged As EventHandler
        Public Event CloseUp As CloseUpEventHandler
        Public Event Closed As ClosedEventHandler
        Public Event Enter As EventHandler

        ''' <summary>The most characters the user may type (0: no limit).</summary>
        Public Property MaxLength As Integer
            Get
                Return m_Box.MaxLength
            End Get
            Set(value As Integer)
                m_Box.MaxLength = value
            End Set
        End Property

        ''' <summary>Keeps the items in alphabetical order.</summary>
        Public Property Sorted As Boolean
            Get
                Return m_Box.Sorted
            End Get
            Set(value As Boolean)
                m_Box.Sorted = value
            End Set
        End Property

        Friend Sub RaiseCloseUp(sender As Object, e As CloseUpEventArgs)
            RaiseEvent CloseUp(sender, e)
            RaiseEvent Closed(sender, New ClosedEventArgs)
        End Sub

        Friend Overrides Sub RaiseSelectedIndexChanged(sender As Object)
            RaiseEvent SelectedIndexChanged(sender, EventArgs.Empty)
        End Sub

        Friend Overrides Function ListItems() As IEnumerable
            Return m_Items
        End Function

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

    Public Enum ExportMode
        [Default]
        Value
        DisplayText
    End Enum

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Public Property Maximum As Integer = 100
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property ProgressKind As ProgressKind = ProgressKind.Horizontal
        Public Property ProgressViewStyle As ProgressViewStyle = ProgressViewStyle.Solid
        Public Property ExportMode As ExportMode = ExportMode.Default
    End Class

    ''' <summary>Value-to-image mapping for a grid column: a cell shows the image of the item whose Value it holds.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem
        Public ReadOnly Property Items As ImageComboBoxItemCollection
        Public Sub New()
            Items = New ImageComboBoxItemCollection(Nothing)
        End Sub
        Friend Sub New(changed As Action)
            Items = New ImageComboBoxItemCollection(changed)
        End Sub
        Public Property SmallImages As Object
        Public Property LargeImages As Object
        Public Property TextEditStyle As TextEditStyles = TextEditStyles.Standard
    End Class

    Public Class RepositoryItemCollection
        Inherits List(Of RepositoryItem)
    End Class
End Namespace
