' Drives a family of GNSS antennas that use a query/set protocol ($PLEIQ and $PLEIS commands
' answered by $PLEIR replies), together with the NMEA stream the receiver sends. Commands go
' through Schreibe_mit_Rückgabe, which adds the checksum, discards buffered input, writes the
' command and waits for the matching reply. A background reader started by AutoReceive keeps
' adding raw input to a buffer and feeds it to GetNmeaString until the buffer stops changing.
' GetNmeaString places standard sentences in the shared list _NmeaLines and parses $PLEIR,POS into
' quality and tilt fields. Hole_NMEA_Daten empties that list under the same lock. Connecting opens
' the interface and then calls the subclass's VerbindungAufbauen. Both connecting and
' disconnecting reset the cached point-occupation mode.
Option Strict On
Option Explicit On

Imports System.Threading
Imports NorbeTia.Basis

Public MustInherit Class GNSS_Alrinor_OWIBasis
    Inherits GNSS_Antenne_Basis

#Region " Globale Variablen "
    ''' <summary>
    ''' Reply wait in milliseconds, used by the battery query.
    ''' </summary>
    Protected Timeout As Integer = 45000

    ''' <summary>
    ''' Uhrzeit, an der der Akkustatus zuletzt geprüft wurde.
    ''' </summary>
    Private _Akkuabfrage_Prüfuhrzeit As Date = Date.MinValue

    ''' <summary>
    ''' Akkustatus 1; WERTEBEREICH: 0..1
    ''' </summary>
    Private _AkkuStatus1 As Single
    ''' <summary>
    ''' Akkustatus 2; WERTEBEREICH: 0..1
    ''' </summary>
    Private _AkkuStatus2 As Single

    ''' <summary>
    ''' ist TRUE, solange der Verbindungstest läuft
    ''' </summary>
    <CLSCompliant(False)>
    Protected _Verbindungstest_läuft As Boolean = False

    ''' <summary>
    ''' Read by Echtzeitkorrekturen_verbunden, which combines it with Antenne_verbunden so that a
    ''' True flag is not reported once the antenna interface is down.
    ''' </summary>
    <CLSCompliant(False)>
    Protected _Echtzeitkorrekturen_verbunden As Boolean = False

    ''' <summary>
    ''' Multiplier applied to the bubble angles after the radian-to-degree conversion and the 0.9
    ''' scale, so a tilt of 1 degree is shown as 2.7.
    ''' </summary>
    Private _Libelle_Faktor As Double = 3.0

    ''' <summary>
    ''' Written by the POS parser on the reader thread and read by Hole_NMEA_Daten when it turns
    ''' queued lines into GGQ output.
    ''' </summary>
    <CLSCompliant(False)>
    Protected _Koordinatenqualität_2D As Double = 0.0

    ''' <summary>
    ''' Stop flag for the reader loop. AutoReceive sets it, and the loop clears it itself after any
    ''' exception other than a thread abort.
    ''' </summary>
    Protected lesen As Boolean = True
    ''' <summary>
    ''' Marks the current reader thread. Because the loop exits when it is no longer this thread,
    ''' starting a new reader retires the old one even while lesen stays True.
    ''' </summary>
    Private _LeseThread As Thread
    ''' <summary>
    ''' Port identifier inserted into every NMEA start/stop command and into the POS query in
    ''' Position_prüfen.
    ''' </summary>
    Private _StartStop_NMEA_Port As String = "0"
    ''' <summary>
    ''' Reply wait in milliseconds for each start/stop command.
    ''' </summary>
    Private _Timeout_StartStop_NMEA As Integer = 5000

    ''' <summary>
    ''' Last point-occupation mode the receiver accepted. It starts as Quit, so a Quit request is
    ''' answered True without sending anything until Begin has been accepted.
    ''' </summary>
    Private _letzter_PointOccupationMode As ePointOccupation = ePointOccupation.Quit

#End Region

#Region " Konstruktor "

    ''' <summary>
    ''' Protected, so only subclasses can create instances.
    ''' </summary>
    Protected Sub New()

    End Sub

#End Region

    ''' <summary>
    ''' Maps the configured correction format to the two protocol code strings and returns them
    ''' through the ByRef arguments. For any other enum value both arguments keep whatever the
    ''' caller passed in.
    ''' </summary>
    Public Sub Korrektursignal_String_aus_Einstellungen(ByRef Signal As String, ByRef RTCM_Version As String)
        Select Case Einstellungen.KorrekturSignal
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR
                Signal = "9"
                RTCM_Version = "0"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus
                Signal = "12"
                RTCM_Version = "0"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3
                Signal = "11"
                RTCM_Version = "3"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                ' RTCM 3.x version bzw. 3.1 definiert
                Signal = "13"
                RTCM_Version = "4"
        End Select
    End Sub

    ''' <summary>
    ''' The special setting is trimmed and upper-cased first, so " vrs " matches "VRS". If it
    ''' matches nothing, the mount-point prefix decides, and that check is case-sensitive: "FKP_GPS"
    ''' gives "2", while "fkp_gps" or no mount point falls through to the default "1".
    ''' </summary>
    Protected Function RefNetworkTyp() As String
        Dim CurrentRefNetwork As String = ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.GNSS_RefNetworkType).Trim.ToUpper
        Select Case CurrentRefNetwork
            Case "VRS"
                Return "1"
            Case "FKP"
                Return "2"
            Case "MAC"
                Return "6"
            Case Else
                If Not Einstellungen.NtripMountPoint Is Nothing Then
                    If Einstellungen.NtripMountPoint.StartsWith("VRS") Then
                        Return "1"
                    ElseIf Einstellungen.NtripMountPoint.StartsWith("FKP") Then
                        Return "2"
                    ElseIf Einstellungen.NtripMountPoint.StartsWith("MAC") Then
                        Return "6"
                    End If
                End If
                Return "1"
        End Select
    End Function

#Region "NMEAStrings"

    ''' <summary>
    ''' These capability flags are constant True for every antenna derived from this class.
    ''' </summary>
    Public Overrides ReadOnly Property KANN_GSV() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' ALRINOR-Antennen senden immer eine kommaseparierte GSA Message
    ''' </summary>
    Public Overrides ReadOnly Property KANN_GSA() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Alrinor-Antennen senden ein erweitertes GGA
    ''' </summary>
    Public Overrides ReadOnly Property KANN_GGA() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GGQ() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Answered True because Verbindungstest is implemented for this family.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Verbindungstest() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset() As Double
        Get
            Return 0.0
        End Get
    End Property

