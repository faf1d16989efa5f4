' Defines the abstract base for total-station drivers. It holds the shared enums for instrument
' types, search modes and status messages, gives default implementations of the optional
' instrument functions, and contains a connection manager. That manager sends open, send, receive
' and close calls to a serial, Bluetooth, TCP/IP or radio interface object, chosen by the stored
' connection type, or to the SDK driver's own connection. Concrete drivers must implement Anfahren
' and Messen and override the features their hardware offers. The interface objects are Shared and
' created on first use, so all driver instances talk through the same ones, while each instance
' keeps its own opened flag and last-receive status. A static factory turns an instrument type or
' display name into a new driver instance.
Imports System.IO.Ports
Imports InTheHand.Net
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis

''' <summary>
''' Basisklasse für alle zu unterstützenden Tachymetertreiber.
''' </summary>
Public MustInherit Class Tachymeter_Basis

#Region "Variablen und Enumerationen"

    ''' <summary>
    ''' Protected so drivers can assign it directly. Only the Messmodus_Infrarot setter checks a
    ''' value against unterstützte_Messmodi_Infrarot and falls back to Standard.
    ''' </summary>
    Protected _Messmodus_Infrarot As eMessmodus_Infrarot = eMessmodus_Infrarot.Standard
    ''' <summary>
    ''' Backing field of the overridable ATR_automatisch_einschalten property; it starts as True.
    ''' </summary>
    Private _ATR_automatisch_einschalten As Boolean = True
    ''' <summary>
    ''' Nullable on purpose: Nothing means the log setting has not been read yet. Logdatei_Ausgabe
    ''' fills this field and _Logdatei_Pfad on its first call and keeps both for the lifetime of the
    ''' instance.
    ''' </summary>
    Private _Logdatei_ausgeben As Boolean?
    Private _Logdatei_Pfad As String

#Region "Tachymetereinstellungen"
    ''' <summary>
    ''' When the selected-prism setting holds exactly this text, gewähltes_Prisma returns Nothing
    ''' instead of a list entry, which leaves the prism choice to the instrument.
    ''' </summary>
    Public Const gewähltes_Prisma_manuelle_Einstellung_am_Tachymeter_Text As String = "Tachymetereinstellung"
#End Region

    ''' <summary>
    ''' Starts as nicht_unterstützt. Drivers that measure slope set it to one of the two colour
    ''' states, which the overridable Schrägmessung_Status property reports.
    ''' </summary>
    Protected _Schrägmessung_Status As eSchrägmessung_Status = eSchrägmessung_Status.nicht_unterstützt
    ''' <summary>
    ''' Stays NaN until a driver stores a reflector height read from the instrument. The public
    ''' property rounds it to three decimals when it is read.
    ''' </summary>
    Protected _Reflektorhöhe_laut_Tachymeter As Double = Double.NaN

    ''' <summary>
    ''' Read and written through PrismenID_bei_Suche_berücksichtigen; it starts as True.
    ''' </summary>
    Protected _PrismenID_bei_Suche_berücksichtigen As Boolean = True

#Region "serielle Schnittstelleneinstellungen"
    ''' <summary>
    ''' Serial line settings used only by the serial branch of SchnittstellenManager_Öffnen. The
    ''' defaults give 19200 baud, 8 data bits, no parity, one stop bit and no handshake. A driver
    ''' must change them before the port is opened, because an already open port is only flushed,
    ''' never reconfigured.
    ''' </summary>
    Protected Baudrate As Integer = 19200
    Protected Parität As Parity = Parity.None
    Protected Datenbits As Integer = 8
    Protected Stopbits As StopBits = StopBits.One
    Protected Handshake As Handshake = Handshake.None
#End Region

    ''' <summary>
    ''' Shared fields: one serial and one Bluetooth interface object serve every driver instance in
    ''' the process. The matching Shared properties below create them on first use.
    ''' </summary>
    Private Shared WithEvents _Schnittstelle_Seriell As Schnittstelle_Seriell
    Private Shared WithEvents _Schnittstelle_Bluetooth As Schnittstelle_Bluetooth
    ''' <summary>
    ''' Kept per instance, unlike the Shared interface objects. It records whether this driver
    ''' opened the connection, and the open, close and connected checks all branch on it.
    ''' </summary>
    Protected Schnittstelle_wurde_geöffnet As Boolean = False
    ''' <summary>
    ''' Result of the most recent open or receive attempt, exposed read-only. It starts as True, so
    ''' nothing reads as failed before the first exchange.
    ''' </summary>
    Private _SchnittstellenManager_empfange_Daten_letzter_Status As Boolean = True
    ''' <summary>
    ''' When True, a failed Bluetooth or radio receive leaves the link open instead of closing it.
    ''' Subclasses switch it through the protected property of the same name.
    ''' </summary>
    Private _SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen As Boolean = False

    ''' <summary>
    ''' The manual-entry value is the default. mit_Tachymetertyp overwrites it for drivers built on
    ''' behalf of a sibling instrument.
    ''' </summary>
    Protected _Tachymetertyp As eTachymetertypen = eTachymetertypen.manuelle_Eingabe

    ''' <summary>
    ''' Measuring modes a driver may accept. Which of them a given driver allows comes from
    ''' unterstützte_Messmodi_Infrarot.
    ''' </summary>
    Public Enum eMessmodus_Infrarot
        Standard
        Schnell
        Tracking

        ''' <summary>
        ''' An alias, not a fourth mode: it has the same value as Schnell, so code that compares or
        ''' switches on the value cannot tell the two apart.
        ''' </summary>
        ATR_Automatik = Schnell
    End Enum

    ''' <summary>
    ''' Returned by AktuelleLage. The base implementation always answers unbekannt.
    ''' </summary>
    Public Enum eMöglicheLagen
        unbekannt
        Lage1
        Lage2
    End Enum

    ''' <summary>
    ''' Die verschiedenen Prismensuchmodi.
    ''' </summary>
    Public Enum ePrismensucheModus
        ''' <summary>
        ''' Only the first five names are distinct values, 0 to 4; every name after the blank line
        ''' is an alias of one of them.
        ''' </summary>
        Standard
        Abbrechen
        ALRINOR_Powersearch_L
        ALRINOR_Powersearch_R
        ALRINOR_Powersearch_H

        ''' <summary>
        ''' ABBRUCH and prism_suche_an_aus equal Abbrechen, prism_suche_ein and
        ''' SuchModus3_Spiralsuche equal Standard, and LS, RS and RH equal the three powersearch
        ''' values. In a Select Case over this enum, only the first case listing a shared value can
        ''' ever match.
        ''' </summary>
        ABBRUCH = Abbrechen
        prism_suche_an_aus = Abbrechen
        prism_suche_ein = Standard
        SuchModus3_Spiralsuche = Standard
        LS = ALRINOR_Powersearch_L
        RS = ALRINOR_Powersearch_R
        RH = ALRINOR_Powersearch_H
    End Enum

    ''' <summary>
    ''' The default value nicht_unterstützt is also the initial value of _Schrägmessung_Status.
    ''' </summary>
    Public Enum eSchrägmessung_Status
        nicht_unterstützt
        grün
        rot
    End Enum

    ''' <summary>
    ''' Statusmeldung maps each value to a fixed status text; leer clears the status line.
    ''' </summary>
    Public Enum eStatusmeldung
        leer
        Schnittstelle_Öffnen
        Prisma_suchen
        Messung_erfolgt
        Punkt_anfahren
    End Enum

    ''' <summary>
    ''' Gibt alle unterstützten Tachymeter / Tachymetertreiber an.
    ''' </summary>
    ''' <remarks>Zur Zeit werden folgende Tachymetertreiber unterstützt:<para></para>
    ''' <para></para>
    ''' - Geodimeter (nur AUS!!)<para></para>
    ''' - GeoMax Zoom 30 / 35<para></para>
    ''' - Alrinor TC1100<para></para>
    ''' - Alrinor TCx00 / TC1x10<para></para>
    ''' - Alrinor T/DI<para></para>
    ''' - Alrinor TPS Serie 1100 (Autolock geht)<para></para>
    ''' - Alrinor TPS Serie 1200 (mit Geocom) / TS Serie<para></para>
    ''' - Alrinor TPS / TS + externes Funkgerät<para></para>
    ''' -	Alrinor TPS / TS + Radiohandle<para></para>
    ''' - Nikon DTM/A - Serie<para></para>
    ''' - Dortator SET A/B<para></para>
    ''' - Dortator SET C<para></para>
    ''' - Dortator SET F<para></para>
    ''' - Dortator DX<para></para>
    ''' - Dortator IX Robotik<para></para>
    ''' - Dortator IX Robotik (auch am RC-3 Client)<para></para>
    ''' - Stonex R9 Totalstation<para></para>
    ''' - TOPCON CTS Totalstation<para></para>
    ''' - TOPCON GTS Totalstation<para></para>
    ''' - TOPCON GTS-3B Totalstation<para></para>
    ''' - TOPCON GPT-9000/9000A Totalstation (auch mit Fernbedienung RC1 möglich)<para></para>
    ''' - TOPCON GPT/PS Serie (auch mit RC-2 Fernbedienung)<para></para>
    ''' - BRIMETO Focus 30<para></para>
    ''' - BRIMETO M3<para></para>
    ''' - BRIMETO S-Serie<para></para>
    ''' - BRIMETO S-Serie mit Video<para></para>
    ''' - BRIMETO SX-Serie<para></para>
    ''' - Zeiss CS 10/15<para></para>
    ''' - Zeiss Elta Totalstation<para></para>
    ''' - Zeiss Elta RTK/Rec</remarks>
    Public Enum eTachymetertypen
        ''' <summary>
        ''' Declaration order fixes the numeric values, starting with manuelle_Eingabe at 0. A new
        ''' value needs a display name in getTachymetername and a case in getTachymetertreiber;
        ''' without that case the factory returns Nothing, as it already does for manuelle_Eingabe.
        ''' </summary>
        manuelle_Eingabe
        Geodimeter
        GeoMax_Zoom_30_35
        Alrinor_TC1x00
        Alrinor_TCx00_1x10
        Alrinor_TDI
        Alrinor_TPS_1100_Serie
        Alrinor_TPS_1200_Serie
        Alrinor_TPS_TS_extFunk
        Alrinor_TPS_TS_RadioHandle
        Alrinor_TPS_TS_RadioHandle_Schräg
        Alrinor_TS_onboard
        Nikon_DTM_A_Serie
        Dortator_Set_AB
        Dortator_Set_C
        Dortator_Set_F
        Dortator_DX_IX_SRX
        Dortator_IX_Robotik
        Dortator_IX_Robotik_mit_RC
        Stonex_R9
        TOPCON_CTS
        TOPCON_GTS
        TOPCON_GTS_3B
        TOPCON_GPT9000
        TOPCON_GPT9000_mit_RC
        TOPCON_PS
        BRIMETO_Focus30
        BRIMETO_M3
        BRIMETO_Mock
        BRIMETO_SSeries
        BRIMETO_SSeries_mit_Video
        BRIMETO_SXSeries
        Zeiss_CS_Serie
        Zeiss_ELTA
        Zeiss_RecELTA
        ''' <summary>
        ''' The factory has no driver class of its own for the values from here on. It builds a
        ''' sibling driver and stamps the requested value into it.
        ''' </summary>
        Alrinor_TPS_1000
        Alrinor_TS_1100_2
        Alrinor_TPS_1200_Byte_Ordering
        Alrinor_Nova_TS09
        Alrinor_Nova_TS50
        Alrinor_Nova_TS60Plus
        Atlh8ge
        Brimeto_APX
        Brimeto_R10
        Brimeto_R10__Statuslogic_
        Brimeto_R12
        Brimeto_S6__Trinity_GNSS_
        Brimeto_S6__Trinity_GNSS___T
        Brimeto_S9_GNSS_
        Topcon_IS_Serie
    End Enum

