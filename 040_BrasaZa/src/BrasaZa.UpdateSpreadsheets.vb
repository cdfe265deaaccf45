''' <summary>
''' A collection of UpdateSpreadsheets
''' </summary>
<Serializable()> Public Class UpdateSpreadsheets
    Inherits CollectionBase

    ''' <summary>
    ''' Event is raised when progress in the spreadsheets being updated is made. This value
    ''' is an indicator on how far along the process is for progress bars
    ''' </summary>
    ''' <param name="Perc">% Complete</param>
    ''' <param name="Msg">Descriptive Message</param>
    Public Shadows Event ProgressChanged(ByVal Perc As Integer, ByVal Msg As String)

    Public Function Add(ByVal Value As UpdateSpreadsheet) As UpdateSpreadsheet
        InnerList.Add(Value)
        Return Value
    End Function
    ''' <summary>
    ''' Returns a new object with the same content as this
    ''' </summary>
    Public Function Clone() As UpdateSpreadsheets
        Dim TL As New UpdateSpreadsheets
        Dim NewSS As UpdateSpreadsheet
        Dim NewDep As UpdateSpreadsheet
        Try
            For Each SS As UpdateSpreadsheet In Me.InnerList
                NewSS = New UpdateSpreadsheet
                NewSS.FilePath = SS.FilePath
                NewSS.Type = SS.Type
                ' Dependencies are copied one level deep: a dependency's own Dependencies are
                ' not carried into the clone.
                NewSS.CellValueUpdates = SS.CellValueUpdates.Clone()
                For Each Dep As UpdateSpreadsheet In SS.Dependencies
                    NewDep = New UpdateSpreadsheet(Dep.FilePath, Dep.Type)
                    NewDep.CellValueUpdates = Dep.CellValueUpdates.Clone()
                    NewSS.Dependencies.Add(NewDep)
                Next
                TL.Add(NewSS)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If TL Is Nothing Then
                TL = New UpdateSpreadsheets
            End If
        End Try
        Return TL
    End Function
    ''' <summary>
    ''' Runs all the UpdateSpreadsheet files and updates the sheets right now
    ''' </summary>
    Public Sub RunNow()
        Dim I As Integer
        Dim Perc As Integer
        Dim NumItems As Integer
        Dim FN As String = ""
        Dim DSheet As SpreadsheetGear.IWorkbook
        NumItems = Me.InnerList.Count
        ' On an empty list the loop does not run, so there is no division by zero and only the
        ' Complete message is raised.
        For Each SS As UpdateSpreadsheet In Me.InnerList
            I += 1
            ' "/" divides as Double and the Integer assignment rounds. With 3 items, 1/3 gives
            ' 33, 2/3 gives 67 and 3/3 gives 100.
            Perc = (I / NumItems) * 100
            ' 100 is held back for the final Complete message, so the last item reports 95.
            If Perc >= 100 Then Perc = 95
            ' Each main spreadsheet gets a fresh workbook set, which keeps it and its
            ' dependents apart from the others. The set is closed and disposed at the end of
            ' the iteration.
            Dim SheetSet As SpreadsheetGear.IWorkbookSet = SpreadsheetGear.Factory.GetWorkbookSet
            Try
            ' Automatic recalculation is off so the before-refresh writes below do not
            ' recalculate one by one. The only recalculation is the single Calculate call,
            ' made after the main workbook and its dependents are loaded.
            SheetSet.NeverRecalc = True
            ' A missing file is skipped without a message, but it still advances the
            ' percentage.
            If IO.File.Exists(SS.FilePath) Then
                FN = IO.Path.GetFileName(SS.FilePath)
                ' DoEvents lets the form repaint the progress message before the open blocks
                ' the UI thread.
                RaiseEvent ProgressChanged(Perc, "Opening: " & FN)
                Application.DoEvents()
                Dim Sheet As SpreadsheetGear.IWorkbook = SheetSet.Workbooks.Open(SS.FilePath)
                For Each Update As CellValueUpdate In SS.CellValueUpdates
                    If Update.UpdateEvent = CellValueUpdate.UpdateEvents.BeforeWorkbookRefresh Then
                        Update.UpdateValue(Sheet)
                    End If
                Next
                Try
                    GC.Collect()
                    Application.DoEvents()
                    GC.Collect()
                    Application.DoEvents()
                Catch ex As Exception

                End Try
                For Each Dependent As UpdateSpreadsheet In SS.Dependencies
                    If IO.File.Exists(Dependent.FilePath) Then
                        RaiseEvent ProgressChanged(Perc, "Opening: " & IO.Path.GetFileName(Dependent.FilePath))
                        Application.DoEvents()
                        ' Dependents open into the same workbook set as the main workbook, so
                        ' the one Calculate call covers references between them.
                        DSheet = SheetSet.Workbooks.Open(Dependent.FilePath)
                        For Each Update As CellValueUpdate In Dependent.CellValueUpdates
                            If Update.UpdateEvent = CellValueUpdate.UpdateEvents.BeforeWorkbookRefresh Then
                                Update.UpdateValue(DSheet)
                            End If
                        Next
                        Try
                            GC.Collect()
                            Application.DoEvents()
                            GC.Collect()
                            Application.DoEvents()
                        Catch ex As Exception

                        End Try
                    End If
                Next
                RaiseEvent ProgressChanged(Perc, "Refreshing: " & FN)
                Application.DoEvents()
                SheetSet.Calculate()
                ' These writes come after Calculate, and NeverRecalc is set, so they are saved
                ' as written and not recalculated.
                For Each Update As CellValueUpdate In SS.CellValueUpdates
                    If Update.UpdateEvent = CellValueUpdate.UpdateEvents.AfterWorkbookRefresh Then
                        Update.UpdateValue(Sheet)
                    End If
                Next
                If SheetSet.Workbooks.Count > 0 Then
                    RaiseEvent ProgressChanged(Perc, "Saving: " & FN)
                    Application.DoEvents()
                    ' Index 0 is the main workbook, because it was opened first into this set.
                    SheetSet.Workbooks(0).Save()
                End If
                For Each Dependent As UpdateSpreadsheet In SS.Dependencies
                    If Dependent.CellValueUpdates.Count > 0 Then
                        ' Dependents are found again by file name only. Those with no cell
                        ' updates are neither looked up nor saved.
                        DSheet = SheetSet.Workbooks(IO.Path.GetFileName(Dependent.FilePath))
                        For Each Update As CellValueUpdate In Dependent.CellValueUpdates
                            If Update.UpdateEvent = CellValueUpdate.UpdateEvents.AfterWorkbookRefresh Then
                                Update.UpdateValue(DSheet)
                            End If
                        Next
                        ' A failing dependent save throws out of RunNow, as a failing main
                        ' save does.
                        DSheet.Save()

                    End If
                Next
                SheetSet.Workbooks.Close()
                DirectCast(SheetSet, IDisposable).Dispose()
                SheetSet = Nothing
                Sheet = Nothing
                DSheet = Nothing
                Try
                    GC.Collect()
                    Application.DoEvents()
                    GC.Collect()
                    Application.DoEvents()
                Catch ex As Exception

                End Try
            End If
            Finally
                If SheetSet IsNot Nothing Then
                    SheetSet.Workbooks.Close()
                    DirectCast(SheetSet, IDisposable).Dispose()
                End If
            End Try
        Next
        RaiseEvent ProgressChanged(100, "Complete... Spreadsheets have been updated")
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns the number of UpdateSpreadsheet objects in the collection
    ''' </summary>
    Public Function StructureItemCount() As Integer
        Return Me.InnerList.Count
    End Function
    ''' <summary>
    ''' Returns a reference to the UpdateSpreadsheet at location idx
    ''' </summary>
    ''' <param name="idx">Location of object to return</param>
    ''' <value>UpdateSpreadsheet Object</value>
    ''' <returns>UpdateSpreadsheet Object as asked</returns>
    Default Public Shadows Property Item(ByVal idx As Integer) As UpdateSpreadsheet
        Get
            Return InnerList(idx)
        End Get
        Set(ByVal Value As UpdateSpreadsheet)
            InnerList(idx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns an object from the collection that has a matching FilePath of the one passed in.
    ''' </summary>
    ''' <param name="FilePath">File Path used to look for a Update Spreadsheet</param>
    ''' <returns>Update Spreadsheet object as requested</returns>
    ''' <remarks>Returns nothing if the item is not found</remarks>
    Public Function ItemData(ByVal FilePath As String) As UpdateSpreadsheet
        Dim M As Integer = -1
        For Each SS As UpdateSpreadsheet In InnerList
            ' The match is case-insensitive and the loop does not stop at the first hit, so
            ' with duplicate paths the last match is returned.
            If SS.FilePath.ToUpper = FilePath.ToUpper Then M = InnerList.IndexOf(SS)
        Next
        If M <> -1 Then Return InnerList.Item(M) Else Return Nothing
    End Function
    ''' <summary>
    ''' Returns the index location of the selected object
    ''' </summary>
    ''' <param name="SS">UpdateSpreadsheet object to find</param>
    ''' <returns>returns -1 if not found</returns>
    Public Overloads Function IndexOf(ByVal SS As UpdateSpreadsheet) As Integer
        ' This matches by the object's Equals, not by FilePath.
        Return InnerList.IndexOf(SS)
    End Function
    ''' <summary>
    ''' Returns an index location where the FilePath matches the passed FilePath paramater
    ''' </summary>
    ''' <param name="FilePath">File path used to look for a Update Spreadsheet</param>
    ''' <returns>Index Location of Object</returns>
    ''' <remarks>Returns -1 if not found</remarks>
    Public Overloads Function IndexOf(ByVal FilePath As String) As Integer
        Dim Result As Integer = -1
        For Each SS As UpdateSpreadsheet In InnerList
            ' Matching works as in ItemData: case-insensitive, and the last match wins.
            If SS.FilePath.ToUpper = FilePath.ToUpper Then Result = InnerList.IndexOf(SS)
        Next
        Return Result
    End Function

    Public Overloads Sub Remove(ByVal SS As UpdateSpreadsheet)
        InnerList.Remove(SS)
    End Sub

    Public Overloads Function Remove(ByVal FilePath As String) As Boolean
        Dim Result As Boolean = True
        Dim I As Integer = -1
        For Each SS As UpdateSpreadsheet In InnerList
            ' Only the last case-insensitive match is removed. The function returns False when
            ' nothing matches.
            If SS.FilePath.ToUpper = FilePath.ToUpper Then I = InnerList.IndexOf(SS)
        Next
        Dim Obj As UpdateSpreadsheet = Nothing
        If I <> -1 Then Obj = InnerList.Item(I)
        If Obj Is Nothing Then
            Result = False
        Else
            InnerList.Remove(Obj)
        End If
        Return Result
    End Function

    Public Overloads Sub Remove(ByVal Index As Integer)
        ' An out-of-range Index throws from InnerList.Item.
        Dim Obj As UpdateSpreadsheet = InnerList.Item(Index)
        If Obj IsNot Nothing Then InnerList.Remove(Obj)
    End Sub

End Class
