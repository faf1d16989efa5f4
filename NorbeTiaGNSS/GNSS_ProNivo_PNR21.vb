' Drives a GNSS receiver through text commands such as GET, SET, LOG and UNLOG, whose replies
' start with '#' and end with '*' and a checksum. Connecting opens the interface, then
' Verbindungsstatus_ändern stops the receiver's NMEA output and the reader thread, reads the
' battery level and the serial number, and configures datalink, mode, elevation cutoff and
' satellite systems. Corrections either come from ControllerNTRIP and are relayed by
' Sende_aktuelle_Korrekturdaten, or the receiver gets the NTRIP and APN settings and fetches them
' over its own network link. Afterwards NMEA logging and a background reader (AutoReceive2)
' restart. The reader feeds GetNmeaString, which turns $INS records into tilt, heading and
' corrected-position fields, may rewrite GGA lines from them and queues lines in _NmeaLines under
' a lock. Command sequences are sent only after AutoReceive(False) has stopped the reader, and the
' reader itself sends a heartbeat every 30 seconds.
Imports NorbeTia.Schnittstellen

Public Class GNSS_ProNivo_PNR21 : Inherits GNSS_Antenne_Basis

    ''' <summary>
    ''' Selects which branch Verbindungsstatus_ändern runs; both branches share the dialog, the NMEA
    ''' stop and the battery query before them.
    ''' </summary>
    Private Enum eVerbindungsstatus
        Verbinden
        Trennen
    End Enum

    ''' <summary>
    ''' Derived from the serial number and used only by Richtungswinkel, where the Z series adds 100
    ''' to the heading.
    ''' </summary>
    Private Enum eModellserie
        Z_Serie
        T_Serie
    End Enum

    ''' <summary>
    ''' Anzahl an Millisekunden, welche nach dem Aufruf eines Befehls gewartet wird, bis die Rückgabewerte ausgelesen werden
    ''' </summary>
    ''' <remarks></remarks>
    Private Const MilliSecondsWait As Integer = 50


#Region "Eigenschaften"

    Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.proNIVO_PNR21
        End Get
    End Property

    ''' <summary>
    ''' The capability flags are fixed; Start_NMEA switches on GGA, GST, GSV and GSA output once per
    ''' second to match them.
    ''' </summary>
    Public Overrides ReadOnly Property KANN_GSV As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GSA As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GGA As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GST As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Stays empty until a connect parses the GET,SERIAL reply into the backing field
    ''' _Seriennummer. A reply that cannot be parsed leaves the value from an earlier connection in
    ''' place.
    ''' </summary>
    Private ReadOnly Property Seriennummer As String = String.Empty

    Private ReadOnly Property Modellserie As eModellserie
        Get
            ' Only a serial starting with "T" gives the T series. "PNR21TZ0001" starts with "P",
            ' so it falls to the Z series, as does an empty serial.
            If Not String.IsNullOrEmpty(Seriennummer) AndAlso Seriennummer.StartsWith("T") Then
                ' T-Serie
                Return eModellserie.T_Serie
            Else
                ' Z-Serie, andere Fallback
                Return eModellserie.Z_Serie
            End If
        End Get
    End Property

#End Region

#Region "Verbindungstest"

    ''' <summary>
    ''' While True, Verbindungsstatus_ändern also sends GET,MANUFACTUREDATE, GET,VERSION,
    ''' GET,FEATURES and GET,INS.INFO. Their replies are discarded, but Schreibe_mit_Rückgabe logs
    ''' each one through Empfange_Rückgabe, so they appear in the test log.
    ''' </summary>
    Private _Verbindungstest_läuft As Boolean = False

    ''' <summary>
    ''' Runs a full connect, including the correction setup, on a cleared log. It then disconnects
    ''' and runs the mountpoint query, which opens and closes the connection on its own, and finally
    ''' shows the log.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        Try
            _Verbindungstest_läuft = True

            ' Starting from a closed connection makes the test exercise the whole open and
            ' configure sequence rather than reuse a running one.
            If Antenne_verbunden Then Antenne_trennen()

            Log_Verbindung.Logeinträge.Clear()
            Log_Verbindung.Init_Verbindungstest()

            ' Called without an argument, so Echtzeitkorrekturen_verbinden also runs and the NTRIP
            ' or receiver-network setup is part of the test.
            Antenne_verbinden()

            If Antenne_verbunden Then

                Antenne_trennen()

                ' Waits 2.5 s between closing the connection and the mountpoint query, which
                ' reopens it.
                System.Threading.Thread.Sleep(2500)

                ' An empty list counts as an internet failure. This covers no reply, a reply that
                ' does not parse and an empty list from ControllerNTRIP. "Antennenverbindung OK"
                ' is logged in both branches because the connect before it succeeded.
                If Mountpointliste_ermitteln.Count > 0 Then
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)
                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If

                ' Mountpointliste_ermitteln closes the connection itself, so this only acts if it
                ' is still open.
                If Antenne_verbunden Then Antenne_trennen()

            End If
            ' Runs also when the connect failed, so the failure entry written by Antenne_verbinden
            ' is shown.
            Log_Verbindung.Log_anzeigen()

        Catch ex As Exception
            ' The exception is passed on unchanged. The Finally clears the flag, so a failed test
            ' does not leave the extra version queries active for later connects.
            Throw
        Finally
            _Verbindungstest_läuft = False
        End Try
    End Sub

#End Region

#Region "Antenne"

    ''' <summary>
    ''' With nur_Geräteverbindung_trennen set, only the reader thread is stopped. Otherwise
    ''' Verbindungsstatus_ändern(Trennen) runs, which also stops the reader, ends NTRIP relaying and
    ''' sends SET,DATALINK,NONE before the interface is closed.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)

        Log_Verbindung.Verbindung_trennen_Start()

        If nur_Geräteverbindung_trennen Then

            ' The reader must leave its loop, or its bounded join must expire, before the
            ' interface it reads from is closed.
            AutoReceive(False)

        Else

            ' Verbindung zu NTRIP trennen
            Echtzeitkorrekturen_trennen()

        End If

        Schnittstelle_schließen()

        ' After disconnecting, Richtungswinkel and Schrägstellung_Winkel therefore return NaN
        ' until a new valid $INS record arrives.
        _Libelle_Winkel_X = Double.NaN
        _Libelle_Winkel_Y = Double.NaN
        _Richtungswinkel = Double.NaN

        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Returns the base class's Antenne_verbunden, which reflects the device connection only.
    ''' Whether corrections work is reported separately through Echtzeitkorrekturen_verbunden, which
    ''' the correction setup sets.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean

        Log_Verbindung.Verbindung_Start()
        NorbeTia.Basis.Funktionen.Cursor_Waitcursor()

        ' The result only chooses the log entry and whether the correction setup runs. A failed
        ' open still reaches Verbindung_Ende and the cursor reset.
        Dim _Bluetooth_Verbindung_Erfolgreich As Boolean = Schnittstelle_öffnen()

        If _Bluetooth_Verbindung_Erfolgreich Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If

        Log_Verbindung.Verbindung_Ende()

        ' Mountpointliste_ermitteln passes True, because it sets the datalink itself and must not
        ' start the correction setup. The 250 ms pause separates opening the interface from the
        ' first commands.
        If _Bluetooth_Verbindung_Erfolgreich AndAlso Not nur_Geräteverbindung_initialisieren Then
            System.Threading.Thread.Sleep(250)
            Echtzeitkorrekturen_verbinden()
        End If

        NorbeTia.Basis.Funktionen.Cursor_Default()

        Return Antenne_verbunden
    End Function

#End Region

