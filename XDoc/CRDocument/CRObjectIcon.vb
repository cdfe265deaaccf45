Imports System.ComponentModel
Imports System.Xml.Serialization
Imports DrataRa.CRStructure

Namespace CRDocument

    ''' <summary>
    ''' One step of a job design: where it sits on the canvas, its name, alias and key (Tag), its kind (DragType,
    ''' DataType) and its column layout. Kinds with no class of their own (file and table sources, logic markers)
    ''' are plain CRObjectIcons. On the canvas an icon is a label with the kind's picture and the step's name.
    ''' </summary>
    <XmlInclude(GetType(RunSQLCRObjectIcon)), XmlInclude(GetType(ExecCRObjectIcon)), XmlInclude(GetType(MailCRObjectIcon)),
     XmlInclude(GetType(FTPCRObjectIcon)), XmlInclude(GetType(BatchCRObjectIcon)), XmlInclude(GetType(BATCHJobCRObjectIcon)),
     XmlInclude(GetType(DataBeaconCRObjectIcon)), XmlInclude(GetType(CommentCRObjectIcon)), XmlInclude(GetType(JoinCRObjectIcon)),
     XmlInclude(GetType(DatabaseCRObjectIcon)), XmlInclude(GetType(DBSwitchCRObjectIcon)), XmlInclude(GetType(DBSwitcherCRObjectIcon)),
     XmlInclude(GetType(ODPNETCRObjectIcon)), XmlInclude(GetType(WRLCRObjectIcon)), XmlInclude(GetType(TDFLSACRObjectIcon)),
     XmlInclude(GetType(TDMLSACRObjectIcon)), XmlInclude(GetType(TDSPCRObjectIcon)), XmlInclude(GetType(NZBULKSACRObjectIcon)),
     XmlInclude(GetType(NZSPCRObjectIcon)), XmlInclude(GetType(DB2SPCRObjectIcon))>
    Public Class CRObjectIcon

        ''' <summary>
        ''' The kind of a step as the job documentation tells them apart. The first names are the ones the
        ''' documentation lays out (table sources, switches, Exec, FTP, Batch, RetailLink; the file, bulk-load and
        ''' performance-book layouts have no step class here), the rest one per other kind.
        ''' </summary>
        Public Enum DataTypes
            BUILD_EXECUTABLE
            BUILD_PRECOMPILE
            FILE_EXPORT
            VIEW_ADMINISTER
            FILE_NEW
            FILE_OPEN
            SERVER_BACKUPREPORT
            VIEW_SAMPLEDATA
            SERVER_SERVERSTATISTICS
            JC_WATERMARK
            JC_WATERMARKRESPONSE
            JC_SHAREFUSION
            BUILD_SOURCECODE
            FILE_SAVE
            VIEW_TOOLBAR
            FILE_SAVEAS
            FILE_IMPORT
            VIEW_DESIGNER
            REFLECTION
            FILE_EXIT
            VIEW_PROPERTIES
            RUNSQL
            MAIL
            COMMENT
            XFORM
            BATCHJOB
            BEACON
            TERADATA
            NETEZZA
            DB2
            OTHER
        End Enum

        Private m_Left As Integer
        Private m_Top As Integer
        Private m_Name As String = ""
        Private m_Columns As New CRFileStructure
        Friend Document As XDocument
        Friend Picture As Label

        <Category("Design"), Description("Name of the step")>
        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = value
                If Picture IsNot Nothing Then Picture.Text = value
            End Set
        End Property

        <Category("Design"), Description("Short name the step's columns are known by in code")>
        Public Property [Alias]() As String = ""

        <Browsable(False)> Public Property Tag() As String = ""
        <Browsable(False)> Public Property DragType() As String = ""
        <Browsable(False)> Public Property DataType() As DataTypes = DataTypes.OTHER

        <Category("Design"), Description("Notes on the step")>
        Public Property Comments() As String = ""

        <Browsable(False)> Public Property Left() As Integer
            Get
                Return m_Left
            End Get
            Set(ByVal value As Integer)
                m_Left = value
                If Picture IsNot Nothing Then Picture.Left = value
            End Set
        End Property

        <Browsable(False)> Public Property Top() As Integer
            Get
                Return m_Top
            End Get
            Set(ByVal value As Integer)
                m_Top = value
                If Picture IsNot Nothing Then Picture.Top = value
            End Set
        End Property

        <Browsable(False), XmlIgnore()> Public Property IsSelected() As Boolean

        ''' <summary>The step's columns (its layout on a source or target, its mapping code on a join's output).</summary>
        <Browsable(False), XmlIgnore()> Public Property ColumnLayout() As CRFileStructure
            Get
                Return m_Columns
            End Get
            Set(ByVal value As CRFileStructure)
                m_Columns = If(value, New CRFileStructure)
            End Set
        End Property

        ''' <summary>The column layout as the design file holds it.</summary>
        <Browsable(False)> Public Property Columns() As FileStructure()
            Get
                Dim a(m_Columns.Count - 1) As FileStructure
                CType(m_Columns, ICollection).CopyTo(a, 0)
                Return a
            End Get
            Set(ByVal value As FileStructure())
                m_Columns = New CRFileStructure
                If value IsNot Nothing Then
                    For Each f As FileStructure In value
                        m_Columns.Add(f)
                    Next
                End If
            End Set
        End Property

        ''' <summary>Column layouts this join hands to the joins it feeds, by the fed join's key.</summary>
        <Browsable(False)> Public Property JoinFileStructures() As New List(Of JoinFileStructure)

        ''' <summary>True where the step runs its own SQL before or after its rows are moved.</summary>
        <Browsable(False), XmlIgnore()> Public Overridable ReadOnly Property DMLExists() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>True where the step is set to run after the job's data moves (or when it finishes).</summary>
        Friend Overridable ReadOnly Property RunsAfter() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Marks the step selected or not; the canvas frames the selected step.</summary>
        Public Sub SetupCRObjectSelector(ByVal Selected As Boolean)
            IsSelected = Selected
            If Picture IsNot Nothing Then Picture.BorderStyle = If(Selected, BorderStyle.FixedSingle, BorderStyle.None)
        End Sub

        ''' <summary>True while a connector starts or ends at this step.</summary>
        Public Function IsConnected() As Boolean
            If Document Is Nothing Then Return False
            For Each c As Connections In Document.ConnectionArray
                If c.FromCRObject = Tag OrElse c.ToCRObject = Tag Then Return True
            Next
            Return False
        End Function

        ''' <summary>Takes the step off its document and canvas with every connector that touches it.</summary>
        Public Sub DeleteCRObject()
            If Document Is Nothing Then Exit Sub
            Document.RemoveCRObject(Me)
        End Sub

        ''' <summary>Drops the column layout handed to the join whose key is given.</summary>
        Public Sub RemoveJoinFileStructure(ByVal JoinKey As String)
            JoinFileStructures.RemoveAll(Function(j) j.JoinKey = JoinKey)
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>A column layout that one join hands on to another, under the receiving join's key.</summary>
    Public Class JoinFileStructure
        Public JoinKey As String = ""
        Public Columns As FileStructure()
    End Class

    ''' <summary>The steps of a design, found by their key (Tag).</summary>
    Public Class CRCollectionCRObjectIcon
        Inherits CollectionBase

        Public Function Add(ByVal Value As CRObjectIcon) As CRObjectIcon
            InnerList.Add(Value)
            Return Value
        End Function

        Default Public ReadOnly Property Item(ByVal idx As Integer) As CRObjectIcon
            Get
                Return CType(InnerList(idx), CRObjectIcon)
            End Get
        End Property

        ''' <summary>The step with this key, or Nothing.</summary>
        Public Function ItemData(ByVal Key As String) As CRObjectIcon
            For Each o As CRObjectIcon In InnerList
                If o.Tag = Key Then Return o
            Next
            Return Nothing
        End Function

        Public Sub Remove(ByVal Value As CRObjectIcon)
            InnerList.Remove(Value)
        End Sub
    End Class

End Namespace
