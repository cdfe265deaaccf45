' Builds the source text of a set of shared date and string helper functions, and extends the
' pivot grid's header context menu with alignment, move, sort, format, date interval and field
' commands. The menu handler decides which groups to show from the clicked field's unbound name,
' area, data type and group interval. It stores the field in each new item's Tag so the click
' handlers know what to act on. The custom-sort handlers here first clear any earlier across-group
' sort on the saved view and the grid, then apply the new direction to the outer row levels.
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.Documents.PivotViews
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraWizard
Imports DevExpress.Utils.Menu

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm


#Region "** variables "
#End Region

#Region "** methods that work with report functions and expressions "


    ''' <summary>
    ''' Returns one string of Visual Basic source holding shared Date and String helpers, built by
    ''' appending literal lines; nothing is compiled or run here. Every helper is preceded by an
    ''' empty line, so the functions in the text are separated by blank lines.
    ''' </summary>
    Private Function GetPredefinedFunctionsCode() As String
        Dim sb As String = ""
        ' vbNewLine ends every emitted line, so each literal fragment becomes exactly one line of
        ' the produced source.
        Dim lnbrk As String = vbNewLine
        sb &= "" & lnbrk & lnbrk
        '
        ' code to show how to add a function to Expression Evaluator
        '
        sb &= "    ' DATE FUNCTIONS " & lnbrk
        ' Each date helper is a thin Public Shared wrapper over a Date member; the "num" argument
        ' is an Integer, so fractional amounts cannot be passed to the Add helpers.
        sb &= "    Public Shared Function AddDays(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddDays(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddHours(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddHours(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddMilliseconds(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddMilliseconds(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddMinutes(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddMinutes(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddMonths(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddMonths(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddSeconds(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddSeconds(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function AddYears(ByVal dt As Date, ByVal num As Integer) As Date" & lnbrk
        sb &= "        Return dt.AddYears(num)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' The generated DateDiff uses the String-interval form of the Visual Basic DateDiff, so
        ' the first argument is an interval code such as "d" or "m", not a display format.
        sb &= "    Public Shared Function DateDiff(ByVal format As String, ByVal dt1 As Date, ByVal dt2 As Date) As Integer" & lnbrk
        sb &= "        Return Microsoft.VisualBasic.DateDiff(format, dt1, dt2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function DateOnly(ByVal dt As Date) As Date" & lnbrk
        sb &= "        Return dt.Date" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' Returns the DayOfWeek enumeration as its number: Sunday gives 0 and Saturday gives 6.
        sb &= "    Public Shared Function DayOfWeek(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.DayOfWeek" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function DayOfYear(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.DayOfYear" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' Takes year and month from the given date, so any day in February of a leap year returns
        ' 29, and 28 otherwise.
        sb &= "    Public Shared Function DaysInMonth(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return Date.DaysInMonth(dt.Year, dt.Month)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetDay(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Day" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetHour(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Hour" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' ToLongDateString, ToLongTimeString and the short forms below format with the current
        ' thread culture, so the same date can produce different text on different machines.
        sb &= "    Public Shared Function GetLongDateString(ByVal dt As Date) As String" & lnbrk
        sb &= "        Return dt.ToLongDateString" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetLongTimeString(ByVal dt As Date) As String" & lnbrk
        sb &= "        Return dt.ToLongTimeString" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetMilliseconds(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Millisecond" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetMinute(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Minute" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetMonth(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Month" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetSecond(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Second" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetShortDateString(ByVal dt As Date) As String" & lnbrk
        sb &= "        Return dt.ToShortDateString" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetShortTimeString(ByVal dt As Date) As String" & lnbrk
        sb &= "        Return dt.ToShortTimeString" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' ToUniversalTime treats a date whose Kind is Unspecified as local time before converting
        ' it.
        sb &= "    Public Shared Function GetUniversalTime(ByVal dt As Date) As Date" & lnbrk
        sb &= "        Return dt.ToUniversalTime()" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function GetYear(ByVal dt As Date) As Integer" & lnbrk
        sb &= "        Return dt.Year" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' Unlike the other date helpers this one takes a String, because it checks whether the
        ' text can be converted to a date.
        sb &= "    Public Shared Function IsDate(ByVal dt As String) As Boolean" & lnbrk
        sb &= "        Return Microsoft.VisualBasic.IsDate(dt)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function IsLeapYear(ByVal dt As Date) As Boolean" & lnbrk
        sb &= "        Return Date.IsLeapYear(dt.Year)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function ParseExact(ByVal dt As String, ByVal format As String) As Date" & lnbrk

        ' A DateTimeFormatInfo built with New is culture-independent, so month and day names in
        ' the format are matched against the invariant culture rather than the user's.
        sb &= "        Dim formatInfo As New System.Globalization.DateTimeFormatInfo()" & lnbrk
        sb &= "        Dim d As Date" & lnbrk
        sb &= "        d = Date.ParseExact(dt, format, formatInfo)" & lnbrk
        sb &= "        Return d" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' Date.Now is read on every call, so the result changes between evaluations.
        sb &= "    Public Shared Function SystemDate() As Date" & lnbrk
        sb &= "        Return Date.Now" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    ' STRING FUNCTIONS" & lnbrk


        sb &= "" & lnbrk
        ' The third argument is passed to String.Compare's ignore-case parameter: Compare("Abc",
        ' "abc", True) returns True, while Compare("Abc", "abc", False) returns False.
        sb &= "    Public Shared Function Compare(ByVal str1 As String, ByVal str2 As String, ByVal caseInsensitive As Boolean) As Boolean" & lnbrk
        sb &= "        If String.Compare(str1, str2, caseInsensitive) = 0 Then" & lnbrk
        sb &= "            Return True" & lnbrk
        sb &= "        Else" & lnbrk
        sb &= "            Return False" & lnbrk
        sb &= "        End If" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Concat(ByVal str1 As String, ByVal str2 As String) As String" & lnbrk
        sb &= "        Return String.Concat(str1, str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function StringContains(ByVal str1 As String, ByVal str2 As String) As Boolean" & lnbrk
        sb &= "        Return str1.Contains(str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function EndsWith(ByVal str1 As String, ByVal str2 As String) As Boolean" & lnbrk
        sb &= "        Return str1.EndsWith(str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' The value parameter is an Object, so numbers and dates can be formatted with a Visual
        ' Basic format string such as "#,##0.00".
        sb &= "    Public Shared Function Format(ByVal str1 As Object, ByVal formatStr As String) As String" & lnbrk
        sb &= "        Return Microsoft.VisualBasic.Format(str1, formatStr)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function IndexOf(ByVal str1 As String, ByVal str2 As String) As Integer" & lnbrk
        sb &= "        Return str1.IndexOf(str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' InString is one-based and returns 0 when the text is not found, while IndexOf above is
        ' zero-based and returns -1: for "abc" and "b", InString gives 2 and IndexOf gives 1.
        sb &= "    Public Shared Function InString(ByVal str1 As String, ByVal str2 As String) As Integer" & lnbrk
        sb &= "        Return Microsoft.VisualBasic.InStr(str1, str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Insert(ByVal str1 As String, ByVal str2 As String, ByVal pos As Integer) As String" & lnbrk
        sb &= "        Return str1.Insert(pos, str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' Treats Nothing and the empty string the same, so it returns True for either input.
        sb &= "    Public Shared Function IsNullOrEmpty(ByVal str As String) As Boolean" & lnbrk
        sb &= "        If str Is Nothing Then Return True" & lnbrk
        ' The doubled quotes inside the literal emit a pair of quotes, so the produced line reads
        ' str = "" in the generated source.
        sb &= "        If str = """" Then Return True" & lnbrk
        sb &= "        Return False" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function LastIndexOf(ByVal str1 As String, ByVal str2 As String) As Integer" & lnbrk
        sb &= "        Return str1.LastIndexOf(str2)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' The pad character is taken as a String and passed where PadLeft expects a Char, so only
        ' its first character is used.
        sb &= "    Public Shared Function PadLeft(ByVal str1 As String, ByVal c As String, ByVal totalLength As Integer) As String" & lnbrk
        sb &= "        Return str1.PadLeft(totalLength, c)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function PadRight(ByVal str1 As String, ByVal c As String, ByVal totalLength As Integer) As String" & lnbrk
        sb &= "        Return str1.PadRight(totalLength, c)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Remove(ByVal str1 As String, ByVal StartPos As Integer, ByVal NumChars As Integer) As String" & lnbrk
        sb &= "        Return str1.Remove(StartPos, NumChars)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Replace(ByVal str1 As String, ByVal valueToSearchFor As String, ByVal replaceWithValue As String) As String" & lnbrk
        ' This is the only string helper that checks for Nothing itself; it returns Nothing for a
        ' Nothing input instead of calling Replace on it.
        sb &= "        If Not(str1 Is Nothing) Then " & lnbrk
        sb &= "             Return str1.Replace(valueToSearchFor, replaceWithValue)" & lnbrk
        sb &= "        Else" & lnbrk
        sb &= "             Return Nothing" & lnbrk
        sb &= "        End If" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function StartsWith(ByVal str1 As String, ByVal valueToSearchFor As String) As Boolean" & lnbrk
        sb &= "        Return str1.StartsWith(valueToSearchFor)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Substring(ByVal str1 As String, ByVal StartPos As Integer, ByVal numChars As Integer) As String" & lnbrk
        ' A start position past the end returns an empty string. For example, Substring("abc", 5,
        ' 1) gives "". A start within range still goes to String.Substring with the requested
        ' length.
        sb &= "        If StartPos > str1.Length Then Return """"" & lnbrk
        sb &= "        Return str1.Substring(StartPos, numChars)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function ToUpper(ByVal str As String) As String" & lnbrk
        sb &= "        Return str.ToUpper()" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function ToLower(ByVal str As String) As String" & lnbrk
        sb &= "        Return str.ToLower()" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function TrimChars(ByVal str As String, ByVal CharToTrim As String) As String" & lnbrk
        ' Builds a one-element Char array from the argument, so only that single character is
        ' trimmed from both ends.
        sb &= "        Dim c() As Char" & lnbrk
        sb &= "        ReDim c(0)" & lnbrk
        sb &= "        c(0) = CharToTrim" & lnbrk
        sb &= "        Return str.Trim(c)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function Trim(ByVal str As String) As String" & lnbrk
        sb &= "        Return str.Trim" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        ' TrimEnd and TrimStart below use the same one-character array but remove the character
        ' from only one side.
        sb &= "    Public Shared Function TrimEnd(ByVal str As String, ByVal CharToTrim As String) As String" & lnbrk
        sb &= "        Dim c() As Char" & lnbrk
        sb &= "        ReDim c(0)" & lnbrk
        sb &= "        c(0) = CharToTrim" & lnbrk
        sb &= "        Return str.TrimEnd(c)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk
        sb &= "    Public Shared Function TrimStart(ByVal str As String, ByVal CharToTrim As String) As String" & lnbrk
        sb &= "        Dim c() As Char" & lnbrk
        sb &= "        ReDim c(0)" & lnbrk
        sb &= "        c(0) = CharToTrim" & lnbrk
        sb &= "        Return str.TrimStart(c)" & lnbrk
        sb &= "    End Function" & lnbrk

        sb &= "" & lnbrk & lnbrk

        Return sb
    End Function


#End Region
#Region " Custom Menu Items "

    ''' <summary>
    ''' Runs when the grid is about to show a context menu and adds custom items only for field
    ''' header menus. First it sets flags from the clicked field, then it appends groups of items to
    ''' the grid's own menu. Every item except Create Custom Group carries the field in its Tag.
    ''' </summary>
    Private Sub grd_ShowMenu(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridMenuEventArgs) Handles grd.ShowMenu

        ' Defaults: Remove Field is offered and every other optional group is hidden, unless the
        ' checks below change a flag.
        Dim topLevelField As Boolean = True
        Dim showFunctionMenu As Boolean = False
        Dim showDateMenu As Boolean = False
        Dim showMovable As Boolean = False
        Dim canSort As Boolean = False

        If e.MenuType = DevExpress.XtraPivotGrid.PivotGridMenuType.Header Then

            If Not e.Field Is Nothing Then

                ' The function, move and sort flags are only set inside this check, so a field
                ' whose UnboundFieldName is Nothing never gets the Edit Function, Move To or
                ' Custom Sort items.
                If Not e.Field.UnboundFieldName Is Nothing Then


                    ' A field with this unbound name clears topLevelField, which only removes the
                    ' Remove Field item at the end of the menu.
                    If e.Field.UnboundFieldName = "pivot$dataField$" Then

                        topLevelField = False
                    End If

                    ' Unbound fields whose name begins with this prefix get the Edit Function
                    ' item.
                    If e.Field.UnboundFieldName.StartsWith("bsFnX") Then

                        showFunctionMenu = True
                    End If

                    ' Move To is offered only for fields currently in the filter area.
                    If e.Field.Area = PivotArea.FilterArea Then

                        showMovable = True
                    End If

                    ' Custom Sort is offered only for row-area fields, because the sort handlers
                    ' work through row levels.
                    If e.Field.Area = PivotArea.RowArea Then

                        canSort = True
                    End If

                End If

                ' A date field grouped by a part of its dates holds that part's type, so it keeps the menu.
                If e.Field.DataType Is GetType(DateTime) OrElse e.Field.GroupInterval <> PivotGroupInterval.Default Then

                    showDateMenu = True
                End If

            End If

            ' These are the grid's own menu items, so the new items are appended after the
            ' built-in ones.
            Dim popupMenu As DevExpress.Utils.Menu.DXPopupMenu = e.Menu

            ' Add new items to the popup menu
            Dim SubMenuItem As New DXSubMenuItem("Align")
            ' The Align submenu is always added, and BeginGroup draws a separator above it.
            SubMenuItem.BeginGroup = True
            popupMenu.Items.Add(SubMenuItem)

            Dim item As DXMenuItem

            item = New DXMenuItem("Left", AddressOf SetAlignmentLeft)
            ' The click handlers read the target field from Tag; when e.Field is Nothing the Tag
            ' is Nothing as well.
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Center", AddressOf SetAlignmentCenter)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Right", AddressOf SetAlignmentRight)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            ' declare pivot row and column subitems
            Dim pivotSubItems As DXSubMenuItem
            ' declare pivot area subitems
            Dim pivotAreaSubItems As DXSubMenuItem

            ' The Move To submenu has three area submenus, each with Far and Near items, and each
            ' item has its own handler.
            If showMovable = True Then

                pivotSubItems = New DXSubMenuItem("Move To")
                popupMenu.Items.Add(pivotSubItems)

                ' area far near move to menu items.
                pivotAreaSubItems = New DXSubMenuItem("Row Area ")
                pivotSubItems.Items.Add(pivotAreaSubItems)

                ' move to row area far
                item = New DXMenuItem("Far", AddressOf MoveToRowAreaFar)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)

                ' move to row area near
                item = New DXMenuItem("Near", AddressOf MoveToRowAreaNear)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)

                ' area far near move to menu items.
                pivotAreaSubItems = New DXSubMenuItem("Column Area ")
                pivotSubItems.Items.Add(pivotAreaSubItems)

                ' move to column area far
                item = New DXMenuItem("Far", AddressOf MoveToColumnAreaFar)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)

                ' move to column area near
                item = New DXMenuItem("Near", AddressOf MoveToColumnAreaNear)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)

                ' area far near move to menu items.
                pivotAreaSubItems = New DXSubMenuItem("Data Area ")
                pivotSubItems.Items.Add(pivotAreaSubItems)

                ' move to data area far
                item = New DXMenuItem("Far", AddressOf MoveToDataAreaFar)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)

                ' move to data area near
                item = New DXMenuItem("Near", AddressOf MoveToDataAreaNear)
                item.Tag = e.Field
                pivotAreaSubItems.Items.Add(item)
            End If

            If canSort Then

                ' SubMenuItem is reused here; the Align submenu was already added to the menu, so
                ' reassigning the variable does not remove it.
                SubMenuItem = New DXSubMenuItem("Custom Sort")
                popupMenu.Items.Add(SubMenuItem)

                item = New DXMenuItem("Across Groups - Ascending", AddressOf SortAcrossGroupsAsc)
                item.Tag = e.Field
                SubMenuItem.Items.Add(item)

                item = New DXMenuItem("Across Groups - Decending", AddressOf SortAcrossGroupsDesc)
                item.Tag = e.Field
                SubMenuItem.Items.Add(item)

                item = New DXMenuItem("Clear Custom Sorting", AddressOf SortAcrossGroupsClear)
                item.Tag = e.Field
                SubMenuItem.Items.Add(item)
            End If

            ' Format Field and Edit Column Header each begin a new separated group.
            item = New DXMenuItem("Format Field", AddressOf FormatField_Click)
            item.BeginGroup = True
            item.Tag = e.Field
            popupMenu.Items.Add(item)

            item = New DXMenuItem("Remove Formatting", AddressOf RemoveFormatting_Click)
            item.Tag = e.Field
            popupMenu.Items.Add(item)

            item = New DXMenuItem("Edit Column Header", AddressOf EditColumnHeader_Click)
            item.BeginGroup = True
            item.Tag = e.Field
            popupMenu.Items.Add(item)

            item = New DXMenuItem("Duplicate Field", AddressOf DuplicateField)
            item.Tag = e.Field
            popupMenu.Items.Add(item)

            ' The date group appears for DateTime fields and for any field already grouped by an
            ' interval.
            If showDateMenu Then
            ' create a new sub menu item
            SubMenuItem = New DXSubMenuItem("Date Interval")
            SubMenuItem.BeginGroup = True
            popupMenu.Items.Add(SubMenuItem)


            ' Every Date Interval item uses the same handler, so the item's caption is the only
            ' thing that tells them apart; changing a caption changes which interval the click
            ' selects.
            item = New DXMenuItem("Date", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Day", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Day of Week", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Day of Year", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Month", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Quarter", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Week of Month", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Week of Year", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Year", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)


            item = New DXMenuItem("Hour", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)


            ' The Age items are added after Hour; their order here is the order they appear in the
            ' menu.
            item = New DXMenuItem("Day Age", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Month Age", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Week Age", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)

            item = New DXMenuItem("Year Age", AddressOf SetDateInterval)
            item.Tag = e.Field
            SubMenuItem.Items.Add(item)
            End If


            ' Top N starts a new separated group after the optional date submenu.
            item = New DXMenuItem("Top N", AddressOf TopN_Click)
            item.Tag = e.Field
            item.BeginGroup = True
            popupMenu.Items.Add(item)

            item = New DXMenuItem("Create Custom Group", AddressOf CreateCustomGroup_Click)
            ' This item's Tag is the whole menu event argument, not e.Field, so its handler
            ' receives the menu type and field together.
            item.Tag = e
            popupMenu.Items.Add(item)

            ' Edit Function is shown only for the prefixed unbound function fields found above.
            If showFunctionMenu Then

                item = New DXMenuItem("Edit Function", AddressOf EditFunctionMenuItem)
                item.Tag = e.Field
                popupMenu.Items.Add(item)
            End If

            ' Remove Field is last and set off by a separator; it is hidden only for the data
            ' field.
            If topLevelField = True Then

                item = New DXMenuItem("Remove Field", AddressOf RemoveField_Click)
                item.Tag = e.Field
                item.BeginGroup = True
                popupMenu.Items.Add(item)
            End If

        End If

    End Sub


