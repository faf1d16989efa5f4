Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Basis.Funktionen

Public Class GNSS_South_Galaxy_G1_Plus
    Inherits GNSS_Antenne_Basis
    Public Sub New()
        MyBase.New
    End Sub
    Private Const MilliSecondsWait As Integer = 50
    ''' <summary>
    ''' Set only while Verbindungstest runs; VerbindungAufbauen then also asks the receiver for its
    ''' app version, so the reply is recorded through Log_Verbindung.
    ''' </summary>
    Private _Verbindungstest_läuft As Boolean = False

    ''' <summary>
    ''' Holds the Connect value left at the end of VerbindungAufbauen and is exposed through
    ''' Echtzeitkorrekturen_verbunden.
    ''' </summary>
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    ''' <summary>
    ''' Time and value of the last parsed battery reply; they stay at MinValue and -1 until
    ''' Akkuabfrage parses a numeric level, and a failed query leaves the previous pair untouched.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As DateTime = DateTime.MinValue
    Private _BatteryStatus As Single = -1
    ''' <summary>
    ''' When True, Akkuabfrage pauses the reader and NMEA output around its query and restores them
    ''' afterwards; VerbindungAufbauen clears it for its own call because both are already stopped
    ''' there.
    ''' </summary>
    Private _CheckbatteryStatus_STOP_START_NMEA As Boolean = False
    ''' <summary>
    ''' Default reply wait in milliseconds for most receiver commands; the data-link and NTRIP start
    ''' commands are given twice this.
    ''' </summary>
    Private Timeout As Integer = 30000

    ''' <summary>
    ''' Set by the first CorrectionsUpdate event after a controller NTRIP start; VerbindungAufbauen
    ''' waits on it for up to 30 seconds.
    ''' </summary>
    Private _Korrekturdaten_empfangen As Boolean = False

    ''' <summary>
    ''' Run flag of the background reader, written on the calling thread and read by the reader
    ''' thread; Akkuabfrage checks it to know whether reading must resume after its query.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' The current reader thread; a reader whose own thread is no longer this one leaves its loop,
    ''' so starting a new reader retires any older one.
    ''' </summary>
    Private _LeseThread As Thread

#Region "Datenaustausch"
    ''' <summary>
    ''' Level angles and heading from the latest PSIC sentence; NaN means no value has arrived since
    ''' the last disconnect.
    ''' </summary>
    Private _Libelle_Winkel_X As Double = Double.NaN
    Private _Libelle_Winkel_Y As Double = Double.NaN
    Private _Richtungswinkel As Double = Double.NaN


    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Antennentyp = GNSS_Antenne_Basis.mögliche_Antennentypen.SOUTH_GALAXY_G1_Plus
        End Get
    End Property

    ''' <summary>
    ''' These four sentence types are the ones Start_NMEA switches on and GetNmeaString passes on to
    ''' _NmeaLines.
    ''' </summary>
    Public Overrides ReadOnly Property KANN_GSV As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property KANN_GSA() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property KANN_GGA() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property KANN_GST() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Unterstützt_Verbindungstest = True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Unterstützt_GSM_Telefonverbindung = False
        End Get
    End Property


    ''' <summary>
    ''' Tests the full chain: drops any live connection, clears the log, runs a complete connect
    ''' with corrections, then disconnects; for NTRIP client profiles it also fetches the mountpoint
    ''' list, and a non-empty list counts as a working internet connection.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        ' Must be set before Antenne_verbinden so VerbindungAufbauen sees it and adds the version
        ' query.
        _Verbindungstest_läuft = True
        If Antenne_verbunden Then
            Antenne_trennen()
        End If

        With Log_Verbindung
            .Logeinträge.Clear()
            .Init_Verbindungstest()
        End With
        Antenne_verbinden()

        If Antenne_verbunden Then
            ' The live session is closed first because Mountpointliste_ermitteln opens its own
            ' device-only connection with a different caster setup.
            Antenne_trennen()
            If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.NTRIP_Client Then
                ' Pauses 2.5 seconds between closing the connection and Mountpointliste_ermitteln
                ' reopening it.
                System.Threading.Thread.Sleep(2500)
                Dim Mountpoints As List(Of String) = Mountpointliste_ermitteln()
                ' An empty list is logged as an internet failure while the antenna line is logged
                ' as OK in both branches; the True argument marks the failing entry.
                If Mountpoints.Count > 0 Then
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)
                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If
                ' Mountpointliste_ermitteln disconnects at its end already; this only closes a
                ' connection that is still open.
                If Antenne_verbunden Then Antenne_trennen()
            End If
        End If
        Log_Verbindung.Log_anzeigen()
        _Verbindungstest_läuft = False
    End Sub



    ''' <summary>
    ''' With nur_Geräteverbindung_trennen True the corrections shutdown is skipped;
    ''' VerbindungAufbauen uses that after a failed Stop_NMEA, where calling
    ''' Echtzeitkorrekturen_trennen would re-enter VerbindungAufbauen.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()
        If nur_Geräteverbindung_trennen Then
            AutoReceive(False)
        Else
            Echtzeitkorrekturen_trennen()
            AutoReceive(False)
        End If
        ' The reader is told to stop in both branches above before the interface is closed here.
        Schnittstelle_schließen()
        ' Clearing the angles makes Libelle_Winkel_X, Libelle_Winkel_Y and Richtungswinkel report
        ' NaN instead of values from the old session.
        _Libelle_Winkel_X = Double.NaN
        _Libelle_Winkel_Y = Double.NaN
        _Richtungswinkel = Double.NaN
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Returns Antenne_verbunden from the base rather than Verbindung_OK, so the caller sees the
    ''' state after any setup. With nur_Geräteverbindung_initialisieren True only the interface is
    ''' opened, which Mountpointliste_ermitteln uses before sending its own commands.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Log_Verbindung.Verbindung_Start()
        Cursor_Waitcursor()

        Dim Verbindung_OK As Boolean = Schnittstelle_öffnen()
        If Verbindung_OK Then Log_Verbindung.Log("Antennenverbindung OK", False)
        If Not Verbindung_OK Then Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        Log_Verbindung.Verbindung_Ende()

        If Verbindung_OK Then
            Thread.Sleep(250)
            If Not nur_Geräteverbindung_initialisieren Then
                VerbindungAufbauen(True, False)
            End If
        End If
        Cursor_Default()
        Return Antenne_verbunden
    End Function

    ''' <summary>
    ''' Both wrappers route into VerbindungAufbauen with exactly one of its two flags set.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        VerbindungAufbauen(Connect:=False, Disconnect:=True)
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        VerbindungAufbauen(Connect:=True, Disconnect:=False)
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden() As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            AkkuStatus = _BatteryStatus
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            AkkuStatus1 = AkkuStatus
        End Get
    End Property
    ''' <summary>
    ''' Reads the free-power level and stores it as a fraction. Example: a reply whose six comma
    ''' fields end in '85*' followed by more characters gives 85 before the '*', stored as 0.85
    ''' together with the current time. Any other field count, a missing '*' or a non-numeric value
    ''' leaves the stored level unchanged.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
        ' The reader is resumed at the end only if it was running and this call paused it.
        Dim Leser_aktiv As Boolean = _CheckbatteryStatus_STOP_START_NMEA AndAlso lesen
        If Leser_aktiv Then AutoReceive(False)
        If _CheckbatteryStatus_STOP_START_NMEA Then Stop_NMEA()
        Dim Rückmeldung As String = Schreibe_mit_Rückgabe("#sic,,get,device.power_free", Timeout, "power_free")
        ' Upper-casing lets the '@SIC' checks below match regardless of the reply's case.
        Rückmeldung = Rückmeldung.ToUpper
        ' The reply may start with other buffered output, so it is cut to begin at '@SIC' and to
        ' end at the first line break. If '@SIC' is absent, IndexOf gives -1, Substring throws,
        ' and the empty Catch keeps the text as is, so the check below rejects it.
        If Not Rückmeldung.StartsWith("@SIC") Then
            Try
                Rückmeldung = Rückmeldung.Substring(Rückmeldung.IndexOf("@SIC"))
                If Rückmeldung.Contains(Environment.NewLine) Then
                    Rückmeldung = Rückmeldung.Split(Environment.NewLine)(0)
                End If
            Catch ex As Exception

            End Try
        End If

        If Rückmeldung.StartsWith("@SIC") Then
            Dim Werte() As String = Rückmeldung.Split(",")
            If Werte.Length = 6 Then
                If Werte(5).Contains("*") Then
                    Dim Akkusta As String = Werte(5).Substring(0, Werte(5).IndexOf("*"))
                    If IsNumeric(Akkusta) Then
                        _BatteryStatus = Convert.ToSingle(Akkusta) / 100
                        _BatteryStatus_Prüfuhrzeit = Now
                    End If
                End If
            End If
        End If
        ' Restoring runs in reverse order of the pause: NMEA output first, then the reader.
        If _CheckbatteryStatus_STOP_START_NMEA Then Start_NMEA()
        If Leser_aktiv Then AutoReceive(True)
    End Sub


    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Unterstützt_Akkuabfrage = True
        End Get
    End Property

    ''' <summary>
    ''' Polls the modem's CSQ value every 2.5 seconds until a positive strength appears or a minute
    ''' passes, then reads the network type. CSQ 0..31 maps to a percent, 99 and above gives 0 and
    ''' 32..98 gives -1, so CSQ 0 and unknown values keep polling. Example: CSQ 15 gives 100/31*15 =
    ''' 48.4, rounded to 48 by the Integer assignment, logged as 48% and stored as 0.48. Exceptions
    ''' end the query silently with whatever values were reached.
    ''' </summary>
    Private Sub Signalstärke_abfragen()
        _Signalstärke = -1
        _Netz_Mobilfunkstandard = Nothing
        Try
            Dim sw As New Stopwatch
            sw.Start()
            While _Signalstärke <= 0
                Dim Rückmeldung As String = Schreibe_mit_Rückgabe("#sic,,get,network.cellular_net.csq", 2500, "csq")
                If Rückmeldung.ToUpper.Contains("CSQ") Then
                    Dim Zeilen() As String = Rückmeldung.Split(Environment.NewLine)
                    For Zeilennummer As Integer = 0 To Zeilen.Length - 1
                        If Zeilen(Zeilennummer).Contains("@SIC") AndAlso Zeilen(Zeilennummer).Contains("CSQ") Then
                            Log_Verbindung.Log(Zeilen(Zeilennummer), False)
                            Dim SignalStärke() As String = Zeilen(Zeilennummer).Split(",")
                            If SignalStärke.Length >= 6 Then
                                Dim Stärke As String = SignalStärke(5)
                                If Stärke.Contains("*") Then Stärke = Stärke.Substring(0, Stärke.IndexOf("*")).Trim
                                If IsNumeric(Stärke) Then
                                    Dim tmp As Integer = CInt(Stärke)
                                    If tmp >= 0 AndAlso tmp <= 31 Then
                                        Dim Prozent As Integer = 100 / 31 * tmp
                                        ' Strength at or below 33 percent is logged with the error
                                        ' flag set.
                                        Log_Verbindung.Log("Signalstärke: " & Prozent & "%", (Prozent <= 33))
                                        _Signalstärke = Prozent / 100
                                    ElseIf tmp >= 99 Then
                                        _Signalstärke = 0
                                    Else
                                        _Signalstärke = -1
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                If sw.ElapsedMilliseconds > 60000 Then Exit While 'länger als eine minute suchen wir nicht mehr.
                If _Signalstärke <= 0 Then Thread.Sleep(2500)
            End While

            ' The network type is only asked for once a signal was found; field 5 of the reply,
            ' upper-cased and cut before any '*', becomes _Netz_Mobilfunkstandard.
            If _Signalstärke > 0 Then
                Dim Rückmeldung As String = Schreibe_mit_Rückgabe("#sic,,get,network.cellular_net.connect_type", 2500, "connect_type")
                If Rückmeldung.ToLower.Contains("connect_type") Then
                    Dim Zeilen() As String = Rückmeldung.Split(Environment.NewLine)
                    For Zeilennummer As Integer = 0 To Zeilen.Length - 1
                        If Zeilen(Zeilennummer).Contains("@SIC") AndAlso Zeilen(Zeilennummer).ToLower.Contains("connect_type") Then
                            Log_Verbindung.Log(Zeilen(Zeilennummer), False)
                            Dim ErgebnisDaten() As String = Zeilen(Zeilennummer).Split(",")
                            ' A reply with fewer than six fields ends the search and leaves the
                            ' network type Nothing.
                            If ErgebnisDaten.Length < 6 Then Exit For
                            Dim Ergebnis As String = ErgebnisDaten(5).Trim.ToUpper
                            If Ergebnis.Contains("*") Then Ergebnis = Ergebnis.Substring(0, Ergebnis.IndexOf("*")).Trim
                            _Netz_Mobilfunkstandard = Ergebnis
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Grundkonfiguration_durch_NorbeTia As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Grundkonfiguration_durch_NorbeTia_Abfragetext As String
        Get
            Return "Möchten Sie die Sensoren der G1 nun kalibrieren?"
        End Get
    End Property

    ''' <summary>
    ''' Runs two optional calibrations, each confirmed by the user: accelerometer (up to 60 seconds,
    ''' progress in PSIC field 13) and magnetometer (up to 120 seconds, field 14). Each one switches
    ''' to protocol sic_2.0, stops output, switches to sic_1.2 and enables PSIC sentences on change
    ''' so progress can be read, sends the calibration command, and afterwards returns to sic_2.0.
    ''' </summary>
    Public Overrides Sub Antenne_konfigurieren()
        ' The wait dialog has 13 steps: three for the setup commands and ten for progress from 0
        ' to 100 percent in tenths.
        If Messagebox_mit_Standardbuttons_anzeigen("Beschleunigungssensor kalibrieren?" & Environment.NewLine & Environment.NewLine & "HINWEIS: bitte die G1 vorab exakt gerade fixieren und während der Kalibrierung nicht bewegen.", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
            'ACC
            WarteDialogAnzeigen(ParentForm, 13, "kalibriere Beschleunigung...", "Bitte warten...", False, True)
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")
            Stop_NMEA()
            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_1.2", 1000, "sic")
            Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", Timeout, "sicaat")
            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("#sic,,set,sensor.acc", Timeout, "acc")
            WarteDialogPerformStep(1)
            Dim swKalibrierung As New Stopwatch
            swKalibrierung.Start()
            Dim RückmeldungsText As String = String.Empty
            Dim Winkel As Integer = 0
            Dim WinkelAlt As Integer = 0
            While swKalibrierung.ElapsedMilliseconds < 60000
                ' Input is accumulated until a PSIC line with numeric progress appears; the buffer
                ' is then cleared so later passes only see new text.
                RückmeldungsText &= Lese()
                Dim Zeilen() As String = RückmeldungsText.Split(Environment.NewLine)
                If Zeilen.Length > 0 Then
                    ' Lines are scanned from the newest back. Example: progress moving from 40 to
                    ' 70 advances the dialog by (70-40)/10 = 3 steps, and reaching 100 ends the
                    ' wait.
                    For Zeilennummer As Integer = Zeilen.Length - 1 To 0 Step -1
                        Dim Zeile As String = Zeilen(Zeilennummer)
                        If Zeile.Trim.StartsWith("$PSIC") Then
                            Dim werte() As String = Zeile.Split(",")
                            If werte.Length > 13 AndAlso IsNumeric(werte(13)) Then
                                RückmeldungsText = String.Empty
                                WinkelAlt = Winkel
                                Winkel = CInt(werte(13))
                                WarteDialogPerformStep((Winkel - WinkelAlt) / 10)
                                If Winkel = 100 Then
                                    Exit While
                                End If
                            End If
                        End If
                    Next
                End If


                Thread.Sleep(250)
                ' DoEvents keeps the dialog responsive so a press on its cancel button reaches
                ' WarteDialogAbgebrochen.
                Application.DoEvents()
                If WarteDialogAbgebrochen() Then
                    Messagebox_mit_Standardbuttons_anzeigen("Kalibrierung abgebrochen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
                    WarteDialogSchließen()
                    ' Cancelling leaves the whole method, so the magnet calibration is not offered
                    ' either.
                    Exit Sub
                End If
            End While

            swKalibrierung.Stop()
            ' The protocol version goes back to sic_2.0 whether or not the calibration finished.
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")

            ' Winkel below 100 here means the 60-second limit ran out before the device reported
            ' completion.
            If Winkel <> 100 Then
                Messagebox_mit_Standardbuttons_anzeigen("Die Kalibrierung konnte nicht innerhalb der üblichen Zeit abgeschlossen werden." & Environment.NewLine & Environment.NewLine &
                                                        "Bitte stellen Sie sicher, dass die G1 genügend Satelliten empfängt und während des gesamten Vorgangs nicht bewegt wird.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)
            End If
            WarteDialogSchließen()
        End If

        If Messagebox_mit_Standardbuttons_anzeigen("Magnetsensor kalibrieren?" & Environment.NewLine & Environment.NewLine & "HINWEIS: bitte die G1 während der gesamten Kalibrierung langsam und wiederholt um alle drei Achsen drehen und bewegen.", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
            'Magnet
            WarteDialogAnzeigen(ParentForm, 13, "kalibriere Magnetsensor...", "bitte G1 um alle Achsen drehen", False, True)
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")
            Stop_NMEA()
            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_1.2", 1000, "sic")
            Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", Timeout, "sicaat")
            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("#sic,,set,sensor.mag", Timeout, "mag")
            WarteDialogPerformStep(1)
            ' Unlike the accelerometer path, cancelling is also checked once before the wait loop
            ' starts.
            If WarteDialogAbgebrochen() Then
                WarteDialogSchließen()
                Exit Sub
            End If

            Dim swKalibrierung As New Stopwatch
            swKalibrierung.Start()
            Dim RückmeldungsText As String = String.Empty
            Dim Winkel As Integer = 0
            Dim WinkelAlt As Integer = 0
            ' Same polling scheme as the accelerometer loop, with a 120-second limit and progress
            ' taken from field 14.
            While swKalibrierung.ElapsedMilliseconds < 120000
                RückmeldungsText &= Lese()
                Dim Zeilen() As String = RückmeldungsText.Split(Environment.NewLine)
                If Zeilen.Length > 0 Then
                    For Zeilennummer As Integer = Zeilen.Length - 1 To 0 Step -1
                        Dim Zeile As String = Zeilen(Zeilennummer)
                        If Zeile.Trim.StartsWith("$PSIC") Then
                            Dim werte() As String = Zeile.Split(",")
                            If werte.Length > 14 AndAlso IsNumeric(werte(14)) Then
                                RückmeldungsText = String.Empty
                                WinkelAlt = Winkel
                                Winkel = CInt(werte(14))
                                WarteDialogPerformStep((Winkel - WinkelAlt) / 10)
                                If Winkel = 100 Then
                                    Exit While
                                End If
                            End If
                        End If
                    Next
                End If


                Thread.Sleep(250)
                Application.DoEvents()
                If WarteDialogAbgebrochen() Then
                    Messagebox_mit_Standardbuttons_anzeigen("Kalibrierung abgebrochen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
                    WarteDialogSchließen()
                    Exit Sub
                End If
            End While

            swKalibrierung.Stop()
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")

            If Winkel <> 100 Then
                Messagebox_mit_Standardbuttons_anzeigen("Die Kalibrierung konnte nicht innerhalb der üblichen Zeit abgeschlossen werden." & Environment.NewLine & Environment.NewLine &
                                                        "Bitte stellen Sie sicher, dass die G1 genügend Satelliten empfängt und wiederholt um alle drei Achsen gedreht wird.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button3)
            Else
                Messagebox_mit_Standardbuttons_anzeigen("Kalibrierung erfolgreich abgeschlossen.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            End If
            WarteDialogSchließen()
        End If
    End Sub


    ''' <summary>
    ''' Shared routine for connecting or disconnecting corrections; exactly one of Connect and
    ''' Disconnect is expected to be True. Both paths stop the reader and NMEA output, read the
    ''' battery, do their work and restart output and reader. The final Connect value becomes
    ''' _Echtzeitkorrekturen_verbunden, so a failed Stop_NMEA or a controller timeout reports not
    ''' connected.
    ''' </summary>
    Private Sub VerbindungAufbauen(Connect As Boolean, Disconnect As Boolean)
        ' Cellular readings are reset here; only the receiver-modem connect path refills them
        ' through Signalstärke_abfragen.
        _Signalstärke = -1
        _Netz_Mobilfunkstandard = Nothing
        Cursor_Waitcursor()

        Try
            ' Dialog length: 2 common steps plus 11 for connecting or 1 for disconnecting.
            Dim Anzahl_Progressschritte As Integer = 2
            If Connect Then
                Einstellungen.Laden()
                Anzahl_Progressschritte += 11
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
                    WarteDialogAnzeigen(ParentForm, Anzahl_Progressschritte, "wähle '" & Einstellungen.NtripBenutzername & "'", "Bitte warten...", False, False)
                Else
                    WarteDialogAnzeigen(ParentForm, Anzahl_Progressschritte, "verbinde NTRIP", "Bitte warten...", False, False)
                End If

            ElseIf Disconnect Then
                Anzahl_Progressschritte += 1
                WarteDialogAnzeigen(ParentForm, Anzahl_Progressschritte, "trenne NTRIP", "Bitte warten...", False, False)
            End If

            'connect
            WarteDialogPerformStep(1)

            ' The reader is halted so the replies read by Schreibe_mit_Rückgabe are not taken by
            ' the reader thread.
            AutoReceive(False)
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")
            WarteDialogPerformStep(1)

            ' An empty reply to switching NMEA off is treated as a dead link: the device
            ' connection is closed without the corrections shutdown, and the GoTo skips to closing
            ' the dialog with Connect set to False.
            If Not Stop_NMEA() Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Connect = False
                GoTo Verbindungsaufbau_Abgebrochen
            End If
            ' Cleared so Akkuabfrage neither stops nor restarts output itself, since both are
            ' already off here; set again afterwards for later calls from outside.
            _CheckbatteryStatus_STOP_START_NMEA = False
            Akkuabfrage()
            _CheckbatteryStatus_STOP_START_NMEA = True
            If Connect Then
                Einstellungen.Laden()
                If _Verbindungstest_läuft Then Schreibe_mit_Rückgabe("#sic,,get,device.info.app_ver", Timeout, "app_ver")
                ' Rover mode is set before the data link and correction format are configured.
                Schreibe_mit_Rückgabe("#sic,,set,device.cur_sysmode,rover", Timeout, "sysmode")
                WarteDialogPerformStep(1)

                Stop_NMEA()
                WarteDialogPerformStep(1)

                ' With ControllerNTRIP the data link is Bluetooth and corrections come from the
                ' controller; otherwise the receiver's own cellular modem fetches them. Switching
                ' the data link is given double the default timeout.
                If ControllerNTRIPVerwenden Then
                    Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,BLUETOOTH", Timeout * 2, "cur_datalink") 'to BLUETOOTH
                Else
                    Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,CELLULAR_NET", Timeout * 2, "cur_datalink") 'to CELLULAR_NET
                End If
                WarteDialogPerformStep(1)

                ' The correction format name comes from Diff_Type_String_aus_Einstellungen.
                Schreibe_mit_Rückgabe("#sic,,set,gnss.base.difftype," & Diff_Type_String_aus_Einstellungen(), Timeout, "difftype")
                WarteDialogPerformStep(1)

                'Set CutAngle
                Schreibe_mit_Rückgabe("#sic,,set,gnss.cutangle," & Einstellungen.ElevationsMaske, Timeout, "cutangle")
                WarteDialogPerformStep(1)

                'enable to use GNSS system
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.enable.gps,all", Timeout, "gps")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.enable.glonass,all", Timeout, "glonass")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.enable.galileo,all", Timeout, "galileo")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.enable.bds,all", Timeout, "bds")
                ' GPS, GLONASS, Galileo and BeiDou are enabled and SBAS and QZSS disabled; the
                ' tracking commands below follow the same split.
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.disable.sbas,all", Timeout, "sbas")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.disable.qzss,all", Timeout, "qzss")
                WarteDialogPerformStep(1)

                'Track available satellites with cutAngle
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.track.gps,all", Timeout, "gps")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.track.glonass,all", Timeout, "glonass")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.track.galileo,all", Timeout, "galileo")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.track.bds,all", Timeout, "bds")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.untrack.sbas,all", Timeout, "sbas")
                Schreibe_mit_Rückgabe("#sic,,set,gnss.satellite.untrack.qzss,all", Timeout, "qzss")
                WarteDialogPerformStep(1)


                If ControllerNTRIPVerwenden Then


                    ' Cellular connect mode is set to manual on both paths.
                    Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.connect_mode,manual", Timeout, "connect_mode")
                    WarteDialogPerformStep(1)
                    Log_Verbindung.Verbindung_Internet_Start()
                    Log_Verbindung.Verbindung_RTK_Start()
                    ' Cleared before the start so only correction events after this point end the
                    ' wait below.
                    _Korrekturdaten_empfangen = False

                    ' Removing the handler before adding it keeps repeated connects from attaching
                    ' Sende_aktuelle_Korrekturdaten more than once.
                    RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    ControllerNTRIP.StartNTRIP()
                    AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    WarteDialogPerformStep(1)

                Else
                    'APN
                    'APN Benutzername
                    'APN Kennwort
                    'NTRIP-Caster IP-Adresse
                    'NTRIP-Caster Port-Nummer
                    'Login-Benutzername
                    'Login-Kennwort
                    'Mountpunkt
                    Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.workpara,NTRIP|" & Einstellungen.NtripIpAdresse & "|" & Einstellungen.NtripPort & "|" & Einstellungen.NtripBenutzername & "|" & Einstellungen.NtripPasswort & "|" & Einstellungen.NtripMountPoint, Timeout, "workpara")
                    ' The NTRIP work parameters sent just before are pipe-separated in this order:
                    ' mode, caster address, port, user, password, mountpoint; the APN settings
                    ' follow.
                    Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn," & Einstellungen.APN, Timeout, "apn")
                    Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn_user," & Einstellungen.APN_Benutzername, Timeout, "apn_user")
                    Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn_password," & Einstellungen.APN_Kennwort, Timeout, "apn_password")

                    Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.connect_mode,manual", Timeout, "connect_mode")
                    WarteDialogPerformStep(1)

                    Log_Verbindung.Verbindung_Internet_Start()
                    Log_Verbindung.Verbindung_RTK_Start()

                    ' Starting the receiver's own NTRIP session is given twice the default
                    ' timeout.
                    Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.start_connect", Timeout * 2, "connect")
                    WarteDialogPerformStep(1)

                    ' Signal strength and network type are only gathered on the receiver-modem
                    ' path.
                    Signalstärke_abfragen()
                    WarteDialogPerformStep(1)
                End If
                Log_Verbindung.Verbindung_RTK_Ende()
                Log_Verbindung.Verbindung_Internet_Ende()


                ' Output and reader are restarted before the wait below, so the wait runs with the
                ' reader active.
                Start_NMEA()
                WarteDialogPerformStep(1)

                AutoReceive(True)

                If ControllerNTRIPVerwenden Then
                    'auf Korrekturdaten warten
                    WarteDialogPerformStepMitInfoText("warte auf Korrekturdaten...")
                    Dim Warteuhr As New Stopwatch
                    Warteuhr.Start()
                    ' Polls every 100 ms with DoEvents; if no correction event arrives within 30
                    ' seconds, a timeout is logged and Connect becomes False, which ends up in
                    ' _Echtzeitkorrekturen_verbunden.
                    While _Korrekturdaten_empfangen = False
                        Thread.Sleep(100)
                        Application.DoEvents()
                        If Warteuhr.ElapsedMilliseconds > 30000 Then
                            Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)
                            Connect = False
                            Exit While
                        End If
                    End While
                    WarteDialogPerformStep(1)
                End If

            ElseIf Disconnect Then
                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()
                ' The handler is detached before stopping so no further corrections are written,
                ' then the data link is returned to the cellular modem.
                If ControllerNTRIPVerwenden Then
                    RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    ControllerNTRIP.StopNTRIP()
                    Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,CELLULAR_NET", Timeout * 2, "cur_datalink") 'to CELLULAR_NET
                    WarteDialogPerformStep(1)
                Else
                    Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.stop_connect", Timeout, "connect")
                    WarteDialogPerformStep(1)
                End If

                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Start_NMEA()
                AutoReceive(True)
            End If
            WarteDialogPerformStep(1)
        Catch ex As Exception
            ' Any exception is shown to the user; the code after the label still closes the dialog
            ' and restores the cursor.
            Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
        End Try