#Region "RTK"

    ''' <summary>
    ''' Both correction entry points route through Verbindungsstatus_ändern, so connect and
    ''' disconnect share its dialog, the NMEA stop and the battery query.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Verbindungsstatus_ändern(eVerbindungsstatus.Trennen)
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        Verbindungsstatus_ändern(eVerbindungsstatus.Verbinden)
    End Sub

    ''' <summary>
    ''' Set only in the last statement of Verbindungsstatus_ändern. It is True after Verbinden in
    ''' the receiver-network path, or when NTRIP corrections arrived within 30 s, and always False
    ''' after Trennen.
    ''' </summary>
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

#End Region

#Region "Akkuabfrage"

    Private _BatteryStatus_Prüfuhrzeit As Date = Nothing
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit() As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    ''' <summary>
    ''' Battery level as a fraction from 0 to 1; -1 means unknown. Akkuabfrage resets it to -1
    ''' before each query.
    ''' </summary>
    Private _BatteryStatus As Single = -1.0
    Overrides ReadOnly Property AkkuStatus As Single
        Get
            Return _BatteryStatus
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as AkkuStatus.
    ''' </summary>
    Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            Return AkkuStatus()
        End Get
    End Property

    ''' <summary>
    ''' False until the first connect's battery query has finished; from then on True. When True,
    ''' Akkuabfrage pauses the reader and the NMEA output around its command and restores both
    ''' afterwards.
    ''' </summary>
    Private _CheckbatteryStatus_STOP_START_NMEA As Boolean = False

    ''' <summary>
    ''' Sends GET,POWER.BATTERYLEVEL and parses the percentage. During a connect the flag is False
    ''' because the caller has already stopped the reader and the output, and the pause would be
    ''' redundant.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)

        Dim Lesethread_lief As Boolean = False

        If _CheckbatteryStatus_STOP_START_NMEA Then
            ' bei Connection auf Stop_NMEA() verzichten
            ' nur zur Akkuabfrage auf die Verbindung festgestellt wird
            Lesethread_lief = _Lesethread IsNot Nothing AndAlso _Lesethread.IsAlive
            If Lesethread_lief Then AutoReceive(False)
            Stop_NMEA()
        End If

        ' A failed or unparsable reply leaves -1 instead of the previous reading.
        _BatteryStatus = -1.0

        Dim returnValue As String = Schreibe_mit_Rückgabe("GET,POWER.BATTERYLEVEL", Timeout, "*")

        ' The reply must carry the command prefix and a '*'. An empty reply or an echo of
        ' something else leaves the status unknown.
        If returnValue.StartsWith("#GET,POWER.BATTERYLEVEL,") AndAlso returnValue.Contains("*") Then

            ' Exactly three fields are accepted. For example, "#GET,POWER.BATTERYLEVEL,60%*59"
            ' gives field 2 "60%*59", the text before '%' is "60", and the status becomes 60 / 100
            ' = 0.6.
            Dim strListe() As String = returnValue.Split(",")

            If strListe.Length = 3 Then

                If strListe(2).Contains("%") Then
                    ' #GET,POWER.BATTERYLEVEL,OK,60%*59
                    Dim strSpannung As String = strListe(2).Substring(0, strListe(2).IndexOf("%")).Replace("%", "").Trim
                    ' IsNumeric guards CInt. The division yields a Double, so 45 gives 0.45 and
                    ' not 0.
                    If IsNumeric(strSpannung) Then
                        _BatteryStatus = CInt(strSpannung) / 100
                    End If

                End If

            End If
        End If

        ' Restores the NMEA output always and the reader only if it was running before; this
        ' mirrors the pause above.
        If _CheckbatteryStatus_STOP_START_NMEA Then
            ' bei Connection auf Start_NMEA() verzichten
            ' nur zur Akkuabfrage auf die Verbindung festgestellt wird
            Start_NMEA()
            If Lesethread_lief Then AutoReceive(True)
        End If

    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Signalstärke"

    ''' <summary>
    ''' Reply timeout in milliseconds for most commands. AutoReceive also uses it to bound the
    ''' reader join to Timeout + 1000 = 3500 ms.
    ''' </summary>
    Private Timeout As Integer = 2500

    ''' <summary>
    ''' gibt den Wert zur Signalstärke (Prozent / 100) zurück; liefert der Geopacket keinen Wert, wird dies als -1 ausgegeben
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Signalstärke_abfragen()

        ' These fields start cleared, so the loop runs at least once and stale values from an
        ' earlier connect are never reported.
        _Signalstärke = -1.0
        _Netz_Mobilfunkstandard = Nothing
        _Netzbetreiber = Nothing

        Try
            Dim timmer As New Stopwatch
            timmer.Start()

            ' Polls GET,MOBILE_STATUS until a strength above 0 is found. A reported 0 keeps
            ' polling as well. Each pass sleeps 2.5 s before sending, plus another 2.5 s when
            ' nothing was found, so attempts are about 5 s apart.
            While _Signalstärke <= 0
                Threading.Thread.Sleep(2500)

                ' INET,MODEM.CONFIG
                ' String = "#GET,INET,MODEM.CONFIG,OK,ON,LTE,AUTH,CHAP,0.0.0.0,1500,,ACCEPT,NO,,,,,,,,INTERACTIVE,NO,,,,,0*60"
                ' Teilstrings = New String() = INET | MODEM.CONFIG | OK | ON | LTE | AUTH | CHAP | 0.0.0.0 | 1500 | "" | ACCEPT | NO | "" | "" | "" | "" | "" | "" | "" | "" | "" | INTERACTIVE | NO | "" | "" | "" | "" | 0

                ' INET,MODEM.STATUS
                ' "#GET,INET,MODEM.STATUS,OK,READY,<dBm>,<Signalstärke in Prozent(0 - 100)>,"internet.t-mobile",0.0.0.0*11"
                ' "#GET,MOBILE_STATUS_ON,APN1,SUCCESS,L1N1,LTE,31,193,262,2,4512,1302,76,-74,0,5,APNONNAME,192.168.0.1,255.255.255.0,21.0.0.1,21.0.0.2,*0E"

                Dim returnValue As String = Schreibe_mit_Rückgabe("GET,MOBILE_STATUS", Timeout, "*")

                If Not String.IsNullOrEmpty(returnValue) AndAlso returnValue.Contains("*") Then

                    Dim strListe() As String = returnValue.Split(",")

                    ' Field 7 must be numeric and the reply must have more than eight fields.
                    ' Field 5 is the operator name and field 6 the network standard.
                    If strListe.Length > 8 AndAlso
                        Not String.IsNullOrEmpty(strListe(7)) AndAlso
                        IsNumeric(strListe(7)) Then

                        ' Signaldämpfung als Wert zurückgeben! (% / 100)

                        _Netzbetreiber = strListe(5)
                        ' The operator field is decoded from Base64 as ASCII. Text that is not
                        ' valid Base64 throws, and the outer Catch then ends the whole polling
                        ' loop with _Signalstärke still -1.
                        If Not String.IsNullOrWhiteSpace(_Netzbetreiber) Then
                            _Netzbetreiber = Text.Encoding.ASCII.GetString(Convert.FromBase64String(_Netzbetreiber))
                        End If

                        _Netz_Mobilfunkstandard = strListe(6)

                        Dim mobilfunkstandard As Funktionen.eMobilfunkstandard
                        ' Only "4G" selects the 4G RSSI conversion. Any other text, including an
                        ' empty field, uses the 2G conversion.
                        Select Case Netz_Mobilfunkstandard
                            Case "4G"
                                mobilfunkstandard = Funktionen.eMobilfunkstandard.e4G
                            Case Else
                                mobilfunkstandard = Funktionen.eMobilfunkstandard.e2G
                        End Select
                        ' Funktionen.SignalstärkeAusRSSI turns the raw value from field 7 into a
                        ' fraction. Only a result above 0 ends the loop.
                        _Signalstärke = Funktionen.SignalstärkeAusRSSI(CInt(strListe(7)), mobilfunkstandard)

                        If _Signalstärke > 0 Then
                            ' Logged as a percentage and flagged as an error at or below 0.33. For
                            ' example, 0.25 is logged as "Signalstärke: 25%" and flagged, while
                            ' 0.5 is logged as 50% without a flag.
                            Log_Verbindung.Log("Signalstärke: " & Math.Round(_Signalstärke * 100) & "%", _Signalstärke <= 0.33)
                        End If

                    End If

                End If

                ' The 60 s cap is checked after each poll, so with the sleeps and a reply wait of
                ' up to 2.5 s the method can run somewhat longer.
                If timmer.ElapsedMilliseconds > 60000 Then
                    Exit While
                Else
                    If _Signalstärke <= -1 Then
                        Threading.Thread.Sleep(2500)
                    End If
                End If

            End While

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Verbindungsstatus ändern"

    ''' <summary>
    ''' Height last sent with SET,INS.ANTHEIGHT, without the offset. NaN means none was sent, so the
    ''' next call to Schrägmessung_initialisiere_Antennenhöhe always sends.
    ''' </summary>
    Private _Antennenhöhe As Double = Double.NaN

    ''' <summary>
    ''' Shared steps: reload settings, show the progress dialog, stop the reader and the NMEA
    ''' output, and read the battery. Then either configure the receiver and its correction source,
    ''' or tear NTRIP down. Any exception ends in an error dialog, and the last statement stores the
    ''' correction state.
    ''' </summary>
    Private Sub Verbindungsstatus_ändern(Modus As eVerbindungsstatus)
        NorbeTia.Basis.Funktionen.Cursor_Waitcursor()

        _Signalstärke = -1.0
        _Netzbetreiber = Nothing

        ' falls Höhe aus letzter Verbindung noch vorhanden ist, Nothing setzen, um einmalige Initialisierung zur Schrägmeasung nach dem Verbinden durchzuführen
        _Antennenhöhe = Double.NaN
        ' The first accepted $INS record sends the height again, because switching the datalink
        ' resets it on the receiver.
        _Schrägmessung_Antennenhöhe_einmalig_nach_Initialisierung_senden = True

        ' Wird false zurückgegeben, konnte keine Antenne verbunden werden!
        Dim _AntenneVerbunden As Boolean = False

        Try

            ' The dialog's step total is 3 + 9 = 12 when connecting with ControllerNTRIP, 3 + 10 =
            ' 13 without it, and 3 + 1 = 4 when disconnecting.
            Dim Ladebalkengröße As Integer = 3

            Select Case Modus
                Case eVerbindungsstatus.Verbinden

                    ' Reloaded on each connect, so the cutoff, NTRIP and APN values sent below
                    ' reflect the current settings.
                    Einstellungen.Laden()

                    If ControllerNTRIPVerwenden Then
                        Ladebalkengröße += 9
                    Else
                        Ladebalkengröße += 10
                    End If
                    NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(Me.ParentForm, Ladebalkengröße, "verbinde NTRIP", "Bitte warten...", False, False)
                Case eVerbindungsstatus.Trennen
                    Ladebalkengröße += 1
                    NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(Me.ParentForm, Ladebalkengröße, "trenne NTRIP", "Bitte warten...", False, False)
            End Select

            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            ' The reader must stop first so that replies to the commands below are read here and
            ' not taken by the reader thread's Lese calls.
            AutoReceive(False)

            ' Without the UNLOG echo, the connection is closed device-only and Exit Try jumps past
            ' all configuration. _AntenneVerbunden stays False, so corrections are reported as not
            ' connected. This applies to Trennen as well.
            If Not Stop_NMEA() Then
                NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Exit Try
            End If

            Try

                ' The output is already stopped here, so the battery query must not stop and
                ' restart it. The Finally sets the flag to True even if the query throws, and the
                ' rethrown exception reaches the outer Catch.
                _CheckbatteryStatus_STOP_START_NMEA = False
                Akkuabfrage()

            Catch ex As Exception
                Throw
            Finally
                _CheckbatteryStatus_STOP_START_NMEA = True
            End Try

            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            Select Case Modus
                Case eVerbindungsstatus.Verbinden

                    '--------------------------------------------
                    '------------- Initialisierung -------------- 
                    '-------------------------------------------- 
                    Höhenoffset_ermitteln()

                    Schrägmessung_initialisiere_Antennenhöhe(2)

                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    'Einstellungen per GET abfragen
                    Dim returnValue As String = Schreibe_mit_Rückgabe("GET,SERIAL", Timeout, "*SERIAL*")

                    'Serial: GET,SERIAL*
                    '#GET,SERIAL,PNR21TZ0001*1C
                    '#GET,SERIAL,G4300012C17030C1*66
                    '#GET,SERIAL,PNR21AZ0001001-2022-12*37
                    '#GET,SERIAL,PNR21TZ0001001-2023-10*36
                    'GET,MANUFACTUREDATE,001-2022*DC
                    '#GET,MANUFACTUREDATE,001-2022*DC
                    'GET,VERSION,OK,8.40,Jan 13 2021,08:22:26*55C
                    '#GET,VERSION,OK,8.62,Sep  6 2022,01:39:50*48E
                    '#GET,VERSION,OK,8.63,Oct 26 2022,04:57:42*8C
                    'GET,FEATURES,'STD','NAVI'*E5
                    '#GET,FEATURES,'STD','CORR','NAVI','LOG'*A1
                    'GET,INS.INFO*23
                    '#GET,INS.INFO,OK,Calibration of IMU not needed*16
                    'SET,DATALINK,NONE,OK*6C
                    'SET,DATALINK,NONE*6C
                    'GET,DATALINK*F7
                    '#GET,DATALINK,NONE,EXTN,OK*01
                    'SET,MODE,ROVER*10
                    'GET,MODE*09
                    '#GET,MODE,ROVER*55
                    'SET,CUTOFF,0*2E
                    'GET,CUTOFF*19
                    '#GET,CUTOFF,0*18
                    'SET,SATELLITESYSTEM,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE*64
                    'GET,SATELLITESYSTEM*23
                    '#GET,SATELLITESYSTEM,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE*6A
                    'UNLOG,ALL,OK*61
                    'LOG,GGA,ONTIME,1,OK*23
                    'LOG,GST,ONTIME,1,OK*63

                    If Not String.IsNullOrEmpty(returnValue) Then

                        ' A reply such as "#GET,SERIAL,PNR21TZ0001*1C" splits into three fields,
                        ' and the text before '*' gives "PNR21TZ0001". A reply with more commas,
                        ' such as one that includes a date, is not stored.
                        Dim strVersion As String() = returnValue.Split(",")

                        If strVersion.Count = 3 AndAlso strVersion(2).Contains("*") Then

                            _Seriennummer = strVersion(2).Substring(0, strVersion(2).IndexOf("*"))

                        End If

                    End If

                    'EINSTELLUNGEN PRÜFEN
                    If _Verbindungstest_läuft Then

                        ' These values only end up in the log. Each waits up to Timeout for its
                        ' own reply.
                        returnValue = Schreibe_mit_Rückgabe("GET,MANUFACTUREDATE", Timeout, "*MANUFACTUREDATE*")
                        returnValue = Schreibe_mit_Rückgabe("GET,VERSION", Timeout, "*VERSION*")
                        returnValue = Schreibe_mit_Rückgabe("GET,FEATURES", Timeout, "*FEATURES*")
                        returnValue = Schreibe_mit_Rückgabe("GET,INS.INFO", Timeout, "*INFO*") '#GET,INS.INFO,OK,Calibration of IMU not needed*

                    End If

                    ' Next come datalink NONE, rover mode, the cutoff from
                    ' Einstellungen.ElevationsMaske and all seven satellite systems enabled. None
                    ' of the replies is checked, so a rejected setting does not stop the connect.
                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    'Base-Locations ausschalten
                    returnValue = Schreibe_mit_Rückgabe("SET,DATALINK,NONE", Timeout, "*")
                    'Datalink: SET,DATALINK,NONE*
                    '#SET,DATALINK,NONE,OK*08
                    'GET,DATALINK*F7
                    '#GET,DATALINK,NONE,EXTN,OK*01

                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    '===============MODE==============
                    returnValue = Schreibe_mit_Rückgabe("SET,MODE,ROVER", Timeout, "*")
                    'SET,MODE,ROVER*
                    '#ROVER,MODE,ROVER*
                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)


                    '===============ELEVATION-Maske==============
                    returnValue = Schreibe_mit_Rückgabe("SET,CUTOFF," & Einstellungen.ElevationsMaske, Timeout, "*")
                    'SET,CUTOFF,0*
                    '#GET,CUTOFF,OK,0*
                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)


                    '===============Satellitensysteme==============
                    returnValue = Schreibe_mit_Rückgabe("SET,SATELLITESYSTEM,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE,ENABLE", Timeout, "*")
                    'Satillite: SET,SATILLITESYSTEM,ENABLE,ENABLE,ENABLE,DISABLE,DISABLE,DISABLE,DISABLE*
                    '#SET,SATILLITESYSTEM,OK*45
                    'Mögliche Antwort bei Fehler: '#SET,SATILLITESYSTEM,INVALID COMMAND*93
                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    ' In one path the controller fetches the NTRIP stream and sends it to the
                    ' receiver. In the other the receiver connects over its own mobile link using
                    ' the credentials sent below.
                    If ControllerNTRIPVerwenden Then

                        NorbeTia.Basis.Funktionen.WarteDialogPerformStepMitInfoText("initialisiere Internetverbindung...")

                        ' Cleared before subscribing, so the wait loop further down only counts
                        ' corrections from this connect.
                        _Korrekturdaten_empfangen = False

                        ' The BLUETOOTH datalink makes the receiver take corrections from the data
                        ' that Sende_aktuelle_Korrekturdaten writes to the interface.
                        returnValue = Schreibe_mit_Rückgabe("SET,DATALINK,BLUETOOTH", Timeout, "*")
                        NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                        ' Removing before adding keeps a single subscription across repeated
                        ' connects; RemoveHandler on a handler that is not attached does nothing.
                        ' Updates raised between StartNTRIP and AddHandler are not forwarded.
                        RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                        ControllerNTRIP.StartNTRIP()
                        AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

                        NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    Else

                        ' All credentials go in one comma-separated command, in the order host,
                        ' port, mountpoint, user, password, APN in lower case, APN user and APN
                        ' password. A value that contains a comma shifts the later fields.
                        returnValue = Schreibe_mit_Rückgabe("SET,NETWORK,NTRIP," & Einstellungen.NtripIpAdresse & "," & Einstellungen.NtripPort & "," & Einstellungen.NtripMountPoint & "," & Einstellungen.NtripBenutzername & "," & Einstellungen.NtripPasswort & "," & Einstellungen.APN.ToLower & "," & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort, Timeout, "*")
                        NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                        ' Switching to NETWORK makes the receiver use the network settings above.
                        ' This switch is what makes the one-time height re-send in GetNmeaString
                        ' necessary.
                        returnValue = Schreibe_mit_Rückgabe("SET,DATALINK,NETWORK", Timeout, "*")
                        NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                        ' Blocks for up to about a minute while polling the modem signal, which
                        ' fills the strength and operator fields used by the log.
                        Signalstärke_abfragen()
                        NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                        Log_Verbindung.Verbindung_Internet_Start()
                        Log_Verbindung.Verbindung_RTK_Start()

                        ' This path counts as connected without waiting for correction data. Only
                        ' the ControllerNTRIP path waits.
                        _AntenneVerbunden = True

                    End If

                    ' The Ende entries are logged for both paths, but the matching Start entries
                    ' only in the receiver-network path.
                    Log_Verbindung.Verbindung_RTK_Ende()
                    Log_Verbindung.Verbindung_Internet_Ende()

                    'Extended NMEA Messages starten
                    Start_NMEA()
                    ' The reader restarts only after the LOG commands have been sent, so their
                    ' replies are consumed by Schreibe_mit_Rückgabe and not by the reader.
                    AutoReceive(True)

                    If ControllerNTRIPVerwenden Then

                        NorbeTia.Basis.Funktionen.WarteDialogPerformStepMitInfoText("warte auf Korrekturdaten...")

                        ' Polls every 100 ms for up to 30 s. DoEvents keeps the UI thread
                        ' processing messages while Sende_aktuelle_Korrekturdaten sets the flag on
                        ' the first update.
                        Dim sw As New Stopwatch
                        sw.Start()
                        Do While _Korrekturdaten_empfangen = False
                            Threading.Thread.Sleep(100)
                            System.Windows.Forms.Application.DoEvents()
                            If sw.ElapsedMilliseconds > 30000 Then
                                Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)
                                Exit Do
                            End If
                        Loop

                        ' A timeout leaves the flag False, so Echtzeitkorrekturen_verbunden
                        ' reports no corrections even though the device is connected.
                        _AntenneVerbunden = _Korrekturdaten_empfangen

                    End If

                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                ' On Trennen the NMEA output and the reader are not restarted. Antenne_trennen,
                ' which calls this branch, closes the interface right after.
                Case eVerbindungsstatus.Trennen

                    Log_Verbindung.Verbindung_RTK_trennen_Start()
                    Log_Verbindung.Verbindung_Internet_trennen_Start()

                    'Das Ende vom wiederholenden NMEA-Import
                    If ControllerNTRIPVerwenden Then
                        ' Unsubscribing before StopNTRIP means no further correction packets are
                        ' written to the receiver during shutdown.
                        RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                        ControllerNTRIP.StopNTRIP()
                    End If

                    'Abschalten der getroffenen Einstellungen (EXTERNAL nicht mehr nötig, da Ausgabe bei offenem Port ohnehin inaktiv)
                    Schreibe_mit_Rückgabe("SET,DATALINK,NONE", Timeout, "*")
                    NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

                    Log_Verbindung.Verbindung_RTK_trennen_Ende()
                    Log_Verbindung.Verbindung_Internet_trennen_Ende()

            End Select

            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

        Catch ex As Exception
            ' Errors are shown, not rethrown, so closing the dialog, resetting the cursor and
            ' setting the correction state still run.
            NorbeTia.Basis.Funktionen.Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
        End Try

        NorbeTia.Basis.Funktionen.WarteDialogSchließen()
        NorbeTia.Basis.Funktionen.Cursor_Default()

        ' Trennen always yields False. Verbinden yields True only if a path set _AntenneVerbunden.
        Me._Echtzeitkorrekturen_verbunden = If(Modus = eVerbindungsstatus.Verbinden, _AntenneVerbunden, False)

    End Sub

