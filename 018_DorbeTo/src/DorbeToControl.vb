' Wraps a syntax-highlighting editor and adds code completion: a types popup list and a
' method-signature popup, both fed by a reflection helper held in corlib. Key events from the
' inner text area drive the work. KeyDown blocks input when the control is read-only and flags
' Ctrl chords. KeyUp then either reparses the whole text, parses after Enter, or, after an opening
' parenthesis, resolves the word before the caret into a method and shows its signatures. LastChar
' is written by the text area's character callback and read by the KeyUp handler. Until a helper
' is given through SetCorlib or ReflectionClass, the completion paths return early.
Imports DorbeTo.CREditors

Public Class DorbeToControl

    Private WithEvents tac As MIVEZO.CodingWindow.TextArea
    Private corlib As CRReflection.CRCorLibMethods
    Private WithEvents pu As PopUpTypesList
    Private m_PopupListEnabled As Boolean = True
    Private WithEvents put As PopUpText
    Private NL As String = vbNewLine
    ''' <summary>
    ''' GetLastWord uses these characters to end a word when it scans backward. NL is a
    ''' two-character string, and converting it to Char keeps only its first character. The '.' is
    ''' absent, so dotted chains such as obj.Prop.Method come back as one word.
    ''' </summary>
    Private wordSeparators As Char() = New Char() {";"c, " "c, ","c, ":"c, "!"c, "@"c, "#"c, "$"c, "%"c, "^"c, "&"c, "*"c, "("c, ")"c, "["c, "]"c, "<"c, ">"c, "/"c, """"c, vbLf, vbTab, NL, ChrW(8)}

    ''' <summary>
    ''' Holds the last typed character as reported by SyntaxEditorKeyEventHandler. The KeyUp handler
    ''' may overwrite it and opens the method popup when it is '('.
    ''' </summary>
    Private LastChar As Char
    Private LastDialogKey As Keys
    ''' <summary>
    ''' Set by KeyDown while Ctrl is held and consumed by the next KeyUp, which then reparses
    ''' everything and skips all other completion work.
    ''' </summary>
    Private m_Reparse As Boolean
    Private m_Editable As Boolean = True
    Public Event EditorKeyPress(ByVal character As Char)
    Public Event DialogKeyPress(ByVal character As Keys)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        tac = Me.ActiveTextAreaControl.TextArea
        ' These callbacks fire per character and per dialog key. They only record the value and
        ' re-raise it as this control's own events.
        AddHandler tac.KeyEventHandler, AddressOf Me.SyntaxEditorKeyEventHandler
        AddHandler tac.DoProcessDialogKey, AddressOf Me.SyntaxEditorDialogKeyEventHandler
        Me.ShowEOLMarkers = False
        Me.ShowHRuler = False
        Me.ShowInvalidLines = False
        Me.ShowLineNumbers = False
        Me.ShowMatchingBracket = False
        Me.ShowSpaces = False
        Me.ShowTabs = False
        Me.ShowVRuler = False
        Me.ConvertTabsToSpaces = False
        Me.EnableFolding = False

        Me.SetHighlighting("VBNET")
        ' If building or styling the popups fails, the error is swallowed so the control still
        ' constructs.
        Try
            ' controls already connected to text area can't create that control again
            ' so they should be connected first
            put = New PopUpText(tac)
            pu = New PopUpTypesList(tac)
            If Not (pu Is Nothing) Then
                pu.ImageList = ImageList1
                pu.ImageIndex = 6
                ' List items are both displayed and returned through their Display property.
                pu.DisplayMember = "Display"
                pu.ValueMember = "Display"
                pu.Font = New Font(System.Drawing.FontFamily.GenericSansSerif, 10, FontStyle.Regular)
                pu.BackColor = Color.White
                pu.IncludeLeadingSpace = False
                pu.BorderStyle = BorderStyle.Fixed3D
                pu.AppendSelected = True
                ' puKeyPress also handles tac.KeyUp, so the same logic runs for keys inserted
                ' through the popup and for ordinary key releases.
                AddHandler pu.KeyInserted, AddressOf Me.puKeyPress
            End If


        Catch ex As Exception
        End Try


    End Sub

    Private Sub DorbeToControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears any Ctrl flag raised before the control finished loading.
        m_Reparse = False
    End Sub

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), ComponentModel.Browsable(False)> _
    Public Property ReflectionClass() As CRReflection.CRCorLibMethods
        Get
            Return corlib
        End Get
        Set(ByVal Value As CRReflection.CRCorLibMethods)
            corlib = Value
        End Set
    End Property


    <ComponentModel.Description("Determines whether the popup list is enabled"), _
    ComponentModel.Category("Custom")> Public Property PopupListsEnabled() As Boolean
        Get
            Return m_PopupListEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' This flag also gates all parsing: ParseCodeAll, ParseCodePrevLine and the KeyUp
            ' handler exit at once when it is False.
            m_PopupListEnabled = Value
            pu.Enabled = Value
            put.Enabled = Value
        End Set
    End Property

    <ComponentModel.Category("Behavior"), ComponentModel.Description("Determines whether or not to allow custom triggers")> Public Property CustomTriggers() As Boolean
        Get
            Return pu.CustomTriggers
        End Get
        Set(ByVal Value As Boolean)
            pu.CustomTriggers = Value
        End Set
    End Property


    <ComponentModel.Category("Behavior"), ComponentModel.Description("Determines whether the user can edit text")> Public Property Editable() As Boolean
        Get
            Return m_Editable
        End Get
        Set(ByVal Value As Boolean)
            ' Only stores the flag. Enforcement happens in tacKeyDown, which suppresses keys, and
            ' in puKeyPress, which marks them handled.
            m_Editable = Value
        End Set
    End Property

    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never), ComponentModel.Browsable(False)> _
    Public Property SyntaxPopupList() As PopUpTypesList
        Get
            Return pu
        End Get
        Set(ByVal Value As PopUpTypesList)
            pu = Value
        End Set
    End Property


    Public Sub SetCorlib(ByRef cl As CRReflection.CRCorLibMethods)
        ' The same helper instance is handed to the types list, so parses done here are what the
        ' popup reads.
        corlib = cl
        pu.SetCorLib(corlib)
    End Sub

    Public Sub InitCorlib(ByVal language As CRReflection.CRCorLibMethods.SyntaxLanguages)
        ' Does nothing until a helper has been supplied. Otherwise it initializes the helper for
        ' the language and hands it to the popup again.
        If corlib Is Nothing Then
            Exit Sub
        End If
        corlib.InitControl(language)
        pu.SetCorLib(corlib)
    End Sub

    Public Sub AddTrigger(ByVal sTriggerString As String, ByVal al As ArrayList)
        If Not (pu Is Nothing) Then
            ' The list's items become the trigger's payload. The call is silently ignored when the
            ' types list could not be created.
            pu.AddTrigger(New PopUpTypesList.TriggerItem(sTriggerString, al.ToArray()))
        End If
    End Sub

    Public Sub Copy()
        ' Each clipboard operation delegates to the text area's handler with no sender or event
        ' arguments.
        tac.ClipboardHandler.Copy(Nothing, Nothing)
    End Sub

    Public Sub Cut()
        tac.ClipboardHandler.Cut(Nothing, Nothing)
    End Sub

    Public Sub Paste()
        tac.ClipboardHandler.Paste(Nothing, Nothing)
    End Sub

    Public Sub SelectAll()
        tac.ClipboardHandler.SelectAll(Nothing, Nothing)
    End Sub

    Public Sub DeleteSelected()
        tac.ClipboardHandler.Delete(Nothing, Nothing)
    End Sub

    Public Sub ReparseCode()
        ParseCodeAll()
    End Sub

    Public Function SelectedText() As String
        Try
            If tac.SelectionManager.HasSomethingSelected Then
                Return tac.SelectionManager.SelectedText
            End If
            ' With no selection this returns Nothing, not an empty string.
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub SelectText(ByVal StartPos As Integer, ByVal Length As Integer)
        Try
            ' AutoClearSelection is switched off here and stays off after this call. Offsets are
            ' converted to line/column points; for example, StartPos 10 and Length 5 select
            ' offsets 10 through 14.
            tac.AutoClearSelection = False
            tac.SelectionManager.ClearSelection()
            Dim startP As Point = tac.Document.OffsetToPosition(StartPos)
            Dim endP As Point = tac.Document.OffsetToPosition(StartPos + Length)
            tac.SelectionManager.SetSelection(New MIVEZO.CodingWindow.Document.DefaultSelection(tac.Document, startP, endP))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function SelectionStart() As Integer
        Dim startPos As Integer = 0
        Try
            If tac.SelectionManager.HasSomethingSelected Then
                ' Only the first selection is read. A result of 0 means either no selection or a
                ' selection starting at offset 0.
                Dim theStartPosition As Point = tac.SelectionManager.SelectionCollection(0).StartPosition
                startPos = tac.Document.PositionToOffset(theStartPosition)
                Return startPos
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function SelectionLength() As Integer
        Try
            If tac.SelectionManager.HasSomethingSelected Then
                Return tac.SelectionManager.SelectionCollection(0).Length
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs after Enter, when the caret has moved to a new line, so Caret.Line - 1 is the line just
    ''' finished. If that line contains DIM, PUBLIC or PRIVATE as a case-insensitive substring, the
    ''' whole text is reparsed. Because this is a substring test, a word such as "Dimension" also
    ''' triggers it.
    ''' </summary>
    Private Sub ParseCodePrevLine()
        If m_PopupListEnabled = False Then Exit Sub
        Try
            Dim fullCode As String = Me.Text
            Dim lineNumber As Integer = tac.Caret.Line
            Dim tu As New MIVEZO.CodingWindow.Document.TextUtilities
            Dim line As String
            lineNumber = tac.Caret.Line
            If (lineNumber - 1 >= 0 And lineNumber - 1 <= tac.Document.TotalNumberOfLines) Then
                line = MIVEZO.CodingWindow.Document.TextUtilities.GetLineAsString(tac.Document, tac.Caret.Line - 1)
                If InStr(line.ToUpper, "DIM") > 0 Or InStr(line.ToUpper, "PUBLIC") > 0 Or InStr(line.ToUpper, "PRIVATE") > 0 And Not (corlib Is Nothing) Then
                    corlib.ParseVBCodeBlock(fullCode)
                End If

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hands the entire text to the helper, so declarations anywhere in the document become known.
    ''' Any parse error is swallowed.
    ''' </summary>
    Private Sub ParseCodeAll()
        If m_PopupListEnabled = False Then Exit Sub

        Dim fullCode As String
        Try
            fullCode = Me.Text
            If Not corlib Is Nothing Then corlib.ParseVBCodeBlock(fullCode)
        Catch ex As Exception
            fullCode = ""
        End Try
    End Sub

    Private Sub tacKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tac.KeyDown
        ' The Editable check runs first, so keys are suppressed even when popup lists are off.
        If Not m_Editable Then
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        End If
        If Not m_PopupListEnabled Then Exit Sub

        ' Any Ctrl chord, such as paste or undo, marks the text for a full reparse on the matching
        ' KeyUp.
        If e.Control Then
            m_Reparse = True
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: the Ctrl reparse flag first, then Enter or LineFeed, then the
    ''' parenthesis case. Each earlier branch exits, so at most one kind of work happens per key
    ''' release.
    ''' </summary>
    Private Sub puKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tac.KeyUp
        If Not m_PopupListEnabled Then Exit Sub
        If Not m_Editable Then
            e.Handled = True
            Exit Sub
        End If

        Try

            If m_Reparse = True Then
                m_Reparse = False
                ParseCodeAll()
                Exit Sub
            End If


            If e.KeyValue = Keys.Enter Then
                ParseCodePrevLine()
                Exit Sub
            End If

            If e.KeyValue = Keys.LineFeed Then
                ParseCodePrevLine()
                Exit Sub
            End If


            ' For '[' and Escape, LastChar is overwritten ('[' or a space), so the parenthesis
            ' branch below is not taken for those keys.
            If e.KeyCode = Keys.OemOpenBrackets Then LastChar = ChrW(91)
            If e.KeyCode = Keys.Escape Then LastChar = ChrW(32)
            ' The method popup opens only when the last typed character is '('.
            If LastChar = ChrW(40) Then

                If Not put Is Nothing Then
                    If corlib Is Nothing Then Exit Sub 'mt4477 alhtough corlib should avbe set already but for old forms it was not
                    ' Skips completion while the helper is still loading.
                    If Not corlib.DoneLoading Then Exit Sub
                    Dim tu As New MIVEZO.CodingWindow.Document.TextUtilities
                    Dim lineNumber As Integer = tac.Caret.Line
                    Dim line As String
                    Dim methodName As String
                    Dim a As ArrayList
                    line = MIVEZO.CodingWindow.Document.TextUtilities.GetLineAsString(tac.Document, tac.Caret.Line)
                    Dim startPos As Integer
                    Dim totlength As Integer
                    Dim prevStartPos As Integer
                    Dim prevStartPos1 As Integer
                    Dim prevLength As Integer
                    Dim LastWord As String
                    Dim hasNew As Boolean
                    Dim prevWord As String
                    ' The caret sits just after '(', which is a separator, so GetLastWord steps
                    ' over it. For "x = obj.Foo(" it returns start at 'o' of obj and length 7,
                    ' giving "obj.Foo".
                    GetLastWord(Me.Text, tac.Caret.Offset, prevStartPos, prevLength)
                    LastWord = Me.Text.Substring(prevStartPos, prevLength)
                    Try
                        ' mt4494 be able to catch a method from a new object call
                        GetLastWord(Me.Text, prevStartPos, prevStartPos1, totlength)
                        prevWord = Me.Text.Substring(prevStartPos1, totlength)

                        If prevWord.Trim.ToUpper = "NEW" Then
                            hasNew = True
                        Else
                            hasNew = False
                        End If
                    Catch ex As Exception

                        hasNew = False
                    End Try

                    a = corlib.GetMethodCompletion(LastWord, hasNew)

                    Dim strToParse As String()
                    Dim templist As ArrayList
                    Try
                        ' This fallback runs only when the direct lookup found nothing and the
                        ' word is dotted. For "a.b.Foo", methodToMatch is "Foo" and clsToExpand is
                        ' "a.b". The type that "a.b" evaluates to is trimmed to its last segment,
                        ' e.g. "NS.Widget" becomes "Widget", and "Widget.Foo" is looked up
                        ' instead. The original result is kept unless this second lookup finds
                        ' something.
                        If a.Count = 0 AndAlso InStr(LastWord, ".") > 0 Then
                            ' mt4502 -Be able to expand the list of methods even if the object is declared in another class
                            strToParse = LastWord.Split(".")
                            Dim methodToMatch As String = strToParse(strToParse.GetUpperBound(0)) ' This is the methodname
                            Dim clsToExpand = strToParse(0) ' this is the start of the string
                            For i = 1 To strToParse.GetUpperBound(0) - 1
                                clsToExpand = clsToExpand & "." & strToParse(i)
                            Next

                            Dim retVal = RecursiveParseReturnType(clsToExpand)
                            If retVal <> "" AndAlso InStr(retVal, ".") > 0 Then
                                strToParse = retVal.Split(".")
                                retVal = strToParse(strToParse.GetUpperBound(0))
                            End If
                            Dim newCls = retVal & "." & methodToMatch
                            templist = corlib.GetMethodCompletion(newCls, hasNew)
                            If Not templist Is Nothing AndAlso templist.Count > 0 Then
                                a = templist
                            End If
                        End If
                    Catch ex As Exception
                        strToParse = Nothing
                        templist = Nothing
                    End Try


                    put.ShowMethods = a
                    put.ShowList()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Finds the type a dotted chain evaluates to. For "a.b.c", the code searches back from "b" to
    ''' "a" for the first part with a known class return type, then feeds that type through each
    ''' following part in turn via GetReturnTypeByClassMethod. The start index is always below the
    ''' last part, so the second loop runs at least once and sets the result. Any lookup error
    ''' returns "".
    ''' </summary>
    Private Function RecursiveParseReturnType(ByVal testString As String) As String
        If corlib Is Nothing Then
            Return ""
        End If
        Dim i As Integer
        Dim retclass As String = Nothing
        Dim retMethod As String = Nothing
        Dim j As Integer
        Dim strToParse As String()
        Dim tempVal As String
        Try

            strToParse = testString.Split(".")
            ' A single part is looked up directly. Otherwise the search starts at the
            ' second-to-last part.
            If strToParse.GetUpperBound(0) = 0 Then
                Return corlib.TheMethods.GetReturnTypeByClass(strToParse(0))
            End If
            For i = strToParse.GetUpperBound(0) - 1 To 0 Step -1
                retMethod = corlib.TheMethods.GetReturnTypeByClass(strToParse(i))
                If retMethod.Trim.Length > 0 Then
                    j = i
                    Exit For
                End If
            Next
            For i = j + 1 To strToParse.GetUpperBound(0)
                tempVal = retMethod

                RecursiveParseReturnType = corlib.TheMethods.GetReturnTypeByClassMethod(tempVal, strToParse(i))

                retMethod = RecursiveParseReturnType
            Next
        Catch ex As Exception
            RecursiveParseReturnType = ""
        End Try
    End Function

    ''' <summary>
    ''' Scans backward from curPos. It first skips one line feed, then one separator, then collects
    ''' characters until it meets another separator or the text start. startPosition is the index
    ''' just after the stopping point, and length is the count collected. Ch gathers the word in
    ''' reverse, and only its count is used. With curPos 0 the first Chars(curPos - 1) throws, which
    ''' the callers' Try blocks absorb.
    ''' </summary>
    Private Sub GetLastWord(ByVal fullString As String, ByVal curPos As Integer, ByRef startPosition As Integer, ByRef length As Integer)
        Dim found As Boolean = False
        Dim Ch() As Char
        Dim i As Integer = 0  'the character counter for the extracted word
        If curPos > 0 AndAlso fullString.Chars(curPos - 1) = vbLf Then curPos -= 1
        If InStr(New String(wordSeparators), fullString.Chars(curPos - 1)) > 0 Then curPos -= 1

        While Not found
            ReDim Preserve Ch(i)
            curPos -= 1
            If curPos < 0 Then
                found = True
            ElseIf InStr(New String(wordSeparators), fullString.Chars(curPos)) > 0 Then
                found = True
            Else
                Ch(i) = fullString.Chars(curPos)
                i += 1
            End If
        End While
        ' Now we have to set the start position and length parameters
        startPosition = curPos + 1
        length = i

    End Sub

    Public Function SyntaxEditorKeyEventHandler(ByVal c As Char) As Boolean
        ' The Boolean result is never assigned, so the text area always receives the default
        ' False.
        LastChar = c
        RaiseEvent EditorKeyPress(c)
    End Function

    Public Function SyntaxEditorDialogKeyEventHandler(ByVal c As Keys) As Boolean
        ' Records the key for this control and re-raises it. Like the character callback, it
        ' returns the default False.
        LastDialogKey = c
        RaiseEvent DialogKeyPress(c)
    End Function


End Class
