Option Explicit On 
Option Strict On

''' <summary>
''' The column layout of a file: the FileStructure entries in their order.
''' </summary>
<Serializable()> _
Public Class CRFileStructure
    Inherits CollectionBase

    Public Function Add(ByVal Value As FileStructure) As FileStructure
        InnerList.Add(Value)
        Return Value
    End Function

End Class

''' <summary>
''' A column layout held under the JoinKey that CRFileStructureItems looks it up by.
''' </summary>
<Serializable()> _
Public Class CRFileStructureItem
    Public JoinKey As String
    Public DrataRa As CRFileStructure

    Public Sub New(ByVal iDrataRa As CRFileStructure, ByVal Key As String)
        DrataRa = iDrataRa
        JoinKey = Key
    End Sub
End Class
