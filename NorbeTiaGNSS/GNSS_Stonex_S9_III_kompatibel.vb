' Drives a GNSS receiver over a text command protocol. Connecting opens the interface, pauses the
' reader and silences NMEA output with UNLOGALL, reads the battery level and writes rover and
' correction settings. It then restarts 1 Hz NMEA logs and a background reader thread. Corrections
' come either from the receiver's own network link, polled until its status reports OK, or from a
' controller-side NTRIP client whose updates are framed with a length and CRC32 and written to the
' device. Commands are sent while NMEA output and the reader are stopped, so the reply read up to
' the first "*" is the command's answer. The reader thread shares the lesen flag and _LeseThread
' with AutoReceive, and fills the shared NMEA line list and the level and tilt fields.
Imports NorbeTia.Basis
Imports System.Threading
Imports System.Windows.Forms

#Region "Stonex_S9III_kompatibel"

''' <summary>
''' MustInherit base for compatible receivers; it reports nicht_definiert as its antenna type, so a
''' concrete type is expected from a derived class.
''' </summary>
Public MustInherit Class GNSS_Stonex_S9_III_kompatibel
    Inherits GNSS_Antenne_Basis
#Region "Varaiblen"
    ''' <summary>
    ''' Base unit for the reader loop: AutoReceive2 sleeps 8 × 50 = 400 ms between reads.
    ''' </summary>
    Private Const MilliSecondsWait As Integer = 50
    ''' <summary>
    ''' True only while Verbindungstest runs.
    ''' </summary>
    Private _Verbindungstest_läuft As Boolean = False
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    ''' <summary>
    ''' Time of the last successfully parsed battery reply; holds DateTime's default value until
    ''' Akkuabfrage stores one.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As DateTime = Nothing
    ''' <summary>
    ''' Battery level as a fraction, percent divided by 100, so 74 % is 0.74; -1 until a reply has
    ''' been parsed.
    ''' </summary>
    Private _BatteryStatus As Single = -1
    ''' <summary>
    ''' When True, Akkuabfrage stops NMEA before its query and restarts it afterwards.
    ''' VerbindungAufbauen clears it for its own call, where NMEA is already stopped, and sets it
    ''' True for later calls.
    ''' </summary>
    Private _CheckbatteryStatus_STOP_START_NMEA As Boolean = False
    ''' <summary>
    ''' Reply timeout in milliseconds for most commands; the reconnect command waits twice as long,
    ''' 60 s.
    ''' </summary>
    Private Timeout As Integer = 30000
    ''' <summary>
    ''' Set by Sende_aktuelle_Korrekturdaten on each correction update; VerbindungAufbauen clears it
    ''' and waits up to 30 s for it when the controller NTRIP client is used.
    ''' </summary>
    Private _Korrekturdaten_empfangen As Boolean = False
    ''' <summary>
    ''' Run flag shared with the reader thread; AutoReceive writes it and AutoReceive2 clears it
    ''' after an error.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' Identity of the current reader thread; a reader whose own thread differs from this reference
    ''' leaves its loop.
    ''' </summary>
    Private _LeseThread As Thread

    Private _Libelle_Winkel_X As Double = Double.NaN
    Private _Libelle_Winkel_Y As Double = Double.NaN
    Private _Richtungswinkel As Double = Double.NaN
    Private _Schrägstellung_Winkel As Double = Double.NaN

    ''' <summary>
    ''' Both tilt values stay NaN unless tilt measuring is in use and both validity fields read "1";
    ''' while either is NaN, Antenne_korrigiert_aktuell_Schrägstellung is False and GGA lines pass
    ''' through unchanged.
    ''' </summary>
    Private _TiltAngle As Double = Double.NaN '@GEPOSE, Tilt angle '<Grad-Wert>, Validity bit tilt
    Private _TiltOrientation As Double = Double.NaN '@GEPOSE, Tilt azimut '<Grad-Wert>, Validity bit tilt

#End Region

#Region "DEBUG_aus_Datei_lesen"
    Private _DEBUG_aus_Datei_lesen_NMEA_Daten As List(Of String) = Nothing
    Private _DEBUG_aus_Datei_lesen_Verbunden As Boolean = False
    Private _DEBUG_aus_Datei_lesen_hole_Zeile_Index As Integer = 0
#End Region

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.nicht_definiert
        End Get
    End Property

