''' <summary>
''' Holds one CRJoin with its Input or Output role, alias text, filter code and an untyped list,
''' with no behaviour.
''' </summary>
Public Class JoinItem

    #Region "Private Declarations"

    Public Enum JoinTypes
        Input = 0
        Output = 1
    End Enum

    Public Join As CRJoin
    Public Type As JoinTypes
    Public AliasText As String
    Public FilterCode As String
    Public IntellisenseList As ArrayList

    #End Region

End Class