#End Region

#Region "Funktionen und Subs"

#Region "MustOverride"


    ''' <summary>
    ''' Each concrete driver must implement this, including drivers whose unterstützt_Anfahren stays
    ''' False.
    ''' </summary>
    Public MustOverride Sub Anfahren(dZenit As Double, dRichtung As Double, dStrecke As Double)

    ''' <summary>
    ''' Misst Richtung, Zenitwinkel und Strecke. Die Richtung kann über viele Wege verändert werden.
    ''' Alle modernen Tachymeter bieten die Option, die Richtung über das Display auf den Wert 0
    ''' zurückzusetzen.
    ''' </summary>
    ''' <param name="Messmodus">Trackingmodus wenn Infrarot gemessen werden soll - einfache Messung bei der Prismensuche</param>
    ''' <param name="dZenit">Gemessener Zenit in gon</param>
    ''' <param name="dRichtung">Gemessene Richtung in gon</param>
    ''' <param name="dStrecke">Gemessen Strecke in m</param>
    ''' <returns>Boolean</returns>
    Public MustOverride Function Messen(Messmodus As Parameter.Messmodus, ByRef dRichtung As Double, ByRef dStrecke As Double, ByRef dZenit As Double) As Boolean

#End Region

    ''' <summary>
    ''' Shared, so shared code can call it too. It turns the enum into display text and hands that
    ''' to Funktionen.StatusMeldung. A value not listed falls through with the empty string, just
    ''' like leer.
    ''' </summary>
    Protected Shared Sub Statusmeldung(Status As eStatusmeldung)
        Dim txt As String = String.Empty

        Select Case Status
            Case eStatusmeldung.leer
                txt = String.Empty
            Case eStatusmeldung.Schnittstelle_Öffnen
                txt = "Schnittstelle öffnen..."
            Case eStatusmeldung.Prisma_suchen
                txt = "Prisma suchen..."
            Case eStatusmeldung.Messung_erfolgt
                txt = "Messung erfolgt..."
            Case eStatusmeldung.Punkt_anfahren
                txt = "Punkt anfahren..."

        End Select

        Funktionen.StatusMeldung(txt)

    End Sub

    ''' <summary>
    ''' Schaltet die Anzielhilfe (Blinklicht) ein / aus.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function ATR_Anzielhilfe_An_Aus(Einschalten As Boolean) As Integer
        ' The Integer-returning switches in the base, such as ATR, tracklight, laser pointer,
        ' joystick, prism search and laser plumb, return 0 without contacting the instrument. A
        ' driver overrides only the ones its hardware has.
        Return 0
    End Function

    ''' <summary>
    ''' Gibt zurück, ob das Blinklicht aktiviert wurde.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overridable Function ATR_Anzielhilfe_Status() As Boolean
        ' Status queries in the base report the feature as off until a driver overrides them.
        Return False
    End Function

    ''' <summary>
    ''' Schaltet das Tracklight ein / aus.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function Tracklight_An_Aus(Einschalten As Boolean) As Integer
        Return 0
    End Function

    Public Overridable Function Tracklight_Status() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Schaltet den Laserpointer ein / aus.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function Laserpointer_An_Aus(Einschalten As Boolean) As Integer
        Return 0
    End Function

    Public Overridable Function Laserpointer_Status() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Aktiviert / deaktiviert das Fangen eines Prismas.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overridable Function ATR_Lock_An_Aus(Einschalten As Boolean) As Boolean
        ' Unlike the other default switches, this one returns True, so a driver without lock
        ' control reports the request as succeeded.
        Return True
    End Function

    ''' <summary>
    ''' Schaltet den Joystick (Motoren) ein / aus. Sollte beim Start der Anmeldung am
    ''' Tachymeter aufgerufen werden.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function Joystick_An_Aus(Einschalten As Boolean) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' War früher wichtig, wird jetzt automatisch von funktionen.VB gemacht...
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function auf_Prisma_einloggen() As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Diese Funktion startet die Winkelmessung und sucht nach Rückstrahlern. Bei Alrinor Tpse wird diese
    ''' Funktion zusätzlich verwendet, um den Suchbereich einzuschränken.
    ''' </summary>
    ''' <param name="Modus"> Standard, Abbrechen, ALRINOR_Powersearch_L / _R / _H</param>
    ''' <returns>Integer</returns>
    Public Overridable Function Prismensuche(Modus As ePrismensucheModus) As Integer
        ' An alias of ePrismensucheModus arrives as its shared value, so an override cannot tell,
        ' for example, ABBRUCH from Abbrechen.
        Return 0
    End Function

    ''' <summary>
    ''' Verändert die Geschwindigkeit des Joysticks.
    ''' </summary>
    ''' <param name="H"> Horizontal</param>
    ''' <param name="V"> Vertikal</param>
    ''' <returns>Integer</returns>
    Public Overridable Function Joystick_Geschwindigkeit_ändern(H As Double, V As Double) As Integer
        Return 0
    End Function

    Public Overridable Function Lockstatus() As Boolean
        ' Reports no lock in the base.
        Return False
    End Function

    ''' <summary>
    ''' Fragt die aktuellen Neigungssensorwerte ab.
    ''' </summary>
    ''' <param name="CrossIncline">Der Neigungsbetrag in Querrichtung.</param>
    ''' <param name="LengthIncline">Der Neigungsbetrag in Längsrichtung.</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Neigungssensor_ermittle_Position(ByRef CrossIncline As Double, ByRef LengthIncline As Double) As Boolean
        ' Sets both ByRef outputs to zero before returning False, so a caller reading them after
        ' an unsupported query gets 0 rather than its own earlier values.
        CrossIncline = 0
        LengthIncline = 0
        Return False
    End Function

    Public Overridable Function Laserlot_Status() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Schaltet das Laserlot ein / aus.
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Overridable Function Laserlot_An_Aus(Einschalten As Boolean) As Integer
        Return 0
    End Function

    Public Overridable Function Batteriestatus() As Double
        ' Returns 0 in the base; unterstützt_Batteriestatus stays False alongside it.
        Return 0
    End Function

    ''' <param name="Add">gelesener Addwert</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Add_Lesen(ByRef Add As String) As Boolean
        ' The base never assigns the ByRef Add, so the caller's value is left as it was.
        Return False
    End Function

    ''' <summary>
    ''' Setzt den Add - Wert.
    ''' </summary>
    ''' <param name="Add">neue Einstellung (leerer Text = 0 einsetzen)</param>
    ''' <returns>Boolean</returns>
    Public Overridable Function Add_Schreiben(Add As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reports failure in the base for either face.
    ''' </summary>
    Public Overridable Function Lage_wechseln(Lage_1_2 As Boolean) As Boolean
        Return False
    End Function

    Public Overridable Function Richtung_und_Zenitwinkel_messen(ByRef Richtung As Double, ByRef Zenit As Double) As Boolean
        ' Same pattern as the inclination query: both outputs are set to 0 and the result is
        ' False.
        Richtung = 0
        Zenit = 0
        Return False
    End Function

    Public Overridable Function Trackingmodus_einschalten() As Boolean
        Return False
    End Function

    Public Overridable Function Trackingmodus_ausschalten() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Empty in the base, so calling it on a driver that does not override it has no effect.
    ''' </summary>
    Public Overridable Sub Messung_abbrechen()

    End Sub


    ''' <summary>
    ''' Live tracking values. The base reports 0 for all three, which Trackingmodus_aktiv reads as
    ''' tracking off.
    ''' </summary>
    Public Overridable ReadOnly Property Trackingmodus_S As Double
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property Trackingmodus_R As Double
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property Trackingmodus_Z As Double
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property Trackingmodus_aktiv As Boolean
        Get
            ' Tracking counts as active as soon as any one of the three values is non-zero. For
            ' example, S = 0, R = 0 and Z = 101.5 give True; only all three at 0 give False.
            If Trackingmodus_R <> 0 OrElse Trackingmodus_S <> 0 OrElse Trackingmodus_Z <> 0 Then Return True
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property Prismensuche_läuft As Boolean
        Get
            ' The base never reports a running search.
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützte_Messmodi_Infrarot As List(Of eMessmodus_Infrarot)
        Get
            ' Builds a fresh list on each call, so a caller that adds to it changes nothing in the
            ' driver. The base allows only Standard.
            Dim liste As New List(Of eMessmodus_Infrarot)
            liste.Add(eMessmodus_Infrarot.Standard)
            Return liste
        End Get
    End Property

    Public Property Messmodus_Infrarot As eMessmodus_Infrarot
        Get
            Return _Messmodus_Infrarot
        End Get
        Set(value As eMessmodus_Infrarot)
            ' A value not in the supported list is replaced by Standard rather than rejected. On
            ' the base, setting Tracking, Schnell or ATR_Automatik leaves the mode at Standard.
            If unterstützte_Messmodi_Infrarot.Contains(value) Then
                _Messmodus_Infrarot = value
            Else
                _Messmodus_Infrarot = eMessmodus_Infrarot.Standard
            End If
        End Set
    End Property

    Public Function I_Messung_im_Trackingmodus() As Boolean
        ' Both conditions must hold. A driver that accepts Tracking as a mode but leaves
        ' unterstützt_Trackingmodus False gets False here.
        If unterstützt_Trackingmodus AndAlso Messmodus_Infrarot = eMessmodus_Infrarot.Tracking Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Empty in the base; drivers that can search override it.
    ''' </summary>
    Public Overridable Sub Prismensuche_abbrechen()

    End Sub

    ''' <summary>
    ''' Aktiviert / deaktiviert "Automatisch einloggen" während dein Betrieb.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Property automatisch_Einloggen As Boolean
        Get
            ' Stored as text in the shared special settings. Only the exact string "1" reads as
            ' True, so a missing or different value reads as False. The setter writes "1" or "0".
            Return Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.automatisch_Einloggen) = "1"
        End Get
        Set(value As Boolean)
            If value Then Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.automatisch_Einloggen) = "1" Else Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.automatisch_Einloggen) = "0"
        End Set
    End Property

    ''' <summary>
    ''' Setzt eine Texteinstellung, die für alle Treiber gilt (Parameter.Spezielle_Einstellung).
    ''' </summary>
    Public Sub set_Spezielle_Einstellung(Einstellung As Parameter.eSpezielle_Einstellung, Wert As String)
        ' Writes straight into Parameter.Spezielle_Einstellung, so the value applies to every
        ' driver, not only this instance.
        Parameter.Spezielle_Einstellung(Einstellung) = Wert
    End Sub

    Public Overridable Function automatisch_Einloggen_fehlgeschlagen() As Boolean
        ' In the base, automatic login is never reported as failed.
        Return False
    End Function

    ''' <summary>
    ''' Overridable so a driver can ignore or redirect the switch. The base simply stores the value.
    ''' </summary>
    Public Overridable Property ATR_automatisch_einschalten As Boolean
        Get
            Return _ATR_automatisch_einschalten
        End Get
        Set(value As Boolean)
            _ATR_automatisch_einschalten = value
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob der Treiber Punkte anfahren kann.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overridable ReadOnly Property unterstützt_Anfahren() As Boolean
        Get
            ' The capability flags in the base all return False. A driver announces a feature by
            ' overriding its flag.
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Telemetrie() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Batteriestatus() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Prisma_einloggen() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Auto_einloggen() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_ATR_Automatik() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Tracklight() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Laserpointer() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Treiber die Prismensuche unterstützt.
    ''' </summary>
    Public Overridable ReadOnly Property unterstützt_Powersearch() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Libelle() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Trackingmodus() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob der Tachymeter ausschließlich am Videobild angesteuert werden kann.
    ''' </summary>
    Public Overridable ReadOnly Property unterstützt_ausschließlich_Videoansicht() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Lagenwechsel() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property unterstützt_Schrägmessung() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The first call reads the log switch ("1" means on) and the log path from the special
    ''' settings. Later changes to those settings do not reach this instance.
    ''' </summary>
    Public Sub Logdatei_Ausgabe(txt As String)

        If _Logdatei_ausgeben Is Nothing Then
            _Logdatei_ausgeben = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Tachymeter_SchnittstellenLog) = "1"
            _Logdatei_Pfad = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.Tachymeter_SchnittstellenLogPfad)
        End If

        ' Lines are written without a date stamp. With logging off, the call returns without
        ' writing.
        If _Logdatei_ausgeben Then Basis.Funktionen.Logdatei_Ausgabe(_Logdatei_Pfad, txt, Funktionen.eLogdatei_Datumsausgabe.ohne_Datum)

    End Sub