#Region "Kann"

    ''' <summary>
    ''' GSV, GSA, GGA and GST are reported as supported; these are the four sentences Start_NMEA
    ''' logs at 1 Hz.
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
#End Region

#End Region

#Region "Verbugstest"
    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Runs a complete connect with a cleared log, including the correction setup in
    ''' VerbindungAufbauen, and then disconnects. For internet profiles the mountpoint list also
    ''' serves as an internet check. Results go only to the log shown at the end, whether or not the
    ''' antenna connected.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        _Verbindungstest_läuft = True

        ' An already open connection is closed first so the test starts from a newly opened
        ' interface.
        If Antenne_verbunden Then Antenne_trennen()

        Log_Verbindung.Logeinträge.Clear()

        Log_Verbindung.Init_Verbindungstest()

        Antenne_verbinden()
        If Antenne_verbunden Then
            Antenne_trennen()
            If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
                ' For an internet (NTRIP) profile, after a 2.5 s pause, a non-empty mountpoint list counts as a
                ' working internet connection. Mountpointliste_ermitteln opens and closes the
                ' antenna itself.
                Thread.Sleep(2500)
                Dim Mountpointliste = Mountpointliste_ermitteln()
                If Mountpointliste.Count > 0 Then
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)
                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If
                ' The antenna is closed once more in case the mountpoint lookup left it open.
                If Antenne_verbunden Then Antenne_trennen()
            End If
        End If
        Log_Verbindung.Log_anzeigen()

        _Verbindungstest_läuft = False

    End Sub

#End Region

