' Keeps a dataset design as query icons on a designer panel, the joins drawn between them, runtime
' parameters and list-of-values queries, and moves that state into and out of a serializable
' xmlDatasetDesignDocument. After binary deserialization only xmlDatasetDesign is restored.
' InitializeSerializedMembers must then rebuild the live collections and fields from it, and
' SetExternalMembers must re-attach the panel, image lists and event handlers. Before saving,
' SyncronizeSerializedMembers copies the live state back. At design time AddObjectIcon places
' snapped, non-overlapping query icons, DatasetQueryHitTest and AddConnector create joins, and the
' private handlers react to each query's delete, select, double-click and execute events.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DevExpress.XtraBars.BarMdiChildrenListItem
Imports NorteVo.bsMsgBox
Imports CyroVia.CustomControls
Imports NorteVo
Imports System.Xml.Serialization
Imports QueryDesigner.QueryDesignObjects

Namespace Documents
    ''' <summary>
    ''' Implements ISerializable so that only the xmlDatasetDesign member is written and read; every
    ''' other field is rebuilt from it by InitializeSerializedMembers.
    ''' </summary>
    <Serializable()> Public Class DatasetDocument
        Implements System.Runtime.Serialization.ISerializable
        'Private Variables
        Private m_DatasetArray As DatasetQueryCollection
        ''' <summary>
        ''' Joins between queries; each one names its two ends by query alias and is stored under
        ''' its ConnectionKey.
        ''' </summary>
        Private m_ConnectionArray As JoinObjects
        Private m_Parameters As BSParametersCollection
        Private m_LOVQueries As QueryDocuments
        Private m_LocalLOVQueries As DatasetQueryCollection
        ''' <summary>
        ''' Counter that AddObjectIcon increments before appending it to a new query's Tag, so tags
        ''' made in one document do not repeat; it is saved and restored with the design.
        ''' </summary>
        Private DatasetKeyIndex As Long = 0
        Private m_FileName As String
        Private m_DesignName As String
        ''' <summary>
        ''' Starts as SmallIcons; it is carried through the xml design, while ResizeIcons sets icon
        ''' size on each query directly.
        ''' </summary>
        Private m_SmallLargeIconFlag As DatasetDocument.IconSize
        ''' <summary>
        ''' Snap grid in pixels; AddObjectIcon uses it to round drop points, and SaveSnapshot uses
        ''' it for the grid spacing.
        ''' </summary>
        Private m_GridSize As Integer
        Private m_LineButtonStatus As Boolean
        Private m_ServerWaitTime As Integer                               'Timeout value used for Job Engine

        'Public variables
        <XmlIgnore()> Public BufferGraphics As Graphics
        ''' <summary>
        ''' Last snapshot produced by SaveSnapshot; BufferGraphics draws into the bitmap that
        ''' replaces it.
        ''' </summary>
        <XmlIgnore()> Public BufferBitmap As Bitmap
        ''' <summary>
        ''' Set True by the constructors, AddObjectIcon, AddConnector and the delete handler to mark
        ''' unsaved changes.
        ''' </summary>
        <XmlIgnore()> Public m_DocChanged As Boolean

        'Special Objects (Changed to compile in Ent1)
        Private m_Container As DesignerPanel
        <XmlIgnore()> Private m_InRename As Boolean

        ' Conversion and backward compatibility members
        Public xmlDatasetDesign As xmlDatasetDesignDocument  ' serializable version of design

        'Declare BSO query types (used to control number of columns mapped to the BSO key fields)
        Public Enum ValtaTecOfficeQueryTypes
            NotApplicable = 0
            QuickQuery = 1
            Dataset = 2
        End Enum

        ''' <summary>
        ''' Integer values 0 and 1 are what the xml design stores for the icon flag.
        ''' </summary>
        Public Enum IconSize
            LargeIcons = 0
            SmallIcons = 1
        End Enum

        ' New 6/6/05
        Private m_ValtaTecOfficeQueryType As ValtaTecOfficeQueryTypes
        Private m_Id As Integer
        Private m_BuildPivotTable As Boolean
        Private m_RunViaZENTAVIO As Boolean
        Private m_Description As String
        Private m_DownloadZENTAVIOLog As Boolean

        ''' <summary>
        ''' Builds an empty design bound to a panel, with fresh collections, a 6-pixel grid and the
        ''' document marked changed; m_DesignName is not assigned here, so it stays Nothing.
        ''' </summary>
        Public Sub New(ByVal sFileName As String, ByRef pContainer As DesignerPanel)

            'Populate private members
            m_FileName = sFileName
            m_Container = pContainer
            m_SmallLargeIconFlag = IconSize.SmallIcons
            ' A brand new design counts as unsaved until it is written out.
            m_DocChanged = True
            m_InRename = False
            m_GridSize = 6

            'Initialize arrays
            m_DatasetArray = New DatasetQueryCollection
            m_ConnectionArray = New JoinObjects
            m_Parameters = New BSParametersCollection
            m_LOVQueries = New QueryDocuments
            m_LocalLOVQueries = New DatasetQueryCollection

            ' 6/6/05
            m_ValtaTecOfficeQueryType = ValtaTecOfficeQueryTypes.NotApplicable
            m_Id = -1
            m_BuildPivotTable = True
            m_RunViaZENTAVIO = True
            m_Description = ""
            m_DownloadZENTAVIOLog = True

            ' A fresh serializable copy exists from the start, so SyncronizeSerializedMembers can
            ' write into it without a Nothing check.
            xmlDatasetDesign = New xmlDatasetDesignDocument

        End Sub

        ''' <summary>
        ''' Same defaults as the panel constructor, but with no panel and an empty design name;
        ''' SetExternalMembers must supply the panel before any method that draws or invalidates.
        ''' </summary>
        Public Sub New()

            'Populate private members
            m_FileName = ""
            m_Container = Nothing
            m_SmallLargeIconFlag = IconSize.SmallIcons
            m_DesignName = ""
            m_DocChanged = True
            m_InRename = False
            m_GridSize = 6

            'Initialize arrays
            m_DatasetArray = New DatasetQueryCollection
            m_ConnectionArray = New JoinObjects
            m_Parameters = New BSParametersCollection
            m_LOVQueries = New QueryDocuments
            m_LocalLOVQueries = New DatasetQueryCollection

            ' 6/6/05
            m_ValtaTecOfficeQueryType = ValtaTecOfficeQueryTypes.NotApplicable
            m_Id = -1
            m_BuildPivotTable = True
            m_RunViaZENTAVIO = True
            m_Description = ""
            m_DownloadZENTAVIOLog = True

            xmlDatasetDesign = New xmlDatasetDesignDocument

        End Sub

        ''' <summary>
        ''' Deserialization constructor: restores only xmlDatasetDesign, leaving the collections
        ''' Nothing until InitializeSerializedMembers fills them.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            Try
                xmlDatasetDesign = DirectCast(info.GetValue("xmlDatasetDesign", GetType(xmlDatasetDesignDocument)), xmlDatasetDesignDocument)
            Catch ex As Exception
                ' A stream without a readable design leaves xmlDatasetDesign Nothing;
                ' InitializeSerializedMembers reads it without a check, so callers must test it
                ' before that call.
                xmlDatasetDesign = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Writes only the xml design, so SyncronizeSerializedMembers must run first or the stream
        ''' holds stale data.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            info.AddValue("xmlDatasetDesign", xmlDatasetDesign)
        End Sub

        ''' <summary>
        ''' Re-binds the document to a live panel and image lists after loading. Each query gets its
        ''' external members and is re-added to the panel under its own Tag, and this document's
        ''' handlers are attached; calling it twice would attach each handler twice and make events
        ''' fire twice.
        ''' </summary>
        Public Sub SetExternalMembers(ByRef pContainer As DesignerPanel, ByVal LargeImageList As ImageList, ByVal SmallImageList As ImageList)

            'Declare objects
            Dim QueryPtr As DatasetQuery

            'Populate needed members
            m_Container = pContainer

            'Set external members for each query
            Try
                ' Any exception stops the loop, so queries after the failing one stay unattached;
                ' the message box shows the inner exception's text too when there is one.
                For Each QueryPtr In m_DatasetArray
                    If TypeOf QueryPtr Is DatasetQuery Then
                        QueryPtr.SetExternalMembers(Me, m_Container, LargeImageList, SmallImageList)
                        QueryPtr.AddToParent(QueryPtr.Tag)

                        ' F4 is routed to the double-click handler, so both raise
                        ' DataSetQueryDblClicked.
                        AddHandler QueryPtr.DatasetQueryDeleted, AddressOf Me.DatasetQueryDeletedEvent
                        AddHandler QueryPtr.DatasetQueryMouseDown, AddressOf Me.DatasetQueryMouseDown
                        AddHandler QueryPtr.RepaintObjects, AddressOf Me.FireRepaintObjectsEvent
                        AddHandler QueryPtr.DatasetQueryDblClick, AddressOf Me.DatasetQueryDblClick
                        AddHandler QueryPtr.DatasetQueryF4, AddressOf Me.DatasetQueryDblClick
                        AddHandler QueryPtr.DatasetQueryExecute, AddressOf Me.DatasetQueryExecute
                    End If
                Next
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message & If(ex.InnerException Is Nothing, "", vbNewLine & ex.InnerException.Message), bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            Finally
                ' Runs even after an error, so the panel repaints whatever queries did attach.
                m_Container.Invalidate()
            End Try
        End Sub

        ''' <summary>
        ''' Second step after deserialization: creates any collection still Nothing, appends every
        ''' item from xmlDatasetDesign, copies the scalar settings, then lets each query and join
        ''' rebuild its own serialized members. Items are appended rather than replaced, so a second
        ''' call would duplicate every query, join and parameter.
        ''' </summary>
        Public Sub InitializeSerializedMembers()

            'Initialize arrays
            If IsNothing(m_DatasetArray) Then
                m_DatasetArray = New DatasetQueryCollection
            End If
            If IsNothing(m_ConnectionArray) Then
                m_ConnectionArray = New JoinObjects
            End If
            If IsNothing(m_Parameters) Then
                m_Parameters = New BSParametersCollection
            End If
            If IsNothing(m_LOVQueries) Then
                m_LOVQueries = New QueryDocuments
            End If
            If IsNothing(m_LocalLOVQueries) Then
                m_LocalLOVQueries = New DatasetQueryCollection
            End If

            ' Retrieve the serializable objects and load
            Dim ds As DatasetQuery
            ' Only DatasetQuery instances are taken; any other item in the stored array is
            ' dropped.
            For Each ds In xmlDatasetDesign.DatasetArray
                If TypeOf ds Is DatasetQuery Then
                    m_DatasetArray.Add(ds)
                End If
            Next

            Dim jo As JoinObject
            For Each jo In xmlDatasetDesign.ConnectionArray
                m_ConnectionArray.Add(jo)
            Next

            Dim lp As BSParameter
            For Each lp In xmlDatasetDesign.Parameters
                m_Parameters.Add(lp)
            Next

            Dim lo As QueryDocument
            For Each lo In xmlDatasetDesign.LOVQueries
                m_LOVQueries.Add(lo)
            Next

            Dim lo2 As DatasetQuery
            For Each lo2 In xmlDatasetDesign.LocalLOVQueries
                m_LocalLOVQueries.Add(lo2)
            Next

            ' Settings are copied back one by one, so a field added to the document must also be
            ' added here and in SyncronizeSerializedMembers, or it will not survive a save and
            ' load.
            DatasetKeyIndex = xmlDatasetDesign.DatasetKeyIndex
            m_FileName = xmlDatasetDesign.m_FileName
            m_DesignName = xmlDatasetDesign.m_DesignName
            m_SmallLargeIconFlag = xmlDatasetDesign.m_SmallLargeIconFlag
            m_GridSize = xmlDatasetDesign.m_GridSize
            m_LineButtonStatus = xmlDatasetDesign.m_LineButtonStatus

            ' 6/6/05
            m_ValtaTecOfficeQueryType = xmlDatasetDesign.m_ValtaTecOfficeQueryType
            m_Id = xmlDatasetDesign.m_Id
            m_BuildPivotTable = xmlDatasetDesign.m_BuildPivotTable
            m_RunViaZENTAVIO = xmlDatasetDesign.m_RunViaZENTAVIO
            m_Description = xmlDatasetDesign.m_Description
            m_DownloadZENTAVIOLog = xmlDatasetDesign.m_DownloadZENTAVIOLog

            ' Complete the initialization
            For Each ds In m_DatasetArray
                ' Each query is pointed back at this document and its query document at the query,
                ' restoring the parent links that the serialized form does not hold.
                If Not ds Is Nothing Then
                    If TypeOf ds Is DatasetQuery Then
                        ds.InitializeSerializedMembers()
                        ds.ParentDocument = Me
                        If Not ds.QueryDoc Is Nothing Then ds.QueryDoc.ParentDocument = ds
                    End If
                End If
            Next

            For Each ds In m_LocalLOVQueries
                If Not ds Is Nothing Then
                    If TypeOf ds Is DatasetQuery Then
                        ds.InitializeSerializedMembers()
                        ds.ParentDocument = Me
                        If Not ds.QueryDoc Is Nothing Then ds.QueryDoc.ParentDocument = ds
                    End If
                End If
            Next

            ' Joins are restored last, after every query is complete.
            For Each jo In m_ConnectionArray
                jo.InitializeSerializedMembers()
            Next
        End Sub

        ''' <summary>
        ''' Mirror of InitializeSerializedMembers, run before saving: each query and join first
        ''' flushes its own state, then this document's collections and settings are written into
        ''' xmlDatasetDesign.
        ''' </summary>
        Public Sub SyncronizeSerializedMembers()

            Dim ds As DatasetQuery
            For Each ds In m_DatasetArray
                If TypeOf ds Is DatasetQuery Then
                    ds.SyncronizeSerializedMembers()
                End If
            Next

            For Each ds In m_LocalLOVQueries
                If TypeOf ds Is DatasetQuery Then
                    ds.SyncronizeSerializedMembers()
                End If
            Next

            Dim jo As JoinObject
            For Each jo In m_ConnectionArray
                jo.SyncronizeSerializedMembers()
            Next

            ' Set the xml white copy
            xmlDatasetDesign.DatasetArray = m_DatasetArray
            ' These are reference assignments, so the xml design shares the live collections and
            ' later edits show through without another sync; scalar settings are copied and do go
            ' stale.
            xmlDatasetDesign.ConnectionArray = m_ConnectionArray
            xmlDatasetDesign.Parameters = m_Parameters
            xmlDatasetDesign.LOVQueries = m_LOVQueries
            xmlDatasetDesign.LocalLOVQueries = m_LocalLOVQueries
            xmlDatasetDesign.DatasetKeyIndex = DatasetKeyIndex
            xmlDatasetDesign.m_FileName = m_FileName
            xmlDatasetDesign.m_DesignName = m_DesignName
            xmlDatasetDesign.m_SmallLargeIconFlag = m_SmallLargeIconFlag
            xmlDatasetDesign.m_GridSize = m_GridSize
            xmlDatasetDesign.m_LineButtonStatus = m_LineButtonStatus

            ' 6/6/05
            xmlDatasetDesign.m_ValtaTecOfficeQueryType = m_ValtaTecOfficeQueryType
            xmlDatasetDesign.m_Id = m_Id
            xmlDatasetDesign.m_BuildPivotTable = m_BuildPivotTable
            xmlDatasetDesign.m_RunViaZENTAVIO = m_RunViaZENTAVIO
            xmlDatasetDesign.m_Description = m_Description
            xmlDatasetDesign.m_DownloadZENTAVIOLog = m_DownloadZENTAVIOLog
        End Sub

        'Methods
        Public Function GetNumberOfLocalDataSources() As Integer

            ' Counts queries of any type other than World; together with
            ' GetNumberOfServerDataSources the two counts add up to the whole array, e.g. 3 local
            ' and 2 World queries give 3 here and 2 there.
            Dim count As Integer
            Dim tadq As DatasetQuery

            'Get number of locally avaiable data sources
            tadq = Nothing
            count = 0

            If Not m_DatasetArray Is Nothing Then
                For Each tadq In m_DatasetArray
                    If Not tadq.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World Then count = count + 1
                Next
            End If
            Return count
        End Function

        ''' <summary>
        ''' Counts only World-type queries, the ones this file treats as server sources with no
        ''' query document.
        ''' </summary>
        Public Function GetNumberOfServerDataSources() As Integer

            Dim count As Integer
            Dim tadq As DatasetQuery

            'Get number of server data sources
            tadq = Nothing
            count = 0

            If Not m_DatasetArray Is Nothing Then
                For Each tadq In m_DatasetArray
                    If tadq.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World Then count = count + 1
                Next
            End If
            Return count
        End Function

        ''' <summary>
        ''' Tries jo1, jo2 and so on and returns the first alias that no join other than jo uses.
        ''' For example, with jo1 and jo2 already taken, index 1 matches jo1, index 2 matches jo2,
        ''' and index 3 matches nothing, giving "jo3". Str puts a leading space before positive
        ''' numbers, so Trim is needed to get "jo3" rather than "jo 3".
        ''' </summary>
        Public Function GetNextConnectionAlias(ByVal jo As JoinObject) As String
            'Returns the next alias to be used for a given join within the dataset

            Dim sAlias As String
            Dim bNotUnique As Boolean
            Dim lIdx As Int16
            Dim Connection As JoinObject

            ' Initialize
            sAlias = "jo"
            bNotUnique = True
            lIdx = 1
            ' With no join in the array but the one given, jo1 is returned without scanning.
            If m_ConnectionArray Is Nothing Then Return "jo1"
            If m_ConnectionArray.Count = 0 OrElse (m_ConnectionArray.Count = 1 AndAlso m_ConnectionArray.IndexOf(jo) = 0) Then Return "jo1"

            ' Loop while not unique
            While bNotUnique

                ' The flag is reset for each join compared, but a match exits at once, so it ends
                ' False only when no join other than jo uses this alias.
                For Each Connection In m_ConnectionArray
                    If Not Connection Is jo Then
                        If Connection.Alias = "jo" & Str(lIdx).Trim Then
                            bNotUnique = True
                            Exit For
                        Else
                            bNotUnique = False
                        End If
                    End If
                Next

                ' A taken alias moves on to the next number; a free one is kept, which also ends
                ' the While loop.
                If bNotUnique Then
                    lIdx = lIdx + 1
                Else
                    sAlias = "jo" & Str(lIdx).Trim
                End If
            End While

            'Return alias
            GetNextConnectionAlias = sAlias

        End Function

