Imports System.Text
Imports System.Resources
Imports System.Reflection
Imports MAIN.UI
Imports MAIN.Config
Imports MAIN.SECURE
Imports MAIN.VAR
Imports SharedVariables = MAIN.VAR.SharedVariables

''' <summary>
'''froma za unos šifre proizvoda
''' </summary>

Public Class frmRegistrationCode

	#Region " Windows Form Designer generated code "

	''' <summary>
	''' Keeps the version numbers for CheckCode, whose third group is checked against pMajor +
	''' pMinor, and loads the captions and title through SharedVariables.Culture.
	''' </summary>
	Sub New(ByVal licName As String, ByVal appDir As String, ByVal Major As Integer, ByVal Minor As Integer, ByVal appNAme As String)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		pAppDir = appDir
		pMajor = Major
		pMinor = Minor
		pLicName = licName
		pAppName = appNAme

		rm = New ResourceManager("MAIN.Licence.mainLicence", GetType(frmRegistration).Assembly)
		lblLicenceCode.Text = rm.GetString("lblLicenceCode", SharedVariables.Culture)

		btnClose.Caption = rm.GetString("btnClose", SharedVariables.Culture)
		btnOK.Caption = rm.GetString("btnOK", SharedVariables.Culture)

		Me.Text = rm.GetString("frmRegistrationCode", SharedVariables.Culture)

	End Sub

	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick

		CheckCodeOK()

	End Sub

	''' <summary>
	''' A valid code saves "R" as "1" plus the trimmed code, then closes with OK; an invalid one
	''' saves "0" and leaves the form open for another try.
	''' </summary>
	Private Sub CheckCodeOK()

		If CheckCode() = True Then

			options.saveValue("R", "1")
			options.saveValue("LicenceCode", txtLicenceCode.Caption.Trim)
			MAIN.UI.MessageBox.Show("Licence code is valid.", MAIN.UI.msgboxLORVATRO.dlg.ok)

			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()

		Else

			MAIN.UI.MessageBox.Show("Licence code is not valid.", MAIN.UI.msgboxLORVATRO.dlg.errors)
			options.saveValue("R", "0")

		End If

	End Sub

	''' <summary>
	''' Closes with Cancel and saves nothing, so "R" keeps whatever value it already had.
	''' </summary>
	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.myClick
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
#End Region

	Private rm As ResourceManager
	Private pAppDir As String
	Private pMajor As Integer
	Private pMinor As Integer
	Private pLicName As String
	Private pAppName As String

	Private Function CheckCode() As Boolean

		Dim msgbx As Boolean = True

		Try

			Dim licencecode As String = Me.txtLicenceCode.Caption.Trim

			' The code is three 5-character groups at offsets 0, 6 and 12; the characters at 5 and
			' 11 are separators and are never checked.
			If licencecode.Length <> 17 Then
				Return False
			End If

			Dim FirstPart As String = licencecode.Substring(0, 5)
			Dim SecondPart As String = licencecode.Substring(6, 5)
			Dim Thirdpart As String = licencecode.Substring(12, 5)

			' Each group's character codes are summed and must divide evenly, e.g. "AAAAA" gives 5
			' × 65 = 325, and 325 Mod 5 = 0 passes the first group.
			Dim sumas As Integer = 0
			Dim sumaM As Integer = 0
			Dim sumaR As Integer = 0

			Dim i As Integer
			Dim j As Integer

			For i = 0 To FirstPart.Length - 1
				sumas += Asc(FirstPart.Chars(i))
			Next

			' A failed group only clears msgbx, so all three groups are still summed before the
			' result returns.
			If (sumas Mod 5) <> 0 Then
				msgbx = False
			End If

			For i = 0 To SecondPart.Length - 1

				sumaM += Asc(SecondPart.Chars(i))

			Next

			If sumaM Mod 7 <> 0 Then
				msgbx = False
			End If

			For j = 0 To Thirdpart.Length - 1
				sumaR += Asc(Thirdpart.Chars(j))
			Next

			' If pMajor + pMinor is 0, Mod throws DivideByZeroException, which the Catch turns
			' into False.
			If sumaR Mod (pMajor + pMinor) <> 0 Then
				msgbx = False
			End If

			Return msgbx

		Catch ex As Exception

			Return False

		End Try

	End Function

	Private Sub frmRegistrationCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		' Enter runs the same check as the OK button.
		If e.KeyCode = Keys.Enter Then CheckCodeOK()

	End Sub

	Private Sub frmRegistrationCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		txtLicenceCode.BackColor = EPOcolors.backColorControls

	End Sub

End Class