#Region " Akkuabfrage "

    ''' <summary>
    ''' Stays Date.MinValue until Akkuabfrage parses its first well-formed reply. Replies that do
    ''' not parse leave it unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit() As Date
        Get
            Return _Akkuabfrage_Prüfuhrzeit
        End Get
    End Property

    ''' <summary>
    ''' Returns -1 when battery queries are unsupported. With two batteries it returns their mean,
    ''' so 0.8 and 0.4 give 0.6, and 0.8 with an empty second battery gives 0.4.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus() As Single
        Get
            If Unterstützt_Akkuabfrage Then
                If Akkuabfrage_2_Akkus_vorhanden Then
                    Dim ErgBatterie As Double = AkkuStatus1 + AkkuStatus2
                    If ErgBatterie > 0 Then
                        Return CSng(ErgBatterie / 2)
                    Else
                        Return 0
                    End If
                Else
                    Return AkkuStatus1
                End If
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' The clamp to 1 is written back into the field. No lower bound is applied.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus1() As Single
        Get
            If (_AkkuStatus1 > 1) Then _AkkuStatus1 = 1
            Return _AkkuStatus1
        End Get
    End Property

    ''' <summary>
    ''' Reports 0 when no second battery is present, whatever value is stored.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus2() As Single
        Get
            If Akkuabfrage_2_Akkus_vorhanden Then
                If (_AkkuStatus2 > 1) Then _AkkuStatus2 = 1
                Return _AkkuStatus2
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sends the battery query and accepts only a reply that starts with $PLEIR,BAT and has exactly
    ''' 9 comma fields. Fields 3 and 4 are divided by 10, so "7" becomes 0.7 and "12" becomes 1.2;
    ''' the getters clamp the latter to 1. Any other reply keeps the previous values and timestamp.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional ByVal mit_Progressbar As Boolean = False)
        Dim Status As String = Schreibe_mit_Rückgabe("$PLEIQ,BAT,0,200", Timeout)
        If Status.StartsWith("$PLEIR,BAT") Then
            Dim Subs() As String = Status.Split(CChar(",")) 'Array(0) = "$PLEIR" ...
            ' The exact field count guards the reads of fields 3 and 4 and rejects replies with a
            ' different layout.
            If Subs.Length = 9 Then
                Dim Antw As String = Subs(3).Trim
                ' "-1" and non-numeric text both store 0 instead of a fraction.
                If IsNumeric(Antw) AndAlso (Antw <> "-1") Then
                    _AkkuStatus1 = CSng(CInt(Antw) / 10)
                Else
                    _AkkuStatus1 = 0
                End If
                If Akkuabfrage_2_Akkus_vorhanden Then
                    Antw = Subs(4).Trim
                    If IsNumeric(Antw) AndAlso (Antw <> "-1") Then
                        _AkkuStatus2 = CSng(CInt(Antw) / 10)
                    Else
                        _AkkuStatus2 = 0
                    End If
                End If
                _Akkuabfrage_Prüfuhrzeit = Now
            End If
        End If
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' While the flag is set, Schreibe_mit_Rückgabe logs buffered MSG text and Position_prüfen
    ''' gives up instead of waiting. The test always starts from a disconnected antenna and clears
    ''' the log. It connects fully, disconnects again and, for NTRIP, asks for the mount-point list
    ''' while the antenna is disconnected. Exceptions are written to the error file, but the log is
    ''' still shown and the flag is cleared.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        _Verbindungstest_läuft = True

        If Antenne_verbunden Then
            Antenne_trennen(False)
        End If

        Log_Verbindung.Logeinträge.Clear()
        Log_Verbindung.Init_Verbindungstest()

        Try
            'Verbindung aufbauen
            Antenne_verbinden(False)
            If Antenne_verbunden Then
                Log_Verbindung.Log("Antennenverbindung OK", False)
                Antenne_trennen(False)
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.NTRIP Then
                    Log_Verbindung.Log("Abfrage der Mountpointliste...", False)
                    ' The internet part counts as working only when at least one mount point comes
                    ' back.
                    If Mountpointliste_ermitteln().Count > 0 Then
                        Log_Verbindung.Log("Internetverbindung OK", False)
                    Else
                        Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                    End If
                    ' Checked again so that the test always ends with the antenna disconnected.
                    If Antenne_verbunden Then
                        Antenne_trennen(False)
                    End If
                End If
            End If
        Catch ex As Exception
            Call NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim Verbindungstest!", False)
        End Try

        Log_Verbindung.Log_anzeigen()

        _Verbindungstest_läuft = False
    End Sub

