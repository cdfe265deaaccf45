Imports System.ComponentModel
Imports System.Xml.Serialization
Imports PelreTo.PririRia

Namespace CRDocument

    ''' <summary>
    ''' A job design: its steps (CRObjectArray), the connectors between them (ConnectionArray), sticky notes, the
    ''' job type and the job-wide code. Built with a container it is also the canvas: the steps stand on the
    ''' container as labels that can be selected, moved, connected, renamed and deleted, and the document tells its
    ''' host through its events when to repaint, what to show in the properties pane and which design to open.
    ''' Saved and opened as XML through xDocumentIO.
    ''' </summary>
    Public Class XDocument

        Public Enum JobTypes
            ETL = 0
            SequenceJob = 1
            ''' <summary>A sequence job as the job status file names it.</summary>
            Batch = 1
        End Enum

        Public Event CodeStoreClicked()
        Public Event ConnectorAttached()
        Public Event OpenDesignEvent(ByVal sender As BATCHJobCRObjectIcon)
        ''' <summary>A table step was double-clicked while ObjectDblClickOpensColumnLayout is on.</summary>
        Public Event OpenColumnLayout(ByVal sender As DatabaseCRObjectIcon)
        Public Event Invalidate()
        Public Event RefreshProperties(ByVal obj As Object, ByVal ShowIfDown As Boolean, ByVal TheCaption As String)
        Public Event RepaintObjects()

        ''' <summary>Kinds of step in the order their pictures stand in the designer's image lists; the later kinds
        ''' keep the places the image lists give them.</summary>
        Private Shared ReadOnly PictureOrder As String() = ("XML,ODBC,Text,XFORM,ORCL,MSSQL,EXEC,HASH,OLEDB,COMMENT,MAIL,BATCH,PROV,EDI,BEACON," &
            "FTP,EXCEL,ACCESS,FASTCOPY,SQLBULK,MAPDRIVE,ODPNET,PARAM,BATCHJOB,STOPNOW,IF_LOGIC,ELSEIF_LOGIC,ELSE_LOGIC,ENDIF_LOGIC," &
            "FOLDERWATCH,LOOP_LOGIC,WAITFORJOBS,STATUSRPT,DBSWITCH,DBSWITCHER,MEMORYTABLE,TDDN,TDFL,TDML,TDSP,BSDB,MYSQL,RETAILLINK," &
            "DB2DOTNET,DB2BULK,DB2PROC,XTREME,POSTGRESQL,XTREMEBULK,POSTGRESQLBULK,RUNSQL,SQLITE,TDFLSA,TDMLSA,ABAP,SAPBW,IDOC,NZBULK," &
            "SAPQUERY,SAPTBL,NZBULKSA,NZSP").Split(","c)

        Private m_Container As Control
        Private m_LargeImages, m_SmallImages As ImageList
        Private m_SmallIcons As Boolean
        Private m_DragStart As Point
        Private m_Moved As Boolean

        Public Sub New()
        End Sub

        ''' <summary>A new design named DesignName whose steps stand on Container.</summary>
        Public Sub New(ByVal DesignName As String, ByVal Container As Control, ByVal PropForm As PropertyForm,
                       ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal Roles As ArrayList)
            Me.DesignName = DesignName
            m_Container = Container
            Properties = PropForm
            Connection = Conn
            ServerWaitTime = WaitTime
            CurrentRoles = Roles
        End Sub

        ''' <summary>Puts a design read from its file on a canvas: its steps and notes stand on Container with the given
        ''' pictures (SmallIcons picks the small ones), as a new design's do.</summary>
        Public Sub ShowOn(ByVal Container As Control, ByVal LargeImages As ImageList, ByVal SmallImages As ImageList, ByVal SmallIcons As Boolean,
                          ByVal Conn As SmartConnection, ByVal WaitTime As Integer, ByVal Roles As ArrayList)
            m_Container = Container
            m_LargeImages = LargeImages : m_SmallImages = SmallImages : m_SmallIcons = SmallIcons
            Connection = Conn
            ServerWaitTime = WaitTime
            CurrentRoles = Roles
            For Each o As CRObjectIcon In New ArrayList(CRObjectArray)
                AttachCRObject(o)
            Next
            For Each n As StickyNote In StickyNotes
                ShowStickyNote(n)
            Next
            DocumentChanged = False
        End Sub