#End Region

    ''' <summary>
    ''' The Ascending and Descending menu items both go through SortAcrossGroups with a fixed
    ''' direction string.
    ''' </summary>
    Private Sub SortAcrossGroupsAsc(ByVal sender As Object, ByVal e As System.EventArgs)

        SortAcrossGroups(sender, e, "ASCENDING")
    End Sub

    Private Sub SortAcrossGroupsDesc(ByVal sender As Object, ByVal e As System.EventArgs)

        SortAcrossGroups(sender, e, "DESCENDING")
    End Sub

    ''' <summary>
    ''' Removes any across-group sort. It saves an empty field name for the current view, forgets
    ''' the current custom sort field, clears data-level sorts and, when the clicked item carries a
    ''' field, resets every grid field to the default sort mode.
    ''' </summary>
    Private Sub SortAcrossGroupsClear(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mi As DXMenuItem = Nothing
        Dim pgf As PivotGridField = Nothing

        Dim viewName As String = GetCurrentViewName()
        ' Saving an empty field name is how the stored custom sort for the view is cleared; the
        ' direction passed with it is "ASCENDING".
        m_Report.Views.UpdateCustomSort(viewName, "", "ASCENDING")

        ' Clearing this field means later code no longer sees a field as the active custom sort.
        CurrentCustomSortField = Nothing


        ClearDataLevelSorts()

        mi = sender
        If Not mi Is Nothing Then

            ' The grid fields are reset only when the item has a Tag, so a Clear item opened on a
            ' header with no field leaves the grid's sort modes unchanged.
            If Not mi.Tag Is Nothing Then

                ' The loop resets all fields, not just the one that was clicked, because a custom
                ' sort may have been placed on several outer row levels.
                For Each pgf In grd.Fields

                    pgf.SortMode = DevExpress.XtraPivotGrid.PivotSortMode.Default
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies an across-group sort for the clicked row field. It saves the field and direction on
    ''' the current view, then marks each row level above the field for custom sorting in that
    ''' direction.
    ''' </summary>
    Private Sub SortAcrossGroups(ByVal sender As Object, ByVal e As System.EventArgs, ByVal direction As String)

        Dim mi As DXMenuItem = Nothing
        Dim pgf As PivotGridField = Nothing
        Dim idx As Integer = 0

        Dim viewName As String = GetCurrentViewName()

        ClearDataLevelSorts()
        ' The clear must come first: it resets all sort modes and the saved custom sort, and the
        ' lines below then set the new values. If the order were reversed, the new sort would be
        ' wiped.
        SortAcrossGroupsClear(sender, e)

        mi = sender
        If Not mi Is Nothing Then

            If Not mi.Tag Is Nothing Then

                pgf = mi.Tag
                ' The field name and direction are saved on the report's view before the grid is
                ' changed, so the view keeps the sort choice.
                m_Report.Views.UpdateCustomSort(viewName, pgf.FieldName, direction)

                CurrentCustomSortField = pgf

                If Not pgf Is Nothing Then


                    ' Only the outer row levels are changed, not the clicked field itself. For a
                    ' field at AreaIndex 2, levels 0 and 1 get custom sorting. A field at
                    ' AreaIndex 0 only has its choice saved on the view and remembered as the
                    ' current field.
                    If pgf.AreaIndex > 0 Then

                        For areaIdx As Integer = 0 To pgf.AreaIndex - 1

                            idx = -1
                            ' find the row area field at level areaIdx
                            For Each df As PivotGridField In grd.Fields

                                ' When more than one row field has the same AreaIndex, idx ends up
                                ' as the last one found, because the loop does not stop at the
                                ' first match.
                                If df.Area = PivotArea.RowArea Then

                                    If df.AreaIndex = areaIdx Then
                                        idx = df.Index
                                    End If
                                End If
                            Next

                            ' The custom mode is set before the order; the saved field and
                            ' direction are presumably used when the grid compares values at that
                            ' level.
                            grd.Fields(idx).SortMode = PivotSortMode.Custom

                            ' Only "ASCENDING" and "DESCENDING" change the order, compared without
                            ' regard to case; any other text still sets custom mode but keeps the
                            ' current order.
                            Select Case direction.ToUpper()

                                Case "ASCENDING"
                                    grd.Fields(idx).SortOrder = PivotSortOrder.Ascending
                                Case "DESCENDING"
                                    grd.Fields(idx).SortOrder = PivotSortOrder.Descending
                            End Select

                        Next

                    End If
                End If
            End If
        End If

    End Sub

End Class
End Namespace
