' Provides a code-completion popup for a TextArea editor: a form hosting an owner-drawn list box
' that opens under the caret when a period, or optionally a space, is typed. Key releases in the
' editor pass the word before the caret to either the corlib helper or the registered custom
' keywords, and the entries found fill the list. A cancelable Triggered event is then raised
' before the form is sized and placed. While the list has focus, typed characters go on to the
' editor and narrow the selection, and Tab, Enter, double-click or punctuation replace the partly
' typed word with the chosen entry. A reference-counted WM_SETREDRAW helper suspends painting
' while the popup is laid out.
Imports VIS.CodingWindow

Namespace CREditors

''' <summary>
''' One instance serves one TextArea; it owns the form and list it creates in its constructor and
''' reuses them for every show.
''' </summary>
Public Class PopUpTypesList

#Region "Events"


#Region "Old"


    ''' <summary>
    ''' Keyword triggers, consulted only when CustomTriggers is True and filled through AddTrigger
    ''' and RemoveTrigger.
    ''' </summary>
    Private _triggers As ArrayList
    ''' <summary>
    ''' The editor being served; declared WithEvents so KeyUp below receives its key releases, and
    ''' the target of every insertion.
    ''' </summary>
    Private WithEvents rtf As TextArea
    ''' <summary>
    ''' Host window for the list, created once in the constructor; its Deactivate event hides the
    ''' popup and ShowList resizes and moves it on each show.
    ''' </summary>
    Private WithEvents frm As Form
    ''' <summary>
    ''' Source of completion entries, namespace names and return types; it stays Nothing until
    ''' SetCorLib is called, and while it is Nothing the default trigger path finds no entries.
    ''' </summary>
    Private _corlib As Global.DorbeTo.CRReflection.CRCorLibMethods

    ''' <summary>
    ''' Raised after the list has been filled but before it is shown; a handler can set Cancel on
    ''' the arguments to keep the popup hidden.
    ''' </summary>
    Public Event Triggered(ByVal sender As Object, ByVal e As TriggeredEventArgs)
    ''' <summary>
    ''' Raised after a list entry has been written into the editor by Tab, double-click or a
    ''' completing keystroke.
    ''' </summary>
    Public Event SelectionChange(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised after an opening or closing parenthesis or a comma has completed an entry and been
    ''' inserted, carrying the matching Oem key code.
    ''' </summary>
    Public Event KeyInserted(ByVal sender As Object, ByVal e As KeyEventArgs)
    ''' <summary>
    ''' Raised after a period has completed an entry and been inserted, passing on the original key
    ''' press arguments.
    ''' </summary>
    Public Event PeriodPressed(ByVal sender As Object, ByVal e As KeyPressEventArgs)

    Public Enum PopupListLocations
        Top
        Bottom
    End Enum

    ''' <summary>
    ''' Pairs a keyword with the entries to show when it is typed; used both for registered custom
    ''' triggers and to wrap the entries found on the default path.
    ''' </summary>
    Public Class TriggerItem

        Private _keyword As String
        Private _list As ArrayList

        Public Property Keyword() As String
            Get
                Return _keyword
            End Get
            Set(ByVal Value As String)
                _keyword = Value
            End Set
        End Property

        Public ReadOnly Property List() As ArrayList
            Get
                Return _list
            End Get
        End Property

        Public Sub New()
            _list = New ArrayList()
        End Sub

        ''' <summary>
        ''' Copies the array's elements into a new list, so later changes to the array do not reach
        ''' the trigger.
        ''' </summary>
        Public Sub New(ByVal keyword As String, ByRef list() As Object)
            _keyword = keyword
            _list = New ArrayList()
            _list.AddRange(list)
        End Sub

        ''' <summary>
        ''' Keeps the caller's ArrayList itself, so entries the caller adds or removes afterwards
        ''' show up in List.
        ''' </summary>
        Public Sub New(ByVal keyword As String, ByRef list As ArrayList)
            _keyword = keyword
            _list = list
        End Sub


    End Class

    ''' <summary>
    ''' One completion entry: the text written into the editor and the image drawn beside it by the
    ''' owner-drawn list.
    ''' </summary>
    Public Class TriggerListItem
        Private _Display As String
        Private _ImageIndex As Integer
        Private _Action As OnAction

        Public Property Display() As String
            Get
                Return _Display
            End Get
            Set(ByVal Value As String)
                _Display = Value
            End Set
        End Property

        ''' <summary>
        ''' Index into the list's ImageList; -1 makes the list draw the entry as text only.
        ''' </summary>
        Public Property ImageIndex() As Integer
            Get
                Return _ImageIndex
            End Get
            Set(ByVal Value As Integer)
                _ImageIndex = Value
            End Set
        End Property

        Public Property Action() As OnAction
            Get
                Return _Action
            End Get
            Set(ByVal Value As OnAction)
                _Action = Value
            End Set
        End Property

        Public Sub New(ByVal display As String, ByVal imgindex As Integer)
            Me.Display = display
            Me.ImageIndex = imgindex
        End Sub

        Public Delegate Sub OnAction(ByVal sender As Object, ByVal e As EventArgs)

    End Class


    ''' <summary>
    ''' Carries the trigger being shown to Triggered handlers; Cancel starts False, and a handler
    ''' setting it True stops ShowList from being called.
    ''' </summary>
    Public Class TriggeredEventArgs
        Inherits EventArgs

        Private _trigger As TriggerItem
        Private _cancel As Boolean

        Public Property Trigger() As TriggerItem
            Get
                Return _trigger
            End Get
            Set(ByVal Value As TriggerItem)
                _trigger = Value
            End Set
        End Property

        Public Property Cancel() As Boolean
            Get
                Return _cancel
            End Get
            Set(ByVal Value As Boolean)
                _cancel = Value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal trigger As TriggerItem)
            Me.New(trigger, False)
        End Sub

        Public Sub New(ByVal trigger As TriggerItem, ByVal cancel As Boolean)
            _trigger = trigger
            _cancel = cancel
        End Sub

    End Class

#End Region

#Region "New"

#End Region

#End Region

#Region "Variables"
#Region "Old"
    ''' <summary>
    ''' Owner-drawn list hosted on frm; its KeyPress, KeyUp, DoubleClick and Leave events drive
    ''' selection and insertion.
    ''' </summary>
    Private WithEvents _list As New ImageListBox
    ''' <summary>
    ''' The leading and trailing space flags only shape the keyword comparison in the custom trigger
    ''' path.
    ''' </summary>
    Private _IncludeLeadingSpace As Boolean = True
    Private _IncludeTrailingSpace As Boolean = False
    Private _AppendSelected As Boolean = False
    Private _BorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    ''' <summary>
    ''' Created on the first ShowList and reused afterwards.
    ''' </summary>
    Private _popupFont As Font

#End Region

#Region "New"

#End Region

#End Region

#Region "Properties"

#Region "Old"
    ''' <summary>
    ''' When True, editor key releases never open the popup, even on a trigger key.
    ''' </summary>
    Public Property OverrideShow() As Boolean
        Get
            Return _OverrideShow
        End Get
        Set(ByVal Value As Boolean)
            _OverrideShow = Value
        End Set
    End Property
    Private _OverrideShow As Boolean = False
    Private _AllowSpaceTrigger As Boolean = False

    ''' <summary>
    ''' When False, showing, key handling and insertion all return at once; each entry point checks
    ''' the flag first.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
        End Set
    End Property
    Private _Enabled As Boolean = True

    Public Property IncludeLeadingSpace() As Boolean
        Get
            Return _IncludeLeadingSpace
        End Get
        Set(ByVal Value As Boolean)
            _IncludeLeadingSpace = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, a space also opens the popup and word scanning changes: GetWord no longer stops
    ''' at spaces and reads back to an opening parenthesis, tab or line feed, while GetListWord
    ''' stops at a space as well as a period.
    ''' </summary>
    Public Property AllowSpaceTrigger() As Boolean
        Get
            Return _AllowSpaceTrigger
        End Get
        Set(ByVal Value As Boolean)
            _AllowSpaceTrigger = Value
        End Set
    End Property

    Private _CustomTriggers As Boolean = False
    ''' <summary>
    ''' Chooses the trigger source: False uses the corlib lookup keyed by the word before the
    ''' period, True compares that word with the registered TriggerItem keywords.
    ''' </summary>
    Public Property CustomTriggers() As Boolean
        Get
            Return _CustomTriggers
        End Get
        Set(ByVal Value As Boolean)
            _CustomTriggers = Value
        End Set
    End Property

    ''' <summary>
    ''' In custom mode, appends a space to each keyword before it is compared with the typed word.
    ''' </summary>
    Public Property IncludeTrailingSpace() As Boolean
        Get
            Return _IncludeTrailingSpace
        End Get
        Set(ByVal Value As Boolean)
            _IncludeTrailingSpace = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, Tab or double-click writes the selected entry into the editor; when False those
    ''' actions only hide the list and raise SelectionChange.
    ''' </summary>
    Public Property AppendSelected() As Boolean
        Get
            Return _AppendSelected
        End Get
        Set(ByVal Value As Boolean)
            _AppendSelected = Value
        End Set
    End Property

    Public Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return _BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            _BorderStyle = Value
        End Set
    End Property


    ''' <summary>
    ''' Forwards to the inner list, whose setter also sets the item height from the image size, so
    ''' the value assigned must not be Nothing.
    ''' </summary>
    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return _list.ImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            _list.ImageList = Value
        End Set
    End Property


    Public Property ImageIndex() As Integer
        Get
            Return _list.ImageIndex
        End Get
        Set(ByVal value As Integer)
            _list.ImageIndex = value
        End Set
    End Property
    Public Property DisplayMember() As String
        Get
            Return _list.DisplayMember
        End Get
        Set(ByVal Value As String)
            _list.DisplayMember = Value
        End Set
    End Property
    Public Property ValueMember() As String
        Get
            Return _list.ValueMember
        End Get
        Set(ByVal Value As String)
            _list.ValueMember = Value
        End Set
    End Property
    ''' <summary>
    ''' ShowList replaces the list font with its cached popup font on every show, so a font set here
    ''' lasts only until the list is next shown.
    ''' </summary>
    Public Overloads Property Font() As System.Drawing.Font
        Get
            Return _list.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)

            _list.Font = Value
        End Set
    End Property

    ''' <summary>
    ''' ShowList resets the list background to white on every show.
    ''' </summary>
    Public Overloads Property BackColor() As System.Drawing.Color
        Get
            Return _list.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _list.BackColor = Value
        End Set
    End Property

    Public Sub AddTrigger(ByVal trigger As TriggerItem)
        _triggers.Add(trigger)
    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops the first entry equal to the given trigger and does nothing when it
    ''' is not registered.
    ''' </summary>
    Public Sub RemoveTrigger(ByVal trigger As TriggerItem)
        _triggers.Remove(trigger)
    End Sub

    ''' <summary>
    ''' Exposes the inner list box typed as Object, so callers can reach it without the private
    ''' ImageListBox type.
    ''' </summary>
    Public ReadOnly Property ListBox() As Object
        Get
            Return _list
        End Get
    End Property

#End Region

#Region "New"


    ''' <summary>
    ''' Supplies the helper read by KeyUp and RecursiveParseReturnType; it can be replaced at any
    ''' time, and the next key release uses the new one.
    ''' </summary>
    Public Sub SetCorLib(ByRef cl As Global.DorbeTo.CRReflection.CRCorLibMethods)
        _corlib = cl
    End Sub

#End Region

#End Region

#Region "Methods"

#Region "Old"

    ''' <summary>
    ''' Public entry point: suspends painting of the list and its form while the private overload
    ''' measures, sizes and positions them, and always resumes painting in the Finally block. Any
    ''' exception during layout is swallowed, so a failed show leaves the editor usable.
    ''' </summary>
    Public Sub ShowList(ByVal loc As PopupListLocations)
        If _Enabled = False Then Exit Sub


        _list.Sorted = True
        ' FreezePainting only acts on visible controls with handles, so on a first show the hidden
        ' form is not frozen, and the matching False below finds nothing to release.
        Me.FreezePainting(_list) = True
        Me.FreezePainting(Me.frm) = True


            Try

                ShowList(loc, True)

            Catch rror As Exception

            Finally

                Me.FreezePainting(_list) = False
                Me.FreezePainting(Me.frm) = False

            End Try


    End Sub

    ''' <summary>
    ''' Sizes the form to fit the widest entry and a bounded number of rows, places it one text line
    ''' below the caret in screen coordinates, and gives the list focus.
    ''' </summary>
    Private Sub ShowList(ByVal loc As PopupListLocations, ByVal Show As Boolean)
        Dim offset As Integer
        Dim cp As Point
        ' Total width of the form's frame borders; it is added to the form height and subtracted
        ' from the list width so the list fits inside the frame.
        Dim x As Integer = SystemInformation.FixedFrameBorderSize.Width + SystemInformation.BorderSize.Width + SystemInformation.Border3DSize.Width

        If _Enabled = False Then Exit Sub


        Dim egc As Graphics
        egc = _list.CreateGraphics

        Dim ef As FontFamily
        ef = FontFamily.GenericSansSerif

        Dim ff As Font
        ' An 8-point generic sans-serif font, created once and kept for every later show.
        If _popupFont Is Nothing Then _popupFont = New Font(ef, 8, FontStyle.Regular)
        ff = _popupFont

        _list.Font = ff
        _list.BackColor = System.Drawing.Color.White

        ' Preselects the first entry so Tab or Enter has something to insert straight away.
        If _list.Items.Count > 0 Then
            _list.SelectedIndex = 0
        End If

        Dim ctr As Integer
        Dim bigwidth As Integer
        Dim bigheight As Integer
        Dim txtheight As Integer
        Dim s As SizeF
        Dim str As String


        bigwidth = 0
        For ctr = 0 To _list.Items.Count - 1

            ' Reads the item's DisplayMember property by reflection when it exists; otherwise the
            ' item itself is taken as the text.
            If _list.Items(ctr).GetType.GetProperty(_list.DisplayMember) Is Nothing Then
                str = _list.Items(ctr)

            Else
                str = _list.Items(ctr).GetType.GetProperty(_list.DisplayMember).GetValue(_list.Items(ctr), Nothing)
            End If

            ' Tracks the widest and tallest measured text; fractional widths and heights are
            ' dropped when stored in the Integer totals.
            s = egc.MeasureString(str, ff)

            If s.Width > bigwidth Then
                bigwidth = s.Width
            End If
            If s.Height > bigheight Then
                bigheight = s.Height
            End If

        Next
        egc.Dispose()

        frm.MinimumSize = New System.Drawing.Size(1, 1)
        If Not IsNothing(_list.ImageList) Then
            ' With images, each row is one image high and the visible height is capped at eleven
            ' rows: 25 items with 16-pixel images give 176 pixels plus the border width x.
            If _list.Items.Count > 10 Then
                txtheight = _list.ImageList.ImageSize.Height * 11
            Else
                txtheight = _list.ImageList.ImageSize.Height * _list.Items.Count
            End If

            _list.ItemHeight = _list.ImageList.ImageSize.Height
            frm.MinimumSize = New System.Drawing.Size(16, 16)
            ' The width leaves room for the image column and a vertical scroll bar next to the
            ' widest text.
            frm.Size = New System.Drawing.Size(bigwidth + _list.ImageList.ImageSize.Width + SystemInformation.VerticalScrollBarWidth, txtheight + x)
        Else
            ' Without images, the row height is the tallest measured text and one extra row is
            ' added: 5 items of 13-pixel text give 78 pixels.
            _list.ItemHeight = bigheight
            txtheight = bigheight * (_list.Items.Count + 1)
            frm.Size = New System.Drawing.Size(bigwidth + SystemInformation.VerticalScrollBarWidth, txtheight + x)
        End If

        frm.Select()

        cp = rtf.Caret.Position

        ' Converts the caret's line and column into a pixel offset within the text view.
        offset = rtf.TextView.GetDrawingXPos(cp.Y, cp.X)

        Dim yoffset As Integer

        ' When the horizontal ruler is shown, the popup is pushed down by one more font height.
        If rtf.TextEditorProperties.ShowHorizontalRuler Then
            yoffset = CType(rtf.TextView.FontHeight, Integer)
        End If

        Dim mx As Integer
        Dim my As Integer

        mx = rtf.TextView.DrawingPosition.X + offset
        ' Vertical position of the caret line, counted in visible lines times the font height.
        my = rtf.TextView.DrawingPosition.Y + rtf.Document.GetVisibleLine(cp.Y) * rtf.TextView.FontHeight
        Dim np As Point
        ' Subtracts the vertical scroll offset and adds one font height so the popup opens just
        ' beneath the caret line rather than over it.
        np = New Point(mx, my - rtf.TextView.TextArea.VirtualTop.Y + rtf.TextView.FontHeight + yoffset)

        ' The point is relative to the text area, so it is converted to screen coordinates before
        ' the top-level form is placed.
        frm.Location = rtf.PointToScreen(np)
        frm.Visible = True


        ' The list is sized after the form so it uses the final form size, narrowed by the frame
        ' width.
        _list.Size = New System.Drawing.Size(frm.Size.Width - x, frm.Size.Height)
        _list.Visible = True


        ' Focus moves to the list so later typing arrives in its KeyPress handler rather than in
        ' the editor.
        _list.BringToFront()
        _list.Select()

    End Sub

    ''' <summary>
    ''' Hides both list and form; the items stay in place until the next trigger clears them.
    ''' </summary>
    Public Sub HideList()
        _list.Visible = False
        frm.Visible = False

    End Sub


    ''' <summary>
    ''' Runs after each key release in the editor: decides whether the key is a trigger, extracts
    ''' the word before it, builds the entry list from corlib or from the registered triggers, and
    ''' raises Triggered, showing the popup unless cancelled.
    ''' </summary>
    Private Sub KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rtf.KeyUp


        'If the triger keys pop up, find all items that match and pop up the list

        Dim words As ArrayList = Nothing
        Dim l As PopupListLocations = PopupListLocations.Bottom
        Dim mylist As ArrayList
        mylist = New ArrayList
        Dim subList As ArrayList = Nothing
        Dim retstring As String = Nothing
        Dim szWord As String

        If _Enabled = False Then Exit Sub

        If _OverrideShow = True Then
            Exit Sub
        Else
            If _AllowSpaceTrigger = False Then
                If e.KeyCode <> Keys.OemPeriod Then
                    Exit Sub
                End If

                ' GetWord starts from Caret.Offset - 1 and moves back once before reading, so the
                ' period just typed is skipped; for "x = Console." the word is "Console".
                szWord = GetWord(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text, rtf.Caret.Offset - 1)

            Else

                If e.KeyCode <> Keys.OemPeriod And e.KeyCode <> Keys.Space Then
                    Exit Sub
                Else

                    ' A period clears the flag for the scan so GetWord stops at spaces as in
                    ' period-only mode; the flag is set back to True straight after.
                    If e.KeyCode = Keys.OemPeriod Then _AllowSpaceTrigger = False
                End If

                szWord = GetWord(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text, rtf.Caret.Offset - 1)
                _AllowSpaceTrigger = True

            End If

        End If

        ' Default path: entries come from the corlib helper keyed by the word, such as "Console"
        ' for "Console.".
        If _CustomTriggers = False Then

            If _corlib IsNot Nothing Then
                words = _corlib.GetTriggerList(szWord)
            End If

            If words IsNot Nothing Then
                If words.Count > 0 Then
                    Dim doShow As Boolean = True

                    ' A single entry named CType sends the word through RecursiveParseReturnType,
                    ' and the resolved type's entries replace the list when any are found.
                    If words.Count = 1 Then
                        Dim tli As TriggerListItem
                        tli = words(0)
                        If tli.Display = "CType" Then
                            retstring = RecursiveParseReturnType(szWord)
                            If _corlib IsNot Nothing Then
                                subList = _corlib.GetTriggerList(retstring)
                            End If

                            If subList IsNot Nothing Then
                                If subList.Count > 0 Then
                                    words = subList
                                End If

                            End If
                        End If
                    End If

                    ' A two-entry list made of a ".ctor" entry and a blank entry leaves the popup
                    ' unshown.
                    If words.Count = 2 Then
                        Dim tli As TriggerListItem
                        tli = words(0)

                        If tli.Display = ".ctor" AndAlso Trim(CType(words(1), TriggerListItem).Display) = "" Then
                            doShow = False
                        End If
                    Else
                        ' For any other count, ".ctor" entries and blank or missing display names
                        ' are collected for removal, and entries whose name joined to the word is
                        ' a known namespace get image index 11.
                        Dim item As TriggerListItem
                        For Each item In words
                            If item.Display = ".ctor" Then
                                mylist.Add(item)
                            End If

                            If item.Display IsNot Nothing Then
                                If item.Display.Trim = "" Then
                                    mylist.Add(item)
                                End If
                            Else
                                mylist.Add(item)
                            End If

                            If Not _corlib Is Nothing Then
                                If Not _corlib.Namespaces Is Nothing Then
                                    If Not _corlib.Namespaces.Item(szWord & "." & item.Display) Is Nothing Then
                                        item.ImageIndex = 11
                                    End If
                                End If
                            End If

                        Next

                        ' Removal happens after the loop because an ArrayList cannot be changed
                        ' while For Each is enumerating it.
                        If mylist.Count > 0 Then
                            For Each item In mylist
                                words.Remove(item)
                            Next
                        End If

                        mylist = Nothing


                    End If

                    If doShow = True Then

                        ' The TriggerItem wraps the same ArrayList, so a Triggered handler can
                        ' read and edit the entries, but the list box already holds its own copy
                        ' from ToArray.
                        Dim tr As New TriggerItem(szWord, words)

                        _list.Items.Clear()

                        _list.Items.AddRange(tr.List.ToArray)

                        Dim te As New TriggeredEventArgs(tr)
                        RaiseEvent Triggered(Me, te)

                        If (te.Cancel = False) Then
                            ShowList(l)
                        End If

                    End If

                End If

            End If

        End If

        ' Custom path: the typed word is compared with each registered keyword after the optional
        ' spaces are applied to both sides.
        If _CustomTriggers Then

            Dim item As TriggerItem
            Dim tr As String


            ' szWord is prefixed once, before the loop, so every keyword needs the same leading
            ' space to match.
            If _IncludeLeadingSpace Then
                szWord = " " & szWord
            End If

            For Each item In _triggers
                tr = item.Keyword

                If _IncludeTrailingSpace Then
                    tr &= " "
                End If

                ' With leading spaces on, keyword "foo" becomes " foo" whenever the editor text is
                ' longer than three characters, matching the " foo" that szWord became above.
                If _IncludeLeadingSpace AndAlso CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.Length > tr.Length Then
                    tr = " " & tr
                End If


                ' Every matching keyword refills the list and may show it, so when several match,
                ' the last one's entries remain.
                If szWord = tr Then

                    _list.Items.Clear()
                    _list.Items.AddRange(item.List.ToArray)

                    Dim te As New TriggeredEventArgs(item)

                    RaiseEvent Triggered(Me, te)

                    If (te.Cancel = False) Then
                        ShowList(l)
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Resolves the type a dotted expression produces. It finds the rightmost segment, before the
    ''' last, that names a class with a return type, then passes each following segment as a member
    ''' name to GetReturnTypeByClassMethod, each result becoming the class for the next step. For
    ''' "A.B.C", if "B" resolves, "C" is looked up on B's type. When that chain ends empty, the
    ''' search repeats with two-segment class names such as "A.B". Any exception yields an empty
    ''' string.
    ''' </summary>
    Private Function RecursiveParseReturnType(ByVal testString As String) As String
        Dim s() As String
        Dim ctr As Integer
        Dim retstring As String
        Dim result As String
        Dim lastgood As String
        Dim x As Integer
        Dim i As Integer = 0

        retstring = Nothing
        result = Nothing

        Try

            ' Without the corlib helper no type can be resolved.
            If _corlib Is Nothing Then
                Return ""
            End If

            s = testString.Split(".")

            ' Scans right to left, skipping the last segment; if none resolves, x stays 0 and the
            ' chain starts from the lookup of the first segment.
            For ctr = s.GetUpperBound(0) - 1 To 0 Step -1
                'otherwise, try the last part of the nameseprace

                'if that doesn't return anything, keep going.

                result = _corlib.TheMethods.GetReturnTypeByClass(s(ctr))

                If result.Trim.Length > 0 Then
                    x = ctr
                    Exit For
                End If
            Next

            ' Chains the member lookups: each step's return type is the class searched in the next
            ' step, and retstring holds the last result.
            For i = x + 1 To s.GetUpperBound(0)
                lastgood = result
                retstring = _corlib.TheMethods.GetReturnTypeByClassMethod(lastgood, s(i))
                result = retstring
            Next

            ' In VB a Nothing string compares equal to "", so both an empty and a missing result
            ' start the second pass.
            If retstring = "" Then
                'see if method is in last namespace

                'if not, keep going

                For ctr = s.GetUpperBound(0) - 1 To 0 Step -1
                    'otherwise, try the last part of the nameseprace

                    'if that doesn't return anything, keep going.

                    If ctr > 0 Then
                        ' Joins each segment with the one before it to try a qualified class name;
                        ' at ctr 0 there is no earlier segment, and the previous result is tested
                        ' again.
                        result = _corlib.TheMethods.GetReturnTypeByClass(s(ctr - 1) & "." & s(ctr))
                    End If


                    If result.Trim.Length > 0 Then
                        x = ctr
                        Exit For
                    End If
                Next

                For i = x + 1 To s.GetUpperBound(0)
                    lastgood = result
                    retstring = _corlib.TheMethods.GetReturnTypeByClassMethod(lastgood, s(i))
                    result = retstring
                Next
            End If

            Return retstring

        Catch her As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Writes the selected entry into the editor in place of the partly typed word after the last
    ''' period; with nothing selected it inserts a line break instead.
    ''' </summary>
    Private Sub InsertListWord()

        Dim mcaret As Integer
        Dim x As Integer
        Dim st As String
        Dim y As Integer

        If _Enabled = False Then Exit Sub

        If _list.SelectedItem Is Nothing Then
            rtf.InsertString(vbCrLf)
        Else
            Dim word As String = ""
            word = GetListWord(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.ToUpper, rtf.Caret.Offset)

            ' No partial word, so the entry is inserted at the caret as it is.
            If word.Trim = "" Then
                rtf.BeginUpdate()
                rtf.InsertString(_list.SelectedText)
                rtf.EndUpdate()
            Else
                If _list.SelectedIndex >= 0 Then

                    st = _list.SelectedText
                    mcaret = rtf.Caret.Offset
                    y = GetListWordStartingIndex(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.ToUpper, rtf.Caret.Offset)

                    ' x is how much longer the entry is than the text it replaces: for
                    ' "Console.Wr" with the caret at 10, y is 8, and "WriteLine" (9 characters)
                    ' replaces 2, so x is 7.
                    x = st.Length - (mcaret - y)

                    Try
                        rtf.BeginUpdate()
                        rtf.Document.Replace(y, mcaret - y, st)


                        ' The caret is stepped right x times, one dialog key at a time, so in the
                        ' example it moves from 10 to 17, just after the inserted entry.
                        For y = 0 To x - 1
                            rtf.ExecuteDialogKey(Keys.Right)
                        Next


                    Catch her As Exception
                        x = 0
                    Finally
                        rtf.EndUpdate()
                    End Try
                End If
            End If

            RaiseEvent SelectionChange(Me, System.EventArgs.Empty)
        End If
    End Sub


    ''' <summary>
    ''' Handles typing while the list has focus. Completing characters hide the list, insert the
    ''' selected entry, then write the character itself into the editor and raise the matching
    ''' event. Other characters go on to the editor and move the selection to the first entry that
    ''' starts with the new partial word.
    ''' </summary>
    Private Sub KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _list.KeyPress

        Dim szword As String
        If _Enabled = False Then Exit Sub

        Select Case e.KeyChar

            Case " "

                HideList()
                InsertListWord()
                rtf.BeginUpdate()
                rtf.InsertChar(Chr(32))
                rtf.EndUpdate()


            Case "."

                HideList()
                InsertListWord()
                rtf.BeginUpdate()

                rtf.InsertChar(Chr(46))
                rtf.EndUpdate()
                RaiseEvent PeriodPressed(Me, e)

            ' Matches the character whose code equals the OemPeriod key code, handled exactly like
            ' a typed period.
            Case ChrW(Keys.OemPeriod)

                HideList()
                InsertListWord()
                rtf.BeginUpdate()

                rtf.InsertChar(Chr(46))
                rtf.EndUpdate()
                RaiseEvent PeriodPressed(Me, e)

            Case "("

                HideList()
                InsertListWord()
                rtf.BeginUpdate()

                rtf.InsertChar(Chr(40))
                rtf.EndUpdate()
                RaiseEvent KeyInserted(Me, New KeyEventArgs(Keys.OemOpenBrackets))

            ' A closing parenthesis is inserted before the list is hidden, unlike the other
            ' completing characters.
            Case ")"

                InsertListWord()
                rtf.BeginUpdate()

                rtf.InsertChar(Chr(41))
                rtf.EndUpdate()

                HideList()
                RaiseEvent KeyInserted(Me, New KeyEventArgs(Keys.OemCloseBrackets))
            Case ","

                HideList()
                InsertListWord()
                rtf.BeginUpdate()
                rtf.InsertChar(Chr(44))
                rtf.EndUpdate()
                RaiseEvent KeyInserted(Me, New KeyEventArgs(Keys.Oemcomma))

            Case ChrW(Keys.Oemcomma)

                HideList()
                InsertListWord()
                rtf.BeginUpdate()
                rtf.InsertChar(Chr(44))
                rtf.EndUpdate()
                RaiseEvent KeyInserted(Me, New KeyEventArgs(Keys.Oemcomma))

            ' Enter completes only while the form is visible and writes no character of its own; a
            ' line break reaches the editor only through InsertListWord when nothing is selected.
            Case ChrW(Keys.Enter)

                If frm.Visible Then
                    HideList()
                    InsertListWord()
                End If

            ' Backspace closes the list and runs the editor's own backspace action on the text
            ' area.
            Case ChrW(Keys.Back)

                HideList()
                Dim ibs As New VIS.CodingWindow.Actions.Backspace
                ibs.Execute(Me.rtf)

            Case ChrW(Keys.Escape)

                HideList()

            Case Else

                ' Any other character is inserted into the editor, and failures while inserting or
                ' matching are ignored.
                Try
                    rtf.BeginUpdate()
                    rtf.InsertChar(e.KeyChar)
                    rtf.EndUpdate()

                    szword = GetListWord(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.ToUpper, rtf.Caret.Offset)
                    ' FindListItem returns 0 when nothing matches, so the first entry is selected
                    ' in that case.
                    _list.SelectedIndex = FindListItem(_list, szword)
                Catch her As Exception

                End Try
                ' Marking the key handled keeps the list box from applying its built-in keyboard
                ' search after FindListItem has chosen the selection.
                e.Handled = True


        End Select

    End Sub

    ''' <summary>
    ''' Collects characters backwards from just before curPos until the start of the text or a stop
    ''' character, then reverses them. The stops are an opening parenthesis, tab and line feed, plus
    ''' a space unless space triggering is on.
    ''' </summary>
    Private Function GetWord(ByVal fullString As String, ByVal curPos As Integer) As String
        Dim ctr As Integer
        Dim c() As Char = Nothing
        Dim str As String
        Dim cont As Boolean
        str = ""
        cont = False

        ctr = 0

        While (cont = False)

            ReDim Preserve c(ctr)
            curPos = curPos - 1

            If curPos < 0 Then
                cont = True
            Else
                If _AllowSpaceTrigger Then

                    If fullString.Chars(curPos) = "(" Or fullString.Chars(curPos) = Chr(9) Or fullString.Chars(curPos) = Chr(10) Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                Else
                    If fullString.Chars(curPos) = " " Or fullString.Chars(curPos) = "(" Or fullString.Chars(curPos) = Chr(9) Or fullString.Chars(curPos) = Chr(10) Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                End If
            End If
        End While

        ' The array always grows one slot ahead of the characters stored, so its last slot stays
        ' empty and the reversed copy starts one below the upper bound.
        For ctr = c.GetUpperBound(0) - 1 To 0 Step -1
            If IsNothing(c(ctr)) = False Then
                str = str & c(ctr)
            End If
        Next

        Return str
    End Function
    ''' <summary>
    ''' Returns the text between curPos and the nearest period before it, also stopping at a space
    ''' when space triggering is on: "CONSOLE.WR" with curPos 10 gives "WR". Callers pass uppercased
    ''' editor text.
    ''' </summary>
    Private Function GetListWord(ByVal fullString As String, ByVal curPos As Integer) As String
        Dim ctr As Integer
        Dim c() As Char = Nothing
        Dim str As String
        Dim cont As Boolean
        str = ""
        cont = False

        ctr = 0

        While (cont = False)

            ReDim Preserve c(ctr)
            curPos = curPos - 1

            If curPos < 0 Then
                cont = True
            Else
                If _AllowSpaceTrigger Then
                    If fullString.Chars(curPos) = "." Or fullString.Chars(curPos) = " " Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                Else
                    If fullString.Chars(curPos) = "." Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                End If
            End If
        End While

        For ctr = c.GetUpperBound(0) - 1 To 0 Step -1
            If IsNothing(c(ctr)) = False Then
                str = str & c(ctr)
            End If
        Next

        Return str
    End Function
    ''' <summary>
    ''' Uses the same backward scan and stop rules as GetListWord but returns the offset where that
    ''' word starts: "CONSOLE.WR" with curPos 10 gives 8.
    ''' </summary>
    Private Function GetListWordStartingIndex(ByVal fullString As String, ByVal curPos As Integer) As Integer
        Dim ctr As Integer
        Dim c() As Char = Nothing
        Dim cont As Boolean
        cont = False

        ctr = 0

        While (cont = False)

            ReDim Preserve c(ctr)
            curPos = curPos - 1

            If curPos < 0 Then
                cont = True
            Else
                If _AllowSpaceTrigger Then
                    If fullString.Chars(curPos) = "." Or fullString.Chars(curPos) = " " Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                Else
                    If fullString.Chars(curPos) = "." Then
                        cont = True
                    Else
                        c(ctr) = fullString.Chars(curPos)
                        ctr = ctr + 1
                    End If
                End If
            End If
        End While

        ' curPos ends on the stop character, or at -1 when the scan ran off the start, hence the
        ' +1.
        Return curPos + 1
    End Function

    ''' <summary>
    ''' Losing focus on the list or deactivating the form hides the popup, so clicking back into the
    ''' editor dismisses it.
    ''' </summary>
    Private Sub Leave(ByVal sender As Object, ByVal e As EventArgs) Handles _list.Leave, frm.Deactivate
        HideList()
    End Sub

    ''' <summary>
    ''' A double-click is handled as a Tab press, so both go through the same insertion code.
    ''' </summary>
    Private Sub DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _list.DoubleClick


        _list_KeyUp(sender, New KeyEventArgs(Keys.Tab))

    End Sub

    ''' <summary>
    ''' Tab closes the list; with no selection it runs the editor's own Tab action, otherwise it
    ''' writes the selected entry when AppendSelected is on and raises SelectionChange.
    ''' </summary>
    Private Sub _list_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _list.KeyUp

        If _Enabled = False Then Exit Sub

        If e.KeyCode = Keys.Tab Then

            HideList()
            If _list.SelectedItem Is Nothing Then

                Dim it As New VIS.CodingWindow.Actions.Tab()
                it.Execute(rtf)

            Else


                Dim mcaret As Integer
                Dim x As Integer
                Dim st As String
                Dim y As Integer

                If _AppendSelected Then


                    Dim word As String = ""
                    word = GetListWord(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.ToUpper, rtf.Caret.Offset)
                    ' A partial word is present, so it is replaced and the caret is advanced by
                    ' the growth, as in InsertListWord.
                    If word.Trim <> "" Then
                        mcaret = rtf.Caret.Offset
                        y = GetListWordStartingIndex(CType(rtf.MotherTextEditorControl, TextEditorControlBase).Text.ToUpper, rtf.Caret.Offset)
                        st = _list.SelectedText
                        x = st.Length - (mcaret - y)

                        Try
                            rtf.BeginUpdate()
                            rtf.Document.Replace(y, mcaret - y, st)


                            For y = 0 To x - 1
                                rtf.ExecuteDialogKey(Keys.Right)
                            Next


                        Catch her As Exception
                            x = 0
                        Finally
                            rtf.EndUpdate()
                        End Try
                    Else

                        ' No partial word, so the entry is inserted at the caret and the caret is
                        ' advanced by the entry's full length.
                        Try
                            st = _list.SelectedText
                            x = st.Length
                            rtf.BeginUpdate()
                            rtf.Document.Insert(rtf.Caret.Offset, _list.SelectedText)

                            For y = 0 To x - 1
                                rtf.ExecuteDialogKey(Keys.Right)
                            Next

                        Catch her As Exception
                            x = 0
                        Finally
                            rtf.EndUpdate()
                        End Try
                    End If

                End If

                'end appendselect

                RaiseEvent SelectionChange(Me, System.EventArgs.Empty)


            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first item whose display text, or the item itself when it is not a
    ''' TriggerListItem, starts with SearchText regardless of case, tested with the Like pattern
    ''' SearchText &amp; "*"; returns 0 when no item matches.
    ''' </summary>
    Private Function FindListItem(ByVal LstBox As System.Windows.Forms.ListBox, ByVal SearchText As String) As Integer
        ' This function allows users to find an item in a listbox

        Dim i As Integer
        Dim rv As Integer = 0
        Dim s As String

        For i = 0 To LstBox.Items.Count - 1
            Try
                ' Casting an item that is not a TriggerListItem throws, which routes that item to
                ' the string comparison in the Catch block.
                If CType(LstBox.Items.Item(i), TriggerListItem).Display.ToUpper Like SearchText.ToUpper & "*" Then
                    rv = i
                    Exit For
                End If
            Catch her As Exception
                s = CType(LstBox.Items.Item(i), String)
                If s.ToUpper Like SearchText.ToUpper & "*" Then
                    rv = i
                    Exit For
                End If

            End Try

        Next

        Return rv


    End Function


