' Abstract base for GNSS receiver drivers, together with a factory that turns a receiver label
' chosen in the UI into the matching subclass instance. The label list, the label texts and the
' enum values must line up, because a list index is cast straight back to an enum value. Each
' instance owns one serial and one Bluetooth interface object, and the public Verbindungsart field
' decides which one every open, close, send and read call goes to. Subclasses implement connecting
' and real-time corrections on top of these protected I/O helpers. They also fill _NmeaLines,
' which callers drain through Hole_NMEA_Daten.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports NorbeTia.Schnittstellen

Imports NorbeTia.Basis.Funktionen

Public MustInherit Class GNSS_Antenne_Basis
    Implements IDisposable

    ''' <summary>
    ''' The integer value of each labelled member must equal its position in GNSS_Antennentypen().
    ''' Position 0 there is "keine" and nicht_definiert has no label, so Antennendummy (1) sits at
    ''' index 1, and so on up to BRIMETO_MOCK (37). For example, "STONEX S9i" is at index 28, which
    ''' is cast back to STONEX_S9i = 28. Adding a labelled member anywhere but directly after
    ''' BRIMETO_MOCK, or moving one, shifts every later mapping.
    ''' </summary>
    Public Enum mögliche_Antennentypen
        nicht_definiert
        Antennendummy

        INTERNES_GPS_MODUL
        EXTERNE_NMEA_DATEN
        EXTERNE_NMEA_DATEN_mit_RTK
        ALTUS_APS_NR2
        ALTUS_APS_NR3
        ALTUS_APS3_V2
        EMLID_REACH_RS2
        EMLID_REACH_RS3
        EMLID_REACH_RS3_mit_Schrägmessung
        EMLID_RX
        GEOMAX_ZENITH20
        GEOMAX_ZENITH25
        GEOMAX_ZENITH35
        ALRINOR_GS14
        ALRINOR_GS15
        ALRINOR_GS16
        ALRINOR_GS18
        ALRINOR_GS18_mit_Schrägmessung
        proNIVO_PNR21
        proNIVO_PNR21_mit_Schrägmessung
        DORTATOR_GCX3
        SOUTH_GALAXY_G1
        SOUTH_GALAXY_G1_V2
        SOUTH_GALAXY_G1_Plus
        SOUTH_S82V
        STONEX_S9
        STONEX_S9i
        STONEX_S9_III
        STONEX_S10
        STONEX_S10_mit_Schrägmessung
        BRIMETO_R2
        BRIMETO_R4_R6_R8
        BRIMETO_R10
        BRIMETO_R12
        BRIMETO_R12_mit_Schrägmessung
        BRIMETO_MOCK
        DORTATOR_GRIL_Referenzantennensensor
        Basisantenne
        ' Empfänger, die die Aufrufer nennen, ohne Bezeichnung (nicht in der Auswahlliste): sie
        ' stehen am Ende, damit die Listenindizes der Typen davor gleich bleiben.
        ALRINOR_GS12
        ALRINOR_GS10_UHF
        ALRINOR_GS10_UHF_und_GPRS
        ALRINOR_CS10_UHF_und_GPRS
        ' Der ältere Name desselben Typs (GNSS_Brimeto_R8)
        BRIMETO_R6_R8 = BRIMETO_R4_R6_R8
    End Enum

    ''' <summary>
    ''' The alias names share their values with serielle_Schnittstelle. Every Select Case on
    ''' Verbindungsart therefore treats Seriell, COMPort and Fest_über_COM_Schnittstelle exactly
    ''' like the serial case.
    ''' </summary>
    Public Enum mögliche_Verbindungsarten
        serielle_Schnittstelle
        Bluetooth
        ' Die Namen, unter denen die Aufrufer dieselben Werte nennen
        Seriell = serielle_Schnittstelle
        COMPort = serielle_Schnittstelle
        Fest_über_COM_Schnittstelle = serielle_Schnittstelle
    End Enum

    ''' <summary>
    ''' Buffer of received NMEA lines, filled by subclasses and drained by Hole_NMEA_Daten.
    ''' Hole_NMEA_Daten locks on this list object, so any code that writes to it has to lock the
    ''' same object.
    ''' </summary>
    Protected _NmeaLines As New List(Of String)
    ''' <summary>
    ''' Selects the transport used by Antenne_verbunden, Schnittstelle_öffnen/schließen, the send
    ''' helpers, Lese and LeseAlsBytes. It must be set before opening, and must not change while a
    ''' connection is open, or later calls go to the other interface.
    ''' </summary>
    Public Verbindungsart As mögliche_Verbindungsarten
    Private _COMPort As String

    Protected Const Mountpointliste_ermitteln_Text_frmProgress As String = "ermittle Mountpointliste"

    Private _ParentForm As Form

    ''' <summary>
    ''' -1 is the value until a subclass stores a measured signal strength. The two string fields
    ''' below stay Nothing until a subclass fills them.
    ''' </summary>
    Protected _Signalstärke As Single = -1
    Protected _Netzbetreiber As String = Nothing
    Protected _Netz_Mobilfunkstandard As String = Nothing

    ''' <summary>
    ''' Both interface objects exist for the whole lifetime of the instance, whichever transport is
    ''' in use. Dispose closes both.
    ''' </summary>
    Private _Schnittstelle_Seriell As New Schnittstelle_Seriell
    Private _Schnittstelle_Bluetooth As New Schnittstelle_Bluetooth

    Protected Einstellungen As New GNSS_Antenne_Einstellungen
    ''' <summary>
    ''' The logger receives this instance in its constructor. Lese, Schreibe and
    ''' Mountpointliste_ermitteln report through it.
    ''' </summary>
    Public Log_Verbindung As New clsLog_Verbindung(Me)

    Public Property COMPort As String
        Get
            ' An unset or empty port name falls back to "COM1", so Schnittstelle_öffnen always has
            ' a port name to pass on.
            If Not String.IsNullOrEmpty(_COMPort) Then
                Return _COMPort
            Else
                Return "COM1"
            End If
        End Get
        Set(value As String)
            _COMPort = value
        End Set
    End Property

    ''' <summary>
    ''' Maps a receiver type to the label shown in the selection list. Types that return an empty
    ''' string are left out of that list by GNSS_Antennentypen, which is what keeps the trailing
    ''' enum members unselectable.
    ''' </summary>
    Public Shared Function Bezeichnung_zu_Antennentyp(Antennentyp As mögliche_Antennentypen) As String
        Select Case Antennentyp
            Case mögliche_Antennentypen.INTERNES_GPS_MODUL : Return "internes GPS"
            Case mögliche_Antennentypen.Antennendummy : Return "Antennendummy (Datei)"
            Case mögliche_Antennentypen.ALTUS_APS_NR2 : Return "ALTUS APS-NR2"
            Case mögliche_Antennentypen.ALTUS_APS_NR3 : Return "ALTUS APS-NR3"
            Case mögliche_Antennentypen.ALTUS_APS3_V2 : Return "ALTUS APS3 V2"
            Case mögliche_Antennentypen.EMLID_REACH_RS2 : Return "EMLID REACH RS2"
            Case mögliche_Antennentypen.EMLID_REACH_RS3 : Return "EMLID REACH RS3"
            Case mögliche_Antennentypen.EMLID_REACH_RS3_mit_Schrägmessung : Return "EMLID REACH RS3 (schräg)"
            Case mögliche_Antennentypen.EMLID_RX : Return "EMLID RX"
            Case mögliche_Antennentypen.EXTERNE_NMEA_DATEN : Return "externe NMEA-Daten"
            Case mögliche_Antennentypen.EXTERNE_NMEA_DATEN_mit_RTK : Return "externe NMEA-Daten + RTK"
            Case mögliche_Antennentypen.GEOMAX_ZENITH20 : Return "GEOMAX ZENITH20"
            Case mögliche_Antennentypen.GEOMAX_ZENITH25 : Return "GEOMAX ZENITH25"
            Case mögliche_Antennentypen.GEOMAX_ZENITH35 : Return "GEOMAX ZENITH35"
            Case mögliche_Antennentypen.ALRINOR_GS14 : Return "ALRINOR GS14"
            Case mögliche_Antennentypen.ALRINOR_GS15 : Return "ALRINOR GS15"
            Case mögliche_Antennentypen.ALRINOR_GS16 : Return "ALRINOR GS16"
            Case mögliche_Antennentypen.ALRINOR_GS18 : Return "ALRINOR GS18"
            Case mögliche_Antennentypen.ALRINOR_GS18_mit_Schrägmessung : Return "ALRINOR GS18 (schräg)"
            Case mögliche_Antennentypen.proNIVO_PNR21 : Return "proNIVO PNR21"
            Case mögliche_Antennentypen.proNIVO_PNR21_mit_Schrägmessung : Return "proNIVO PNR21 (schräg)"
            Case mögliche_Antennentypen.DORTATOR_GCX3 : Return "DORTATOR GCX3"
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1 : Return "SOUTH GALAXY G1"
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1_V2 : Return "SOUTH GALAXY G1 V2"
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1_Plus : Return "SOUTH GALAXY G1 PLUS"
            Case mögliche_Antennentypen.SOUTH_S82V : Return "SOUTH S82V"
            Case mögliche_Antennentypen.STONEX_S9 : Return "STONEX S9"
            Case mögliche_Antennentypen.STONEX_S9_III : Return "STONEX S9 III"
            Case mögliche_Antennentypen.STONEX_S9i : Return "STONEX S9i"
            Case mögliche_Antennentypen.STONEX_S10 : Return "STONEX S10"
            Case mögliche_Antennentypen.STONEX_S10_mit_Schrägmessung : Return "STONEX S10 (schräg)"
            Case mögliche_Antennentypen.BRIMETO_R2 : Return "BRIMETO R2"
            Case mögliche_Antennentypen.BRIMETO_R4_R6_R8 : Return "BRIMETO R6 / R8"
            Case mögliche_Antennentypen.BRIMETO_R10 : Return "BRIMETO R10"
            Case mögliche_Antennentypen.BRIMETO_R12 : Return "BRIMETO R12 / R12i"
            Case mögliche_Antennentypen.BRIMETO_R12_mit_Schrägmessung : Return "BRIMETO R12i (schräg)"
            Case mögliche_Antennentypen.BRIMETO_MOCK : Return "BRIMETO TEST"
            Case Else : Return String.Empty
        End Select
    End Function

    Public MustOverride ReadOnly Property Antennentyp As mögliche_Antennentypen

    ''' <summary>
    ''' Builds the driver for a label, matched by position in the label list. The ByRef flag is
    ''' reset to True on every call and cleared only for "no receiver" and the internal module,
    ''' telling the caller whether a connection type still has to be configured. An unknown label
    ''' yields index 0 and returns Nothing. Only labelled types or 0 can come out of the index
    ''' lookup, so enum members without a label never reach this Select.
    ''' </summary>
    Public Shared Function GNSS_Antenne_zu_Antennentyp(Antennentyp As String, Optional ByRef Verbindungsart_initialisieren As Boolean = False) As GNSS_Antenne_Basis
        Dim objGNSS As GNSS_Antenne_Basis = Nothing
        Verbindungsart_initialisieren = True

        Select Case CType(GNSS_Index_zu_gewähltem_Antennentyp(Antennentyp), mögliche_Antennentypen)
            Case mögliche_Antennentypen.nicht_definiert
                objGNSS = Nothing
                Verbindungsart_initialisieren = False
            Case mögliche_Antennentypen.Antennendummy : objGNSS = New GNSS_Antennendummy
            Case mögliche_Antennentypen.ALTUS_APS_NR2 : objGNSS = New GNSS_Altus_APS_NR2
            Case mögliche_Antennentypen.ALTUS_APS_NR3 : objGNSS = New GNSS_Altus_APS_NR3
            Case mögliche_Antennentypen.ALTUS_APS3_V2 : objGNSS = New GNSS_Altus_APS3_V2
            Case mögliche_Antennentypen.EMLID_REACH_RS2 : objGNSS = New GNSS_Emlid_Reach_RS2
            Case mögliche_Antennentypen.EMLID_REACH_RS3 : objGNSS = New GNSS_Emlid_Reach_RS3
            Case mögliche_Antennentypen.EMLID_REACH_RS3_mit_Schrägmessung : objGNSS = New GNSS_Emlid_Reach_RS3_mit_Schrägmessung
            Case mögliche_Antennentypen.EMLID_RX : objGNSS = New GNSS_Emlid_RX
            Case mögliche_Antennentypen.EXTERNE_NMEA_DATEN : objGNSS = New GNSS_externe_NMEA_Daten
            Case mögliche_Antennentypen.EXTERNE_NMEA_DATEN_mit_RTK : objGNSS = New GNSS_externe_NMEA_Daten_mit_RTK
            Case mögliche_Antennentypen.GEOMAX_ZENITH20 : objGNSS = New GNSS_GeoMax_Zenith20
            Case mögliche_Antennentypen.GEOMAX_ZENITH25 : objGNSS = New GNSS_GeoMax_Zenith25
            Case mögliche_Antennentypen.GEOMAX_ZENITH35 : objGNSS = New GNSS_GeoMax_Zenith35
            Case mögliche_Antennentypen.INTERNES_GPS_MODUL : objGNSS = New GNSS_internes_Modul : Verbindungsart_initialisieren = False
            Case mögliche_Antennentypen.ALRINOR_GS14 : objGNSS = New GNSS_Alrinor_GS14
            Case mögliche_Antennentypen.ALRINOR_GS15 : objGNSS = New GNSS_Alrinor_GS15
            Case mögliche_Antennentypen.ALRINOR_GS16 : objGNSS = New GNSS_Alrinor_GS16
            Case mögliche_Antennentypen.ALRINOR_GS18 : objGNSS = New GNSS_Alrinor_GS18
            Case mögliche_Antennentypen.ALRINOR_GS18_mit_Schrägmessung : objGNSS = New GNSS_Alrinor_GS18_mit_Schrägmessung
            Case mögliche_Antennentypen.proNIVO_PNR21 : objGNSS = New GNSS_ProNivo_PNR21
            Case mögliche_Antennentypen.proNIVO_PNR21_mit_Schrägmessung : objGNSS = New GNSS_ProNivo_PNR21_mit_Schrägmessung
            Case mögliche_Antennentypen.DORTATOR_GCX3 : objGNSS = New GNSS_DORTATOR_GCX3
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1 : objGNSS = New GNSS_South_Galaxy_G1
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1_V2 : objGNSS = New GNSS_South_Galaxy_G1_V2
            Case mögliche_Antennentypen.SOUTH_GALAXY_G1_Plus : objGNSS = New GNSS_South_Galaxy_G1_Plus
            Case mögliche_Antennentypen.SOUTH_S82V : objGNSS = New GNSS_South_S82V
            Case mögliche_Antennentypen.STONEX_S9 : objGNSS = New GNSS_Stonex_S9
            Case mögliche_Antennentypen.STONEX_S9_III : objGNSS = New GNSS_Stonex_S9_III
            Case mögliche_Antennentypen.STONEX_S9i : objGNSS = New GNSS_Stonex_S9i
            Case mögliche_Antennentypen.STONEX_S10 : objGNSS = New GNSS_Stonex_S10
            Case mögliche_Antennentypen.STONEX_S10_mit_Schrägmessung : objGNSS = New GNSS_Stonex_S10_mit_Schrägmessung
            Case mögliche_Antennentypen.BRIMETO_R2 : objGNSS = New GNSS_Brimeto_R2
            Case mögliche_Antennentypen.BRIMETO_R4_R6_R8 : objGNSS = New GNSS_Brimeto_R4_R6_R8
            Case mögliche_Antennentypen.BRIMETO_R10 : objGNSS = New GNSS_Brimeto_R10
            Case mögliche_Antennentypen.BRIMETO_R12 : objGNSS = New GNSS_Brimeto_R12
            Case mögliche_Antennentypen.BRIMETO_R12_mit_Schrägmessung : objGNSS = New GNSS_Brimeto_R12_mit_Schrägmessung
            Case mögliche_Antennentypen.BRIMETO_MOCK : objGNSS = New GNSS_Brimeto_MOCK
        End Select

        Return objGNSS
    End Function

    ''' <summary>
    ''' "keine" takes position 0 in place of nicht_definiert. The loop then adds the labels in enum
    ''' value order, skipping empty ones, which gives the list indices that
    ''' GNSS_Index_zu_gewähltem_Antennentyp relies on.
    ''' </summary>
    Public Shared Function GNSS_Antennentypen() As List(Of String)
        Dim lst As New List(Of String)

        lst.Add("keine")

        ' The loop walks integer values from 0 rather than the values GetValues returns. It only
        ' stays correct while the enum values run consecutively from 0 and every alias reuses an
        ' existing value.
        For i As Integer = 0 To [Enum].GetValues(GetType(mögliche_Antennentypen)).Length - 1
            Dim Antenne As String = Bezeichnung_zu_Antennentyp(CType(i, mögliche_Antennentypen))
            If Not Antenne = "" Then lst.Add(Antenne)
        Next

        Return lst
    End Function

    ''' <summary>
    ''' Matching is case-insensitive and ignores surrounding blanks on both sides. For example, "
    ''' stonex s9i " finds "STONEX S9i" at index 28. Antennentyp must not be Nothing, because
    ''' ToLower is called on it. A label with no match returns 0, which is the same result as
    ''' choosing "keine".
    ''' </summary>
    Public Shared Function GNSS_Index_zu_gewähltem_Antennentyp(Antennentyp As String) As Integer
        Dim lst As List(Of String) = GNSS_Antennentypen()

        Antennentyp = Antennentyp.ToLower.Trim

        For i As Integer = 0 To lst.Count - 1
            If Antennentyp = lst(i).ToLower.Trim Then
                Return i
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' The overridable properties that follow are capability switches with base defaults.
    ''' Subclasses override only the ones whose hardware behaves differently, and UI code reads them
    ''' to decide which options to offer.
    ''' </summary>
    Public Overridable ReadOnly Property Schnittstelle_konfigurierbar As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overridable ReadOnly Property NTRIP_Verbindung_konfigurierbar As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overridable ReadOnly Property hat_eigenen_Verbindungseinstellungen_Dialog As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reports the state of whichever interface Verbindungsart selects. A connection type outside
    ''' the two known values counts as not connected.
    ''' </summary>
    Public Overridable ReadOnly Property Antenne_verbunden As Boolean
        Get
            Select Case Verbindungsart
                Case mögliche_Verbindungsarten.serielle_Schnittstelle : Return _Schnittstelle_Seriell.Offen
                Case mögliche_Verbindungsarten.Bluetooth : Return _Schnittstelle_Bluetooth.ist_verbunden()
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' With nur_Geräteverbindung_initialisieren set, implementations are expected to set up only
    ''' the link to the device. The same applies to nur_Geräteverbindung_trennen when disconnecting.
    ''' </summary>
    Public MustOverride Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean

    Public MustOverride Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)

    Public MustOverride Sub Echtzeitkorrekturen_verbinden()

    Public MustOverride Sub Echtzeitkorrekturen_trennen()

    Public MustOverride ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean

    Public Overridable Function Echtzeitkorrekturen_unterstützt() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Copies the buffered lines and empties the buffer while holding the lock, so each line is
    ''' handed out once. Lines added after the lock is released go to the next call. TrimExcess
    ''' gives back the list's capacity after a large batch. With nothing buffered, the result is an
    ''' empty list.
    ''' </summary>
    Public Overridable Function Hole_NMEA_Daten() As List(Of String)
        Dim ret As New List(Of String)

        SyncLock _NmeaLines
            For i As Integer = 0 To _NmeaLines.Count - 1
                ret.Add(_NmeaLines(i))
            Next

            _NmeaLines.Clear()
            _NmeaLines.TrimExcess()
        End SyncLock

        Return ret
    End Function

    ''' <summary>
    ''' Only asks for the mountpoint list when the controller-side NTRIP setting is on, with start
    ''' and end written to the connection log. Otherwise it returns an empty list rather than
    ''' Nothing, so callers can iterate without a check.
    ''' </summary>
    Public Overridable Function Mountpointliste_ermitteln() As List(Of String)
        If Einstellungen_ReadOnly.ControllerNTRIP Then
            Log_Verbindung.Mountpointliste_Start()
            Dim lst = Mountpointliste_über_ControllerNTRIP_ermitteln()
            Log_Verbindung.Mountpointliste_Ende()
            Return lst
        Else
            Return New List(Of String)
        End If
    End Function

    Protected Function Mountpointliste_über_ControllerNTRIP_ermitteln() As List(Of String)
        ' Fetches the caster's sourcetable through the controller NTRIP client, using the
        ' configured address and port and ParentForm as owner. It then reduces that table to
        ' mountpoint names.
        Return NTRIP_Sourcetable_ermittle_Mountpoints(ControllerNTRIP.Mountpointabfrage(ParentForm, Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripIpAdresse, Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripPort))
    End Function

    Public Overridable ReadOnly Property Mountpointliste_unterstützt As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Owner window that is passed to the NTRIP mountpoint query.
    ''' </summary>
    Public Property ParentForm As Form
        Get
            Return _ParentForm
        End Get
        Set(value As Form)
            _ParentForm = value
        End Set
    End Property

    ''' <summary>
    ''' The KANN_ flags state which NMEA sentence types a subclass can deliver. All of them are
    ''' False by default.
    ''' </summary>
    Public Overridable ReadOnly Property KANN_GSV As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_GSA As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_GGA As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_GGQ As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_RMC As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_LLQ As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property KANN_GST As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' These read-only values show what subclasses stored in the protected fields above. The base
    ''' class itself never updates them.
    ''' </summary>
    Public ReadOnly Property Signalstärke As Single
        Get
            Return _Signalstärke
        End Get
    End Property

    Public ReadOnly Property Netzbetreiber As String
        Get
            Return _Netzbetreiber
        End Get
    End Property

    ''' <summary>
    ''' Normalises the stored network description to "4G", "3G" or "2G" and overwrites the field
    ''' with that result. The checks run in the order 4G, then 3G, then 2G and are case-sensitive.
    ''' So "LTE" becomes "4G", "HSDPA+" becomes "3G", and a text containing both "4G" and "3G"
    ''' becomes "4G". Text that matches none of the markers, or Nothing, is returned unchanged.
    ''' </summary>
    Public ReadOnly Property Netz_Mobilfunkstandard As String
        Get

            If Not String.IsNullOrEmpty(_Netz_Mobilfunkstandard) Then
                If _Netz_Mobilfunkstandard.Contains("4G") OrElse _Netz_Mobilfunkstandard.Contains("LTE") Then
                    _Netz_Mobilfunkstandard = "4G"
                ElseIf _Netz_Mobilfunkstandard.Contains("3G") OrElse _Netz_Mobilfunkstandard.Contains("UMTS") OrElse _Netz_Mobilfunkstandard.Contains("HSDPA") OrElse _Netz_Mobilfunkstandard.Contains("WCDMA") OrElse _Netz_Mobilfunkstandard.Contains("EVDO") Then
                    _Netz_Mobilfunkstandard = "3G"
                ElseIf _Netz_Mobilfunkstandard.Contains("2G") OrElse _Netz_Mobilfunkstandard.Contains("GPRS") OrElse _Netz_Mobilfunkstandard.Contains("EDGE") OrElse _Netz_Mobilfunkstandard.Contains("GSM") Then
                    _Netz_Mobilfunkstandard = "2G"
                End If
            End If

            Return _Netz_Mobilfunkstandard
        End Get
    End Property


    Public Overridable ReadOnly Property KANN_INET_und_RTK_Einstellungen_selbst_verwalten As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Empty in the base class. It is only meaningful where
    ''' hat_eigenen_Verbindungseinstellungen_Dialog is overridden to True.
    ''' </summary>
    Public Overridable Sub Verbindungseinstellungen_anzeigen(ParentWindowHandle As IntPtr)

    End Sub


    Public Overridable ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable Sub Verbindungstest()

    End Sub

    Public Overridable ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Battery values default to 0 and to inactive. Akkuabfrage_Restdauer defaults to -1, and
    ''' Akkuabfrage_Prüfuhrzeit returns the current time on every read instead of a stored check
    ''' time.
    ''' </summary>
    Public Overridable ReadOnly Property AkkuStatus As Single
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property AkkuStatus1 As Single
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property AkkuStatus2 As Single
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property AkkuAktiv1 As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property AkkuAktiv2 As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Akkuabfrage_2_Akkus_vorhanden As Boolean
        Get
            Return False
        End Get
    End Property


    Public Overridable ReadOnly Property Akkuabfrage_Restdauer As Single
        Get
            Return -1
        End Get
    End Property

    Public Overridable ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return Now
        End Get
    End Property


    ''' <summary>
    ''' Default labels for the two battery slots, used when Akkuabfrage_2_Akkus_vorhanden is True.
    ''' </summary>
    Public Overridable ReadOnly Property AkkuBeschriftung1 As String
        Get
            Return "L"
        End Get
    End Property

    Public Overridable ReadOnly Property AkkuBeschriftung2 As String
        Get
            Return "R"
        End Get
    End Property

    Public Overridable Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)

    End Sub

    Public Overridable ReadOnly Property BRIMETO_TPSDK_Treiber As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return False
        End Get
    End Property


    Public Overridable ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' NaN marks tilt angles that are not available. Callers should test with Double.IsNaN rather
    ''' than comparing against 0.
    ''' </summary>
    Public Overridable ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return Double.NaN
        End Get
    End Property

    Public Overridable ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return Double.NaN
        End Get
    End Property


    Public Overridable ReadOnly Property Unterstützt_Richtungswinkel As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Richtungswinkel As Double
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property Unterstützt_StatischenModus As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung As Boolean
        Get
            Return False
        End Get
    End Property


    Public Overridable ReadOnly Property Unterstützt_Grundkonfiguration_durch_NorbeTia As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Grundkonfiguration_durch_NorbeTia_Abfragetext As String
        Get
            Return String.Empty
        End Get
    End Property


    Public Overridable Sub Antenne_konfigurieren()

    End Sub

    ''' <summary>
    ''' Double.MinValue is the value Antennenhöhe takes when the caller passes no height. The base
    ''' implementation reports failure.
    ''' </summary>
    Public Overridable Function StatischerModus(an_aus As Boolean, Optional Antennenhöhe As Double = Double.MinValue) As Boolean
        Return False
    End Function

    Public Overridable ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Vertical offset each receiver type has to supply.
    ''' </summary>
    Public MustOverride ReadOnly Property Höhenoffset As Double

    ''' <summary>
    ''' Schrägmessung: Antennenhöhe einer schrägen GNSS-Antenne passend setzen (entspricht Länge Neigungsstange)
    ''' </summary>
    ''' <param name="Antennenhöhe">Antennenhöhe in Meter</param>
    Public Overridable Sub Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe As Double)

    End Sub

    Public Overridable ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Schrägmessung: aktueller Winkel (0 = Büchse wird komplett vertikal gehalten)
    ''' (zwischen Stab und Lot)
    ''' </summary>
    Public Overridable ReadOnly Property Schrägstellung_Winkel As Double
        Get
            ' NaN means no tilt reading is available, as opposed to 0, which means the pole is
            ' held vertical.
            Return Double.NaN
        End Get
    End Property

    Public Overridable ReadOnly Property Buttonbezeichnung_Antenne_verbinden As String
        Get
            Return "Antenne verbinden"
        End Get
    End Property

    Public Overridable ReadOnly Property Buttonbezeichnung_Antenne_trennen As String
        Get
            Return "Antenne trennen"
        End Get
    End Property


    ''' <summary>
    ''' Extracts mountpoint names from an NTRIP sourcetable. Each line starting with "STR;" (in any
    ''' case) contributes its second field. For example, "STR;MP1;..." adds "MP1". Names are kept in
    ''' first-seen order without duplicates, and a line with nothing after "STR;" adds nothing.
    ''' Lines are split on Environment.NewLine, so a table that uses other line endings is read as
    ''' one line.
    ''' </summary>
    Public Shared Function NTRIP_Sourcetable_ermittle_Mountpoints(Sourcetable As String) As List(Of String)
        Dim ML As New List(Of String)

        Dim arrSourcetable() As String = Split(Sourcetable, Environment.NewLine)

        For i As Integer = 0 To arrSourcetable.Length - 1
            If arrSourcetable(i).ToLower.StartsWith("str;") Then
                Dim arrMountpoint As String() = arrSourcetable(i).Split(";"c)
                If arrMountpoint.Length > 1 AndAlso Not ML.Contains(arrMountpoint(1)) Then ML.Add(arrMountpoint(1))
            End If
        Next

        Return ML
    End Function


    ''' <summary>
    ''' Closes only the interface selected by Verbindungsart. An unknown connection type does
    ''' nothing.
    ''' </summary>
    Protected Sub Schnittstelle_schließen()
        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle : _Schnittstelle_Seriell.Schließen()
            Case mögliche_Verbindungsarten.Bluetooth : _Schnittstelle_Bluetooth.Schließen()
        End Select
    End Sub

    Protected Function Schnittstelle_öffnen() As Boolean
        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle
                ' An already open serial port is closed first, with a one-second pause before
                ' reopening. This happens on every open, so a reconnect never reuses a port that
                ' is still open.
                If _Schnittstelle_Seriell IsNot Nothing AndAlso _Schnittstelle_Seriell.SerialPort.IsOpen Then
                    _Schnittstelle_Seriell.SerialPort.Close()
                    Threading.Thread.Sleep(1000)
                End If
                ' The serial link is opened with fixed settings: 115200 baud, 8 data bits, no
                ' parity, one stop bit, no handshake. COMPort supplies "COM1" when no port is set.
                Return _Schnittstelle_Seriell.Öffnen(COMPort, 115200, Parity.None, 8, StopBits.One, Handshake.None, True)

            Case mögliche_Verbindungsarten.Bluetooth
                ' The Bluetooth target comes from the shared ParameterGNSS settings rather than
                ' from this instance. CULng throws if the stored address cannot be converted to a
                ' number.
                Dim adr As New InTheHand.Net.BluetoothAddress(CULng(ParameterGNSS.Verbindung.Bluetooth_DeviceAddress))
                Return _Schnittstelle_Bluetooth.Öffnen(adr, ParameterGNSS.Verbindung.Bluetooth_DeviceName)

            Case Else : Return False
        End Select
    End Function

    Private Sub Schnittstelle_Flushbuffer()
        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle : _Schnittstelle_Seriell.FlushBuffer()
            Case mögliche_Verbindungsarten.Bluetooth : _Schnittstelle_Bluetooth.FlushBuffer()
        End Select
    End Sub

    ''' <summary>
    ''' Text send for both transports; the result comes from the interface object. Unknown
    ''' connection types report failure.
    ''' </summary>
    Private Function Schnittstelle_sende(Daten As String, Optional Timeout As Integer = 1000) As Boolean
        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle : Return _Schnittstelle_Seriell.Sende_Daten(Daten, Timeout)
            Case mögliche_Verbindungsarten.Bluetooth : Return _Schnittstelle_Bluetooth.Sende_Daten(Daten, Timeout)
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' On the serial path the byte array is written straight to the SerialPort with its own write
    ''' timeout. This path returns True whether or not there were bytes to write, and it does not
    ''' catch a timeout or I/O exception from Write. Bluetooth hands the data, timeout and flush
    ''' flag on to the interface object.
    ''' </summary>
    Private Function Schnittstelle_sende(Daten() As Byte, Optional Timeout As Integer = 1000, Optional Flushbuffer_durchführen As Boolean = True) As Boolean
        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle
                If Flushbuffer_durchführen Then _Schnittstelle_Seriell.FlushBuffer()

                If Daten.Length > 0 Then
                    ' A negative timeout means waiting as long as possible: Int32.MaxValue
                    ' milliseconds rather than an immediate timeout.
                    If Timeout >= 0 Then
                        _Schnittstelle_Seriell.SerialPort.WriteTimeout = Timeout
                    Else
                        _Schnittstelle_Seriell.SerialPort.WriteTimeout = Int32.MaxValue
                    End If

                    _Schnittstelle_Seriell.SerialPort.Write(Daten, 0, Daten.Length)
                End If

                Return True

            Case mögliche_Verbindungsarten.Bluetooth
                Return _Schnittstelle_Bluetooth.Sende_Daten(Daten, Timeout, Flushbuffer_durchführen)

            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Unlike the hex path in the text overload, this overload leaves the input buffer alone unless
    ''' the caller asks for a flush.
    ''' </summary>
    Protected Function Schreibe(Daten As Byte(), Optional Flushbuffer_durchführen As Boolean = False) As Boolean
        Return Schnittstelle_sende(Daten, Flushbuffer_durchführen:=Flushbuffer_durchführen)
    End Function

    ''' <summary>
    ''' Sends a command as text or as a hex string. The command is logged, and the optional flush
    ''' happens even when the command is empty. An empty or Nothing command is treated as success
    ''' and nothing is sent. Plain text gets Environment.NewLine appended unless it already ends
    ''' with one, so "VERSION" goes out as "VERSION" followed by CR LF. A hex string is converted to
    ''' bytes and always flushes the input first. The wait after the command applies only when
    ''' something was sent.
    ''' </summary>
    Protected Function Schreibe(text As String,
                                Optional WartezeitNachBefehl As Integer = 0, Optional istHexString As Boolean = False, Optional Loggen As Boolean = True, Optional Flushbuffer As Boolean = False) As Boolean

        If Loggen Then
            Log_Verbindung.Sende_Befehl(text)
        End If

        If Flushbuffer Then Schnittstelle_Flushbuffer()

        Dim erfolgreich As Boolean = False

        If Not String.IsNullOrEmpty(text) Then
            If istHexString Then
                erfolgreich = Schnittstelle_sende(ConvertHexStringToByteArray(text), Flushbuffer_durchführen:=True)
            Else
                If Not text.EndsWith(Environment.NewLine) Then text &= Environment.NewLine
                erfolgreich = Schnittstelle_sende(text)
            End If

            If WartezeitNachBefehl > 0 Then Threading.Thread.Sleep(WartezeitNachBefehl)
        Else
            erfolgreich = True
        End If

        Return erfolgreich
    End Function

    ''' <summary>
    ''' Returns the bytes currently waiting, decoded as ASCII, or an empty string. It does not block
    ''' for new data, and any exception during reading is swallowed, so a failed read looks the same
    ''' as no data.
    ''' </summary>
    Protected Function Lese() As String
        Dim Daten As String = String.Empty

        Try
            Select Case Verbindungsart
                Case mögliche_Verbindungsarten.serielle_Schnittstelle
                    Dim Byteanzahl As Integer = _Schnittstelle_Seriell.SerialPort.BytesToRead

                    If Byteanzahl > 0 Then
                        ' VB array bounds make the buffer one element longer than Byteanzahl, but
                        ' only Byteanzahl bytes are read and decoded.
                        Dim bffr(Byteanzahl) As Byte
                        _Schnittstelle_Seriell.SerialPort.ReadTimeout = 500

                        _Schnittstelle_Seriell.SerialPort.Read(bffr, 0, Byteanzahl)
                        Daten &= Encoding.ASCII.GetString(bffr, 0, Byteanzahl)
                    End If

                Case mögliche_Verbindungsarten.Bluetooth
                    If _Schnittstelle_Bluetooth.getBasisStream() IsNot Nothing Then
                        Dim sw As New Stopwatch : sw.Start()

                        ' Over Bluetooth, reading goes on while the stream reports data, for at
                        ' most about 100 ms. Bytes that keep streaming in are collected in one
                        ' call without blocking indefinitely.
                        While _Schnittstelle_Bluetooth.getBasisStream().DataAvailable AndAlso sw.ElapsedMilliseconds < 100
                            Dim Byteanzahl As Integer = _Schnittstelle_Bluetooth.BluetoothClient.Client.Available

                            If Byteanzahl > 0 Then
                                Dim bffr(Byteanzahl) As Byte
                                _Schnittstelle_Bluetooth.getBasisStream().Read(bffr, 0, Byteanzahl)
                                Daten &= Encoding.ASCII.GetString(bffr, 0, Byteanzahl)
                            End If
                        End While
                    End If

            End Select
        Catch ex As Exception

        End Try

        ' When istIXRITRALizenz() is True, every non-blank read is also appended to a per-type log
        ' file in the program folder. The file name is built from the receiver label with invalid
        ' characters removed, and the text is written with the system default encoding.
        If Not String.IsNullOrWhiteSpace(Daten) AndAlso istIXRITRALizenz() Then
            Using writer As New StreamWriter(System.IO.Path.Combine(ProgrammPfad, "GNSS_" & Dateiname_ersetze_ungültige_Zeichen(Bezeichnung_zu_Antennentyp(Antennentyp), "") & "_Log.txt"), True, System.Text.Encoding.Default)
                writer.Write(Daten)
            End Using
        End If

        Return Daten
    End Function

    ''' <summary>
    ''' The returned array is one element longer than the bytes read, because ReDim takes an upper
    ''' bound. The last element stays 0. With no data pending, the result is a single zero byte
    ''' rather than an empty array. Unlike Lese, exceptions are not caught here.
    ''' </summary>
    Protected Function LeseAlsBytes() As Byte()
        Dim Bytelesung(0) As Byte
        Dim Byteanzahl As Integer

        Select Case Verbindungsart
            Case mögliche_Verbindungsarten.serielle_Schnittstelle
                Byteanzahl = _Schnittstelle_Seriell.SerialPort.BytesToRead

                If Byteanzahl > 0 Then
                    ReDim Bytelesung(Byteanzahl)
                    _Schnittstelle_Seriell.SerialPort.Read(Bytelesung, 0, Byteanzahl)
                End If

            Case mögliche_Verbindungsarten.Bluetooth
                Byteanzahl = _Schnittstelle_Bluetooth.BluetoothClient.Client.Available

                If Byteanzahl > 0 Then
                    ReDim Bytelesung(Byteanzahl)
                    _Schnittstelle_Bluetooth.getBasisStream().Read(Bytelesung, 0, Byteanzahl)
                End If

        End Select

        Return Bytelesung
    End Function

    ''' <summary>
    ''' Polls Lese every 10 ms until the expected reply arrives or TimeOut milliseconds pass, and
    ''' then returns whatever text has gathered. Because the condition uses &lt;=, at least one read
    ''' happens even with TimeOut 0. Application.DoEvents keeps the UI responsive, but it also lets
    ''' other UI events run in the middle of this call.
    ''' </summary>
    Protected Overridable Function Lese_mit_Timeout(TimeOut As Integer, Optional warte_auf_bestimmte_Rückgabe As String = "*") As String
        Dim Rückgabe As String = ""
        Dim sw As New Stopwatch()

        sw.Start()

        While sw.ElapsedMilliseconds <= TimeOut
            Rückgabe &= Lese()

            ' An empty pattern stops at the first non-empty data.
            If warte_auf_bestimmte_Rückgabe = "" Then
                If Not Rückgabe = "" Then Exit While

            ElseIf warte_auf_bestimmte_Rückgabe = "*" Then
                If Rückgabe.Contains(warte_auf_bestimmte_Rückgabe) Then
                    Rückgabe &= Lese()
                    Exit While
                End If

            ElseIf Rückgabe.ToLower Like warte_auf_bestimmte_Rückgabe.ToLower Then
                Rückgabe &= Lese()
                Exit While
            End If

            Threading.Thread.Sleep(10)

            Application.DoEvents()
        End While

        Return Rückgabe
    End Function

    ''' <summary>
    ''' Writes tilt-corrected position values into an existing GGA sentence and recomputes its
    ''' checksum. Only the arguments that are not NaN replace their fields. Sentences with 9 or
    ''' fewer fields are returned untouched.
    ''' </summary>
    Public Shared Function Schrägmesswerte_in_GGA_eintragen(GGA As String, Optional Latitude As Double = Double.NaN, Optional Longitude As Double = Double.NaN, Optional ellipsoidische_Höhe As Double = Double.NaN) As String

        Dim Felder() As String = GGA.Split(New Char() {","c})

        If Felder.Length > 9 Then
            If Not Double.IsNaN(Latitude) Then
                ' The decimal comma is replaced because the conversion helper may format with the
                ' current culture, while NMEA needs a dot. Fields 3 and 5 (hemisphere) are not
                ' touched.
                Felder(2) = ConvertDecimalToDegreeMinutesString(Latitude).Replace(",", ".")
            End If

            If Not Double.IsNaN(Longitude) Then
                Felder(4) = ConvertDecimalToDegreeMinutesString(Longitude).Replace(",", ".")
            End If

            If Not Double.IsNaN(ellipsoidische_Höhe) Then
                ' Field 9 receives the ellipsoidal height minus field 11, giving the height above
                ' the geoid. For example, 100.5 with field 11 at "47.3" gives "53.2000". This
                ' branch reads field 11, so it needs a sentence with at least 12 fields.
                Felder(9) = Format(ellipsoidische_Höhe - StringToDouble(Felder(11)), "0.0000").Replace(",", ".")
            End If

            GGA = String.Empty

            ' Rebuilds the sentence with commas, cutting the last field at its '*' so the old
            ' checksum is dropped before the new one is computed. The last field must contain '*',
            ' or Substring throws.
            For i As Integer = 0 To Felder.Length - 1
                If i = Felder.Length - 1 Then
                    GGA &= Felder(i).Substring(0, Felder(i).IndexOf("*"))
                Else
                    GGA &= Felder(i) & ","
                End If
            Next

            GGA &= "*"
            GGA &= GetNMEAChecksum(GGA)
        End If

        Return GGA
    End Function


    Public Overridable ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property ControllerNTRIPErforderlich As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Controller-side NTRIP is used only when the subclass supports it and it is switched on in
    ''' the settings. Dispose uses the same test to decide whether to stop the NTRIP client.
    ''' </summary>
    Public Overridable ReadOnly Property ControllerNTRIPVerwenden As Boolean
        Get
            Return Unterstützt_ControllerNTRIP AndAlso Einstellungen_ReadOnly.ControllerNTRIP
        End Get
    End Property

    ''' <summary>
    ''' Controller-side NTRIP client, shared by the mountpoint query, MostRecentGGA and Dispose.
    ''' </summary>
    Protected ControllerNTRIP As New ControllerNTRIP

    Public ReadOnly Property Einstellungen_ReadOnly As GNSS_Antenne_Einstellungen
        Get
            Return Einstellungen
        End Get
    End Property

    ''' <summary>
    ''' Passes the latest GGA sentence straight on to the controller NTRIP client.
    ''' </summary>
    Public WriteOnly Property MostRecentGGA As String
        Set(value As String)
            ControllerNTRIP.MostRecentGGA = value
        End Set
    End Property


#Region "IDisposable Support"
    ''' <summary>
    ''' Ensures the cleanup below runs once even if Dispose is called repeatedly.
    ''' </summary>
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                Try
                    ' Each cleanup stage has its own Try, so a failure while stopping NTRIP does
                    ' not prevent the interfaces from being closed. Both interfaces are closed
                    ' regardless of Verbindungsart.
                    If ControllerNTRIPVerwenden Then ControllerNTRIP.StopNTRIP()
                Catch ex As Exception

                End Try

                Try
                    If _Schnittstelle_Bluetooth IsNot Nothing Then
                        _Schnittstelle_Bluetooth.Schließen()
                        If _Schnittstelle_Bluetooth.BluetoothClient IsNot Nothing Then _Schnittstelle_Bluetooth.BluetoothClient.Dispose()
                    End If

                    If _Schnittstelle_Seriell IsNot Nothing Then
                        _Schnittstelle_Seriell.Schließen()
                        If _Schnittstelle_Seriell.SerialPort IsNot Nothing Then _Schnittstelle_Seriell.SerialPort.Dispose()
                    End If
                Catch ex As Exception

                End Try
            End If

            disposedValue = True
        End If
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        ' No finalizer is declared in this class, so this only matters for a subclass that adds
        ' one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
