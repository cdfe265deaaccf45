' Reindents Visual Basic source text by tracking block nesting line by line. PrettyCode splits
' TextIn on SplitChars, trims each line and appends it to TextOut behind the current Tabs prefix.
' Before a line is appended, AdjustTabsEndings lowers NumTabs for closing and mid-block keywords;
' after it, AdjustTabsAll raises NumTabs for openers. Both end in BuildTabs, which turns NumTabs
' into the Tabs prefix. NumTabs, Tabs and TextOut are never reset here, so a second PrettyCode
' call continues the old depth and appends to the same output.
Namespace CREditors
Public Class CRVBPrettyCode
    Public TextIn As String = ""
    Public TextOut As New Text.StringBuilder
    ''' <summary>
    ''' Used both to split TextIn and as the terminator written after every output line.
    ''' </summary>
    Public SplitChars As String = vbLf
    Public Tabs As String = ""
    Public NumTabs As Integer = 0
    Public Sub PrettyCode()
        Dim lines() As String
        ' Trimming these from both ends throws away the old indentation so only NumTabs decides
        ' the new one; with CRLF input it also drops the CR left at each line end.
        Dim charsDontWant() As Char = {" ", vbTab, vbCr, vbLf}
        lines = TextIn.Split(SplitChars)
        Dim myLine As String
        Dim myResult As String
        For Each myLine In lines
            myResult = myLine.TrimStart(charsDontWant).TrimEnd(charsDontWant)
            myResult = myResult.Replace(vbCr, " ")
            ' Closers are applied before writing, so "End Sub" lands at its opener's depth.
            Me.AdjustTabsEndings(myResult)
            TextOut.Append(Tabs & myResult & SplitChars)
            ' Openers are applied after writing. Example: at NumTabs 1, "Public Sub Foo()" is
            ' written with one tab and NumTabs becomes 2; the body gets two tabs; "End Sub" drops
            ' to 1 before being written.
            Me.AdjustTabsAll(myResult)
        Next
    End Sub
    ''' <summary>
    ''' Each keyword test is independent, so one line can raise the level more than once.
    ''' </summary>
    Private Sub AdjustTabsAll(ByVal line As String)
        Dim newline As String
        ' Blank lines skip BuildTabs, so Tabs keeps its last value.
        If line.Length = 0 Then Return
        newline = line.TrimStart(" ")
        newline = newline.TrimStart(vbTab)
        If newline.Length >= 6 Then
            If newline.Substring(0, 6) = "Return" Then
                NumTabs -= 1
            End If
        End If
        If Trim(line) <> "End Class" Then
            ' " Class " needs a space on both sides, and line(0) <> "'" skips comment lines; Enum,
            ' Sub, Function and Property below follow the same pattern.
            If InStr(line, " Class ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        End If
        If Trim(line) <> "End Enum" Then
            If InStr(line, " Enum ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            ' On the matching End line only a negative NumTabs is reset; the decrement already
            ' happened in AdjustTabsEndings.
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Sub" Then
            If InStr(line, " Sub ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Function" Then
            If InStr(line, " Function ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Property" Then
            If InStr(line, " Property ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Get" Then
            If line.Length >= 3 Then
                ' "Get" opens a block when the line is three or four characters long or its fifth
                ' character is not a letter or digit; "GetValue(x)" does not.
                If line.Substring(0, 3) = "Get" Then
                    If line.Length <= 3 Then
                        NumTabs += 1
                    Else
                        If line.Length > 4 Then
                            If Char.IsLetterOrDigit(line(4)) = False Then
                                NumTabs += 1
                            End If
                        Else
                            NumTabs += 1
                        End If
                    End If

                End If
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Set" Then
            ' And binds tighter than Or, so the comment test applies only to the "Set(" match.
            If InStr(line, "Set ") > 0 Or InStr(line, "Set(") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End If" Then
            If line.Length >= 3 Then
                If line.Substring(0, 3) = "If " Then
                    ' An "If " line that also contains "End If" opens nothing.
                    If (InStr(line, "End If") = 0) Then NumTabs += 1
                End If
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "Loop" Then
            If InStr(line, "Do Until ") > 0 Or InStr(line, "Do While ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "Next" Then
            If InStr(line, "For ") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Try" Then
            If line.Length >= 3 Then
                If line.Substring(0, 3) = "Try" Then
                    NumTabs += 1
                End If
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Select" Then
            If InStr(line, "Select Case") > 0 And line(0) <> "'" Then
                ' Select opens two levels so Case sits one in and its body two. Example: at 0,
                ' "Select Case x" gives 2; "Case 1" is written at 1 and returns to 2; "End Select"
                ' gives 0.
                NumTabs += 2
            End If
        Else
            If NumTabs < 0 Then
                NumTabs = 0
            End If
        End If
        If Trim(line) <> "End Namespace" Then
            If InStr(line, "Namespace") > 0 And line(0) <> "'" Then
                NumTabs += 1
            End If
        End If
        ' Case, Else, ElseIf, Catch and Finally were lowered by one in AdjustTabsEndings; raising
        ' them here keeps their bodies one deeper.
        If line.Length >= 4 Then
            If line.Substring(0, 4) = "Case" Then
                NumTabs += 1
            End If
        End If
        If Trim(line) = "Else" Then
            NumTabs += 1
        End If
        If line.Length >= 6 Then
            If line.Substring(0, 6) = "ElseIf" Then NumTabs += 1
        End If
        If line.Length >= 5 Then
            If line.Substring(0, 5) = "Catch" Then NumTabs += 1
        End If
        If Trim(line) = "Finally" Then NumTabs += 1
        BuildTabs()
    End Sub
    ''' <summary>
    ''' End and Exit keywords match only the whole trimmed line, while ElseIf, Case and Catch match
    ''' as prefixes.
    ''' </summary>
    Private Sub AdjustTabsEndings(ByVal line As String)
        If line.Length = 0 Then Return
        If Trim(line) = "End Class" Then NumTabs -= 1
        If Trim(line) = "End Enum" Then NumTabs -= 1
        If Trim(line) = "End Sub" Then NumTabs -= 1
        If Trim(line) = "End Function" Then NumTabs -= 1
        If Trim(line) = "End Property" Then NumTabs -= 1
        If Trim(line) = "End Get" Then NumTabs -= 1
        If Trim(line) = "End Set" Then NumTabs -= 1
        If Trim(line) = "End If" Then NumTabs -= 1
        If Trim(line) = "Else" Then NumTabs -= 1
        If line.Length >= 6 Then
            If line.Substring(0, 6) = "ElseIf" Then NumTabs -= 1
        End If
        If line.Length >= 4 Then
            If line.Substring(0, 4) = "Case" Then NumTabs -= 1
        End If
        If line.Length >= 5 Then
            If line.Substring(0, 5) = "Catch" Then NumTabs -= 1
        End If
        If Trim(line) = "Exit Sub" Then NumTabs -= 1
        If Trim(line) = "Exit Function" Then NumTabs -= 1
        If Trim(line) = "Exit For" Then NumTabs -= 1
        If Trim(line) = "Exit Do" Then NumTabs -= 1
        If Trim(line) = "Finally" Then NumTabs -= 1
        If Trim(line) = "Loop" Then NumTabs -= 1
        If Trim(line) = "Next" Then NumTabs -= 1
        If Trim(line) = "End Try" Then NumTabs -= 1
        If Trim(line) = "End Select" Then NumTabs -= 2
        If Trim(line) = "End Structure" Then NumTabs -= 1
        If Trim(line) = "End Namespace" Then NumTabs -= 1
        BuildTabs()
    End Sub
    ''' <summary>
    ''' NumTabs 3 gives three tabs; zero or below gives an empty prefix and resets NumTabs to 0, so
    ''' surplus closers never carry a negative depth forward.
    ''' </summary>
    Private Sub BuildTabs()
        Tabs = ""
        If NumTabs >= 1 Then
            For i = 0 To NumTabs - 1
                Tabs += vbTab
            Next
        Else
            NumTabs = 0
            Tabs = ""
        End If
    End Sub
End Class
End Namespace
