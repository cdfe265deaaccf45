''' <summary>
''' Turns a form into a palette of buttons. Dragging any button starts a drag-and-drop that carries
''' that button's Tag, and dragging Label1 moves the whole window. Each button forwards its
''' MouseDown and MouseMove events to ToolBarMouseDown and ToolBarMouseMove. Those routines and
''' every MouseUp handler share c_blnLeftMouseDown, PrevX and PrevY, so the required order is: press
''' records the start point and arms the flag, movement past 20 pixels starts the drag, and release
''' disarms it. On Load the form sizes itself from btnXML and Label1.
''' </summary>
Public Class frmToolbar
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Move Form Without Title Bar "
    Private Declare Function ReleaseCapture Lib "user32" () As Long
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows handle the press as if it landed on
    ''' the title bar. Windows then runs its own window-move loop until the button is released.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' After MouseDown the label holds the mouse capture. Releasing it first lets the
            ' caption-drag started by the next message take over the mouse.
            ReleaseCapture()
            SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
#End Region

#Region "Drag Drop Controls"

    ''' <summary>
    ''' True only between a left press and its release on one of the toolbar buttons. This keeps a
    ''' move with the left button held from starting a drag when the press happened elsewhere.
    ''' </summary>
    Private c_blnLeftMouseDown As Boolean
    ''' <summary>
    ''' PrevX and PrevY are the press point in the pressed button's own client coordinates, so they
    ''' are compared with e.X and e.Y from the same button.
    ''' </summary>
    Private PrevX As Integer
    Private PrevY As Integer

    ''' <summary>
    ''' A right or middle press clears the flag, so only a left press can lead to a drag.
    ''' </summary>
    Private Sub ToolBarMouseDown(ByVal Sender As System.Windows.Forms.Button, ByVal e As System.Windows.Forms.MouseEventArgs)
        Select Case e.Button
            Case MouseButtons.Left
                PrevX = e.X
                PrevY = e.Y
                c_blnLeftMouseDown = True
            Case Else
                c_blnLeftMouseDown = False
        End Select
    End Sub

    ''' <summary>
    ''' A drag starts only once the pointer has moved more than 20 pixels on either axis, so an
    ''' ordinary click never starts one. Example: a press at (10,5) and a move to (31,5) gives 21
    ''' &gt; 20, so the drag starts. A move to (30,5) gives exactly 20, so nothing happens.
    ''' </summary>
    Private Sub ToolBarMouseMove(ByVal sender As System.Windows.Forms.Button, ByVal e As System.Windows.Forms.MouseEventArgs)
        Select Case e.Button
            Case MouseButtons.Left
                If c_blnLeftMouseDown = True Then
                    If (Math.Abs(e.X - PrevX) > 20 Or Math.Abs(e.Y - PrevY) > 20) Then
                        ' The button's Tag is the drag payload, so whatever a drop target receives
                        ' is decided by each button's Tag. The target chooses between Copy and
                        ' Move. DoDragDrop returns only when the drop or cancel finishes.
                        sender.DoDragDrop(sender.Tag, DragDropEffects.Copy Or DragDropEffects.Move)
                    End If
                End If
        End Select
    End Sub

    Private Sub btnXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXML.Click

    End Sub

    ''' <summary>
    ''' The cast to Button throws InvalidCastException if the handled control is not a Button. Every
    ''' MouseDown handler below follows this same pattern.
    ''' </summary>
    Private Sub btnXML_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXML.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnODBC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnODBC.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnText.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnXFORM_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXFORM.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnORCL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnORCL.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnMSSQL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMSSQL.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnHash_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHash.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

    Private Sub btnExec_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExec.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)

    End Sub

#End Region

    ''' <summary>
    ''' The size is two btnXML widths across, and Label1 plus five btnXML heights down, each with 8
    ''' pixels extra. Example: with 75x23 buttons and a 23-pixel label, Width = 158 and Height = 23
    ''' + 115 + 8 = 146. Only btnXML is measured, so the other buttons are taken to be the same
    ''' size.
    ''' </summary>
    Private Sub frmToolbar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = (Me.btnXML.Width * 2) + 8
        Me.Height = Me.Label1.Height + (Me.btnXML.Height * 5) + 8

    End Sub

    Private Sub btnOLEDB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOLEDB.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnComment_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnComment.MouseDown
        ToolBarMouseDown(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' The MouseMove handlers cover the same ten buttons as the MouseDown handlers, so any of them
    ''' can start a drag.
    ''' </summary>
    Private Sub btnXML_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXML.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnODBC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnODBC.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnComment_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnComment.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnOLEDB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOLEDB.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnText_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnText.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnXFORM_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXFORM.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnORCL_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnORCL.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnMSSQL_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMSSQL.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnHash_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHash.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub

    Private Sub btnExec_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExec.MouseMove
        ToolBarMouseMove(CType(sender, System.Windows.Forms.Button), e)
    End Sub


    ''' <summary>
    ''' Clearing the flag on release disarms the drag. PrevX and PrevY stay set but are not read
    ''' again until the next left press overwrites them.
    ''' </summary>
    Private Sub btnXML_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXML.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnODBC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnODBC.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnComment_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnComment.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnOLEDB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOLEDB.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnText_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnText.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnXFORM_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnXFORM.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnORCL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnORCL.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnMSSQL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMSSQL.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    Private Sub btnHash_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHash.MouseUp
        c_blnLeftMouseDown = False
    End Sub

    ''' <summary>
    ''' Each of the ten buttons with a MouseDown handler also has a MouseUp handler here. A new
    ''' button must be wired into all three event groups.
    ''' </summary>
    Private Sub btnExec_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExec.MouseUp
        c_blnLeftMouseDown = False
    End Sub
End Class
