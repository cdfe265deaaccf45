' Keeps an ordered list of column definitions in the CollectionBase inner list, addressable by
' position or by alias name. The order of this list sets the column order of every row built from
' it. Lookups by alias scan the whole list and keep the last match, so with duplicate aliases the
' later entry wins.
Imports Microsoft.VisualBasic

Namespace CRTextFiles
    <Serializable()> _
    Public Class CRTextFileStructure
        Inherits CollectionBase

#Region "Interface methods"

        Public Sub New()
            MyBase.new()
        End Sub

#End Region

#Region "Dictionary methods"

        ''' <summary>
        ''' Adds the caller's object itself, so the same definition can be shared by several rows.
        ''' </summary>
        Public Function Add(ByVal Value As TextFileStructure) As TextFileStructure
            InnerList.Add(Value)
            Return Value
        End Function

        ''' <summary>
        ''' The alias comes first and the actual column name second. Swapping them would make
        ''' lookups by alias match the wrong name.
        ''' </summary>
        Public Function Add(ByVal AliasColumnName As String, ByVal ActualColumnName As String, ByVal IsKey As Boolean, ByVal Datatype As String, ByVal ColumnSize As Integer, ByVal ColumnDecs As Integer) As TextFileStructure
            Dim TKey As New TextFileStructure
            TKey.ActualColumnName = ActualColumnName : TKey.AliasColumnName = AliasColumnName : TKey.IsKey = IsKey : TKey.ColumnDecs = ColumnDecs : TKey.ColumnSize = ColumnSize : TKey.Datatype = Datatype
            InnerList.Add(TKey)
            Return TKey
        End Function

        Public Function StructureItemCount() As Integer
            Return Me.InnerList.Count
        End Function

        Default Public Property Item(ByVal idx As Integer) As TextFileStructure
            Get
                Return CType(InnerList(idx), TextFileStructure)
            End Get
            Set(ByVal Value As TextFileStructure)
                InnerList(idx) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns Nothing when no definition has this alias. When several do, the loop keeps
        ''' overwriting GoodIndex, so the last one is returned.
        ''' </summary>
        Public Function ItemData(ByVal Index As String) As TextFileStructure
            Dim Ls As TextFileStructure = Nothing : Dim GoodIndex As Integer = -1 : Dim ls2 As TextFileStructure = Nothing
            For Each Ls In Me.InnerList
                If Ls.AliasColumnName = Index Then
                    GoodIndex = Me.InnerList.IndexOf(Ls)
                End If
            Next
            If GoodIndex >= 0 Then : ls2 = CType(InnerList(GoodIndex), TextFileStructure) : End If
            Return ls2
        End Function

        Public Function IndexOf(ByVal str As TextFileStructure) As Integer
            Return InnerList.IndexOf(str)
        End Function

        ''' <summary>
        ''' A definition that is not in the list gives index -1, and InnerList(-1) then throws
        ''' instead of returning Nothing.
        ''' </summary>
        Public Function ItemData(ByVal str As TextFileStructure) As TextFileStructure
            Dim i As Integer = InnerList.IndexOf(str)
            Return CType(InnerList(i), TextFileStructure)
        End Function

        Public Sub Remove(ByVal str As TextFileStructure)
            InnerList.Remove(str)
        End Sub

        ''' <summary>
        ''' Removes the last entry whose alias matches. An unknown alias does nothing.
        ''' </summary>
        Public Sub Remove(ByVal Index As String)
            Dim Ls As TextFileStructure : Dim i As Integer = -1
            For Each Ls In Me.InnerList
                If Ls.AliasColumnName = Index Then
                    i = Me.InnerList.IndexOf(Ls)
                End If
            Next
            If i >= 0 Then
                Ls = CType(InnerList(i), TextFileStructure)
                If Not Ls Is Nothing Then : InnerList.Remove(Ls) : End If
            End If
        End Sub

        ''' <summary>
        ''' An out-of-range index throws, because InnerList(Index) is read before any check.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim Ls As TextFileStructure : Ls = CType(InnerList(Index), TextFileStructure)
            If Not Ls Is Nothing Then : InnerList.Remove(Ls) : End If
        End Sub

#End Region

    End Class
End Namespace
