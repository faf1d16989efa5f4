''' <summary>
''' Holds program-wide GNSS settings as shared state. The nested Verbindung class keeps the chosen
''' connection type, the last Bluetooth device, and the radio, TCP/IP and Wi-Fi parameters.
''' Spezielle_Einstellung maps each eSpezielle_Einstellung entry to a string value and fills that
''' map lazily. The first read adds a default for every setting that has no value yet, so values
''' assigned before that read are kept. Several enum names are aliases with the same number and
''' therefore share one entry.
''' </summary>
Public Class ParameterGNSS

    Public Shared ParentForm As Form = Nothing

#Region "GNSS - Verbindung"
    Public Class Verbindung

#Region "Verbindungsart"
        ''' <summary>
        ''' Möglichen Verbindungsarten
        ''' </summary>
        Public Enum eVerbindungsart
            seriell
            Bluetooth
        End Enum

        Private Shared _Verbindungsart As eVerbindungsart = eVerbindungsart.seriell
        Public Shared Property Verbindungsart As eVerbindungsart
            Get
                Return _Verbindungsart
            End Get
            Set(value As eVerbindungsart)
                _Verbindungsart = value
            End Set
        End Property

        ''' <summary>
        ''' Any value other than Bluetooth, including a number outside the enum, gives "seriell".
        ''' </summary>
        Public Shared ReadOnly Property Verbindungsart_als_Text As String
            Get
                Select Case Verbindungsart
                    Case eVerbindungsart.Bluetooth
                        Return "Bluetooth"
                    Case Else
                        Return "seriell"
                End Select
            End Get
        End Property

#End Region

#Region "Bluetooth - Verbindung"

        Private Shared _Bluetooth_DeviceAddress As String = ""
        Private Shared _Bluetooth_DeviceName As String = ""

        ''' <summary>
        ''' Die Adresse des zuletzt verwendeten Bluetooth –Gerätes.
        ''' </summary>
        ''' <returns></returns>
        Public Shared Property Bluetooth_DeviceAddress As String
            Get
                Return _Bluetooth_DeviceAddress
            End Get
            Set(value As String)
                _Bluetooth_DeviceAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Der Name des zuletzt verwendeten Bluetooth –Gerätes.
        ''' </summary>
        ''' <returns></returns>
        Public Shared Property Bluetooth_DeviceName As String
            Get
                Return _Bluetooth_DeviceName
            End Get
            Set(value As String)
                _Bluetooth_DeviceName = value
            End Set
        End Property

#End Region