#Region " Verbindungen "

    ''' <summary>
    ''' öffnet die Schnittstelle zur Antenne und versucht, eine Verbindung herzustellen
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional ByVal nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        ' The return value is the Antenne_verbunden property, not the local open result. If
        ' nur_Geräteverbindung_initialisieren is True, only the interface is opened and the
        ' correction link is not started.
        Log_Verbindung.Verbindung_Start()
        NorbeTia.Basis.Funktionen.Cursor_Waitcursor()
        Dim VerbindungOK As Boolean = Schnittstelle_öffnen()
        If VerbindungOK Then
            Log_Verbindung.Log("Antennenverbindung OK")
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If
        Log_Verbindung.Verbindung_Ende()
        If VerbindungOK Then
            ' Gives the freshly opened interface 250 ms before the correction setup sends its
            ' first commands.
            System.Threading.Thread.Sleep(250)
            If Not nur_Geräteverbindung_initialisieren Then
                Echtzeitkorrekturen_verbinden()
            End If
        End If
        NorbeTia.Basis.Funktionen.Cursor_Default()

        Return Antenne_verbunden
    End Function

    ''' <summary>
    ''' trennt die Verbindung mit der Antenne und schließt die Schnittstelle
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional ByVal nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()
        ' With True, only the reader thread is stopped and corrections are left untouched.
        ' Otherwise the correction connection is closed; that restarts the reader, so it is
        ' stopped afterwards. The interface is closed in both cases.
        If nur_Geräteverbindung_trennen Then
            AutoReceive(False)
        Else
            Echtzeitkorrekturen_trennen()
            AutoReceive(False)
        End If
        ' The interface is closed only after AutoReceive(False) has cleared the reader flag and
        ' waited 100 ms.
        Schnittstelle_schließen()
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Resetting the cache means that the next Begin request after a (re)connect is always sent to
    ''' the receiver.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        _letzter_PointOccupationMode = ePointOccupation.Quit
        VerbindungAufbauen(True, False)
    End Sub

    ''' <summary>
    ''' The Quit reset matches the state after disconnecting, so no Quit command is sent on a dead
    ''' link.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        _letzter_PointOccupationMode = ePointOccupation.Quit
        VerbindungAufbauen(False, True)
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden() As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden AndAlso Antenne_verbunden
        End Get
    End Property

    ''' <summary>
    ''' Implemented by each antenna type. It builds the correction link when Connect is True and
    ''' tears it down when Disconnect is True.
    ''' </summary>
    Protected MustOverride Sub VerbindungAufbauen(ByVal Connect As Boolean, ByVal Disconnect As Boolean, Optional ByVal Nur_RTK As Boolean = False)

    ''' <summary>
    ''' Takes at most one sentence per call, namely the text from the first '$' up to the next '$',
    ''' and returns the rest starting at that second '$'. The reader calls it until the result stops
    ''' changing. The last sentence in the buffer therefore waits until the next '$' arrives, and
    ''' text before the first '$' is dropped. Example: "$GPGSV,..*7A$GPGGA,..*5B$PL" queues the GSV,
    ''' then drops the GGA, then returns "$PL" unchanged.
    ''' </summary>
    Protected Function GetNmeaString(ByVal strNMEA As String) As String
        strNMEA = strNMEA.Replace(vbLf, "").Replace(vbCr, "")
        Dim Index_f_Start As Integer = strNMEA.IndexOf("$")
        If (Index_f_Start < 0) OrElse (Index_f_Start = strNMEA.Length - 2) Then Return strNMEA

        '... Matches holen ...
        Dim Index_Start1 As Integer = Index_f_Start
        Dim Index_Start2 As Integer = strNMEA.IndexOf("$", Index_Start1 + 1)
        If Index_Start2 < 0 Then Return strNMEA

        '... Stringteile auswerten  ...
        Dim TeilString As String = strNMEA.Substring(Index_Start1, Index_Start2 - Index_Start1).Trim
        ' A candidate is accepted only if '*' is the third character from the end, that is, a
        ' two-character checksum. A sentence such as "...*4" is consumed and discarded silently.
        If (TeilString.Length > 3) AndAlso TeilString.StartsWith("$") AndAlso (TeilString(TeilString.Length - 3) = "*") Then
            '... NMEA-String auswerten ...
            If Not TeilString.StartsWith("$PLEI") Then
                ' --- NMEA-String der Antenne ausserhalb der PLEI-Messages
                If Not TeilString.StartsWith("$GPGGA") AndAlso _
                Not TeilString.StartsWith("$GLGGA") AndAlso _
                Not TeilString.StartsWith("$GPGGQ") AndAlso _
                Not TeilString.StartsWith("$GLGGQ") Then
                    ' The lock is needed because this runs on the reader thread while
                    ' Hole_NMEA_Daten empties the list from the caller's thread.
                    SyncLock _NmeaLines
                        _NmeaLines.Add(TeilString)
                    End SyncLock
                End If
            ElseIf TeilString.StartsWith("$PLEIR,POS") Then
                ' --- PLEIR,POS bearbeiten
                Dim Schrägmessung_korrigiert As Boolean = False
                Dim Libelle_x_nach_oben As Double = Double.NaN
                Dim Libelle_y_nach_rechts As Double = Double.NaN
                Dim Schrägstellung_Betrag As Double = Double.NaN
                ' The 2D quality is updated from every well-formed POS sentence, whether or not
                ' tilt is supported.
                Funktionen.Alrinor_POS_berechne_Koordinatenqualität(TeilString, _Koordinatenqualität_2D, 0.0, True)

                If Unterstützt_Libelle Then
                    Dim Aufteilung() As String = TeilString.Split(CChar(","))
                    ' Tilt is parsed only when field 10 is "10", the value Start_NMEA puts in its
                    ' POS request when tilt is supported. Bits 6, 7 and 8 tested below are among
                    ' the option bits Start_NMEA sets.
                    If (Aufteilung.Length >= 13) AndAlso (Aufteilung(10) = "10") AndAlso IsNumeric(Aufteilung(12)) Then
                        Dim QualitätsBits As Integer = CInt(Aufteilung(12))
                        If NorbeTia.Basis.Funktionen.IsBitSet(QualitätsBits, 8) Then
                            '... Schrägmessung vorhanden ...
                            Dim IndexZeiger As Integer = 13
                            If NorbeTia.Basis.Funktionen.IsBitSet(QualitätsBits, 6) Then
                                '... Positions-Typ ist vorhanden.
                                IndexZeiger += 7
                            End If
                            IndexZeiger += 3 ' +3 zeigt auf das Byte, in dem die Berechnungsart der Libelle enthalten ist.
                            If NorbeTia.Basis.Funktionen.IsBitSet(QualitätsBits, 7) Then
                                '... Libelle aktiviert, Verfahren das zur Berechnung geführt hat
                                Dim Berechnungsart As Integer = CInt(Aufteilung(IndexZeiger))
                                IndexZeiger += 1
                                If NorbeTia.Basis.Funktionen.IsBitSet(Berechnungsart, 0) Then
                                    '... Tilt von AT1
                                    IndexZeiger += 3
                                End If
                                If NorbeTia.Basis.Funktionen.IsBitSet(Berechnungsart, 1) Then
                                    '... Tilt von AT2
                                    IndexZeiger += 3
                                End If
                                If NorbeTia.Basis.Funktionen.IsBitSet(Berechnungsart, 2) Then
                                    '... Tilt von AT3
                                    IndexZeiger += 3
                                End If
                                If NorbeTia.Basis.Funktionen.IsBitSet(Berechnungsart, 3) Then
                                    '... Tilt von AT4
                                    IndexZeiger += 3
                                End If
                            End If
                            If Aufteilung.Length > IndexZeiger Then
                                ' Fields at IndexZeiger+1 and beyond are read as soon as the first
                                ' field exists.
                                Schrägmessung_korrigiert = (Aufteilung(IndexZeiger) = "1")
                                If Aufteilung(IndexZeiger + 1) = "1" Then
                                    '... Tilt-Angabe in den folgenden Elementen ist gültig
                                    Dim Libelle_Betrag As Double = CDbl(Aufteilung(IndexZeiger + 3).Replace(".", ",")) '... siehe Hinweis
                                    Dim Libelle_Richtung As Double = CDbl(Aufteilung(IndexZeiger + 5).Replace(".", ",")) '... siehe Hinweis
                                    Dim Richtungswinkel As Double = CDbl(Aufteilung(IndexZeiger + 7).Replace(".", ",")) '... siehe Hinweis
                                    ' Makes the tilt direction relative to the heading and wraps
                                    ' it into 0..2π. Example: direction 0.5 and heading 6.0 give
                                    ' -5.5, and adding 2π gives about 0.783.
                                    Libelle_Richtung -= Richtungswinkel
                                    If Libelle_Richtung > (2 * Math.PI) Then
                                        Libelle_Richtung -= (2 * Math.PI)
                                    ElseIf Libelle_Richtung < 0.0 Then
                                        Libelle_Richtung += (2 * Math.PI)
                                    End If
                                    ' Splits the tilt into an "up" part (sine) and a "right" part
                                    ' (cosine). Example: magnitude 0.01 rad at π/2 gives x =
                                    ' 0.573°, times 0.9 = 0.516, times 3.0 ≈ 1.55, and y ≈ 0.
                                    Libelle_x_nach_oben = Math.Sin(Libelle_Richtung) * Libelle_Betrag
                                    Libelle_y_nach_rechts = Math.Cos(Libelle_Richtung) * Libelle_Betrag
                                    '... Angaben stimmen für 0.31 Grad/Blase
                                    Libelle_x_nach_oben = (NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Libelle_x_nach_oben) * 0.9)
                                    Libelle_y_nach_rechts = (NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Libelle_y_nach_rechts) * 0.9)
                                    Libelle_x_nach_oben = Libelle_x_nach_oben * _Libelle_Faktor
                                    Libelle_y_nach_rechts = Libelle_y_nach_rechts * _Libelle_Faktor
                                    ' The magnitude is kept unconverted, while the heading is
                                    ' stored in degrees. Unlike the other tilt outputs,
                                    ' _Richtungswinkel is written only here and otherwise keeps
                                    ' its last value.
                                    Schrägstellung_Betrag = Libelle_Betrag
                                    _Richtungswinkel = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Richtungswinkel)
                                    '$PLEIR,POS,02,1,20081124105847,2,1,1,0,535.5368097830,4353.5284483480,3421.4193911100,17,173,7,10,15,1,1,0.0000,-0.1411,-0.1411,0.0000,15*4a
                                    '!Hinweis: ALRINOR-Antennen senden keine führende "0", z.B. ".0112".
                                End If
                            End If
                        End If
                    End If
                End If
                ' These fields are published from the reader thread and read by the properties
                ' below without a lock.
                _Antenne_korrigiert_aktuell_Schrägstellung = Schrägmessung_korrigiert
                _Libelle_Winkel_X = Libelle_x_nach_oben
                _Libelle_Winkel_Y = Libelle_y_nach_rechts
                _Schrägstellung_Winkel = Schrägstellung_Betrag
            End If
        End If

        '... Rest zurückgeben, der noch nicht bearbeitet werden kann.
        Return strNMEA.Substring(Index_Start2)
    End Function

    ''' <summary>
    ''' Logs an error only for a reply with exactly four comma fields shaped like
    ''' "$PLEIR,ACK,&lt;id&gt;,&lt;code&gt;*&lt;cs&gt;". Example: code "2" logs "ILLEGAL VALUE".
    ''' Code "0" and codes without text (such as "7") log nothing. If the reply holds more
    ''' comma-separated text, the field count differs and nothing is logged.
    ''' </summary>
    Protected Sub ACK_für_Log_auswerten(ByVal ACK As String)
        Dim Subs() As String = ACK.Split(","c)
        If (Subs.Length = 4) AndAlso (Subs(1).ToLower.Trim = "ack") AndAlso Subs(3).Contains("*") Then
            Dim Ergebnis_Text As String = Subs(3).Substring(0, Subs(3).IndexOf("*")).Trim
            Dim Meldung As String = ""
            Select Case Ergebnis_Text
                Case "0" : Meldung = "Message accepted"
                Case "1" : Meldung = "Bad Checksum"
                Case "2" : Meldung = "Illegal Value"
                Case "3" : Meldung = "Unrecognized ID"
                Case "4" : Meldung = "Data not yet available"
                Case "5" : Meldung = "Invalid Operation"
                Case "6" : Meldung = "Port not available for remote"
                Case "8" : Meldung = "Unknown internal error"
                Case "9" : Meldung = "File access error"
                Case "10" : Meldung = "Not enough space on requested device"
                Case "11" : Meldung = "Time Out"
                Case "12" : Meldung = "Message not allowed"
            End Select
            If Not Meldung = "" AndAlso Not Ergebnis_Text = "0" Then
                Log_Verbindung.Log(Meldung.ToUpper & System.Environment.NewLine, True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' liest NMEA-Strings
    ''' </summary>
    ''' <remarks>$PLEIR,POS und ergänzt 2DKQ-Message in eine ALRINOR-GGQ-Message (enthält keine Qualitätsangabe); die $PLEIR,POS-Message wird verworfen</remarks>
    Public Overrides Function Hole_NMEA_Daten() As List(Of String)
        ' Converting and clearing happen under the reader's lock, so each queued line is returned
        ' exactly once. An empty queue gives whatever the helper returns for an empty list.
        Dim listNMEA As New List(Of String)
        SyncLock _NmeaLines
            listNMEA.AddRange(DirectCast(Funktionen.Alrinor_2DKQ_in_GGQ_message_ergänzen(_NmeaLines, _Koordinatenqualität_2D), IEnumerable(Of String)))
            _NmeaLines.Clear()
            _NmeaLines.TrimExcess()
        End SyncLock
        Return listNMEA
    End Function

    ''' <summary>
    ''' True starts a new background reader and makes it current, which retires any earlier reader
    ''' at its next check. False only clears the flag and waits 100 ms. All exceptions are ignored.
    ''' </summary>
    Protected Sub AutoReceive(ByVal NMEA As Boolean)
        Dim receivethread As Thread
        Try
            lesen = NMEA
            If lesen Then
                receivethread = New Thread(AddressOf AutoReceive2)
                receivethread.IsBackground = True
                _LeseThread = receivethread
                receivethread.Start()
            Else
                System.Threading.Thread.Sleep(100)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each pass adds new input to the unconsumed tail kept in str, extracts sentences until
    ''' nothing more changes, and sleeps 200 ms. For an empty buffer the inner loop does not run,
    ''' because StrCompare already equals str.
    ''' </summary>
    Protected Sub AutoReceive2()
        Dim str As String = ""

        Do While lesen AndAlso Thread.CurrentThread Is _LeseThread
            Try
                str &= Lese()

                '... NMEA-Strings defragmentieren und auswerten.
                Dim StrCompare As String = String.Empty
                Do Until StrCompare = str
                    StrCompare = str
                    str = GetNmeaString(str)
                Loop

                Thread.Sleep(200)
            Catch ex As Exception
                ' Any other exception ends the loop for good. A new AutoReceive(True) is needed to
                ' resume reading.
                If Not TypeOf ex Is Threading.ThreadAbortException Then
                    lesen = False
                    Call NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        Loop
    End Sub

    'Schreibt einen Befehl und liest anschließend die Antwort
    Protected Function Schreibe_mit_Rückgabe(ByVal text As String, ByVal TimeOut As Integer) As String
        ' The command gets '*' plus the checksum that Funktionen.GetNMEAChecksum computes over the
        ' text including that '*'. Example: "$PLEIQ,BAT,0,200" becomes "$PLEIQ,BAT,0,200*"
        ' followed by the checksum.
        text &= "*" 'Erweiterung Protokolltext
        text &= Funktionen.GetNMEAChecksum(text)
        ' Pending input is read and discarded first, so an older line is not taken as the reply to
        ' this command.
        Dim buffer As String = Lese() 'Buffer leeren
        If _Verbindungstest_läuft AndAlso buffer.ToLower.Contains("msg") Then Log_Verbindung.Log(buffer.Trim, True)
        Schreibe(text, 0, False, True, False)
        ' A TimeOut of 0 reads about once and returns almost at once. Callers such as
        ' Modembezeichnung_ermitteln then collect the reply themselves.
        Dim result As String = Lese_mit_Timeout(TimeOut)

        ' An empty result with TimeOut 0 skips the reply log. Every other result, even an empty
        ' one after waiting, is logged, and ACK replies are checked for error codes.
        If result <> "" OrElse TimeOut <> 0 Then
            System.Threading.Thread.Sleep(50)
            Application.DoEvents()
            Log_Verbindung.Empfange_Rückgabe(result.Replace(Environment.NewLine, ""))
            If result.ToLower.Contains("$pleir,ack") Then
                ACK_für_Log_auswerten(result)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Collects input until it holds a complete $PLEIR sentence (the text "pleir," plus a '*') or
    ''' the time runs out. It returns whatever was gathered, which may be empty. If the only $PLEIR
    ''' text so far is a MSG, reading goes on, so "MSG…*1A" followed by an ACK returns both, and a
    ''' lone MSG waits for the full timeout.
    ''' </summary>
    Protected Overloads Function Lese_mit_Timeout(ByVal TimeOut As Integer) As String
        Dim result As String = String.Empty
        Dim Stoppuhr As New System.Diagnostics.Stopwatch
        Stoppuhr.Start()

        Do While Stoppuhr.ElapsedMilliseconds <= TimeOut
            result &= Lese()
            Application.DoEvents()

            ' "MSG"-Meldungen der Antenne können in mehreren Teilen ankommen.
            ' Solange nur eine einzige "MSG"-Meldung enthalten ist, wird weiter gelesen.
            Dim Vergleichstext As String = result.ToLower
            If Vergleichstext.Contains("pleir,msg") AndAlso System.Text.RegularExpressions.Regex.Matches(Vergleichstext, "pleir,").Count = 1 Then
                '... weiter lesen
            ElseIf Vergleichstext.Contains("pleir,") AndAlso Vergleichstext.Contains("*") Then
                Exit Do
            End If

        Loop

        Return result
    End Function

    ''' <summary>
    ''' Switches the outputs off one by one in a fixed order and returns False at the first command
    ''' that gets no reply at all. Any non-empty reply counts as success, including a rejecting ACK.
    ''' TPV and VEL are each sent twice, with a trailing 0 and with a trailing 1.
    ''' </summary>
    Protected Function Stop_NMEA() As Boolean
        ' --- Stoppt die Ausgabe von NMEA-Strings.
        If Schreibe_mit_Rückgabe("$PLEIQ,SVP," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,GGA," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,GSV," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,GSA," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,LLQ," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,LLK," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,GGQ," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,RMC," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,TPV," & _StartStop_NMEA_Port & ",0,0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,TPV," & _StartStop_NMEA_Port & ",0,1", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,VEL," & _StartStop_NMEA_Port & ",0,0", _Timeout_StartStop_NMEA) = "" Then
            Return False
        ElseIf Schreibe_mit_Rückgabe("$PLEIQ,VEL," & _StartStop_NMEA_Port & ",0,1", _Timeout_StartStop_NMEA) = "" Then
            Return False
        Else
            If Schreibe_mit_Rückgabe("$PLEIQ,POS," & _StartStop_NMEA_Port & ",0", _Timeout_StartStop_NMEA) = "" Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Protected Sub Start_NMEA()
        ' Nothing assigned to an Integer is 0, so the mask carries only bit 14 after SetBit.
        Dim PLEISCFG_Bitmaske_CPU_zu_SVP As Integer = Nothing

        PLEISCFG_Bitmaske_CPU_zu_SVP = Basis.Funktionen.SetBit(PLEISCFG_Bitmaske_CPU_zu_SVP, 14) 'Set bit to 1 (von CPU zu serve port data (NMEA))
        Schreibe_mit_Rückgabe("$PLEIS,CFG," & CStr(PLEISCFG_Bitmaske_CPU_zu_SVP) & ",1", 5000)

        ' Replies are not checked. Each output is requested with ",4", the counterpart of the ",0"
        ' that Stop_NMEA sends.
        Schreibe_mit_Rückgabe("$PLEIQ,GGA," & _StartStop_NMEA_Port & ",4", _Timeout_StartStop_NMEA)
        Schreibe_mit_Rückgabe("$PLEIQ,GSV," & _StartStop_NMEA_Port & ",4", _Timeout_StartStop_NMEA)
        Schreibe_mit_Rückgabe("$PLEIQ,GSA," & _StartStop_NMEA_Port & ",4", _Timeout_StartStop_NMEA)
        Schreibe_mit_Rückgabe("$PLEIQ,GGQ," & _StartStop_NMEA_Port & ",4", _Timeout_StartStop_NMEA)
        If Unterstützt_Libelle Then
            Dim Options2d As Integer = 0
            Options2d = Basis.Funktionen.SetBit(Options2d, 0) 'For each aiding measurement used in the solution, additional fields are output. 
            Options2d = Basis.Funktionen.SetBit(Options2d, 4) 'For the total RMS and 2d RMS, the following fields are output. The values are rounded. If not set, they are set to 0. 
            Options2d = Basis.Funktionen.SetBit(Options2d, 6) 'For Aiding Measurement Stochastics, the following fields are present. If not set, these are omitted. These values are not rounded but output as a float value.
            Options2d = Basis.Funktionen.SetBit(Options2d, 7) 'The following fields are present if the value does not equal 64. If not set, these are omitted. 
            Options2d = Basis.Funktionen.SetBit(Options2d, 8) '8)SRS Tilt Angle is present. If not set, these are omitted.
            ' The option mask sets bits 0, 4, 6, 7 and 8. Bits 6, 7 and 8 are the ones
            ' GetNmeaString tests in field 12 of a POS sentence.
            Schreibe_mit_Rückgabe("$PLEIQ,POS," & _StartStop_NMEA_Port & ",4,10," & CStr(Options2d), _Timeout_StartStop_NMEA)
        Else
            Schreibe_mit_Rückgabe("$PLEIQ,POS," & _StartStop_NMEA_Port & ",4,7", _Timeout_StartStop_NMEA)
        End If
    End Sub

    ''' <summary>
    ''' Sends the device query with TimeOut 0 and then reads on its own for up to 2 s until a $PLEIR
    ''' sentence with '*' appears. The raw text is logged either way.
    ''' </summary>
    Protected Function Modembezeichnung_ermitteln(ByVal Defaultname As String) As String
        Dim Result As String = String.Empty
        If Result.Trim = String.Empty Then
            Dim Stoppuhr As New System.Diagnostics.Stopwatch
            Stoppuhr.Start()
            Schreibe_mit_Rückgabe("$PLEIQ,DCT,0,200,3", 0)
            Dim Status As String = String.Empty
            Do Until Status.Contains("$PLEIR") AndAlso Status.Contains("*")
                Status &= Lese()
                If Stoppuhr.ElapsedMilliseconds > 2000 Then Exit Do
            Loop
            Log_Verbindung.Log(Status)
            If Status.Contains("$PLEIR") AndAlso Status.Contains("*") Then
                '  Beispiel von GS18: $PLEIR,DCT,0,|4:GNSS INTERNAL|,-104,6,0,0|3:BLUETOOTH|,-491,15,0,0*4
                '  Beispiel von GS08: $PLEIR,DCT,0,|4:GNSS INTERNAL|,-309,6,0,0|3:BLUETOOTH|,-488,15,0,0*42
                Try
                    ' Takes field 3 with the pipes removed, so "|4:GNSS INTERNAL|" becomes "4:GNSS
                    ' INTERNAL". If that field already contains '*', the reply was too short and
                    ' the name is dropped.
                    Result = Status.Split(","c)(3).Replace("|", String.Empty)
                    If Result.Contains("*") Then
                        Result = String.Empty
                    End If
                Catch ex As Exception
                    ' An exception, such as a reply with fewer than four fields, leaves Result
                    ' empty, so the default name is used. The debugger stops here only when one is
                    ' attached.
                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                End Try
            End If
            Stoppuhr.Stop()
        End If
        If Result.Trim = String.Empty Then
            Result = Defaultname
        End If
        Return Result
    End Function

    ''' <summary>
    ''' prüft, ob die Position ermittelt werden konnte
    ''' </summary>
    ''' <returns>TRUE, wenn Position ermittelt werden konnte</returns>
    Protected Function Position_prüfen(ByRef Connect As Boolean) As Boolean
        ' Asks for a position until a non-empty reply other than a POS acknowledgement arrives,
        ' then waits 2.5 s more and returns True. Cancelling the wait dialog, or choosing option 1
        ' in the prompt after 30 s, sets Connect to False, disconnects only the device and returns
        ' False. Choosing to wait restarts the 30 s clock.
        Dim Result As Boolean = False
        Dim Stoppuhr As New System.Diagnostics.Stopwatch
        Stoppuhr.Start()
        Do While Not Result
            If Basis.Funktionen.WarteDialogAbgebrochen() Then
                Connect = False
                Antenne_trennen(True)
                Exit Do
            Else
                ' Each attempt waits up to 2.5 s for the reply, and failed attempts add 1 s plus
                ' DoEvents, so one round takes about 3.5 s.
                Dim Status As String = Schreibe_mit_Rückgabe("$PLEIQ,POS," & _StartStop_NMEA_Port & ",200,0", 2500)
                If Not Status.Trim = String.Empty AndAlso Not Status.Contains("$PLEIR,ACK,POS") Then
                    Threading.Thread.Sleep(2500)
                    Result = True
                End If

                If Not Result Then
                    If _Verbindungstest_läuft OrElse Stoppuhr.ElapsedMilliseconds > 30000 Then
                        If Not _Verbindungstest_läuft Then
                            If NorbeTia.Basis.Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Die Antenne hat noch keine aktuelle Position ermittelt!" & System.Environment.NewLine _
                                            & "Dies ist jedoch erforderlich, damit die NTRIP-Verbindung aufgebaut werden kann." & System.Environment.NewLine & System.Environment.NewLine _
                                            & "Möchten Sie nun weiter warten oder den Vorgang abbrechen?", 1, New String() {"Warten", "Abbrechen"}, 1) = 1 Then
                                Connect = False
                                Antenne_trennen(True)
                                Exit Do
                            End If
                            Stoppuhr.Stop()
                            Stoppuhr.Reset()
                            Stoppuhr.Start()
                        Else
                            ' During the connection test the missing position is only logged and
                            ' True is returned, so the test goes on.
                            Log_Verbindung.Log("Antenne hat keine aktuelle Position ermittelt!", True)
                            '' --- für den "Verbindungstest" nicht blockieren
                            Result = True
                        End If
                    Else
                        System.Threading.Thread.Sleep(1000)
                        Application.DoEvents()
                    End If
                End If
            End If
        Loop
        Return Result
    End Function

#End Region

#Region " Statischer Modus "

    ''' <summary>
    ''' For the listed antenna types, static mode depends on the special setting being "1". The
    ''' tilt-capable type always supports it, and every other type never does.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_StatischenModus() As Boolean
        Get
            Select Case Antennentyp
                Case mögliche_Antennentypen.ALRINOR_GS15, mögliche_Antennentypen.ALRINOR_GS10_UHF, mögliche_Antennentypen.ALRINOR_GS10_UHF_und_GPRS, mögliche_Antennentypen.ALRINOR_CS10_UHF_und_GPRS
                    Return (ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.Alrinor_StaticMode) = "1")
                Case mögliche_Antennentypen.ALRINOR_GS18_mit_Schrägmessung
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The order is deliberate. Switching off sends Quit first and then zeroes the antenna height.
    ''' Switching on sets the height first and sends Begin last. Example: StatischerModus(True, 1.8)
    ''' sends the height 1.8 and then Begin. The result is that of the single point-occupation call,
    ''' or False when the mode is unsupported.
    ''' </summary>
    Public Overrides Function StatischerModus(ByVal an_aus As Boolean, Optional ByVal Antennenhöhe As Double = Double.MinValue) As Boolean
        If Unterstützt_StatischenModus Then
            Dim ErgSetPointOccupation As Boolean
            If Not an_aus Then
                ' Punktbesetzung beenden (Dynamik zurücksetzen)
                ErgSetPointOccupation = SetPointOccupation(ePointOccupation.Quit)
            End If
            ' The height steps only run while corrections are connected. Double.MinValue means no
            ' height was given, so the receiver's height is left as it is.
            If Verwendet_Schrägmessung Then
                If Echtzeitkorrekturen_verbunden Then
                    If an_aus Then
                        ' --- Setzt die Antennenhöhe, falls eine angegeben wurde
                        If Not Antennenhöhe = Double.MinValue Then Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe)
                    Else
                        ' --- Nullt die Antennenhöhe, falls eine Antennenhöhe früher eingegeben wurde
                        Schrägmessung_initialisiere_Antennenhöhe(0.0)
                    End If
                End If
            End If
            If an_aus Then
                ' Punktbesetzung beginnen
                ErgSetPointOccupation = SetPointOccupation(ePointOccupation.Begin)
            End If
            Return ErgSetPointOccupation
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Schrägmessung_initialisiere_Antennenhöhe(ByVal Antennenhöhe As Double)
        If Verwendet_Schrägmessung AndAlso Echtzeitkorrekturen_verbunden Then
            ' ToString follows the current culture, and commas are turned into periods, so 1,8 is
            ' sent as "$PLEIS,AHT,0,1.8,0". The reply is not checked.
            Schreibe_mit_Rückgabe("$PLEIS,AHT,0," & Antennenhöhe.ToString.Replace(",", ".") & ",0", 5000)
        End If
    End Sub

