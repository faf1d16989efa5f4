Option Explicit On

Imports InTheHand.Net.Bluetooth
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Funktionen

''' <summary>
''' Antennenverbindung und -befehle für die South Galaxy G1
''' </summary>
''' <remarks></remarks>
Public Class GNSS_South_Galaxy_G1
    Inherits GNSS_Antenne_Basis

    Private Const MilliSecondsWait As Integer = 50
    ''' <summary>
    ''' True only while Verbindungstest runs; no other code here reads it.
    ''' </summary>
    Private _Verbindungstest_läuft As Boolean = False
    ''' <summary>
    ''' Written only at the end of VerbindungAufbauen, so it reflects the last connect or disconnect
    ''' attempt.
    ''' </summary>
    Private _Echtzeitkorrekturen_verbunden As Boolean = False

    ''' <summary>
    ''' Holds Date's default value (Nothing) until Akkuabfrage first parses a valid reply, and is
    ''' updated only on a successful parse.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Nothing  'Uhrzeit der letzten Abfrage
    ''' <summary>
    ''' -1 means no valid reading yet; otherwise a fraction, e.g. a reply field "85*.." gives 0.85.
    ''' </summary>
    Private _BatteryStatus As Single = -1

    ''' <summary>
    ''' Tells Akkuabfrage whether it must stop and restart NMEA output itself. It is False until the
    ''' first VerbindungAufbauen, which calls Akkuabfrage with NMEA already stopped and then sets it
    ''' True.
    ''' </summary>
    Private _CheckbatteryStatus_STOP_START_NMEA As Boolean = False

    ''' <summary>
    ''' Default wait for command replies in milliseconds; the cur_datalink and network.init commands
    ''' use twice this value.
    ''' </summary>
    Private Timeout As Integer = 30000

    ''' <summary>
    ''' Run flag for the reader thread, written by the UI side (AutoReceive) and by the reader
    ''' itself after an error. It starts True even though no reader thread exists yet, so
    ''' Akkuabfrage may stop and restart a reader that was never running.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' The current reader thread; an older thread that sees it is no longer this one leaves its
    ''' loop.
    ''' </summary>
    Private _LeseThread As Thread

    ''' <summary>
    ''' NaN until the first $PSIC line is parsed, and reset to NaN by Antenne_trennen so stale tilt
    ''' values are not reported after disconnecting.
    ''' </summary>
    Private _Libelle_Winkel_X As Double = Double.NaN
    Private _Libelle_Winkel_Y As Double = Double.NaN
    Private _Richtungswinkel As Double = Double.NaN

    Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.SOUTH_GALAXY_G1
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

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Test der Antennen- und Internetverbindung
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Verbindungstest()

        ' Set for the whole test and cleared only at the end; an exception in between would leave
        ' it True.
        _Verbindungstest_läuft = True

        'Bei laufender Antennenverbindung die Verbindung temporär trennen:
        If Antenne_verbunden Then Antenne_trennen()

        Log_Verbindung.Logeinträge.Clear()
        Log_Verbindung.Init_Verbindungstest()

        ' A full connect, including the NTRIP setup in VerbindungAufbauen; the antenna result is
        ' logged inside Antenne_verbinden.
        Antenne_verbinden()

        'Prüfen ob Internetverbindung aufgebaut werden kann:
        If Antenne_verbunden Then

            ' The full disconnect also closes the network link. The internet check below opens its
            ' own device-only connection.
            Antenne_trennen()

            ' The internet check runs only when Verbindungsart is 0; for other values the log
            ' shows only the antenna result.
            If Einstellungen.Verbindungsart = 0 Then

                ' Pause between the disconnect above and the reconnect that
                ' Mountpointliste_ermitteln performs.
                Threading.Thread.Sleep(2500)

                ' A non-empty mountpoint list counts as proof of internet access, because the
                ' receiver could download the caster's source table.
                Dim mp = Mountpointliste_ermitteln()
                If mp.Count > 0 Then
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)
                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If

                ' Mountpointliste_ermitteln already disconnects at its end, so this only acts if
                ' the connection is still reported as open.
                If Antenne_verbunden Then Antenne_trennen()

            End If

        End If

        Log_Verbindung.Log_anzeigen()

        _Verbindungstest_läuft = False

    End Sub

    ''' <summary>
    ''' Kommunikation mit der Antenne beenden
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)

        Log_Verbindung.Verbindung_trennen_Start()

        ' The device-only path skips Echtzeitkorrekturen_trennen. VerbindungAufbauen uses it when
        ' the receiver does not answer, so this path cannot re-enter VerbindungAufbauen.
        If nur_Geräteverbindung_trennen Then
            AutoReceive(False)
        Else
            ' Echtzeitkorrekturen_trennen sends network.close and then restarts NMEA and the
            ' reader, which the next line stops again before the interface closes.
            Echtzeitkorrekturen_trennen()
            AutoReceive(False)
        End If

        Schnittstelle_schließen()

        _Libelle_Winkel_X = Double.NaN
        _Libelle_Winkel_Y = Double.NaN
        _Richtungswinkel = Double.NaN

        Log_Verbindung.Verbindung_trennen_Ende()

    End Sub

    ''' <summary>
    ''' Kommunikation mit der Antenne starten
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean

        Log_Verbindung.Verbindung_Start()

        Cursor_Waitcursor()
        ' Schnittstelle_öffnen decides success; the rest of the setup is skipped if it fails.
        Dim Verbindung_OK = Schnittstelle_öffnen()
        If Verbindung_OK Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If
        Log_Verbindung.Verbindung_Ende()

        If Verbindung_OK Then

            'Hinweis: Ohne Wartezeit kein Start nach permanenter Verbindungstrennung
            Threading.Thread.Sleep(250)

            ' The device-only mode is used by Mountpointliste_ermitteln, which configures the
            ' network itself and must not start NMEA output or the reader.
            If nur_Geräteverbindung_initialisieren = False Then
                VerbindungAufbauen(True, False)
            End If

        End If

        Cursor_Default()
        ' Returns the base-class connection state rather than Verbindung_OK, because
        ' VerbindungAufbauen may have closed the device again when it got no reply.
        Return Antenne_verbunden

    End Function

    ''' <summary>
    ''' Echtzeitkorrekturen trennen
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Echtzeitkorrekturen_trennen()

        ' Takes the disconnect branch: network.close, then NMEA and the reader are restarted.
        VerbindungAufbauen(False, True)

    End Sub

    ''' <summary>
    ''' Echtzeitkorrekturen verbinden
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Echtzeitkorrekturen_verbinden()

        ' Repeats the complete setup (rover mode, correction format, network parameters,
        ' network.init), not only the network start.
        VerbindungAufbauen(True, False)

    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    ''' <summary>
    ''' Globale Variable für Status der Akku-Ladung (Ladung 90% = 0.9)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            Return _BatteryStatus
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as AkkuStatus.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            Return AkkuStatus
        End Get
    End Property

    ''' <summary>
    ''' Akku-Ladezustand abfragen
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)

        ' The reader is paused only if this method is responsible for NMEA and a reader is flagged
        ' as running; the flag is kept so the same state can be restored at the end.
        Dim Leser_aktiv As Boolean = _CheckbatteryStatus_STOP_START_NMEA AndAlso lesen
        If Leser_aktiv Then AutoReceive(False)
        ' When the flag is False the caller has already stopped NMEA, so no commands are sent here
        ' that would restart it early.
        If _CheckbatteryStatus_STOP_START_NMEA Then Stop_NMEA()

        Dim Antwort As String = Schreibe_mit_Rückgabe("#sic,,get,device.power_level", Timeout, "power_level")
        ' If other output comes before the reply, the text is cut at the first "@SIC" and kept up
        ' to the first CR (CChar takes the first character of NewLine). With no "@SIC" at all,
        ' Substring(-1) throws, the exception is ignored and the check below rejects the reply.
        If Antwort.StartsWith("@SIC") = False Then
            Try
                Antwort = Antwort.Substring(Antwort.IndexOf("@SIC"))
                If Antwort.Contains(Environment.NewLine) Then
                    Antwort = Antwort.Split(CChar(Environment.NewLine))(0)
                End If
            Catch ex As Exception
            End Try
        End If

        If Antwort.StartsWith("@SIC") Then
            Dim Felder() As String = Antwort.Split(","c)
            ' Only a reply with exactly six comma fields is accepted, and the value is field 5
            ' before its checksum "*". On any mismatch the previous status and timestamp stay
            ' unchanged.
            If Felder.Length = 6 Then
                If Felder(5).Contains("*") Then
                    Dim Akkustatus As String = Felder(5).Substring(0, Felder(5).IndexOf("*"))
                    If IsNumeric(Akkustatus) Then
                        _BatteryStatus = Convert.ToSingle(Akkustatus) / 100
                        _BatteryStatus_Prüfuhrzeit = Now
                    End If
                End If
            End If
        End If

        ' Restores in reverse order: NMEA output first, then the reader, so the reader does not
        ' start before sentences flow again.
        If _CheckbatteryStatus_STOP_START_NMEA Then Start_NMEA()
        If Leser_aktiv Then AutoReceive(True)

    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sets the base-class _Signalstärke: -1 unknown, 0 for CSQ 99 or above, otherwise the CSQ
    ''' scaled to a fraction. If several matching lines arrive, the last one wins.
    ''' </summary>
    Private Sub Signalstärke_abfragen()

        _Signalstärke = -1
        Try

            Dim Antwort As String = Schreibe_mit_Rückgabe("#sic,,get,network.csq", 2500, "csq")

            If Antwort.ToUpper.Contains("CSQ") Then

                ' Splits on CR only; leading LF characters stay on the lines, which is harmless
                ' because Contains is used.
                Dim Zeilen() As String = Antwort.Split(CChar(Environment.NewLine))

                For i = 0 To Zeilen.Length - 1

                    If Zeilen(i).Contains("@SIC") AndAlso Zeilen(i).Contains("CSQ") Then
                        Log_Verbindung.Log(Zeilen(i), False)

                        Dim Felder() As String = Zeilen(i).Split(","c)

                        ' The CSQ value is field 5, with any "*checksum" removed.
                        If Felder.Length >= 6 Then
                            Dim s As String = Felder(5)

                            If s.Contains("*") Then
                                s = s.Substring(0, s.IndexOf("*")).Trim
                            End If

                            If IsNumeric(s) Then
                                Dim CSQ_Wert As Integer = CInt(s)

                                ' CSQ 0–31 is scaled linearly to percent. For example, CSQ 20
                                ' gives 100/31*20 ≈ 64.5, so 65% and 0.65. CSQ 10 gives 32%, which
                                ' is logged as an error because it is 33% or below.
                                If CSQ_Wert >= 0 AndAlso CSQ_Wert <= 31 Then
                                    Dim intSignalstärke As Integer = CInt(100 / 31 * CSQ_Wert)
                                    Log_Verbindung.Log("Signalstärke: " & intSignalstärke & "%", intSignalstärke <= 33)
                                    _Signalstärke = CSng(intSignalstärke / 100)

                                ElseIf CSQ_Wert >= 99 Then
                                    _Signalstärke = 0
                                Else
                                    _Signalstärke = -1
                                End If
                            End If
                        End If

                    End If

                Next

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
    ''' Kalibrieren
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Antenne_konfigurieren()

        ' Two independent steps follow, accelerometer then magnetometer; declining one does not
        ' skip the other.
        If Messagebox_mit_Standardbuttons_anzeigen("Beschleunigungssensor kalibrieren?" & Environment.NewLine & Environment.NewLine & "HINWEIS: bitte die G1 vorab exakt gerade fixieren und während der Kalibrierung nicht bewegen.",
                                                   MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then

            ' 13 progress steps: three for setup and up to ten for calibration progress, one per
            ' 10%.
            WarteDialogAnzeigen(ParentForm, 13, "kalibriere Beschleunigung...", "Bitte warten...", False, True)

            ' Remembers whether the reader was running so Kalibrierung_beenden restores only that
            ' state.
            Dim Leser_aktiv As Boolean = lesen
            AutoReceive(False)
            Stop_NMEA()
            WarteDialogPerformStep(1)

            ' Turns on $PSIC output on change; these lines carry the calibration percentage read
            ' in the loop below.
            Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", Timeout, "sicaat")
            WarteDialogPerformStep(1)
            Schreibe_mit_Rückgabe("#sic,,set,sensor.acc", Timeout, "acc")

            WarteDialogPerformStep(1)

            Dim myStopwatch As Stopwatch = New Stopwatch
            myStopwatch.Start()

            Dim Empfangsstring As String = String.Empty
            Dim alteKal As Integer = 0
            Dim neueKal As Integer = 0

            ' Polls for up to 60 s. Every $PSIC line with a numeric field 13 clears the buffer and
            ' advances the progress bar by the change in tens, e.g. 30 → 60 adds 3 steps. A value
            ' of 100 ends the wait.
            While myStopwatch.ElapsedMilliseconds < 60000

                Empfangsstring &= Lese()
                Dim Meldungen() As String = Empfangsstring.Split(CChar(Environment.NewLine))
                If Meldungen.Length > 0 Then
                    For i = Meldungen.Length - 1 To 0 Step -1
                        Dim akt = Meldungen(i)
                        If akt.Trim.StartsWith("$PSIC") Then
                            Dim Bauteile = akt.Split(","c)
                            'Bauteile(13) = Kalibriergrad ACC
                            'Bauteile(14) = Kalibriergrad GN (EN)
                            If (Bauteile.Length > 13) AndAlso IsNumeric(Bauteile(13)) Then
                                Empfangsstring = String.Empty
                                alteKal = neueKal
                                neueKal = CInt(Bauteile(13))
                                WarteDialogPerformStep(CInt((neueKal - alteKal) / 10))
                                If neueKal = 100 Then
                                    Exit While
                                End If
                            End If
                        End If
                    Next
                End If

                ' DoEvents keeps the wait dialog painted and lets a click on cancel register
                ' before the check below.
                Thread.Sleep(250)
                Application.DoEvents()

                If WarteDialogAbgebrochen() Then
                    Messagebox_mit_Standardbuttons_anzeigen("Kalibrierung abgebrochen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
                    Kalibrierung_beenden(Leser_aktiv)
                    WarteDialogSchließen()
                    Return
                End If

            End While

            myStopwatch.Stop()

            ' On timeout only a warning is shown, and the reader state is restored either way;
            ' this step shows no success message.
            If neueKal <> 100 Then
                Messagebox_mit_Standardbuttons_anzeigen("Die Kalibrierung konnte nicht innerhalb der üblichen Zeit abgeschlossen werden." & Environment.NewLine & Environment.NewLine &
                                                        "Bitte stellen Sie sicher, dass die G1 genügend Satelliten empfängt und während des gesamten Vorgangs nicht bewegt wird." _
                                                        , MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If

            Kalibrierung_beenden(Leser_aktiv)
            WarteDialogSchließen()

        End If

        If Messagebox_mit_Standardbuttons_anzeigen("Magnetsensor kalibrieren?" & Environment.NewLine & Environment.NewLine & "HINWEIS: bitte die G1 während der gesamten Kalibrierung langsam und wiederholt um alle drei Achsen drehen und bewegen.",
                                                   MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then

            WarteDialogAnzeigen(ParentForm, 13, "kalibriere Magnetsensor...", "bitte G1 um alle Achsen drehen", False, True)

            Dim Leser_aktiv As Boolean = lesen
            AutoReceive(False)
            Stop_NMEA()
            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", Timeout, "sicaat")
            WarteDialogPerformStep(1)
            ' Starts the magnetometer calibration; its percentage is read from $PSIC field 14
            ' instead of field 13.
            Schreibe_mit_Rückgabe("#sic,,set,sensor.mag", Timeout, "mag")
            WarteDialogPerformStep(1)

            ' Checks for cancel once more before the 120 s wait starts.
            If WarteDialogAbgebrochen() Then
                Kalibrierung_beenden(Leser_aktiv)
                WarteDialogSchließen()
                Return
            End If

            Dim myStopwatch As Stopwatch = New Stopwatch
            myStopwatch.Start()

            Dim Empfangsstring As String = String.Empty
            Dim alteKal As Integer = 0
            Dim neueKal As Integer = 0

            ' Same polling scheme as the accelerometer step, but with twice the time and field 14,
            ' so only the magnetometer's progress counts.
            While myStopwatch.ElapsedMilliseconds < 120000

                Empfangsstring &= Lese()
                Dim Meldungen() As String = Empfangsstring.Split(CChar(Environment.NewLine))
                If Meldungen.Length > 0 Then
                    For i = Meldungen.Length - 1 To 0 Step -1
                        Dim akt = Meldungen(i)
                        If akt.Trim.StartsWith("$PSIC") Then
                            Dim Bauteile = akt.Split(","c)
                            'Bauteile(13) = Kalibriergrad ACC
                            'Bauteile(14) = Kalibriergrad GN (EN)
                            If (Bauteile.Length > 14) AndAlso IsNumeric(Bauteile(14)) Then
                                Empfangsstring = String.Empty
                                alteKal = neueKal
                                neueKal = CInt(Bauteile(14))
                                WarteDialogPerformStep(CInt((neueKal - alteKal) / 10))
                                If neueKal = 100 Then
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
                    Kalibrierung_beenden(Leser_aktiv)
                    WarteDialogSchließen()
                    Return
                End If

            End While

            myStopwatch.Stop()

            If neueKal <> 100 Then
                Messagebox_mit_Standardbuttons_anzeigen("Die Kalibrierung konnte nicht innerhalb der üblichen Zeit abgeschlossen werden." & Environment.NewLine & Environment.NewLine &
                                                        "Bitte stellen Sie sicher, dass die G1 genügend Satelliten empfängt und wiederholt um alle drei Achsen gedreht wird." _
                                                        , MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            Else
                Messagebox_mit_Standardbuttons_anzeigen("Kalibrierung erfolgreich abgeschlossen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            End If

            Kalibrierung_beenden(Leser_aktiv)
            WarteDialogSchließen()

        End If

    End Sub

    ''' <summary>
    ''' Verbindung für die Echtzeitkorrekturen aufbauen oder trennen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerbindungAufbauen(ByVal Connect As Boolean, ByVal Disconnect As Boolean)

        ' Connect and Disconnect select the branch. If both are False, only the common part runs:
        ' protocol setting, NMEA stop and battery query.
        Cursor_Waitcursor()

        Try

            ' Progress scale: 2 common steps, plus 8 for connecting or 1 for disconnecting.
            Dim progressMaximum As Integer = 2
            If Connect Then
                ' Settings are loaded here only to choose the dialog text; they are loaded again
                ' before the commands are built.
                Einstellungen.Laden()
                progressMaximum += 8
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
                    WarteDialogAnzeigen(ParentForm, progressMaximum, "wähle '" & Einstellungen.NtripBenutzername & "'", "Bitte warten...", False, False)
                Else
                    WarteDialogAnzeigen(ParentForm, progressMaximum, "verbinde NTRIP", "Bitte warten...", False, False)
                End If
            ElseIf Disconnect Then
                progressMaximum += 1
                WarteDialogAnzeigen(ParentForm, progressMaximum, "trenne NTRIP", "Bitte warten...", False, False)
            End If
            WarteDialogPerformStep(1)

            ' Stops the reader so that Schreibe_mit_Rückgabe alone reads the command replies.
            AutoReceive(False)
            'Erst einmal NMEA stoppen:
            Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_1.2", 1000, "sic")
            ' An empty reply to "unlog,all" is treated as a receiver that is not answering. The
            ' device-only disconnect avoids recursing into this method, and Connect = False leaves
            ' the corrections flag False.
            If Stop_NMEA() = False Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Connect = False
                GoTo lblEndeVerbindungAufbauen
            End If

            ' NMEA is already stopped here, so Akkuabfrage must not stop or restart it. Afterwards
            ' the flag is set so later calls handle NMEA themselves.
            _CheckbatteryStatus_STOP_START_NMEA = False
            Akkuabfrage()
            _CheckbatteryStatus_STOP_START_NMEA = True

            If Connect Then

                Einstellungen.Laden()
                ' Switches to rover mode, then stops NMEA once more before the network link is
                ' chosen.
                Schreibe_mit_Rückgabe("#sic,,set,device.sys_mode,rover", Timeout, "sys_mode")
                WarteDialogPerformStep(1)
                Stop_NMEA()
                WarteDialogPerformStep(1)
                ' Selecting the network datalink gets twice the normal wait time.
                Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,network", Timeout * 2, "cur_datalink")
                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("#sic,,set,gnss.rover.diff_type," & Diff_Type_String_aus_Einstellungen, Timeout, "diff_type")
                WarteDialogPerformStep(1)

                ' The elevation mask from the settings becomes the rover cut angle.
                Schreibe_mit_Rückgabe("#sic,,set,gnss.rover.cutangle," & Einstellungen.ElevationsMaske, Timeout, "cutangle")
                WarteDialogPerformStep(1)

                ' In the Telefon profile, allpara selects GSM mode with NtripBenutzername as the
                ' dial entry and leaves the caster fields empty. Otherwise it selects GPRS and
                ' passes caster address, port, mountpoint, user:password and the APN data, all
                ' separated by "|".
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
                    Schreibe_mit_Rückgabe("#sic,,set,network.allpara," &
                                          "||1" & "|" & Einstellungen.NtripBenutzername &
                                          "|MODEGSM" &
                                          "|MODENTRIP|" & "|" & "|" & "|" &
                                          ":" & "|" & "|" & "|", Timeout, "allpara")
                Else
                    Schreibe_mit_Rückgabe("#sic,,set,network.allpara," &
                                          "|||" & "|MODEGPRS" &
                                          "|MODENTRIP|" & Einstellungen.NtripIpAdresse & "|" & Einstellungen.NtripPort & "|" & Einstellungen.NtripMountPoint & "|" & Einstellungen.NtripBenutzername & ":" & Einstellungen.NtripPasswort & "|" & Einstellungen.APN & "|" & Einstellungen.APN_Benutzername & "|" & Einstellungen.APN_Kennwort & "||OFF|OFF||", Timeout, "allpara")
                End If

                WarteDialogPerformStep(1)

                Log_Verbindung.Verbindung_Internet_Start()
                Log_Verbindung.Verbindung_RTK_Start()

                ' Starts the network connection with twice the normal timeout; the reply is not
                ' evaluated.
                Schreibe_mit_Rückgabe("#sic,,set,network.init",
                    Timeout * 2, "init")

                WarteDialogPerformStep(1)

                ' Reads the mobile signal level after network.init and logs it into the connection
                ' log.
                Signalstärke_abfragen()

                WarteDialogPerformStep(1)

                Log_Verbindung.Verbindung_RTK_Ende()
                Log_Verbindung.Verbindung_Internet_Ende()

                ' NMEA output starts before the reader, so the reader finds sentences from its
                ' first iteration.
                Start_NMEA()
                WarteDialogPerformStep(1)
                AutoReceive(True)

            ElseIf Disconnect Then

                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()

                ' Closes the correction link, then NMEA and the reader are restarted so positions
                ' keep arriving without corrections.
                Schreibe_mit_Rückgabe("#sic,,set,network.close", Timeout, "network")
                WarteDialogPerformStep(1)

                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()

                Start_NMEA()
                AutoReceive(True)

            End If
            WarteDialogPerformStep(1)


        Catch ex As Exception
            ' If a connect fails while the reader is stopped, the corrections flag is cleared and
            ' NMEA and the reader are restarted on a best-effort basis. The disconnect branch gets
            ' no such recovery.
            Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
            If Connect AndAlso Not lesen Then
                Connect = False
                Try
                    Start_NMEA()
                    AutoReceive(True)
                Catch ex2 As Exception
                End Try
            End If
        End Try

' Reached either normally or by the jump after an unanswered Stop_NMEA.
lblEndeVerbindungAufbauen:

        WarteDialogSchließen()
        Cursor_Default()
        ' Set from Connect, which is cleared when Stop_NMEA gets no reply or the setup fails. The replies to the
        ' network commands are not checked.
        _Echtzeitkorrekturen_verbunden = Connect

    End Sub

    ''' <summary>
    ''' If the reader was not running before, NMEA stays stopped and $PSIC output stays on change.
    ''' </summary>
    Private Sub Kalibrierung_beenden(ByVal Leser_aktiv As Boolean)
        If Leser_aktiv Then
            Start_NMEA()
            AutoReceive(True)
        End If
    End Sub

    Private Function Stop_NMEA() As Boolean

        ' Stops all logs and turns off $PSIC output. Success is judged only by whether "unlog,all"
        ' got any reply text at all.
        Dim Antwort = Schreibe_mit_Rückgabe("#sic,,unlog,all", 3000, "unlog,all")
        Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,off", 5000, "sicaat")

        Return Antwort.Trim <> String.Empty

    End Function

    Private Sub Start_NMEA()
        ' Requests GGA, GST, GSA and GSV once per second and $PSIC on change, which are the
        ' sentence types GetNmeaString handles, then enables NMEA output.
        Schreibe_mit_Rückgabe("#sic,,log,gga,ontime,1", 5000, "gga")
        Schreibe_mit_Rückgabe("#sic,,log,gst,ontime,1", 5000, "gst")
        Schreibe_mit_Rückgabe("#sic,,log,gsa,ontime,1", 5000, "gsa")
        Schreibe_mit_Rückgabe("#sic,,log,gsv,ontime,1", 5000, "gsv")
        Schreibe_mit_Rückgabe("#sic,,set,gnss.psic.sicaat,onchanged", 5000, "sicaat")
        Schreibe_mit_Rückgabe("#sic,,log,nmea", 5000, "nmea")
    End Sub

    Private Function Diff_Type_String_aus_Einstellungen() As String

        Dim Text As String
        ' CMR and CMR+ both map to "CMR"; any value not listed falls back to "RTCM30".
        Select Case Einstellungen.KorrekturSignal
            Case GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus
                Text = "CMR"
            Case GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3
                Text = "RTCM23"
            Case GNSS.GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                Text = "RTCM30"
            Case Else
                Text = "RTCM30"
        End Select

        Return Text

    End Function

    Private Sub AutoReceive(ByVal NMEA As Boolean)

        Try

            ' Setting lesen to False makes a running reader leave its loop at its next check. The
            ' False branch only pauses 100 ms and does not wait for the thread to end.
            lesen = NMEA

            If lesen Then
                ' Each call with True starts a new reader thread. An older one still running
                ' leaves its loop at its next check.
                Dim oThread As New Thread(New ThreadStart(AddressOf AutoReceive2))
                ' A background thread does not keep the application alive after the main window
                ' closes.
                oThread.IsBackground = True
                _LeseThread = oThread
                oThread.Start()
            Else
                Threading.Thread.Sleep(100)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub AutoReceive2()

        Dim empfangeneDaten = ""

        ' Runs while reading is enabled and this thread is still the current reader, so a restart
        ' through AutoReceive(True) retires the previous thread.
        While lesen AndAlso Thread.CurrentThread Is _LeseThread

            Try

                empfangeneDaten &= Lese()

                ' Repeats GetNmeaString until the buffer stops changing. For example, "A␍B␍C"
                ' processes A and B and keeps "C"; the next call sees one element, returns "C"
                ' unchanged, and the loop ends.
                Dim altesErgebnis As String = ""
                While altesErgebnis <> empfangeneDaten
                    altesErgebnis = empfangeneDaten
                    empfangeneDaten = GetNmeaString(empfangeneDaten)
                End While

                Threading.Thread.Sleep(200)

            Catch ex As ThreadAbortException
                'keine Meldung
            Catch ex As Exception
                ' Any other error stops reading for good until AutoReceive(True) is called again,
                ' and is written to the error log without a dialog.
                lesen = False
                Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
            End Try

        End While

    End Sub

    Private Function GetNmeaString(ByVal strNMEA As String) As String
        ' Splits on CR (the first character of NewLine). Every element except the last is a
        ' complete line; the last is the unfinished remainder, which is returned for the next
        ' round.
        Dim strSplit() As String = strNMEA.Split(CChar(Environment.NewLine))
        If strSplit.Length >= 2 Then
            For i = 0 To strSplit.Length - 2

                If strSplit(i).Trim <> String.Empty Then
                    Dim akt As String = strSplit(i).Trim
                    If akt.StartsWith("$") Then
                        ' Only GSA, GGA, GST and GSV sentences are queued; lines containing
                        ' "BDGSV" are dropped.
                        If akt.Contains("GSA") OrElse akt.Contains("GGA") OrElse akt.Contains("GST") OrElse akt.Contains("GSV") Then
                            If akt.Contains("BDGSV") = False Then
                                ' Locks the list because this runs on the reader thread; the
                                ' untrimmed line is stored.
                                SyncLock _NmeaLines
                                    _NmeaLines.Add(strSplit(i))
                                End SyncLock
                            End If
                        ElseIf akt.Contains("PSIC") Then
                            Try
                                'Bsp: $PSIC,0002,3,0.00,0.00, 31.7, F3,F3,C,3,3,100,100,*6f
                                'Bauteile(0) = "$PSIC"
                                'Bauteile(1) = ID
                                'Bauteile(2) = Hz
                                'Bauteile(3) = Pitch / Neigung in Grad (positiv = Spur und Blickrichtung entgegengesetzt; negativ = Spur und Blickrichtung in gleiche Richtung)
                                'Bauteile(4) = Roll / Wanken in Grad (positiv = linkes Rad angehoben; negativ = rechtes Rad angehoben)
                                'Bauteile(5) = Heading / Richtungswinkel
                                Dim Bauteile() As String = akt.Split(","c)
                                ' Pitch is stored negated as Y and roll negated as X; heading is
                                ' stored as is. With the sample above, X = 0, Y = 0 and heading =
                                ' 31.7. A value that fails to parse is ignored, and fields not yet
                                ' assigned keep their previous values.
                                If Bauteile.Length > 5 Then
                                    _Libelle_Winkel_Y = -Convert.ToDouble(Bauteile(3), CultureInfo.InvariantCulture)
                                    _Libelle_Winkel_X = -Convert.ToDouble(Bauteile(4), CultureInfo.InvariantCulture)
                                    _Richtungswinkel = Convert.ToDouble(Bauteile(5), CultureInfo.InvariantCulture)
                                End If
                            Catch ex As Exception
                            End Try

                        End If
                    End If
                    akt = Nothing
                End If

            Next
            Return strSplit(strSplit.Length - 1)
        Else
            Return strNMEA
        End If
    End Function

    ''' <summary>
    ''' String an die Antenne senden und Antwort einlesen
    ''' </summary>
    ''' <param name="text"></param>
    ''' <param name="TimeOut"></param>
    ''' <param name="WaitFor"></param>
    ''' <returns>empfangener String</returns>
    ''' <remarks></remarks>
    Private Function Schreibe_mit_Rückgabe(ByVal text As String, ByVal TimeOut As Integer,
      Optional ByVal WaitFor As String = "") As String

        Schreibe(text, 0, False, True, False)

        Dim empfangeneDaten As String = String.Empty

        ' Without WaitFor, Lese_mit_Timeout reads with "*" as its end marker.
        If Nothing Is WaitFor OrElse WaitFor = String.Empty Then

            empfangeneDaten = Lese_mit_Timeout(TimeOut, "*")

        Else

            Dim myStopwatch As Diagnostics.Stopwatch = New Diagnostics.Stopwatch
            myStopwatch.Start()

            ' Collects replies until WaitFor appears, ignoring case. Because Like is used, "*",
            ' "?", "#" or "[" in WaitFor act as pattern characters. After the timeout, whatever
            ' arrived is returned, possibly an empty string.
            Do While myStopwatch.ElapsedMilliseconds < TimeOut

                'Wait to receive more data
                empfangeneDaten &= Lese()

                If empfangeneDaten.ToLower Like "*" & WaitFor.ToLower & "*" Then
                    Exit Do
                Else
                    Thread.Sleep(20)
                    Application.DoEvents()
                End If

            Loop

            myStopwatch.Stop()
        End If

        ' Logs the reply unless it is empty and no wait time was given.
        If empfangeneDaten <> "" OrElse TimeOut <> 0 Then
            Log_Verbindung.Empfange_Rückgabe(empfangeneDaten)
        End If

        ' Keeps at least 100 ms between consecutive commands.
        Thread.Sleep(100)

        Return empfangeneDaten

    End Function

    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)

        Log_Verbindung.Mountpointliste_Start()

        'Bei laufender Antennenverbindung die Verbindung temporär trennen:
        If Antenne_verbunden Then Antenne_trennen()

        WarteDialogAnzeigen(ParentForm, 6, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)
        ' Device-only initialisation: the interface opens, but no rover/NTRIP setup runs and no
        ' reader starts.
        Antenne_verbinden(True)

        WarteDialogPerformStep(1)

        Schreibe_mit_Rückgabe("#sic,,set,device.sic_version,sic_1.2", 1000, "sic")

        Stop_NMEA()
        WarteDialogPerformStep(1)

        Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,network", 5000, "cur_datalink")
        ' Uses the separate caster address and port stored for mountpoint queries, not the ones in
        ' the RTK profile.
        Schreibe_mit_Rückgabe("#sic,,set,network.addr," & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse, 5000, "addr")
        Schreibe_mit_Rückgabe("#sic,,set,network.port," & Einstellungen.Mountpointliste_ermitteln_NtripPort, 5000, "port")
        Schreibe_mit_Rückgabe("#sic,,set,network.init", 5000, "init")
        Schreibe_mit_Rückgabe("#sic,,set,network.close", 5000, "network")

        WarteDialogPerformStep(1)

        ' No WaitFor is given, so the reply is read with Lese_mit_Timeout; the loop below then
        ' waits up to about 10 s more for the "SOURCETABLE" header.
        Dim empfangeneDaten As String = Schreibe_mit_Rückgabe("#sic,,get,network.sourcetable",
                           Timeout)
        Dim myStopwatch1 As Stopwatch = New Stopwatch
        myStopwatch1.Start()
        While empfangeneDaten.Contains("SOURCETABLE") = False
            empfangeneDaten &= Lese()
            If myStopwatch1.ElapsedMilliseconds > 10000 Then Exit While
            Threading.Thread.Sleep(200)
        End While
        myStopwatch1.Stop()

        WarteDialogPerformStep(1)
        Dim empfangeneDatenSTK As String = String.Empty
        ' If the header never appears, an empty string is passed to the parser.
        If empfangeneDaten.Contains("SOURCETABLE") Then

            ' The data from the header onwards goes into this string. Reading lasts up to 90 s or
            ' until ENDSOURCETABLE.
            empfangeneDatenSTK = empfangeneDaten.Substring(empfangeneDaten.IndexOf("SOURCETABLE"))
            Dim myStopwatch2 As Stopwatch = New Stopwatch
            myStopwatch2.Start()
            While myStopwatch2.ElapsedMilliseconds <= 90000
                empfangeneDatenSTK &= Lese()
                If empfangeneDatenSTK.Contains("ENDSOURCETABLE") Then Exit While
                Threading.Thread.Sleep(200)
            End While
            myStopwatch2.Stop()

        End If

        WarteDialogPerformStep(1)

        ' Disconnects before parsing, so the receiver is released even though the dialog is still
        ' open.
        Antenne_trennen()

        Dim result = NTRIP_Sourcetable_ermittle_Mountpoints(empfangeneDatenSTK)

        WarteDialogPerformStep(1)
        WarteDialogSchließen()

        Log_Verbindung.Mountpointliste_Ende()

        Return result

    End Function

    ''' <summary>
    ''' Höhenversatz der Antenne
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            ' A fixed value for this model; it does not come from the settings.
            Return 0.1095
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
    ''' Negated roll from the last $PSIC line; NaN before the first one and after a disconnect.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return _Libelle_Winkel_X
        End Get
    End Property

    ''' <summary>
    ''' Negated pitch from the last $PSIC line; NaN under the same conditions as the X angle.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return _Libelle_Winkel_Y
        End Get
    End Property

    ''' <summary>
    ''' Heading taken unchanged from $PSIC field 5.
    ''' </summary>
    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            Return _Richtungswinkel
        End Get
    End Property

End Class
