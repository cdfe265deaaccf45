' Shows the license holder's registration and activation details in a read-only label. Load only
' switches Timer1 on. The first Tick switches it off again, so the work runs once after Load
' returns. That Tick reads the user record, formats it into lines and assigns the finished text to
' lblInfo in one step.
Imports System.ComponentModel

Partial Public Class ViewLicense
	Private iuserinfo As SmartX.VelleRio.RSIUserInfo

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub ViewLicense_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Timer1.Enabled = True
	End Sub

	''' <summary>
	''' info starts as Nothing, which VB concatenation treats as an empty string. Any exception here
	''' is swallowed, leaving lblInfo showing its previous text.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Dim info As String
		Dim userinfo As SmartX.VelleRio.RSIUserInfo
		Dim crlf As String = vbCrLf

		Timer1.Enabled = False

		Try
			userinfo = New SmartX.VelleRio.RSIUserInfo()

			' If the read fails, the display falls back to a fresh, unread instance, so the fields
			' show whatever that constructor leaves in them.
			If userinfo.ReadFile() = False Then
				userinfo = New SmartX.VelleRio.RSIUserInfo()
			End If
			If Not userinfo Is Nothing Then
				info &= userinfo.FirstName & " " & userinfo.LastName & crlf
				info &= userinfo.Company & crlf
				info &= userinfo.Address1 & crlf
				If Not userinfo.Address2 Is Nothing AndAlso userinfo.Address2.Trim <> "" Then
					info &= userinfo.Address2 & crlf
				End If
				' City is set to "" when Nothing, so the Trim below cannot throw.
				If userinfo.City Is Nothing Then userinfo.City = ""
				' With a city, the line reads, for example, "Springfield, IL  62701". Without one,
				' it starts at the state: "IL  62701".
				If userinfo.City.Trim <> "" Then
					info &= userinfo.City & ", " & userinfo.State & "  " & userinfo.Zip & crlf
				Else
					info &= userinfo.State & "  " & userinfo.Zip & crlf
				End If
				If Not userinfo.ProvinceRegion Is Nothing AndAlso userinfo.ProvinceRegion.Trim <> "" Then
					info &= userinfo.ProvinceRegion & "  " & userinfo.PostalCodeOther & crlf & crlf
				End If
				info &= "Serial Number: " & userinfo.SerialNumber & crlf & crlf
				' An activated copy shows its activation date. Otherwise the form shows KillDate,
				' the date until which the software keeps working.
				If userinfo.Activated Then
					info &= "Activated:     Yes" & crlf
					info &= "Activated on: " & userinfo.ActivatedDate & crlf
				Else
					info &= "Activated: No" & crlf
					info &= "Software will work until: " & userinfo.KillDate & crlf
				End If
				info &= crlf
				info &= "*Note: This software is licensed per machine"
				lblInfo.Text = info
			End If
		Catch ex As Exception

		Finally
			Timer1.Enabled = False
		End Try

	End Sub
End Class
