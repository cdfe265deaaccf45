' Keeps the conditional-formatting rules ("exception highlights") for one document and turns them
' into DevExpress format conditions on a grid. Each rule belongs to a named view, so lookups,
' removals, renames and copies work on a name plus view name, or on a view name alone. Editing
' code updates entries in place through CreateOrReplaceExceptionHighlightObject, UpdateStatus and
' UpdateViewName. A LoadHighlights overload then rebuilds a pivot grid's or grid view's
' FormatConditions from the active entries of one view. The caller picks which view's rules are
' shown by the ViewName it passes.
Namespace Documents
''' <summary>
''' Binary serialization of this collection also serializes every stored item, so each
''' ExceptionHighlightObject placed in it must be serializable too.
''' </summary>
<Serializable()> _
Public Class ExceptionHighlightObjects
    Inherits System.Collections.CollectionBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Untyped overload: the CType cast raises InvalidCastException for anything that is not an
    ''' ExceptionHighlightObject, so the list never holds foreign types through this path.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        Me.InnerList.Add(CType(Value, ExceptionHighlightObject))
    End Sub
    ''' <summary>
    ''' Returns the argument itself, so a caller can build, add and keep a reference in one
    ''' expression.
    ''' </summary>
    Public Function Add(ByVal Value As ExceptionHighlightObject) As ExceptionHighlightObject
        Me.InnerList.Add(Value)
        Return Value
    End Function
    Public Function GetCount() As Integer
        Return InnerList.Count
    End Function
    ''' <summary>
    ''' The index is passed straight to the inner list, so an index outside 0 to Count-1 throws
    ''' rather than returning Nothing.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As ExceptionHighlightObject
        Get
            Return CType(Me.InnerList(idx), ExceptionHighlightObject)
        End Get
        Set(ByVal Value As ExceptionHighlightObject)
            Me.InnerList(idx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Lookup is case-insensitive on both keys, because it goes through IndexOf(name, view). It
    ''' returns Nothing when there is no match, so callers must test the result.
    ''' </summary>
    Public Function ItemData(ByVal ExceptionHighlightObjectName As String, ByVal ViewName As String) As ExceptionHighlightObject
        Dim obj As ExceptionHighlightObject = Nothing
        Dim idx As Integer = -1
        idx = Me.IndexOf(ExceptionHighlightObjectName, ViewName)
        If idx >= 0 Then
            obj = CType(Me.InnerList(idx), ExceptionHighlightObject)
        End If
        Return obj
    End Function
    ''' <summary>
    ''' The object must already be in the list. Otherwise IndexOf gives -1 and the indexer throws.
    ''' </summary>
    Public Function ItemData(ByVal obj As ExceptionHighlightObject) As ExceptionHighlightObject
        Dim idx As Integer = Me.InnerList.IndexOf(obj)
        Return CType(Me.InnerList(idx), ExceptionHighlightObject)
    End Function
    Public Function IndexOf(ByVal obj As ExceptionHighlightObject) As Integer
        Return Me.InnerList.IndexOf(obj)
    End Function

    ''' <summary>
    ''' Case-sensitive match on Name only, ignoring the view. The loop never exits early, so when
    ''' several entries share a name, idx ends on the last one found; -1 means no match.
    ''' </summary>
    Public Function IndexOf(ByVal ExceptionHighlightObjectName As String) As Integer
        Dim idx As Integer = -1
        Dim ObjectFromList As ExceptionHighlightObject
        For Each ObjectFromList In Me.InnerList
            If ObjectFromList.Name = ExceptionHighlightObjectName Then
                idx = Me.InnerList.IndexOf(ObjectFromList)
            End If
        Next
        Return idx
    End Function
    ''' <summary>
    ''' Example: "Sales"/"View1" matches an entry named "SALES" in view "view1". Both sides go
    ''' through ToUpper, so a Nothing name or view name, stored or passed, raises
    ''' NullReferenceException. As in the single-key overload, the last match in list order wins.
    ''' </summary>
    Public Function IndexOf(ByVal ExceptionHighlightObjectName As String, ByVal ViewName As String) As Integer
        Dim idx As Integer = -1
        Dim ObjectFromList As ExceptionHighlightObject
        For Each ObjectFromList In Me.InnerList
            ' And, not AndAlso, so the view comparison is evaluated even when the names differ.
            If ObjectFromList.Name.ToUpper = ExceptionHighlightObjectName.ToUpper And ObjectFromList.ViewName.ToUpper = ViewName.ToUpper Then
                idx = Me.InnerList.IndexOf(ObjectFromList)
            End If
        Next
        Return idx
    End Function
    Public Sub Remove(ByVal obj As ExceptionHighlightObject)
        Me.InnerList.Remove(obj)
    End Sub
    ''' <summary>
    ''' Matches on Name only and case-sensitively, unlike the two-key Remove. It returns False only
    ''' when nothing matched.
    ''' </summary>
    Public Function Remove(ByVal ExceptionHighlightObjectName As String) As Boolean
        Dim success As Boolean = True
        Dim idx As Integer = -1
        Dim ObjectFromList As ExceptionHighlightObject
        For Each ObjectFromList In Me.InnerList
            If ObjectFromList.Name = ExceptionHighlightObjectName Then
                idx = Me.InnerList.IndexOf(ObjectFromList)
            End If
        Next
        ' The loop variable is reset so it cannot carry the last enumerated entry into the removal
        ' below.
        ObjectFromList = Nothing
        If idx >= 0 Then
            ObjectFromList = CType(Me.InnerList(idx), ExceptionHighlightObject)
            If Not ObjectFromList Is Nothing Then
                Me.InnerList.Remove(ObjectFromList)
            End If
        Else
            success = False
        End If
        Return success

    End Function
    ''' <summary>
    ''' Same flow as the name-only Remove, but the match is case-insensitive and limited to one
    ''' view.
    ''' </summary>
    Public Function Remove(ByVal ExceptionHighlightObjectName As String, ByVal ViewName As String) As Boolean
        Dim success As Boolean = True
        Dim idx As Integer = -1
        idx = Me.IndexOf(ExceptionHighlightObjectName, ViewName)
        Dim ObjectFromList As ExceptionHighlightObject = Nothing

        If idx >= 0 Then
            ObjectFromList = CType(Me.InnerList(idx), ExceptionHighlightObject)
            If Not ObjectFromList Is Nothing Then
                Me.InnerList.Remove(ObjectFromList)
            End If
        Else
            success = False
        End If
        Return success
    End Function
    ''' <summary>
    ''' An out-of-range Index throws from the indexer. Removal is by value, so the first entry equal
    ''' to the fetched object is the one removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim obj As ExceptionHighlightObject = CType(Me.InnerList(Index), ExceptionHighlightObject)
        If Not obj Is Nothing Then
            Me.InnerList.Remove(obj)
        End If
    End Sub
    ''' <summary>
    ''' Exact, case-sensitive view match. Entries are gathered first and removed afterwards, because
    ''' removing from InnerList inside its own For Each would invalidate the enumerator and throw.
    ''' </summary>
    Public Sub RemoveByViewName(ByVal ViewName As String)
        Dim rv As New ArrayList
        Dim obj As ExceptionHighlightObject
        For Each obj In Me.InnerList
            If obj.ViewName = ViewName Then
                rv.Add(obj)
            End If
        Next
        For Each obj In rv
            Me.Remove(obj)
        Next
    End Sub
    ''' <summary>
    ''' Renames the view on every entry of the old view in place. It returns True in every case,
    ''' including a Nothing original name, so the result carries no information.
    ''' </summary>
    Public Function UpdateViewName(ByVal OriginalViewName As String, ByVal NewViewName As String) As Boolean
        If OriginalViewName Is Nothing Then Return True
        Dim obj As ExceptionHighlightObject
        For Each obj In Me.InnerList
            If obj.ViewName = OriginalViewName Then
                obj.ViewName = NewViewName
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Toggles Active only on the entry matched case-insensitively by name and view. It returns
    ''' True even when nothing matched.
    ''' </summary>
    Public Function UpdateStatus(ByVal OriginalName As String, ByVal ViewName As String, ByVal ActiveStatus As Boolean) As Boolean
        If OriginalName Is Nothing Then Return True

        Dim idx As Integer = -1
        idx = Me.IndexOf(OriginalName, ViewName)
        If idx >= 0 Then
            CType(Me.InnerList(idx), ExceptionHighlightObject).Active = ActiveStatus
        End If
        Return True
    End Function

    ''' <summary>
    ''' OriginalName is the key, so a rule can be renamed. Example: OriginalName "Old" with obj.Name
    ''' "New" finds the "Old" entry in obj.ViewName and sets its Name to "New". ViewName is not
    ''' copied because it was part of the lookup.
    ''' </summary>
    Public Function CreateOrReplaceExceptionHighlightObject(ByVal OriginalName As String, ByVal obj As ExceptionHighlightObject) As Boolean
        If obj Is Nothing Then Return True
        Dim idx As Integer = -1
        idx = Me.IndexOf(OriginalName, obj.ViewName)
        ' The existing instance is updated field by field, not swapped. Other code holding a
        ' reference to it sees the new values.
        If idx >= 0 Then
            CType(Me.InnerList(idx), ExceptionHighlightObject).Name = obj.Name
            CType(Me.InnerList(idx), ExceptionHighlightObject).ApplyToCell = obj.ApplyToCell
            CType(Me.InnerList(idx), ExceptionHighlightObject).ApplyToCustomTotalCell = obj.ApplyToCustomTotalCell
            CType(Me.InnerList(idx), ExceptionHighlightObject).ApplyToGrandTotalCell = obj.ApplyToGrandTotalCell
            CType(Me.InnerList(idx), ExceptionHighlightObject).ApplyToTotalCell = obj.ApplyToTotalCell
            CType(Me.InnerList(idx), ExceptionHighlightObject).BackColor = obj.BackColor
            CType(Me.InnerList(idx), ExceptionHighlightObject).BackColor2 = obj.BackColor2
            CType(Me.InnerList(idx), ExceptionHighlightObject).BorderColor = obj.BorderColor
            CType(Me.InnerList(idx), ExceptionHighlightObject).ForeColor = obj.ForeColor
            CType(Me.InnerList(idx), ExceptionHighlightObject).Tag = obj.Tag
            CType(Me.InnerList(idx), ExceptionHighlightObject).Value1 = obj.Value1
            CType(Me.InnerList(idx), ExceptionHighlightObject).Value2 = obj.Value2
            CType(Me.InnerList(idx), ExceptionHighlightObject).FieldName = obj.FieldName
            CType(Me.InnerList(idx), ExceptionHighlightObject).Condition = obj.Condition
            CType(Me.InnerList(idx), ExceptionHighlightObject).Active = obj.Active
            CType(Me.InnerList(idx), ExceptionHighlightObject).GradientMode = obj.GradientMode
        Else
            ' With no match, obj itself is stored, not a copy, so later changes the caller makes
            ' to obj show up in the collection.
            Me.InnerList.Add(obj)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Duplicates every rule of one view under another view name and returns how many were copied,
    ''' or -1 if any exception occurs. The view comparison trims and ignores case, so " view1 "
    ''' matches "VIEW1".
    ''' </summary>
    Public Function CopyExceptionHighlightObjects(ByVal FromViewName As String, ByVal ToViewName As String) As Integer
        Dim CopyCount As Integer = 0

        ' Clones are staged here and added only after the scan. Adding during the For Each over
        ' InnerList would throw. A failure during the scan therefore leaves the collection
        ' unchanged.
        Dim tempobjlist As New ArrayList
        Dim obj As ExceptionHighlightObject
        Dim clonedobj As ExceptionHighlightObject
        Try
            For Each obj In Me.InnerList
                If obj.ViewName.Trim.ToUpper = FromViewName.Trim.ToUpper Then
                    ' Cloning keeps the source view's rules independent of the new copies; only
                    ' ViewName differs afterwards.
                    clonedobj = obj.Clone
                    clonedobj.ViewName = ToViewName
                    tempobjlist.Add(clonedobj)
                    CopyCount += 1
                End If
            Next
            For Each clonedobj In tempobjlist
                Me.Add(clonedobj)
            Next
        Catch ex As Exception
            CopyCount = -1
        End Try
        Return CopyCount

    End Function

    ''' <summary>
    ''' Rebuilds the pivot grid's format conditions from scratch, so calling it again for the same
    ''' view does not duplicate conditions. Only active entries whose ViewName equals the argument
    ''' exactly, including case, are applied.
    ''' </summary>
    Public Sub LoadHighlights(ByVal PivotGrid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal ViewName As String)
        PivotGrid.FormatConditions.Clear()
        Dim obj As ExceptionHighlightObject
        Dim sfc As DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        ' The Use* flags must be set, or DevExpress ignores the colors assigned further down.
        If Me.InnerList.Count > 0 Then
            For Each obj In Me.InnerList
                If obj.ViewName = ViewName AndAlso obj.Active Then
                    sfc = New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
                    sfc.Appearance.Options.UseBackColor = True
                    sfc.Appearance.Options.UseForeColor = True
                    sfc.Appearance.Options.UseFont = True
                    sfc.Appearance.Options.UseBorderColor = True


                    sfc.ApplyToCell = obj.ApplyToCell
                    sfc.ApplyToCustomTotalCell = obj.ApplyToCustomTotalCell
                    sfc.ApplyToGrandTotalCell = obj.ApplyToGrandTotalCell
                    sfc.ApplyToTotalCell = obj.ApplyToTotalCell


                    sfc.Tag = obj.Tag
                    sfc.Value1 = obj.Value1
                    sfc.Value2 = obj.Value2
                    ' Condition text is matched case-insensitively. A string outside these cases
                    ' leaves sfc.Condition at the default of a new PivotGridStyleFormatCondition.
                    Select Case obj.Condition.ToUpper
                        Case "BETWEEN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Between
                        Case "EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
                        Case "GREATER THAN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Greater
                        Case "GREATER THAN OR EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.GreaterOrEqual
                        Case "LESS THAN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Less
                        Case "LESS THAN OR EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.LessOrEqual
                        Case "NONE"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.None
                        Case "NOT BETWEEN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotBetween
                        Case "NOT EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotEqual
                    End Select

                    ' "None" copies BackColor into BackColor2 so the fill is solid. Example:
                    ' BackColor red, BackColor2 blue, mode "None" gives red to red, which looks
                    ' flat even though the Case Else below still sets Vertical.
                    If obj.GradientMode = "None" Then
                        sfc.Appearance.BackColor = obj.BackColor
                        sfc.Appearance.BackColor2 = obj.BackColor
                    Else
                        sfc.Appearance.BackColor = obj.BackColor
                        sfc.Appearance.BackColor2 = obj.BackColor2
                    End If
                    sfc.Appearance.BorderColor = obj.BorderColor
                    sfc.Appearance.ForeColor = obj.ForeColor
                    ' Unlike Condition, GradientMode is compared case-sensitively. Any unlisted
                    ' value, "None" included, falls back to Vertical.
                    Select Case obj.GradientMode
                        Case "Vertical"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                        Case "Horizontal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Horizontal
                        Case "BackwardDiagonal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.BackwardDiagonal
                        Case "ForwardDiagonal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.ForwardDiagonal
                        Case Else
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                    End Select
                    ' The field is looked up by name on the same pivot grid.
                    sfc.Field = PivotGrid.Fields(obj.FieldName)
                    ' The Add is reached through the resolved field's PivotGrid. When the field
                    ' name does not resolve, the exception is caught and that single rule is
                    ' skipped while the loop goes on.
                    Try
                        PivotGrid.Fields(obj.FieldName).PivotGrid.FormatConditions.Add(sfc)
                    Catch
                    End Try
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Grid-view counterpart of the pivot version, with the same clearing, view filter, condition
    ''' mapping and gradient handling. It omits the ApplyTo* flags because a plain grid has no total
    ''' cells.
    ''' </summary>
    Public Sub LoadHighlights(ByVal Grid As DevExpress.XtraGrid.Views.Grid.GridView, ByVal ViewName As String)
        Grid.FormatConditions.Clear()
        Dim obj As ExceptionHighlightObject
        Dim sfc As DevExpress.XtraGrid.StyleFormatCondition
        If Me.InnerList.Count > 0 Then
            For Each obj In Me.InnerList
                If obj.ViewName = ViewName AndAlso obj.Active Then
                    sfc = New DevExpress.XtraGrid.StyleFormatCondition
                    sfc.Appearance.Options.UseBackColor = True
                    sfc.Appearance.Options.UseForeColor = True
                    sfc.Appearance.Options.UseFont = True
                    sfc.Appearance.Options.UseBorderColor = True


                    sfc.Tag = obj.Tag
                    sfc.Value1 = obj.Value1
                    sfc.Value2 = obj.Value2
                    Select Case obj.Condition.ToUpper
                        Case "BETWEEN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Between
                        Case "EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
                        Case "GREATER THAN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Greater
                        Case "GREATER THAN OR EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.GreaterOrEqual
                        Case "LESS THAN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.Less
                        Case "LESS THAN OR EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.LessOrEqual
                        Case "NONE"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.None
                        Case "NOT BETWEEN"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotBetween
                        Case "NOT EQUAL TO"
                            sfc.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotEqual
                    End Select

                    If obj.GradientMode = "None" Then
                        sfc.Appearance.BackColor = obj.BackColor
                        sfc.Appearance.BackColor2 = obj.BackColor
                    Else
                        sfc.Appearance.BackColor = obj.BackColor
                        sfc.Appearance.BackColor2 = obj.BackColor2
                    End If
                    sfc.Appearance.BorderColor = obj.BorderColor
                    sfc.Appearance.ForeColor = obj.ForeColor
                    Select Case obj.GradientMode
                        Case "Vertical"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                        Case "Horizontal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Horizontal
                        Case "BackwardDiagonal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.BackwardDiagonal
                        Case "ForwardDiagonal"
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.ForwardDiagonal
                        Case Else
                            sfc.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                    End Select
                    ' The column is resolved by the stored FieldName. Any exception from Add is
                    ' caught, so one bad rule does not stop the rest from loading.
                    sfc.Column = Grid.Columns(obj.FieldName)
                    Try
                        Grid.FormatConditions.Add(sfc)
                    Catch
                    End Try
                End If
            Next
        End If
    End Sub
End Class
End Namespace
