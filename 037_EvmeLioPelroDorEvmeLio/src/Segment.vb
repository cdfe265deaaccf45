' Models a tree of named segments, each with its own elements and nested child segments, for XML
' and binary serialization. Binary serialization writes and reads name, startTag, Segments and
' Elements; ParentSegment is skipped by both serializers. The query methods walk the child tree
' depth-first. Segments is a typed list that also reorders members by swapping neighbours.
Option Strict On

Imports System.Xml
Imports System.Xml.Serialization
Imports System.Runtime.Serialization

<Serializable()> _
Public Class Segment
    Implements System.Runtime.Serialization.ISerializable

    Public Segments As Segments
    Public Elements As Elements
    <XmlAttribute("name")> Public name As String
    <XmlAttribute("startTag")> Public startTag As String

    ''' <summary>
    ''' Not written by GetObjectData either, so it comes back Nothing after binary deserialization.
    ''' </summary>
    <XmlIgnore()> Public ParentSegment As String


    Public Sub New()
        Segments = New Segments()
        Elements = New Elements()
        name = ""
        startTag = ""
    End Sub

    Public Sub New(ByVal name As String, ByVal startTag As String)
        Segments = New Segments()
        Elements = New Elements()
        Me.name = name
        Me.startTag = startTag
    End Sub

    ''' <summary>
    ''' Each field is read in its own Try, so a missing or unreadable entry sets only that field to
    ''' Nothing. Callers must then cope with Nothing collections.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            name = info.GetString("name")
        Catch e As Exception
            name = Nothing
        End Try
        Try
            startTag = info.GetString("startTag")
        Catch e As Exception
            startTag = Nothing
        End Try
        Try
            Segments = New Segments()
            Segments = CType(info.GetValue("Segments", GetType(Segments)), Segments)
        Catch e As Exception
            Segments = Nothing
        End Try
        Try
            Elements = New Elements()
            Elements = CType(info.GetValue("Elements", GetType(Elements)), Elements)
        Catch e As Exception
            Elements = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same four keys the deserialization constructor reads back.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) _
        Implements ISerializable.GetObjectData


        info.AddValue("name", name, GetType(String))
        info.AddValue("startTag", startTag, GetType(String))
        info.AddValue("Segments", Segments)
        info.AddValue("Elements", Elements)
    End Sub

    ''' <summary>
    ''' Depth-first: this segment's mapped elements come first, then each child's result in list
    ''' order. Example: own A (mapped) and C (unmapped), child with B (mapped) gives [A, B]. The
    ''' returned list holds the same Element instances, not copies.
    ''' </summary>
    Public Function GetAllMappedElements() As Elements
        Dim cle As New Elements()
        For Each e As Element In Elements
            If e.mappedColumnName IsNot Nothing Then
                cle.Add(e)
            End If
        Next
        For Each seg As Segment In Segments
            Dim sel As Elements = seg.GetAllMappedElements()
            For Each e As Element In sel
                If e.mappedColumnName IsNot Nothing Then
                    cle.Add(e)
                End If
            Next
        Next
        Return cle
    End Function

    ''' <summary>
    ''' Searches only descendants, never this segment itself, in pre-order. The first match wins,
    ''' and Nothing means no match at any depth.
    ''' </summary>
    Public Function GetSegmentByStartTag(ByVal startTag As String) As Segment
        For Each xseg As Segment In Segments
            If xseg.startTag = startTag Then
                Return xseg
            Else
                Dim cseg As Segment = xseg.GetSegmentByStartTag(startTag)
                If cseg IsNot Nothing Then
                    Return cseg
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Elements are rebuilt as new Element objects, but child segments are not copied, so the
    ''' clone's Segments list stays empty.
    ''' </summary>
    Public Function CloneSegment() As Segment
        Dim clone As New Segment()
        clone.name = Me.name
        clone.startTag = Me.startTag
        For Each el As Element In Me.Elements
            clone.Elements.Add(New Element(el.name, el.elementID, el.position, el.mappedColumnName, el.lineNumber, el.dataType, el.size, el.writeflag, el.clearvalue, el.clearonsegment))
        Next
        Return clone
    End Function
End Class

<Serializable(), _
XmlInclude(GetType(Segment))> _
Public Class Segments
    Inherits CollectionBase


    Default Public Property Item(ByVal Index As Integer) As Segment
        Get
            Return CType(InnerList(Index), Segment)
        End Get

        Set(ByVal Value As Segment)
            InnerList(Index) = Value
        End Set
    End Property

    Public Function IndexOf(ByVal le As Segment) As Integer
        Return MyBase.InnerList.IndexOf(le)
    End Function

    Public Sub Add(ByVal Item As Segment)
        InnerList.Add(Item)
    End Sub

    Public Sub Remove(ByVal Item As Segment)
        InnerList.Remove(Item)
    End Sub

    ''' <summary>
    ''' Swaps the item with its predecessor. With [A,B,C], MoveUp(B) gives index 1; removing B and A
    ''' leaves [C]; inserting B at 0 and A at 1 yields [B,A,C]. Returns False when the item is first
    ''' or not in the list.
    ''' </summary>
    Public Function MoveUp(ByVal le As Segment) As Boolean
        Dim bReturn As Boolean = False
        Dim ssu As Segment = le
        Dim ind As Integer = Me.IndexOf(le)
        If ind > 0 Then
            Dim ssd As Segment = Me(ind - 1)
            If ssd IsNot Nothing Then
                Me.Remove(ssu)
                Me.Remove(ssd)
                MyBase.InnerList.Insert(ind - 1, ssu)
                MyBase.InnerList.Insert(ind, ssd)
                bReturn = True
            End If
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Swaps the item with its successor. With [A,B,C], MoveDown(B) leaves [A] after removals, then
    ''' inserts C at 1 and B at 2, giving [A,C,B]. Returns False when the item is last or absent.
    ''' </summary>
    Public Function MoveDown(ByVal le As Segment) As Boolean
        Dim bReturn As Boolean = False
        Dim ssd As Segment = le
        Dim ind As Integer = Me.IndexOf(le)
        If ind >= 0 AndAlso ind < MyBase.InnerList.Count - 1 Then
            Dim ssu As Segment = Me(ind + 1)
            If ssu IsNot Nothing Then
                Me.Remove(ssd)
                Me.Remove(ssu)
                MyBase.InnerList.Insert(ind, ssu)
                MyBase.InnerList.Insert(ind + 1, ssd)
                bReturn = True
            End If
        End If
        Return bReturn
    End Function
End Class
