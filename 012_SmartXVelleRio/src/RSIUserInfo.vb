''' <summary>
''' Keeps one registration record as public string fields and round-trips it through a single
''' tab-separated line of twenty fields stored in VIS.LIC under the application base directory.
''' getline fills in defaults and replaces tabs with spaces. It then passes the two MAC fields, the
''' serial number, the kill date and the activation flag through Crypto.EncryptString and leaves the
''' rest as plain text; setline splits such a line and decrypts the same five positions. WriteFile
''' and ReadFile move that line to and from disk through geteline and seteline, and Validate reads
''' the file before reporting the activation flag.
''' </summary>
Public Class RSIUserInfo
    Public Company As String
    Public FirstName As String
    Public LastName As String
    Public Address1 As String
    Public Address2 As String
    Public City As String
    Public State As String
    Public Zip As String
    Public ProvinceRegion As String
    Public PostalCodeOther As String
    Public Country As String
    Public Email As String
    Public MACInfo As String
    Public PickedMAC As String
    Public Newsletter As String
    Public SerialNumber As String
    ''' <summary>
    ''' Separator placed between fields by getline and split on by setline; both sides must use the
    ''' same value or setline rejects the line.
    ''' </summary>
    Public p As String = vbTab
    Public InstallDate As String
    Public ActivatedDate As String
    Public KillDate As String
    Public Activated As String

    ''' <summary>
    ''' Reaches the Crypto constructor through enc in both getline and setline, so text written with
    ''' one value only decrypts with the same one.
    ''' </summary>
    Private ValidationMessage As String = "Unable to locate crsys.dll"
    Private SystemName As String = "VISRSI3000"
    ''' <summary>
    ''' Joined to the application base directory by WriteFile and ReadFile.
    ''' </summary>
    Private fname As String = "VIS.LIC"

    Private enc As String
    Private pwd As String

    Sub New()
        InitFields()
    End Sub
    ''' <summary>
    ''' Sets every field to its default: empty text, Newsletter "True", Activated "False",
    ''' InstallDate today and KillDate fifteen days ahead, both as month/day/year without zero
    ''' padding. ReadFile calls this when VIS.LIC is absent.
    ''' </summary>
    Private Sub InitFields()
        Company = ""
        FirstName = ""
        LastName = ""
        Address1 = ""
        Address2 = ""
        City = ""
        State = ""
        Zip = ""
        ProvinceRegion = ""
        PostalCodeOther = ""
        Country = ""
        Email = ""

        MACInfo = ""
        PickedMAC = ""
        Newsletter = "True"
        SerialNumber = ""
        InstallDate = Now.Month.ToString.Trim & "/" & Now.Day.ToString.Trim & "/" & _
                Now.Year.ToString.Trim
        ' AddDays rolls over month and year ends, so the kill date is always a real calendar day
        ' fifteen days out.
        Dim kd As Date = Now.AddDays(15)
        KillDate = kd.Month.ToString.Trim & "/" & _
                        kd.Day.ToString.Trim & "/" & _
                        kd.Year.ToString.Trim

        ActivatedDate = ""


        Activated = "False"

    End Sub
    ''' <summary>
    ''' Copies the first value into enc and the second into pwd; getline and setline call it right
    ''' before building Crypto from enc.
    ''' </summary>
    Private Sub SwapVars(ByVal var1 As String, ByVal var2 As String)
        enc = var1
        pwd = var2
    End Sub

    ''' <summary>
    ''' Returns getline unchanged; WriteFile writes this output.
    ''' </summary>
    Public Function geteline() As String
        Dim s As String = getline()

        Return s

    End Function

    ''' <summary>
    ''' Forwards to setline; ReadFile parses the file contents through this.
    ''' </summary>
    Public Function seteline(ByVal line As String) As Boolean
        Return setline(line)
    End Function

    ''' <summary>
    ''' Builds the stored line. The fields themselves are rewritten as a side effect: nulls get the
    ''' same defaults InitFields uses, and tabs become spaces.
    ''' </summary>
    Public Function getline() As String
        SwapVars(ValidationMessage, SystemName)
        Dim c As New CREncryption.CRCryptographyServices.Crypto(enc)
        If Company Is Nothing Then Company = ""
        If FirstName Is Nothing Then FirstName = ""
        If LastName Is Nothing Then LastName = ""
        If Address1 Is Nothing Then Address1 = ""
        If Address2 Is Nothing Then Address2 = ""
        If City Is Nothing Then City = ""
        If State Is Nothing Then State = ""
        If Zip Is Nothing Then Zip = ""
        If ProvinceRegion Is Nothing Then ProvinceRegion = ""
        If PostalCodeOther Is Nothing Then PostalCodeOther = ""
        If Country Is Nothing Then Country = ""
        If Email Is Nothing Then Email = ""

        If MACInfo Is Nothing Then MACInfo = ""
        If PickedMAC Is Nothing Then PickedMAC = ""
        If Newsletter Is Nothing Then Newsletter = "True"
        If SerialNumber Is Nothing Then SerialNumber = ""
        ' A missing install date is set to today, in the same unpadded month/day/year form as
        ' InitFields.
        If InstallDate Is Nothing Then
            InstallDate = Now.Month.ToString.Trim & "/" & Now.Day.ToString.Trim & "/" & _
                    Now.Year.ToString.Trim

        End If
        If KillDate Is Nothing Then
            Dim kd As Date = Now.AddDays(15)
            KillDate = kd.Month.ToString.Trim & "/" & _
                            kd.Day.ToString.Trim & "/" & _
                            kd.Year.ToString.Trim
        End If
        If ActivatedDate Is Nothing Then ActivatedDate = ""
        If Activated Is Nothing Then Activated = "False"

        ' A tab inside a value would shift every later column when setline splits, so for example
        ' a Company of "A", tab, "B" is stored as "A B".
        Company = Company.Replace(vbTab, " ")
        FirstName = FirstName.Replace(vbTab, " ")
        LastName = LastName.Replace(vbTab, " ")
        Address1 = Address1.Replace(vbTab, " ")
        Address2 = Address2.Replace(vbTab, " ")
        City = City.Replace(vbTab, " ")
        State = State.Replace(vbTab, " ")
        Zip = Zip.Replace(vbTab, " ")
        ProvinceRegion = ProvinceRegion.Replace(vbTab, " ")
        PostalCodeOther = PostalCodeOther.Replace(vbTab, " ")
        Country = Country.Replace(vbTab, " ")
        Email = Email.Replace(vbTab, " ")

        MACInfo = MACInfo.Replace(vbTab, " ")
        PickedMAC = PickedMAC.Replace(vbTab, " ")
        Newsletter = Newsletter.Replace(vbTab, " ")
        SerialNumber = SerialNumber.Replace(vbTab, " ")
        InstallDate = InstallDate.Replace(vbTab, " ")
        KillDate = KillDate.Replace(vbTab, " ")
        ActivatedDate = ActivatedDate.Replace(vbTab, " ")
        Activated = Activated.Replace(vbTab, " ")


        ' Only these five values are encrypted; name, address, email, newsletter flag, install
        ' date and activated date stay readable. MACInfo goes to column 12 and PickedMAC to column
        ' 13, matching the indices setline reads.
        Dim p_MACInfo As String = c.EncryptString(PickedMAC)
        Dim p_SerialNumber As String = c.EncryptString(SerialNumber)
        Dim p_Registered As String = c.EncryptString(MACInfo)
        Dim p_KillDate As String = c.EncryptString(KillDate)
        Dim p_Activated As String = c.EncryptString(Activated)
        ' Column order must match the index table in setline: 0 to 11 contact data, 12 and 13 the
        ' encrypted MAC values, 14 newsletter, 15 serial, 16 install date, 17 kill date, 18
        ' activated date, 19 the activation flag.
        Dim ret As String = Company & p & FirstName & p & LastName & p & Address1 & p & _
                            Address2 & p & City & p & State & p & Zip & p & _
                            ProvinceRegion & p & PostalCodeOther & p & Country & p & _
                            Email & p & _
                            p_Registered & p & _
                            p_MACInfo & p & Newsletter & p & _
                            p_SerialNumber & p & InstallDate & p & p_KillDate & p & _
                            ActivatedDate & p & p_Activated


        Return ret

    End Function
    ''' <summary>
    ''' Parses a line from getline back into the fields. Returns False and leaves every field
    ''' untouched unless the split yields exactly twenty parts (upper bound 19); one missing or
    ''' extra tab is enough to reject the line.
    ''' </summary>
    Public Function setline(ByVal line As String) As Boolean
        Dim _company As Integer = 0
        Dim _firstname As Integer = 1
        Dim _lastname As Integer = 2
        Dim _address1 As Integer = 3
        Dim _address2 As Integer = 4
        Dim _city As Integer = 5
        Dim _state As Integer = 6
        Dim _zip As Integer = 7
        Dim _provinceregion As Integer = 8
        Dim _postalcodeother As Integer = 9
        Dim _country As Integer = 10
        Dim _email As Integer = 11
        Dim _mac As Integer = 12
        Dim _macpicked As Integer = 13
        Dim _newsletter As Integer = 14
        Dim _serialnumber As Integer = 15
        Dim _installdate As Integer = 16
        Dim _killdate As Integer = 17
        Dim _activateddate As Integer = 18
        Dim _activated As Integer = 19


        Dim ret As Boolean = True
        SwapVars(ValidationMessage, SystemName)
        Dim c As New CREncryption.CRCryptographyServices.Crypto(enc)

        ' Consecutive tabs produce empty strings, so empty fields still count toward the twenty.
        Dim ar() As String = line.Split(p)
        If ar.GetUpperBound(0) = 19 Then

            Company = ar(_company)
            FirstName = ar(_firstname)
            LastName = ar(_lastname)
            Address1 = ar(_address1)
            Address2 = ar(_address2)
            City = ar(_city)
            State = ar(_state)
            Zip = ar(_zip)

            ProvinceRegion = ar(_provinceregion)
            PostalCodeOther = ar(_postalcodeother)
            Country = ar(_country)
            Email = ar(_email)
            ' Decrypted values are trimmed of NUL characters and spaces, then of any remaining
            ' whitespace, before being stored.
            Dim _reg As String = c.DecryptString(ar(_mac))
            MACInfo = _reg.Trim(vbNullChar, " ")
            MACInfo = MACInfo.Trim
            Dim _mc As String = c.DecryptString(ar(_macpicked))
            PickedMAC = _mc.Trim(vbNullChar, " ")
            PickedMAC = PickedMAC.Trim
            Newsletter = ar(_newsletter)
            Dim _sn As String = c.DecryptString(ar(_serialnumber))
            SerialNumber = _sn.Trim(vbNullChar, " ")
            SerialNumber = SerialNumber.Trim
            InstallDate = ar(_installdate)
            Dim _kd As String = c.DecryptString(ar(_killdate))
            KillDate = _kd.Trim(vbNullChar, " ")
            KillDate = KillDate.Trim
            ActivatedDate = ar(_activateddate)
            Dim _act As String = c.DecryptString(ar(_activated))
            Activated = _act.Trim(vbNullChar, " ")
            Activated = Activated.Trim


        Else
            ret = False
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Replaces VIS.LIC in the base directory with the output of geteline. A failed delete is
    ''' ignored because FileMode.Create truncates an existing file anyway; other errors propagate,
    ''' so True means nothing was thrown.
    ''' </summary>
    Public Function WriteFile() As Boolean
        Dim sw As IO.StreamWriter = Nothing
        Dim fs As IO.FileStream = Nothing
        Dim ou As String = ""
        Dim p As String = ""
        p = AppDomain.CurrentDomain.BaseDirectory
        ' Ensures a trailing backslash so the directory and the file name are not run together.
        If p.Chars(p.Length - 1) <> "\" Then p &= "\"

        Try
            If System.IO.File.Exists(p & fname) Then
                Try
                    System.IO.File.Delete(p & fname)
                Catch ex As Exception

                End Try


            End If
            fs = New System.IO.FileStream(p & fname, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            sw = New System.IO.StreamWriter(fs)
            ' geteline also normalises the fields in memory, so the object matches what was
            ' written.
            ou = geteline()
            sw.Write(ou)
            sw.Flush()
        Catch ex As Exception
            Throw ex

        Finally
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If


            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If


        End Try

        Return True

    End Function

    ''' <summary>
    ''' Loads VIS.LIC through seteline. If the file exists, returns False only when opening or
    ''' reading throws; setline's result is not consulted, so a malformed or empty file returns True
    ''' with the fields unchanged. A missing file resets the fields with InitFields and returns
    ''' False.
    ''' </summary>
    Public Function ReadFile() As Boolean
        Dim _line As String = ""
        Dim fs As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Dim p As String = ""
        Dim ret As Boolean = True
        p = AppDomain.CurrentDomain.BaseDirectory
        If p.Chars(p.Length - 1) <> "\" Then p &= "\"

        If System.IO.File.Exists(p & fname) Then
            Try
                fs = New System.IO.FileStream(p & fname, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                sr = New System.IO.StreamReader(fs)
                ' Peek is -1 on an empty stream, so an empty file leaves _line empty and setline
                ' rejects it.
                If sr.Peek >= 1 Then
                    _line = sr.ReadToEnd
                End If
                seteline(_line)
            Catch ex As Exception
                ret = False
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                    sr = Nothing
                End If

                If Not fs Is Nothing Then
                    fs.Close()
                    fs = Nothing
                End If
            End Try

            Return ret
        End If
        ret = False
        InitFields()
        Return ret

    End Function
    ''' <summary>
    ''' Reads the file first, so the answer reflects VIS.LIC rather than in-memory changes; a
    ''' missing file resets Activated to "False". The string is converted implicitly to Boolean:
    ''' "True" or "False" in any case, or a numeric string, converts, while other text throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function Validate() As Boolean
        Me.ReadFile()
        Return Activated

    End Function
    ''' <summary>
    ''' Returns the in-memory value without reading the file, so ReadFile or Validate must run first
    ''' to get the stored serial.
    ''' </summary>
    Public Function GetSerial() As String
        Return SerialNumber

    End Function


End Class
