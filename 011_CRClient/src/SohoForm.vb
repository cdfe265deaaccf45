''' <summary>
''' Collects a five-part serial key in text boxes, checks it with a SmartX.VelleRio.CRxj91001001
''' instance, and records the outcome in form state and in Globals. Callers may preload the parts
''' through Piece1 to Piece5 before showing the form; Load copies them into the boxes or, when all
''' are empty, fills placeholder parts and shows the trial label. OK runs Keis, then XALATER against
''' CRResources.dll in the application base directory, maps the returned code to
''' Globals.ClientCapability, and on acceptance saves the parts to the config file and closes with
''' Status True. Cancel closes with Status False; when ForceEntryOrDie is set it first re-runs the
''' check to set fallback Globals.
''' </summary>
Public Class SohoForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True only after btnOK_Click runs to its end; reset to False by Load and by Cancel.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Key parts shared by the Piece properties, the text boxes and the saved config; both click
    ''' handlers overwrite them with the trimmed box text.
    ''' </summary>
    Private m_Key1 As String
    Private m_Key2 As String
    Private m_Key3 As String
    Private m_Key4 As String
    Private m_Key5 As String

    ''' <summary>
    ''' Created fresh for each check and cleared in each Finally, so it holds a value only during a
    ''' click handler.
    ''' </summary>
    Private m_chk As SmartX.VelleRio.CRxj91001001
    ''' <summary>
    ''' Supplied by the constructor; btnOK_Click writes accepted key parts into its ConfigSettings
    ''' and persists them.
    ''' </summary>
    Private m_ConfFile As CRAppConfig.CR.CRConfigFile

    ' global variable that allows user operation to set whether 
    ' bypass is ok - only to be used in form load logic
    Public ForceEntryOrDie As Boolean


    Public Sub New(ByVal conf As CRAppConfig.CR.CRConfigFile)
        MyBase.New()
        InitializeComponent()
        m_ConfFile = conf
        ForceEntryOrDie = False
    End Sub

    ''' <summary>
    ''' Runs when the form is first shown, so Piece values must be set before showing it to appear
    ''' in the boxes.
    ''' </summary>
    Private Sub SohoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        ' A Nothing piece becomes an empty box so the all-empty test below treats unset and blank
        ' pieces alike.
        If Not m_Key1 Is Nothing Then Key1.Text = m_Key1 Else Key1.Text = ""
        If Not m_Key2 Is Nothing Then Key2.Text = m_Key2 Else Key2.Text = ""
        If Not m_Key3 Is Nothing Then Key3.Text = m_Key3 Else Key3.Text = ""
        If Not m_Key4 Is Nothing Then Key4.Text = m_Key4 Else Key4.Text = ""
        If Not m_Key5 Is Nothing Then Key5.Text = m_Key5 Else Key5.Text = ""
        lblTRIAL.Visible = False
        ' With no stored key, the boxes get fixed placeholder parts and the trial label is shown.
        If (Key1.Text = "" And Key2.Text = "" And Key3.Text = "" And Key4.Text = "" And Key5.Text = "") Then
            Key1.Text = "5028"
            Key2.Text = "0131"
            Key3.Text = "9456"
            Key4.Text = "4788"
            Key5.Text = "7445"
            lblTRIAL.Visible = True
        End If
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Built from the current box text, not from m_Key1 to m_Key5, so it reflects unsaved edits.
    ''' </summary>
    Public ReadOnly Property FullKey() As String
        Get
            Return BuildKey()
        End Get
    End Property

    ''' <summary>
    ''' Set before the form loads to prefill the box; read after closing to get the trimmed text
    ''' from the last OK or forced Cancel.
    ''' </summary>
    Public Property Piece1() As String
        Get
            Return m_Key1
        End Get
        Set(ByVal Value As String)
            m_Key1 = Value
        End Set
    End Property

    Public Property Piece2() As String
        Get
            Return m_Key2
        End Get
        Set(ByVal Value As String)
            m_Key2 = Value
        End Set
    End Property

    Public Property Piece3() As String
        Get
            Return m_Key3
        End Get
        Set(ByVal Value As String)
            m_Key3 = Value
        End Set
    End Property

    Public Property Piece4() As String
        Get
            Return m_Key4
        End Get
        Set(ByVal Value As String)
            m_Key4 = Value
        End Set
    End Property

    Public Property Piece5() As String
        Get
            Return m_Key5
        End Get
        Set(ByVal Value As String)
            m_Key5 = Value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Cap As String

        Try

            ' Trimmed copies feed the checker, the rejection test below and the config file, so
            ' all three see the same values.
            m_Key1 = Key1.Text.Trim()
            m_Key2 = Key2.Text.Trim()
            m_Key3 = Key3.Text.Trim()
            m_Key4 = Key4.Text.Trim()
            m_Key5 = Key5.Text.Trim()

            ' REMOVE FRAUDULENT STANDARD NAVISION KEY from Dev Week
            If m_Key2 = "7570" Then
                Dim s As String
                s = "Your key is no longer valid for this version." & vbNewLine
                s &= "Please e-mail sales@vendor.example to obtain your updated key" & vbNewLine
                s &= "Thank you!"
                MsgBox(s, MsgBoxStyle.Exclamation, "Invalid Serial Number")
                Return
            End If

            ' Each part goes to its own input; Keis then takes no arguments, and a False result
            ' keeps the form open for another try.
            m_chk = New SmartX.VelleRio.CRxj91001001()
            m_chk.Input1 = m_Key1
            m_chk.Input2 = m_Key2
            m_chk.Input3 = m_Key3
            m_chk.Input4 = m_Key4
            m_chk.Input5 = m_Key5

            Dim yesitsme As Boolean
            yesitsme = m_chk.Keis()
            If Not yesitsme Then
                MsgBox("Invalid number", MsgBoxStyle.Exclamation, "Error")
                'Don't exit the form
                Return
            End If

            ' BaseDirectory may or may not end in a separator, so one is appended only when
            ' missing; C:\App becomes C:\App\ and the path C:\App\CRResources.dll.
            Dim sBaseDir As String = System.AppDomain.CurrentDomain.BaseDirectory
            If sBaseDir.Chars(sBaseDir.Length - 1) <> "\" Then
                sBaseDir = sBaseDir & "\"
            End If

            ' BuildKey rereads the boxes and joins the trimmed parts with dashes, so the same
            ' values as the inputs above arrive as one string.
            Cap = m_chk.XALATER(sBaseDir & "CRResources.dll", BuildKey())

            'E=Encyclopedia, PERS=Personal, HOME=Professional, PRO=Professional, T=Trial
            'EXP=Expired Trial
            Select Case Cap
                ' Each recognised code sets a distinct capability number; these cases continue to
                ' the save below, as does any unlisted code without ERROR in it.
                Case "E"
                    Globals.ClientCapability = 10
                Case "PRO"
                    Globals.ClientCapability = 20
                Case "PERS"
                    Globals.ClientCapability = 30
                Case "HOME"
                    Globals.ClientCapability = 70
                ' Only the trial code copies DaysLeft from the checker; the other accepted codes
                ' leave ClientTrialDaysLeft unchanged.
                Case "T"
                    Globals.ClientCapability = 40
                    Globals.ClientTrialDaysLeft = m_chk.DaysLeft
                ' Matched before the Case Else substring test, so this exact code is accepted with
                ' trial capability and -1 days instead of being rejected.
                Case "EXAMINEERROR"
                    Globals.ClientCapability = 40 ' allow it just in case
                    Globals.ClientTrialDaysLeft = -1
                ' The expired and invalid codes set a capability, then return before the save,
                ' leaving Status False and the form open.
                Case "EXP"
                    MsgBox("The trial period has expired, please e-mail us at support@vendor.example to obtain a valid key", MsgBoxStyle.Information, "Warning")
                    Globals.ClientCapability = 50
                    Globals.ClientTrialDaysLeft = -1
                    Return
                Case "INVALID"
                    MsgBox("Invalid serial number", MsgBoxStyle.Information, "Warning")
                    Globals.ClientCapability = 60
                    Return
                Case Else
                    ' Any other code containing ERROR is shown as the message text and rejected
                    ' the same way.
                    If (InStr(Cap, "ERROR") > 0) Then
                        MsgBox(Cap, MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                        Globals.ClientCapability = 60
                        Return
                    End If

            End Select

            'ok, save it
            m_ConfFile.ConfigSettings.Key1 = m_Key1
            m_ConfFile.ConfigSettings.Key2 = m_Key2
            m_ConfFile.ConfigSettings.Key3 = m_Key3
            m_ConfFile.ConfigSettings.Key4 = m_Key4
            m_ConfFile.ConfigSettings.Key5 = m_Key5
            ' Reached only after every rejection path has returned, so the file receives only
            ' parts whose code was accepted.
            m_ConfFile.WriteConfigFile()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
            Return
        Finally
            ' Runs on every exit from the Try, including the early Returns, so no checker outlives
            ' the click.
            m_chk = Nothing
        End Try

        ' Reached only when the Try completes without Return, so Status True always follows a
        ' saved key.
        m_Status = True
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' allow checking to see if cancel should specifically check to be sure we're not leaving them in trial mode
        If Me.ForceEntryOrDie Then
            ' Mirrors the OK path but shows no messages and saves nothing; rejected codes and
            ' exceptions set capability 50 and -1 days.
            Try
                m_Key1 = Key1.Text.Trim()
                m_Key2 = Key2.Text.Trim()
                m_Key3 = Key3.Text.Trim()
                m_Key4 = Key4.Text.Trim()
                m_Key5 = Key5.Text.Trim()

                m_chk = New SmartX.VelleRio.CRxj91001001()
                m_chk.Input1 = m_Key1
                m_chk.Input2 = m_Key2
                m_chk.Input3 = m_Key3
                m_chk.Input4 = m_Key4
                m_chk.Input5 = m_Key5

                Dim yesitsme As Boolean
                yesitsme = m_chk.Keis()
                If Not yesitsme Then
                    m_Status = False
                    Globals.ClientCapability = 50
                    Globals.ClientTrialDaysLeft = -1
                    Me.Close()
                End If

                Dim sBaseDir As String = System.AppDomain.CurrentDomain.BaseDirectory
                If sBaseDir.Chars(sBaseDir.Length - 1) <> "\" Then
                    sBaseDir = sBaseDir & "\"
                End If

                Dim Cap As String

                Cap = m_chk.XALATER(sBaseDir & "CRResources.dll", BuildKey())

                'E=Encyclopedia, PERS=Personal, HOME=Professional, PRO=Professional, T=Trial
                'EXP=Expired Trial
                Select Case Cap
                    ' Same mapping as btnOK_Click for accepted codes, so a forced Cancel with a
                    ' good key still yields the matching capability.
                    Case "E"
                        Globals.ClientCapability = 10
                    Case "PRO"
                        Globals.ClientCapability = 20
                    Case "PERS"
                        Globals.ClientCapability = 30
                    Case "HOME"
                        Globals.ClientCapability = 70
                    Case "T"
                        Globals.ClientCapability = 40
                        Globals.ClientTrialDaysLeft = m_chk.DaysLeft
                    Case "EXAMINEERROR"
                        Globals.ClientCapability = 40 ' allow it just in case
                        Globals.ClientTrialDaysLeft = -1
                    Case "EXP"
                        Globals.ClientCapability = 50
                        Globals.ClientTrialDaysLeft = -1
                    Case "INVALID"
                        Globals.ClientCapability = 50
                        Globals.ClientTrialDaysLeft = -1
                    Case Else
                        Globals.ClientCapability = 50
                        Globals.ClientTrialDaysLeft = -1
                End Select
            Catch ex As Exception
                Globals.ClientCapability = 50
                Globals.ClientTrialDaysLeft = -1
            Finally
                m_chk = Nothing
            End Try
        End If

        ' Set whatever happened above, so callers tell Cancel from OK through Status even when a
        ' capability was granted.
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns an empty string if any box's Text is Nothing; otherwise the trimmed parts joined by
    ''' dashes, so boxes "12 ", "34", "56", "78", "90" give 12-34-56-78-90.
    ''' </summary>
    Public Function BuildKey() As String
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim s4 As String
        Dim s5 As String
        If Key1.Text Is Nothing Then Return ("")
        If Key2.Text Is Nothing Then Return ("")
        If Key3.Text Is Nothing Then Return ("")
        If Key4.Text Is Nothing Then Return ("")
        If Key5.Text Is Nothing Then Return ("")
        s1 = Key1.Text.Trim
        s2 = Key2.Text.Trim
        s3 = Key3.Text.Trim
        s4 = Key4.Text.Trim
        s5 = Key5.Text.Trim
        Return (s1 & "-" & s2 & "-" & s3 & "-" & s4 & "-" & s5)
    End Function
End Class
