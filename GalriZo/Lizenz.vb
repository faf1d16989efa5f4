Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

<Serializable>
Public Class Lizenz
	''' <summary>
	''' Public RSA key parts as Base64, imported by Laden to check license signatures; changing
	''' either value makes every license file signed for this key fail verification.
	''' </summary>
	Private Const rsa_Modulus As String = "1TIrLAAPB8hv82xlGvPA9viEguO68Gwqt8s5IwBNee8pLdCOyNqz2yWhJSi0HVG86OSKqKD15J6V6B7uvVd9vsqnAq3Qv1ZtBSPRLVjBRW09R89wfNehs+Itzlgdn2STVFPxkmvxJpLMh71b8UPBIVeipYVCS+RfbYDqNTTVO0E="
	Private Const rsa_Exponent As String = "AQAB"

	Public Büroname As String = String.Empty

	Public Softlocks_nicht_prüfen As Boolean ' Von 1.6 auf 2 konvertierte Daten können angemeldet werden und werden nicht geprüft

	<Serializable>
	Public Class Softlock_Info
		Public DeviceID As String = String.Empty
		Public Seriennummer As String = String.Empty
		Public Gerätename As String = String.Empty
		Public BluetoothMAC As String = String.Empty
		Public OwnerName As String = String.Empty
	End Class
	''' <summary>
	''' Devices listed in the signed license XML; this class only stores them and never compares
	''' them against anything.
	''' </summary>
	Public Softlocks As New List(Of Softlock_Info)

	''' <summary>
	''' XmlSerializer keeps these field defaults when an element is absent from the XML, so a
	''' missing date stays Date.MaxValue and a missing module stays keine_Lizenz.
	''' </summary>
	Public UpdateLimit As Date = Date.MaxValue

	Public Modul_GEOINT As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_GEOINT_Demo_bis As Date = Date.MaxValue

	Public Modul_Kanalprisma As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_Kanalprisma_Demo_bis As Date = Date.MaxValue

	Public Modul_GPS_Punktaustausch As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_GPS_Punktaustausch_Demo_bis As Date = Date.MaxValue

	Public Modul_GPS_Erfassung As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_GPS_Erfassung_Demo_bis As Date = Date.MaxValue

	Public Modul_Telemetrietreiber As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_Telemetrietreiber_Demo_bis As Date = Date.MaxValue

	Public Modul_Geoid As Modulstatus = Modulstatus.keine_Lizenz
	Public Modul_Geoid_Demo_bis As Date = Date.MaxValue
	''' <summary>
	''' Bit mask read by the five properties below, for example 5 = 1 + 4 gives Modul_Geoid_NO and
	''' Modul_Geoid_SU True and the other three False.
	''' </summary>
	Public Modul_Geoid_Umfang As Integer = 0
	Public ReadOnly Property Modul_Geoid_NO As Boolean
		Get
			Return (Modul_Geoid_Umfang And 1) <> 0
		End Get
	End Property
	Public ReadOnly Property Modul_Geoid_NW As Boolean
		Get
			Return (Modul_Geoid_Umfang And 2) <> 0
		End Get
	End Property
	Public ReadOnly Property Modul_Geoid_SU As Boolean
		Get
			Return (Modul_Geoid_Umfang And 4) <> 0
		End Get
	End Property
	Public ReadOnly Property Modul_Geoid_WE As Boolean
		Get
			Return (Modul_Geoid_Umfang And 8) <> 0
		End Get
	End Property
	Public ReadOnly Property Modul_Geoid_KU As Boolean
		Get
			Return (Modul_Geoid_Umfang And 16) <> 0
		End Get
	End Property

	Public Enum Modulstatus
		keine_Lizenz = 0
		Demoversion = 1
		Vollversion = 2
	End Enum


	''' <summary>
	''' Returns Nothing when the file is absent or the signature does not match, otherwise the
	''' deserialized license. Invalid Base64 or malformed XML throws instead of returning Nothing.
	''' </summary>
	Public Shared Function Laden(Dateiname As String) As Lizenz
		' # https://qastack.com.de/programming/7770325/how-to-read-write-a-file-with-a-specific-encoding-in-net-empty-file-is-created
		' Datei lesen
		If Not File.Exists(Dateiname) Then Return Nothing
		Dim Text = String.Empty
		Dim Ar As New List(Of String)
		' All lines are read first so getWert can search them by key in any order.
		Using srg As New StreamReader(Dateiname, Encoding.UTF8)
			Do Until srg.EndOfStream
				Ar.Add(srg.ReadLine())
			Loop
		End Using
		' getWert returns Object, which is converted to String here.
		Dim Lizenz As String = getWert(Ar, "Lizenz")
		Dim Signatur As String = getWert(Ar, "Signatur")


		Using objRSA = New Security.Cryptography.RSACryptoServiceProvider(),
			objRSA_KeyPair As RSA = Security.Cryptography.RSA.Create(),
			objSHA1Hasher As New SHA1Managed()
			' Create the formatter class
			Dim RSADeformatter As New RSAPKCS1SignatureDeformatter(objRSA)
			' Set the hash algorithm to the SHA1 algorithm
			RSADeformatter.SetHashAlgorithm("SHA1")

			Dim objRSAKeys As New RSAParameters
			objRSAKeys.Modulus = Convert.FromBase64String(rsa_Modulus)
			objRSAKeys.Exponent = Convert.FromBase64String(rsa_Exponent)
			' Import Key
			objRSA_KeyPair.ImportParameters(objRSAKeys)
			' Import the key information to the formatter class
			RSADeformatter.SetKey(objRSA_KeyPair)

			Dim geheim = Convert.FromBase64String(Lizenz)
			Dim Signaturbytes = Convert.FromBase64String(Signatur)

			' The hash is taken over the decoded license bytes, so any change to the XML text
			' breaks verification.
			If RSADeformatter.VerifySignature(objSHA1Hasher.ComputeHash(geheim), Signaturbytes) Then
				' The signed bytes are decoded as UTF-8 and deserialized as Lizenz.
				Return DeSerialisiereXMLObjekt(GetType(Lizenz), Encoding.UTF8.GetString(geheim, 0, geheim.Length))
			Else
				Return Nothing
			End If

		End Using

	End Function

	''' <summary>
	''' Case-insensitive key lookup in which the first line starting with "key=" wins, for example
	''' "LIZENZ= abc " gives "abc"; String.Empty is returned when no line matches.
	''' </summary>
	Private Shared Function getWert(Ar As List(Of String), Wert As String) As Object
		Dim K = Wert.ToLower & "="
		For Each Z In Ar
			If Z.ToLower.StartsWith(K) Then
				Return Z.Substring(K.Length).Trim
			End If
		Next
		Return String.Empty
	End Function


	''' <summary>
	''' XmlSerializer throws InvalidOperationException when the text does not match the given type.
	''' </summary>
	Public Shared Function DeSerialisiereXMLObjekt(Type As Type, XMLText As String) As Object
		Using reader As New StringReader(XMLText)
			Dim serializer As New XmlSerializer(Type)
			Return serializer.Deserialize(reader)
		End Using
	End Function

End Class
