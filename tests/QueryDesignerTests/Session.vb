Imports System.Windows.Forms
Imports MySqlConnector
Imports QueryDesigner

''' <summary>039 as its user meets it: signed on through the sign-on form, the main window open.</summary>
Friend Module Session

    Public Const MariaDB As String = "Server=127.0.0.1;Database=crtest;Uid=crtest;Pwd=crtest"

    ''' <summary>The main window of a user signed on through the sign-on form.</summary>
    Function SignOn(ByVal S As ServiceFixture, Optional ByVal user As String = "admin", Optional ByVal password As String = "admin") As MainForm
        Using f As New SignOnForm
            f.Show()
            Field(Of Control)(f, "txtServer").Text = New Uri(S.Url).Authority
            Field(Of Control)(f, "txtUserName").Text = user
            Field(Of Control)(f, "txtPassword").Text = password
            Field(Of Button)(f, "btnOK").PerformClick()
            Dim m As New MainForm(f.SignOn)
            AddHandler m.Disposed, Sub() m_Messages = Nothing
            m.Show()
            Return m
        End Using
    End Function

    ''' <summary>Clicks a menu entry of the main window and gives back the window of type T it opened.</summary>
    Function Open(Of T As System.Windows.Forms.Form)(ByVal m As MainForm, ByVal menu As String) As T
        Field(Of ToolStripMenuItem)(m, menu).PerformClick()
        Dim f As T = Nothing
        PumpUntil(Function()
                      f = m.MdiChildren.OfType(Of T).FirstOrDefault
                      Return f IsNot Nothing
                  End Function, 30)
        Return f
    End Function

    Private m_Messages As List(Of String)
    Private m_Yes As Boolean
    Private m_Answerer As Timer

    ''' <summary>
    ''' Answers every message box that opens from now on until the signed-on main window closes (Yes to a question when
    ''' yes is set, else No or OK) and keeps its text in the list returned; a later call starts a new list. FormHelpers'
    ''' box closer stands aside meanwhile.
    ''' </summary>
    Function Answer(Optional ByVal yes As Boolean = False) As List(Of String)
        m_Messages = New List(Of String)
        m_Yes = yes
        If m_Answerer Is Nothing Then
            StandAside = Function() m_Messages IsNot Nothing
            m_Answerer = New Timer With {.Interval = 100}
            AddHandler m_Answerer.Tick, Sub()
                                            If m_Messages Is Nothing Then Exit Sub
                                            For Each f As System.Windows.Forms.Form In Application.OpenForms
                                                Dim mb As NorteVo.bsMsgBox = TryCast(f, NorteVo.bsMsgBox)
                                                If mb IsNot Nothing AndAlso mb.Visible Then
                                                    m_Messages.Add(mb.Message)
                                                    For Each b As String In If(m_Yes, {"btnYes", "btnOK"}, {"btnNo", "btnOK"})
                                                        Dim button = Field(Of DevExpress.XtraEditors.SimpleButton)(mb, b)
                                                        If button.Visible Then
                                                            button.PerformClick()
                                                            Exit Sub
                                                        End If
                                                    Next
                                                    mb.Close()
                                                    Exit Sub
                                                End If
                                            Next
                                        End Sub
            m_Answerer.Start()
        End If
        Return m_Messages
    End Function

    ''' <summary>Clicks a side-bar link.</summary>
    Sub Click(ByVal item As DevExpress.XtraNavBar.NavBarItem)
        item.GetType.GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(item, Nothing)
    End Sub

    Function Scalar(ByVal sql As String) As Object
        Using c As New MySqlConnection(MariaDB), cmd As New MySqlCommand(sql, c)
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Sub Exec(ByVal sql As String)
        Scalar(sql)
    End Sub

    ''' <summary>A MariaDB table name of its own for a test.</summary>
    Function NewTableName() As String
        Return "QDPB" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
    End Function
End Module