#Region "Verbindung"

    ''' <summary>
    ''' Opens the interface and logs the outcome. Unless only the device connection is wanted, it
    ''' waits 250 ms and runs the full correction setup. The return value is the base's
    ''' Antenne_verbunden rather than Ergebnis, so it reflects the state after that setup.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean 'Verbindung zur GNSS-Anteune aufbauen 
        Log_Verbindung.Verbindung_Start()
        Cursor_Waitcursor()
        Dim Ergebnis As Boolean
        Ergebnis = Schnittstelle_öffnen()
        If Ergebnis Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If
        Log_Verbindung.Verbindung_Ende()

        ' Mountpointliste_ermitteln passes True so it can query the device without configuring
        ' corrections.
        If Ergebnis AndAlso nur_Geräteverbindung_initialisieren = False Then
            Thread.Sleep(250)
            VerbindungAufbauen(True, False)

        End If
        Cursor_Default()

        Return Antenne_verbunden
    End Function

    ''' <summary>
    ''' Stops the reader, or runs the full correction disconnect, then closes the interface and
    ''' resets the level angles to NaN.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()

        ' The device-only path is what VerbindungAufbauen uses when the receiver does not answer;
        ' calling Echtzeitkorrekturen_trennen there would re-enter VerbindungAufbauen.
        If nur_Geräteverbindung_trennen Then
            AutoReceive(False)
        Else
            Echtzeitkorrekturen_trennen()
        End If

        Schnittstelle_schließen()

        _Libelle_Winkel_X = Double.NaN
        _Libelle_Winkel_Y = Double.NaN
        _Richtungswinkel = Double.NaN
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Passes Connect=False, so the last line of VerbindungAufbauen leaves
    ''' _Echtzeitkorrekturen_verbunden False after a disconnect.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        VerbindungAufbauen(False, True)
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        VerbindungAufbauen(True, False)
    End Sub
    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As DateTime
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            Return _BatteryStatus
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            Return AkkuStatus
        End Get
    End Property

    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
        If _CheckbatteryStatus_STOP_START_NMEA Then Stop_NMEA()


        Dim Ausgabe As String = Schreibe_mit_Rückgabe("GET,DEVICE.POWER_LEVEL", Timeout)
        If Ausgabe.StartsWith("@GNSS") Then
            Dim SplittetString() As String = Ausgabe.Split(",")
            If SplittetString.Length = 5 AndAlso SplittetString(3) = "OK" Then
                Dim ZeichenketteProzent As String
                If SplittetString(4).Contains("%") Then
                    ' Cutting at the first "%" turns "74%|74%" into "74" and a level of 0.74, so
                    ' only the "*"-cut or bare form reaches the pair branch.
                    ZeichenketteProzent = SplittetString(4).Substring(0, SplittetString(4).IndexOf("%"))
                ElseIf SplittetString(4).Contains("*") Then
                    ZeichenketteProzent = SplittetString(4).Substring(0, SplittetString(4).IndexOf("*"))
                Else
                    ZeichenketteProzent = SplittetString(4)
                End If
                Try
                    If IsNumeric(ZeichenketteProzent) Then
                        _BatteryStatus = Convert.ToSingle(ZeichenketteProzent) / 100
                        _BatteryStatus_Prüfuhrzeit = Now
                    ElseIf ZeichenketteProzent.Contains("|") Then
                        'S660 (einlegen) Horizon|Vertical>> 74%|74% 
                        'TSA: Diff (Einlegen) >> 90|90* ... andere Werte während des Betreiebs 24% ...
                        Dim SplittetString2() As String = ZeichenketteProzent.Split("|")
                        ' Example: "90|90*3A" cut at "*" is "90|90", which is not numeric and
                        ' splits into two parts, giving (0.9 + 0.9) / 2 = 0.9. A non-numeric half
                        ' counts as 0, so "90|x" gives 0.45.
                        If SplittetString2.Length = 2 Then
                            Dim Horiz As Single = 0
                            Dim vert As Single = 0

                            Try
                                If IsNumeric(SplittetString2(0)) Then
                                    Horiz = Convert.ToSingle(SplittetString2(0)) / 100
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                If IsNumeric(SplittetString2(1)) Then
                                    vert = Convert.ToSingle(SplittetString2(1)) / 100
                                End If
                            Catch ex As Exception
                            End Try

                            _BatteryStatus = (Horiz + vert) / 2
                            _BatteryStatus_Prüfuhrzeit = Now
                        End If
                    End If
                Catch ex As Exception
                    If Debugger.IsAttached Then
                        Debugger.Break()
                    End If
                End Try
            End If
        End If

        ' Restarted only when this call was the one that stopped it.
        If _CheckbatteryStatus_STOP_START_NMEA Then Start_NMEA()


    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Prozeduren & Funktionen"
    ''' <summary>
    ''' Connects or disconnects the correction stream behind a wait dialog sized to the steps. The
    ''' base is 3 steps, plus 8 for controller NTRIP or 15 for the device network on connect, or
    ''' plus 1 on disconnect. Both paths pause the reader and stop NMEA first. If UNLOGALL gets no
    ''' reply, the device link is dropped and control jumps to the cleanup with Connect forced
    ''' False.
    ''' </summary>
    Private Sub VerbindungAufbauen(Connect As Boolean, Disconnect As Boolean)

        Cursor_Waitcursor()
        ' Signal strength and carrier are reset so that values from an earlier session do not
        ' survive a failed run or a disconnect.
        _Signalstärke = -1
        _Netzbetreiber = Nothing
        Try
            Dim GesamtSchritte As Integer = 3
            If Connect Then
                ' Settings are reloaded so that the commands below use their current values.
                Einstellungen.Laden()
                If ControllerNTRIPVerwenden Then
                    GesamtSchritte += 8
                Else
                    GesamtSchritte += 15
                End If
                WarteDialogAnzeigen(ParentForm, GesamtSchritte, "verbinde NTRIP", "Bitte warten...", False, False)
            ElseIf Disconnect Then
                GesamtSchritte += 1
                WarteDialogAnzeigen(ParentForm, GesamtSchritte, "trenne NTRIP", "Bitte warten...", False, False)
            End If
            WarteDialogPerformStep(1)


            ' The reader is paused before any command so it cannot consume the command replies.
            AutoReceive(False)


            If Not Stop_NMEA() Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Connect = False
                GoTo VerbindungAufbauenFertig
            Else
                _CheckbatteryStatus_STOP_START_NMEA = False
                ' Battery is read here with the flag cleared, so Akkuabfrage does not restart NMEA
                ' in the middle of the sequence.
                Akkuabfrage()
                _CheckbatteryStatus_STOP_START_NMEA = True
            End If


            If Connect Then

                Dim Ausgabe As String

                ' Replies are assigned but not evaluated; each setting is sent regardless of the
                ' previous answer.
                Ausgabe = Schreibe_mit_Rückgabe("SET,DEVICE.SYS_MODE,ROVER", Timeout)
                WarteDialogPerformStep(1)

                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.BASE.DIFF_TYPE," & Diff_Type_String_aus_Einstellungen(), Timeout)
                WarteDialogPerformStep(1)

                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.ELE_MASK," & Einstellungen.ElevationsMaske, Timeout)
                WarteDialogPerformStep(1)

                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.GPS,ENABLE", Timeout)
                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.GLONASS,ENABLE", Timeout)
                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.GALILEO,ENABLE", Timeout)
                Ausgabe = Schreibe_mit_Rückgabe("SET,GPS.BEIDOU,ENABLE", Timeout)
                WarteDialogPerformStep(1)


                Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.MODE,NTRIP", Timeout)
                WarteDialogPerformStep(1)

                If ControllerNTRIPVerwenden Then
                    WarteDialogPerformStepMitInfoText("initialisiere Internetverbindung...")
                    _Korrekturdaten_empfangen = False
                    Ausgabe = Schreibe_mit_Rückgabe("SET,DEVICE.CUR_DATALINK,BLUE", Timeout)
                    WarteDialogPerformStep(1)

                    ' Removing before adding keeps a single subscription even if an earlier
                    ' connect left the handler attached.
                    RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    ControllerNTRIP.StartNTRIP()
                    AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    WarteDialogPerformStep(1)

                    ' Marked as connected here; the wait after Start_NMEA resets this if no
                    ' corrections arrive within 30 s.
                    _Echtzeitkorrekturen_verbunden = True
                Else

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.APN," & Einstellungen.APN.ToLower, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.APNUSER," & Einstellungen.APN_Benutzername, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.APNPASS," & Einstellungen.APN_Kennwort, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,DEVICE.CUR_DATALINK,NETWORK", Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.ADDR," & Einstellungen.NtripIpAdresse, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.PORT," & Einstellungen.NtripPort, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.MOUNTPOINT," & Einstellungen.NtripMountPoint, Timeout)
                    WarteDialogPerformStep(1)

                    ' Mountpoint user name and password travel in one value, joined with "|".
                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.MOUNTPOINTUSERPASS," & Einstellungen.NtripBenutzername & "|" & Einstellungen.NtripPasswort, Timeout)
                    WarteDialogPerformStep(1)

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.UPLOADGGA,1S", Timeout)
                    WarteDialogPerformStep(1)

                    Log_Verbindung.Verbindung_Internet_Start()
                    Log_Verbindung.Verbindung_RTK_Start()

                    Dim VerbindungTestStopwatch As New Stopwatch

                    VerbindungTestStopwatch.Start()
                    _Echtzeitkorrekturen_verbunden = False
                    ' Polls the network status about once a second; it counts as connected when
                    ' the reply has "STATUS,OK" and no "430". The 60 s limit is checked only
                    ' between polls, and each poll may wait up to Timeout, so the loop can run
                    ' longer. On failure the flag stays False, but the steps below still run.
                    While VerbindungTestStopwatch.Elapsed.TotalSeconds <= 60
                        Ausgabe = Schreibe_mit_Rückgabe("GET,NETWORK.STATUS", Timeout)
                        If Ausgabe.Contains("STATUS,OK") AndAlso Ausgabe.Contains("430") = False Then
                            _Echtzeitkorrekturen_verbunden = True
                            Exit While
                        Else
                            Thread.Sleep(1000)
                        End If
                    End While
                    VerbindungTestStopwatch.Stop()

                    Ausgabe = Schreibe_mit_Rückgabe("SET,NETWORK.RECONNECT", Timeout * 2)
                    WarteDialogPerformStep(1)

                    ' NMEA is stopped again before the status queries, reading until the UNLOGALL
                    ' echo or 5 s.
                    Stop_NMEA()

                    Ausgabe = Schreibe_mit_Rückgabe("GET,NETWORK.STATUS", Timeout)

                    ' Field 4 of a five-field reply is cut at "%"; for example "80%*xx" gives
                    ' "80", which is logged as 80 % and stored as 0.8. A field without "%" makes
                    ' Substring throw, and the catch sets -1.
                    Ausgabe = Schreibe_mit_Rückgabe("GET,NETWORK.SIGNAL_LEVEL", Timeout)

                    Try
                        If Ausgabe.Contains("*") Then
                            Dim Values As String() = Ausgabe.Split(",")
                            If Values.Length = 5 Then
                                Dim SignalstrengthProzent As String = Values(4).Substring(0, Values(4).IndexOf("%"))
                                If IsNumeric(SignalstrengthProzent) Then
                                    Log_Verbindung.Log("Signalstärke: " & CInt(SignalstrengthProzent) & "%", False)
                                    _Signalstärke = CInt(SignalstrengthProzent) / 100
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        _Signalstärke = -1
                    End Try

                    ' Carrier name is field 4 of a five-field reply up to its "*"; a parse failure
                    ' leaves it Nothing.
                    Ausgabe = Schreibe_mit_Rückgabe("GET,NETWORK.LOCAL_SP", Timeout)
                    Try
                        If Not String.IsNullOrEmpty(Ausgabe) AndAlso Ausgabe.Contains("LOCAL_SP,OK") AndAlso Ausgabe.Contains("*") Then
                            Dim Values As String() = Ausgabe.Split(",")
                            If Values.Length = 5 Then
                                _Netzbetreiber = Values(4).Substring(0, Values(4).IndexOf("*"))
                            End If

                        End If

                    Catch ex As Exception
                        _Netzbetreiber = Nothing
                    End Try
                End If
                ' These log closings and the NMEA and reader restart run on both the controller
                ' path and the device network path.
                Log_Verbindung.Verbindung_RTK_Ende()
                Log_Verbindung.Verbindung_Internet_Ende()

                ' Start_NMEA sends its log commands without waiting for replies.
                Start_NMEA()

                AutoReceive(True)


                ' Waits in 100 ms steps for the first correction update, pumping UI messages so
                ' the wait dialog stays responsive; after 30 s the connection is marked as failed.
                If ControllerNTRIPVerwenden Then
                    WarteDialogPerformStepMitInfoText("warte auf Korrekturdaten...")
                    Dim WarteuhrNTRIP As New Stopwatch
                    WarteuhrNTRIP.Start()
                    While _Korrekturdaten_empfangen = False
                        Thread.Sleep(100)
                        Application.DoEvents()
                        If WarteuhrNTRIP.ElapsedMilliseconds > 30000 Then
                            Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)
                            _Echtzeitkorrekturen_verbunden = False
                            Exit While
                        End If
                    End While
                End If
                WarteDialogPerformStep(1)
            ElseIf Disconnect Then
                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()

                ' Controller NTRIP is unsubscribed and stopped, while the device network is told
                ' to disconnect; both then clear the device's data link. NMEA and the reader stay
                ' stopped after a disconnect.
                If ControllerNTRIPVerwenden Then
                    RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    ControllerNTRIP.StopNTRIP()
                Else
                    Dim Empfang = Schreibe_mit_Rückgabe("SET,NETWORK.DISCONNECT", Timeout)
                End If

                Dim Ausgabe As String = Schreibe_mit_Rückgabe("SET,DEVICE.CUR_DATALINK,NO_DATALINK", Timeout)
                WarteDialogPerformStep(1)

                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
            End If
            WarteDialogPerformStep(1)
        Catch ex As Exception
            ' Any exception counts as not connected, and the error is shown; cleanup below still
            ' runs.
            _Echtzeitkorrekturen_verbunden = False
            Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
        End Try
VerbindungAufbauenFertig:
        WarteDialogSchließen()
        Cursor_Default()
        ' Connected only when this was a connect and a step above set the flag; a failed UNLOGALL
        ' forces Connect False, and a disconnect always yields False.
        _Echtzeitkorrekturen_verbunden = Connect AndAlso _Echtzeitkorrekturen_verbunden

    End Sub


    ''' <summary>
    ''' Sends UNLOGALL with a 3 s reply wait, then keeps reading in 250 ms pieces up to "*" until
    ''' the collected text contains "unlogall", in any case, or 5 s have passed. Any received text
    ''' counts as success, even without the echo; only an empty or whitespace result returns False.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        Dim Empfang = Schreibe_mit_Rückgabe("UNLOGALL", 3000)
        Dim sw As New Stopwatch
        sw.Start()
        While Empfang.ToLower.Contains("unlogall") = False
            Empfang += Lese_mit_Timeout(250, "*")
            If sw.ElapsedMilliseconds > 5000 Then
                Exit While
            End If
        End While
        sw.Stop()
        Return Empfang.Trim <> String.Empty
    End Function

    ''' <summary>
    ''' Sets the NMEA version, then requests GGA, GST, GSV and GSA at 1 Hz, plus GEPOSE when the
    ''' level is supported. With timeout 0 no reply is awaited, and empty replies are not logged.
    ''' </summary>
    Private Sub Start_NMEA()
        Dim Empfang As String = Schreibe_mit_Rückgabe("SET,GPS.NMEAVERSION,V41", 0)

        Empfang = Schreibe_mit_Rückgabe("LOG,GGA,ONTIME,1HZ", 0)
        Empfang = Schreibe_mit_Rückgabe("LOG,GST,ONTIME,1HZ", 0)
        Empfang = Schreibe_mit_Rückgabe("LOG,GSV,ONTIME,1HZ", 0)
        Empfang = Schreibe_mit_Rückgabe("LOG,GSA,ONTIME,1HZ", 0)
        If Unterstützt_Libelle Then
            Empfang = Schreibe_mit_Rückgabe("LOG,GEPOSE,ONTIME,1HZ", 0)
        End If

    End Sub

    ''' <summary>
    ''' Handler for controller correction updates. It sets the received flag first, so the 30 s wait
    ''' in VerbindungAufbauen ends even if sending fails. The frame is six fixed header bytes, the
    ''' data length as Int16 via BitConverter, the data itself and a CRC32 over the data only.
    ''' Example: 300 bytes of data give a 6 + 2 + 300 + 4 = 312-byte frame. A block over 32767 bytes
    ''' fails the Int16 conversion, and nothing is sent.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try
            _Korrekturdaten_empfangen = True
            Dim Korrekturdaten() As Byte = ControllerNTRIP.MostRecentCorrections.Clone
            Dim Länge() As Byte = BitConverter.GetBytes(CType(Korrekturdaten.Length, Int16))
            Dim Prüfsumme As UInt32 = CRC32.CalculateBlockCRC32(Korrekturdaten)
            Dim NMEA_Tmp_Liste As New List(Of Byte)
            NMEA_Tmp_Liste.Add(&HCC)
            NMEA_Tmp_Liste.Add(51)
            NMEA_Tmp_Liste.Add(0)
            NMEA_Tmp_Liste.Add(0)
            NMEA_Tmp_Liste.Add(1)
            NMEA_Tmp_Liste.Add(0)
            NMEA_Tmp_Liste.AddRange(Länge)
            NMEA_Tmp_Liste.AddRange(Korrekturdaten)
            NMEA_Tmp_Liste.AddRange(BitConverter.GetBytes(Prüfsumme))

            Schreibe(NMEA_Tmp_Liste.ToArray, False)
        Catch ex As Exception
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' CMR and CMRplus both map to "CMR", RTCM 2.3 maps to "RTCM2", and RTCM 3 and every other
    ''' setting map to "RTCM3".
    ''' </summary>
    Private Function Diff_Type_String_aus_Einstellungen() As String
        Select Case Einstellungen.KorrekturSignal
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus
                Return "CMR"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3
                Return "RTCM2"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                Return "RTCM3"
            Case Else
                Return "RTCM3"
        End Select
    End Function


    Private Sub AutoReceive(NMEA As Boolean)
        Try
            ' The flag is shared with the reader thread. False only clears it and pauses 100 ms,
            ' so a reader inside its 400 ms sleep finishes that cycle before it sees the flag.
            ' Each True call starts a further background thread, and an older one leaves its
            ' loop at its next check.
            lesen = NMEA
            If lesen Then
                Dim ThreadAutoReceive As New Thread(AddressOf AutoReceive2)
                ThreadAutoReceive.IsBackground = True
                ' The reference is set before Start so that the new thread passes its own identity
                ' check on the first loop test.
                _LeseThread = ThreadAutoReceive
                ThreadAutoReceive.Start()
            Else
                Thread.Sleep(100)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends each read to a local buffer, runs GetNmeaString until the buffer stops changing, and
    ''' sleeps 400 ms. The buffer is local, so a restarted reader begins empty. Any exception except
    ''' a thread abort stops all reading by clearing lesen and is written to the error log.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim AbgeholtByte As String = ""
        While lesen AndAlso Thread.CurrentThread Is _LeseThread
            Try
                AbgeholtByte &= Lese()
                Dim AbgeholtByte_vorher As String
                ' Repeats until a pass returns its input unchanged; for example "xx$GPGGA,..."
                ' without a line break becomes "$GPGGA,..." on pass one and stays so on pass two.
                Do
                    AbgeholtByte_vorher = AbgeholtByte
                    AbgeholtByte = GetNmeaString(AbgeholtByte)

                Loop While AbgeholtByte <> AbgeholtByte_vorher
                Thread.Sleep(8 * MilliSecondsWait)
            Catch ex As Exception
                If Not TypeOf ex Is Threading.ThreadAbortException Then
                    lesen = False
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        End While
    End Sub

    Private Function GetNmeaString(strNMEA As String) As String
        Dim DollarZnr As Integer = strNMEA.IndexOf("$")
        Dim ClubZnr = strNMEA.IndexOf("@")
        If DollarZnr < 0 AndAlso ClubZnr < 0 Then
            Return String.Empty
        End If

        Dim ig As Integer
        If ClubZnr < 0 Then
            ig = DollarZnr
        ElseIf DollarZnr < 0 Then
            ig = ClubZnr
        Else
            ig = If(DollarZnr < ClubZnr, DollarZnr, ClubZnr)
        End If

        If ig < 0 Then
            Return String.Empty
        End If
        strNMEA = strNMEA.Substring(ig)

        Dim strZeilen() As String = Split(strNMEA, Environment.NewLine)

        ' With only one piece, meaning no line break yet, the text is returned as is, so a
        ' finished sentence waits for its line break.
        If strZeilen.Length > 1 Then
            Dim letzter_Index As Integer = -1
            For i As Integer = 0 To strZeilen.Length - 1

                ' Example: "$GPGSV,3,3,09,13,45,316,29,20,12,126,24,0*5B" is over 10 characters
                ' and has "*" at Length - 3, so it counts as complete.
                If strZeilen(i).Length > 10 AndAlso strZeilen(i).Substring(strZeilen(i).Length - 3, 1) = "*" Then
                    If strZeilen(i).StartsWith("$") Then
                        Dim strZeit As String = strZeilen(i)
                        ' Only the exact prefix "$GPGGA" is extended, and only while tilt
                        ' measuring is on and both tilt values are numbers.
                        If Verwendet_Schrägmessung = True AndAlso strZeit.StartsWith("$GPGGA") AndAlso Antenne_korrigiert_aktuell_Schrägstellung = True Then

                            strZeit = Funktionen.GGA_Extension(strZeit, _TiltAngle, _TiltOrientation)

                        End If
                        SyncLock _NmeaLines
                            _NmeaLines.Add(strZeit)
                        End SyncLock
                    ElseIf strZeilen(i).StartsWith("@GEPOSE") Then
                        Dim Daten_erfolgreich_gelesen = False
                        Try
                            'Winkelberechnung
                            '$GPGSV,3,3,09,13,45,316,29,20,12,126,24,0*5B
                            '@GEPOSE,VF1,<Lat-digit>,<Lon-digit>,<Grad Lon>,<Tilt angle>,<Tilt azimut>,Validity bit lat,Validity bit tilt; 


                            'Trotz meinem Aufruf auf Erhöhung der Messintervalle mit dem Befehl "LOG,GEPOSE,ONTIME,1HZ"
                            'verharrt die Numerierung der Baudrate auf 10 Hz
                            'Die Antenne kann maximal 5 Messwerte spcihern, d.h. die älteste Messung wird verworfen
                            'Bei einer Messstrecke von 2 Sekunden (5 Messungen mal 10 Hz) hat die Auswertung zu erfolgen
                            'DIeser Abstand reicht aus, um eine Abfrage alle 2 Sekunden vorzunehmen, mit einem Aktualisierungsintervall von 1 Sekunde

                            Dim ListeA = strZeilen(i).Split(",")
                            ' At least eight fields are needed because index 7 is read.
                            ' InvariantCulture makes "." the decimal sign; for example, field 2
                            ' "0.2" gives Y = 1.0 and field 3 "0.1" gives X = -0.5.
                            If ListeA.Length > 7 Then
                                _Libelle_Winkel_Y = Convert.ToDouble(ListeA(2), System.Globalization.CultureInfo.InvariantCulture) * 5
                                _Libelle_Winkel_X = Convert.ToDouble(ListeA(3), System.Globalization.CultureInfo.InvariantCulture) * -5

                                If Verwendet_Schrägmessung Then
                                    Dim Winkelvalidität As String = ListeA(6)
                                    Dim Azimuthvalidität As String = ListeA(7)
                                    ' Tilt needs both validity fields at "1" and a non-empty
                                    ' angle; a bad field 5 throws, and the Finally block below
                                    ' resets all four values.
                                    If Winkelvalidität = "1" AndAlso Azimuthvalidität = "1" AndAlso Not String.IsNullOrEmpty(ListeA(4)) Then
                                        _TiltAngle = Convert.ToDouble(ListeA(4), System.Globalization.CultureInfo.InvariantCulture)
                                        _TiltOrientation = Convert.ToDouble(ListeA(5), System.Globalization.CultureInfo.InvariantCulture)
                                    Else
                                        _TiltAngle = Double.NaN
                                        _TiltOrientation = Double.NaN
                                    End If
                                End If

                                Daten_erfolgreich_gelesen = True
                            End If
                        Catch ex As Exception
                        Finally
                            ' A short line or any parse error sets both level angles and both tilt
                            ' values to NaN together.
                            If Not Daten_erfolgreich_gelesen Then
                                _Libelle_Winkel_X = Double.NaN
                                _Libelle_Winkel_Y = Double.NaN
                                _TiltAngle = Double.NaN
                                _TiltOrientation = Double.NaN
                            End If
                        End Try

                    End If
                    ' Only complete lines move the cut point, so a partial line before a complete
                    ' one is dropped.
                    letzter_Index = i
                End If
            Next
            ' Everything after the last complete line is kept for the next read, and its pieces
            ' are joined with line breaks. Incomplete lines before that point are dropped. If
            ' no line is complete, the buffer is returned unchanged from its first "$" or "@".
            If letzter_Index <> -1 Then
                strNMEA = String.Empty
                Try
                    If letzter_Index <> strZeilen.Length - 1 Then
                        For i = letzter_Index + 1 To strZeilen.Length - 1
                            ' Pieces are rejoined with line breaks; when the buffer ends in a line
                            ' break the last piece is empty, so the result is empty.
                            strNMEA &= If(i > letzter_Index + 1, Environment.NewLine, String.Empty) & strZeilen(i)
                        Next
                    End If
                Catch ex As Exception
                    If Debugger.IsAttached Then
                        Debugger.Break()
                    End If
                End Try

            End If

        End If
        Return strNMEA
    End Function
    ''' <summary>
    ''' Writes the command, then reads until "*" or the timeout. The reply is logged unless it is
    ''' empty and the timeout is 0, so fire-and-forget commands add no empty log entries.
    ''' </summary>
    Private Function Schreibe_mit_Rückgabe(text As String, TimeOut As Integer) As String
        Schreibe(text, 0, False, True, False)
        Dim Rückgabe As String = Lese_mit_Timeout(TimeOut, "*")
        If Rückgabe <> "" OrElse TimeOut <> 0 Then
            Log_Verbindung.Empfange_Rückgabe(Rückgabe)
        End If
        Return Rückgabe
    End Function

    ''' <summary>
    ''' With the device network, it closes any open connection, opens the device without correction
    ''' setup, stops NMEA and requests the mountpoint list. It then closes the device and parses the
    ''' reply as an NTRIP source table. With controller NTRIP, the list comes from the controller
    ''' client.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Dim Mountpointliste As New List(Of String)
        Log_Verbindung.Mountpointliste_Start()
        If Antenne_verbunden Then Antenne_trennen()
        If ControllerNTRIPVerwenden = False Then
            WarteDialogAnzeigen(ParentForm, 5, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

            Antenne_verbinden(True)
            WarteDialogPerformStep(1)
            Stop_NMEA()
            WarteDialogPerformStep(1)

            Dim Ausgabe As String = Schreibe_mit_Rückgabe("GET,NETWORK.MOUNTPOINTLIST", Timeout)
            WarteDialogPerformStep(1)
            ' Closing without an argument runs the full correction disconnect, which still sends
            ' commands before the interface closes.
            Antenne_trennen()
            WarteDialogPerformStep(1)
            Mountpointliste = NTRIP_Sourcetable_ermittle_Mountpoints(Ausgabe)
            WarteDialogPerformStep(1)
            WarteDialogSchließen()
        Else
            Mountpointliste = Mountpointliste_über_ControllerNTRIP_ermitteln()
        End If

        Log_Verbindung.Mountpointliste_Ende()
        Return Mountpointliste
    End Function

#End Region


    ''' <summary>
    ''' Reports no height offset for this receiver family.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return _Libelle_Winkel_X
        End Get
    End Property

    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return _Libelle_Winkel_Y
        End Get
    End Property

    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            Return _Richtungswinkel
        End Get
    End Property

    Public Overrides ReadOnly Property Schrägstellung_Winkel As Double
        Get
            Return _Schrägstellung_Winkel
        End Get
    End Property

    ''' <summary>
    ''' True only when both tilt values are numbers; GetNmeaString checks this before extending GGA
    ''' lines.
    ''' </summary>
    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            Return Not Double.IsNaN(_TiltAngle) AndAlso Not Double.IsNaN(_TiltOrientation)
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
        Get
            Return True
        End Get
    End Property


#Region "DEBUG_aus_Datei_lesen"

    Private ReadOnly Property DEBUG_aus_Datei_lesen_NMEA_Daten As List(Of String)
        Get
            If _DEBUG_aus_Datei_lesen_NMEA_Daten Is Nothing Then
                _DEBUG_aus_Datei_lesen_NMEA_Daten = ReadAllLines(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "GNSS_S10.txt")).ToList
            End If
            Return _DEBUG_aus_Datei_lesen_NMEA_Daten
        End Get
    End Property

    Private Function DEBUG_aus_Datei_lesen_hole_Zeile() As String
        If _DEBUG_aus_Datei_lesen_hole_Zeile_Index > DEBUG_aus_Datei_lesen_NMEA_Daten.Count - 1 Then _DEBUG_aus_Datei_lesen_hole_Zeile_Index = 0
        Dim Rückgabe As String = DEBUG_aus_Datei_lesen_NMEA_Daten(_DEBUG_aus_Datei_lesen_hole_Zeile_Index)
        _DEBUG_aus_Datei_lesen_hole_Zeile_Index += 1
        Return Rückgabe
    End Function
#End Region

End Class
#End Region
