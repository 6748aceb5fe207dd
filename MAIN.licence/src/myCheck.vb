Imports System.Runtime
Imports System.Resources
Imports System.Globalization
Imports MAIN.UI
Imports MAIN.VAR
Imports MAIN.Secure
Imports MAIN.Config

Public Class myCheck

	Public Shared Function LicenceCodeGenerated(ByVal Modul As Integer, ByVal DateCode As String) As Boolean

		Dim crypto As New MAIN.SECURE.CAfinCrypto(17, 15)
		Dim crypto2 As New MAIN.SECURE.CHDDCrypto(49, 12)

		Dim day As Integer
		Dim mounth As Integer
		Dim year As Integer
		Dim key As String = ""

		Dim ValidLicencecode As Boolean

		crypto.Encrypted = DateCode
		crypto.Modul = Modul

		' ------------licence code check--------------------

		If Modul = 0 Then 'if Modul = 0 then the HDD number is used to generate Key1 
			key = HDDinfo.getHDDnumber(0) 'key is HDDnumber
			If key.Length > 10 Then
				key = key.Substring(0, 10) 'must have only the first 10 characters 
			End If

			key = key.Trim ' trim just in case
			key = key.Replace(" ", "") ' remove spaces inside
			crypto.Key1 = GetKey(key) 'add Key1 from currently read data
		ElseIf Modul = 1 Then 'if Modul = 1 then MAC is used to generate Key1 
			key = HDDinfo.MAC(0) 'key is MAC
			If key.Length > 10 Then
				key = key.Substring(0, 10) 'must have only the first 10 characters 
			End If

			key = key.Trim ' trim just in case
			key = key.Replace(" ", "") ' remove spaces inside
			crypto.Key1 = GetKey(key) 'add Key1 from currently read data
		ElseIf Modul = 2 Then 'if Modul = 2 then Domain Name is used to generate Key1 
			key = HDDinfo.DomainName(0) 'key is Domain Name
			If key.Length > 10 Then
				key = key.Substring(0, 10) 'must have only the first 10 characters 
			End If

			key = key.Replace(" ", "") ' remove spaces inside
			crypto.Key1 = GetKey(key) 'add Key1 from currently read data
			crypto.Key1 = GetKey(key) 'add Key1 from currently read data
		End If

		key = key.Trim ' trim just in case
		key = key.Replace(" ", "") ' remove spaces inside

		crypto.Key2 = Modul Mod 23

		Dim decr As String = crypto.Decrypt
		decr = decr.Replace(" ", "")

		decr = decr.Substring(0, decr.Length - 5)

		Dim licenceDate As Date
		Try
			Dim licenceCultureInfo As CultureInfo = CultureInfo.CreateSpecificCulture("en-GB")
			licenceDate = Convert.ToDateTime(decr, licenceCultureInfo.DateTimeFormat)
		Catch ex As Exception
			licenceDate = Now.AddDays(-1)
		End Try

		day = licenceDate.Day
		mounth = licenceDate.Month
		year = licenceDate.Year


		If Now.Year > year Then ValidLicencecode = False

		If Now.Year < year Then ValidLicencecode = True

		If Now.Year = year Then
			If Now.Month > mounth Then ValidLicencecode = False

			If Now.Month < mounth Then ValidLicencecode = True

			If Now.Month = mounth Then
				If Now.Day > day Then
					ValidLicencecode = False
				Else
					ValidLicencecode = True
				End If
			End If
		End If

		Return ValidLicencecode

	End Function

	Private Shared Function GetKey(ByVal paUser As String) As Integer

		If paUser.Length = 0 Then Return Nothing

		Dim i As Integer, ret As Integer
		For i = 0 To paUser.Length - 1
			ret += AscW(paUser.Chars(i))
		Next

		Return ret \ paUser.Length

	End Function
End Class