#Region "Events"

        ''' <summary>
        ''' ConnectorAttached is raised on every AddConnector attempt, joined or not; Invalidate
        ''' follows a query deletion; RefreshProperties carries the selected object to the property
        ''' editor.
        ''' </summary>
        Event ConnectorAttached()
        Event Invalidate()
        Public Event RepaintObjects()
        Event RefreshProperties(ByVal obj As Object, ByVal ShowIfDown As Boolean, ByVal Name As String)
        Event DataSetQueryDblClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Event DataSetQueryExecuteEvent(ByVal obj As DatasetQuery, ByVal originator As Object)

#End Region 'Events

#Region "Public subs"

        ''' <summary>
        ''' Attached to each query's RepaintObjects, so a repaint request from any query is passed
        ''' on to whoever listens to this document.
        ''' </summary>
        Public Sub FireRepaintObjectsEvent()
            'To repaint objects
            RaiseEvent RepaintObjects()
        End Sub

        ''' <summary>
        ''' Moves the whole layout right or down when any query label sits at a negative X or Y. The
        ''' most negative coordinate sets lAmount, and each query is then moved by lAmount plus its
        ''' own width or height; e.g. a deepest X of -20 with a 50-pixel-wide label asks for a move
        ''' of 70. Exceptions are ignored, leaving whatever moves already ran.
        ''' </summary>
        Public Sub VerifyJobDesignIntegrity()
            'This method verifies JM Design integrity

            Dim connection As JoinObject
            Dim Query As DatasetQuery = Nothing
            Dim lOffset As Int64
            Dim lHit As Boolean
            Dim lAmount As Integer

            'Initialize
            lHit = False
            lAmount = 0

            Try
                'Check for x out of bounds 
                For Each Query In m_DatasetArray
                    ' Only the most negative X counts, so a single shift fixes every out-of-range
                    ' label at once.
                    If Query.a.Location.X < 0 Then
                        lHit = True
                        lOffset = Math.Abs(Query.a.Location.X)
                        If lOffset > lAmount Then lAmount = lOffset
                    End If
                Next

                'Out of bounds x detected, fix.
                If lHit Then
                    For Each Query In m_DatasetArray
                        Query.MoveObjectRight(lAmount + Query.a.Width)
                    Next
                    For Each connection In m_ConnectionArray
                        connection.MoveObjectRight(lAmount + Query.a.Width)
                    Next
                End If

                'Check for y out of bounds 
                lHit = False
                lAmount = 0
                lOffset = 0
                For Each Query In m_DatasetArray
                    If Query.a.Location.Y < 0 Then
                        lHit = True
                        lOffset = Math.Abs(Query.a.Location.Y)
                        If lOffset > lAmount Then lAmount = lOffset
                    End If
                Next

                'Out of bounds y detected, fix.
                If lHit Then
                    For Each Query In m_DatasetArray
                        Query.MoveObjectDown(lAmount + Query.a.Height)
                    Next
                    For Each connection In m_ConnectionArray
                        connection.MoveObjectDown(lAmount + Query.a.Height)
                    Next
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Returns the parameters to run with: the dialog's result when the user should see it, the
        ''' stored collection when not, and Nothing when there are no parameters, the collection is
        ''' empty, the user cancels or an error occurs. CancelClicked is True only on cancel, so
        ''' callers can tell a cancel apart from having no parameters.
        ''' </summary>
        Public Function GetRuntimeParameters(ByVal Scope As Globals.Scopes, ByVal WebServiceURL As String, ByVal RunAsUserId As Integer, ByVal RunAsUserName As String, ByRef CancelClicked As Boolean) As BSParametersCollection
            'Method to gather runtime parameters
            Dim ReturnParameters As BSParametersCollection = Nothing
            Dim f As BSParametersMgmtForm = Nothing

            Try
                'Initialize
                CancelClicked = False

                'Do we have parameters
                If Not m_Parameters Is Nothing Then
                    ' An empty collection skips the dialog and also returns Nothing, the same as
                    ' having no collection.
                    If m_Parameters.Count > 0 Then

                        'Check if we should show the parameter collect dialog
                        Try
                            'Does user want to see the parameters dialog?
                            If Globals.ShowParametersDialog(Me.m_Parameters) Then
                                'Open the dialog
                                If Scope = Globals.Scopes.Local Then
                                    f = New BSParametersMgmtForm(Me.m_Parameters, BSParametersMgmtForm.Modes.Runtime, Me, Globals.Scopes.Local)
                                Else
                                    ' Non-local scope builds the dialog for the web service,
                                    ' passing the run-as user and an empty Hashtable.
                                    f = New BSParametersMgmtForm(Me.m_Parameters, BSParametersMgmtForm.Modes.Runtime, Me, WebServiceURL, New Hashtable(), RunAsUserId, RunAsUserName)
                                End If
                                f.ShowDialog()
                                Application.DoEvents()
                                ' Status set means the dialog was confirmed; its Parameters, not
                                ' m_Parameters, are returned.
                                If f.Status Then
                                    ReturnParameters = f.Parameters
                                Else
                                    CancelClicked = True
                                    ReturnParameters = Nothing
                                End If
                            Else
                                ' With the dialog suppressed the stored collection itself is
                                ' returned, not a copy, so a caller changing values changes the
                                ' design.
                                ReturnParameters = Me.m_Parameters
                            End If
                        Catch ex As Exception
                            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
                        Finally
                            f = Nothing
                            Application.DoEvents()
                        End Try

                    End If
                End If
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
            End Try

            'Return the runtime parameters, if any
            Return ReturnParameters
        End Function

#End Region 'Public subs

#Region "Public properties"

        ''' <summary>
        ''' All properties are XmlIgnore because their state travels through xmlDatasetDesign
        ''' instead.
        ''' </summary>
        <Browsable(False)> _
        <XmlIgnore()> _
        Property InRename() As Boolean
            Get
                Return m_InRename
            End Get
            Set(ByVal Value As Boolean)
                m_InRename = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property DocumentChanged() As Boolean
            Get
                Return m_DocChanged
            End Get
            Set(ByVal Value As Boolean)
                m_DocChanged = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property DatasetArray() As DatasetQueryCollection
            Get
                Return m_DatasetArray
            End Get
            Set(ByVal Value As DatasetQueryCollection)
                m_DatasetArray = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property ConnectionArray() As JoinObjects
            Get
                Return m_ConnectionArray
            End Get
            Set(ByVal Value As JoinObjects)
                m_ConnectionArray = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property Parameters() As BSParametersCollection
            Get
                Return m_Parameters
            End Get
            Set(ByVal Value As BSParametersCollection)
                m_Parameters = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property LOVQueries() As QueryDocuments
            Get
                ' Created on first read, so callers never get Nothing even for designs saved
                ' without list-of-values queries.
                If m_LOVQueries Is Nothing Then
                    m_LOVQueries = New QueryDocuments
                End If
                Return m_LOVQueries
            End Get
            Set(ByVal Value As QueryDocuments)
                m_LOVQueries = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property LocalLOVQueries() As DatasetQueryCollection
            Get
                If m_LocalLOVQueries Is Nothing Then
                    m_LocalLOVQueries = New DatasetQueryCollection
                End If
                Return m_LocalLOVQueries
            End Get
            Set(ByVal Value As DatasetQueryCollection)
                m_LocalLOVQueries = Value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the tag counter; lowering it can let AddObjectIcon build tags that are already
        ''' in use.
        ''' </summary>
        <Browsable(False)> _
        <XmlIgnore()> _
        Property DatasetKeyIndexNumber() As Long
            Get
                Return DatasetKeyIndex
            End Get
            Set(ByVal Value As Long)
                DatasetKeyIndex = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property Filename() As String
            Get
                Return m_FileName
            End Get
            Set(ByVal Value As String)
                m_FileName = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property DesignName() As String
            Get
                Return m_DesignName
            End Get
            Set(ByVal Value As String)
                m_DesignName = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting the grid also pushes the value to each query, so icons and the document snap
        ''' alike.
        ''' </summary>
        <Browsable(False)> _
        <XmlIgnore()> _
        Property GridSize() As Integer
            Get
                Return m_GridSize
            End Get
            Set(ByVal Value As Integer)
                m_GridSize = Value

                'Iterate through all objects and update grid size
                Dim DatasetPtr As DatasetQuery
                For Each DatasetPtr In m_DatasetArray
                    DatasetPtr.GridSize = Value
                Next

            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Property LineButtonStatus() As Boolean
            Get
                Return m_LineButtonStatus
            End Get
            Set(ByVal Value As Boolean)
                m_LineButtonStatus = Value
                'Iterate through all objects and update line button status
                Dim DatasetPtr As DatasetQuery
                For Each DatasetPtr In m_DatasetArray
                    DatasetPtr.LineButtonStatus = Value
                Next
            End Set
        End Property

#Region "6/6/05 - New properties"

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property ValtaTecOfficeQueryType() As ValtaTecOfficeQueryTypes
            Get
                Return Me.m_ValtaTecOfficeQueryType
            End Get
            Set(ByVal Value As ValtaTecOfficeQueryTypes)
                Me.m_ValtaTecOfficeQueryType = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property Id() As Integer
            Get
                Return Me.m_Id
            End Get
            Set(ByVal Value As Integer)
                Me.m_Id = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property BuildPivotTable() As Boolean
            Get
                Return m_BuildPivotTable
            End Get
            Set(ByVal Value As Boolean)
                Me.m_BuildPivotTable = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property RunViaZENTAVIO() As Boolean
            Get
                Return m_RunViaZENTAVIO
            End Get
            Set(ByVal Value As Boolean)
                Me.m_RunViaZENTAVIO = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                Me.m_Description = Value
            End Set
        End Property

        <Browsable(False)> _
        <XmlIgnore()> _
        Public Property DownloadZENTAVIOLog() As Boolean
            Get
                Return Me.m_DownloadZENTAVIOLog
            End Get
            Set(ByVal Value As Boolean)
                Me.m_DownloadZENTAVIOLog = Value
            End Set
        End Property

#End Region

#End Region 'Public properties

#Region "Public functions"

        Sub ShowProperties(ByVal ShowIfDown As Boolean, ByRef SelectedObject As Object, ByVal TheCaption As String, ByVal x As Integer, ByVal y As Integer)
            'Sub to show property editor window

            'Send the name and value of the object selected to the property editor...raise the event
            RaiseEvent RefreshProperties(SelectedObject, ShowIfDown, TheCaption)
        End Sub

        Sub AddPrebuiltObjectToArray(ByVal obj As Object)
            'Sub used to add a pre-built object to an array (beginning in V2.3)
            m_DatasetArray.Add(obj)

        End Sub

        ''' <summary>
        ''' Creates a query of the given type at a screen point, wires this document's handlers to
        ''' it, snaps it to the grid, nudges it off any query at the same spot, gives it a unique
        ''' Tag and, unless it is World type, a local query document. It is then added, every other
        ''' query is deselected and the document is marked changed. tbIconSize False means large
        ''' icons and True means small.
        ''' </summary>
        Public Function AddObjectIcon(ByVal LargeImages As ImageList, ByVal SmallImages As ImageList, ByVal tbIconSize As Boolean, ByVal DragType As String, ByVal pX As Integer, ByVal pY As Integer, ByVal QueryType As DatasetQuery.DatasetQueryTypes) As DatasetQuery
            'Method to add an object
            Dim pt As New System.Drawing.Point
            Dim pt2 As New System.Drawing.Point
            Dim ds As DatasetQuery
            Dim nX As Integer
            Dim nY As Integer
            Dim loop1 As Integer
            Dim nextDSQuery As DatasetQuery

            'Create the new dataset query
            nextDSQuery = New DatasetQuery(Me, m_Container, QueryType)
            AddHandler nextDSQuery.DatasetQueryDeleted, AddressOf Me.DatasetQueryDeletedEvent
            AddHandler nextDSQuery.DatasetQueryMouseDown, AddressOf Me.DatasetQueryMouseDown
            AddHandler nextDSQuery.RepaintObjects, AddressOf Me.FireRepaintObjectsEvent
            AddHandler nextDSQuery.DatasetQueryDblClick, AddressOf Me.DatasetQueryDblClick
            AddHandler nextDSQuery.DatasetQueryF4, AddressOf Me.DatasetQueryDblClick
            AddHandler nextDSQuery.DatasetQueryExecute, AddressOf Me.DatasetQueryExecute

            nextDSQuery.LargeIconImages = LargeImages
            nextDSQuery.SmallIconImages = SmallImages

            'Increment index number
            DatasetKeyIndex = DatasetKeyIndex + 1

            'Set icon size
            If tbIconSize = False Then
                nextDSQuery.ViewIconSize = DatasetQuery.DatasetQuerySize.LargeIcons
            Else
                nextDSQuery.ViewIconSize = DatasetQuery.DatasetQuerySize.SmallIcons
            End If
            nextDSQuery.AddToParent(DragType)
            nextDSQuery.GridSize = m_GridSize

            'Find real point
            pt.X = pX
            pt.Y = pY
            pt2 = m_Container.PointToClient(pt)
            ' Rounds each client coordinate to the nearest grid line: with grid 6, X 17 has
            ' remainder 5, not below 3, so it becomes 18; X 14 has remainder 2, so it becomes 12.
            nX = pt2.X Mod m_GridSize
            If nX < (m_GridSize / 2) Then
                pt2.X = pt2.X - nX
            Else
                pt2.X = pt2.X + m_GridSize - nX
            End If
            nY = pt2.Y Mod m_GridSize
            If nY < (m_GridSize / 2) Then
                pt2.Y = pt2.Y - nY
            Else
                pt2.Y = pt2.Y + m_GridSize - nY
            End If
            nextDSQuery.Left = pt2.X
            nextDSQuery.Top = pt2.Y
            ' Eleven passes over the array, each moving the new icon 10 pixels right and down
            ' whenever an existing query has the same Left and Top, so a drop on a stack of icons
            ' still ends up on a free spot.
            For loop1 = 0 To 10
                For Each ds In m_DatasetArray
                    If ds.Left = nextDSQuery.Left And ds.Top = nextDSQuery.Top Then
                        nextDSQuery.Left = nextDSQuery.Left + 10
                        nextDSQuery.Top = nextDSQuery.Top + 10
                    End If
                Next
            Next
            ' Appends the freshly incremented counter to the Tag, e.g. an existing Tag "Q" and
            ' counter 4 give "Q4"; Trim also turns the Long into text.
            nextDSQuery.Tag = Trim(nextDSQuery.Tag) & Trim(DatasetKeyIndex)

            'Set document if not a world view as world views have no query structure
            If Not QueryType = DatasetQuery.DatasetQueryTypes.World Then
                ' World queries get no query document; later code checks QueryDoc for Nothing.
                nextDSQuery.QueryDoc = New QueryDocument(nextDSQuery)
                nextDSQuery.QueryDoc.SourceBindingLocale = QueryDocument.SourceLocale.Local
            End If

            'Add to dataset array
            m_DatasetArray.Add(nextDSQuery)
            ' Called directly so every other query drops its selector while the new one is
            ' unaffected.
            DatasetQueryMouseDown(nextDSQuery)

            ' mark document as having changed
            Me.m_DocChanged = True

            'Return pointer
            Return nextDSQuery
        End Function

        ''' <summary>
        ''' Returns the label of the query at Index as DatasetQueryCollection.Item numbers it.
        ''' </summary>
        Function GetDatasetQueryLabelPointer(ByVal Index As Integer) As Label
            'Return pointer to object
            GetDatasetQueryLabelPointer = m_DatasetArray.Item(Index).a
        End Function

        ''' <summary>
        ''' False selects large icons and True small ones, as in AddObjectIcon; with no queries
        ''' nothing is invalidated.
        ''' </summary>
        Sub ResizeIcons(ByVal tbLargeSmallPushed As Boolean)
            'Method to resize the icons on the screen either large or small
            Dim ds As DatasetQuery
            Dim NumberOfComplexScreens As Integer

            NumberOfComplexScreens = Me.DatasetArray.Count
            If NumberOfComplexScreens > 0 Then
                For Each ds In m_DatasetArray
                    If tbLargeSmallPushed = False Then
                        ds.ViewIconSize = DatasetQuery.DatasetQuerySize.LargeIcons
                    Else
                        ds.ViewIconSize = DatasetQuery.DatasetQuerySize.SmallIcons
                    End If
                Next
                'Done, invalidate
                m_Container.Invalidate()
            End If

        End Sub

        ''' <summary>
        ''' Redraws every join onto the given surface, finding each end's label through the aliases
        ''' stored in the join.
        ''' </summary>
        Public Sub ReDrawConnectors(ByVal g As Graphics)
            Dim jo As JoinObject

            'Ensure we have joins
            If m_ConnectionArray.Count < 1 Then Exit Sub

            'Redraw each connector
            For Each jo In m_ConnectionArray
                ' Each join keeps the last Graphics it was given, so it draws onto this surface
                ' rather than the one it was created with.
                jo.g = g
                jo.ShowERIndicators = False
                jo.ShowQueryJoinText = True
                jo.ConnectTheseLabels(True, m_DatasetArray.ItemByAlias(jo.FromTableAlias).a, _
                    m_DatasetArray.ItemByAlias(jo.ToTableAlias).a, cLine.Strategies.ForJob)
            Next

        End Sub

        ''' <summary>
        ''' Renders the panel's background colour, grid and joins into a new bitmap of the panel's
        ''' size, draws the previous snapshot, if any, over it at the origin, then stores the new
        ''' bitmap as BufferBitmap.
        ''' </summary>
        Public Sub SaveSnapshot()

            'Declare variables
            Dim bitmp As Bitmap
            Dim Buffer As New System.Drawing.Size
            Dim r As Rectangle

            With m_Container.Size
                ' Taking the panel's Graphics makes the bitmap match the screen's resolution.
                bitmp = New Bitmap(.Width, m_Container.Size.Height, m_Container.CreateGraphics)
            End With

            BufferGraphics = Graphics.FromImage(bitmp)
            BufferGraphics.Clear(m_Container.BackColor)
            Buffer.Height = m_GridSize
            Buffer.Width = m_GridSize
            r.Size = m_Container.Size
            ControlPaint.DrawGrid(BufferGraphics, r, Buffer, m_Container.BackColor)
            Me.ReDrawConnectors(BufferGraphics)
            If Not Me.BufferBitmap Is Nothing Then
                BufferGraphics.DrawImage(Me.BufferBitmap, 0, 0)
            End If
            BufferBitmap = bitmp
        End Sub

        ''' <summary>
        ''' Called when a drag from one query ends at X, Y. Each query label is turned into a
        ''' four-corner polygon and tested for the point; the last label that contains it becomes
        ''' the target, and a join is then made from FromObjectTag to that query.
        ''' </summary>
        Public Sub DatasetQueryHitTest(ByVal FromObjectTag As String, ByVal X As Int64, ByVal Y As Int64)
            'Subroutine to handle when a dataset query is just clicked on.

            'define variables and structures
            Dim ComplexScreensInView As Int32
            Dim pts(3) As Point
            Dim polyPath As New GraphicsPath
            Dim ds As DatasetQuery
            Dim ToObjectTag As String = ""
            Dim ComplexScreenLabel As Label

            'Check if we have any objects on the tablescreen
            ComplexScreensInView = m_DatasetArray.Count
            If ComplexScreensInView > 0 Then
                'We have some objects, lets find the one under the point
                For Each ds In m_DatasetArray
                    ComplexScreenLabel = ds.a
                    With pts(0)
                        .X = ComplexScreenLabel.Left
                        .Y = ComplexScreenLabel.Top
                    End With
                    With pts(1)
                        .X = ComplexScreenLabel.Left
                        .Y = ComplexScreenLabel.Top + ComplexScreenLabel.Height
                    End With
                    With pts(2)
                        .X = ComplexScreenLabel.Left + ComplexScreenLabel.Width
                        .Y = ComplexScreenLabel.Top + ComplexScreenLabel.Height
                    End With
                    With pts(3)
                        .X = ComplexScreenLabel.Left + ComplexScreenLabel.Width
                        .Y = ComplexScreenLabel.Top
                    End With
                    ' The path is reset after each test, so each label is tested on its own
                    ' rectangle and not on a union of all of them.
                    polyPath.AddPolygon(pts)
                    If polyPath.IsVisible(X, Y) = True Then
                        ToObjectTag = ds.Tag
                    End If
                    polyPath.Reset()
                Next
            End If
            polyPath.Dispose()

            'Was the mouse down over a second object?
            If ToObjectTag <> "" Then
                ' With no query under the point no join is made; a drop on the source itself
                ' reaches AddConnector, which sees the equal aliases and stops.
                AddConnector(m_DatasetArray.ItemData(FromObjectTag), m_DatasetArray.ItemData(ToObjectTag))
            End If

        End Sub

        ''' <summary>
        ''' Makes a blue, solid, left-outer join with an arrow from one query to another, gives it
        ''' the next free joN alias and draws it. ConnectorAttached is raised on every path,
        ''' including a self-join and a failed check, so a listener can always end connect mode.
        ''' </summary>
        Public Sub AddConnector(ByVal FromObject As DatasetQuery, ByVal ToObject As DatasetQuery)
            'Routine to define a connector between two objects

            Dim g As Graphics
            Dim connection As JoinObject
            ' A query joined to itself is refused before any Graphics object is made.
            If FromObject.Alias = ToObject.Alias Then RaiseEvent ConnectorAttached() : Exit Sub

            'Create new connection
            If m_Container Is Nothing Then g = Nothing Else g = m_Container.CreateGraphics()
            ' The join key is the two query tags joined by "2".
            Dim ConnectionKey As String = FromObject.Tag & "2" & ToObject.Tag

            'Validate the join connection (must be able to join the underlying fields)
            If Not ValidateConnection(FromObject, ToObject, ConnectionKey) Then
                RaiseEvent ConnectorAttached()
                Exit Sub
            End If

            ' Without a panel the join is built with no Graphics; ReDrawConnectors later supplies
            ' one.
            connection = New JoinObject(g)
            connection.ShowArrow = True
            connection.ShowGrabHandles = False
            ' New joins start as left outer joins with the join text shown and ER indicators
            ' hidden, the same display settings ReDrawConnectors sets each time.
            connection.JoinType = cLine.JoinTypes.LeftOuterJoin
            connection.PenColor = Color.Blue
            connection.PenDashStyle = DashStyle.Solid
            connection.PenWidth = 1
            connection.ShowERIndicators = False
            connection.ShowQueryJoinText = True
            connection.LineToIconOffset = 8
            connection.FromTableAlias = FromObject.Alias
            connection.ToTableAlias = ToObject.Alias
            connection.ConnectionKey = ConnectionKey
            ' Set only after the other properties, since GetNextConnectionAlias skips this join
            ' when looking for a free number.
            connection.Alias = GetNextConnectionAlias(connection)

            'Connect the lines
            connection.ConnectTheseLabels(True, FromObject.a, ToObject.a, cLine.Strategies.ForJob)

            'Add Connection to Objects
            m_ConnectionArray.Add(connection)

            'Raise Event
            RaiseEvent ConnectorAttached()

            ' indicate that document needs to be saved
            m_DocChanged = True
        End Sub

        Private Function ValidateConnection(ByVal FromObject As DatasetQuery, ByVal ToObject As DatasetQuery, ByVal ConnectionKey As String) As _
            Boolean
            Dim bValid As Boolean = True


            Return bValid
        End Function

        ''' <summary>
        ''' Keeps joins attached after a query is renamed by rewriting both ends that use the old
        ''' alias; joins refer to queries only by alias, so skipping this would leave
        ''' ReDrawConnectors unable to find the renamed query. Errors are ignored.
        ''' </summary>
        Public Sub AliasChange(ByVal OldValue As String, ByVal NewValue As String)
            'This Sub will handle global replace of Alias

            Dim connection As JoinObject

            Try
                'First, find any connections that this objects is attached to and replace both From and To
                For Each connection In m_ConnectionArray
                    If connection.FromTableAlias = OldValue Then connection.FromTableAlias = NewValue
                    If connection.ToTableAlias = OldValue Then connection.ToTableAlias = NewValue
                Next
            Catch ex As Exception
            Finally
                connection = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Wired to each query's execute event but does nothing, so executing a query in this
        ''' document has no effect.
        ''' </summary>
        Private Sub DatasetQueryExecute(ByVal obj As DatasetQuery, ByVal originator As Object)
            'This event can trapped to issue query manually or do specialized routines instead of
            'executing manually.  However, with this being a dataset, there is no manual execution. 
        End Sub

        ''' <summary>
        ''' Handles a query's own delete: first removes every join with either end on the query's
        ''' alias, then takes the query off the panel and out of the array, disposes it, marks the
        ''' document changed and raises Invalidate.
        ''' </summary>
        Private Sub DatasetQueryDeletedEvent(ByVal ObjectPtr As DatasetQuery)
            'Remove an object from the canvass

            ' Declare variables
            Dim connection As JoinObject
            Dim removalkey As String
            ' Keys are gathered first and removed in a second pass because changing the collection
            ' inside its For Each would break the enumeration.
            Dim removalindicies As New Microsoft.VisualBasic.Collection
            Dim ObjectKey As String = ObjectPtr.Tag
            Dim lThisConnectorRefersToAnObjectBeingRemoved As Boolean
            Dim pS, pT As String

            'Loop through connections and find any connects pointing to this object
            For Each connection In ConnectionArray
                pS = connection.FromTableAlias
                pT = connection.ToTableAlias

                removalkey = connection.ConnectionKey

                ' Match the join's ends by alias: a tag can stand inside another join's key.
                lThisConnectorRefersToAnObjectBeingRemoved = (pS = ObjectPtr.Alias Or pT = ObjectPtr.Alias)
                If lThisConnectorRefersToAnObjectBeingRemoved Then removalindicies.Add(removalkey)
            Next

            'Remove all indicies in the removal indicies collection
            If removalindicies.Count >= 1 Then
                Dim LoopCounter As Long
                For LoopCounter = 1 To removalindicies.Count
                    ' The VB Collection is 1-based, so the loop runs 1 to Count; each join is
                    ' removed by its ConnectionKey.
                    m_ConnectionArray.Remove(CStr(removalindicies.Item(LoopCounter)))
                Next
            End If
            removalindicies = Nothing

            'Get Object Pointer and remove
            If Not ObjectPtr Is Nothing Then ObjectPtr.RemoveFromParent()
            ' The query is removed by its position, looked up just before removal.
            m_DatasetArray.Remove(m_DatasetArray.IndexOf(ObjectPtr))
            ObjectPtr.Dispose()
            ObjectPtr = Nothing

            m_DocChanged = True

            'Invalidate area
            RaiseEvent Invalidate()

        End Sub

        ''' <summary>
        ''' Single selection: every query whose Tag differs from the sender's has its selector
        ''' turned off, and the sender is left as it is.
        ''' </summary>
        Private Sub DatasetQueryMouseDown(ByVal sender As Object)
            'Handle mouse down for a dataset query
            Dim ds As DatasetQuery
            For Each ds In m_DatasetArray
                ' Tags are compared rather than references, so the sender's Tag must be set and
                ' unique for this to leave only it selected.
                If ds.Tag <> CType(sender, DatasetQuery).Tag Then
                    ds.SetupDatasetQuerySelector(False)
                End If
            Next
        End Sub

#End Region 'Public functions

#Region "Private Sub"
        ''' <summary>
        ''' Passes a query's double-click or F4 on as DataSetQueryDblClicked with the original
        ''' sender and arguments.
        ''' </summary>
        Private Sub DatasetQueryDblClick(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Raise doubleclick
            RaiseEvent DataSetQueryDblClicked(sender, e)
        End Sub

#End Region 'Private Sub

    End Class
End Namespace
