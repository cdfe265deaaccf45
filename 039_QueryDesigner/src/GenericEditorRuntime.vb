' Builds a grid-based table data editor from a GenericTableEditorConfig, which is either passed in
' or fetched from a web service by path or numeric id and deserialized from XML. The constructors
' record the web service settings and whether a parent window is kept for MDI display.
' InitializeEditor checks identity fields, then walks every field to build key, hidden,
' fixed-left, default-value, sequence, ignore and per-field format lists, and constructs the
' GenericTableDataEditor from them. ShowEditor, or RunEditor which calls both steps, displays that
' editor as a maximized MDI child or as a modal dialog. The editor's DoneLoadingEditor event is
' relayed as DoneLoadingWindow, and Cleanup releases the web service proxy and the editor.
Imports System.Windows.Forms
Imports NorteVo
Imports BrasaZa

Public Class GenericEditorRuntime
    Dim m_WebServiceURL As String
    Dim m_AppSeparator As String
    ''' <summary>
    ''' Set only by the id and path constructors, where the Integer seconds are converted to text
    ''' (30 becomes "30"); it is passed to the web service validation.
    ''' </summary>
    Dim m_Timeout As String
    ''' <summary>
    ''' Web service proxy used by both OpenEditorFromServer overloads once ValidateWebServices
    ''' succeeds; Cleanup disposes it and sets it to Nothing.
    ''' </summary>
    Dim ws As LanreVex.LanreVexWebServices

    ''' <summary>
    ''' Nothing when a server fetch failed, in which case InitializeEditor throws.
    ''' </summary>
    Private ed As BrasaZa.GenericTableEditorConfig
    ''' <summary>
    ''' Stays Nothing until InitializeEditor finishes, and also stays Nothing if the identity check
    ''' stops it; RunEditor and ShowEditor test for this.
    ''' </summary>
    Private genTableEditor As BrasaZa.GenericTableDataEditor

    ''' <summary>
    ''' Copied onto the editor each time ShowEditor runs, so it must be set before that call to take
    ''' effect.
    ''' </summary>
    Dim m_DoCleanUpOnClose As Boolean = True
    Dim m_CurrentUserName As String
    Dim m_CurrentUserId As Integer

    ''' <summary>
    ''' True only for the constructors that take a parent window; ShowEditor still forces False when
    ''' that window is Nothing.
    ''' </summary>
    Dim m_RunAsMDIChild As Boolean
    Dim m_ParentWindow As System.Windows.Forms.Form

    Public Event DoneLoadingWindow()

    ''' <summary>
    ''' Uses a ready configuration and keeps no parent window, so ShowEditor opens the editor
    ''' modally.
    ''' </summary>
    Public Sub New(ByVal editorConfig As BrasaZa.GenericTableEditorConfig, Optional ByVal WebServiceURL As String = "")
        ed = editorConfig
        m_WebServiceURL = WebServiceURL
        m_RunAsMDIChild = False
        m_ParentWindow = Nothing

        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""
    End Sub

    ''' <summary>
    ''' Uses a ready configuration and shows the editor as an MDI child of ParentWindow.
    ''' </summary>
    Public Sub New(ByVal editorConfig As BrasaZa.GenericTableEditorConfig, ByVal ParentWindow As System.Windows.Forms.Form, Optional ByVal WebServiceURL As String = "")
        ed = editorConfig
        m_WebServiceURL = WebServiceURL
        m_RunAsMDIChild = True
        m_ParentWindow = ParentWindow
        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""
    End Sub

    ''' <summary>
    ''' Fetches the configuration by path during construction; on any server or parse error ed ends
    ''' up Nothing. WebServiceURL is ByRef but only read.
    ''' </summary>
    Public Sub New(ByVal EditorPath As String, ByRef WebServiceURL As String, ByVal AppSeparator As String, ByVal TimeoutAsSeconds As Integer)
        m_RunAsMDIChild = False
        m_ParentWindow = Nothing

        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Timeout = TimeoutAsSeconds

        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""

        ed = OpenEditorFromServer(EditorPath)
    End Sub

    ''' <summary>
    ''' Same as the path constructor, but keeps ParentWindow for MDI display.
    ''' </summary>
    Public Sub New(ByVal EditorPath As String, ByVal ParentWindow As System.Windows.Forms.Form, ByRef WebServiceURL As String, ByVal AppSeparator As String, ByVal TimeoutAsSeconds As Integer)
        m_RunAsMDIChild = True
        m_ParentWindow = ParentWindow

        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Timeout = TimeoutAsSeconds

        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""

        ed = OpenEditorFromServer(EditorPath)
    End Sub

    ''' <summary>
    ''' Resolves the editor id to a path on the server, then fetches the configuration; a failure
    ''' leaves ed Nothing.
    ''' </summary>
    Public Sub New(ByVal EditorId As Integer, ByRef WebServiceURL As String, ByVal AppSeparator As String, ByVal TimeoutAsSeconds As Integer)
        m_RunAsMDIChild = False
        m_ParentWindow = Nothing

        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Timeout = TimeoutAsSeconds

        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""

        ed = OpenEditorFromServer(EditorId)
    End Sub

    ''' <summary>
    ''' Same as the id constructor, but keeps ParentWindow for MDI display.
    ''' </summary>
    Public Sub New(ByVal EditorId As Integer, ByVal ParentWindow As System.Windows.Forms.Form, ByRef WebServiceURL As String, ByVal AppSeparator As String, ByVal TimeoutAsSeconds As Integer)
        m_RunAsMDIChild = True
        m_ParentWindow = ParentWindow

        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Timeout = TimeoutAsSeconds

        genTableEditor = Nothing
        m_CurrentUserId = 0
        m_CurrentUserName = ""

        ed = OpenEditorFromServer(EditorId)
    End Sub


    Public Property DoCleanUpOnClose() As Boolean
        Get
            Return m_DoCleanUpOnClose
        End Get
        Set(ByVal Value As Boolean)
            m_DoCleanUpOnClose = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter forwards to an editor that already exists; a value set earlier is copied in by
    ''' InitializeEditor instead.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return m_CurrentUserName
        End Get
        Set(ByVal Value As String)
            m_CurrentUserName = Value
            If Not genTableEditor Is Nothing Then
                genTableEditor.UserName = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same forwarding rule as UserName: pushed now if the editor exists, otherwise copied at
    ''' initialization.
    ''' </summary>
    Public Property UserId() As Integer
        Get
            Return m_CurrentUserId
        End Get
        Set(ByVal Value As Integer)
            m_CurrentUserId = Value
            If Not genTableEditor Is Nothing Then
                genTableEditor.UserId = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' After this, genTableEditor is Nothing, so a later ShowEditor builds a new editor through
    ''' InitializeEditor.
    ''' </summary>
    Public Sub Cleanup()
        If Not ws Is Nothing Then
            ws.Dispose()
            ws = Nothing
        End If

        If Not genTableEditor Is Nothing Then
            genTableEditor.CleanUp()
            genTableEditor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Validates the connection, requests the editor XML with a certificate from GenCert, and
    ''' parses the reply with the application separator. On FullResult the embedded config XML is
    ''' deserialized; otherwise the parser's error is shown and Nothing is returned. The result is
    ''' returned rather than stored in ed.
    ''' </summary>
    Public Function OpenEditorFromServer(ByVal EditorPath As String) As BrasaZa.GenericTableEditorConfig
        Dim blnReturnError As Boolean = False
        Dim strReturnXML As String = ""

        Dim strXML As String
        Dim parseGetEditor As Parsers.GetEditor
        Dim edTempConfig As BrasaZa.GenericTableEditorConfig = Nothing
        Dim edFuncs As BrasaZa.GenericTableEditorConfigFunctions

        strXML = ""
        Dim EditorConfigXML As String = ""
        Dim strErrorMessage As String = ""

        ' A failed validation returns Nothing without showing a message here.
        If Me.ValidateWebServices = False Then
            Return Nothing
        End If

        'get editor xml based on editor path
        strXML = ws.GetEditor(EditorPath, False, NorteVo.Globals.GenCert("GetEditor"))
        parseGetEditor = New Parsers.GetEditor(strXML, m_AppSeparator)

        If parseGetEditor.ReturnType = Parsers.ReturnTypes.FullResult Then

            ' This helper object is used here only for DeserializeFromText.
            edFuncs = New GenericTableEditorConfigFunctions(Nothing)

            'get the config xml
            EditorConfigXML = parseGetEditor.EditorConfigXML

            'deserialize the editor config xml into editor config object
            edTempConfig = edFuncs.DeserializeFromText(EditorConfigXML)
        Else
            'show error
            NorteVo.Globals.bsMessageBox(parseGetEditor.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            edTempConfig = Nothing
            ' Exit Function returns the unset function value, which is Nothing for this reference
            ' type.
            Exit Function
        End If

        Return edTempConfig

    End Function

    ''' <summary>
    ''' Needs two round trips: GetEditorPath turns the id into a path, then GetEditor fetches the
    ''' configuration for that path. A non-FullResult at either step shows that parser's error and
    ''' returns Nothing.
    ''' </summary>
    Public Function OpenEditorFromServer(ByVal EditorId As Integer) As BrasaZa.GenericTableEditorConfig
        Dim blnReturnError As Boolean = False
        Dim strReturnXML As String = ""

        Dim strXML As String
        Dim parseGetEditor As Parsers.GetEditor
        Dim edTempConfig As BrasaZa.GenericTableEditorConfig = Nothing
        Dim edFuncs As BrasaZa.GenericTableEditorConfigFunctions
        Dim strPath As String
        Dim parseGetPath As Parsers.GetPathFromObjectId

        strXML = ""
        Dim EditorConfigXML As String = ""
        Dim strErrorMessage As String = ""
        strPath = ""

        If Me.ValidateWebServices = False Then
            Return Nothing
        End If

        'get the path of the editor
        strXML = ws.GetEditorPath(EditorId, NorteVo.Globals.GenCert("GetEditorPath"))
        parseGetPath = New Parsers.GetPathFromObjectId(strXML, m_AppSeparator)

        If parseGetPath.ReturnType = Parsers.ReturnTypes.FullResult Then
            strPath = parseGetPath.ObjectPath

            'get editor xml based on editor path
            strXML = ws.GetEditor(strPath, False, NorteVo.Globals.GenCert("GetEditor"))
            parseGetEditor = New Parsers.GetEditor(strXML, m_AppSeparator)

            If parseGetEditor.ReturnType = Parsers.ReturnTypes.FullResult Then

                edFuncs = New GenericTableEditorConfigFunctions(Nothing)

                'get the config xml
                EditorConfigXML = parseGetEditor.EditorConfigXML

                'deserialize the editor config xml into editor config object
                edTempConfig = edFuncs.DeserializeFromText(EditorConfigXML)
            Else
                'show error
                NorteVo.Globals.bsMessageBox(parseGetEditor.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                edTempConfig = Nothing
                Exit Function
            End If
        Else
            'error
            NorteVo.Globals.bsMessageBox(parseGetPath.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            Return Nothing
        End If

        Return edTempConfig
    End Function

    ''' <summary>
    ''' Both server fetches depend on this passing; it hands the proxy, URL and timeout text to the
    ''' shared validation routine.
    ''' </summary>
    Private Function ValidateWebServices() As Boolean
        Return Globals.ValidateWebServiceConnection(ws, m_WebServiceURL, m_Timeout, True)
    End Function

    ''' <summary>
    ''' InitializeEditor always builds a new editor, replacing any existing one, and ShowEditor runs
    ''' only if that build succeeded.
    ''' </summary>
    Public Sub RunEditor()
        InitializeEditor()
        If genTableEditor Is Nothing Then Exit Sub
        ShowEditor()
    End Sub

    ''' <summary>
    ''' Turns each config field into the lists and GridFieldFormat entries the data editor expects,
    ''' then creates the editor and copies over table, permissions, user, connection and timeout
    ''' settings.
    ''' </summary>
    Public Sub InitializeEditor()

        Dim fmtTypeVar As DevExpress.Utils.FormatType
        Dim gType As System.Drawing.Drawing2D.LinearGradientMode
        Dim vVal As String
        Dim sAry As ArrayList
        Dim returnStr As String
        Dim [cType] As String
        Dim pub_defVal As BrasaZa.GridFieldDefaultValue
        Dim pub_defValColl As BrasaZa.GridFieldDefaultValueCollection
        Dim pub_defValDate As Date
        Dim pub_DateMask As BrasaZa.GridFieldFormat
        Dim tmpFormatList As ArrayList
        Dim fixedLeftList As ArrayList
        Dim pub_defField As BrasaZa.GenericTableEditorField
        Dim columnWidths As ArrayList
        Dim hiddenList As ArrayList
        Dim index As Integer
        Dim idcol As String
        Dim idcolCount As Integer
        Dim idcolFound As Boolean
        Dim ignoreFieldsArray As ArrayList
        Dim keyList As ArrayList = New ArrayList

        hiddenList = New ArrayList
        tmpFormatList = New ArrayList
        fixedLeftList = New ArrayList
        columnWidths = New ArrayList
        ignoreFieldsArray = New ArrayList
        pub_defValColl = Nothing
        pub_defVal = Nothing
        pub_DateMask = Nothing
        returnStr = ""
        idcol = ""
        idcolFound = False
        idcolCount = 0
        Dim seqColl As BrasaZa.GridFieldSequenceCodeCollection = Nothing
        sAry = Nothing
        [cType] = ""
        vVal = ""
        index = 0

        ' This is reached, for example, when a constructor's server fetch failed and left ed
        ' Nothing.
        If ed Is Nothing Then
            Throw New Exception("Editor configuration is null")
        End If

        'Validate identity columns
        For Each pub_defField In ed.Fields
            If pub_defField.IsIdentity Then
                idcolCount += 1
                If idcolFound = False Then
                    idcolFound = True
                    idcol = pub_defField.FieldName
                End If
            End If
        Next

        ' For example, two identity fields give idcolCount 2: the message is shown and the method
        ' returns without building a new editor.
        If idcolFound = True And idcolCount > 1 Then
            'error
            NorteVo.Globals.bsMessageBox("Validation Error: You can only have 1 identity column in a table", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            Exit Sub
        End If

        For Each pub_defField In ed.Fields
            If pub_defField.IsKeyField Then
                keyList.Add(pub_defField.FieldName)
            End If

            If pub_defField.IsHidden Then
                hiddenList.Add(pub_defField.FieldName)
            End If

            If pub_defField.FixedLeft Then
                fixedLeftList.Add(pub_defField.FieldName)
            End If

            ' Only non-blank defaults are kept, and the collection is created lazily, so it stays
            ' Nothing when no field has a default. Numeric text goes through CDec ("12.5" becomes
            ' 12.5D) and dates through CDate; text that cannot convert throws.
            If pub_defField.DefaultValue IsNot Nothing Then
                If Not pub_defField.DefaultValue.Trim = "" Then
                    If pub_defValColl Is Nothing Then
                        pub_defValColl = New BrasaZa.GridFieldDefaultValueCollection
                    End If

                    Select Case pub_defField.FormatType

                        Case BrasaZa.GenericTableEditorField.FormatTypes.AsString
                            pub_defValColl.Add(New BrasaZa.GridFieldDefaultValue(pub_defField.FieldName, pub_defField.DefaultValue))

                        Case BrasaZa.GenericTableEditorField.FormatTypes.AsNumeric
                            pub_defValColl.Add(New BrasaZa.GridFieldDefaultValue(pub_defField.FieldName, CDec(pub_defField.DefaultValue)))

                        Case BrasaZa.GenericTableEditorField.FormatTypes.AsDate
                            pub_defValDate = Nothing
                            pub_defValDate = CDate(pub_defField.DefaultValue)
                            pub_defValColl.Add(New BrasaZa.GridFieldDefaultValue(pub_defField.FieldName, pub_defValDate))

                    End Select
                End If
            End If

            ' The sequence collection is also lazy and stays Nothing when no field has a code.
            If Not pub_defField.SequenceCode Is Nothing AndAlso pub_defField.SequenceCode.Trim <> "" Then
                If seqColl Is Nothing Then seqColl = New BrasaZa.GridFieldSequenceCodeCollection
                seqColl.Add(New BrasaZa.GridFieldSequenceCode(pub_defField.FieldName, pub_defField.SequenceCode))
            End If

            ' Key fields are kept for saving even when they are read-only.
            If pub_defField.IsEditable = False AndAlso pub_defField.IsKeyField = False Then
                'Not editable or a key field, DONT save record
                ignoreFieldsArray.Add(pub_defField.FieldName)
            End If

            Dim customMask As Boolean

            ' The match ignores case through ToUpper; any other text gives Nothing, which is zero
            ' and therefore LinearGradientMode.Horizontal.
            Select Case pub_defField.GradientType.ToUpper
                Case "VERTICAL"
                    gType = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                Case "HORIZONTAL"
                    gType = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
                Case "FORWARDDIAGONAL"
                    gType = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
                Case "BACKWARDDIAGONAL"
                    gType = System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal
                Case Else
                    gType = Nothing
            End Select

            Select Case pub_defField.FormatType
                Case BrasaZa.GenericTableEditorField.FormatTypes.AsString
                    fmtTypeVar = DevExpress.Utils.FormatType.None
                Case BrasaZa.GenericTableEditorField.FormatTypes.AsNumeric
                    fmtTypeVar = DevExpress.Utils.FormatType.Numeric
                Case BrasaZa.GenericTableEditorField.FormatTypes.AsDate
                    fmtTypeVar = DevExpress.Utils.FormatType.DateTime
            End Select

            'Default/Custom mask?
            If pub_defField.FormatMask Is Nothing Then pub_defField.FormatMask = ""

            ' A Nothing mask has just been replaced with "" on the config field itself, and a
            ' whitespace-only mask counts as the default mask.
            If pub_defField.FormatMask.Trim = "" Then
                'default mask, clear everything
                customMask = False
            Else
                'custom Mask
                customMask = True
            End If

            ' Reset for every field, so non-combo fields fall through to the list branch below.
            [cType] = ""


            ' A non-blank ComboSQL makes this a SQL combo. Otherwise the non-Nothing ComboArray
            ' entries are copied, so {"A", Nothing, "B"} gives the list ["A", "B"].
            If pub_defField.IsComboList = True Then
                'combo SQL?
                If pub_defField.ComboSQL Is Nothing Then pub_defField.ComboSQL = ""
                If pub_defField.ComboSQL.Trim <> "" Then 'has SQL, DONT store array
                    [cType] = "SQL"
                Else 'No SQL, store array
                    [cType] = "ARRAY"
                    sAry = New ArrayList
                    If Not pub_defField.ComboArray Is Nothing Then
                        For index = 0 To pub_defField.ComboArray.GetUpperBound(0)
                            vVal = pub_defField.ComboArray(index)
                            If Not vVal Is Nothing Then
                                sAry.Add(vVal)
                            End If
                        Next
                    End If
                End If
            End If

            If [cType] = "SQL" Then
                ' SQL combos pass ComboSQL where list combos pass their value list, and the three
                ' colours are built from their stored ARGB integers.
                tmpFormatList.Add(New BrasaZa.GridFieldFormat(pub_defField.FieldName, _
                                             fmtTypeVar, pub_defField.FormatMask, customMask, _
                                             pub_defField.Caption, pub_defField.IsEditable, pub_defField.Width, System.Drawing.Color.FromArgb(pub_defField.BackColor), System.Drawing.Color.FromArgb(pub_defField.BackColor2), gType, System.Drawing.Color.FromArgb(pub_defField.ForeColor), pub_defField.IsComboList, pub_defField.ComboSQL, pub_defField.SequenceCode))
            Else
                ' If no list combo field has been processed yet, sAry is still Nothing, so an
                ' empty list is created first.
                If sAry Is Nothing Then sAry = New ArrayList
                tmpFormatList.Add(New BrasaZa.GridFieldFormat(pub_defField.FieldName, _
                                            fmtTypeVar, pub_defField.FormatMask, customMask, _
                                            pub_defField.Caption, pub_defField.IsEditable, pub_defField.Width, System.Drawing.Color.FromArgb(pub_defField.BackColor), System.Drawing.Color.FromArgb(pub_defField.BackColor2), gType, System.Drawing.Color.FromArgb(pub_defField.ForeColor), pub_defField.IsComboList, sAry, pub_defField.SequenceCode))

            End If

        Next


        ' The editor reads from SQL against ed.Connection and updates ed.TableNameToUpdate using
        ' all the lists gathered above.
        genTableEditor = New GenericTableDataEditor(ed.Connection, ed.Connection.DefaultDateFormat, BrasaZa.GenericTableDataEditor.SourceTypes.SQL, Nothing, ed.TableNameToUpdate, "", ed.IsReadOnly, ed.HeaderText, ed.HeaderDesc, keyList, hiddenList, fixedLeftList, tmpFormatList, pub_defValColl, ed.GroupByField, ed.GroupByFieldCaption, ed.AllowGroupDelete, ed.AllowNewGroups, ed.AllowGroupSaveAs, ed.ShowGroupingPanel, idcol)

        ' Hooked before the editor is shown, so its load completion reaches DoneLoading and is
        ' raised again as DoneLoadingWindow.
        AddHandler genTableEditor.DoneLoadingEditor, AddressOf DoneLoading

        genTableEditor.ID = ed.Id

        genTableEditor.IgnoreFields = ignoreFieldsArray

        genTableEditor.LoadFromCustomSQL = ed.TableSourceSQL
        genTableEditor.AllowAddRows = ed.AllowAddRows
        genTableEditor.AllowDeleteRows = ed.AllowDeleteRows
        genTableEditor.Sequences = seqColl
        ' A Nothing user name is normalized to "" before it is copied to the editor.
        If m_CurrentUserName Is Nothing Then m_CurrentUserName = ""
        genTableEditor.UserName = m_CurrentUserName
        genTableEditor.UserId = m_CurrentUserId

        ' Only the exact text "WEBSERVICE" selects web-service mode with this object's URL; any
        ' other value uses a direct database connection.
        If ed.ConnectionType = "WEBSERVICE" Then
            genTableEditor.ConnectionType = DatabaseConnectionTypeWrapper.ConnectionModes.WebServices
            genTableEditor.WebServiceURL = m_WebServiceURL
        Else
            genTableEditor.ConnectionType = DatabaseConnectionTypeWrapper.ConnectionModes.DatabaseDirect
        End If

        'timeout
        If ed.TimeoutSeconds < 10 Then ed.TimeoutSeconds = 120
        ' Together with the line above, this clamps the timeout and writes it back into ed: 5
        ' becomes 120 (not 10), 900 becomes 600, and 300 is unchanged.
        If ed.TimeoutSeconds > 600 Then ed.TimeoutSeconds = 600
        genTableEditor.TimeoutSeconds = ed.TimeoutSeconds

    End Sub

    ''' <summary>
    ''' Builds the editor on demand, so it can be called without InitializeEditor.
    ''' </summary>
    Public Sub ShowEditor()
        If genTableEditor Is Nothing Then
            InitializeEditor()
            ' If initialization stopped on the identity check, ShowEditor exits here silently.
            If genTableEditor Is Nothing Then Exit Sub
        End If

        genTableEditor.DoCleanUpOnClose = m_DoCleanUpOnClose

        ' Even the MDI constructors fall back to a modal dialog when the parent window is Nothing.
        If m_ParentWindow Is Nothing Then
            m_RunAsMDIChild = False
        End If

        ' As an MDI child the editor is maximized and Show returns at once, while the modal branch
        ' blocks in ShowDialog until the window closes.
        If m_RunAsMDIChild Then
            genTableEditor.MdiParent = m_ParentWindow
            genTableEditor.WindowState = FormWindowState.Maximized
            genTableEditor.Text = "Editor: " & ed.ConfigName


            genTableEditor.Show()
        Else
            genTableEditor.Text = "Editor: " & ed.ConfigName

            genTableEditor.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Relays the editor's DoneLoadingEditor event to this object's listeners.
    ''' </summary>
    Private Sub DoneLoading()
        RaiseEvent DoneLoadingWindow()
    End Sub
End Class
