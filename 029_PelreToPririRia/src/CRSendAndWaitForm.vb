' Shows a small modal wait window that sends an object over a SmartConnection and holds the caller
' until a reply, a timeout or a user cancel closes it. Reset hooks the connection's DataReceived
' and the form timer's Tick. Send starts the timer, and CRSendAndWait_DataReceived records an
' accepted reply in m_RecFlag and m_Object. CRSendAndWait_TimerTick, firing every 333 ms, closes
' the form on a reply or a timeout. Afterwards the caller reads ReturnObject and TimedOutFlag: a
' reply leaves the object set, a timeout leaves Nothing with the flag True, and a cancel leaves
' Nothing with the flag False.
Option Strict On
Option Explicit On 
Imports System
Imports System.Windows.Forms


Public Class CRSendAndWaitForm

    ''' <summary>
    ''' Reset runs first and already clears m_Object. The assignments after it set the defaults, so
    ''' options are changed through the properties after construction and before the form is shown.
    ''' </summary>
    Public Sub New(ByRef ptrConn As SmartConnection, ByVal TimeoutInSeconds As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Reset(ptrConn, TimeoutInSeconds)
        m_ExpectedReturnCommand = ""
        m_Object = Nothing
        m_SendObject = Nothing
        m_SendOnShowDialog = False
        m_WithMessage = False ' By default, do not show any message
        m_HideWindow = False

    End Sub

    Private m_Conn As SmartConnection
    Private m_Timer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Set by the data handler when an acceptable reply arrives, and consumed by the next timer
    ''' tick, which then closes the form.
    ''' </summary>
    Private m_RecFlag As Boolean
    Private m_Object As Object
    Private m_SendObject As Object
    ''' <summary>
    ''' The timeout expressed in 333 ms ticks, derived in Reset from the seconds value.
    ''' </summary>
    Private m_Timeout As Integer
    ''' <summary>
    ''' Ticks elapsed without a reply, compared against m_Timeout on each tick.
    ''' </summary>
    Private m_TimeoutCounter As Integer
    Private m_TimeoutInSeconds As Integer
    Private m_ExpectedReturnCommand As String
    Private m_SendOnShowDialog As Boolean
    Private m_TimedOutFlag As Boolean
    Private m_WithMessage As Boolean
    Private m_HideWindow As Boolean

    ''' <summary>
    ''' Window size and visibility are decided here from HideWindow and WithMessage, so both must be
    ''' set before the form is shown. HideWindow takes precedence when both are set.
    ''' </summary>
    Private Sub CRSendAndWaitForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_HideWindow Then
            lblMessage.Visible = False
            Panel1.Visible = False
            PictureBox1.Visible = False
            Me.Height = 1
            Me.Width = 1
        Else
            If m_WithMessage Then
                Me.Height = 76
                Me.Width = 328
            Else
                Me.Height = 76
                Me.Width = 76
            End If

        End If

        ' Centres the form on the primary screen. For a 1920-wide screen and the 328-wide message
        ' window, Left becomes (1920 - 328) / 2 = 796.
        Dim iWidth As Short = CType(Screen.PrimaryScreen.Bounds.Width, Short)
        Dim iHeight As Short = CType(Screen.PrimaryScreen.Bounds.Height, Short)

        Me.Left = CType((iWidth - Me.Width) / 2, Integer)
        Me.Top = CType((iHeight - Me.Height) / 2, Integer)

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Initialize the timed out flag to false upon loading
        m_TimedOutFlag = False

        ' The parameterless Send is used here, so SendObject must already be set. If it is
        ' Nothing, nothing is sent and the timer never starts, so the form stays open until it is
        ' cancelled.
        If m_SendOnShowDialog Then
            Send()
        End If


    End Sub

    Public Property WithMessage() As Boolean
        Get
            Return m_WithMessage
        End Get
        Set(ByVal Value As Boolean)
            m_WithMessage = Value
        End Set
    End Property

    Public Property HideWindow() As Boolean
        Get
            Return m_HideWindow
        End Get
        Set(ByVal Value As Boolean)
            m_HideWindow = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed directly by the label text rather than by a field.
    ''' </summary>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal Value As String)
            lblMessage.Text = Value
        End Set
    End Property

    Public Property ExpectedReturnCommand() As String
        Get
            Return m_ExpectedReturnCommand
        End Get
        Set(ByVal Value As String)
            m_ExpectedReturnCommand = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the accepted reply after the form closes. Reset, a timeout, a cancel and a server
    ''' error all leave it Nothing.
    ''' </summary>
    Public Property ReturnObject() As Object
        Get
            Return m_Object
        End Get
        Set(ByVal Value As Object)
            m_Object = Value
        End Set
    End Property

    Public Property SendObject() As Object
        Get
            Return m_SendObject
        End Get
        Set(ByVal Value As Object)
            m_SendObject = Value
        End Set
    End Property

    Public Property SendOnShowDialog() As Boolean
        Get
            Return m_SendOnShowDialog
        End Get
        Set(ByVal Value As Boolean)
            m_SendOnShowDialog = Value
        End Set
    End Property

    ''' <summary>
    ''' Only a timeout sets this True. Load and Reset clear it, so it describes the latest wait.
    ''' </summary>
    Public ReadOnly Property TimedOutFlag() As Boolean
        Get
            Return m_TimedOutFlag
        End Get

    End Property

    ''' <summary>
    ''' Returns the form to its idle state and re-attaches the event handlers. Each handler is
    ''' removed before it is added, so repeated Resets from the timeout and cancel paths leave a
    ''' single subscription instead of duplicates. The Finally adds the handlers back even if a
    ''' removal throws.
    ''' </summary>
    Public Sub Reset(ByRef myConn As SmartConnection, ByVal iTimeout As Integer)
        Dim globFun As New CRGlobalFunctions
        m_Timer.Enabled = False
        m_RecFlag = False
        m_TimeoutCounter = 0
        m_Object = Nothing
        m_Conn = myConn
        ' Init the timed out flag to false
        m_TimedOutFlag = False

        ' Set the timer interval
        m_Timer.Interval = 333  '1000 milliseconds = 1 second
        ' The timer ticks three times a second, so a 10-second timeout becomes 31 ticks. The
        ' counter must exceed that value, so the form gives up on the 32nd tick, about 10.7
        ' seconds after sending.
        m_Timeout = (iTimeout * 3) + 1
        m_TimeoutInSeconds = iTimeout
        ' If the connection fails validation, no handlers are attached, and the form cannot
        ' receive a reply through this connection.
        If globFun.ValidateConnection(m_Conn, True) Then
            Try
                RemoveHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                RemoveHandler m_Timer.Tick, AddressOf Me.CRSendAndWait_TimerTick
                RemoveHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed
            Catch exp As Exception

            Finally
                AddHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                AddHandler m_Timer.Tick, AddressOf Me.CRSendAndWait_TimerTick
                AddHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed
            End Try
            
        End If
        globFun = Nothing

    End Sub

    ''' <summary>
    ''' Detaches the three handlers that Reset attached, so the connection stops calling into this
    ''' form. Nothing is removed when the connection no longer validates.
    ''' </summary>
    Public Sub UnHookEvents()
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, False) Then
            Try
                RemoveHandler m_Conn.DataReceived, AddressOf Me.CRSendAndWait_DataReceived
                RemoveHandler m_Timer.Tick, AddressOf Me.CRSendAndWait_TimerTick
                RemoveHandler m_Conn.ConnectionClosed, AddressOf Me.ServerConnectionClosed
            Catch ex As Exception
            End Try
        End If
        globFun = Nothing
    End Sub

    ''' <summary>
    ''' The timer starts only after a successful send, so an invalid connection leaves the form
    ''' waiting with no timeout running.
    ''' </summary>
    Public Sub Send(ByVal obj As Object)
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, True) Then
            m_Conn.Send(obj)
            m_Timer.Enabled = True
        End If
        globFun = Nothing
    End Sub

    ''' <summary>
    ''' The expected command is stored before sending, so a reply that arrives quickly is already
    ''' matched against it.
    ''' </summary>
    Public Sub Send(ByVal obj As Object, ByVal ExpectedReturnCmd As String)
        m_ExpectedReturnCommand = ExpectedReturnCmd
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, True) Then
            m_Conn.Send(obj)
            m_Timer.Enabled = True
        End If
        globFun = Nothing
    End Sub

    ''' <summary>
    ''' Sends the object stored in SendObject. With no object set, nothing is sent and the timer
    ''' does not start.
    ''' </summary>
    Public Sub Send()
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, True) Then
            If Not m_SendObject Is Nothing Then
                m_Conn.Send(m_SendObject)
                m_Timer.Enabled = True
            End If
        End If
        globFun = Nothing
    End Sub

    Public Sub Send(ByVal ExpectedReturnCmd As String)
        m_ExpectedReturnCommand = ExpectedReturnCmd
        Dim globFun As New CRGlobalFunctions
        If globFun.ValidateConnection(m_Conn, True) Then
            If Not m_SendObject Is Nothing Then
                m_Conn.Send(m_SendObject)
                m_Timer.Enabled = True
            End If
        End If
        globFun = Nothing
    End Sub

    ''' <summary>
    ''' Decides whether an incoming object ends the wait. With a blank ExpectedReturnCommand, any
    ''' object is accepted. Otherwise the wait ends only on a CRProcessCommand whose Command
    ''' matches, or on a PROCESSSERVERERROR reply; anything else is ignored, so the timeout keeps
    ''' counting. This method only sets state, and the timer tick does the closing.
    ''' </summary>
    Public Sub CRSendAndWait_DataReceived(ByVal obj As Object)
        If m_ExpectedReturnCommand.Trim <> "" Then
            ' verify object is of type CRProcessCommand and matches ExpectedReturnCmd
            If TypeOf obj Is CRProcessCommand Then
                Dim cr As CRProcessCommand = CType(obj, CRProcessCommand)
                ' Check if the object received is a CRProcessCommand
                ' That has the command set to the expected value.
                If cr.Command = m_ExpectedReturnCommand Then
                    ' If form shows buttons, the user can try to click
                    ' the cancel button while form is still visible.
                    ' See crclientconnection.sendandWait functions.
                    ' i feel that a delay here will clear this out 
                    ' so this isn't happening as much.
                    If m_WithMessage Then
                        System.Threading.Thread.Sleep(333)
                    End If

                    m_RecFlag = True
                    m_Object = obj
                ElseIf cr.Command = "PROCESSSERVERERROR" Then
                    Me.BuildServerErrorMessage(cr.ObjectToProcess)
                    m_RecFlag = True
                    m_Object = Nothing
                End If
            End If
        Else  ' send and wait form is set to wait for any message
            m_RecFlag = True
            m_Object = obj
        End If
    End Sub

    ''' <summary>
    ''' Shows a formatted error box for a CRServerError, and does nothing for any other object. Str
    ''' puts a leading space before a non-negative code, so code 5 appears as "Error Code:  5".
    ''' </summary>
    Public Sub BuildServerErrorMessage(ByVal obj As Object)
        Dim myMensaje As String
        Dim crlf As String = ControlChars.NewLine
        myMensaje = ""
        ' Check it the object is of type server error
        If TypeOf obj Is CRServerError Then
            ' create a new object and cast the object obj to a CRServerError type
            Dim cr As CRServerError = CType(obj, CRServerError)
            ' Let's build the message
            myMensaje = myMensaje & "Error Code: " & Str(cr.ErrorCode) & crlf
            myMensaje = myMensaje & "Error Message: " & cr.ErrorMessage & crlf
            myMensaje = myMensaje & "From Server Function: " & cr.FromServerFunction & crlf
            myMensaje = myMensaje & "Attempting: " & cr.AttemptingWhat & crlf
            myMensaje = myMensaje & "Other Info: " & cr.OtherInfo & crlf
            MsgBox(myMensaje, MsgBoxStyle.Critical, "Error occurred")

        End If

    End Sub

    ''' <summary>
    ''' Runs every 333 ms while waiting, and closes the form on a lost connection, a timeout or an
    ''' accepted reply.
    ''' </summary>
    Public Sub CRSendAndWait_TimerTick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim globFun As New CRGlobalFunctions
        ' Closing here does not leave the method, so the reply and timeout checks below still run
        ' in the same tick.
        If Not globFun.ValidateConnection(m_Conn, False) Then
            m_Timer.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Me.Close()

        End If

        If Not m_RecFlag Then
            m_TimeoutCounter += 1
            If m_TimeoutCounter > m_Timeout Then
                m_Timer.Enabled = False
                ' Reset clears m_TimedOutFlag, which is why the flag is set after this call. Reset
                ' also leaves the handlers attached for a later wait.
                Reset(m_Conn, m_TimeoutInSeconds)
                ' Set the return object to nothing
                m_Object = Nothing
                MsgBox("Server response timed out.", MsgBoxStyle.Information, "Warning")
                m_TimedOutFlag = True

                Me.Cursor = System.Windows.Forms.Cursors.Default

                Me.Close()

            End If
        Else
            ' m_Object is left as received, so ReturnObject yields the reply after the dialog
            ' returns.
            m_Timer.Enabled = False
            m_TimeoutCounter = 0
            m_RecFlag = False
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Me.Close()


        End If
    End Sub

    ''' <summary>
    ''' Attached to ConnectionClosed but does nothing. A lost connection is noticed by the next
    ''' timer tick through ValidateConnection.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        ' Connection to the server has been lost
    End Sub


    ''' <summary>
    ''' Restores the normal cursor however the form closes.
    ''' </summary>
    Private Sub CRSendAndWaitForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Escape asks for confirmation before abandoning the wait. The timer can keep ticking while
    ''' the question is open, so its state is captured first and checked again after the answer.
    ''' </summary>
    Private Sub CRSendAndWaitForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        If e.KeyChar = ChrW(System.Windows.Forms.Keys.Escape) Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim wasWaiting As Boolean = m_Timer.Enabled
            If MsgBox("Waiting for server response. " & _
                                "Timeout is set for " & _
                                m_TimeoutInSeconds & _
                                " seconds. Are you sure you want to cancel?", _
                                MsgBoxStyle.YesNo, "Server Agent") = MsgBoxResult.Yes Then

                If wasWaiting AndAlso (m_RecFlag OrElse Not m_Timer.Enabled) Then
                    ' A reply or the timeout came in while the question was open, so the
                    ' timer tick has already closed the form or is about to.
                    Return
                End If

                ' reinitialize form
                Reset(m_Conn, m_TimeoutInSeconds)
                ' A cancel leaves TimedOutFlag False and ReturnObject Nothing, which is how a
                ' caller tells a cancel from a timeout.
                m_Object = Nothing

                ' hide form
                Me.Close()
            Else
                ' Answering No resumes the wait and shows the busy cursor again.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the picture offers the same cancel as Escape, including the check for a
    ''' reply or timeout that arrived while the question was open.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Dim wasWaiting As Boolean = m_Timer.Enabled
        If MsgBox("Waiting for server response. " & _
                                "Timeout is set for " & _
                                m_TimeoutInSeconds & _
                                " seconds. Are you sure you want to cancel?", _
                                MsgBoxStyle.YesNo, "Server Agent") = MsgBoxResult.Yes Then

            If wasWaiting AndAlso (m_RecFlag OrElse Not m_Timer.Enabled) Then Return

            ' reinitialize form
            Reset(m_Conn, m_TimeoutInSeconds)
            m_Object = Nothing

            ' hide form
            Me.Close()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        End If

    End Sub

    ''' <summary>
    ''' The label gives a third way to cancel and behaves exactly like the picture double-click.
    ''' </summary>
    Private Sub lblMessage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMessage.DoubleClick
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Dim wasWaiting As Boolean = m_Timer.Enabled
        If MsgBox("Waiting for server response. " & _
                                "Timeout is set for " & _
                                m_TimeoutInSeconds & _
                                " seconds. Are you sure you want to cancel?", _
                                MsgBoxStyle.YesNo, "Server Agent") = MsgBoxResult.Yes Then

            If wasWaiting AndAlso (m_RecFlag OrElse Not m_Timer.Enabled) Then Return

            ' reinitialize form
            Reset(m_Conn, m_TimeoutInSeconds)
            m_Object = Nothing

            ' hide form
            Me.Close()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        End If

    End Sub

    ''' <summary>
    ''' A single click on the picture does nothing; only a double-click offers to cancel.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
