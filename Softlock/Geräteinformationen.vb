Imports System.Security.Cryptography
Imports Microsoft.Win32

''' <summary>
''' Angaben zum Gerät, auf dem das Programm läuft: Kennungen für den Softlock und die Lizenzprüfung,
''' sowie Fähigkeiten des Geräts (DBX, Kompass, GPS-Modul, Wartecursor, Ladezustand).
''' </summary>
Public NotInheritable Class Geräteinformationen

    Private Const RegPfad As String = "Software\IXRITRA\GEOINT_Mobile\Softlock"

    ''' <summary>
    ''' Geräte-ID aus coredll (Windows CE: GetDeviceUniqueID, Version 1, 20 Byte). Liefert das Gerät
    ''' keine ID, ersetzt der Gerätename sie und nichtmonoliefertDeviceID wird True.
    ''' </summary>
    Public Shared Function GetDevice_ID(ByRef nichtmonoliefertDeviceID As Boolean, Anwendungsdaten As String) As Byte()
        Dim ID As Byte() = Geräte_ID_lesen(System.Text.Encoding.UTF8.GetBytes(Anwendungsdaten))
        nichtmonoliefertDeviceID = ID Is Nothing
        If ID Is Nothing Then ID = System.Text.Encoding.UTF8.GetBytes(GetDevice_Name())
        Return ID
    End Function

    ''' <summary>
    ''' Geräte-ID unter den Anwendungsdaten "DortaNor"; leer, wenn das Gerät keine ID liefert.
    ''' </summary>
    Public Shared Function GetDevice_ID_DortaNor() As Byte()
        Dim ID As Byte() = Geräte_ID_lesen(System.Text.Encoding.ASCII.GetBytes("DortaNor"))
        If ID Is Nothing Then Return New Byte() {}
        Return ID
    End Function

    Private Shared Function Geräte_ID_lesen(Anwendungsdaten As Byte()) As Byte()
        Try
            Dim Länge As Integer = 20
            Dim ID(Länge - 1) As Byte
            If NativeMethods.GetDeviceUniqueID(Anwendungsdaten, Anwendungsdaten.Length, 1, ID, Länge) <> 0 Then Return Nothing
            ReDim Preserve ID(Länge - 1)
            Return ID
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' MD5 über den UTF-8-Text, als Hex-Zeichenkette.
    ''' </summary>
    Public Shared Function GetMD5(Text As String) As String
        Using md5 As MD5 = MD5.Create()
            Return ByteArrayToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Text)))
        End Using
    End Function

    ''' <summary>
    ''' Zwei Hex-Ziffern (groß) je Byte, ohne Trennzeichen.
    ''' </summary>
    Public Shared Function ByteArrayToString(Daten As Byte()) As String
        Dim sb As New System.Text.StringBuilder(Daten.Length * 2)
        For Each b As Byte In Daten
            sb.Append(b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    Public Shared Function GetDevice_Name() As String
        Return Environment.MachineName
    End Function

    ''' <summary>
    ''' Seriennummer des Geräts (DMI); leer, wenn das System keine liefert.
    ''' </summary>
    Public Shared Function GetDevice_Serial() As String
        Return Systemdatei_lesen("/sys/class/dmi/id/product_serial")
    End Function

    ''' <summary>
    ''' Adresse des ersten Bluetooth-Adapters; leer ohne Bluetooth.
    ''' </summary>
    Public Shared Function GetBluetoothMAC() As String
        If Not IO.Directory.Exists("/sys/class/bluetooth") Then Return String.Empty
        For Each Adapter In IO.Directory.GetDirectories("/sys/class/bluetooth", "hci*").OrderBy(Function(s) s)
            Dim Adresse As String = Systemdatei_lesen(IO.Path.Combine(Adapter, "address"))
            If Adresse <> String.Empty Then Return Adresse.ToUpper
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Eigentümer des Geräts: der angemeldete Benutzer.
    ''' </summary>
    Public Shared Function GetOwnerName() As String
        Return Environment.UserName
    End Function

    ''' <summary>
    ''' Die bei der ersten Softlockerstellung gespeicherte (MD5-)Geräte-ID, leer wenn keine gespeichert ist.
    ''' </summary>
    Public Shared Property DeviceID_bei_Softlockerstellung As String
        Get
            Using Key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegPfad)
                Return CStr(Key.GetValue("DeviceID", String.Empty))
            End Using
        End Get
        Set(value As String)
            Using Key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegPfad)
                Key.SetValue("DeviceID", value)
            End Using
        End Set
    End Property

    ''' <summary>
    ''' DBX-Zugriff braucht die DBX-Bibliothek des Feldrechners neben dem Programm.
    ''' </summary>
    Public Shared ReadOnly Property unterstützt_DBX_Zugriff As Boolean
        Get
            Dim Pfad As String = IO.Path.GetDirectoryName(GetType(Geräteinformationen).Assembly.Location)
            Return IO.File.Exists(IO.Path.Combine(Pfad, "Supersonic CS15.dll")) OrElse IO.File.Exists(IO.Path.Combine(Pfad, "Supersonic CS15_comp.dll"))
        End Get
    End Property

    ''' <summary>
    ''' Dieses Gerät hat keinen Kompass.
    ''' </summary>
    Public Shared ReadOnly Property unterstützt_Kompass As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Richtung in Grad; -1 ohne Kompass.
    ''' </summary>
    Public Shared ReadOnly Property Kompass_Richtung As Integer
        Get
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Dieses Gerät hat kein eingebautes GPS-Modul.
    ''' </summary>
    Public Shared ReadOnly Property hat_unterstütztes_GPS_Modul As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Ein Bildschirm mit Mauszeiger zeigt den Wartecursor.
    ''' </summary>
    Public Shared ReadOnly Property unterstützt_WaitCursor As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' True, wenn ein Akku des Geräts gerade geladen wird.
    ''' </summary>
    Public Shared ReadOnly Property Batterie_wird_geladen As Boolean
        Get
            If IO.Directory.Exists("/sys/class/power_supply") Then
                For Each Quelle In IO.Directory.GetDirectories("/sys/class/power_supply")
                    If Systemdatei_lesen(IO.Path.Combine(Quelle, "status")) = "Charging" Then Return True
                Next
                Return False
            End If
            Return (SystemInformation.PowerStatus.BatteryChargeStatus And BatteryChargeStatus.Charging) <> 0
        End Get
    End Property

    Private Shared Function Systemdatei_lesen(Pfad As String) As String
        Try
            If IO.File.Exists(Pfad) Then Return IO.File.ReadAllText(Pfad).Trim
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

End Class