#Region "Tachymetereinstellungen"
    Public Overridable Function Prismenliste() As List(Of Parameter.Prisma_aus_XML)
        ' Returns the shared prism list from the XML settings. A driver may supply its own list,
        ' and gewähltes_Prisma uses this overridable method, so it sees that list.
        Return Parameter.Prismenliste_aus_XML
    End Function

    Public Overridable Function gewähltes_Prisma() As Parameter.Prisma_aus_XML

        ' Resolves the stored prism name in three steps. The manual marker gives Nothing, a name
        ' match gives that prism, and anything else gives the first list entry.
        Dim Text As String = Parameter.Spezielle_Einstellung(Parameter.eSpezielle_Einstellung.gewähltes_Prisma)

        If Text = gewähltes_Prisma_manuelle_Einstellung_am_Tachymeter_Text Then Return Nothing

        Dim liste As List(Of Parameter.Prisma_aus_XML) = Prismenliste()

        If Text <> String.Empty Then

            For a = 0 To liste.Count - 1
                ' The list entry is lowercased and trimmed, while the stored text is only
                ' lowercased. For example, a stored "rund" matches an entry named "Rund ".
                If liste(a).Bezeichnung.ToLower.Trim = Text.ToLower Then Return liste(a)
            Next

            ' Clearing Text passes an unknown name on to the fallback below, so a stored name that
            ' no longer exists selects the first prism in the list.
            Text = String.Empty ' Das Prisma konnte nicht in der Liste gefunden werden -> versuche das erste Listenelement
        End If

        ' An empty setting or an unmatched name picks entry 0. With an empty list the result is
        ' Nothing.
        If Text = String.Empty AndAlso liste.Count > 0 Then Return liste(0)

        Return Nothing
    End Function

    Public Overridable Function wähle_Prisma(Prisma As Parameter.Prisma_aus_XML) As Boolean
        ' The base cannot set a prism on the instrument and reports False.
        Return False
    End Function

    Public Overridable Function GetAtmCorr(ByRef Temperatur As Double, ByRef Luftdruck As Double) As Boolean
        ' Unlike the inclination and angle queries, the base leaves the ByRef temperature and
        ' pressure untouched here.
        Return False
    End Function

    Public Overridable Function SetAtmCorr(Temperatur As Double, Luftdruck As Double) As Boolean
        Return False
    End Function

    Public Overridable Function PPM() As Double
        ' The base reports no atmospheric correction, 0 ppm.
        Return 0
    End Function

    Public Overridable Function Lagenwechsel() As Boolean
        Return False
    End Function

    Public Overridable Function AktuelleLage() As eMöglicheLagen
        ' The base does not know which face is in use.
        Return eMöglicheLagen.unbekannt
    End Function

    Public Overridable Function ist_verbunden() As Boolean
        ' Delegates to the private connection check, which tests the live link only after this
        ' instance has opened it.
        Return Schnittstellenmanager_ist_verbunden()
    End Function

    Public Overridable ReadOnly Property Schrägmessung_Status As eSchrägmessung_Status
        Get
            Return _Schrägmessung_Status
        End Get
    End Property

    Public ReadOnly Property Reflektorhöhe_laut_Tachymeter As Double
        Get
            ' The field keeps full precision; only this getter rounds, to three decimals.
            Return Runden(_Reflektorhöhe_laut_Tachymeter, 3)
        End Get
    End Property

    Public Property PrismenID_bei_Suche_berücksichtigen As Boolean
        Get
            Return _PrismenID_bei_Suche_berücksichtigen
        End Get
        Set(value As Boolean)
            _PrismenID_bei_Suche_berücksichtigen = value
        End Set
    End Property