#Region "Design"
        <Category("Job"), Description("Name of the job")> Public Property DesignName() As String = "Untitled"
        <Category("Job"), Description("Application domain the job belongs to")> Public Property AppDomain() As String = ""
        <Category("Job"), Description("ETL: rows flow through joins; SequenceJob: steps run in connector order")>
        Public Property JobType() As JobTypes = JobTypes.ETL
        <Category("Canvas")> Public Property GridSize() As Integer = 20
        <Category("Canvas")> Public Property WatermarkText() As String = ""
        <Category("Canvas")> Public Property WatermarkSize() As Single = 24
        <Category("Canvas"), XmlIgnore()> Public Property WatermarkColor() As Color = Color.Gainsboro
        <Browsable(False)> Public Property WatermarkColorName() As String
            Get
                Return ColorTranslator.ToHtml(WatermarkColor)
            End Get
            Set(ByVal value As String)
                WatermarkColor = ColorTranslator.FromHtml(value)
            End Set
        End Property
        <Category("Code"), Description("Runs before the first step")> Public Property InternalPreJobCode() As String = ""
        <Category("Code"), Description("Runs after the last step")> Public Property InternalPostJobCode() As String = ""
        <Category("Code"), Description("Declarations shared by all the job's code")> Public Property GlobalVarCode() As String = ""
        <Category("Code"), Description("Runs when the job object is made")> Public Property GlobalNewCode() As String = ""
        <Browsable(False)> Public Property CRObjectArray() As New CRCollectionCRObjectIcon
        <Browsable(False)> Public Property ConnectionArray() As New CRCollectionConnections
        <Browsable(False)> Public Property StickyNotes() As New List(Of StickyNote)
        <Browsable(False)> Public Property KeyIndex() As Integer
#End Region

