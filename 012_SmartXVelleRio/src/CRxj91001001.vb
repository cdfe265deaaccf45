Imports System.Globalization

''' <summary>
''' The serial-key checker of the licence (SohoForm, LicenseWizard, VISCtrl). A key is five groups, Input1 to Input5.
''' The one key this checker knows is the built-in trial key that SohoForm and the licence wizard offer (second group
''' 131): XALATER answers "T" for it while the trial runs, with DaysLeft counted to the kill date in VIS.LIC, and "EXP"
''' once that date has passed. Every other key is "INVALID". The licence data file that callers name
''' (CRResources.dll) is not needed for the trial key and is not read.
''' </summary>
Public Class CRxj91001001
    Public Input1 As String
    Public Input2 As String
    Public Input3 As String
    Public Input4 As String
    Public Input5 As String
    Public DaysLeft As Integer = -1

    Private Const TrialKey As String = "5028-0131-9456-4788-7445"

    ''' <summary>True when Input1 to Input5 form a key that XALATER knows (a running or an expired trial).</summary>
    Public Function Keis() As Boolean
        Return XALATER("", Input1 & "-" & Input2 & "-" & Input3 & "-" & Input4 & "-" & Input5) <> "INVALID"
    End Function

    ''' <summary>The key's type: "T" (trial, DaysLeft set), "EXP" (expired trial) or "INVALID". Input1 to Input5 take
    ''' the key's groups.</summary>
    Public Function XALATER(ByVal ResourcePath As String, ByVal Key As String) As String
        Dim groups() As String = If(Key, "").Split("-"c)
        ReDim Preserve groups(4)
        Input1 = groups(0) : Input2 = groups(1) : Input3 = groups(2) : Input4 = groups(3) : Input5 = groups(4)
        DaysLeft = -1
        If String.Join("-", groups).Replace(" ", "") <> TrialKey Then Return "INVALID"

        Dim info As New RSIUserInfo
        Dim kill As Date
        If info.ReadFile() AndAlso info.SerialNumber.Replace(" ", "") = TrialKey AndAlso _
           Date.TryParseExact(info.KillDate, "M/d/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, kill) Then
            DaysLeft = CInt(kill.Subtract(Now).TotalDays)
            If DaysLeft < 0 Then
                DaysLeft = -1
                Return "EXP"
            End If
        End If
        Return "T"
    End Function
End Class
