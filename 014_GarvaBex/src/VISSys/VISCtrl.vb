' Decides at startup how the application may run. GetInfo reads the license record into a state, a
' days-left count, a key and a stored machine name. _ValidateSystem acts on that state by showing
' a message or the LicenseWizard dialog, and it rereads the record after each dialog. States that
' still lack a usable license set KillApp, which callers read through the property once
' ValidateSystem returns. Otherwise the key is checked against CRResources.dll to pick the
' capability level, feature schemes are loaded for the key's indicator, and the stored machine
' name is compared with the local host name, while read errors go to ValError.log beside the
' executable.
Imports System.IO
Imports SmartX

Namespace VISSys
Public Class VISCtrl

    ''' <summary>
    ''' Holds one of the version constants below as text, and ClientCapability converts it back, so
    ''' "40" reads as 40. It starts at trial and keeps that value unless the key lookup returns a
    ''' recognised letter.
    ''' </summary>
    Private m_ClientCapability As String = TRIAL_VERSION
    Private m_Key As String = ""
    ''' <summary>
    ''' -1 means no countdown applies and 99999 marks an activated non-trial license. Any other
    ''' value is the rounded number of days until the kill date.
    ''' </summary>
    Private m_DaysLeft As Int32 = -1
    ''' <summary>
    ''' Set by GetInfo for expired or rejected records and by _ValidateSystem for failing states or
    ''' a machine mismatch; it is the only outcome callers get when validation stops early.
    ''' </summary>
    Private m_KillApp As Boolean = False
    Private m_Activated As Boolean = False
    Private m_State As States = States.NoFile
    Private m_KeyFunctionalityIndicator As String = ""
    Private m_Schemes As VelleRio.VISSchemes

    ''' <summary>
    ''' Machine name stored in the record; for trial capability it is replaced by the local host
    ''' name before validation.
    ''' </summary>
    Private m_MACAddress As String = ""

    Private m_IsMACValid As Boolean

    ''' <summary>
    ''' Name that ValidateMAC accepts as a stored machine value matching any machine.
    ''' </summary>
    Private VISSystemFile As String = "VISSYS.DLL"

    Private m_AlreadyActivated As Boolean = False

    ''' <summary>
    ''' When True, _ValidateSystem turns any expired or counting-down state into ForcedActivation,
    ''' so the wizard opens even while days remain.
    ''' </summary>
    Private m_ForceEntry As Boolean = False

    Private Const ENT_VERSION As Int16 = 10
    Private Const PRO_VERSION As Int16 = 20
    Private Const PERS_VERSION As Int16 = 30
    Private Const TRIAL_VERSION As Int16 = 40   'default to trial
    Private Const EXPIRED_VERSION As Int16 = 50
    Private Const INVALID_VERSION As Int16 = 60

    ''' <summary>
    ''' Computed by GetInfo from the license record. _ValidateSystem chooses a dialog or message
    ''' from it, then checks it again after the dialog to decide whether to stop.
    ''' </summary>
    Enum States
        NoFile = 0
        FileActivated = 1
        FileTrialExpired = 2
        FileActivateExpired = 3
        FileTrialDaysLeft = 4
        FileNotActivatedDaysLeft = 5
        ForcedActivation = 6
    End Enum

    ''' <summary>
    ''' Conversion throws if the stored text is not numeric; every constant assigned to it is
    ''' numeric.
    ''' </summary>
    Public ReadOnly Property ClientCapability() As Int16
        Get
            Return CType(m_ClientCapability, Int16)
        End Get
    End Property

    Public ReadOnly Property KillApp() As Boolean
        Get
            Return m_KillApp
        End Get
    End Property

    Public ReadOnly Property Activated() As Boolean
        Get
            Return m_Activated
        End Get
    End Property

    Public ReadOnly Property AlreadyActivated() As Boolean
        Get
            Return m_AlreadyActivated
        End Get
    End Property

    Public ReadOnly Property KeyString() As String
        Get
            Return m_Key
        End Get
    End Property

    Public ReadOnly Property DaysLeft() As Int32
        Get
            Return m_DaysLeft
        End Get
    End Property

    Public ReadOnly Property Schemes() As VelleRio.VISSchemes
        Get
            Return m_Schemes
        End Get
    End Property

    Public ReadOnly Property MACAddress() As String
        Get
            Return m_MACAddress
        End Get
    End Property

    Public ReadOnly Property IsMACValid() As Boolean
        Get
            Return m_IsMACValid
        End Get
    End Property

    Public Property ForceEntry() As Boolean
        Get
            Return m_ForceEntry
        End Get
        Set(ByVal Value As Boolean)
            m_ForceEntry = Value
        End Set
    End Property

    ''' <summary>
    ''' UserInitiated only controls whether a success message appears at the end.
    ''' </summary>
    Public Sub ValidateSystem(ByVal UserInitiated As Boolean)
        _ValidateSystem(UserInitiated)
    End Sub
    Private Sub _ValidateSystem(ByVal UserInitiated As Boolean)
        Dim Letter As String
        Dim LW As LicenseWizard
        Dim OldSF As VelleRio.LicenseSchemeFunctions
        Dim sDir As String
        Dim zentaVioTrial As Boolean
        Dim sclss As VelleRio.CRxj91001001 = Nothing

        ' A trailing backslash is added so that sDir + "CRResources.dll" forms a valid path.
        sDir = AppDomain.CurrentDomain.BaseDirectory
        If sDir.Chars(sDir.Length - 1) <> "\" Then
            sDir += "\"
        End If

        zentaVioTrial = False
        'check the lic file for values in LicenseStrings
        GetInfo()

        ' FileActivated and NoFile are left as they are, so forcing never reopens the wizard for
        ' an activated or absent license.
        If m_ForceEntry Then
            Select Case m_State
                Case States.FileTrialExpired, States.FileTrialDaysLeft, States.FileNotActivatedDaysLeft, States.FileActivateExpired
                    m_State = States.ForcedActivation
            End Select
        End If

        ' Each wizard branch rereads the record afterwards so the second Select sees whatever the
        ' dialog changed. Message-only branches keep the state as it was.
        Select Case m_State

            Case States.NoFile
                LW = New LicenseWizard
                LW.CurrentState = m_State
                LW.ShowDialog()
                GetInfo()

            Case States.FileTrialExpired
                LW = New LicenseWizard
                LW.CurrentState = m_State
                LW.ShowDialog()
                GetInfo()

            Case States.ForcedActivation
                LW = New LicenseWizard
                LW.CurrentState = m_State
                LW.DaysLeft = m_DaysLeft
                LW.ShowDialog()
                GetInfo()

            Case States.FileTrialDaysLeft
                ' At 5 days or fewer the count is shown; above that a generic trial notice
                ' appears.
                If m_DaysLeft <= 5 Then
                    MsgBox("Only " + CType(m_DaysLeft, String).Trim + " days left on your trial " + _
                        "license!  " + "E-mail us at licensing@vendor.example to purchase a " + _
                        "license.  Thank you!", MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                Else
                    MsgBox("BlueSky Integration Studio - Trial version" + vbCrLf + "E-mail us at " + _
                        "licensing@vendor.example today to purchase your copy today!", _
                        MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                End If

            Case States.FileNotActivatedDaysLeft
                ' Nothing is shown above 5 days, and at 0 days neither message appears.
                If m_DaysLeft > 1 And m_DaysLeft <= 5 Then
                    MsgBox("Only " + CType(m_DaysLeft, String).Trim + " days left on your valid, but " + _
                        "non-activated license!  " + "Please activate your license today.  " + _
                        "Thank you!", MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                End If
                If m_DaysLeft = 1 Then
                    MsgBox("Only 1 day left on your valid, but non-activated license!" + vbCrLf + "This " + _
                        "software will not work after tomorrow" + vbCrLf + "Please activate your " + _
                        "license today.  " + "Thank you!", MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                End If

            Case States.FileActivateExpired
                MsgBox("Activation period has expired. Please activate your license today.  Thank you!", MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
                LW = New LicenseWizard
                LW.CurrentState = m_State
                LW.ShowDialog()
                GetInfo()

            Case States.FileActivated
                m_AlreadyActivated = True

        End Select
        ' Evaluated on the state after any wizard reread. A dialog that produced a usable license
        ' lets the app continue, while a cancelled dialog leaves the failing state and the app is
        ' stopped.
        Select Case m_State
            Case States.FileActivateExpired
                m_KillApp = True
            Case States.FileTrialExpired
                m_KillApp = True
            Case States.NoFile
                m_KillApp = True
        End Select

        ' Skips the capability, scheme and machine checks entirely.
        If m_KillApp Then
            Exit Sub
        End If

        If sclss Is Nothing Then
            sclss = New VelleRio.CRxj91001001
        End If
        ' The returned letter picks the capability. Any other value leaves m_ClientCapability as
        ' it was, which starts as trial.
        Letter = sclss.XALATER(sDir + "CRResources.dll", m_Key)
        Select Case Letter
            Case "E"
                zentaVioTrial = False
                m_ClientCapability = ENT_VERSION

            Case "PRO"
                zentaVioTrial = False
                m_ClientCapability = PRO_VERSION

            Case "T"
                m_ClientCapability = TRIAL_VERSION
        End Select

        ' Input2 becomes the indicator used to select schemes.
        m_KeyFunctionalityIndicator = sclss.Input2
        If sclss IsNot Nothing Then
            If sclss.Input2 IsNot Nothing Then
                m_KeyFunctionalityIndicator = sclss.Input2
            End If
        End If
        OldSF = New VelleRio.LicenseSchemeFunctions
        ' Without a scheme file there are no schemes (the client leaves every feature on when it has none).
        If OldSF.LoadSchemes() Then m_Schemes = OldSF.Schemes.GetSchemes(m_KeyFunctionalityIndicator)
        OldSF = Nothing
        sclss = Nothing

        ' Trial copies substitute the local host name, so ValidateMAC passes for them; the stored
        ' machine name only binds non-trial keys.
        If CType(m_ClientCapability, Double) = TRIAL_VERSION Then
            m_MACAddress = UCase(System.Net.Dns.GetHostName)
        End If
        m_IsMACValid = ValidateMAC(m_MACAddress)

        ' A rejected machine overrides any earlier success and stops the app.
        If Not m_IsMACValid Then
            'must die
            m_KillApp = True
            MsgBox("This software/serial number has already been activated on a different machine" + _
                vbCrLf + "E-mail us at licensing@vendor.example today to purchase your copy today!", _
                MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
        End If

        If m_IsMACValid Then
            If UserInitiated Then
                MsgBox("System has been activated, thank you!", MsgBoxStyle.Exclamation, "BlueSky Integration Studio")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Resets m_State to NoFile, then walks the record. A missing file, a blank or placeholder key,
    ''' or an unreadable kill date all end in NoFile. An activated non-trial key gives
    ''' FileActivated, and every other key is classed as trial or non-activated, expired or counting
    ''' down, by its kill date. Any exception is logged and treated as NoFile.
    ''' </summary>
    Private Sub GetInfo()
        Dim Values As String()

        Dim sKillDate As String

        Dim Month As Integer
        Dim Day As Integer
        Dim Kill As Date
        Dim Day1 As Date
        Dim Day2 As Date
        Dim Span As TimeSpan

        Dim sLicPath As String

        Dim zentaVioTrial As Boolean

        Dim RSIInfo As VelleRio.RSIUserInfo
        Dim RSIInfoOK As Boolean

        Try
            'check the lic file for values in LicenseStrings
            sLicPath = AppDomain.CurrentDomain.BaseDirectory

            If sLicPath.Chars(sLicPath.Length - 1) <> "\" Then
                sLicPath += "\"
            End If

            zentaVioTrial = True
            m_State = States.NoFile

            RSIInfo = New VelleRio.RSIUserInfo
            RSIInfoOK = RSIInfo.ReadFile


            If RSIInfoOK Then

                If RSIInfo.SerialNumber IsNot Nothing Then
                    m_Key = RSIInfo.SerialNumber
                Else
                    m_Key = ""
                End If

                If RSIInfo.PickedMAC IsNot Nothing Then
                    m_MACAddress = RSIInfo.PickedMAC
                Else
                    m_MACAddress = ""
                End If

                ' A stored machine value of ALREADYACTIVE deletes VIS.LIC and forces a stop.
                ' Deletion errors are ignored, and the state is reset regardless.
                If m_MACAddress = "ALREADYACTIVE" Then
                    'kill this file
                    Try
                        If File.Exists(sLicPath + "VIS.LIC") Then
                            File.Delete(sLicPath + "VIS.LIC")
                        End If
                    Catch ex As Exception
                        'do nothing                        
                    Finally
                        m_State = States.NoFile
                        m_KillApp = True
                        m_Key = ""
                    End Try

                    Exit Sub
                End If


                If m_Key.Trim = "" Then
                    m_State = States.NoFile
                    m_Key = ""
                    Exit Sub
                End If

                ' A key made only of dashes and spaces, such as "- - - -", counts as no key.
                If m_Key.Replace(" ", "") = "----" Then
                    m_State = States.NoFile
                    m_Key = ""
                    Exit Sub
                End If

                'real fast we need to parse the key and determine if it is a trial
                If m_Key.Trim <> "" Then
                    ' Needs at least three dash-separated parts. "AB-131-XY" keeps the trial flag,
                    ' "AB-200-XY" clears it, and "AB-131" stays trial because it has only two
                    ' parts. A non-numeric second part throws and ends in NoFile through the
                    ' catch.
                    Values = m_Key.Split("-"c)
                    If Values IsNot Nothing Then
                        If Values.GetUpperBound(0) > 1 Then
                            If Values(1) IsNot Nothing Then
                                If CType(Values(1).Trim, Int32) <> 131 Then
                                    zentaVioTrial = False
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only the exact text "True" marks the record as activated.
                If RSIInfo.Activated IsNot Nothing Then
                    If RSIInfo.Activated = "True" Then
                        m_Activated = True
                    Else
                        m_Activated = False
                    End If
                Else
                    m_Activated = False
                End If

                ' An activated non-trial key skips the date check, but a trial key is checked even
                ' when activated.
                If (Not m_Activated) Or zentaVioTrial Then
                    'now verify the date string...

                    sKillDate = ""
                    If RSIInfo.KillDate IsNot Nothing Then
                        sKillDate = RSIInfo.KillDate.Trim
                    End If

                    If sKillDate <> "" Then
                        Dim iRD As Integer

                        iRD = 0
                        ' iRD receives the year. It stays 0 when the date lacks three parts or
                        ' does not form a valid date, which is the failure signal tested next.
                        Kill = ParseDate(sKillDate, Month, Day, iRD)

                        If iRD = 0 Then
                            m_Key = ""
                            m_Activated = False
                            m_DaysLeft = -1
                            m_KillApp = False
                            m_State = States.NoFile
                            Exit Sub
                        End If

                        Day1 = Kill

                        Day2 = Now
                        Span = Kill.Subtract(Day2)
                        ' TotalDays is rounded on conversion, so 2.6 days gives 3 and -0.4 gives
                        ' 0. A license therefore counts as expired only once the rounded count is
                        ' negative.
                        m_DaysLeft = Span.TotalDays

                        If m_DaysLeft < 0 Then
                            'expired
                            m_KillApp = True
                            If zentaVioTrial Then
                                m_State = States.FileTrialExpired
                                m_KillApp = True
                                m_DaysLeft = -1
                            Else
                                m_State = States.FileActivateExpired
                                m_KillApp = True
                                m_DaysLeft = -1
                            End If

                        Else 'non-expired
                            If zentaVioTrial Then
                                m_State = States.FileTrialDaysLeft
                                m_KillApp = False
                            Else
                                m_State = States.FileNotActivatedDaysLeft
                                m_KillApp = False
                            End If
                        End If
                    Else
                        m_Key = ""
                        m_Activated = False
                        m_DaysLeft = -1
                        m_KillApp = False
                        m_State = States.NoFile
                    End If

                Else
                    ' Sentinel for an unlimited license; no expiry applies.
                    m_DaysLeft = 99999
                    m_KillApp = False
                    m_State = States.FileActivated
                End If
            Else
                m_Key = ""
                m_Activated = False
                m_DaysLeft = -1
                m_KillApp = False
                m_State = States.NoFile
            End If

        Catch ex As Exception
            SpewValidateError(ex, "GetInfo")
            m_Key = ""
            m_Activated = False
            m_DaysLeft = -1
            m_KillApp = False
            m_State = States.NoFile
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only the latest error: any existing log is deleted and the new file holds the date and
    ''' the ProcessException text. Every failure here is swallowed, so logging never raises out of
    ''' GetInfo's catch.
    ''' </summary>
    Private Sub SpewValidateError(ByVal ex As Exception, ByVal funcName As String)

        Dim sDir As String
        Dim fspath As String

        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim S As String

        Try

            'get runpath since UI has no idea
            sDir = AppDomain.CurrentDomain.BaseDirectory
            If sDir.Chars(sDir.Length - 1) <> "\" Then
                sDir += "\"
            End If

            sDir += "ValError.log"
            fspath = sDir


            S = Format(Now, "MM/dd/yyyy").ToUpper + vbCrLf + ProcessException(ex, funcName)


            If File.Exists(fspath) Then
                Try
                    File.Delete(fspath)
                Catch
                    'do nothing
                End Try
            End If

            'create a file stream with full sharing
            fs = New FileStream(fspath, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)

            sw = New StreamWriter(fs)
            sw.Write(S)
            sw.Flush()

        Catch
            'do nothing
        Finally
            ' The writer is closed before the stream it wraps.
            If sw IsNot Nothing Then
                sw.Close()
                sw = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the message, then the inner message in brackets, then the function name, then a blank
    ''' line and the stack trace. A null exception gives an empty string.
    ''' </summary>
    Private Function ProcessException(ByVal Ex As Exception, ByVal udf As String) As String
        Dim S As String
        Dim CR As String

        S = ""
        CR = vbCrLf

        If Ex IsNot Nothing Then

            S = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                S = S + CR + " [" + Ex.InnerException.Message + "]"
            End If
            If udf IsNot Nothing Then
                S = S + CR + udf
            End If
            If Ex.StackTrace IsNot Nothing Then
                S = S + CR + CR + Ex.StackTrace
            End If
        End If
        Return S
    End Function

    ''' <summary>
    ''' Expects month/day/year separated by "/" and sets the ByRef parts as it parses them. If there
    ''' are not exactly three parts, the outputs stay untouched and Nothing is returned. On a
    ''' conversion or date error, all three are reset to 0 and Nothing is returned.
    ''' </summary>
    Private Function ParseDate(ByVal d As String, _
        ByRef iMonth As Integer, _
        ByRef iDay As Integer, _
        ByRef iYear As Integer) As Date

        Dim LKD() As String
        Dim TD As Date

        Try
            TD = Nothing
            If d IsNot Nothing Then
                If d.Trim <> "" Then
                    LKD = d.Split("/"c)
                    If LKD.GetUpperBound(0) = 2 Then
                        iMonth = CType(LKD(0).Trim, Integer)
                        iDay = CType(LKD(1).Trim, Integer)
                        iYear = CType(LKD(2).Trim, Integer)
                        TD = New Date(iYear, iMonth, iDay)
                    End If
                End If
            End If

        Catch ex As Exception
            TD = Nothing
            iMonth = 0
            iDay = 0
            iYear = 0
        End Try
        Return TD
    End Function

    ''' <summary>
    ''' Accepts the stored value if it equals the VISSystemFile name or the local host name,
    ''' ignoring case and surrounding spaces; a null value is treated as an empty string before
    ''' comparing.
    ''' </summary>
    Private Function ValidateMAC(ByVal PickedMAC As String) As Boolean
        Dim bValidMAC As Boolean

        bValidMAC = False
        If PickedMAC Is Nothing Then PickedMAC = ""
        If PickedMAC.ToUpper.Trim = VISSystemFile.ToUpper Then
            Return True
        End If

        If PickedMAC.ToUpper.Trim = UCase(System.Net.Dns.GetHostName) Then
            bValidMAC = True
        End If
        Return bValidMAC
    End Function
End Class
End Namespace