#Region "Ok"
    'Freeze painting
    Private Class PaintFrozenCount
        ''' <summary>
        ''' Number of outstanding freeze requests for one control.
        ''' </summary>
        Public Count As Integer
    End Class
    ''' <summary>
    ''' Windows message that turns a window's redrawing off with wParam 0 or on with wParam 1.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB

    Private Declare Function SendMessageAPI Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    ''' <summary>
    ''' Maps each control's hash code to its freeze count; an entry is removed when its count
    ''' returns to zero.
    ''' </summary>
    Dim mPaintFrozenHT As New Hashtable

    ''' <summary>
    ''' Default indexed property, so the class can be indexed by a control. Freezes nest: setting
    ''' True twice and then False twice sends redraw-off once, on the first True, and redraw-on
    ''' once, on the second False, followed by a full invalidate.
    ''' </summary>
    Default Public Property FreezePainting(ByVal vControl As Control) As Boolean
        'Check for painting frozen
        Get
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then Return False
            Return CType(mPaintFrozenHT(vControl.GetHashCode), PaintFrozenCount).Count > 0
        End Get
        'Increment/Decrement painting frozen
        Set(ByVal Value As Boolean)
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then
                mPaintFrozenHT(vControl.GetHashCode) = New PaintFrozenCount
            End If
            Dim vCount As PaintFrozenCount = CType(mPaintFrozenHT(vControl.GetHashCode), PaintFrozenCount)

            'If True and control can be changed - disable redraw for the control
            If Value And vControl.IsHandleCreated And vControl.Visible Then
                ' Only the first freeze sends the message; requests on hidden or handle-less
                ' controls are not counted, so their later False does nothing.
                If vCount.Count = 0 Then SendMessageAPI(vControl.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
                vCount.Count += 1
            End If
            If Not Value Then
                'Unfreeze drawing
                If vCount.Count = 0 Then Exit Property
                ' A False with no outstanding freeze has already returned above, so the count
                ' never goes below zero.
                vCount.Count -= 1
                If vCount.Count = 0 Then
                    SendMessageAPI(vControl.Handle, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
                    ' Invalidate(True) also repaints child controls that changed while redraw was
                    ' off.
                    vControl.Invalidate(True)
                    mPaintFrozenHT.Remove(vControl.GetHashCode)
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' ListBox that draws each TriggerListItem with its image and display text, and exposes the
    ''' selected entry's text for insertion.
    ''' </summary>
    Private Class ImageListBox
        Inherits ListBox


        Private _imageList As System.Windows.Forms.ImageList
        Private _imageindexmember As String
        Private _imageIndex As Integer

        Public Shadows Property ImageList() As ImageList
            Get
                Return _imageList
            End Get
            Set(ByVal Value As ImageList)
                _imageList = Value
                ' The item height follows the image height so each row fits one image.
                MyBase.ItemHeight = _imageList.ImageSize.Height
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

        ''' <summary>
        ''' Text of the selected entry: empty with no selection, ToString when no DisplayMember is
        ''' set, otherwise the DisplayMember property read by reflection, falling back to the item
        ''' itself if that read fails.
        ''' </summary>
        Public ReadOnly Property SelectedText() As String
            Get
                If Me.SelectedItem Is Nothing Then
                    Return String.Empty
                Else

                    If DisplayMember = String.Empty Then
                        Return Me.SelectedItem.ToString
                    End If


                    Dim str As String
                    Try
                        str = Me.SelectedItem.GetType.GetProperty(Me.DisplayMember).GetValue(Me.SelectedItem, Nothing)
                    Catch her As Exception
                        str = Me.SelectedItem
                    End Try

                    Return str
                End If
            End Get
        End Property

        ''' <summary>
        ''' Draws the image at the row's left edge with the text just right of it, or the text alone
        ''' when the entry's ImageIndex is -1. Any failure, such as a missing ImageList or
        ''' DisplayMember or an item that is not a TriggerListItem, falls back to plain text from
        ''' ToString, or to the control's Text when the index is -1.
        ''' </summary>
        Protected Overrides Sub OnDrawItem(ByVal ea As System.Windows.Forms.DrawItemEventArgs)
            Dim i As Integer
            Dim ItemText As String

            ea.DrawBackground()
            ea.DrawFocusRectangle()


            Dim pt As Rectangle
            pt = ea.Bounds
            Dim br As New SolidBrush(ea.ForeColor)


            Try

                Dim sz As System.Drawing.Size
                sz = Me.ImageList.ImageSize

                i = CType(Items(ea.Index), PopUpTypesList.TriggerListItem).ImageIndex

                ItemText = CType(Me.Items(ea.Index), Object).GetType.GetProperty(Me.DisplayMember).GetValue(Me.Items(ea.Index), Nothing)

                If Not i = -1 Then
                    ImageList.Draw(ea.Graphics, pt.Left, pt.Top, i)

                    ea.Graphics.DrawString(ItemText, ea.Font, br, pt.Left + sz.Width, pt.Top)
                Else
                    ea.Graphics.DrawString(ItemText, ea.Font, br, pt.Left, pt.Top)
                End If

            Catch her As Exception
                If ea.Index <> -1 Then
                    ea.Graphics.DrawString(Me.Items(ea.Index).ToString, ea.Font, br, pt.Left, pt.Top)
                Else
                    ea.Graphics.DrawString(Me.Text, ea.Font, br, pt.Left, pt.Top)
                End If
            Finally
                br.Dispose()
                ' The base call still raises DrawItem for any outside handlers after the custom
                ' drawing.
                MyBase.OnDrawItem(ea)
            End Try

        End Sub

        ''' <summary>
        ''' Owner drawing with a fixed row height is what makes OnDrawItem run for every row.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        ''' <summary>
        ''' Builds a replacement for an existing list box: copies its settings and items, then swaps
        ''' itself into the same parent in place of the original, so lbo must already have a parent.
        ''' </summary>
        Public Sub New(ByRef lbo As ListBox)
            Dim os() As Object
            Dim parent As Control

            ColumnWidth = lbo.ColumnWidth
            MultiColumn = lbo.MultiColumn

            MyBase.Anchor = lbo.Anchor
            MyBase.BackColor = lbo.BackColor
            MyBase.BackgroundImage = lbo.BackgroundImage
            MyBase.CausesValidation = lbo.CausesValidation
            MyBase.ContextMenu = lbo.ContextMenu
            MyBase.DataSource = lbo.DataSource
            MyBase.DisplayMember = lbo.DisplayMember
            MyBase.Dock = lbo.Dock
            MyBase.Enabled = lbo.Enabled
            MyBase.Font = lbo.Font
            MyBase.ForeColor = lbo.ForeColor


            MyBase.IntegralHeight = lbo.IntegralHeight

            If lbo.Items.Count > 0 Then
                ReDim os(lbo.Items.Count - 1)
                lbo.Items.CopyTo(os, 0)
                MyBase.Items.AddRange(os)
            End If


            MyBase.Sorted = lbo.Sorted
            MyBase.Text = lbo.Text


            MyBase.TabStop = lbo.TabStop
            MyBase.ValueMember = lbo.ValueMember
            MyBase.Visible = lbo.Visible

            MyBase.Location = lbo.Location
            MyBase.Size = lbo.Size
            MyBase.TabIndex = lbo.TabIndex
            Me.DrawMode = DrawMode.OwnerDrawFixed

            If ImageList IsNot Nothing Then lbo.ItemHeight = ImageList.ImageSize.Height
            parent = lbo.Parent
            parent.Controls.Remove(lbo)
            parent.Controls.Add(Me)
            _imageIndex = 0


        End Sub

    End Class
#End Region

#Region "New"

    ''' <summary>
    ''' Creates the hidden popup: a zero-sized, borderless list placed on a new form that has no
    ''' taskbar button or control box. KeyPreview lets the form see keys before the list does. The
    ''' form stays hidden until ShowList sizes and positions it.
    ''' </summary>
    Public Sub New(ByRef rtf As TextArea)


        MyBase.New()

        Me.rtf = rtf

        _triggers = New ArrayList


        _list.Size = New System.Drawing.Size(New Point(0, 0))

        _list.Location = New Point(0, 0)

        _list.BackColor = System.Drawing.Color.White
        _list.BorderStyle = System.Windows.Forms.BorderStyle.None

        frm = New Form
        frm.ShowInTaskbar = False
        frm.KeyPreview = True
        frm.ControlBox = False
        frm.BackColor = System.Drawing.Color.White
        frm.AutoScroll = False
        frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        frm.Size = New System.Drawing.Size(New Point(0, 0))
        frm.Controls.Add(_list)
    End Sub


#End Region

#End Region

End Class

End Namespace
