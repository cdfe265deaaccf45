' Join data for a query document is kept in two types. DataSetQueryJoin pairs two field names and
' serializes them through ISerializable under fixed keys. DataSetQueryJoinCollection keeps an
' ordered list of such pairs plus one join type for the whole set. Pairs are added, read by
' position or by instance, and removed by instance or by position.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Imports QueryDesigner.QueryDesignObjects

Namespace Documents

    <Serializable()> _
    Public Class DataSetQueryJoin
        Implements ISerializable

        Public FromField As String
        Public ToField As String


        Public Sub New()
            FromField = ""
            ToField = ""
        End Sub

        ''' <summary>
        ''' Each key is read in its own Try, so a stream lacking one key still restores the other. A
        ''' missing field becomes Nothing here, not the empty string the parameterless constructor
        ''' gives.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            Try
                FromField = info.GetValue("FromField", GetType(String))
            Catch ex As Exception
                FromField = Nothing
            End Try


            Try
                ToField = info.GetValue("ToField", GetType(String))
            Catch ex As Exception
                ToField = Nothing
            End Try


        End Sub

        ''' <summary>
        ''' These key names must match the ones the deserialization constructor reads, or the field
        ''' loads as Nothing.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

            info.AddValue("FromField", FromField)
            info.AddValue("ToField", ToField)


        End Sub


    End Class

    <Serializable()> _
    <XmlInclude(GetType(DataSetQueryJoin))> _
    Public Class DataSetQueryJoinCollection
        Inherits CollectionBase

        ''' <summary>
        ''' One join type covers every pair in the collection; it is not stored per pair.
        ''' </summary>
        Private m_JoinType As cLine.JoinTypes

        Public Sub New()
        End Sub

        Public Property JoinType() As cLine.JoinTypes
            Get
                Return (m_JoinType)
            End Get
            Set(ByVal value As cLine.JoinTypes)
                m_JoinType = value
            End Set
        End Property


        ''' <summary>
        ''' CType lets Nothing through but throws InvalidCastException for any other object that is
        ''' not a join. Writing to InnerList directly skips the OnInsert and OnValidate hooks of
        ''' CollectionBase.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, DataSetQueryJoin))
        End Sub

        ''' <summary>
        ''' Returns the instance it was given, so a pair can be created and added in one expression.
        ''' </summary>
        Public Function Add(ByVal Value As DataSetQueryJoin) As DataSetQueryJoin
            InnerList.Add(Value)
            Return (Value)
        End Function

        Public Function JoinCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As DataSetQueryJoin
            Get
                Return (CType(InnerList(idx), DataSetQueryJoin))
            End Get
            Set(ByVal Value As DataSetQueryJoin)
                InnerList(idx) = Value
            End Set
        End Property


        ''' <summary>
        ''' IndexOf compares with Equals, which DataSetQueryJoin does not override, so only the same
        ''' instance matches and the result is jn itself. If jn is absent, index -1 reaches the
        ''' indexer and ArgumentOutOfRangeException is thrown.
        ''' </summary>
        Public Function ItemData(ByVal jn As DataSetQueryJoin) As DataSetQueryJoin

            ' find the matching item and return it
            Dim Index As Integer = InnerList.IndexOf(jn)
            Return (CType(InnerList(Index), DataSetQueryJoin))

        End Function


        Public Function IndexOf(ByVal jn As DataSetQueryJoin) As Integer
            Return (InnerList.IndexOf(jn))
        End Function

        ''' <summary>
        ''' Removes only the first occurrence; an instance not in the list is ignored.
        ''' </summary>
        Public Sub Remove(ByVal jn As DataSetQueryJoin)
            Me.InnerList.Remove(jn)
        End Sub

        ''' <summary>
        ''' Removal is by position: the entry at Index goes, even if it is Nothing or the same
        ''' instance is also stored earlier in the list.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Me.InnerList.RemoveAt(Index)
        End Sub

    End Class

End Namespace
