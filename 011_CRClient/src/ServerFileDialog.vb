Imports PelreTo.PririRia

''' <summary>
''' Picks a folder (and with ShowFiles a file) on the server, from the server's own folder down; each folder's contents
''' come from the server (SENDDIRECTORYINFO) when it is opened. SelectedPath is the picked path, or "CANCEL".
''' </summary>
Public Class ServerFileDialog
    Inherits Form

    Private ReadOnly m_Conn As SmartConnection
    Private WithEvents Tree As New TreeView With {.Dock = DockStyle.Fill, .PathSeparator = "\", .HideSelection = False}

    Public Property ShowFiles() As Boolean = True
    Public Property SelectedPath() As String = "CANCEL"

    Public Sub New(ByVal conn As SmartConnection)
        m_Conn = conn
        Text = "Server folder"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 400)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim ok As New Button With {.Text = "OK"}
        AddHandler ok.Click, Sub()
                                 If Tree.SelectedNode Is Nothing Then Return
                                 SelectedPath = Tree.SelectedNode.FullPath
                                 DialogResult = DialogResult.OK
                             End Sub
        buttons.Controls.AddRange({cancel, ok})
        Controls.AddRange({Tree, buttons})
        CancelButton = cancel
        Dim root As String = If(CurrentServerPath, "\").TrimEnd("\"c)
        Tree.Nodes.Add(root).Nodes.Add("")
    End Sub

    Private Sub Tree_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles Tree.BeforeExpand
        If e.Node.Nodes.Count <> 1 OrElse e.Node.Nodes(0).Text <> "" Then Return
        e.Node.Nodes.Clear()
        Dim w As New CRSendAndWaitForm(m_Conn, ServerWaitTime)
        Dim cmd As New CRProcessCommand("SENDDIRECTORYINFO", CRProcessCommand.CRCommandState.Request)
        cmd.ObjectToProcess = New CRSimpleMessage(e.Node.FullPath & "\")
        w.SendObject = cmd
        w.SendOnShowDialog = True
        w.HideWindow = True
        w.ExpectedReturnCommand = "PROCESSDIRECTORYINFO"
        w.ShowDialog(Me)
        Dim reply As CRProcessCommand = If(w.TimedOutFlag, Nothing, TryCast(w.ReturnObject, CRProcessCommand))
        w.UnHookEvents()
        w.Dispose()
        Dim info As CRServerDirectoryInfo = If(reply Is Nothing, Nothing, TryCast(reply.ObjectToProcess, CRServerDirectoryInfo))
        If info Is Nothing OrElse info.ServerDirectories Is Nothing Then Return
        For Each d As IO.DirectoryInfo In info.ServerDirectories
            e.Node.Nodes.Add(d.Name).Nodes.Add("")
        Next
        If ShowFiles AndAlso info.ServerFiles IsNot Nothing Then
            For Each f As IO.FileInfo In info.ServerFiles
                e.Node.Nodes.Add(f.Name)
            Next
        End If
    End Sub
End Class
