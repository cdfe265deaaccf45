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

    ''' <summary>Presses OK on every message box that opens while the test runs, and keeps their texts.</summary>
    Function AnswerMessageBoxes() As List(Of String)
        Dim seen As New List(Of String)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    Dim mb As NorteVo.bsMsgBox = TryCast(f, NorteVo.bsMsgBox)
                                    If mb IsNot Nothing AndAlso mb.Visible Then
                                        seen.Add(mb.Message)
                                        mb.Close()
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return seen
    End Function
End Module
