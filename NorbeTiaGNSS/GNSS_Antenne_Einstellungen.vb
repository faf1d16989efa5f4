''' <summary>
''' Diese Klasse enthält alle relevanten Einstellungen der GNSS-Antenne, 
''' die in der Oberfläche in Tabs angezeigt werden. Bei Bedarf kann 
''' diese Klasse verwendet werden, um die Einstellungswerte aus dem 
''' Profil in die Oberflächenkomponenten zu laden oder die aus den 
''' Oberflächenkomponenten wieder in das Profil zurück zu schreiben.
''' </summary>
Public Class GNSS_Antenne_Einstellungen

    ''' <summary>
    ''' Set from the internet profile's flag for local internet access on the handheld. Stays
    ''' False when no internet profile is loaded.
    ''' </summary>
    Public ControllerNTRIP As Boolean = False
    '-- Allgemein
    Public PIN As String = ""
    Public APN As String = ""
    Public APN_Benutzername As String = ""
    Public APN_Kennwort As String = ""
    '-- NTRIP-----------
    Public Enum eKorrekturSignal
        CMR
        CMRplus
        RTCM_V2_3
        RTCM_V3
        ' Weitere Einstellungen, die der Brimeto-Treiber unterscheidet; sie stehen am Ende, damit die
        ' gespeicherten Werte gleich bleiben (die Profilauswahl bietet die ersten vier an).
        Automatisch
        CMRx
        CMR_plus = CMRplus
    End Enum

    ''' <summary>
    ''' Has no initializer, so it holds the first enum value, CMR, until an RTK profile is
    ''' loaded.
    ''' </summary>
    Public KorrekturSignal As eKorrekturSignal
    Public NtripBenutzername As String = ""
    Public NtripPasswort As String = ""
    Public NtripMountPoint As String = ""
    Public NtripIpAdresse As String = ""
    Public NtripPort As String = "80"
    '-- Elevationsmaske
    Public ElevationsMaske As String = "10"
    'Für ReachRS
    Public Verbindungsart As RTK_Profil.mögliche_Profilarten = RTK_Profil.mögliche_Profilarten.Internet
    ''' <summary>
    ''' These two are filled from the RTK profile's address and port only while still empty. A
    ''' value set earlier therefore survives later calls to Laden.
    ''' </summary>
    Public Mountpointliste_ermitteln_NtripIpAdresse As String = ""
    Public Mountpointliste_ermitteln_NtripPort As String = ""

    ''' <summary>
    ''' Lädt alle Einstellungen aus anderen Dateien: Aktuelles Profil, Einstellungen
    ''' </summary>
    Sub Laden()
        '-- Einstellungen
        ElevationsMaske = ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.GNSS_Elevationswinkel)
        '-- Profil: Internetprofil, RTK-Profil
        Initialisiere_Einstellungen_Internet(Globale_Objekte.GNSS_Internetprofil)
        Initialisiere_Einstellungen_RTK(Globale_Objekte.GNSS_RTK_Profil)
    End Sub

    ''' <summary>
    ''' A missing profile leaves every field at its current value rather than resetting it.
    ''' Loaded text values are trimmed.
    ''' </summary>
    Private Sub Initialisiere_Einstellungen_Internet(Profil As Internetprofil)
        If Not IsNothing(Profil) Then
            ControllerNTRIP = Profil.ist_lokaler_Internetzugang
            PIN = Profil.PIN.Trim
            APN = Profil.APN.Trim
            APN_Benutzername = Profil.Benutzername.Trim
            APN_Kennwort = Profil.Kennwort.Trim
        End If
    End Sub

    ''' <summary>
    ''' Same rule as for the internet profile: if there is no profile, nothing is changed.
    ''' </summary>
    Private Sub Initialisiere_Einstellungen_RTK(Profil As RTK_Profil)
        If Not IsNothing(Profil) Then
            NtripBenutzername = Profil.Benutzername.Trim
            NtripPasswort = Profil.Kennwort.Trim
            NtripMountPoint = Profil.Mountpoint.Trim
            NtripIpAdresse = Profil.IP_Adresse.Trim
            NtripPort = Profil.Port.Trim
            KorrekturSignal = Profil.Korrektursignal
            '---neu ReachRS
            Verbindungsart = Profil.Profilart
            If String.IsNullOrEmpty(Mountpointliste_ermitteln_NtripIpAdresse) Then
                Mountpointliste_ermitteln_NtripIpAdresse = NtripIpAdresse
            End If
            If String.IsNullOrEmpty(Mountpointliste_ermitteln_NtripPort) Then
                Mountpointliste_ermitteln_NtripPort = NtripPort
            End If
        End If
    End Sub

End Class
