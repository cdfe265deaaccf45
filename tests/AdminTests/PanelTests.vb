Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' 025 the server control panel (BlueSkyConfig.xml and ExecLocations.xml beside it): configure, save,
' reopen and see the values; a port out of range is refused. Its message boxes are answered here.
Public Class PanelTests

    Private m_Messages As New List(Of String)
    Private WithEvents m_Closer As New Timer With {.Interval = 100}

    Private Sub m_Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Closer.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = f.Text
                For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                    If fi.FieldType Is GetType(String) Then text &= "|" & CStr(fi.GetValue(f))
                Next
                m_Messages.Add(text)
                f.Close()
                Exit For
            End If
        Next
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.GetType().GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), T)
    End Function

    Private Function Open() As CRSvcCtl.Main
        Dim frm As New CRSvcCtl.Main
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub Panel_SavesTheSettingsShowsThemOnReopenAndRefusesAPortOutOfRange()
        Dim cache As String = Path.Combine(Path.GetTempPath(), "panel_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(cache)
        m_Closer.Start()

        Dim frm As CRSvcCtl.Main = Open()
        Ctl(Of TextBox)(frm, "txtCachePath").Text = cache
        Ctl(Of TextBox)(frm, "txtPort").Text = "7601"
        Ctl(Of TextBox)(frm, "txtServerTimeout").Text = "90"
        Ctl(Of CheckBox)(frm, "chkUseVersioning").Checked = False
        Ctl(Of TextBox)(frm, "txtKeepXNumberOfVersions").Text = "7"
        Ctl(Of NumericUpDown)(frm, "udNumOfWorkbooks").Value = 12
        Ctl(Of TextBox)(frm, "txtLoc1").Text = cache & "/L1"
        Ctl(Of TextBox)(frm, "txtLoc2").Text = ""
        Ctl(Of TextBox)(frm, "txtLoc3").Text = cache & "/L3"
        Ctl(Of Button)(frm, "btnSave").PerformClick()
        frm.Close()

        frm = Open()
        Assert.Equal(cache & "\", Ctl(Of TextBox)(frm, "txtCachePath").Text) ' paths are kept with a closing backslash
        Assert.Equal("7601", Ctl(Of TextBox)(frm, "txtPort").Text)
        Assert.Equal("90", Ctl(Of TextBox)(frm, "txtServerTimeout").Text)
        Assert.False(Ctl(Of CheckBox)(frm, "chkUseVersioning").Checked)
        Assert.Equal("7", Ctl(Of TextBox)(frm, "txtKeepXNumberOfVersions").Text)
        Assert.Equal(12D, Ctl(Of NumericUpDown)(frm, "udNumOfWorkbooks").Value)
        Assert.Equal(cache & "/L1\", Ctl(Of TextBox)(frm, "txtLoc1").Text)
        Assert.Equal(cache & "/L3\", Ctl(Of TextBox)(frm, "txtLoc2").Text) ' saved without the gap

        Dim before As Integer = m_Messages.Count
        Ctl(Of TextBox)(frm, "txtPort").Text = "1024"
        Ctl(Of Button)(frm, "btnSave").PerformClick()
        Assert.Contains("Invalid Port Number", m_Messages(before))
        frm.Close()
        Dim cfg As New CRServerInit.CR.CRServerInitFile()
        Assert.Equal("7601", cfg.ConfigSettings.DefaultPort)
        cfg.Cleanup()
        m_Closer.Stop()
    End Sub

End Class
