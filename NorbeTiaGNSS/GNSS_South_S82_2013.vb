''' <summary>
''' Drives a South S82 receiver through its interface with #sic,,verb,key,value commands whose
''' replies are read up to a '*'. Antenne_verbinden opens the interface. Unless only the device link
''' is wanted, VerbindungAufbauen then stops NMEA output, reads the battery level, configures and
''' starts the NTRIP network link, and restarts GSV, GGA, GST and GSA output. A background thread
''' started by AutoReceive collects that output, and GetNmeaString moves complete sentences into
''' _NmeaLines. The reader and the command exchanges share the interface, so the command sequences
''' here first stop the reader with AutoReceive(False) and restart it afterwards where it ran.
''' </summary>
Public Class GNSS_South_S82_2013
    Inherits GNSS_Antenne_Basis

    Private Const MilliSecondsWait As Integer = 50

#Region "Statusvariablen"
    Private _Verbindungstest_läuft As Boolean = False
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    ''' <summary>
    ''' Stays Date.MinValue until the first battery reply is parsed; Akkuabfrage_Prüfuhrzeit returns
    ''' it.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Date.MinValue
    ''' <summary>
    ''' Battery level as a fraction 0..1; -1 means there has been no successful reading yet, and a
    ''' failed query keeps the previous value.
    ''' </summary>
    Private _BatteryStatus As Single = -1
    ''' <summary>
    ''' When True, Akkuabfrage stops NMEA output before its query and restarts it afterwards.
    ''' VerbindungAufbauen clears it around its own call, because output is already stopped there,
    ''' and sets it afterwards so later standalone queries handle output themselves. It starts
    ''' False, so queries before the first VerbindungAufbauen leave output untouched.
    ''' </summary>
    Private _CheckbatteryStatus_STOP_START_NMEA As Boolean = False
    ''' <summary>
    ''' Default reply timeout in milliseconds for #sic commands; the data link and network.init
    ''' commands use twice this value, 60000 ms.
    ''' </summary>
    Private Timeout As Integer = 30000
    ''' <summary>
    ''' Run flag for the reader thread, set through AutoReceive and cleared by AutoReceive2 on a
    ''' read error. It starts True, so an Akkuabfrage before any AutoReceive call treats the reader
    ''' as running and starts one afterwards.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' The most recently started reader thread; an older thread that no longer matches it leaves
    ''' its loop.
    ''' </summary>
    Private _LeseThread As Threading.Thread
#End Region