#Region "Session"
        ''' <summary>The server's Imports lines, set before the job is compiled.</summary>
        <Browsable(False), XmlIgnore()> Public Property ImportsUsingCode() As String = ""
        <Browsable(False), XmlIgnore()> Public Property CurrentUserName() As String = ""
        <Browsable(False), XmlIgnore()> Public Property Properties() As PropertyForm
        <Browsable(False), XmlIgnore()> Public Property DocumentChanged() As Boolean
        <Browsable(False), XmlIgnore()> Public Property InRename() As Boolean
        ''' <summary>While True, dragging from one step to another draws a connector instead of moving the step.</summary>
        <Browsable(False), XmlIgnore()> Public Property LineButtonStatus() As Boolean
        <Browsable(False), XmlIgnore()> Public Property Connection() As SmartConnection
        <Browsable(False), XmlIgnore()> Public Property ServerWaitTime() As Integer = 600
        <Browsable(False), XmlIgnore()> Public Property CurrentRoles() As ArrayList
        ''' <summary>The client's option: a double-click on a table step opens its column layout, not its property form.</summary>
        <Browsable(False), XmlIgnore()> Public Property ObjectDblClickOpensColumnLayout() As Boolean
#End Region

#Region "Steps"
        ''' <summary>Makes the step of the kind DragType, as the designer's toolbar names the kinds.</summary>
        Public Shared Function CreateCRObject(ByVal DragType As String) As CRObjectIcon
            Dim o As CRObjectIcon
            Dim t As CRObjectIcon.DataTypes = CRObjectIcon.DataTypes.OTHER
            Dim provider As String = Nothing
            Select Case DragType
                Case "RUNSQL" : o = New RunSQLCRObjectIcon : t = CRObjectIcon.DataTypes.RUNSQL
                Case "EXEC" : o = New ExecCRObjectIcon : t = CRObjectIcon.DataTypes.FILE_EXIT
                Case "MAIL" : o = New MailCRObjectIcon : t = CRObjectIcon.DataTypes.MAIL
                Case "FTP" : o = New FTPCRObjectIcon : t = CRObjectIcon.DataTypes.VIEW_PROPERTIES
                Case "BATCH" : o = New BatchCRObjectIcon : t = CRObjectIcon.DataTypes.VIEW_DESIGNER
                Case "BATCHJOB" : o = New BATCHJobCRObjectIcon : t = CRObjectIcon.DataTypes.BATCHJOB
                Case "BEACON" : o = New DataBeaconCRObjectIcon : t = CRObjectIcon.DataTypes.BEACON
                Case "COMMENT" : o = New CommentCRObjectIcon : t = CRObjectIcon.DataTypes.COMMENT
                Case "XFORM" : o = New JoinCRObjectIcon : t = CRObjectIcon.DataTypes.XFORM
                Case "RETAILLINK" : o = New WRLCRObjectIcon : t = CRObjectIcon.DataTypes.REFLECTION
                Case "TDFLSA" : o = New TDFLSACRObjectIcon With {.UtilityCommand = "fastload"} : t = CRObjectIcon.DataTypes.TERADATA
                Case "TDMLSA" : o = New TDMLSACRObjectIcon With {.UtilityCommand = "mload"} : t = CRObjectIcon.DataTypes.TERADATA
                Case "NZBULKSA" : o = New NZBULKSACRObjectIcon With {.UtilityCommand = "nzload"} : t = CRObjectIcon.DataTypes.NETEZZA
                Case "TDSP" : o = New TDSPCRObjectIcon With {.DatabaseType = "Teradata.Client.Provider"} : t = CRObjectIcon.DataTypes.TERADATA
                Case "NZSP" : o = New NZSPCRObjectIcon With {.DatabaseType = "System.Data.Odbc"} : t = CRObjectIcon.DataTypes.NETEZZA
                Case "DB2PROC" : o = New DB2SPCRObjectIcon With {.DatabaseType = "IBM.Data.DB2"} : t = CRObjectIcon.DataTypes.DB2
                Case "DBSWITCH" : o = New DBSwitchCRObjectIcon : t = CRObjectIcon.DataTypes.SERVER_BACKUPREPORT
                Case "DBSWITCHER" : o = New DBSwitcherCRObjectIcon : t = CRObjectIcon.DataTypes.VIEW_SAMPLEDATA
                Case "ODPNET" : o = New ODPNETCRObjectIcon With {.DatabaseType = "Oracle.DataAccess.Client"} : t = CRObjectIcon.DataTypes.SERVER_SERVERSTATISTICS
                Case "ODBC", "OLEDB", "MSSQL", "ORCL", "MYSQL", "SQLITE", "POSTGRESQL", "XTREME", "BSDB", "DB2DOTNET", "TDDN"
                    o = New DatabaseCRObjectIcon
                    ConvertDatabaseKind(CType(o, DatabaseCRObjectIcon), DragType)
                    t = o.DataType
                Case Else : o = New CRObjectIcon
            End Select
            o.DragType = DragType
            o.DataType = t
            Return o
        End Function

        Private Shared ReadOnly DatabaseKinds As String() = {"ODBC", "OLEDB", "MSSQL", "ORCL", "MYSQL", "SQLITE", "POSTGRESQL", "XTREME", "BSDB", "DB2DOTNET", "TDDN"}
        Private Shared ReadOnly DatabaseProviders As String() = {"System.Data.Odbc", "System.Data.OleDb", "System.Data.SqlClient", "System.Data.OracleClient",
            "MySql.Data.MySqlClient", "System.Data.SQLite", "Npgsql", "Npgsql", "System.Data.SQLite", "IBM.Data.DB2", "Teradata.Client.Provider"}
        Private Shared ReadOnly DatabaseDataTypes As CRObjectIcon.DataTypes() = {CRObjectIcon.DataTypes.BUILD_EXECUTABLE, CRObjectIcon.DataTypes.BUILD_PRECOMPILE,
            CRObjectIcon.DataTypes.FILE_EXPORT, CRObjectIcon.DataTypes.VIEW_ADMINISTER, CRObjectIcon.DataTypes.FILE_NEW, CRObjectIcon.DataTypes.FILE_OPEN,
            CRObjectIcon.DataTypes.JC_WATERMARK, CRObjectIcon.DataTypes.JC_WATERMARKRESPONSE, CRObjectIcon.DataTypes.JC_SHAREFUSION,
            CRObjectIcon.DataTypes.DB2, CRObjectIcon.DataTypes.TERADATA}

        Private Shared Sub ConvertDatabaseKind(ByVal o As DatabaseCRObjectIcon, ByVal Kind As String)
            Dim i As Integer = Array.IndexOf(DatabaseKinds, Kind)
            o.DragType = Kind
            o.DatabaseType = DatabaseProviders(i)
            o.DataType = DatabaseDataTypes(i)
        End Sub

        ''' <summary>Adds a step of the kind DragType where it was dropped (screen point X, Y; snapped to the grid)
        ''' and selects it. SmallIcons picks the small pictures.</summary>
        Public Function AddCRObjectIcon(ByVal LargeImages As ImageList, ByVal SmallImages As ImageList, ByVal SmallIcons As Boolean,
                                        ByVal DragType As String, ByVal X As Integer, ByVal Y As Integer) As CRObjectIcon
            m_LargeImages = LargeImages : m_SmallImages = SmallImages : m_SmallIcons = SmallIcons
            Dim o As CRObjectIcon = CreateCRObject(DragType)
            KeyIndex += 1
            o.Tag = DragType & KeyIndex.ToString
            o.Alias = DragType & KeyIndex.ToString
            o.Name = DragType & " " & KeyIndex.ToString
            Dim pt As New Point(X, Y)
            If m_Container IsNot Nothing Then pt = m_Container.PointToClient(pt)
            o.Left = Snap(pt.X) : o.Top = Snap(pt.Y)
            For i As Integer = 0 To 10
                For Each other As CRObjectIcon In CRObjectArray
                    If other IsNot o AndAlso other.Left = o.Left AndAlso other.Top = o.Top Then o.Left += GridSize : o.Top += GridSize
                Next
            Next
            AttachCRObject(o)
            SelectCRObject(o, False)
            DocumentChanged = True
            RaiseEvent Invalidate()
            Return o
        End Function

        Private Function Snap(ByVal v As Integer) As Integer
            If GridSize <= 0 Then Return v
            Return CInt(Math.Round(v / GridSize)) * GridSize
        End Function

        ''' <summary>Adds a step to the design and, on a canvas, its picture.</summary>
        Friend Sub AttachCRObject(ByVal o As CRObjectIcon)
            o.Document = Me
            If Not CType(CRObjectArray, IList).Contains(o) Then CRObjectArray.Add(o)
            If m_Container Is Nothing Then Exit Sub
            Dim lbl As New Label With {.AutoSize = False, .Size = If(m_SmallIcons, New Size(80, 40), New Size(80, 56)),
                .ImageAlign = ContentAlignment.TopCenter, .TextAlign = ContentAlignment.BottomCenter, .BackColor = Color.Transparent,
                .Location = New Point(o.Left, o.Top), .Text = o.Name, .Tag = o}
            Dim images As ImageList = If(m_SmallIcons, m_SmallImages, m_LargeImages)
            Dim idx As Integer = Array.IndexOf(PictureOrder, o.DragType)
            If images IsNot Nothing AndAlso idx >= 0 AndAlso images.Images.Count > 0 Then lbl.Image = images.Images(Math.Min(idx, images.Images.Count - 1))
            Dim menu As New ContextMenuStrip
            menu.Items.Add("Rename", Nothing, Sub() BeginRename(o))
            menu.Items.Add("Properties", Nothing, Sub() ShowPropertyForm(o))
            menu.Items.Add("Delete", Nothing, Sub() o.DeleteCRObject())
            lbl.ContextMenuStrip = menu
            AddHandler lbl.MouseDown, AddressOf Picture_MouseDown
            AddHandler lbl.MouseMove, AddressOf Picture_MouseMove
            AddHandler lbl.MouseUp, AddressOf Picture_MouseUp
            AddHandler lbl.DoubleClick, AddressOf Picture_DoubleClick
            o.Picture = lbl
            m_Container.Controls.Add(lbl)
        End Sub

        ''' <summary>Takes a step, its picture and every connector touching it off the design.</summary>
        Friend Sub RemoveCRObject(ByVal o As CRObjectIcon)
            For Each c As Connections In New ArrayList(ConnectionArray)
                If c.FromCRObject = o.Tag OrElse c.ToCRObject = o.Tag Then
                    Dim f As CRObjectIcon = CRObjectArray.ItemData(c.FromCRObject)
                    If f IsNot Nothing Then f.RemoveJoinFileStructure(c.ToCRObject)
                    ConnectionArray.Remove(c.ConnectionKey)
                End If
            Next
            CRObjectArray.Remove(o)
            If o.Picture IsNot Nothing Then
                o.Picture.Parent?.Controls.Remove(o.Picture)
                o.Picture.Dispose()
                o.Picture = Nothing
            End If
            o.Document = Nothing
            DocumentChanged = True
            RaiseEvent Invalidate()
        End Sub

        ''' <summary>Changes a table step into the next database kind (ODBC, OLE DB, SQL Server, Oracle, MySQL,
        ''' SQLite, PostgreSQL, ...), keeping its settings and connectors. Other steps cannot change kind.</summary>
        Public Sub ConvertObjectTo(ByVal o As CRObjectIcon)
            Dim db As DatabaseCRObjectIcon = TryCast(o, DatabaseCRObjectIcon)
            If db Is Nothing OrElse db.GetType IsNot GetType(DatabaseCRObjectIcon) Then Exit Sub
            Dim i As Integer = Array.IndexOf(DatabaseKinds, db.DragType)
            ConvertDatabaseKind(db, DatabaseKinds((i + 1) Mod DatabaseKinds.Length))
            If db.Picture IsNot Nothing Then
                Dim images As ImageList = If(m_SmallIcons, m_SmallImages, m_LargeImages)
                Dim idx As Integer = Array.IndexOf(PictureOrder, db.DragType)
                If images IsNot Nothing AndAlso idx >= 0 AndAlso images.Images.Count > 0 Then db.Picture.Image = images.Images(Math.Min(idx, images.Images.Count - 1))
            End If
            DocumentChanged = True
            RaiseEvent RefreshProperties(db, False, db.Name & " (" & db.Alias & ")")
            RaiseEvent Invalidate()
        End Sub

        Private Sub SelectCRObject(ByVal o As CRObjectIcon, ByVal ShowIfDown As Boolean)
            For Each other As CRObjectIcon In CRObjectArray
                other.SetupCRObjectSelector(other Is o)
            Next
            RaiseEvent RefreshProperties(o, ShowIfDown, o.Name & " (" & o.Alias & ")")
        End Sub

        ''' <summary>Opens the step's property form; Code Store clicks on it come back as CodeStoreClicked.</summary>
        Public Sub ShowPropertyForm(ByVal o As Object)
            If Properties Is Nothing OrElse Properties.IsDisposed Then
                Properties = New PropertyForm
                AddHandler Properties.CodeStoreClick, Sub() RaiseEvent CodeStoreClicked()
                AddHandler Properties.PropertyValueChanged, Sub()
                                                                DocumentChanged = True
                                                                RaiseEvent Invalidate()
                                                            End Sub
            End If
            Properties.SelectedObject = o
            Properties.Show()
        End Sub

        Private Sub BeginRename(ByVal o As CRObjectIcon)
            If o.Picture Is Nothing Then Exit Sub
            InRename = True
            Dim box As New TextBox With {.Text = o.Name, .Bounds = New Rectangle(o.Picture.Left, o.Picture.Bottom - 20, o.Picture.Width, 20)}
            Dim done As Action(Of Boolean) = Sub(keep As Boolean)
                                                 If Not InRename Then Exit Sub
                                                 InRename = False
                                                 If keep AndAlso box.Text.Trim <> "" Then o.Name = box.Text.Trim : DocumentChanged = True
                                                 m_Container.Controls.Remove(box)
                                                 box.Dispose()
                                                 RaiseEvent RefreshProperties(o, False, o.Name & " (" & o.Alias & ")")
                                             End Sub
            AddHandler box.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter Then done(True) : e.Handled = True
                                        If e.KeyCode = Keys.Escape Then done(False) : e.Handled = True
                                    End Sub
            AddHandler box.LostFocus, Sub() done(True)
            m_Container.Controls.Add(box)
            box.BringToFront()
            box.Focus()
            box.SelectAll()
        End Sub

        Private Sub Picture_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim o As CRObjectIcon = CType(CType(sender, Label).Tag, CRObjectIcon)
            If e.Button <> MouseButtons.Left Then Exit Sub
            m_DragStart = e.Location
            m_Moved = False
            SelectCRObject(o, False)
        End Sub

        Private Sub Picture_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse LineButtonStatus Then Exit Sub
            Dim lbl As Label = CType(sender, Label)
            Dim o As CRObjectIcon = CType(lbl.Tag, CRObjectIcon)
            If Math.Abs(e.X - m_DragStart.X) + Math.Abs(e.Y - m_DragStart.Y) < 3 AndAlso Not m_Moved Then Exit Sub
            m_Moved = True
            o.Left = lbl.Left + e.X - m_DragStart.X
            o.Top = lbl.Top + e.Y - m_DragStart.Y
            RaiseEvent RepaintObjects()
        End Sub

        Private Sub Picture_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim lbl As Label = CType(sender, Label)
            Dim o As CRObjectIcon = CType(lbl.Tag, CRObjectIcon)
            If e.Button <> MouseButtons.Left Then Exit Sub
            If LineButtonStatus Then
                Dim pt As New Point(lbl.Left + e.X, lbl.Top + e.Y)
                Dim target As CRObjectIcon = Nothing
                For Each other As CRObjectIcon In CRObjectArray
                    If other IsNot o AndAlso other.Picture IsNot Nothing AndAlso other.Picture.Bounds.Contains(pt) Then target = other
                Next
                If target IsNot Nothing Then AddConnector(o, target) Else RaiseEvent ConnectorAttached()
            ElseIf m_Moved Then
                o.Left = Snap(o.Left) : o.Top = Snap(o.Top)
                DocumentChanged = True
            End If
            m_Moved = False
            RaiseEvent Invalidate()
        End Sub

        Private Sub Picture_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim o As CRObjectIcon = CType(CType(sender, Label).Tag, CRObjectIcon)
            If TypeOf o Is BATCHJobCRObjectIcon Then
                RaiseEvent OpenDesignEvent(CType(o, BATCHJobCRObjectIcon))
            ElseIf ObjectDblClickOpensColumnLayout AndAlso TypeOf o Is DatabaseCRObjectIcon Then
                SelectCRObject(o, False)
                RaiseEvent OpenColumnLayout(CType(o, DatabaseCRObjectIcon))
            Else
                SelectCRObject(o, True)
                ShowPropertyForm(o)
            End If
        End Sub
#End Region

#Region "Connectors"
        ''' <summary>
        ''' Connects two steps. In an ETL job the line's kind follows the steps: into a join it is the join's input
        ''' (its first) or a reference (the others), out of a join an output, and from join to join a join file, whose
        ''' columns the first join hands on. A connector to itself or a second one between the same steps is refused.
        ''' ConnectorAttached is raised either way.
        ''' </summary>
        Public Function AddConnector(ByVal FromObject As CRObjectIcon, ByVal ToObject As CRObjectIcon) As Connections
            Dim key As String = FromObject.Tag & "2" & ToObject.Tag
            If FromObject Is ToObject OrElse ConnectionArray.ItemData(key) IsNot Nothing OrElse
               ConnectionArray.ItemData(ToObject.Tag & "2" & FromObject.Tag) IsNot Nothing Then
                RaiseEvent ConnectorAttached()
                Return Nothing
            End If
            Dim c As New Connections With {.FromCRObject = FromObject.Tag, .ToCRObject = ToObject.Tag, .ConnectionKey = key}
            If TypeOf FromObject Is JoinCRObjectIcon AndAlso TypeOf ToObject Is JoinCRObjectIcon Then
                c.IOType = cLine.cIOTypes.JoinFile
                FromObject.RemoveJoinFileStructure(ToObject.Tag)
                FromObject.JoinFileStructures.Add(New JoinFileStructure With {.JoinKey = ToObject.Tag, .Columns = FromObject.Columns})
            ElseIf TypeOf ToObject Is JoinCRObjectIcon Then
                c.IOType = If(HasInput(ToObject.Tag), cLine.cIOTypes.eReference, cLine.cIOTypes.eInput)
            Else
                c.IOType = cLine.cIOTypes.eOutput
            End If
            If TypeOf ToObject Is DataBeaconCRObjectIcon Then CType(ToObject, DataBeaconCRObjectIcon).IsStandAlone = False
            ConnectionArray.Add(c)
            DocumentChanged = True
            RaiseEvent ConnectorAttached()
            RaiseEvent Invalidate()
            Return c
        End Function

        Private Function HasInput(ByVal JoinTag As String) As Boolean
            For Each c As Connections In ConnectionArray
                If c.ToCRObject = JoinTag AndAlso c.IOType = cLine.cIOTypes.eInput Then Return True
            Next
            Return False
        End Function

        ''' <summary>Draws every connector between the centres of its steps onto g.</summary>
        Public Sub ReDrawConnectors(ByVal g As Graphics)
            Dim strategy As cLine.Strategies = If(JobType = JobTypes.SequenceJob, cLine.Strategies.SequenceJob, cLine.Strategies.ETLJobMappingIcons)
            For Each c As Connections In ConnectionArray
                Dim f As CRObjectIcon = CRObjectArray.ItemData(c.FromCRObject)
                Dim t As CRObjectIcon = CRObjectArray.ItemData(c.ToCRObject)
                If f Is Nothing OrElse t Is Nothing Then Continue For
                Dim fc As Point = Centre(f), tc As Point = Centre(t)
                c.SetEnds(fc.X, fc.Y, tc.X, tc.Y)
                c.Graphics = g
                c.DrawArrow(c.LastQuadrant, strategy)
            Next
        End Sub

        Private Function Centre(ByVal o As CRObjectIcon) As Point
            If o.Picture IsNot Nothing Then Return New Point(o.Picture.Left + o.Picture.Width \ 2, o.Picture.Top + o.Picture.Height \ 2)
            Return New Point(o.Left + 40, o.Top + 28)
        End Function
