' Drives a GNSS receiver through the base class's Schreibe/Lese interface, using checksummed "$"
' commands whose replies SendWaitFor collects and matches. A background thread appends received
' text to a buffer, and GetNmeaString cuts complete lines out of it into the shared _NmeaLines
' list. While doing so it stores tilt data from "$INS" lines and uses it to rewrite GGA positions.
' Configuration always runs in the same order: Stop_NMEA halts the reader thread and the device's
' NMEA output, commands are sent, then Start_NMEA turns both on again. Correction data comes
' either from the receiver's own modem commands or from a controller-side NTRIP client whose bytes
' are framed and written back to the device.
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Basis
Imports NorbeTia.Schnittstellen

Partial Public Class GNSS_Altus_APS_NR4
    Inherits GNSS_Antenne_Basis


    ''' <summary>
    ''' Starts as True, so AutoReceive(True) only starts a reader thread after an earlier
    ''' AutoReceive(False) has cleared the flag; Start_NMEA relies on Stop_NMEA having run first.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' Identifies the one reader thread that may keep looping; a reader whose loop finds it has
    ''' been replaced here exits at its next check.
    ''' </summary>
    Private _LeseThread As Thread

    Public Overrides ReadOnly Property Antennentyp() As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.nicht_definiert
        End Get
    End Property

    ''' <summary>
    ''' Acts only when the requested state differs from the current one. On True it starts a new
    ''' background reader. On False it only clears the flag, and the running loop ends at its next
    ''' check rather than being joined.
    ''' </summary>
    Private Sub AutoReceive(ByVal status As Boolean)
        Try
            If lesen <> status Then
                lesen = status
                If status = True Then
                    Dim t As New Thread(AddressOf AutoReceive2)
                    t.IsBackground = True
                    ' Assigned before Start so the new thread's identity check in AutoReceive2
                    ' already passes on its first iteration.
                    _LeseThread = t
                    t.Start()
                Else
                    System.Threading.Thread.Sleep(50)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reader loop: appends newly read text to the local buffer s, drains every complete line from
    ''' it, then waits 400 ms. Any exception other than a thread abort clears lesen and is logged,
    ''' which ends reading until AutoReceive(True) runs again.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim s As String = ""
        While lesen AndAlso Thread.CurrentThread Is _LeseThread
            Try
                s &= Lese()

                Dim sAlt As String = ""
                ' Calls GetNmeaString until its result stops changing, so several complete lines
                ' received in one read are all consumed; text with no "$" or "@" comes back empty
                ' and empties the buffer.
                Do While sAlt <> s
                    sAlt = s
                    s = GetNmeaString(s)
                Loop

                Thread.Sleep(400)

            Catch ex As Exception
                If Not TypeOf ex Is Threading.ThreadAbortException Then
                    lesen = False
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try

        End While
    End Sub

    ''' <summary>
    ''' Drops everything before the first "$" or "@" and splits the rest on Environment.NewLine.
    ''' Complete lines are handled and dropped, and only the text after the last complete line is
    ''' returned as the buffer for the next call. Example: "xx$GPGGA,...*5A" + NewLine + "$GPGS"
    ''' splits into two elements; the first is complete, so the returned remainder is "$GPGS".
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String
        'Es kommen Daten von allen Anschlüssen (COM1 ...)
        'Die Daten sind durch Zeoilenumbrüche getrennt, von verschiedenen Managementsoftwares eingefügt

        Dim StartIndex As Integer
        Dim StartIndex1 As Integer
        'Suchen nach Beginn der NMEA-Zeile (die meisten beginnen mit $ bzw. bei CDL mit #, bei Spectra Control mit @
        StartIndex = strNMEA.IndexOf("$")
        ' Lines beginning with "@" are searched for as start markers, but in the loop below they
        ' are only consumed, never added to _NmeaLines.
        StartIndex1 = strNMEA.IndexOf("@")

        ' Picks the earlier of the two markers; a position of -1 means that marker is absent and
        ' the other one is used.
        If StartIndex < 0 AndAlso StartIndex1 < 0 Then
            'weder ein $ noch ein @ gefunden,
            Return String.Empty
        Else
            If StartIndex < 0 Then
                StartIndex = StartIndex1
            ElseIf StartIndex1 < 0 Then
            ElseIf StartIndex > StartIndex1 Then
                StartIndex = StartIndex1
            End If
        End If
        If StartIndex < 0 Then
            Return String.Empty
        End If

        'alle Daten davor kommen entweder aus der Vergangenheit, oder sind von anderen verbundenen Antennen
        strNMEA = strNMEA.Substring(StartIndex)

        ' The VB Split function treats the whole NewLine string as one separator, so a lone CR or
        ' LF stays inside an element.
        Dim str() As String = Split(strNMEA, Environment.NewLine)

        ' A single element means no line terminator has arrived yet, so the trimmed text is
        ' returned unchanged and the drain loop in AutoReceive2 stops.
        If str.Length > 1 Then
            'wenn's nur 1 ist, dann ist schon wieder mehr als nur 1 Zeilenabschluss eingetroffen, womit diese auch nicht eindeutig war
            Dim LetzteNMEAZeile As Integer = -1
            For i As Integer = 0 To str.Length - 1
                ' A line counts as complete only if it has more than 10 characters and its
                ' third-to-last character is "*", i.e. it ends in "*" followed by two checksum
                ' characters.
                If str(i).Length > 10 Then  'minimale NMEA-Zeilen-Länge
                    If (str(i)).Substring((str(i)).Length - 3, 1) = "*" Then
                        'Ist Abschluss daher vollständig
                        'Die Zeile ist zumindest vollständig vorhanden, ob jetzt durchgängig was brauchbar ist, ist wieder eine andere Frage.

                        If str(i).StartsWith("$INS") Then
                            ' "$INS" lines only update the tilt fields and are not added to
                            ' _NmeaLines.
                            Dim bGültig As Boolean = False
                            Try
                                Dim arr() As String = str(i).Split(",")
                                ' Requires more than 19 fields and tilt measurement enabled.
                                ' Fields 2, 3 and 4 hold latitude, longitude and altitude, fields
                                ' 8 and 9 the level angles and field 10 the direction angle. A
                                ' latitude or longitude of exactly 0 counts as no data.
                                If arr.Length > 19 _
                                AndAlso Verwendet_Schrägmessung Then
                                    Dim dblLatitude As Double = StringToDouble(arr(2), False)
                                    Dim dblLongitude As Double = StringToDouble(arr(3), False)
                                    If dblLatitude <> 0.0 Then
                                        If dblLongitude <> 0.0 Then
                                            _Richtungswinkel = StringToDouble(arr(10), False)
                                            _Libelle_Winkel_X = StringToDouble(arr(8), False)
                                            _Libelle_Winkel_Y = StringToDouble(arr(9), False)

                                            _Schrägmessung_Latitude = StringToDouble(arr(2), False)
                                            _Schrägmessung_Longitude = StringToDouble(arr(3), False)
                                            _Schrägmessung_Altitude = StringToDouble(arr(4), False)
                                            ' Timestamp read by the 3-second staleness check
                                            ' applied to GGA lines.
                                            _Schrägmessung_letzte_Daten = Now
                                            bGültig = True
                                        End If
                                    End If
                                End If

                            Catch ex As Exception

                            Finally
                                ' Runs on every outcome: disabled tilt, too few fields, zero
                                ' coordinates or a parse exception all reset the tilt values to
                                ' NaN, so older values are never kept.
                                If bGültig = False Then
                                    _Richtungswinkel = Double.NaN
                                    _Libelle_Winkel_X = Double.NaN
                                    _Libelle_Winkel_Y = Double.NaN
                                    _Schrägmessung_Latitude = Double.NaN
                                    _Schrägmessung_Longitude = Double.NaN
                                    _Schrägmessung_Altitude = Double.NaN
                                End If

                            End Try

                        ElseIf str(i).StartsWith("$") Then
                            Dim Zeile As String = str(i)
                            ' Only GGA lines are rewritten, and only while tilt measurement is on.
                            If Verwendet_Schrägmessung AndAlso Zeile.StartsWith("$GPGGA") Then
                                ' Clears tilt values when the last valid "$INS" is 3 s or older,
                                ' so a GGA is never corrected with outdated tilt data. Before any
                                ' "$INS" arrives, the timestamp is Date.MinValue and the values
                                ' are cleared.
                                If Now.Subtract(_Schrägmessung_letzte_Daten).TotalSeconds >= 3 Then
                                    _Richtungswinkel = Double.NaN
                                    _Libelle_Winkel_X = Double.NaN
                                    _Libelle_Winkel_Y = Double.NaN

                                    _Schrägmessung_Latitude = Double.NaN
                                    _Schrägmessung_Longitude = Double.NaN
                                    _Schrägmessung_Altitude = Double.NaN
                                End If
                                If Not Antenne_korrigiert_aktuell_Schrägstellung Then
                                Else
                                    If Not Double.IsNaN(_Schrägmessung_Longitude) _
                                    AndAlso Not Double.IsNaN(_Schrägmessung_Latitude) Then
                                        ' Fields 2 and 4 get the tilt-corrected latitude and
                                        ' longitude in degree-minute form, with a decimal point
                                        ' instead of a comma; the hemisphere fields 3 and 5 are
                                        ' left as received.
                                        Dim ar() As String = Zeile.Split(",")
                                        If ar.Length > 9 Then
                                            ar(2) = Funktionen.ConvertDecimalToDegreeMinutesString(_Schrägmessung_Latitude).Replace(",", ".")
                                            ar(4) = Funktionen.ConvertDecimalToDegreeMinutesString(_Schrägmessung_Longitude).Replace(",", ".")
                                            ' The tilt altitude is ellipsoidal, so the geoid
                                            ' separation in GGA field 11 is subtracted to get
                                            ' field 9's height.
                                            ar(9) = Format(_Schrägmessung_Altitude - NorbeTia.Basis.Funktionen.StringToDouble(ar(11), False), "0.0000").Replace(",", ".")
                                            Zeile = String.Empty
                                            ' Rejoins the fields with commas, cuts the old "*" and
                                            ' checksum off the last field, then appends "*" and a
                                            ' checksum computed over the new text.
                                            For iElement = 0 To ar.Length - 1
                                                If iElement = ar.Length - 1 Then
                                                    Zeile += ar(iElement).Substring(0, ar(iElement).IndexOf("*"))
                                                Else
                                                    Zeile += ar(iElement) & ","
                                                End If
                                            Next
                                            Zeile += "*"
                                            Zeile += Funktionen.GetNMEAChecksum(Zeile)
                                        End If
                                    End If
                                End If
                            End If
                            ' Locked because the list is filled on the reader thread while other
                            ' code may read it; lines are stored without their terminator.
                            SyncLock _NmeaLines
                                _NmeaLines.Add(Zeile)
                            End SyncLock
                        End If
                        ' Set for every complete line, including "@" lines and unrecognised ones,
                        ' so those are discarded as well.
                        LetzteNMEAZeile = i
                    End If
                End If
            Next
            If LetzteNMEAZeile <> -1 Then
                strNMEA = String.Empty
                Try
                    ' Rebuilds the unfinished tail from the elements after the last complete line.
                    ' Example: with three elements and the last complete line at index 1, the
                    ' remainder is element 2. If the text ended with a terminator, that element is
                    ' empty and the buffer clears.
                    If LetzteNMEAZeile <> str.Length - 1 Then

                        For i As Integer = LetzteNMEAZeile + 1 To str.Length - 1
                            strNMEA &= If(i > LetzteNMEAZeile + 1, Environment.NewLine, String.Empty) & str(i)
                        Next
                    End If
                Catch ex As Exception
                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                End Try
            End If
        End If

        Return strNMEA

    End Function

    ''' <summary>
    ''' Correction teardown comes before closing the interface, because it still sends commands to
    ''' the device (NMEA off, modem cancel, battery query).
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional ByVal nur_Geräteverbindung_trennen As Boolean = False)

        Log_Verbindung.Verbindung_trennen_Start()
        Cursor_Waitcursor()

        If nur_Geräteverbindung_trennen = False Then
            Echtzeitkorrekturen_trennen_intern()
        End If

        Schnittstelle_schließen()

        WarteDialogSchließen()

        Cursor_Default()

        Log_Verbindung.Verbindung_trennen_Ende()

    End Sub

    ''' <summary>
    ''' The result is the base class's Antenne_verbunden rather than bAntenneVerbunden. A correction
    ''' setup that fails disconnects again, so that case also returns False.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional ByVal nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean

        Log_Verbindung.Verbindung_Start()
        Cursor_Waitcursor()

        Einstellungen.Laden()

        Dim bAntenneVerbunden As Boolean

        bAntenneVerbunden = Schnittstelle_öffnen()
        If bAntenneVerbunden = True Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If

        Log_Verbindung.Verbindung_Ende()

        If bAntenneVerbunden Then
            Thread.Sleep(250)
            Cursor_Default()

            ' Full connection includes corrections; when they can't be established, the whole
            ' connection is dropped rather than left half set up.
            If nur_Geräteverbindung_initialisieren = False Then
                Echtzeitkorrekturen_verbinden()
                If Me.Echtzeitkorrekturen_verbunden = False Then
                    Antenne_trennen()
                End If
            End If

        Else

            Cursor_Default()
        End If

        Return Antenne_verbunden

    End Function

    ''' <summary>
    ''' Repeats "$SYDL,1" until a non-zero value is parsed or 10 s have passed. Each SendWaitFor can
    ''' itself wait up to 60 s, so the limit is checked only between attempts.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional ByVal mit_Progressbar As Boolean = False)

        Dim ant_response As String
        ant_response = String.Empty

        Dim s As New Stopwatch
        s.Start()

        ' Reset to 0 so the loop runs at least once. A real reading of 0 keeps it retrying until
        ' the time limit, and a failed query leaves 0 rather than the initial -1.
        _BatteryStatus = 0

        While _BatteryStatus = 0.0F

            SendWaitFor("$SYDL,1", True, "SYDL,", , , ant_response)

            Try
                '$SYOK,FF*42("CHARGING"),81(Prozent),4026(mV)
                _BatteryStatus = CSng(ant_response.Substring(ant_response.IndexOf(",") + 1, ant_response.IndexOf("*") - ant_response.IndexOf(",") - 1)) / 100
                _BatteryStatus_Prüfuhrzeit = Now
            Catch ex As Exception
            End Try

            If s.ElapsedMilliseconds >= 10000 Then
                Exit While
            End If

        End While

    End Sub

    ''' <summary>
    ''' Drops corrections but keeps the device connected and streaming NMEA.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Cursor_Waitcursor()

        Echtzeitkorrekturen_trennen_intern()

        Start_NMEA()

        Cursor_Default()

    End Sub

    ''' <summary>
    ''' Stops NMEA output before sending the cancel command so that replies aren't mixed into the
    ''' reader's buffer, then clears the modem info and the connected flag.
    ''' </summary>
    Private Sub Echtzeitkorrekturen_trennen_intern()
        WarteDialogAnzeigen(ParentForm, 4, "trenne NTRIP", "Bitte warten...", False, False)

        Log_Verbindung.Verbindung_RTK_trennen_Start()

        Stop_NMEA()
        WarteDialogPerformStep(1)

        _Signalstärke = -1
        _Netzbetreiber = Nothing
        _Netz_Mobilfunkstandard = Nothing

        If ControllerNTRIPVerwenden Then
            ' The handler is removed before the client stops, so no further correction bytes are
            ' written to the device during teardown.
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            ControllerNTRIP.StopNTRIP()
        Else
            Dim bAT_OK As Boolean

            bAT_OK = Me.SendWaitFor("$3G,cancel", True, "3G,cancel")
        End If
        WarteDialogPerformStep(1)
        Akkuabfrage()
        WarteDialogPerformStep(1)
        _Echtzeitkorrekturen_verbunden = False
        WarteDialogPerformStep(1)

        Log_Verbindung.Verbindung_RTK_trennen_Ende()

        WarteDialogSchließen()

    End Sub

    ''' <summary>
    ''' Order: stop NMEA, the "$JSJSY,2" command, battery query, rover setup with the elevation
    ''' mask, then either the controller NTRIP client or the device modem via APN and "$3G"
    ''' settings. After that NMEA restarts, and for controller NTRIP the method waits up to 60 s for
    ''' the first corrections.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_verbinden()

        Log_Verbindung.Verbindung_RTK_Start()
        Cursor_Waitcursor()

        _Signalstärke = -1
        _Netzbetreiber = Nothing
        _Netz_Mobilfunkstandard = Nothing

        WarteDialogAnzeigen(ParentForm, 9, "verbinde NTRIP", "Bitte warten...", False, False)

        Dim ant_response As String
        ant_response = String.Empty
        Dim bModem_OK As Boolean = True

        Try

            If Stop_NMEA() = False Then Exit Try

            WarteDialogPerformStep(1)

            SendWaitFor("$JSJSY,2", True, "JSJSY", , , ant_response)

            WarteDialogPerformStep(1)

            Akkuabfrage()

            WarteDialogPerformStep(1)

            ' Settings come from Einstellungen_ReadOnly; Antenne_verbinden loads them through
            ' Einstellungen.Laden before calling this method.
            With Einstellungen_ReadOnly

                'Elevationsmaske:
                SendWaitFor("$rtk_rover,1,1," & .ElevationsMaske & ",10,0,2", True, "rtk_rover,ok", , , ant_response)

                WarteDialogPerformStep(1)

                If ControllerNTRIPVerwenden Then

                    WarteDialogPerformStepMitInfoText("initialisiere Internetverbindung...")

                    ' Reset so the wait loop below only ends on corrections received in this
                    ' session.
                    _Korrekturdaten_empfangen = False
                    ' Removing before adding keeps the handler subscribed once even when
                    ' connecting repeatedly.
                    RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                    ControllerNTRIP.StartNTRIP()
                    AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

                    WarteDialogPerformStep(1)
                Else
                    SendWaitFor("$hc_apn_config,1," & .APN & "," & .APN_Benutzername & "," & .APN_Kennwort, True, "hc_apn_config", , , ant_response)

                    WarteDialogPerformStep(1)
                    'Error in Antennenantwort: "$3G,+CREG:0,0"

                    bModem_OK = SendWaitFor("$3G,1," & .NtripIpAdresse & "," & .NtripPort & ",0," & .NtripMountPoint & "," & .NtripBenutzername & "," & .NtripPasswort & ",1,1", True, "3g", , , ant_response)

                    WarteDialogPerformStep(1)
                End If

            End With

            ' NMEA output is restarted below also when the modem command failed; the flag is
            ' cleared after that.
            _Echtzeitkorrekturen_verbunden = True

            If _Echtzeitkorrekturen_verbunden Then
                WarteDialogPerformStepMitInfoText("starte NMEA Ausgabe...")

                Start_NMEA()

                If ControllerNTRIPVerwenden Then
                    WarteDialogPerformStepMitInfoText("warte auf Korrekturdaten...")
                    Dim stpw As New Stopwatch
                    stpw.Start()
                    ' Polls every 100 ms and pumps window messages with DoEvents, so the UI stays
                    ' responsive while Sende_aktuelle_Korrekturdaten sets the flag.
                    While _Korrekturdaten_empfangen = False
                        Threading.Thread.Sleep(100)
                        Application.DoEvents()
                        If stpw.ElapsedMilliseconds > 60000 Then
                            Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)
                            _Echtzeitkorrekturen_verbunden = False
                            Exit While
                        End If
                    End While
                End If
                WarteDialogPerformStep(1)
            End If
            If Not bModem_OK Then _Echtzeitkorrekturen_verbunden = False

        Catch ex As Exception
            ' Exceptions are shown to the user; the dialog, cursor and log are still closed after
            ' the Try.
            Fehlerdialog(ex, "Fehler beim Verbindungsaufbau!")
        End Try

        WarteDialogSchließen()
        Cursor_Default()

        Log_Verbindung.Verbindung_RTK_Ende()
    End Sub

    ''' <summary>
    ''' Wraps each correction update in a frame for the device: "$$GI", a 2-byte length in the
    ''' machine's byte order, the byte 2, the payload, an XOR checksum and CR LF. A 100-byte payload
    ''' becomes 110 bytes. A payload above 32767 bytes makes the Int16 conversion throw, so nothing
    ''' is sent.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try
            ' Set even for an empty update, which already releases the wait loop in
            ' Echtzeitkorrekturen_verbinden.
            _Korrekturdaten_empfangen = True
            Dim arAktuelleKorrekturdaten As Byte() = ControllerNTRIP.MostRecentCorrections
            If arAktuelleKorrekturdaten.Any = True Then
                Dim arByte As New List(Of Byte)
                arByte.AddRange(NorbeTia.Basis.Funktionen.StringToByteArray("$$GI"))
                arByte.AddRange(BitConverter.GetBytes(CType(arAktuelleKorrekturdaten.Length, Int16)))
                arByte.Add(2I)
                arByte.AddRange(arAktuelleKorrekturdaten)
                Dim c As Byte = 0
                For iByte As Integer = 0 To arByte.Count - 1
                    ' And binds tighter than Xor, so each byte is masked and then XORed in; the
                    ' checksum covers header, length, type byte and payload, but not the trailing
                    ' CR LF.
                    c = c Xor arByte(iByte) And &HFF
                Next

                arByte.Add(c)
                arByte.AddRange(NorbeTia.Basis.Funktionen.StringToByteArray(vbCrLf))
                Schreibe(arByte.ToArray, False)
            End If
        Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Both the base connection and the local flag must hold, so a dropped device connection reads
    ''' as disconnected corrections too.
    ''' </summary>
    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return Antenne_verbunden AndAlso _Echtzeitkorrekturen_verbunden
        End Get
    End Property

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

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    ''' <summary>
    ''' Date.MinValue until the first successful battery parse.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Date.MinValue

    Public Overrides ReadOnly Property AkkuStatus() As Single
        Get
            Return _BatteryStatus
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus1() As Single
        Get
            Return AkkuStatus
        End Get
    End Property

    ''' <summary>
    ''' -1 means never queried; Akkuabfrage sets it to 0 while retrying.
    ''' </summary>
    Private _BatteryStatus As Single = -1
    Private _Verbindungstest_läuft As Boolean = False

    ''' <summary>
    ''' The reader thread is stopped before the eight sentence types are switched off, so command
    ''' replies read by SendWaitFor aren't taken by the reader. The result is True whatever the
    ''' device answers.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        AutoReceive(False)

        Dim s As String = String.Empty
        Dim lstNMEA As New List(Of String)
        lstNMEA.AddRange(New String() {"gpgga", "gpzda", "gpgst", "gpgsv", "gpgsa", "gprmc", "gpvtg", "gphdt"})
        For Each nmeaId In lstNMEA
            SendWaitFor("$hc_gnss_nmea,set," & nmeaId & ",0", True, "hc_gnss_nmea", , , s)
        Next

        Return True

    End Function

    ''' <summary>
    ''' Omitting WaitFor makes SendWaitFor wait for the command's first comma field,
    ''' "$hc_gnss_nmea". The reader restarts only after all sentence types are on.
    ''' </summary>
    Private Function Start_NMEA() As Boolean
        Dim s As String = String.Empty
        Dim lstNMEA As New List(Of String)
        lstNMEA.AddRange(New String() {"gpgga", "gpgst", "gpgsv", "gpgsa"}) 'Bei der Altus NR4 kann wegen Bandbreite der Bluetooth-Schnittstelle nur 5 Hz GGA empfangen werden, obwohl jede Sekunde sendet.
        For Each nmeaId In lstNMEA
            SendWaitFor("$hc_gnss_nmea,set," & nmeaId & ",1", True, , , , s)
        Next

        AutoReceive(True)

        Return True

    End Function

    ''' <summary>
    ''' Polls LeseAlsBytes every 50 ms and returns the latest read once it has more than
    ''' Byteanzahl_Minimum bytes or Timeout seconds have passed. A negative Timeout returns after
    ''' the first read.
    ''' </summary>
    Private Function ReadFromDevice_Bytes(Optional ByVal Timeout As Integer = -1, Optional ByVal Byteanzahl_Minimum As Integer = -1) As Byte()

        Dim stpUhr As New Stopwatch
        stpUhr.Start()

        Dim arBytesAlt As Byte()

        While True
            arBytesAlt = LeseAlsBytes()
            If Timeout < 0 OrElse arBytesAlt.Length > Byteanzahl_Minimum OrElse stpUhr.ElapsedMilliseconds > Timeout * 1000 Then
                Exit While
            Else
                Thread.Sleep(50)
            End If
        End While

        Return arBytesAlt

    End Function

    ''' <summary>
    ''' Frames cmd as "cmd*checksum" plus NewLine, writes it and, when Wait is set, collects Lese
    ''' output until a line containing WaitFor (case-insensitive) and a "*" arrives. That line,
    ''' without CR, goes to Rückgabe. Example: "$SYDL,1" is sent as "$SYDL,1*" + checksum + NewLine.
    ''' </summary>
    Private Function SendWaitFor(ByVal cmd As String, ByVal Wait As Boolean, Optional ByVal WaitFor As String = Nothing, Optional ByVal WaitForTimeout As Integer = 60, Optional ohneZeilenAbschluss As Boolean = False, Optional ByRef Rückgabe As String = "", Optional ByVal BefehlImFehlerfallWiederholen As Boolean = True) As Boolean

        If ohneZeilenAbschluss = False Then

            If cmd.EndsWith("*") = False Then
                cmd &= "*"
            End If
            cmd &= Funktionen.GetNMEAChecksum(cmd)
            cmd &= Environment.NewLine
        End If

        Schreibe(cmd, 0, False, True, True)

        If Wait Then
            If String.IsNullOrEmpty(WaitFor) Then
                ' The default expectation is the reply echoing the command's first comma field.
                WaitFor = cmd.Split(",").First
            End If

            Dim AT_OK_Empfangen As Boolean = False
            Dim t As New Stopwatch
            t.Start()

            Dim ant_response As String = String.Empty
            Dim uhrzeitStart As Date = Now

            ' The overall limit counts in seconds using Now (60 by default); a lost connection
            ' ends the wait early with False.
            While Now.Subtract(uhrzeitStart).TotalSeconds < WaitForTimeout
                If Not Antenne_verbunden Then Exit While

                ant_response &= Lese()
                If ant_response.Contains("$AT_OK*4E") Then
                    'Das AT_OK kann vor oder aber auch nach dem kommen PASHR-Befehl erfolgen
                    'daher wird durchgehend auf die Bestätigung vom Befehl geprüft, und bei Empfang gemerkt
                    AT_OK_Empfangen = True
                End If

                ' Without the acknowledgement, the command is resent every 5 s until it arrives or
                ' the limit is reached. Once acknowledged, no more resends happen in this call.
                If AT_OK_Empfangen = False AndAlso t.ElapsedMilliseconds > 5000 Then

                    If BefehlImFehlerfallWiederholen Then
                        Schreibe(cmd, 0, False, True, True)
                        t.Restart()
                    End If


                End If

                ' WaitFor is used as a Like pattern here, so characters such as ?, # or [ in it
                ' act as pattern characters, while the line scan below uses plain Contains.
                If ant_response.ToLower Like "*" & WaitFor.ToLower & "*" Then
                    'Потому что ответ может приходить даже в нескольких пакетах

                    Dim bFound As Boolean = False

                    ' The whole accumulated text is rescanned by lines, because a reply can arrive
                    ' spread over several reads; a matching line counts only once its "*" has
                    ' arrived.
                    For Each s In ant_response.Split(vbLf)

                        If s.ToLower.Contains(WaitFor.ToLower) Then
                            If s.Contains("*") = True Then
                                'Die Empfangene Antworttext muss vollständig sein.
                                'Der Checksummen-Code existiert daher.
                                bFound = True
                                Rückgabe = s.Replace(vbCr, "")
                                Exit For
                            End If
                        End If

                    Next

                    Thread.Sleep(100)

                    If bFound Then
                        Log_Verbindung.Empfange_Rückgabe(ant_response)
                        SendWaitFor = True
                        Exit Function
                    End If
                Else
                    Thread.Sleep(50)
                End If

                Application.DoEvents()

            End While

            ' On timeout or disconnect, Rückgabe keeps the value passed in; callers such as
            ' Akkuabfrage then parse that old value.
            Log_Verbindung.Empfange_Rückgabe(ant_response)
            SendWaitFor = False
            Exit Function
        Else
            SendWaitFor = True
            Exit Function
        End If


    End Function

    Public Overrides ReadOnly Property Mountpointliste_unterstützt As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' In the device path it connects without corrections, sends the APN and a "$3G" command with
    ''' "+" in place of mount point and credentials, and waits for a "$cors_tables," reply. It then
    ''' disconnects and parses the names from that reply. In that path the antenna is disconnected
    ''' on return.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Dim lst As New List(Of String)

        Log_Verbindung.Mountpointliste_Start()

        ' Disconnects first, because the device path opens its own device-only connection.
        If Antenne_verbunden Then Antenne_trennen()

        If ControllerNTRIPVerwenden Then
            lst = Mountpointliste_über_ControllerNTRIP_ermitteln()
        Else
            WarteDialogAnzeigen(ParentForm, 6, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

            Antenne_verbinden(True)

            WarteDialogPerformStep(1)

            Stop_NMEA()
            WarteDialogPerformStep(1)

            Dim ant_response As String
            ant_response = String.Empty

            With Einstellungen_ReadOnly

                'Die Abfrage der Mountpoints bringt über GPRS offenbar nur dann ein Ergebnis, wenn
                'zuvor mindestens 1x eine Verbindung hergestellt wurde. Die Verbindungsversuche
                'schlagen anscheinend fehl. Mit den Grundeinstellungen ohne Vereinnahmung vom Handy
                'funktioniert es nämlich trotzdem (CORS-Liste wird geliefert), daher ist das Anmelden
                'am Netzbetreiber nicht entscheidend, sondern der Verbindungsversuch.

                SendWaitFor("$hc_apn_config,1," & .APN & "," & .APN_Benutzername & "," & .APN_Kennwort, True, "hc_apn_config",, , ant_response, True)
                WarteDialogPerformStep(1)
                'Error in Antennenantwort: "$3G,+CREG:0,0"

                SendWaitFor("$3G,1," & .Mountpointliste_ermitteln_NtripIpAdresse & "," & .Mountpointliste_ermitteln_NtripPort & ",0,+,+,+,1,1", True, "$cors_tables,",,, ant_response, True)
                WarteDialogPerformStep(1)
            End With

            Antenne_trennen()
            WarteDialogPerformStep(1)

            Try
                If String.IsNullOrWhiteSpace(ant_response) = False Then
                    Dim arp() = ant_response.Split(",")
                    ' Fields 0 and 1 are skipped. Each later field is cut one character before its
                    ' ":", so "AB1 :7" yields "AB1". A field without ":" throws, which ends
                    ' parsing with the names collected so far.
                    If arp.Count >= 3 Then
                        For i = 2 To arp.Count - 1
                            lst.Add(arp(i).Substring(0, arp(i).IndexOf(":") - 1))
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try

            WarteDialogPerformStep(1)
            WarteDialogSchließen()
        End If

        Log_Verbindung.Mountpointliste_Ende()
        Return lst

    End Function

    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Disconnects, clears the log, then does a full connect including corrections and disconnects
    ''' again. For an internet profile it additionally runs the mount point lookup, and the log is
    ''' shown at the end in every case.
    ''' </summary>
    Public Overrides Sub Verbindungstest()

        _Verbindungstest_läuft = True
        If Antenne_verbunden Then
            Antenne_trennen(False)
        End If

        Log_Verbindung.Logeinträge.Clear()
        Log_Verbindung.Init_Verbindungstest()

        Antenne_verbinden()
        If Antenne_verbunden Then

            Antenne_trennen()

            If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then

                System.Threading.Thread.Sleep(5000)

                ' For an internet (NTRIP) profile, a non-empty mountpoint list is taken as proof
                ' that the internet connection works.
                If Mountpointliste_ermitteln.Count > 0 Then

                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)

                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If

                If Antenne_verbunden Then
                    Antenne_trennen()
                End If

            End If

        End If

        Log_Verbindung.Log_anzeigen()

        _Verbindungstest_läuft = False

    End Sub

    Private _Schrägmessung_Latitude As Double = Double.NaN
    Private _Schrägmessung_Longitude As Double = Double.NaN
    Private _Schrägmessung_Altitude As Double = Double.NaN
    ''' <summary>
    ''' Nothing is Date.MinValue for a Date, so the first GGA seen before any "$INS" treats the tilt
    ''' data as stale.
    ''' </summary>
    Private _Schrägmessung_letzte_Daten As Date = Nothing
    Private _Korrekturdaten_empfangen As Boolean = False
    Private _Echtzeitkorrekturen_verbunden As Boolean = False

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get

    End Property

    ''' <summary>
    ''' Does nothing without tilt measurement; the height is sent with a decimal point regardless of
    ''' culture, and the method waits for a "$setAntennaHeight" reply.
    ''' </summary>
    Public Overrides Sub Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe As Double)

        If Verwendet_Schrägmessung = False Then
            Exit Sub
        End If

        Dim ant_response As String = String.Empty

        SendWaitFor("$set_INS_AntennaHeight," & Antennenhöhe.ToString.Replace(",", "."), True, "$setAntennaHeight", , False, ant_response, True)
    End Sub

    Private _Libelle_Winkel_X As Double = Double.NaN
    Private _Libelle_Winkel_Y As Double = Double.NaN
    Private _Richtungswinkel As Double = Double.NaN
    Private _Schrägstellung_Winkel As Double = Double.NaN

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

    ''' <summary>
    ''' Converts the stored value with Bogenmaß_zu_Gradmaß and adds 100; NaN, set whenever tilt data
    ''' is invalid or stale, is passed through unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            If Double.IsNaN(_Richtungswinkel) = False Then
                Return NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(_Richtungswinkel) + 100 'LAT file neigungswinkel in grad im urzesigesystem. daher +100 gon
            Else
                Return Double.NaN
            End If
        End Get

    End Property

    Public Overrides ReadOnly Property Schrägstellung_Winkel As Double
        Get
            Return _Schrägstellung_Winkel
        End Get
    End Property

    ''' <summary>
    ''' True only while both tilt coordinates are numbers; GetNmeaString checks it to decide whether
    ''' to rewrite a GGA line.
    ''' </summary>
    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            If Double.IsNaN(_Schrägmessung_Latitude) Then
                Return False
            End If
            If Double.IsNaN(_Schrägmessung_Longitude) Then
                Return False
            End If
            Return True
        End Get

    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Direction support follows the tilt setting, because only "$INS" lines fill the direction
    ''' angle.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Richtungswinkel() As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung() As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

End Class
