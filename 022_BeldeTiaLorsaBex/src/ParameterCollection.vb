' Keeps Parameter name-value pairs in a typed list, finds them by object or by name ignoring case
' and surrounding spaces, and exports them as a two-column DataTable.
Imports CRAdmin

Public Class ParameterCollection
    Inherits CollectionBase

    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, Parameter))
    End Sub

    Public Function Add(ByVal Value As Parameter) As Parameter
        MyBase.InnerList.Add(Value)
        Return Value
    End Function


    Public Function ParameterCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As Parameter
        Get
            Return CType(MyBase.InnerList.Item(idx), Parameter)
        End Get
        Set(ByVal Value As Parameter)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' A parameter not in the list gives -1 from IndexOf, and Item(-1) then throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal param As Parameter) As Parameter
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(param)
        Return CType(MyBase.InnerList.Item(idx), Parameter)
    End Function

    Public Function IndexOf(ByVal param As Parameter) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(param)
        Return idx
    End Function


    ''' <summary>
    ''' Both names are uppercased and trimmed before comparing, so " timeout " matches "TIMEOUT".
    ''' Every entry is scanned, so the last match wins and no match gives -1; with a non-empty list,
    ''' a Nothing argument or entry name throws NullReferenceException.
    ''' </summary>
    Public Function IndexOf(ByVal pName As String) As Integer
        Dim idx As Integer = -1
        Dim p As Parameter
        For Each p In MyBase.InnerList
            If p.pName.ToUpper.Trim = pName.ToUpper.Trim Then
                idx = MyBase.InnerList.IndexOf(p)
            End If
        Next
        Return idx
    End Function


    Public Sub Remove(ByVal param As Parameter)
        MyBase.InnerList.Remove(param)
    End Sub

    ''' <summary>
    ''' Removes the first entry equal to the one at Index; an index outside 0 to Count-1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim param As Parameter

        param = CType(MyBase.InnerList.Item(Index), Parameter)
        If Not (param Is Nothing) Then
            MyBase.InnerList.Remove(param)
        End If
    End Sub

    ''' <summary>
    ''' Name and Value are String columns filled in list order; an empty list gives both columns and
    ''' no rows.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Dim paramDt As DataTable = Nothing
        Try
            If Not (Me.InnerList Is Nothing) Then
                paramDt = New DataTable("Parameter")
                paramDt.Columns.Add(New DataColumn("Name"))
                paramDt.Columns.Add(New DataColumn("Value"))
                Dim paramDr As DataRow
                For Each param As Parameter In Me.InnerList
                    paramDr = paramDt.NewRow
                    paramDr("Name") = param.pName
                    paramDr("Value") = param.pValue
                    paramDt.Rows.Add(paramDr)
                Next
            Else
                paramDt = New DataTable("Parameter")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If paramDt Is Nothing Then
                paramDt = New DataTable("Parameter")
            End If
        End Try
        Return paramDt
    End Function

End Class