#Region " statische und dynamische Messung umschalten "

    Private Enum eCurrentDynamics As Integer
        StaticMode = 1
        KinematicMode = 2
    End Enum

    ''' <summary>
    ''' Only the first character of field 2 is checked: "1" means static, and anything else means
    ''' kinematic. An empty reply, a short reply or an exception, such as an empty field 2, also
    ''' gives kinematic.
    ''' </summary>
    Private Function GetCurrentDynamics() As eCurrentDynamics
        Try
            Dim Antwort As String = Schreibe_mit_Rückgabe("$PLEIQ,DYN,0,200", 5000)
            If Not String.IsNullOrEmpty(Antwort) Then
                Dim Subs() As String = Antwort.Split(CChar(","))
                If Subs.Length >= 3 Then
                    If Subs(2).Substring(0, 1) = "1" Then
                        Return eCurrentDynamics.StaticMode
                    Else
                        Return eCurrentDynamics.KinematicMode
                    End If
                End If
            End If
        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try
        Return eCurrentDynamics.KinematicMode
    End Function

    ''' <summary>
    ''' The numeric values are never sent. SetPointOccupation picks the command by case.
    ''' </summary>
    Private Enum ePointOccupation As Integer
        [Begin] = 0 'Any dynamic state can start a point occupation but the stochastic described in $PLEIS.POS are now related to the new user defined dynamic state. Dynamics will be set to static
        Quit = 1 ' The point occupation is ended and the same dynamics as before the point occupation start is assumed.
    End Enum

    ''' <summary>
    ''' Does nothing and returns False unless corrections are connected. It returns True without
    ''' sending when the cached mode already matches. Example: Begin after a reconnect sends
    ''' "$PLEIS,POB", and only an accepted reply stores Begin, so repeating the call sends nothing.
    ''' </summary>
    Private Function SetPointOccupation(ByVal Art As ePointOccupation) As Boolean
        If Echtzeitkorrekturen_verbunden Then
            ' Nichts tun, wenn der Modus bereits gesetzt ist.
            If _letzter_PointOccupationMode = Art Then Return True

            Dim Antwort As String = String.Empty
            Select Case Art
                Case ePointOccupation.Quit
                    ' Starts from 0 and sets only bit 1 before the mask is sent with POQ.
                    Dim PLEIS_POQ As Integer = Nothing
                    PLEIS_POQ = Basis.Funktionen.SetBit(PLEIS_POQ, 1)
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,POQ," & CStr(PLEIS_POQ), 5000)
                Case ePointOccupation.Begin
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,POB", 5000)
            End Select
            ' Without a reply, or when the receiver rejects the command, the cached mode is
            ' kept and False is returned.
            If Antwort.Trim = String.Empty OrElse ACK_abgelehnt(Antwort) Then Return False
            _letzter_PointOccupationMode = Art
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Unlike ACK_für_Log_auswerten, it finds "$pleir,ack" anywhere in the reply, ignoring case,
    ''' and accepts trailing text. Example: "$PLEIR,ACK,POB,5*xx" counts as rejected, while a reply
    ''' without an ACK, or with code "0", counts as accepted.
    ''' </summary>
    Private Function ACK_abgelehnt(ByVal Antwort As String) As Boolean
        Dim Start As Integer = Antwort.ToLower.IndexOf("$pleir,ack")
        If Start < 0 Then Return False
        Dim Subs() As String = Antwort.Substring(Start).Split(","c)
        If Subs.Length < 4 OrElse Not Subs(3).Contains("*") Then Return False
        Return Subs(3).Substring(0, Subs(3).IndexOf("*")).Trim <> "0"
    End Function