#Region "Eigenschaften"
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Antennentyp = GNSS_Antenne_Basis.mögliche_Antennentypen.nicht_definiert
        End Get
    End Property

    ''' <summary>
    ''' These four KANN_ flags match the sentence types that Start_NMEA enables and GetNmeaString
    ''' accepts.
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

#Region "Verbindungstest"
    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Runs a full connect and disconnect cycle, NTRIP included, against a freshly initialised
    ''' connection log and then shows that log. Any existing connection is closed first, so the test
    ''' starts from a closed interface.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        ' alten Test abbrechen
        _Verbindungstest_läuft = True
        If Antenne_verbunden Then Antenne_trennen(False)
        ' neuen Test starten
        Log_Verbindung.Logeinträge.Clear()
        Log_Verbindung.Init_Verbindungstest()
        Antenne_verbinden()
        If Antenne_verbunden Then Antenne_trennen(False)
        Log_Verbindung.Log_anzeigen()
        _Verbindungstest_läuft = False
    End Sub
#End Region

#Region "Service-Funktionen"
    ''' <summary>
    ''' With nur_Geräteverbindung_trennen False, the NTRIP link is closed first. That path restarts
    ''' NMEA output and the reader, so the following AutoReceive(False) is what stops the reader
    ''' before the interface is closed.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()
        If nur_Geräteverbindung_trennen Then
            Call AutoReceive(False)
        Else
            Echtzeitkorrekturen_trennen()
            Call AutoReceive(False)
        End If
        Call Schnittstelle_schließen()
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Returns Antenne_verbunden rather than ok, so the caller sees the state after
    ''' VerbindungAufbauen. That call may itself have closed the device link when the antenna did
    ''' not answer.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Dim ok As Boolean
        Log_Verbindung.Verbindung_Start()
        Call Basis.Funktionen.Cursor_Waitcursor()
        ok = Schnittstelle_öffnen()
        If ok Then Log_Verbindung.Log("Antennenverbindung OK", False) Else Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", False)
        Log_Verbindung.Verbindung_Ende()
        If ok Then
            System.Threading.Thread.Sleep(250)
            ' With nur_Geräteverbindung_initialisieren True, as Mountpointliste_ermitteln uses it,
            ' the interface is opened but no NTRIP setup runs and no reader thread is started.
            If Not nur_Geräteverbindung_initialisieren Then
                Call VerbindungAufbauen(True, False)
            End If
        End If
        Call Basis.Funktionen.Cursor_Default()
        Return Antenne_verbunden
    End Function

    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Call VerbindungAufbauen(False, True)
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        Call VerbindungAufbauen(True, False)
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

#End Region

#Region "Akkuabfrage"
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            Return _BatteryStatus ' in % 0..1
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            Return AkkuStatus
        End Get
    End Property

    ''' <summary>
    ''' Queries the battery while the reader is paused. Leser_lief records whether the reader was
    ''' running, so it is restarted only in that case.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
        Dim Leser_lief As Boolean = lesen
        If Leser_lief Then Call AutoReceive(False)
        If _CheckbatteryStatus_STOP_START_NMEA Then Call Stop_NMEA()
        Dim rückgabe As String = Schreibe_mit_Rückgabe("#sic,,get,device.power_level", Timeout)
        If rückgabe.StartsWith("@SIC") Then
            Dim rückgabe_teile() As String = rückgabe.Split(","c)
            ' Worked case: a reply of six comma fields whose last field is 85*.. gives Wert "85"
            ' and a level of 0.85. Any other field count, a missing '*' or a non-numeric value
            ' leaves _BatteryStatus and its time unchanged.
            If rückgabe_teile.Length = 6 AndAlso rückgabe_teile(rückgabe_teile.Length - 1).Contains("*") Then
                Dim Wert As String = rückgabe_teile(rückgabe_teile.Length - 1).Substring(0, rückgabe_teile(rückgabe_teile.Length - 1).IndexOf("*"))
                If IsNumeric(Wert) Then
                    _BatteryStatus = Convert.ToSingle(Wert) / 100
                    _BatteryStatus_Prüfuhrzeit = Now
                End If
            End If
        End If
        If _CheckbatteryStatus_STOP_START_NMEA Then Call Start_NMEA()
        If Leser_lief Then Call AutoReceive(True)
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Private Unterstützungsfunktionen South S82"
    ''' <summary>
    ''' Connect wins if both flags are True. With neither, no dialog is shown, only the battery
    ''' query runs, and output and reader stay stopped. Progress steps are 1 before the branches,
    ''' then 5 for connect or 1 for disconnect, then 1 at the end, matching the totals of 7 or 3.
    ''' </summary>
    Private Sub VerbindungAufbauen(Connect As Boolean, Disconnect As Boolean)
        Call NorbeTia.Basis.Funktionen.Cursor_Waitcursor()
        Try
            Dim Anzahl_Schritte As Integer = 2
            If Connect Then
                Anzahl_Schritte = Anzahl_Schritte + 5
                Call NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "verbinde NTRIP", "Bitte warten...", False, False)
            ElseIf Disconnect Then
                Anzahl_Schritte = Anzahl_Schritte + 1
                Call NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, "trenne NTRIP", "Bitte warten...", False, False)
            End If
            Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
            ' Stops the reader so that command replies are read here and not by the reader thread.
            Call AutoReceive(False)
            ' Stop_NMEA returns False only when nothing at all came back. In that case the device
            ' link is closed, Connect is cleared so the status flag ends False, and the NTRIP
            ' steps are skipped.
            If Not Stop_NMEA() Then ' Ausgabe stoppen
                Call NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                Call Antenne_trennen(True)
                If Connect Then Connect = False
                GoTo Ende
            End If
            _CheckbatteryStatus_STOP_START_NMEA = False
            Call Akkuabfrage(False)
            _CheckbatteryStatus_STOP_START_NMEA = True
            If Connect Then ' NTRIP verbinden
                ' Reloads the settings so that the NTRIP and APN values sent below are current.
                Call Einstellungen.Laden()
                Call Schreibe_mit_Rückgabe("#sic,,set,device.sys_mode,rover", Timeout)
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                Call Stop_NMEA() ' Ausgabe stoppen
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                Call Schreibe_mit_Rückgabe("#sic,,set,device.cur_datalink,network", Timeout * 2)
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                ' The parameters are joined with '|'. After the fixed leading fields come the
                ' NTRIP address, port, mount point, user:password, and the APN name, user and
                ' password from Einstellungen.
                Call Schreibe_mit_Rückgabe("#sic,,set,network.allpara,S82|S82|13812345678|13812345678|MODEGPRS|MODENTRIP|" & Einstellungen.NtripIpAdresse & "|" & Einstellungen.NtripPort & "|" & Einstellungen.NtripMountPoint & "|" & Einstellungen.NtripBenutzername & ":" & Einstellungen.NtripPasswort & "|" & Einstellungen.APN & "|" & Einstellungen.APN_Benutzername & "|" & Einstellungen.APN_Kennwort, Timeout)
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                Log_Verbindung.Verbindung_Internet_Start()
                Log_Verbindung.Verbindung_RTK_Start()
                Call Schreibe_mit_Rückgabe("#sic,,set,network.init", Timeout * 2)
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                Log_Verbindung.Verbindung_RTK_Ende()
                Log_Verbindung.Verbindung_Internet_Ende()
                ' Output and reader are restarted only on the two branch paths; the no-reply path
                ' above leaves both stopped.
                Call Start_NMEA()
                Call AutoReceive(True)
            ElseIf Disconnect Then    ' NTRIP trennen
                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()
                Call Schreibe_mit_Rückgabe("#sic,,set,network.close", Timeout)
                Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Call Start_NMEA()
                Call AutoReceive(True)
            End If
            Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Catch ex As Exception
            Call NorbeTia.Basis.Funktionen.Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
        End Try
Ende:
        Call NorbeTia.Basis.Funktionen.WarteDialogSchließen()
        Call NorbeTia.Basis.Funktionen.Cursor_Default()
        ' The flag follows the requested Connect value; the replies to the network commands do not
        ' affect it.
        _Echtzeitkorrekturen_verbunden = Connect
    End Sub

    ''' <summary>
    ''' Sends unlog all, then appends 250 ms reads until the echo "unlog,all" appears
    ''' (case-insensitive) or 5 s pass, so the worst case is about 3 s plus 5 s. The result is True
    ''' whenever any non-blank text arrived, even if the echo never came.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        Dim rückgabe As String = Schreibe_mit_Rückgabe("#sic,,unlog,all", 3000)
        Dim ø As New Stopwatch
        ø.Start()
        Do Until rückgabe.ToLower.Contains("unlog,all")
            rückgabe = rückgabe & Lese_mit_Timeout(250, "*")
            If ø.ElapsedMilliseconds > 5000 Then Exit Do
        Loop
        ø.Stop()
        Return rückgabe.Trim <> String.Empty
    End Function

    ''' <summary>
    ''' Requests GSV, GGA, GST and GSA sentences once per second each, which is exactly the set
    ''' GetNmeaString keeps.
    ''' </summary>
    Private Sub Start_NMEA()
        Schreibe_mit_Rückgabe("#sic,,log,gsv,ontime,1hz", 5000)
        Schreibe_mit_Rückgabe("#sic,,log,gga,ontime,1hz", 5000)
        Schreibe_mit_Rückgabe("#sic,,log,gst,ontime,1hz", 5000)
        Schreibe_mit_Rückgabe("#sic,,log,gsa,ontime,1hz", 5000)
    End Sub

    ''' <summary>
    ''' CMR and CMRplus both map to the "CMR" token; RTCM_V3 and every other value fall back to
    ''' "RTCM30".
    ''' </summary>
    Private Function Diff_Type_String_aus_Einstellungen() As String
        Select Case Einstellungen.KorrekturSignal
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus
                Return "CMR"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3
                Return "RTCM23"
            Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                Return "RTCM30"
            Case Else
                Return "RTCM30"
        End Select
    End Function

    ''' <summary>
    ''' Starting a new thread replaces _LeseThread, so any older reader exits at its next loop
    ''' check. Stopping only clears lesen and waits 100 ms; because the reader sleeps 200 ms per
    ''' round, it may finish its current round after this returns. Exceptions here are ignored.
    ''' </summary>
    Private Sub AutoReceive(NMEA As Boolean)
        Try
            lesen = NMEA
            If lesen Then
                Dim thd As New Threading.Thread(AddressOf AutoReceive2)
                thd.IsBackground = True
                _LeseThread = thd
                thd.Start()
            Else
                System.Threading.Thread.Sleep(100)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AutoReceive2()
        Dim gesamttext As String = ""
        ' Exits when lesen is cleared or when this thread is no longer the current _LeseThread.
        Do While lesen AndAlso Threading.Thread.CurrentThread Is _LeseThread
            Try
                ' Unconsumed text stays in gesamttext across rounds, so a sentence split between
                ' two reads is completed by the next Lese.
                gesamttext = gesamttext & Lese()
                Dim altertext As String = ""
                ' GetNmeaString is repeated until the buffer stops changing, so leading text can
                ' be trimmed and sentences extracted over several passes.
                Do Until altertext = gesamttext
                    altertext = gesamttext
                    gesamttext = GetNmeaString(gesamttext)
                Loop
                System.Threading.Thread.Sleep(200)
            Catch ex As Exception
                ' A ThreadAbortException is ignored. Any other error is written to the error log
                ' and stops reading by clearing lesen.
                If Not TypeOf (ex) Is Threading.ThreadAbortException Then
                    lesen = False
                    Call NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Buffer example: "junk$GPGGA,...*hh" &amp; NewLine &amp; "$GPGS" loses "junk", accepts the
    ''' GGA line and returns "$GPGS" for the next read to complete. A buffer with no "$" at all is
    ''' discarded by returning an empty string.
    ''' </summary>
    Private Function GetNmeaString(strNMEA As String) As String
        Dim anfang As Integer = strNMEA.IndexOf("$")
        If anfang < 0 Then Return String.Empty
        strNMEA = strNMEA.Substring(anfang)
        ' Without a line break there is only one part, and the text from "$" onward is kept for
        ' the next round.
        Dim teile() As String = Split(strNMEA, Environment.NewLine)
        If teile.Length > 1 Then
            Dim letzten_teil_verwendet As Integer = -1
            For Index As Integer = 0 To teile.Length - 1
                ' A part counts as a complete sentence when it is longer than 10 characters,
                ' starts with "$G" and has '*' third from the end, leaving the two NMEA checksum
                ' characters. Rejected parts before the last accepted one are dropped.
                If teile(Index).Length > 10 AndAlso teile(Index).StartsWith("$G") AndAlso teile(Index).Substring(teile(Index).Length - 3, 1) = "*" Then
                    If teile(Index).Contains("GSA") OrElse teile(Index).Contains("GGA") OrElse teile(Index).Contains("GST") OrElse teile(Index).Contains("GSV") Then
                        If Not teile(Index).Contains("GBD") Then
                            ' Adds under a lock on _NmeaLines, because this runs on the reader
                            ' thread.
                            SyncLock _NmeaLines
                                _NmeaLines.Add(teile(Index))
                            End SyncLock
                            letzten_teil_verwendet = Index
                        End If
                    End If
                End If
            Next
            ' When nothing is accepted, the text from "$" onward is returned unchanged, so the
            ' caller's loop ends. Otherwise only the parts after the last accepted line remain,
            ' joined with line breaks.
            If letzten_teil_verwendet <> -1 Then
                strNMEA = String.Empty
                Try
                    If letzten_teil_verwendet <> teile.Length - 1 Then
                        For i As Integer = letzten_teil_verwendet + 1 To teile.Length - 1
                            strNMEA = strNMEA & If(i > letzten_teil_verwendet + 1, Environment.NewLine, String.Empty) & teile(i)
                        Next
                    End If
                Catch ex As Exception
                    If Debugger.IsAttached Then Debugger.Break()
                End Try

            End If
        End If
        Return strNMEA
    End Function

    ''' <summary>
    ''' Writes a command and reads the reply up to '*' within TimeOut ms. The reply goes to the
    ''' connection log unless it is empty and TimeOut is 0.
    ''' </summary>
    Private Function Schreibe_mit_Rückgabe(text As String, TimeOut As Integer) As String
        Call Schreibe(text, 0, False, True, False)
        Dim rückgabe As String = Lese_mit_Timeout(TimeOut, "*")
        If rückgabe <> "" OrElse TimeOut <> 0 Then Log_Verbindung.Empfange_Rückgabe(rückgabe)
        Return rückgabe
    End Function
#End Region

#Region "Mountpointliste ermitteln"
    ''' <summary>
    ''' Opens only the device link, without NTRIP, and asks for network.sourcetable. If the reply
    ''' contains SOURCETABLE, it reads in 500 ms steps for up to 60 s until ENDSOURCETABLE arrives,
    ''' then closes the link and parses the collected text. Its five progress steps match the
    ''' dialog's count.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        ' Any existing connection is closed first, together with its NTRIP link.
        If Antenne_verbunden Then Antenne_trennen()
        Call NorbeTia.Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 5, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)
        Call Antenne_verbinden(True)
        Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Call Stop_NMEA()
        Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Dim rückgabe As String = Schreibe_mit_Rückgabe("#sic,,get,network.sourcetable", Timeout)
        Dim Mountpointliste As String = String.Empty
        If rückgabe.Contains("SOURCETABLE") Then
            Dim inbetrieb = New Stopwatch
            inbetrieb.Start()
            Do While inbetrieb.ElapsedMilliseconds <= 60000
                Mountpointliste = Mountpointliste & Lese()
                If Mountpointliste.Contains("ENDSOURCETABLE") Then Exit Do
                System.Threading.Thread.Sleep(500)
            Loop
            inbetrieb.Stop()
        End If
        Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Call Antenne_trennen(False)
        Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Dim Mountpoints = NTRIP_Sourcetable_ermittle_Mountpoints(Mountpointliste)
        Call NorbeTia.Basis.Funktionen.WarteDialogPerformStep(1)
        Call NorbeTia.Basis.Funktionen.WarteDialogSchließen()
        Return Mountpoints
    End Function
#End Region


    ''' <summary>
    ''' This model uses a height offset of 0.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property
End Class
