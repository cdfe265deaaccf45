Imports DorbeTo

''' <summary>
''' A form holding one DorbeToControl set up as 039's ConditionBuilder sets up its SQL editors, and keys typed
''' into whichever control has the focus through the Windows Forms message path (key down, char, key up).
''' </summary>
Friend NotInheritable Class EditorHost
    Implements IDisposable

    Public ReadOnly Form As New Form With {.Size = New Size(600, 400)}
    Public ReadOnly Editor As New DorbeToControl

    Public Sub New(ByVal highlighting As String, ByVal corlib As CRReflection.CRCorLibMethods)
        Editor.AutoScroll = True
        Editor.CustomTriggers = False
        Editor.Dock = DockStyle.Fill
        Editor.EnableFolding = False
        Editor.IsIconBarVisible = False
        Editor.PopupListsEnabled = True
        Editor.ReflectionClass = Nothing
        Editor.ShowLineNumbers = True
        Editor.Editable = True
        Form.Controls.Add(Editor)
        Form.Show()
        Editor.SetHighlighting(highlighting)
        If corlib IsNot Nothing Then Editor.SetCorlib(corlib)
        Editor.ActiveTextAreaControl.TextArea.Focus()
        Pump()
    End Sub

    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Private Shared Function FocusedIn(ByVal c As Control) As Control
        If c.Focused Then Return c
        For Each child As Control In c.Controls
            Dim found As Control = FocusedIn(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Sub Send(ByVal msg As Integer, ByVal wParam As Integer)
        Dim target As Control = Nothing
        For Each f As Form In Application.OpenForms
            If target Is Nothing Then target = FocusedIn(f)
        Next
        Dim m As Message = Message.Create(target.Handle, msg, New IntPtr(wParam), IntPtr.Zero)
        If Not target.PreProcessMessage(m) Then
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {m})
        End If
        Pump()
    End Sub

    Public Shared Sub Key(ByVal vk As Keys, Optional ByVal ch As Char = Nothing)
        Send(&H100, vk)
        If ch <> Nothing Then Send(&H102, AscW(ch))
        Send(&H101, vk)
    End Sub

    Public Shared Sub Type(ByVal text As String)
        For Each ch As Char In text
            Dim vk As Keys = Keys.OemQuestion
            If Char.IsLetter(ch) Then vk = CType(Keys.A + AscW(Char.ToUpper(ch)) - AscW("A"c), Keys)
            If Char.IsDigit(ch) Then vk = CType(Keys.D0 + AscW(ch) - AscW("0"c), Keys)
            If ch = "."c Then vk = Keys.OemPeriod
            If ch = "("c Then vk = Keys.D9
            If ch = " "c Then vk = Keys.Space
            Key(vk, ch)
        Next
    End Sub

    ''' <summary>The visible pop-up form whose one control is of type T, or Nothing.</summary>
    Public Shared Function PopUp(Of T As Control)() As T
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Controls.Count = 1 AndAlso TypeOf f.Controls(0) Is T Then Return CType(f.Controls(0), T)
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        Pump()
    End Sub
End Class