#End Region

#Region "NMEA ein/aus"

    ''' <summary>
    ''' Die Antennendaten per NMEA stoppen
    ''' </summary>
    ''' <returns>gibt zurück, ob der Befehl ausgeführt werden konnte</returns>
    ''' <remarks></remarks>
    Private Function Stop_NMEA() As Boolean

        ' NMEA-Message stoppen
        ' 5 Versuche Signal an Antenne zu senden, um NMEA auszuschalten
        Dim anzahl_Versuche As Integer = 0

' Sends UNLOG,ALL and keeps appending 250 ms reads until the echo "unlog,all" appears in any
' letter case. After 2.5 s without it, the command is sent again. Since the counter starts at 0
' and resends while it is below 5, there are at most six sends, roughly 15 s or more in the worst
' case.
Retry:
        Dim returnValue As String = Schreibe_mit_Rückgabe("UNLOG,ALL", Timeout, "*")

        ' The stopwatch is created again after each jump to Retry, so every send gets its own 2.5
        ' s window.
        Dim timmer As New Stopwatch
        timmer.Restart()
        Do Until returnValue.ToLower.Contains("unlog,all")
            returnValue &= Lese_mit_Timeout(250, "*")
            If timmer.Elapsed.TotalMilliseconds >= 2500 Then

                If anzahl_Versuche >= 5 Then
                    Exit Do
                Else
                    anzahl_Versuche += 1
                    GoTo Retry
                End If

            End If
        Loop
        timmer.Stop()

        ' One more read after the echo, whose result is discarded, takes up text still buffered so
        ' later commands do not see it.
        Lese()

        ' True only if the echo was seen, whether in the first reply or in the appended reads.
        Return returnValue.ToLower.Contains("unlog,all")
    End Function

    ''' <summary>
    ''' NMEA-Daten starten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Start_NMEA()

        ' SET,HEART,60 comes first; the reader repeats it every 30 s. The LOG commands then enable
        ' each message once per second, and none of the replies is checked.
        Schreibe_mit_Rückgabe("SET,HEART,60", Timeout, "*")

        'Pollsequenz und Snapshotmodus mit 1reply in sek
        Schreibe_mit_Rückgabe("LOG,GGA,ONTIME,1", Timeout, "*")
        Schreibe_mit_Rückgabe("LOG,GST,ONTIME,1", Timeout, "*")
        Schreibe_mit_Rückgabe("LOG,GSV,ONTIME,1", Timeout, "*")
        Schreibe_mit_Rückgabe("LOG,GSA,ONTIME,1", Timeout, "*")

        ' The INS.NAVI output produces the $INS lines that GetNmeaString parses into tilt, heading
        ' and corrected position.
        Schreibe_mit_Rückgabe("LOG,INS.NAVI,ONTIME,1", Timeout, "*")

    End Sub

#End Region

#Region "Schrägmessung"

    ''' <summary>
    ''' Does nothing without tilt measurement. It sends only when no height was sent yet or the
    ''' height changed, and stores the height without the offset. With the default offset 0.0601, a
    ''' height of 2 is sent as "2.0601", because the comma from a German number format is replaced
    ''' by a dot.
    ''' </summary>
    Public Overrides Sub Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe As Double)

        If Verwendet_Schrägmessung Then

            If Double.IsNaN(_Antennenhöhe) OrElse Antennenhöhe <> _Antennenhöhe Then

                _Antennenhöhe = Antennenhöhe

                Schreibe_mit_Rückgabe("SET,INS.ANTHEIGHT," & (Antennenhöhe + Höhenoffset).ToString.Replace(",", "."), Timeout, "*")
                System.Threading.Thread.Sleep(250)

            End If

        End If

    End Sub

#End Region

#Region "Höhenoffset Ermitteln"

    Private Sub Höhenoffset_ermitteln()
        '---------------- Wichtige Konfiguration für eine exakte Schrägmessung --------------

        ' Abfrage: GET,ANTENNA*0B
        ' Antwort vom PNR21:
        '#GET,ANTENNA,OK,0.000,0.000,4.400,9.900,5.606*1E

        Dim returnValue As String = Schreibe_mit_Rückgabe("GET,ANTENNA", Timeout, "*")

        ' Parse errors are not caught here. During a connect they reach the Catch of
        ' Verbindungsstatus_ändern, which shows an error dialog and skips the rest of the
        ' configuration.
        If returnValue.StartsWith("#GET,ANTENNA") AndAlso returnValue.Contains("*") Then
            ' Höhenoffset aus den erhaltenen Daten ermitteln
            Dim DatenListe() As String = returnValue.Split(",")

            If DatenListe.Length = 7 Then
                ' Exactly 7 fields are required; otherwise the previous offset stays in place.
                ' The values are parsed with the invariant culture, so the dot is the decimal
                ' separator. The offset is (L1 + L2) / 1000; with the sample
                ' reply that is (4.400 + 9.900) / 1000 = 0.0143.
                Dim Pol_L1_Height_m As Double = Double.Parse(DatenListe(4), Globalization.CultureInfo.InvariantCulture)
                Dim Pol_L2_Height_m As Double = Double.Parse(DatenListe(5), Globalization.CultureInfo.InvariantCulture)

                ' Höhe aus L1- und L2-Signal: 
                _Höhenoffset = (Pol_L1_Height_m + Pol_L2_Height_m) / 1000
            End If

        End If

    End Sub

#End Region

#Region "Korrekturdaten aus ControllerNTRIP an Antenne senden"

    ''' <summary>
    ''' Set by the correction handler and read by the 30 s wait loop during a ControllerNTRIP
    ''' connect.
    ''' </summary>
    Private _Korrekturdaten_empfangen As Boolean = False

    ''' <summary>
    ''' Marks corrections as received before writing, so even a failed write ends the wait loop. It
    ''' forwards a copy of ControllerNTRIP.MostRecentCorrections as raw bytes, and any exception is
    ''' swallowed, with a debugger break only when a debugger is attached.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try
            _Korrekturdaten_empfangen = True

            Dim Korrekturdaten() As Byte = CType(ControllerNTRIP.MostRecentCorrections.Clone, Byte())
            Schreibe(Korrekturdaten.ToArray, False)

        Catch ex As Exception
            If Diagnostics.Debugger.IsAttached Then
                Diagnostics.Debugger.Break()
            End If
        End Try
    End Sub

#End Region

#Region "AutoReceive - Lesen der seriellen Schnittstelle"

    ''' <summary>
    ''' Loop condition of the reader thread. AutoReceive sets it, and the reader sets it to False
    ''' itself after an error, so it stays stopped until the next AutoReceive(True).
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' The most recently started reader. Any older reader sees that it is no longer this thread and
    ''' leaves its loop.
    ''' </summary>
    Private _Lesethread As Threading.Thread
    ''' <summary>
    ''' Restarted when a reader starts and after each heartbeat, so a heartbeat is sent at most
    ''' every 30 s.
    ''' </summary>
    Private _Stopwatch_Heartbeat As New Stopwatch

    Private Sub AutoReceive(NMEA As Boolean)
        ' NMEA ein- bzw. ausschalten
        ' Thread zum autmatischen auslesen der seriellen Schnittstelle starten
        Try

            ' Setting False signals the reader thread, and the call waits until it has
            ' left its loop after its current pass. The wait is bounded: a heartbeat in that
            ' pass logs, which during a connection test waits for this (UI) thread.
            lesen = NMEA

            If lesen Then
                ' Each call with True starts a further reader thread. An older one leaves its
                ' loop at its next check.
                Dim t As New Threading.Thread(New Threading.ThreadStart(AddressOf AutoReceive2))
                ' As a background thread the reader does not keep the process alive on exit.
                t.IsBackground = True
                _Lesethread = t
                t.Start()
            Else
                ' With the default Timeout the join waits at most 3500 ms, and the 100 ms sleep
                ' follows either way. Exceptions here are swallowed, so the caller continues even
                ' if the reader is still running.
                If _Lesethread IsNot Nothing Then _Lesethread.Join(Timeout + 1000)
                System.Threading.Thread.Sleep(100)
            End If

        Catch ex As Exception

        End Try
    End Sub

    'Den Thread zum selbstständigen Lesen der seriellen Schnittstelle starten
    Private Sub AutoReceive2()

        ' Holds text not yet parsed, such as a line cut off by a read, so it can be completed by
        ' the next read.
        Dim strEingabestring As String = ""
        _Stopwatch_Heartbeat.Restart()

        ' Both checks run once per pass, so a stop request takes effect only after the current
        ' sleep and heartbeat.
        Do While lesen AndAlso Threading.Thread.CurrentThread Is _Lesethread

            Try

                'Neue Daten hinzufügen.
                strEingabestring &= Lese()

                Dim strEingabestringAktualisiert As String = ""

                'Solange alte Nachrichten auswerten, bis alle NMEA-Nachrichten ausgewertet wurden.
                Do Until strEingabestringAktualisiert = strEingabestring
                    ' GetNmeaString is repeated until its result stops changing. For example, a
                    ' remainder "$GPGGA,12" comes back unchanged and ends the loop, while text
                    ' without '$' or '@' is reduced to an empty string and dropped.
                    strEingabestringAktualisiert = strEingabestring
                    strEingabestring = GetNmeaString(strEingabestring)
                Loop

                ' Reads happen about every 400 ms, and data arriving in between collects until the
                ' next read.
                Threading.Thread.Sleep(400)

                ' Heartbeat
                If _Stopwatch_Heartbeat.Elapsed.TotalSeconds >= 30 Then
                    ' wenn zu lange (30sek) keine Aktivität erfolgt - Heartbeat SET,HEART,... senden
                    ' 10 sek vor Timeout 
                    ' TimeOut = Heartbeat + 10

                    strEingabestringAktualisiert = Schreibe_mit_Rückgabe("SET,HEART,60", Timeout, "*")
                    ' The heartbeat reply goes into the local that is reset at the next pass. Text
                    ' read while waiting for it is not added to strEingabestring, so lines
                    ' arriving in that window are not parsed.
                    _Stopwatch_Heartbeat.Restart()

                End If

            Catch ex As Exception
                ' Any error other than a thread abort stops this reader and writes the error to
                ' the log file without a dialog.
                If TypeOf ex IsNot Threading.ThreadAbortException Then
                    lesen = False
                    NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        Loop

    End Sub

