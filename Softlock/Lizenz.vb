' Loads a license file whose content is accepted only if an RSA signature over it checks out.
' Laden reads every line, takes the base64 text after the "lizenz=" and "signatur=" keys, and
' checks a PKCS#1 SHA-1 signature over the decoded license bytes against the public key built into
' the class. Only then are those bytes read as UTF-8 XML into a Lizenz. The public fields hold a
' status and a demo end date per module, plus a bitmask of geoid regions, which ModulIstLizenziert
' and the Modul_Geoid_* properties read.
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.Math

<Serializable> Public Class Lizenz
    ''' <summary>
    ''' Public key parts as base64. Laden decodes them into RSAParameters, so a license signed with
    ''' any other key fails verification.
    ''' </summary>
    Const rsa_Modulus = "1TIrLAAPB8hv82xlGvPA9viEguO68Gwqt8s5IwBNee8pLdCOyNqz2yWhJSi0HVG86OSKqKD15J6V6B7uvVd9vsqnAq3Qv1ZtBSPRLVjBRW09R89wfNehs+Itzlgdn2STVFPxkmvxJpLMh71b8UPBIVeipYVCS+RfbYDqNTTVO0E="
    Const rsa_Exponent = "AQAB"

    ''' <summary>
    ''' The fields are public and writable so XmlSerializer can fill them. Any element absent from
    ''' the license XML keeps the default written here, such as keine_Lizenz or Date.MaxValue.
    ''' </summary>
    Public Büroname As String = String.Empty
    Public Softlocks_nicht_prüfen As Boolean
    Public Softlocks As New List(Of Softlock_Info)
    Public UpdateLimit As Date = Date.MaxValue
    Public Modul_GEOINT As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_GEOINT_Demo_bis As Date = Date.MaxValue
    Public Modul_Kanalprisma As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_Kanalprisma_Demo_bis As Date = Date.MaxValue
    Public Modul_GPS_Punktaustausch As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_GPS_Punktaustausch_Demo_bis As Date = Date.MaxValue
    Public Modul_GPS_Erfassung As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_GPS_Erfassung_Demo_bis As Date = Date.MaxValue
    Public Modul_Telemetrietreiber As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_Telemetrietreiber_Demo_bis As Date = Date.MaxValue
    Public Modul_Geoid As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_Geoid_Demo_bis As Date = Date.MaxValue
    ''' <summary>
    ''' Bitmask of geoid regions. Bits 1, 2, 4, 8 and 16 are read by Modul_Geoid_NO through
    ''' Modul_Geoid_KU. For example, 5 sets NO and SU.
    ''' </summary>
    Public Modul_Geoid_Umfang As Integer = 0
    Public Modul_NorbeTia_XL As eModulstatus = eModulstatus.keine_Lizenz
    Public Modul_NorbeTia_XL_Demo_bis As Date = Date.MaxValue

    ''' <summary>
    ''' The base module (NorbeTia Basis) under its other name.
    ''' </summary>
    Public ReadOnly Property Modul_MIDEVO As eModulstatus
        Get
            Return Modul_GEOINT
        End Get
    End Property
    ''' <summary>
    ''' Read-only alias like Modul_MIDEVO. XmlSerializer skips read-only properties, so neither
    ''' alias appears in the license XML.
    ''' </summary>
    Public ReadOnly Property Modul_MIDEVO_Demo_bis As Date
        Get
            Return Modul_GEOINT_Demo_bis
        End Get
    End Property


    ''' <summary>
    ''' The values are 0, 1 and 2. The aliases below share those numbers, so ohneLizenz compares
    ''' equal to keine_Lizenz, and Demo and Demodaten equal Demoversion.
    ''' </summary>
    Public Enum eModulstatus
        keine_Lizenz
        Demoversion
        Vollversion
        <XmlIgnore> ohneLizenz = keine_Lizenz
        <XmlIgnore> Demodaten = Demoversion
        <XmlIgnore> Demo = Demoversion
        <XmlIgnore> Lizenz = Vollversion
    End Enum

    Public Enum eModul
        NorbeTia_Basislizenz
        Kanalprisma
        Punktaustausch
        GNSS_Erfassung
        Telemetrie
        Geoidundulation
        DortaNor
    End Enum

    ''' <summary>
    ''' Demoversion counts as licensed here, and the matching Demo_bis date is not checked. An
    ''' eModul value outside the listed cases falls through to False.
    ''' </summary>
    Public Function ModulIstLizenziert(Modul As eModul) As Boolean

        Select Case Modul
            Case eModul.NorbeTia_Basislizenz : Return Me.Modul_GEOINT <> eModulstatus.keine_Lizenz
            Case eModul.Kanalprisma : Return Me.Modul_Kanalprisma <> eModulstatus.keine_Lizenz
            Case eModul.Punktaustausch : Return Me.Modul_GPS_Punktaustausch <> eModulstatus.keine_Lizenz
            Case eModul.GNSS_Erfassung : Return Me.Modul_GPS_Erfassung <> eModulstatus.keine_Lizenz
            Case eModul.Telemetrie : Return Me.Modul_Telemetrietreiber <> eModulstatus.keine_Lizenz
            Case eModul.Geoidundulation : Return Me.Modul_Geoid <> eModulstatus.keine_Lizenz
            Case eModul.DortaNor : Return Me.Modul_NorbeTia_XL <> eModulstatus.keine_Lizenz
        End Select
        Return False
    End Function

    Public ReadOnly Property Modul_Geoid_NO As Boolean
        Get
            Return (Me.Modul_Geoid_Umfang And 1) <> 0
        End Get
    End Property
    Public ReadOnly Property Modul_Geoid_NW As Boolean
        Get
            Return (Me.Modul_Geoid_Umfang And 2) <> 0
        End Get
    End Property
    Public ReadOnly Property Modul_Geoid_SU As Boolean
        Get
            Return (Me.Modul_Geoid_Umfang And 4) <> 0
        End Get
    End Property
    Public ReadOnly Property Modul_Geoid_WE As Boolean
        Get
            Return (Me.Modul_Geoid_Umfang And 8) <> 0
        End Get
    End Property
    Public ReadOnly Property Modul_Geoid_KU As Boolean
        Get
            Return (Me.Modul_Geoid_Umfang And 16) <> 0
        End Get
    End Property

    ''' <summary>
    ''' One licensed device. Its five fields match the five lines Softlock.Main writes, in the same
    ''' order.
    ''' </summary>
    <Serializable()> Public Class Softlock_Info
        Public DeviceID As String = ""
        Public Seriennummer As String = ""
        Public Gerätename As String = ""
        Public BluetoothMAC As String = ""
        Public OwnerName As String = ""
    End Class

    ''' <summary>
    ''' Returns Nothing when the signature does not match. An unreadable file, invalid base64 or XML
    ''' that does not fit throws instead.
    ''' </summary>
    Public Shared Function Laden(Dateiname As String) As Lizenz
        ' --------------------------------------------------------------------------------------
        'Im Moment sind keine Dateien verschlüsselt, sondern eine Signatur verhindert, 
        'dass eine Modifikation der Lizenzdatei (durch den Kunden) funktioniert.
        'Jede Modifikation wird damit unterbunden. 
        ' --------------------------------------------------------------------------------------
        Dim Zeilen As New List(Of String)
        ' All lines are read first so getWert can search them in any order.
        Using SR As New StreamReader(Dateiname, Encoding.UTF8)
            While SR.EndOfStream = False
                Zeilen.Add(SR.ReadLine)
            End While
        End Using
        ' The keys are given in lower case because getWert lower-cases each line before comparing.
        Dim LIZENZ As String = getWert(Zeilen, "lizenz=")
        Dim SIGNATUR As String = getWert(Zeilen, "signatur=")

        'Signatur prüfen:
        Using RSAProvider As New RSACryptoServiceProvider, RSADecryptor As RSA = RSA.Create(), sha1 As New SHA1Managed()
            ' The deformatter is built on RSAProvider, but SetKey at 139 replaces that key with
            ' RSADecryptor, which holds only the embedded public key.
            Dim RSAFormatter As New RSAPKCS1SignatureDeformatter(RSAProvider)
            RSAFormatter.SetHashAlgorithm("SHA1")
            Dim RSAParameter As New RSAParameters
            RSAParameter.Modulus = Convert.FromBase64String(rsa_Modulus)
            RSAParameter.Exponent = Convert.FromBase64String(rsa_Exponent)
            RSADecryptor.ImportParameters(RSAParameter)
            RSAFormatter.SetKey(RSADecryptor)
            Dim Lizenzdaten As Byte() = Convert.FromBase64String(LIZENZ)
            Dim Signaturdaten As Byte() = Convert.FromBase64String(SIGNATUR)
            ' The hash is taken over the decoded bytes, not the base64 text, so the signer must
            ' have hashed the same raw XML bytes.
            If RSAFormatter.VerifySignature(sha1.ComputeHash(Lizenzdaten), Signaturdaten) Then
                ' Only bytes that passed verification are deserialized, so any edit to the XML
                ' makes Laden return Nothing.
                Return DeSerialisiereXMLObjekt(GetType(Lizenz), Encoding.UTF8.GetString(Lizenzdaten, 0, Lizenzdaten.Length))
            Else
                Return Nothing
            End If
        End Using
    End Function

    ''' <summary>
    ''' The first line whose lower-cased start equals Suchwert wins, and the rest is returned
    ''' trimmed. For example, "Lizenz= abc " gives "abc". Without a match the result is
    ''' String.Empty.
    ''' </summary>
    Private Shared Function getWert(Ar As List(Of String), Suchwert As String) As String
        For Each Zeile In Ar
            If Zeile.ToLower.StartsWith(Suchwert) Then
                Return Zeile.Substring(Suchwert.Length).Trim
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' XmlSerializer throws InvalidOperationException on XML that does not match Type. The caller
    ''' must cast the returned Object.
    ''' </summary>
    Public Shared Function DeSerialisiereXMLObjekt(Type As Type, XMLText As String) As Object

        Using stream As StringReader = New StringReader(XMLText)
            Return New XmlSerializer(Type).Deserialize(stream)
        End Using

    End Function


End Class