#End Region

#Region "Sticky notes"
        ''' <summary>Adds a note where it was dropped; its text is edited in place.</summary>
        Public Sub AddStickyNote(ByVal DragType As String, ByVal X As Integer, ByVal Y As Integer)
            Dim pt As New Point(X, Y)
            If m_Container IsNot Nothing Then pt = m_Container.PointToClient(pt)
            Dim n As New StickyNote With {.Left = Snap(pt.X), .Top = Snap(pt.Y)}
            StickyNotes.Add(n)
            ShowStickyNote(n)
            DocumentChanged = True
        End Sub

        Private Sub ShowStickyNote(ByVal n As StickyNote)
            If m_Container Is Nothing Then Exit Sub
            Dim box As New TextBox With {.Multiline = True, .BackColor = Color.LightYellow, .Text = n.Text,
                .Bounds = New Rectangle(n.Left, n.Top, n.Width, n.Height)}
            AddHandler box.TextChanged, Sub()
                                            n.Text = box.Text
                                            DocumentChanged = True
                                        End Sub
            m_Container.Controls.Add(box)
        End Sub
#End Region

    End Class

    ''' <summary>A note on the canvas.</summary>
    Public Class StickyNote
        Public Property Text() As String = ""
        Public Property Left() As Integer
        Public Property Top() As Integer
        Public Property Width() As Integer = 160
        Public Property Height() As Integer = 80
    End Class

End Namespace