#End Region

#End Region

#Region "Libelle"

    ''' <summary>
    ''' NaN until a POS sentence carries a valid tilt. It is reset to NaN by any later POS sentence
    ''' without one.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return _Libelle_Winkel_X
        End Get
    End Property
    Private _Libelle_Winkel_X As Double = Double.NaN

    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return _Libelle_Winkel_Y
        End Get
    End Property
    Private _Libelle_Winkel_Y As Double = Double.NaN

#End Region

    ''' <summary>
    ''' In degrees, converted from the heading field of the last POS sentence with a valid tilt.
    ''' </summary>
    Public Overrides ReadOnly Property Richtungswinkel() As Double
        Get
            Return _Richtungswinkel
        End Get
    End Property
    Private _Richtungswinkel As Double = Double.NaN
    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung() As Boolean
        Get
            Return _Antenne_korrigiert_aktuell_Schrägstellung
        End Get
    End Property
    Private _Antenne_korrigiert_aktuell_Schrägstellung As Boolean = False
    ''' <summary>
    ''' Stays in the units received, while the X and Y bubble angles are converted to degrees and
    ''' scaled.
    ''' </summary>
    Public Overrides ReadOnly Property Schrägstellung_Winkel() As Double
        Get
            Return _Schrägstellung_Winkel
        End Get
    End Property
    Private _Schrägstellung_Winkel As Double = Double.NaN

End Class