' Reached both at the normal end and by the GoTo after a failed Stop_NMEA.
Verbindungsaufbau_Abgebrochen:

        WarteDialogSchließen()
        Cursor_Default()
        _Echtzeitkorrekturen_verbunden = Connect
    End Sub

    ''' <summary>
    ''' CorrectionsUpdate handler: marks that corrections arrived and writes the controller's latest
    ''' correction data to the receiver. Exceptions only break into an attached debugger and go no
    ''' further.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try
            _Korrekturdaten_empfangen = True
            Schreibe(ControllerNTRIP.MostRecentCorrections, False)
        Catch ex As Exception
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub
    ''' <summary>
    ''' Switches off standard NMEA and PSIC output. Only the first reply decides the result: True
    ''' when it is non-empty after trimming, which VerbindungAufbauen uses as its liveness check.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        Dim Rückmeldung As String = String.Empty
        Rückmeldung = Schreibe_mit_Rückgabe("#sic,,set,gnss.nmea.all,off", 3000, "off")
        Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.all,off", 5000, "off")

        Return Rückmeldung.Trim <> String.Empty
    End Function

    ''' <summary>
    ''' Enables PSIC sentences on change under protocol sic_1.2, logs GGA, GST, GSA and GSV, and
    ''' ends on sic_2.0, the version the other command sequences set before they start.
    ''' </summary>
    Private Sub Start_NMEA()
        Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", 5000, "aat")
        Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_1.2", 1000, "sic")
        Schreibe_mit_Rückgabe("#sic,,log,gga,ontime,1", 5000, "gga")
        Schreibe_mit_Rückgabe("#sic,,log,gst,ontime,1", 5000, "gst")
        Schreibe_mit_Rückgabe("#sic,,log,gsa,ontime,1", 5000, "gsa")
        Schreibe_mit_Rückgabe("#sic,,log,gsv,ontime,1", 5000, "gsv")

        'vorsichtshalber
        Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")
    End Sub


    ''' <summary>
    ''' Maps the configured correction format to the receiver's difftype name: CMR and CMR+ both
    ''' give 'CMR', RTCM 2.3 gives 'RTCM23', and RTCM 3 or any other value gives 'RTCM30'.
    ''' </summary>
    Private Function Diff_Type_String_aus_Einstellungen() As String
        'CMR
        'RTCM23
        'RTCM30  'Default
        'OmniSTar VBS
        'RTK DataLink
        'External RTD

        Select Case Einstellungen.KorrekturSignal
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus : Diff_Type_String_aus_Einstellungen = "CMR"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3 : Diff_Type_String_aus_Einstellungen = "RTCM23"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3 : Diff_Type_String_aus_Einstellungen = "RTCM30"
            Case Else : Diff_Type_String_aus_Einstellungen = "RTCM30"
        End Select
    End Function

    ''' <summary>
    ''' Passing False only clears the flag and waits 100 ms to let the running reader notice; the
    ''' thread is not joined.
    ''' </summary>
    Private Sub AutoReceive(ByVal NMEA As Boolean)
        Try
            lesen = NMEA
            If lesen Then
                ' Each call with True starts a new background thread, which ends once the flag is
                ' cleared or a newer one has started.
                Dim thdAutoReceive As New Thread(AddressOf AutoReceive2)
                thdAutoReceive.IsBackground = True
                _LeseThread = thdAutoReceive
                thdAutoReceive.Start()
            Else
                Thread.Sleep(100)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reader loop: appends new input to x, lets GetNmeaString consume every complete line, and
    ''' keeps the unfinished tail for the next pass. The inner loop repeats until GetNmeaString
    ''' returns its input unchanged, which happens once only a tail without a line break remains.
    ''' Each pass then sleeps 200 ms.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim x As String = ""
        While lesen AndAlso Thread.CurrentThread Is _LeseThread
            Try
                x &= Lese()

                Dim y As String = ""
                While y <> x
                    y = x
                    x = GetNmeaString(x)
                End While
                Thread.Sleep(200)
            Catch ex As Exception
                ' A thread abort is ignored; any other error clears lesen, which stops reading
                ' until AutoReceive(True) is called again, and is written to the error log file.
                If Not (TypeOf ex Is ThreadAbortException) Then
                    lesen = False
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Processes every split part but the last, which may be a partial line, and returns that last
    ''' part as the carry-over. Example: a GGA line, a line break and '$GPG' queues the GGA line and
    ''' returns '$GPG'. With no line break at all the input comes back unchanged.
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String
        Dim Zeilen() As String = strNMEA.Split(Environment.NewLine)
        If Zeilen.Length >= 2 Then
            For i As Integer = 0 To Zeilen.Length - 2
                If Zeilen(i).Trim <> String.Empty Then
                    Dim zeile As String = Zeilen(i).Trim
                    If zeile.StartsWith("$") Then
                        'Interessant sind lediglich die Sätze GSA, GGA, GST, GSV und $PSIC
                        If zeile.Contains("GSA") OrElse zeile.Contains("GGA") OrElse zeile.Contains("GST") OrElse zeile.Contains("GSV") Then
                            ' The add runs under a lock on the list because this code runs on the
                            ' reader thread.
                            SyncLock Me._NmeaLines
                            Me._NmeaLines.Add(Zeilen(i))
                            End SyncLock
                        ElseIf zeile.Contains("PSIC") Then
                            Try
                                ' Fields 3 and 4 are stored negated as Y and X level angles, field
                                ' 5 as heading. The dot is swapped for a comma before conversion,
                                ' so parsing relies on the current culture using a comma as
                                ' decimal separator; example '1.25' in field 3 gives Y = -1.25.
                                ' Short or unparsable lines leave the previous values.
                                Dim Zeilenwerte() As String = zeile.Split(",")
                                If Zeilenwerte.Length > 5 Then
                                    _Libelle_Winkel_Y = -Convert.ToDouble(Zeilenwerte(3).Replace(".", ","))
                                    _Libelle_Winkel_X = -Convert.ToDouble(Zeilenwerte(4).Replace(".", ","))
                                    _Richtungswinkel = Convert.ToDouble(Zeilenwerte(5).Replace(".", ","))
                                End If
                            Catch
                            End Try
                        End If
                    End If
                End If
            Next
            Return Zeilen(Zeilen.Length - 1)
        Else
            Return strNMEA
        End If
    End Function


    ''' <summary>
    ''' Sends one command and collects the reply. Without WaitFor it defers to Lese_mit_Timeout with
    ''' '*'; otherwise it polls Lese every 20 ms until a case-insensitive Like match finds WaitFor
    ''' or TimeOut milliseconds pass, and returns whatever was read, which may be empty or hold
    ''' other output. Because Like is used, characters such as '*', '?', '#' or '[' in WaitFor act
    ''' as wildcards.
    ''' </summary>
    Private Function Schreibe_mit_Rückgabe(ByVal text As String, ByVal TimeOut As Integer, Optional WaitFor As String = "") As String
        Schreibe(text, 0, False, True, False)
        Dim Rückgabe As String = String.Empty
        If WaitFor Is Nothing OrElse WaitFor = String.Empty Then
            Rückgabe = Lese_mit_Timeout(TimeOut, "*")
        Else
            Dim SW As New Stopwatch
            SW.Start()
            While SW.ElapsedMilliseconds < TimeOut
                Rückgabe &= Lese()
                If (Rückgabe.ToLower Like "*" & WaitFor.ToLower & "*") Then Exit While
                Thread.Sleep(20)
                Application.DoEvents()
            End While
            SW.Stop()
        End If


        ' Every call in this class passes a non-zero TimeOut, so each reply, even an empty one, is
        ' logged.
        If Rückgabe <> String.Empty OrElse TimeOut <> 0 Then
            Log_Verbindung.Empfange_Rückgabe(Rückgabe)
        End If
        Thread.Sleep(100)
        Schreibe_mit_Rückgabe = Rückgabe
    End Function

    ''' <summary>
    ''' Fetches the caster's source table through the receiver's modem and parses it into
    ''' mountpoints. Any open session is closed, only the device link is opened, the cellular data
    ''' link and APN are set, and NTRIP is started in interactive mode with the caster address and
    ''' port from the settings and empty user, password and mountpoint fields. The connection is
    ''' closed again before parsing.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Log_Verbindung.Mountpointliste_Start()
        If Antenne_verbunden Then Antenne_trennen()

        WarteDialogAnzeigen(ParentForm, 6, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

        Einstellungen.Laden()
        Antenne_verbinden(True)
        WarteDialogPerformStep(1)

        Dim Ergebnis As String = String.Empty
        ' These 1-second waits for 'sic' end on the first text containing it; the replies are not
        ' checked.
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_2.0", 1000, "sic")
        Stop_NMEA()

        WarteDialogPerformStep(1)
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,device.cur_sysmode,ROVER", 1000, "sic")

        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,CELLULAR_NET", 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn," & Einstellungen.APN, 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn_user," & Einstellungen.APN_Benutzername, 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,network.cellular_net.apn_password," & Einstellungen.APN_Kennwort, 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,get,network.cellular_net.csq", 1000, "sic")

        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.workpara,interactive_mode|" & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & "|" & Einstellungen.Mountpointliste_ermitteln_NtripPort & "|||", 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.start_connect", 1000, "sic")
        Ergebnis = Schreibe_mit_Rückgabe("#sic,,get,transportation.ntrip.status", 1000, "sic")

        WarteDialogPerformStep(1)


        Dim Sourcetable As String = String.Empty
        ' Up to three attempts: each waits up to 10 seconds for a 'SOURCETABLE' marker after the
        ' request, then up to 30 seconds more for 'ENDSOURCETABLE'; an attempt that gets the end
        ' marker stops the loop. Sourcetable is cleared at the start of each collection, so only
        ' the last attempt's text is parsed.
        For Durchlauf As Integer = 1 To 3
            'Und dann mit dem Empfangen der Sourcetable beginnen 
            Ergebnis = Schreibe_mit_Rückgabe("#sic,,get,transportation.ntrip.sourcetable", Timeout, "")
            Dim SW As New Stopwatch
            SW.Start()
            While Not Ergebnis.Contains("SOURCETABLE")
                Ergebnis &= Lese()
                If SW.ElapsedMilliseconds > 10000 Then Exit While
                Thread.Sleep(200)
            End While
            SW.Stop()
            WarteDialogPerformStep(1)

            Sourcetable = String.Empty
            If Ergebnis.Contains("SOURCETABLE") Then
                Dim Sourceable_SW As New Stopwatch
                Sourceable_SW.Start()
                While Sourceable_SW.ElapsedMilliseconds <= 30000
                    Sourcetable &= Lese()
                    If Sourcetable.Contains("ENDSOURCETABLE") Then Exit While
                    Thread.Sleep(200)
                End While
                Sourceable_SW.Stop()
            End If
            If Sourcetable.Contains("ENDSOURCETABLE") Then Exit For
        Next
        WarteDialogPerformStep(1)

        Ergebnis = Schreibe_mit_Rückgabe("#sic,,set,transportation.ntrip.stop_connect", 1000, "sic")
        Antenne_trennen()
        ' When no table arrived, NTRIP_Sourcetable_ermittle_Mountpoints receives an empty string.
        Dim Mountpoints As List(Of String) = NTRIP_Sourcetable_ermittle_Mountpoints(Sourcetable)

        WarteDialogPerformStep(1)
        WarteDialogSchließen()
        Log_Verbindung.Mountpointliste_Ende()
        Return Mountpoints
    End Function
#End Region



    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.1185
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
        Get
            Unterstützt_ControllerNTRIP = True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Richtungswinkel As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The level angles and heading return the last PSIC values, or NaN after a disconnect.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Libelle_Winkel_X = _Libelle_Winkel_X
        End Get
    End Property

    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Libelle_Winkel_Y = _Libelle_Winkel_Y
        End Get
    End Property

    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            Richtungswinkel = _Richtungswinkel
        End Get
    End Property
End Class