#End Region

#Region "Handling Schnittstelle"
    ' Allgemein -------------------------------------------------------------------------------
    Private Shared _Schnittstelle_TCP_IP As Schnittstelle_TCP_IP = Nothing
    ''' <summary>
    ''' The TCP/IP and radio interfaces are shared and created on first use, in the same way as the
    ''' serial and Bluetooth fields.
    ''' </summary>
    Private Shared _Schnittstelle_Funk As Schnittstelle_Alrinor_Funk_CS10_CS15 = Nothing

    Public Shared ReadOnly Property Schnittstelle_Seriell As Schnittstelle_Seriell
        Get

            ' Created on first access and then reused. Because the field is Shared, every driver
            ' instance gets the same serial object and therefore the same port.
            If _Schnittstelle_Seriell Is Nothing Then _Schnittstelle_Seriell = New Schnittstelle_Seriell

            Return _Schnittstelle_Seriell
        End Get
    End Property

    Public Shared ReadOnly Property Schnittstelle_Bluetooth As Schnittstelle_Bluetooth
        Get

            If _Schnittstelle_Bluetooth Is Nothing Then _Schnittstelle_Bluetooth = New Schnittstelle_Bluetooth

            Return _Schnittstelle_Bluetooth
        End Get
    End Property

    Public Shared ReadOnly Property Schnittstelle_TCP_IP As Schnittstelle_TCP_IP
        Get

            If _Schnittstelle_TCP_IP Is Nothing Then _Schnittstelle_TCP_IP = New Schnittstelle_TCP_IP

            Return _Schnittstelle_TCP_IP
        End Get
    End Property

    Public Shared ReadOnly Property Schnittstelle_Funk As Schnittstelle_Alrinor_Funk_CS10_CS15
        Get

            If _Schnittstelle_Funk Is Nothing Then _Schnittstelle_Funk = New Schnittstelle_Alrinor_Funk_CS10_CS15

            Return _Schnittstelle_Funk
        End Get
    End Property

    ' -------------------------------------------------------------------------------------------------
    ' Schnittstelle Öffnen / Flashbuffer
    ' -------------------------------------------------------------------------------------------------
    Public Function SchnittstellenManager_Öffnen(Optional Flushbuffer_falls_offen As Boolean = True) As Boolean

        ' Opens the link for the stored connection type, or confirms it is already open, and
        ' returns True when it can be used. The Finally block clears the status line on every
        ' path, including the early Returns. Any exception other than ThreadAbortException is
        ' logged and ends in False.
        Try

            ' The SDK-based driver manages its own connection, so it is handled apart from the
            ' four interface objects.
            If ist_Brimeto_TPSDK_Treiber Then

                ' The opened flag can outlive the SDK connection. If the SDK reports anything but
                ' Open, the connection is closed and the flag reset, so the block below opens it
                ' again.
                If Schnittstelle_wurde_geöffnet AndAlso DirectCast(Me, Brimeto_TPSDK_Tachymeter).Verbindungsstatus <> Brimeto.Brasatec.Connection.ConnectionState.Open Then
                    ' Prüfen noch aktiv ist, falls nicht die Option _Schnittstelle_TPSDK_wurde_geöffnet zurückstellen
                    DirectCast(Me, Brimeto_TPSDK_Tachymeter).TachymeterVerbindung_schließen()
                    Schnittstelle_wurde_geöffnet = False
                End If

                If Schnittstelle_wurde_geöffnet = False Then
                    ' Nur wenn noch keine Verbindung besteht...
                    Statusmeldung(eStatusmeldung.Schnittstelle_Öffnen)

                    Dim iTPSDKVerbindung As Brimeto.Brasatec.Connection.ConnectionType
                    Dim COM_Port As String = String.Empty

                    ' Translates the stored connection type into the SDK's connection type. Only
                    ' the serial type supplies a COM port; every other type passes the empty port
                    ' string.
                    Select Case Parameter.Verbindung.Verbindungsart
                        Case Parameter.Verbindung.eVerbindungsart.seriell
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.SerialPort
                            COM_Port = Parameter.Verbindung.COM_Port
                        Case Parameter.Verbindung.eVerbindungsart.USB
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.Usb
                        Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.Bluetooth
                        Case Parameter.Verbindung.eVerbindungsart.Funk
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.BrimetoRadio
                        Case Parameter.Verbindung.eVerbindungsart.TCP_IP
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.TCP_IP
                        Case Parameter.Verbindung.eVerbindungsart.WIFI
                            iTPSDKVerbindung = Brimeto.Brasatec.Connection.ConnectionType.WiFi
                    End Select

                    Dim TPS_SDK As Brimeto_TPSDK_Tachymeter = DirectCast(Me, Brimeto_TPSDK_Tachymeter)

                    ' Initialise first, then open. A failure in either step stores False as the
                    ' last status and leaves the flag unset, so the next call tries again.
                    If TPS_SDK.Tachymetertreiber_initialisieren(TPS_SDK.TPSDK_Treiber_DLL, iTPSDKVerbindung, COM_Port) Then

                        If TPS_SDK.TachymeterVerbindung_öffnen Then
                            Schnittstelle_wurde_geöffnet = True
                            _SchnittstellenManager_empfange_Daten_letzter_Status = True
                            Return True
                        Else
                            _SchnittstellenManager_empfange_Daten_letzter_Status = False
                            Return False
                        End If
                    Else
                        _SchnittstellenManager_empfange_Daten_letzter_Status = False
                        Return False
                    End If

                Else
                    ' Already open and still reported Open, so nothing is done.
                    ' Flushbuffer_falls_offen has no effect in this branch.
                    Return True
                End If

            Else

                ' Without the SDK, the stored connection type picks the interface object. Types
                ' with no case here, such as USB or WIFI, drop through to the final Return False.
                Select Case Parameter.Verbindung.Verbindungsart

                    Case Parameter.Verbindung.eVerbindungsart.seriell

                        If Schnittstelle_wurde_geöffnet = False Then
                            Statusmeldung(eStatusmeldung.Schnittstelle_Öffnen)

                            ' Passes the serial settings held in the protected fields, so a
                            ' driver's own Baudrate and framing take effect only at this moment.
                            If Schnittstelle_Seriell.Öffnen(Parameter.Verbindung.COM_Port, Baudrate, Parität, Datenbits, Stopbits, Handshake, True) Then
                                Schnittstelle_wurde_geöffnet = True
                                _SchnittstellenManager_empfange_Daten_letzter_Status = True
                                Return True
                            Else
                                _SchnittstellenManager_empfange_Daten_letzter_Status = False
                                Return False
                            End If

                        Else
                            ' An open port is flushed by default, so leftover bytes from an
                            ' earlier exchange are not read as the next answer. Callers pass False
                            ' to keep the buffer.
                            If Flushbuffer_falls_offen Then Schnittstelle_Seriell.FlushBuffer()
                            Return True

                        End If

                    Case Parameter.Verbindung.eVerbindungsart.Bluetooth

                        ' Bluetooth also reopens when the port reports closed while the flag is
                        ' still set. That happens after a failed receive closes the Bluetooth port
                        ' directly without resetting the flag.
                        If Schnittstelle_wurde_geöffnet = False OrElse Schnittstelle_Bluetooth.Schnittstelle_Geöffnet = False Then

                            Statusmeldung(eStatusmeldung.Schnittstelle_Öffnen)

                            ' The stored device address is converted to ULong and wrapped in an
                            ' InTheHand BluetoothAddress, which is passed together with the stored
                            ' device name.
                            If Schnittstelle_Bluetooth.Öffnen(New BluetoothAddress(CType(Parameter.Verbindung.Bluetooth_DeviceAddress, ULong)), Parameter.Verbindung.Bluetooth_DeviceName) Then
                                Schnittstelle_wurde_geöffnet = True
                                _SchnittstellenManager_empfange_Daten_letzter_Status = True
                                Return True
                            Else
                                _SchnittstellenManager_empfange_Daten_letzter_Status = False
                                Return False
                            End If
                        Else
                            ' An open Bluetooth link is not flushed, whatever
                            ' Flushbuffer_falls_offen says.
                            Return True
                        End If


                    Case Parameter.Verbindung.eVerbindungsart.TCP_IP

                        ' For TCP/IP the flag alone decides whether the stored address and port
                        ' are opened again.
                        If Schnittstelle_wurde_geöffnet = False Then

                            Statusmeldung(eStatusmeldung.Schnittstelle_Öffnen)

                            ' Opens with the host and port of the stored connection settings.
                            If Schnittstelle_TCP_IP.Öffnen(Parameter.Verbindung.TCP_IP_Adresse, Parameter.Verbindung.TCP_IP_Port) Then

                                Schnittstelle_wurde_geöffnet = True
                                _SchnittstellenManager_empfange_Daten_letzter_Status = True
                                Return True
                            Else
                                _SchnittstellenManager_empfange_Daten_letzter_Status = False
                                Return False
                            End If

                        Else
                            If Flushbuffer_falls_offen Then Schnittstelle_TCP_IP.FlushBuffer()
                            Return True

                        End If

                    Case Parameter.Verbindung.eVerbindungsart.Funk

                        If Schnittstelle_wurde_geöffnet = False Then

                            Statusmeldung(eStatusmeldung.Schnittstelle_Öffnen)

                            ' An empty link number skips the open call and gives False. A
                            ' non-numeric one makes CInt throw, which the Catch logs before False
                            ' is returned. The port name COM2 and the remote transceiver mode are
                            ' fixed here.
                            If String.IsNullOrEmpty(Parameter.Verbindung.Funk_Linknummer) = False AndAlso Schnittstelle_Funk.Öffnen(CInt(Parameter.Verbindung.Funk_Linknummer), "COM2", Schnittstelle_Alrinor_Funk_CS10_CS15.NativeMethods.RadioTransceiverModeT.RADIO2450_REMOTE) Then
                                Schnittstelle_wurde_geöffnet = True
                                _SchnittstellenManager_empfange_Daten_letzter_Status = True
                                Return True
                            Else
                                _SchnittstellenManager_empfange_Daten_letzter_Status = False
                                Return False
                            End If

                        Else
                            If Flushbuffer_falls_offen Then Schnittstelle_Funk.FlushBuffer()
                            Return True

                        End If

                End Select

            End If

        Catch ex As Exception
            ' ThreadAbortException is not logged, so aborting a worker thread during an open
            ' leaves no error entry.
            If TypeOf ex Is Threading.ThreadAbortException = False Then Fehler_Log_Datei_schreiben(ex, "Fehler beim Öffnen / Prüfen der Verbindung!", False)
        Finally
            Statusmeldung(eStatusmeldung.leer)

        End Try

        ' Reached for connection types that have no case, and after a caught exception.
        Return False

    End Function

    ' -------------------------------------------------------------------------------------------------
    ' Schnittstelle schließen
    ' -------------------------------------------------------------------------------------------------
    Public Sub SchnittstellenManager_schließen()

        ' Closes the SDK connection, or the interface object for the current connection type.
        ' Errors other than ThreadAbortException are logged and not passed on.
        Try
            If ist_Brimeto_TPSDK_Treiber Then
                DirectCast(Me, Brimeto_TPSDK_Tachymeter).TachymeterVerbindung_schließen()
            Else
                Select Case Parameter.Verbindung.Verbindungsart
                    Case Parameter.Verbindung.eVerbindungsart.seriell
                        Schnittstelle_Seriell.Schließen()
                    Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                        Schnittstelle_Bluetooth.Schließen()
                    Case Parameter.Verbindung.eVerbindungsart.TCP_IP
                        Schnittstelle_TCP_IP.Schließen()
                    Case Parameter.Verbindung.eVerbindungsart.Funk
                        Schnittstelle_Funk.Schließen()
                End Select
            End If

        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException = False Then Fehler_Log_Datei_schreiben(ex, "Fehler beim Schließen / Zurücksetzen der Verbindung!", False)

        End Try

        ' Reset after the Try, so the flag is cleared even when closing threw, and the next open
        ' starts from scratch.
        Schnittstelle_wurde_geöffnet = False

    End Sub

    ' -------------------------------------------------------------------------------------------------
    ' Schnittstelle ist verbunden
    ' -------------------------------------------------------------------------------------------------
    Private Function Schnittstellenmanager_ist_verbunden() As Boolean

        ' Answers False until this instance has opened the link. With the flag set, serial and
        ' Bluetooth query their port, while TCP/IP and radio count as connected without any check.
        Try

            If Schnittstelle_wurde_geöffnet = True Then

                If ist_Brimeto_TPSDK_Treiber Then
                    Return DirectCast(Me, Brimeto_TPSDK_Tachymeter).ist_verbunden

                Else
                    Select Case Parameter.Verbindung.Verbindungsart
                        Case Parameter.Verbindung.eVerbindungsart.seriell
                            Return Schnittstelle_Seriell.Offen
                        Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                            Return Schnittstelle_Bluetooth.ist_verbunden
                        Case Parameter.Verbindung.eVerbindungsart.TCP_IP
                            Return True
                        Case Parameter.Verbindung.eVerbindungsart.Funk
                            Return True
                    End Select
                End If
            End If


        Catch ex As Exception
            ' An exception leads to False; with a debugger attached, execution first stops here.
            If Debugger.IsAttached Then Debugger.Break()

        End Try

        Return False

    End Function

    Public Function SchnittstellenManager_Verbindung_wurde_initialisiert() As Boolean
        ' Reports only the opened flag and does not test the link the way ist_verbunden does.
        Return Schnittstelle_wurde_geöffnet
    End Function

    ' -------------------------------------------------------------------------------------------------
    ' Daten an Tachymeter senden
    ' -------------------------------------------------------------------------------------------------
    Public Function SchnittstellenManager_sende_Daten(Daten() As Byte, Optional Timeout As Integer = 5000) As Boolean
        ' Converts the bytes to text with Funktionen.ByteArrayToString and calls the text
        ' overload, so logging and routing are the same for both forms.
        Return SchnittstellenManager_sende_Daten(Funktionen.ByteArrayToString(Daten), Timeout)
    End Function

    Public Function SchnittstellenManager_sende_Daten(Daten As String, Optional Timeout As Integer = 5000) As Boolean

        Try

            ' Logged before sending, so the log shows the attempt even when it fails.
            Logdatei_Ausgabe("sende '" & Daten & "'")

            Select Case Parameter.Verbindung.Verbindungsart
                Case Parameter.Verbindung.eVerbindungsart.seriell
                    ' Serial and TCP/IP send directly without trying to reopen. A failed send
                    ' leaves the port as it is and only returns False.
                    Return Schnittstelle_Seriell.Sende_Daten(Daten, Timeout)

                Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                    ' Bluetooth and radio make sure the link is open before each send, without
                    ' flushing. A failed send closes it through the manager, so the next call
                    ' reopens it.
                    SchnittstellenManager_Öffnen(False)
                    If Schnittstelle_Bluetooth.Sende_Daten(Daten, Timeout) Then
                        Return True
                    Else
                        SchnittstellenManager_schließen()
                        Return False
                    End If

                Case Parameter.Verbindung.eVerbindungsart.TCP_IP
                    Return Schnittstelle_TCP_IP.Sende_Daten(Daten, Timeout)

                Case Parameter.Verbindung.eVerbindungsart.Funk
                    SchnittstellenManager_Öffnen(False)
                    If Schnittstelle_Funk.Sende_Daten(Daten, Timeout) Then
                        Return True
                    Else
                        SchnittstellenManager_schließen()
                        Return False
                    End If
            End Select

        Catch ex As Exception
            ' Any exception closes the connection first. Every exception except
            ' ThreadAbortException is then passed on to the caller.
            SchnittstellenManager_schließen()
            If Not TypeOf ex Is Threading.ThreadAbortException Then Throw

        End Try

        Return False

    End Function

    Public ReadOnly Property SchnittstellenManager_empfange_Daten_letzter_Status As Boolean
        Get
            ' Reflects the last open or receive outcome. A send never changes it.
            Return _SchnittstellenManager_empfange_Daten_letzter_Status
        End Get
    End Property

    ' ***************************************************************************************************
    ' Daten vom Tachymeter empfangen
    ' ***************************************************************************************************
    Public Function SchnittstellenManager_empfange_Daten(ByRef Daten() As Byte, Optional Endzeichen As Integer = -1, Optional Timeout As Integer = -1) As Boolean

        Dim txt As String = String.Empty

        Try

            ' Assigns the function result by name, then converts the received text back to bytes
            ' with Funktionen.StringToByteArray. The conversion runs whether or not the receive
            ' succeeded.
            SchnittstellenManager_empfange_Daten = SchnittstellenManager_empfange_Daten(txt, Endzeichen, Timeout)

            Daten = Funktionen.StringToByteArray(txt)

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Protected, so only drivers decide whether a failed Bluetooth or radio read keeps the link
    ''' open.
    ''' </summary>
    Protected Property SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen As Boolean
        Get
            Return _SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen
        End Get
        Set(value As Boolean)
            _SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen = value
        End Set
    End Property

    Public Function SchnittstellenManager_empfange_Daten(ByRef Daten As String, Optional Endzeichen As Integer = -1, Optional Timeout As Integer = -1) As Boolean

        Try
            ' Endzeichen and Timeout default to -1 and are handed unchanged to the interface
            ' object. Every branch stores its result in the last-status field before returning.
            Select Case Parameter.Verbindung.Verbindungsart
                Case Parameter.Verbindung.eVerbindungsart.seriell
                    _SchnittstellenManager_empfange_Daten_letzter_Status = Schnittstelle_Seriell.Empfange_Daten(Daten, Endzeichen, Timeout, True)
                    ' Serial and TCP/IP log whatever text came back, even after a failed receive,
                    ' and neither closes its port on failure.
                    Logdatei_Ausgabe("empfange '" & Daten & "'")
                    Return _SchnittstellenManager_empfange_Daten_letzter_Status

                Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                    ' Before reading, Bluetooth reopens the link if needed, without flushing.
                    SchnittstellenManager_Öffnen(False)
                    If Schnittstelle_Bluetooth.Empfange_Daten(Daten, Endzeichen, Timeout) Then
                        Logdatei_Ausgabe("empfange '" & Daten & "'")
                        _SchnittstellenManager_empfange_Daten_letzter_Status = True
                        Return True
                    Else
                        Logdatei_Ausgabe("FEHLER beim Empfangen!")
                        ' Unless a driver asked to keep the link open, a failed Bluetooth receive
                        ' closes only the Bluetooth port and sets the last status to False. When
                        ' the link is kept open, the last status keeps its earlier value. The
                        ' opened flag is not reset here.
                        If _SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen = False Then
                            Schnittstelle_Bluetooth.Schließen()
                            _SchnittstellenManager_empfange_Daten_letzter_Status = False
                        End If
                        Return False
                    End If

                Case Parameter.Verbindung.eVerbindungsart.TCP_IP
                    _SchnittstellenManager_empfange_Daten_letzter_Status = Schnittstelle_TCP_IP.Empfange_Daten(Daten, Endzeichen, Timeout)
                    Logdatei_Ausgabe("empfange '" & Daten & "'")
                    Return _SchnittstellenManager_empfange_Daten_letzter_Status

                Case Parameter.Verbindung.eVerbindungsart.Funk
                    SchnittstellenManager_Öffnen(False)
                    If Schnittstelle_Funk.Empfange_Daten(Daten, Endzeichen, Timeout) Then
                        Logdatei_Ausgabe("empfange '" & Daten & "'")
                        _SchnittstellenManager_empfange_Daten_letzter_Status = True
                        Return True
                    Else
                        Logdatei_Ausgabe("FEHLER beim Empfangen!")
                        ' For radio, a failure closes through SchnittstellenManager_schließen,
                        ' which also resets the opened flag. The last status becomes False whether
                        ' or not the link stays open.
                        If _SchnittstellenManager_Schnittstelle_bei_Empfangsfehler_geöffnet_lassen = False Then
                            SchnittstellenManager_schließen()
                        End If
                        _SchnittstellenManager_empfange_Daten_letzter_Status = False
                        Return False
                    End If
            End Select

        Catch ex As Exception
            ' Same handling as for sending: close, then pass on any exception other than
            ' ThreadAbortException.
            SchnittstellenManager_schließen()
            If Not TypeOf ex Is Threading.ThreadAbortException Then Throw

        End Try

        Return False

    End Function

    Public Shared Function Verbindungsart() As Parameter.Verbindung.eVerbindungsart
        ' Shared shortcut to the stored connection type. The routing in this class reads that
        ' setting again on each call, so changing it redirects the next open, send or receive.
        Return Parameter.Verbindung.Verbindungsart
    End Function

    Public Function Verbindungsart_unterstützt_GEOCOM_Binary_FTR() As Boolean

        ' Only Bluetooth returns True; serial, TCP/IP, radio and every other type give False.
        Select Case Verbindungsart()
            Case Parameter.Verbindung.eVerbindungsart.Bluetooth
                Return True
            Case Else
                Return False
        End Select

    End Function