#End Region

#Region "NMEA-String auswerten und extrahieren"

    ''' <summary>
    ''' The last raw $INS line, kept even when the record itself is rejected.
    ''' </summary>
    Public ReadOnly Property INSNAVI As String = String.Empty

    ''' <summary>
    ''' The tilt-corrected position from the last accepted $INS record, NaN when there is none; GGA
    ''' lines are rewritten from it.
    ''' </summary>
    Private _Schrägmessung_Latitude As Double = Double.NaN
    Private _Schrägmessung_Longitude As Double = Double.NaN
    Private _Schrägmessung_Altitude As Double = Double.NaN
    ''' <summary>
    ''' Time of the last accepted record. GGA handling clears the corrected values once it is 3 s or
    ''' more old; the initial value is far in the past, so it counts as stale.
    ''' </summary>
    Private _Schrägmessung_letzte_Daten As Date = Nothing
    ''' <summary>
    ''' Reset on every connect and cleared by the first accepted $INS record, which sends the
    ''' antenna height again.
    ''' </summary>
    Private _Schrägmessung_Antennenhöhe_einmalig_nach_Initialisierung_senden As Boolean = True

    'Das zurückgelieferte NMEA analysieren
    '@PNAVD,2397,33511.000,2947822.6614,-2541240.0009,5621436.7821,-0.0003,0.0131,+1.7482,-0.0010,-0.0007,0.0000,1,16,0,0*4E
    Private Function GetNmeaString(strNMEA As String) As String

        ' Parsing starts at the first '$' or '@', and anything before it is dropped. Lines are
        ' split on Environment.NewLine, and a line counts as complete when it is longer than 10
        ' characters and has '*' as its third-to-last character.
        Dim intPunktPosEins As Integer = strNMEA.IndexOf("$")
        Dim intPunktPosZwei As Integer = strNMEA.IndexOf("@")

        If intPunktPosEins >= 0 OrElse intPunktPosZwei >= 0 Then

            Dim intPos As Integer
            If intPunktPosZwei < 0 Then
                intPos = intPunktPosEins
            ElseIf intPunktPosEins < 0 Then
                intPos = intPunktPosZwei
            Else
                If intPunktPosEins < intPunktPosZwei Then
                    intPos = intPunktPosEins
                Else
                    intPos = intPunktPosZwei
                End If
            End If

            ' Returns the text after the last complete line. If the text has no line break or no
            ' complete line, it is returned from the marker on, and without any marker an empty
            ' string is returned.
            If intPos >= 0 Then

                strNMEA = strNMEA.Substring(intPos)

                Dim strSplit As String() = Split(strNMEA, Environment.NewLine)
                If strSplit.Length > 1 Then

                    Dim lEndPos As Integer = -1

                    For i As Integer = 0 To strSplit.Length - 1

                        ' A complete line ends like "...*4E". Lines starting with '@' also count
                        ' as complete and move the end position, but are neither parsed nor
                        ' queued.
                        If strSplit(i).Length > 10 AndAlso strSplit(i).Substring(strSplit(i).Length - 3, 1) = "*" Then

                            If strSplit(i).StartsWith("$INS") Then

                                _INSNAVI = strSplit(i)

                                ' Stays False unless all checks pass. The Finally then clears
                                ' heading, tilt and corrected position, so a bad record never
                                ' leaves old values in place.
                                Dim record_ok As Boolean = False

                                Try
                                    ' latitude '-2540563.836', longitude '-02940015.200', altitude '5621370.385', datecode(UTC Datum) '2023,10,31', timecode '06:48:55.000', speed_w '0.000', speed_s '0.000', speed_u '0.000', dist_w '0.0002', dist_s '0.0011', dist_u '-0.0001', heading_rad '+2.0397', pitch_rad '-0.0004', roll_rad '+0.0003', accelx '-1', accely '0', accelz '1', flags '17', mode '1'
                                    ' tokens(0)         '<latitude> '-02404326.679'
                                    ' tokens(1)         '<longitude> '-02885838.533'
                                    ' tokens(2)         '<altitude> '5609343.272'
                                    ' tokens(3)         '<datecode(UTC Datum)> '2017,08,30', '30/12/1899' 
                                    ' tokens(4)         '<timecode> '09' (keine Sekunden !!!)
                                    ' tokens(5)         '<speed_w> '0.031'
                                    ' tokens(6)         '<speed_s> '0.008'
                                    ' tokens(7)         '<speed_u> '0.002'
                                    ' tokens(8)         '<dist_w> '-0.0006'
                                    ' tokens(9)         '<dist_s> '-0.0018'
                                    ' tokens(10)        '<dist_u> '0.0002'
                                    ' tokens(11)        '<heading_rad> '-0.3468'
                                    ' tokens(12)        '<pitch_rad> '-0.0000'
                                    ' tokens(13)        '<roll_rad> '0.0033'
                                    ' tokens(14)        '<accelx> '0'
                                    ' tokens(15)        '<accely> '0'
                                    ' tokens(16)        '<accelz> '0'
                                    ' tokens(17)        '<flags(70, Status)> '1'
                                    ' tokens(18)        '<mode(L12, 1 = detect, 2 = tear down)> '1'

                                    Dim strSplit2 As String() = strSplit(i).Split(",")

                                    ' At least 20 fields are required, and fields 2 and 3 must be
                                    ' non-zero. Fields 8 and 9 give the tilt angles, 10 the
                                    ' heading, 2 to 4 the position and 19 the flags.
                                    If strSplit2.Length > 19 AndAlso
                                     NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(2), False) <> 0 AndAlso ' Latitude
                                     NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(3), False) <> 0 Then    ' Longitude

                                        ' The flags are the text before '*' in field 19, so
                                        ' "17*4E" gives "17". Without a '*', Substring throws, and
                                        ' the record is rejected through the Catch and the
                                        ' Finally.
                                        Dim str_Flags As String = strSplit2(19).Substring(0, strSplit2(19).IndexOf("*")).Trim

                                        ' Heading and tilt are taken only when bit 1 of the flags
                                        ' is set. Otherwise the record is rejected and the Finally
                                        ' clears the values.
                                        If IsNumeric(str_Flags) AndAlso
                                           NorbeTia.Basis.Funktionen.IsBitSet(NorbeTia.Basis.Funktionen.StringToInteger(str_Flags), 1) Then ' 1 = True / 0 = False

                                            ' "Bit 1" im Status FLags laut Eigenschaft "INS mode (firmware01 = 8.65.27)"
                                            _Richtungswinkel = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(10), False)
                                            _Libelle_Winkel_X = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(8), False)
                                            _Libelle_Winkel_Y = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(9), False)

                                            If Verwendet_Schrägmessung Then

                                                ' Runs on the reader thread. Setting _Antennenhöhe
                                                ' to NaN before the call bypasses the change check,
                                                ' so the same height is sent once more.
                                                If _Schrägmessung_Antennenhöhe_einmalig_nach_Initialisierung_senden AndAlso Not Double.IsNaN(_Antennenhöhe) Then

                                                    _Schrägmessung_Antennenhöhe_einmalig_nach_Initialisierung_senden = False

                                                    ' Nach dem Initialisieren - Antennenhöhe einmalig nach Initialisierung erneut senden, 
                                                    ' da nach dem Datalink WECHSEL (BLUETOOTH => NETWORK ) die ANTENNA - Höhe "resettet" wird  !!!
                                                    Dim tempAntennenhöhe As Double = _Antennenhöhe
                                                    _Antennenhöhe = Double.NaN
                                                    'Antenne initialisieren
                                                    Schrägmessung_initialisiere_Antennenhöhe(tempAntennenhöhe)

                                                End If

                                                ' The altitude is stored without the offset;
                                                ' Höhenoffset is added when it is written into a GGA
                                                ' line.
                                                _Schrägmessung_Latitude = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(2), False)
                                                _Schrägmessung_Longitude = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(3), False)
                                                _Schrägmessung_Altitude = NorbeTia.Basis.Funktionen.StringToDouble(strSplit2(4), False)

                                                _Schrägmessung_letzte_Daten = Now
                                                record_ok = True

                                            Else

                                                ' Without tilt measurement, heading and tilt are
                                                ' still accepted, but the corrected position fields
                                                ' are left as they are.
                                                record_ok = True

                                            End If

                                        End If

                                    End If

                                Catch ex As Exception
                                    ' kein Problem, wird im Finally bereinigt, nächster Versuch bei Neudaten
                                Finally

                                    If Not record_ok Then

                                        _Richtungswinkel = Double.NaN
                                        _Libelle_Winkel_X = Double.NaN
                                        _Libelle_Winkel_Y = Double.NaN

                                        _Schrägmessung_Latitude = Double.NaN
                                        _Schrägmessung_Longitude = Double.NaN
                                        _Schrägmessung_Altitude = Double.NaN

                                    End If

                                End Try

                            ElseIf strSplit(i).StartsWith("$") Then

                                ' Any other '$' line is queued, and GGA lines may be rewritten
                                ' first when tilt measurement is in use.
                                Dim tmpStr As String = strSplit(i)

                                If Verwendet_Schrägmessung Then

                                    If tmpStr.StartsWith("$GPGGA") OrElse
                                       tmpStr.StartsWith("$GNGGA") Then

                                        ' The GGA output arrives once per second, so this check
                                        ' drops corrected values once no accepted $INS record has
                                        ' come for 3 s. A GGA line is then not rewritten with old
                                        ' values.
                                        If Now.Subtract(_Schrägmessung_letzte_Daten).TotalSeconds >= 3 Then
                                            _Richtungswinkel = Double.NaN
                                            _Libelle_Winkel_X = Double.NaN
                                            _Libelle_Winkel_Y = Double.NaN

                                            _Schrägmessung_Latitude = Double.NaN
                                            _Schrägmessung_Longitude = Double.NaN
                                            _Schrägmessung_Altitude = Double.NaN
                                        End If

                                        If Antenne_korrigiert_aktuell_Schrägstellung Then

                                            If Not Double.IsNaN(_Schrägmessung_Longitude) AndAlso Not Double.IsNaN(_Schrägmessung_Latitude) Then

                                                ' Replaces the position and altitude in the GGA line
                                                ' with the tilt-corrected values, and adds the
                                                ' height offset to the altitude.
                                                tmpStr = Schrägmesswerte_in_GGA_eintragen(tmpStr, _Schrägmessung_Latitude, _Schrägmessung_Longitude, _Schrägmessung_Altitude + Höhenoffset)

                                            End If

                                        Else

                                            If Not Double.IsNaN(_Antennenhöhe) Then

                                                Dim strDaten() As String = tmpStr.Split(",")
                                                If strDaten.Length > 11 Then

                                                    ' Without a corrected position, the altitude is GGA
                                                    ' field 9 plus field 11 minus the antenna height.
                                                    ' For example, 100.0 + 47.5 - 2 gives 145.5.
                                                    tmpStr = Schrägmesswerte_in_GGA_eintragen(tmpStr, Double.NaN, Double.NaN, NorbeTia.Basis.Funktionen.StringToDouble(strDaten(9), False) + NorbeTia.Basis.Funktionen.StringToDouble(strDaten(11), False) - _Antennenhöhe)

                                                End If

                                            End If


                                        End If

                                    End If

                                End If

                                ' Additions are made under the lock on _NmeaLines, which code
                                ' reading the list has to take as well.
                                SyncLock _NmeaLines

                                    _NmeaLines.Add(tmpStr)

                                End SyncLock

                            End If

                            ' Marks the last complete line, including $INS and '@' lines, so
                            ' everything up to it is treated as consumed.
                            lEndPos = i

                        End If

                    Next

                    ' The lines after the last complete one are joined again with line breaks and
                    ' returned. For example, "$GPGGA...*4E" followed by "$GPG" returns "$GPG", and
                    ' an empty string is returned when the last line is complete.
                    If lEndPos <> -1 Then

                        'Suchen, ob keine vollständige Nachricht am Ende vorhanden ist.
                        strNMEA = String.Empty
                        Try
                            If lEndPos <> strSplit.Length - 1 Then

                                For i As Integer = lEndPos + 1 To strSplit.Length - 1

                                    strNMEA &= If(i > lEndPos + 1, Environment.NewLine, String.Empty) & strSplit(i)

                                Next

                            End If
                        Catch ex As Exception
                            If Diagnostics.Debugger.IsAttached Then
                                Diagnostics.Debugger.Break()
                            End If
                        End Try

                    End If

                End If

                Return strNMEA
            End If

        End If

        Return String.Empty
    End Function

#End Region

#Region "Schreiben und Senden mit Rückgabe"

    Private Function Schreibe_mit_Rückgabe(ByVal text As String, ByVal TimeOut As Integer, Optional ByVal warte_auf_bestimmte_Rückgabe As String = "*") As String

        ' Sends the command; the reply loop below overwrites its value on each read, so only the
        ' last read is kept.
        Schreibe(text, 0, False, True, False)

        Dim returnValue As String

        Dim sw As New Stopwatch
        sw.Start()
        Do
            ' Reads again until the text contains '#' or TimeOut has passed. Each read can itself
            ' wait up to TimeOut, so the total can approach twice that.
            returnValue = Lese_mit_Timeout(TimeOut, warte_auf_bestimmte_Rückgabe)
            If returnValue = "" AndAlso TimeOut = 0 Then Return returnValue 'Sonst tritt eine Endlosschleife auf.
        Loop Until returnValue.Contains("#") Or sw.ElapsedMilliseconds >= TimeOut

        ' Multi-line replies keep only the lines starting with '#', joined without separators. For
        ' example, a GGA line followed by "#GET,CUTOFF,0*18" leaves just the '#' line, and if no
        ' line starts with '#' the whole text is kept.
        If returnValue.Contains(vbLf) Then
            Dim s As String = String.Empty
            Dim arr() As String = returnValue.Split(CChar(vbLf))
            For Each txt As String In arr
                If txt.StartsWith("#") Then s &= txt
            Next
            If Not String.IsNullOrWhiteSpace(s) Then
                returnValue = s
            End If
        End If

        Log_Verbindung.Empfange_Rückgabe(returnValue)

        Return returnValue
    End Function

#End Region

#Region "Mountpointliste ermitteln"

    ''' <summary>
    ''' Closes any open connection first. With ControllerNTRIP the list comes from the controller.
    ''' Otherwise the receiver is opened device-only, its output is stopped, and the datalink is set
    ''' to NETWORK for the query and back to NONE before a device-only disconnect. The receiver
    ''' stays disconnected afterwards, and the list is empty when nothing was parsed.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Dim lstNTRIP_MountPoints As New List(Of String)

        Log_Verbindung.Mountpointliste_Start()

        ' Antenne trennen
        If Antenne_verbunden Then Antenne_trennen()

        If ControllerNTRIPVerwenden Then

            'Basisliste via ControllerNTRIP ermitteln
            lstNTRIP_MountPoints = Mountpointliste_über_ControllerNTRIP_ermitteln()

        Else

            Dim returnValue As String

            NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(Me.ParentForm, 5, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

            '========================================================================================
            '========================  Verbinden und Einstellungen setzen ===========================
            '========================================================================================

            ' Abrufen der Basis-Liste

            Antenne_verbinden(True)
            ' The result of the connect is not checked; the commands below are sent either way.
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            Stop_NMEA()
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)


            Schreibe_mit_Rückgabe("SET,DATALINK,NETWORK", Timeout, "*")
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            ' The host and port come from the separate mountpoint-list settings. The 30 s wait
            ' gives the receiver time to fetch the list over its network link.
            returnValue = Schreibe_mit_Rückgabe("GET,MOUNTPOINTLIST," & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & "," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",,,", 30000, "*MOUNTPOINTLIST*")
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)


            Schreibe_mit_Rückgabe("SET,DATALINK,NONE", Timeout, "*")
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
            ' Antenne trennen
            Antenne_trennen(True)
            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            Try

                If Not String.IsNullOrWhiteSpace(returnValue) Then

                    Dim Rückgabewerte() As String = returnValue.Split(vbLf)

                    For Each Zeilentext As String In Rückgabewerte

                        If Zeilentext.Contains("MOUNTPOINTLIST") Then

                            Dim Zeilentext_Schnipsel() As String = Zeilentext.Split(",")

                            ' Field 6 holds the names separated by '|', so "A|B|C" gives three
                            ' entries. At least eight fields are required, and a later matching
                            ' line replaces the list rather than adding to it.
                            If Zeilentext_Schnipsel.Count >= 8 AndAlso
                                    Not String.IsNullOrWhiteSpace(Zeilentext_Schnipsel(6)) Then
                                ' Zeile in Liste anhängen
                                lstNTRIP_MountPoints = Zeilentext_Schnipsel(6).Split("|").ToList

                            End If

                        End If

                    Next

                End If

            Catch ex As Exception

            End Try

            NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)

            NorbeTia.Basis.Funktionen.WarteDialogSchließen()

        End If

        Log_Verbindung.Mountpointliste_Ende()

        Return lstNTRIP_MountPoints
    End Function

