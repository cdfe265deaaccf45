Imports System.Windows.Forms

''' <summary>Drives the program's forms the way a user does: finds controls by name, clicks, answers dialogs.</summary>
Friend Module FormHelpers

    ''' <summary>Runs the message loop until done() holds or the time is up.</summary>
    Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A form's designer field (a WithEvents control or a private member) read by its name.</summary>
    Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim p = owner.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(owner, Nothing), T)
        Return DirectCast(owner.GetType.GetField(name, flags).GetValue(owner), T)
    End Function

    ''' <summary>The first visible button with this text under parent.</summary>
    Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text AndAlso c.Visible AndAlso c.Enabled Then Return DirectCast(c, Button)
            Dim b As Button = FindButton(c, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Hands the next form of type T that opens to answer (which closes it), once its Load is over.</summary>
    Sub AnswerNext(Of T As Form)(ByVal answer As Action(Of T))
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible AndAlso Loaded(f) Then
                                        tm.Stop()
                                        answer(DirectCast(f, T))
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Whether a form's Load has returned: a Load that pumps messages (a status line's DoEvents) shows the form
    ''' before its rows are there. Mono's Form keeps this in is_loaded.</summary>
    Private Function Loaded(ByVal f As Form) As Boolean
        Dim fi As Reflection.FieldInfo = GetType(Form).GetField("is_loaded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return fi Is Nothing OrElse CBool(fi.GetValue(f))
    End Function

    ''' <summary>Raises a control's protected event method (OnDoubleClick and the like), as a user's action does.</summary>
    Sub Raise(ByVal c As Control, ByVal method As String)
        c.GetType.GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(EventArgs)}, Nothing).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private m_Seen As List(Of String)
    Private m_Answerer As Timer
    ''' <summary>While this holds, the closer leaves the boxes to another answerer (039's Session.Answer).</summary>
    Friend StandAside As Func(Of Boolean) = Function() False

    ''' <summary>
    ''' Closes every message box that opens from now on and keeps its text in the list returned
    ''' (one list at a time: a later call starts a new list).
    ''' </summary>
    Function AnswerMessageBoxes() As List(Of String)
        m_Seen = New List(Of String)
        If m_Answerer Is Nothing Then
            m_Answerer = New Timer With {.Interval = 100}
            AddHandler m_Answerer.Tick, Sub()
                                            If StandAside() Then Exit Sub
                                            For Each f As Form In Application.OpenForms
                                                Dim mb As NorteVo.bsMsgBox = TryCast(f, NorteVo.bsMsgBox)
                                                If mb IsNot Nothing AndAlso mb.Visible Then
                                                    m_Seen.Add(mb.Message)
                                                    mb.Close()
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
            m_Answerer.Start()
        End If
        Return m_Seen
    End Function
End Module
