''' <summary>
''' A message dialog that callers set up through the constructors or properties with text, caption,
''' button set and icon style. When the form loads, it fills the label, icon and title bar, places
''' the chosen buttons in the bottom panel and sizes the form height to fit the wrapped message. It
''' then centres the form on the primary screen. Each button click stores its choice and closes the
''' form, and callers read that choice through ReturnValue. If the form closes without a button
''' click, ReturnValue keeps the Cancel value that both constructors set.
''' </summary>
Public Class bsMsgBox

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_Message = ""
        m_Header = ""
        m_Type = MsgBoxStyle.Information
        m_Buttons = Buttons.OkOnly
        ' Cancel is the starting result, so closing the window from the title bar without pressing
        ' a button reports Cancel.
        m_ReturnValue = ReturnValues.Cancel
    End Sub
    ''' <summary>
    ''' The parameter order is Buttons before Style, and no argument is checked here; the Load
    ''' handler uses them as given.
    ''' </summary>
    Sub New(ByVal Message As String, ByVal Buttons As Buttons, ByVal Style As MsgBoxStyle, ByVal Header As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_Message = Message
        m_Header = Header
        m_Buttons = Buttons
        m_Type = Style
        m_ReturnValue = ReturnValues.Cancel
    End Sub

#End Region

    ' Each enum also carries the other names its callers use for the same choice.
    Public Enum Buttons
        ''' <summary>
        ''' Only OkOnly through NoYes have distinct values (0 to 4); every later name is an alias,
        ''' and the Load handler branches only on these five.
        ''' </summary>
        OkOnly
        OkCancel
        YesNo
        YesNoCancel
        NoYes
        Ok = OkOnly
        bsOKOnly = OkOnly
        OK_only = OkOnly
        bsOK = OkOnly
        MB_OK = OkOnly
        btnOK = OkOnly
        MsgBoxOK = OkOnly
        VBOKOnly = OkOnly
        bsmbOK = OkOnly
        bsmbOKOnly = OkOnly
        bsYesNo = YesNo
        YES_NO = YesNo
        VBYesNo = YesNo
        OK_NO = YesNo
        vbbYesNoCancel = YesNoCancel
        Yes_No_Cancel = YesNoCancel
    End Enum
    ''' <summary>
    ''' The four distinct results are Yes=0, No=1, Ok=2 and Cancel=3; the later names are aliases
    ''' for them.
    ''' </summary>
    Public Enum ReturnValues
        Yes
        No
        Ok
        Cancel
        btn_Yes = Yes
        RESULT_Yes = Yes
        bsYes = Yes
        YesBtnPressed = Yes
        vbbYes = Yes
        bsNo = No
        bmrNo = No
        RESULT_No = No
        IDOK = Ok
        vbbCancel = Cancel
        bsCancel = Cancel
        RESULT_Cancel = Cancel
    End Enum
    ''' <summary>
    ''' The three distinct values 0 to 2 are used directly as lblIcon.ImageIndex, so their order
    ''' must match the images in lblIcon's list. An alias chooses only the icon: OkCancel here shows
    ''' the Information icon and adds no buttons.
    ''' </summary>
    Public Enum MsgBoxStyle
        Exclamation
        Question
        Information
        Critical = Exclamation
        [Error] = Exclamation
        MsgError = Exclamation
        NoExclamation = Exclamation
        OKOnlyRedX = Exclamation
        ErrorIcon = Exclamation
        Warning = Exclamation
        MsgBoxStop = Exclamation
        ERRORIMG = Exclamation
        bsError = Exclamation
        bsCritical = Exclamation
        ExclamationIcon = Exclamation
        bsmbExclamation = Exclamation
        bsExclamation = Exclamation
        VBExclamation = Exclamation
        IconError = Exclamation
        bsQuestion = Question
        vbbQuestion = Question
        QuestionIcon = Question
        QUESTIONIMG = Question
        ExclamationQuestion = Question
        Yes = Question
        DefaultYes = Question
        DefaultNo = Question
        YesDefault = Question
        DefaultButton1 = Question
        DefaultButton2 = Question
        bsInformation = Information
        VBInformation = Information
        MsgBoxInformation = Information
        BSIInformation = Information
        None = Information
        bsNone = Information
        bsData = Information
        OK = Information
        OkOnly = Information
        OKDefault = Information
        OkCancel = Information
        bsOKOnly = Information
    End Enum

    Private m_Message As String
    Private m_Header As String
    Private m_Type As MsgBoxStyle
    Private m_Buttons As Buttons
    Private m_ReturnValue As ReturnValues

    ''' <summary>
    ''' No As clause is given, so the property is typed Object and hands back the boxed enum value.
    ''' </summary>
    ReadOnly Property ReturnValue()
        Get
            Return m_ReturnValue
        End Get
    End Property
    Property Message() As String
        Get
            Return m_Message
        End Get
        Set(ByVal Value As String)
            m_Message = Value
        End Set
    End Property
    Property Header() As String
        Get
            Return m_Header
        End Get
        Set(ByVal Value As String)
            m_Header = Value
        End Set
    End Property
    Property ButtonsType() As Buttons
        Get
            Return m_Buttons
        End Get
        Set(ByVal Value As Buttons)
            m_Buttons = Value
        End Set
    End Property
    Property Style() As MsgBoxStyle
        Get
            Return m_Type
        End Get
        Set(ByVal Value As MsgBoxStyle)
            m_Type = Value
        End Set
    End Property

    ''' <summary>
    ''' The fields are read only here, so property changes made after the form has loaded do not
    ''' change what is shown.
    ''' </summary>
    Private Sub bsMsgBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LblTopMargin As Integer = 35
        Dim LblWidth As Integer
        Dim stringSize As New SizeF
        Dim G As System.Drawing.Graphics
        Dim size As SizeF
        Dim ScrWidth As Integer
        Dim ScrHeight As Integer
        lblMessage.Text = m_Message
        lblIcon.ImageIndex = m_Type
        Me.Text = m_Header

        ' A Buttons value outside the five cases leaves the buttons as the designer set them.
        Select Case m_Buttons
            Case Buttons.OkOnly
                btnYes.Visible = False
                btnNo.Visible = False
                btnCancel.Visible = False
                btnOK.Visible = True
                btnOK.Top = 7
                ' Division with / gives a Double that is rounded back to Integer on assignment;
                ' with a 300-pixel panel and a 75-pixel button the result is 112.5, which rounds
                ' to 112.
                btnOK.Left = pBottom.Width / 2 - btnOK.Width / 2
                btnOK.TabIndex = 0
                Me.AcceptButton = btnOK
                Me.CancelButton = btnCancel
                btnOK.Focus()
            Case Buttons.OkCancel
                btnYes.Visible = False
                btnNo.Visible = False
                btnCancel.Visible = True
                btnOK.Visible = True
                btnOK.Top = 7
                ' Two buttons sit 30 pixels apart around the centre line: with panel 300 and
                ' buttons 75, OK is at 60 and Cancel at 165, spanning 60 to 240 about 150.
                btnOK.Left = pBottom.Width / 2 - btnOK.Width - 15
                btnCancel.Top = 7
                btnCancel.Left = btnOK.Left + btnOK.Width + 30
                btnOK.TabIndex = 0
                btnCancel.TabIndex = 1
                Me.AcceptButton = btnOK
                Me.CancelButton = btnCancel
                btnOK.Focus()
            Case Buttons.YesNo
                btnYes.Visible = True
                btnNo.Visible = True
                btnCancel.Visible = False
                btnOK.Visible = False
                btnYes.Top = 7
                btnYes.Left = pBottom.Width / 2 - btnYes.Width - 15
                btnNo.Top = 7
                btnNo.Left = btnYes.Left + btnYes.Width + 30
                btnYes.TabIndex = 0
                btnNo.TabIndex = 1
                Me.AcceptButton = btnYes
                Me.CancelButton = btnNo
                btnYes.Focus()
            Case Buttons.NoYes
                btnYes.Visible = True
                btnNo.Visible = True
                btnCancel.Visible = False
                btnOK.Visible = False
                btnNo.Top = 7
                btnNo.Left = pBottom.Width / 2 - btnNo.Width - 15
                btnYes.Top = 7
                btnYes.Left = btnNo.Left + btnNo.Width + 30
                btnNo.TabIndex = 0
                btnYes.TabIndex = 1
                ' Escape has no button here, and No is both the first button and the default.
                Me.CancelButton = Nothing
                Me.AcceptButton = btnNo
                btnNo.Focus()
            Case Buttons.YesNoCancel
                btnYes.Visible = True
                btnNo.Visible = True
                btnOK.Visible = False
                btnCancel.Visible = True
                btnYes.Top = 7
                ' No is centred, with Yes 10 pixels to its left and Cancel 10 pixels to its right;
                ' with panel 300 and buttons 75, that gives about 28, 112 and 198.
                btnYes.Left = pBottom.Width / 2 - btnNo.Width / 2 - btnYes.Width - 10
                btnNo.Top = 7
                btnNo.Left = pBottom.Width / 2 - btnNo.Width / 2
                btnYes.TabIndex = 0
                btnNo.TabIndex = 1
                btnCancel.TabIndex = 2
                btnCancel.Top = 7
                btnCancel.Left = pBottom.Width / 2 + btnNo.Width / 2 + 10
                Me.AcceptButton = btnYes
                Me.CancelButton = btnCancel
                btnYes.Focus()
        End Select

        ' ========== Automatically resize the Height of the Form to the all text of the message =============
        LblWidth = pMain.Width     'the width of the panel
        ' The width is the panel width minus 20 pixels of padding, and the height of 5000 is large
        ' enough that MeasureString returns the full wrapped height.
        stringSize = New SizeF(LblWidth - 20, 5000)
        G = System.Drawing.Graphics.FromHwnd(lblMessage.Handle)
        Try
            size = G.MeasureString(m_Message, lblMessage.Font, stringSize)
        Catch ex As Exception
            ' If measuring fails, a fixed 200 by 100 size is used so the form still gets a height.
            size = New SizeF(200, 100)
        End Try
        ' The form height is the text height plus both panels plus the 35-pixel top margin; for
        ' example, 40 + 30 + 40 + 35 gives 145, which the next line raises to 146.
        Me.Height = size.Height + pHeader.Height + pBottom.Height + LblTopMargin
        If Me.Height < 146 Then Me.Height = 146
        ' The Graphics is released once measuring is done, since it is created from the label's
        ' window handle.
        G.Dispose()
        ScrWidth = Screen.PrimaryScreen.Bounds.Width
        ScrHeight = Screen.PrimaryScreen.Bounds.Height
        ' The form is centred on the primary screen's bounds, whichever screen the owner is on.
        Me.Left = (ScrWidth - Me.Width) / 2
        Me.Top = (ScrHeight - Me.Height) / 2

    End Sub
    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' Each click handler records its result before closing, so ReturnValue is already set when
        ' the form closes.
        m_ReturnValue = ReturnValues.Yes
        Me.Close()
    End Sub
    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        m_ReturnValue = ReturnValues.No
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_ReturnValue = ReturnValues.Ok
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_ReturnValue = ReturnValues.Cancel
        Me.Close()
    End Sub
    Private Sub llClipboard_LinkClicked(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                Handles llClipboard.LinkClicked
        ' The link copies the message text to the clipboard; any exception, such as the clipboard
        ' being in use, is caught and ignored without notice.
        Try
            Clipboard.SetDataObject(New _
                DataObject(DataFormats.Text, m_Message))
        Catch ex As Exception
        End Try

    End Sub
End Class