#End Region

    Public Shared Function getTachymetername(Tachymetertyp As eTachymetertypen) As String

        ' Maps each enum value to a display name. getTachymetertreiber matches on exactly these
        ' strings, so changing a text here changes which name selects the driver. A value outside
        ' the enum gives the empty string.
        Select Case Tachymetertyp
            Case eTachymetertypen.manuelle_Eingabe
                Return "manuelle Eingabe"
            Case eTachymetertypen.Geodimeter
                Return "Geodimeter AUS"
            Case eTachymetertypen.GeoMax_Zoom_30_35
                Return "GEOMAX ZOOM 30/35"
            Case eTachymetertypen.Alrinor_TC1x00
                Return "Alrinor TC1x00"
            Case eTachymetertypen.Alrinor_TCx00_1x10
                Return "Alrinor TCx00/1x10"
            Case eTachymetertypen.Alrinor_TDI
                Return "Alrinor T/DI"
            Case eTachymetertypen.Alrinor_TPS_1100_Serie
                Return "Alrinor TPS1100 Serie"
            Case eTachymetertypen.Alrinor_TPS_1200_Serie
                Return "Alrinor TPS1200/TS Serie"
            Case eTachymetertypen.Alrinor_TPS_TS_extFunk
                Return "Alrinor TPS/TS+ext. Funk"
            Case eTachymetertypen.Alrinor_TPS_TS_RadioHandle
                Return "Alrinor TPS/TS+RadioHandle"
            Case eTachymetertypen.Alrinor_TPS_TS_RadioHandle_Schräg
                Return "Alrinor TPS/TS + RH + AP20 (schräg)"
            Case eTachymetertypen.Alrinor_TS_onboard
                Return "Alrinor TS onboard"
            Case eTachymetertypen.Nikon_DTM_A_Serie
                Return "Nikon DTM/A Serie"
            Case eTachymetertypen.Dortator_Set_AB
                Return "Dortator SET A/B"
            Case eTachymetertypen.Dortator_Set_C
                Return "Dortator SET C"
            Case eTachymetertypen.Dortator_Set_F
                Return "Dortator SET F"
            Case eTachymetertypen.Dortator_DX_IX_SRX
                Return "Dortator DX / IX / SRX"
            Case eTachymetertypen.Dortator_IX_Robotik
                Return "Dortator IX Robotik"
            Case eTachymetertypen.Dortator_IX_Robotik_mit_RC
                Return "Dortator IX Robotik m. RC"
            Case eTachymetertypen.Stonex_R9
                Return "Stonex R9"
            Case eTachymetertypen.TOPCON_CTS
                Return "TOPCON CTS"
            Case eTachymetertypen.TOPCON_GTS
                Return "TOPCON GTS"
            Case eTachymetertypen.TOPCON_GTS_3B
                Return "TOPCON GTS-3B"
            Case eTachymetertypen.TOPCON_GPT9000
                Return "TOPCON GPT9000"
            Case eTachymetertypen.TOPCON_GPT9000_mit_RC
                Return "TOPCON GPT m. RC-2"
            Case eTachymetertypen.TOPCON_PS
                Return "TOPCON GPT/PS m. RC"
            Case eTachymetertypen.BRIMETO_Focus30
                Return "BRIMETO Focus 30"
            Case eTachymetertypen.BRIMETO_M3
                Return "BRIMETO M3"
            Case eTachymetertypen.BRIMETO_Mock
                Return "BRIMETO Test"
            Case eTachymetertypen.BRIMETO_SSeries
                Return "BRIMETO S-Serie"
            Case eTachymetertypen.BRIMETO_SSeries_mit_Video
                Return "BRIMETO S-Serie m. Video"
            Case eTachymetertypen.BRIMETO_SXSeries
                Return "BRIMETO SX-Serie"
            Case eTachymetertypen.Zeiss_CS_Serie
                Return "Zeiss C/S-Serie"
            Case eTachymetertypen.Zeiss_ELTA
                Return "Zeiss ELTA"
            Case eTachymetertypen.Zeiss_RecELTA
                Return "Zeiss RecELTA 14/15"
            Case eTachymetertypen.Alrinor_TPS_1000
                Return "Alrinor TPS1000"
            Case eTachymetertypen.Alrinor_TS_1100_2
                Return "Alrinor TS1100 (2)"
            Case eTachymetertypen.Alrinor_TPS_1200_Byte_Ordering
                Return "Alrinor TPS1200 Byte Ordering"
            Case eTachymetertypen.Alrinor_Nova_TS09
                Return "Alrinor Nova TS09"
            Case eTachymetertypen.Alrinor_Nova_TS50
                Return "Alrinor Nova TS50"
            Case eTachymetertypen.Alrinor_Nova_TS60Plus
                Return "Alrinor Nova TS60 Plus"
            Case eTachymetertypen.Atlh8ge
                Return "Atlh8ge"
            Case eTachymetertypen.Brimeto_APX
                Return "BRIMETO APX"
            Case eTachymetertypen.Brimeto_R10
                Return "BRIMETO R10"
            Case eTachymetertypen.Brimeto_R10__Statuslogic_
                Return "BRIMETO R10 (Statuslogic)"
            Case eTachymetertypen.Brimeto_R12
                Return "BRIMETO R12"
            Case eTachymetertypen.Brimeto_S6__Trinity_GNSS_
                Return "BRIMETO S6 (Trinity GNSS)"
            Case eTachymetertypen.Brimeto_S6__Trinity_GNSS___T
                Return "BRIMETO S6 (Trinity GNSS) T"
            Case eTachymetertypen.Brimeto_S9_GNSS_
                Return "BRIMETO S9 (GNSS)"
            Case eTachymetertypen.Topcon_IS_Serie
                Return "TOPCON IS-Serie"
            Case Else
                Return String.Empty
        End Select

    End Function

    Public Shared Function getTachymetertreiber(Tachymetertyp As eTachymetertypen) As Tachymeter_Basis
        ' Goes through the display name, so the type path and the name path reach the same driver.
        Return getTachymetertreiber(getTachymetername(Tachymetertyp))
    End Function

    Public Shared Function getTachymetertreiber(Tachymetername As String) As Tachymeter_Basis

        ' Each case compares the name with a text from getTachymetername. The texts are all
        ' different, so each name reaches one case. manuelle_Eingabe has no case, so it returns
        ' Nothing, as an unknown or empty name does.
        Select Case Tachymetername
            Case getTachymetername(eTachymetertypen.Geodimeter)
                ' The direct cases return a new instance of the driver class and leave its type to
                ' that class.
                Return New Geodimeter

            Case getTachymetername(eTachymetertypen.GeoMax_Zoom_30_35)
                Return New GeoMax_Zoom_30_35

            Case getTachymetername(eTachymetertypen.Alrinor_TC1x00)
                Return New Alrinor_TC1x00

            Case getTachymetername(eTachymetertypen.Alrinor_TCx00_1x10)
                Return New Alrinor_TCx00_1x10

            Case getTachymetername(eTachymetertypen.Alrinor_TDI)
                Return New Alrinor_TDI

            Case getTachymetername(eTachymetertypen.Alrinor_TPS_1100_Serie)
                Return New Alrinor_TPS_1100

            Case getTachymetername(eTachymetertypen.Alrinor_TPS_1200_Serie)
                Return New Alrinor_TPS_1200

            Case getTachymetername(eTachymetertypen.Alrinor_TPS_TS_extFunk)
                Return New Alrinor_TPS_TS_extFunk

            Case getTachymetername(eTachymetertypen.Alrinor_TPS_TS_RadioHandle)
                Return New Alrinor_TPS_TS_RadioHandle

            Case getTachymetername(eTachymetertypen.Alrinor_TPS_TS_RadioHandle_Schräg)
                Return New Alrinor_TPS_TS_RadioHandle_Schrägmessung

            Case getTachymetername(eTachymetertypen.Alrinor_TS_onboard)
                Return New Alrinor_TS_onboard

            Case getTachymetername(eTachymetertypen.Nikon_DTM_A_Serie)
                Return New Nikon_DTM_A

            Case getTachymetername(eTachymetertypen.Dortator_Set_AB)
                Return New Dortator_Set_AB

            Case getTachymetername(eTachymetertypen.Dortator_Set_C)
                Return New Dortator_Set_C

            Case getTachymetername(eTachymetertypen.Dortator_Set_F)
                Return New Dortator_Set_F

            Case getTachymetername(eTachymetertypen.Dortator_DX_IX_SRX)
                Return New Dortator_DX

            Case getTachymetername(eTachymetertypen.Dortator_IX_Robotik)
                Return New Dortator_IX_Robotik

            Case getTachymetername(eTachymetertypen.Dortator_IX_Robotik_mit_RC)
                Return New Dortator_IX_Robotik_mit_RC

            Case getTachymetername(eTachymetertypen.Stonex_R9)
                Return New Stonex_R9

            Case getTachymetername(eTachymetertypen.TOPCON_CTS)
                Return New TOPCON_CTS

            Case getTachymetername(eTachymetertypen.TOPCON_GTS)
                Return New TOPCON_GTS

            Case getTachymetername(eTachymetertypen.TOPCON_GTS_3B)
                Return New TOPCON_GTS_3B

            Case getTachymetername(eTachymetertypen.TOPCON_GPT9000)
                Return New TOPCON_GPT9000

            Case getTachymetername(eTachymetertypen.TOPCON_GPT9000_mit_RC)
                Return New Topcon_GPT9000_mit_RC

            Case getTachymetername(eTachymetertypen.TOPCON_PS)
                Return New TOPCON_PS

            Case getTachymetername(eTachymetertypen.BRIMETO_Focus30)
                Return New Brimeto_Focus30

            Case getTachymetername(eTachymetertypen.BRIMETO_M3)
                Return New Brimeto_M3

            Case getTachymetername(eTachymetertypen.BRIMETO_Mock)
                Return New Brimeto_MOCK

            Case getTachymetername(eTachymetertypen.BRIMETO_SSeries)
                Return New Brimeto_SSeries

            Case getTachymetername(eTachymetertypen.BRIMETO_SSeries_mit_Video)
                Return New Brimeto_SSeries_mit_Video

            Case getTachymetername(eTachymetertypen.BRIMETO_SXSeries)
                Return New Brimeto_SXSeries

            Case getTachymetername(eTachymetertypen.Zeiss_CS_Serie)
                Return New Zeiss_CS

            Case getTachymetername(eTachymetertypen.Zeiss_ELTA)
                Return New Zeiss_ELTA

            Case getTachymetername(eTachymetertypen.Zeiss_RecELTA)
                Return New Zeiss_RecELTA

            ' Instruments that work like a sibling driver: that driver, typed as the instrument.
            Case getTachymetername(eTachymetertypen.Alrinor_TPS_1000), getTachymetername(eTachymetertypen.Alrinor_TS_1100_2),
                 getTachymetername(eTachymetertypen.Alrinor_TPS_1200_Byte_Ordering), getTachymetername(eTachymetertypen.Alrinor_Nova_TS09),
                 getTachymetername(eTachymetertypen.Alrinor_Nova_TS50), getTachymetername(eTachymetertypen.Alrinor_Nova_TS60Plus)
                ' These instruments reuse an existing driver class. mit_Tachymetertyp then records
                ' the requested instrument type in it, so Tachymetername reports the instrument
                ' that was chosen and not the driver's own.
                Return mit_Tachymetertyp(New Alrinor_TPS_TS_RadioHandle, Tachymetername)

            Case getTachymetername(eTachymetertypen.Brimeto_APX), getTachymetername(eTachymetertypen.Brimeto_R10),
                 getTachymetername(eTachymetertypen.Brimeto_R10__Statuslogic_), getTachymetername(eTachymetertypen.Brimeto_R12),
                 getTachymetername(eTachymetertypen.Brimeto_S6__Trinity_GNSS_), getTachymetername(eTachymetertypen.Brimeto_S6__Trinity_GNSS___T),
                 getTachymetername(eTachymetertypen.Brimeto_S9_GNSS_)
                Return mit_Tachymetertyp(New Brimeto_SSeries, Tachymetername)

            Case getTachymetername(eTachymetertypen.Topcon_IS_Serie)
                Return mit_Tachymetertyp(New TOPCON_PS, Tachymetername)

            Case Else
                ' An unmatched name yields no driver, so callers receive Nothing.
                Return Nothing
        End Select

    End Function

    Private Shared Function mit_Tachymetertyp(Treiber As Tachymeter_Basis, Tachymetername As String) As Tachymeter_Basis
        ' Scans all enum values for the one whose display name equals the requested name and
        ' writes it into the driver's protected type field. Because the names are distinct, at
        ' most one value matches. For example, the name of Topcon_IS_Serie builds a TOPCON_PS
        ' driver whose Tachymetertyp becomes Topcon_IS_Serie.
        For Each Typ As eTachymetertypen In [Enum].GetValues(GetType(eTachymetertypen))
            If getTachymetername(Typ) = Tachymetername Then Treiber._Tachymetertyp = Typ
        Next
        Return Treiber
    End Function

    Public ReadOnly Property Tachymetername As String
        Get
            ' Reads the name through the type, so a driver built by mit_Tachymetertyp reports the
            ' requested instrument's name. The default type gives "manuelle Eingabe".
            Return Tachymeter_Basis.getTachymetername(Tachymetertyp)
        End Get
    End Property

    Public ReadOnly Property Tachymetertyp As eTachymetertypen
        Get
            Return _Tachymetertyp
        End Get
    End Property

    ''' <summary>
    ''' Checked first when opening, closing and testing the connection; when True, those calls go to
    ''' the SDK driver's own connection methods instead of the interface objects.
    ''' </summary>
    Public ReadOnly Property ist_Brimeto_TPSDK_Treiber As Boolean
        Get
            ' Also True for every class derived from Brimeto_TPSDK_Tachymeter.
            Return TypeOf Me Is Brimeto_TPSDK_Tachymeter
        End Get
    End Property

#End Region

End Class
