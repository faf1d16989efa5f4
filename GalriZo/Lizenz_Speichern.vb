Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Public Class Lizenz_Speichern

	Private Const PrivateKey = "YOUR_RSA_PRIVATE_KEY_XML"

	Public Shared Sub Lizenzspeichern(Dateiname As String, Liz As Lizenz)
		Dim XML = SerialisiereObjektAlsXML(GetType(Lizenz), Liz)
		' https://www.developerfusion.com/article/120108/mastering-rsa-signatures-and-verification-in-vbnet/

		' https://www.heise.de/developer/artikel/Datenverschlussselung-mit-OpenSSL-4359742.html
		' & Heise-Leserunterlagen

		' ======== Signatur erzeugen (privater Teil des Schlüsselpaares)
		Using objRSA = New Security.Cryptography.RSACryptoServiceProvider(),
			objRSA_KeyPair As RSA = Security.Cryptography.RSA.Create(),
			objSHA1Hasher As New Security.Cryptography.SHA1Managed()

			' Create the formatter class
			Dim RSAFormatter As New Security.Cryptography.RSAPKCS1SignatureFormatter(objRSA)
			' Set the hash algorithm to the SHA1 algorithm
			RSAFormatter.SetHashAlgorithm("SHA1")

			' Import Key
			objRSA_KeyPair.FromXmlString(PrivateKey)
			' Import the key information to the formatter class
			RSAFormatter.SetKey(objRSA_KeyPair)

			' First we hash the data to be transmitted
			Dim objEncoder = New UTF8Encoding()
			Dim Nutzlast As Byte() = Encoding.UTF8.GetBytes(XML)
			Dim SignaturBytes As Byte() = RSAFormatter.CreateSignature(objSHA1Hasher.ComputeHash(Nutzlast))
			Dim SignaturText As String = Convert.ToBase64String(SignaturBytes)

			' Datei schreiben (Lizenz + Signatur)
			Using sw As New StreamWriter(Dateiname, False, Encoding.UTF8)
				sw.WriteLine("Lizenz=" & Convert.ToBase64String(objEncoder.GetBytes(XML)))
				sw.WriteLine("Signatur=" & SignaturText)

			End Using


		End Using

	End Sub


	Private Shared Function SerialisiereObjektAlsXML(Type As Type, Objekt As Object) As String
		Dim xszr As New XmlSerializer(Type)
		Using writer As New StringWriter()
			xszr.Serialize(writer, Objekt)
			writer.Close()  ' Close the Text Writer
			writer.Flush()  ' Clean the stream
			Return writer.ToString
		End Using
	End Function
End Class
