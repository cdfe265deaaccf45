Imports System.IO
Imports Xunit

' The licence on the way into 011 (014's check and wizard, 012's key checker and VIS.LIC beside the program): with no
' VIS.LIC the wizard offers the trial key and the trial starts with its days shown; a made-up key is refused and the
' program ends; an expired trial ends the program.
<Collection("Client")>
Public Class LicenceTests

    Private Shared ReadOnly LicFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VIS.LIC")

    Private Shared Sub PressWizard(ByVal f As Form, ByVal ParamArray buttons() As String)
        For Each b As String In buttons
            Program.FindButton(f, b).PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub NoLicenceFile_WizardOffersTheTrialKey_TrialStartsWithItsDaysShown()
        File.Delete(LicFile)
        Dim p As New Program
        Dim offered As String = Nothing, status As String = Nothing, signOnAsked As Boolean
        p.Answer("LicenseWizard", Sub(f)
                                      offered = String.Join("-", {"k1", "k2", "k3", "k4", "k5"}.Select(Function(n) Program.Ctl(Of TextBox)(f, n).Text))
                                      PressWizard(f, "&Next >", "&Finish")
                                  End Sub)
        p.Answer("Splash", Sub(f)
                               status = Program.Ctl(Of Label)(f, "lblStatus").Text
                               f.Close()
                           End Sub)
        p.Answer("SignOn", Sub(f)
                               signOnAsked = True
                               Program.FindButton(f, "Cancel").PerformClick()
                           End Sub)
        p.Start()
        Program.PumpUntil(Function() p.Main.IsDisposed)
        p.Stop()

        Assert.Equal("5028-0131-9456-4788-7445", offered)
        Dim lic As New SmartX.VelleRio.RSIUserInfo
        Assert.True(lic.ReadFile())
        Assert.Equal("5028-0131-9456-4788-7445", lic.SerialNumber)
        Dim days As Integer = CInt(Date.ParseExact(lic.KillDate, "M/d/yyyy", Globalization.CultureInfo.InvariantCulture).Subtract(Now).TotalDays)
        Assert.InRange(days, 29, 30)
        Assert.Equal("Trial License - Days remaining: " & days, status)
        Assert.True(signOnAsked)
    End Sub

    <Fact>
    Public Sub MadeUpKey_IsRefused_AndTheProgramEnds()
        File.Delete(LicFile)
        Dim p As New Program
        Dim later As Boolean, pageAfterNext As String = Nothing
        p.Answer("LicenseWizard", Sub(f)
                                      Dim key() As String = {"1234", "5678", "9012", "3456", "7890"}
                                      For i As Integer = 0 To 4
                                          Program.Ctl(Of TextBox)(f, "k" & (i + 1)).Text = key(i)
                                      Next
                                      PressWizard(f, "&Next >")
                                      Program.PumpUntil(Function() p.Messages.Count > 0, 10)
                                      pageAfterNext = Program.Ctl(Of VIS.Gui.Wizard.Wizard)(f, "Wiz").Page.Name
                                      PressWizard(f, "Cancel")
                                  End Sub)
        p.Answer("Splash", Sub(f) later = True)
        p.Answer("SignOn", Sub(f) later = True)
        p.Start()
        Program.PumpUntil(Function() p.Main.IsDisposed)
        p.Stop()

        Assert.Contains(p.Messages, Function(m) m.Contains("You have entered an invalid key"))
        Assert.Equal("Welcome", pageAfterNext)
        Assert.False(File.Exists(LicFile))
        Assert.False(later)
        Assert.True(p.Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub ExpiredTrial_EndsTheProgram()
        Dim lic As New SmartX.VelleRio.RSIUserInfo
        Dim killed As Date = Now.AddDays(-3)
        lic.SerialNumber = "5028-0131-9456-4788-7445"
        lic.KillDate = killed.Month & "/" & killed.Day & "/" & killed.Year
        lic.WriteFile()
        Dim p As New Program
        Dim later As Boolean
        p.Answer("LicenseWizard", Sub(f)
                                      PressWizard(f, "&Next >")
                                      Program.PumpUntil(Function() p.Messages.Count > 0, 10)
                                      PressWizard(f, "Cancel")
                                  End Sub)
        p.Answer("Splash", Sub(f) later = True)
        p.Answer("SignOn", Sub(f) later = True)
        p.Start()
        Program.PumpUntil(Function() p.Main.IsDisposed)
        p.Stop()

        Assert.Contains(p.Messages, Function(m) m.Contains("Your trial period has expired"))
        Assert.False(later)
        Assert.True(p.Main.IsDisposed)
    End Sub

End Class
