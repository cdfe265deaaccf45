' Holds a document's report views in an ordered, serializable list and lets callers read or change
' one view's settings by its name. Most name-based members repeat the same lookup. It walks the
' whole list, compares trimmed upper-case names, keeps the index of the last match, and then acts
' on that item. When no name matches, setters change nothing and getters return a default. Some
' members copy values through Clone on the way in or out, while others store or hand back the
' caller's object, so ownership differs from member to member.
Imports System.IO
Imports System.Runtime

Namespace Documents
<Serializable()> _
<System.Xml.Serialization.XmlInclude(GetType(BlueSkyOlapReportView))> _
    Public Class BlueSkyOlapReportViews
    Inherits CollectionBase
    Public Sub New()

    End Sub
    'Creates a procedure Add
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, BlueSkyOlapReportView))
    End Sub
    ''' <summary>
    ''' Writes straight to InnerList, which skips the CollectionBase OnInsert and OnValidate hooks.
    ''' The same view instance can be added twice.
    ''' </summary>
    Public Function Add(ByVal Value As BlueSkyOlapReportView) As BlueSkyOlapReportView
        Me.InnerList.Add(Value)
        Return Value
    End Function
    ''' <summary>
    ''' InsertAtIndex must be between 0 and Count inclusive, otherwise ArrayList throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Insert(ByVal InsertAtIndex As Integer, ByVal Value As BlueSkyOlapReportView)
        Me.InnerList.Insert(InsertAtIndex, Value)
    End Sub
    ''' <summary>
    ''' Makes a deep copy by serializing the whole collection into memory and reading it back. Every
    ''' view and every object it reaches must be serializable, or Serialize throws.
    ''' </summary>
    Public Function Clone() As BlueSkyOlapReportViews
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New MemoryStream
        bf.Serialize(ms, Me)
        ' The stream must be rewound to the start before Deserialize, because Serialize leaves the
        ' position at the end.
        ms.Seek(0, SeekOrigin.Begin)

        Dim obj As BlueSkyOlapReportViews = bf.Deserialize(ms)
        Return obj
    End Function
    Public Function ViewCount() As Integer
        Return Me.InnerList.Count
    End Function
    Default Public Property Item(ByVal idx As Integer) As BlueSkyOlapReportView
        Get
            Return Me.InnerList(idx)
        End Get
        Set(ByVal value As BlueSkyOlapReportView)
            InnerList(idx) = value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when no name matches. Matching ignores case and surrounding spaces, and the
    ''' last match wins. For example, with [" Sales", "Costs", "sales "], looking up "SALES" returns
    ''' the item at index 2. A Nothing ViewName, either passed in or stored on a view, throws
    ''' NullReferenceException.
    ''' </summary>
    Public Function ItemData(ByVal ViewName As String) As BlueSkyOlapReportView
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        ' Clears the loop variable so that a failed search returns Nothing rather than the last
        ' item visited.
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
        End If
        Return c
    End Function
    ''' <summary>
    ''' IndexOf returns -1 for a view that is not in the list, and Item(-1) then throws
    ''' ArgumentOutOfRangeException. So this overload only works for members of the list and returns
    ''' the matching stored element.
    ''' </summary>
    Public Function ItemData(ByVal v As BlueSkyOlapReportView) As BlueSkyOlapReportView
        Dim idx As Integer = Me.InnerList.IndexOf(v)
        Return Me.InnerList.Item(idx)
    End Function
    Public Function IndexOf(ByVal v As BlueSkyOlapReportView) As Integer
        Return Me.InnerList.IndexOf(v)
    End Function
    ''' <summary>
    ''' Does not check that NewViewName is unique. If it equals another view's name, later name
    ''' lookups reach whichever of the two comes later in the list.
    ''' </summary>
    Public Sub Rename(ByVal OrigViewName As String, ByVal NewViewName As String)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = OrigViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.ViewName = NewViewName
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns a clone of the view's Options, so edits to the result do not affect the stored view
    ''' until they are passed back through UpdateViewOptions.
    ''' </summary>
    Public Function GetViewOptions(ByVal ViewName As String) As BlueSkyOlapReportViewOptions
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        Dim _ret As BlueSkyOlapReportViewOptions = Nothing
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                _ret = c.Options.Clone
            End If
        End If
        Return _ret
    End Function
    ''' <summary>
    ''' Stores the caller's Options object itself, without a Clone, so the caller and the view share
    ''' it after this call.
    ''' </summary>
    Public Sub UpdateViewOptions(ByVal ViewName As String, ByVal Options As BlueSkyOlapReportViewOptions)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.Options = Options
            End If
        End If
    End Sub
    Public Sub UpdateCustomSort(ByVal ViewName As String, ByVal CustomFieldSortOn As String, ByVal CustomFieldSortDirection As String)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.CustomFieldSortOn = CustomFieldSortOn
                c.CustomFieldSortDirection = CustomFieldSortDirection
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns both "no matching view" and a Nothing CustomFieldSortOn into an empty string, so
    ''' callers never receive Nothing.
    ''' </summary>
    Public Function GetCustomSortField(ByVal ViewName As String) As String
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        Dim _ret As String = ""
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                _ret = c.CustomFieldSortOn
            End If
        End If
        If _ret Is Nothing Then _ret = ""
        Return _ret
    End Function
    ''' <summary>
    ''' Returns the HideChart flag as text, "True" or "False". A name with no match yields "False"
    ''' because the Boolean defaults to False.
    ''' </summary>
    Public Function GetChartVisibility(ByVal ViewName As String) As String
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        Dim _ret As Boolean
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                _ret = c.HideChart
            End If
        End If
        Return CStr(_ret)
    End Function
    Public Sub SetChartVisibility(ByVal ViewName As String, ByVal HideChart As Boolean)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.HideChart = HideChart
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores a clone of SortedFields, so later changes by the caller do not reach the view. A
    ''' Nothing SortedFields throws NullReferenceException once a view matches.
    ''' </summary>
    Public Sub UpdateSortOptions(ByVal ViewName As String, ByVal SortedFields As BlueSkyOlapSortedFields)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.SortedFields = SortedFields.Clone
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces the sort list with a new empty BlueSkyOlapSortedFields rather than Nothing, so code
    ''' that reads SortedFields afterwards still gets a collection.
    ''' </summary>
    Public Sub ClearSorts(ByVal ViewName As String)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.SortedFields = New BlueSkyOlapSortedFields
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the stored ReportPrintSettings object itself, so changes made by the caller apply to
    ''' the view directly. It returns Nothing when no name matches.
    ''' </summary>
    Public Function GetPrinterSettings(ByVal ViewName As String) As ReportPrintSettings
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        Dim _ret As ReportPrintSettings = Nothing
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                _ret = c.PrinterSettings
            End If
        End If
        Return _ret
    End Function
    Public Sub UpdatePrinterSettings(ByVal ViewName As String, ByVal PrintSettings As ReportPrintSettings)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.PrinterSettings = PrintSettings
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only sets ViewOrdinal on the view. The view's position in this list does not change.
    ''' </summary>
    Public Sub UpdateOrdinal(ByVal ViewName As String, ByVal Ordinal As Integer)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.ViewOrdinal = Ordinal
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps a reference to the caller's Point array, so later edits to that array show through on
    ''' the view.
    ''' </summary>
    Public Sub UpdateCellSelection(ByVal ViewName As String, ByVal p() As System.Drawing.Point)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.SelectedCells = p
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the MemoryStream reference as given. Its position and lifetime remain shared with the
    ''' caller.
    ''' </summary>
    Public Sub UpdateViewStream(ByVal ViewName As String, ByVal ms As MemoryStream)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.ViewMemoryStream = ms
            End If
        End If
    End Sub
    Public Sub UpdateViewCollapsedStateStream(ByVal ViewName As String, ByVal ms As MemoryStream)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.ViewCollapsedStateMemoryStream = ms
            End If
        End If
    End Sub
    Public Sub UpdateViewCollapsedStateAtLockingStream(ByVal ViewName As String, ByVal ms As MemoryStream)
        Dim c As BlueSkyOlapReportView = Nothing
        Dim idx As Integer = -1
        For Each c In Me.InnerList
            If c.ViewName.ToUpper.Trim = ViewName.ToUpper.Trim Then
                idx = Me.InnerList.IndexOf(c)
            End If
        Next
        c = Nothing
        If idx >= 0 Then
            c = Me.InnerList.Item(idx)
            If c IsNot Nothing Then
                c.ViewCollapsedStateAtLockingMemoryStream = ms
            End If
        End If
    End Sub

    ''' <summary>
    ''' ArrayList.Remove drops only the first occurrence and does nothing if the view is absent.
    ''' </summary>
    Public Sub Remove(ByVal v As BlueSkyOlapReportView)
        Me.InnerList.Remove(v)
    End Sub
    ''' <summary>
    ''' Removes only the last view whose name matches. Any exception, including one from a Nothing
    ''' name, is caught and ignored, so a failed removal is silent.
    ''' </summary>
    Public Sub Remove(ByVal ViewName As String)
        Dim idx As Integer = -1
        Try
            Dim c As BlueSkyOlapReportView = Nothing
            For Each c In Me.InnerList
                If c.ViewName.Trim.ToUpper = ViewName.Trim.ToUpper Then
                    idx = Me.InnerList.IndexOf(c)
                End If
            Next
            c = Nothing
            If idx >= 0 And Me.InnerList.Count > 0 Then
                c = Me.InnerList.Item(idx)
                If c IsNot Nothing Then
                    Me.InnerList.Remove(c)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the item at Index and then removes it by value. If the same instance appears
    ''' earlier in the list, the earlier copy is removed instead. For example, with [A, B, A],
    ''' Remove(2) removes the A at index 0. An out-of-range Index is caught and ignored.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim c As BlueSkyOlapReportView = Nothing
        Try
            c = Me.InnerList.Item(Index)
            If c IsNot Nothing Then Me.InnerList.Remove(c)
        Catch ex As Exception
        End Try

    End Sub
End Class
End Namespace