#End Region

    ''' <summary>
    ''' Default offset until Höhenoffset_ermitteln reads one from the receiver. It is added to the
    ''' height sent with SET,INS.ANTHEIGHT and to the corrected GGA altitude.
    ''' </summary>
    Private _Höhenoffset As Double = 0.0601

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return _Höhenoffset
        End Get
    End Property

    ''' <summary>
    ''' Always returns NaN. The tilt angles live only in the private fields, which
    ''' Schrägstellung_Winkel reads.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return Double.NaN
        End Get
    End Property

    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return Double.NaN
        End Get
    End Property

    ''' <summary>
    ''' Wert in Bogenmaß (Radiant)
    ''' </summary>
    ''' <remarks></remarks>
    Private _Richtungswinkel As Double = Double.NaN
    ''' <summary>
    ''' Converts the stored radians with Bogenmaß_zu_Gradmaß and adds 100 for the Z series. A serial
    ''' like "PNR21TZ0001" therefore adds 100, and NaN passes through as NaN.
    ''' </summary>
    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            Dim value As Double

            If Not Double.IsNaN(_Richtungswinkel) Then
                value = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(_Richtungswinkel) + If(Modellserie = eModellserie.Z_Serie, 100, 0)
            Else
                value = Double.NaN
            End If

            Return value
        End Get
    End Property

    Public Overrides ReadOnly Property Schrägstellung_Winkel As Double
        Get
            ' Winkel in Bogenmaß (Radiant)
            Dim Winkel_X As Double = _Libelle_Winkel_X
            Dim Winkel_Y As Double = _Libelle_Winkel_Y

            Dim value As Double
            ' The result is in radians. For example, X = 0.1 and Y = 0 give atan(sin 0.1) =
            ' atan(0.09983), about 0.0995. NaN in either angle gives NaN.
            If Not Double.IsNaN(Winkel_X) AndAlso
                 Not Double.IsNaN(Winkel_Y) Then

                'Winkel_zwischen_Waagerechter_und_Schrägstellung = ATAN(SQRT(SIN(Winkel_X)^2+SIN(Winkel_Y)^2))
                value = Math.Atan(Math.Sqrt(Math.Pow(Math.Sin(Winkel_X), 2) + Math.Pow(Math.Sin(Winkel_Y), 2)))
            Else
                value = Double.NaN
            End If

            Return value
        End Get
    End Property

    ''' <summary>
    ''' Written by the reader thread from $INS fields 8 and 9, and NaN whenever the last record was
    ''' rejected, was stale at a GGA line, or the connection was closed.
    ''' </summary>
    Private _Libelle_Winkel_X As Double = Double.NaN
    Private _Libelle_Winkel_Y As Double = Double.NaN

    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            ' True only while an accepted $INS position is present. GetNmeaString clears it after
            ' a rejected record or 3 s without one.
            Return Not Double.IsNaN(_Schrägmessung_Latitude) AndAlso Not Double.IsNaN(_Schrägmessung_Longitude)
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean

        Get
            ' Gibt zurück ob in dem verwendeten GNSS die ControllerNTRIP genutzt werden kann

            Return True

        End Get
    End Property

    ''' <summary>
    ''' Heading and stake-out support follow the tilt-measurement setting, because the heading only
    ''' comes from $INS records.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Richtungswinkel As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

End Class