#Region "Funk-, TCP/IP- und WIFI-Verbindung (Brimeto TPSDK)"
        ' Read by Funktionen_Brimeto_TPSDK, which names them Parameter.Verbindung in both libraries.
        Public Shared Property Funk_externer_Empfänger As Boolean = False
        Public Shared Property Funk_Kanal As String = String.Empty
        Public Shared Property Funk_NetzwerkID As String = String.Empty
        Public Shared Property TCP_IP_Adresse As String = String.Empty
        ''' <summary>
        ''' Without an assignment the port is 0, the Integer default.
        ''' </summary>
        Public Shared Property TCP_IP_Port As Integer
        Public Shared Property WIFI_SSID As String = String.Empty
        Public Shared Property WIFI_Kennwort As String = String.Empty
#End Region

    End Class
#End Region

#Region "Spezielle Einstellungen"
    ' ''' <summary>
    ' ''' Alle Speziellen Einstellungen in einer Datenstruktur.
    ' ''' </summary>
    ' ''' <remarks></remarks>
    Public Enum eSpezielle_Einstellung
        ''' <summary>
        ''' The implicitly numbered members run from 0 (GNSS_Elevationswinkel) to 7
        ''' (BRIMETO_Funk_COM_Port), and the alias block reuses these numbers; for example,
        ''' Ellipsoid_GRS80_Erdradius is 6 like Erdradius. A member added after the aliases would
        ''' get 6 + 1 = 7 and collide with BRIMETO_Funk_COM_Port, so new members belong before the
        ''' alias block.
        ''' </summary>
        GNSS_Elevationswinkel
        GNSS_RefNetworkType

        Alrinor_StaticMode

        DORTATOR_GRIL_Referenzantenne

        TPSDK_ControllerInternet

        internes_GPS_COM_Port

        Erdradius

        BRIMETO_Funk_COM_Port

        ' Die Namen, unter denen die Aufrufer dieselben Einstellungen nennen
        GPS_Elevationswinkel = GNSS_Elevationswinkel
        Elevationswinkel = GNSS_Elevationswinkel
        GPS_RefNetworkType = GNSS_RefNetworkType
        DORTATOR_GRIL_Refernzantenne = DORTATOR_GRIL_Referenzantenne
        Ellipsoid_GRS80_Erdradius = Erdradius
    End Enum

    ''' <summary>
    ''' An alias reads the same entry as its target; for example, Elevationswinkel returns the "10"
    ''' stored for GNSS_Elevationswinkel until that value is changed.
    ''' </summary>
    Public Shared Property Spezielle_Einstellung(Einstellung As eSpezielle_Einstellung) As String
        Get
            ' Defaults are applied on the first Get only, and a Set does not trigger them.
            ' Defaults never overwrite existing entries, so a value set earlier survives.
            If Not _Spezielle_Einstellungen_Defaultwerte_initialisiert Then
                Initialisiere_Defaultwerte_für_spezielle_Einstellungen()
                _Spezielle_Einstellungen_Defaultwerte_initialisiert = True
            End If

            ' After initialisation every defined member has an entry. Nothing comes back only for
            ' a number outside the enum or when Nothing itself was stored.
            If _dictSpezielleEinstellungen.ContainsKey(Einstellung) Then
                Return _dictSpezielleEinstellungen(Einstellung)
            Else : Return Nothing
            End If
        End Get
        Set(value As String)
            ' Any string, including Nothing, is stored as given, with no validation.
            _dictSpezielleEinstellungen(Einstellung) = value
        End Set
    End Property

    Private Shared _Spezielle_Einstellungen_Defaultwerte_initialisiert As Boolean = False
    Private Shared _dictSpezielleEinstellungen As New Dictionary(Of eSpezielle_Einstellung, String)

    Private Shared Sub Spezielle_Einstellungen_initialisiere_Defaultwert(Einstellung As eSpezielle_Einstellung, Defaultwert As String)
        If Not _dictSpezielleEinstellungen.ContainsKey(Einstellung) Then
            _dictSpezielleEinstellungen(Einstellung) = Defaultwert
        End If
    End Sub

    ''' <summary>
    ''' Each of the eight implicitly numbered members gets a default here. A member added to the
    ''' enum without a line here returns Nothing when read.
    ''' </summary>
    Private Shared Sub Initialisiere_Defaultwerte_für_spezielle_Einstellungen()

        ' Elevationswinkel
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.GNSS_Elevationswinkel, "10")

        ' Referenznetz
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.GNSS_RefNetworkType, "1")

        ' Alrinor – statischer Mode
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.Alrinor_StaticMode, "0")

        ' DORTATOR GRIL – Referenzantenne als Basis aktivieren
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.DORTATOR_GRIL_Referenzantenne, String.Empty)

        ' TPS DK - Controller Internet
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.TPSDK_ControllerInternet, "0")

        ' "internes" GPS (aus Tablet- oder Handy-GPS) – COM - Port
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.internes_GPS_COM_Port, "5")

        ' Erdradius
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.Erdradius, "6381")

        ' Brimeto TPSDK – COM-Port des Funkempfängers
        Spezielle_Einstellungen_initialisiere_Defaultwert(eSpezielle_Einstellung.BRIMETO_Funk_COM_Port, "1")

    End Sub
#End Region
End Class
