' Drives a GNSS receiver over a serial or Bluetooth link. It sends text commands and waits for
' "$R:" acknowledgements, and reads binary status replies for the batteries, the cellular modem
' and the NTRIP client. Connecting opens the interface and then configures rover mode and one of
' three correction sources: corrections relayed from the controller, the receiver's own NTRIP
' client over cellular data, or a GSM data call. A background reader thread splits the incoming
' stream into NMEA sentences and adds them to _NmeaLines. Both the reader and SendWaitFor consume
' input through Lese, so Stop_NMEA must end the reader before any command exchange, and Start_NMEA
' restarts it afterwards.
Imports System.Windows.Forms
Imports NorbeTia.Basis

Public Class GNSS_Altus_APS_NR2
    Inherits GNSS_Antenne_Basis

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.ALTUS_APS_NR2
        End Get
    End Property

    ''' <summary>
    ''' True lets the base class choose the ControllerNTRIPVerwenden path, where corrections arrive
    ''' from the controller and are written to the receiver by Sende_aktuelle_Korrekturdaten.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
        Get
            Return True
        End Get
    End Property

#Region "NMEA String Received"
    ''' <summary>
    ''' Run flag shared by the UI thread and the reader thread. It starts True, so AutoReceive(True)
    ''' only starts a reader after an AutoReceive(False) has cleared it. Stop_NMEA, which every
    ''' caller of Start_NMEA runs first, does this.
    ''' </summary>
    Private lesen As Boolean = True
    Private _leseThread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Acts only when the requested state differs from lesen, so repeated calls are harmless.
    ''' Starting creates a background thread, which does not keep the process alive. Stopping blocks
    ''' until the reader loop has seen the cleared flag, which can take up to one 400 ms poll.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub AutoReceive(status As Boolean)
        Try
            If lesen <> status Then
                lesen = status
                If status Then
                    Dim d1 As New System.Threading.ThreadStart(AddressOf AutoReceive2)
                    Dim t1 As New System.Threading.Thread(d1)
                    t1.IsBackground = True
                    _leseThread = t1
                    t1.Start()
                Else
                    ' Stopping clears the flag and waits until the reader thread has left its
                    ' loop.
                    If _leseThread IsNot Nothing Then
                        _leseThread.Join()
                        _leseThread = Nothing
                    End If
                    System.Threading.Thread.Sleep(50)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reader loop. It appends each Lese result to a buffer, then strips out complete sentences
    ''' until nothing more changes. Any trailing partial sentence stays in the buffer for the next
    ''' poll, 400 ms later. Any other exception clears lesen and logs the error, which ends the
    ''' loop. A later AutoReceive(True) can then start a fresh reader.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim strFound = ""
        While lesen
            Try
                strFound &= Lese()
                Dim strCurrent = ""
                ' Each GetNmeaString call removes at most one sentence, so this repeats until the
                ' buffer stops changing. Example: "$GPGGA,…*5C$GPGSA,…*3A$GP" gives GGA, then GSA,
                ' then returns "$GP" unchanged and the loop ends.
                Do Until strCurrent = strFound
                    strCurrent = strFound
                    strFound = GetNmeaString(strFound)
                Loop
                System.Threading.Thread.Sleep(400)
            Catch tae As System.Threading.ThreadAbortException
            Catch ex As Exception
                lesen = False
                Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Takes the text from the first "$" up to the next "$" as one sentence. It returns the
    ''' remainder starting at that next "$", so anything before the first "$" is dropped. Without a
    ''' second "$", the string is returned whole, and the last sentence waits until the following
    ''' one begins. CR and LF are removed first, so line ends play no part in the splitting.
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String
        strNMEA = strNMEA.Replace(Chr(10), "").Replace(Chr(13), "")
        Dim idxStart = strNMEA.IndexOf("$")
        If idxStart <> -1 AndAlso idxStart <> strNMEA.Length - 2 Then
            Dim idxEnde = strNMEA.IndexOf("$", idxStart + 1)
            If idxEnde > -1 Then
                Dim str = strNMEA.Substring(idxStart, idxEnde - idxStart).Trim
                If str.Length > 3 Then
                    ' Keeps only sentences shaped like "$…*hh", with "*" third from the end.
                    ' Example: "$GPGSA,A,3*3A" qualifies. The two checksum digits are not compared
                    ' with the content.
                    If str.StartsWith("$") AndAlso str(str.Length - 3) = "*" Then
                        ' The list is locked because this runs on the reader thread while other
                        ' code uses _NmeaLines.
                        SyncLock _NmeaLines
                            _NmeaLines.Add(str)
                        End SyncLock
                    End If
                End If
                Return strNMEA.Substring(idxEnde)
            Else
                Return strNMEA
            End If
        Else
            Return strNMEA
        End If
    End Function
#End Region

#Region "Antenne"
    ''' <summary>
    ''' Corrections are torn down while the interface is still open, because that teardown sends
    ''' commands. The interface is closed afterwards. Passing True closes only the interface and
    ''' leaves the correction state untouched.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()
        Funktionen.Cursor_Waitcursor()
        If Not nur_Geräteverbindung_trennen Then
            Echtzeitkorrekturen_trennen_intern()
        End If
        Schnittstelle_schließen()
        Funktionen.WarteDialogSchließen()
        Funktionen.Cursor_Default()
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub
    ''' <summary>
    ''' Port name the receiver uses in its own commands. The NMEA output settings and the esoc
    ''' status queries address it so that replies come back over the link currently in use.
    ''' </summary>
    Private ReadOnly Property NMEA_Ausgabeport() As String
        Get
            Select Case Verbindungsart
                Case mögliche_Verbindungsarten.Bluetooth
                    Return "BT01"
                Case Else
                    Return "COM1"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Loads settings, opens the interface and logs the outcome. Unless only the device link is
    ''' wanted, it then sets up corrections. If they do not come up, it disconnects completely, so
    ''' the returned Antenne_verbunden reflects the state after that teardown.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Log_Verbindung.Verbindung_Start()
        Funktionen.Cursor_Waitcursor()
        Einstellungen.Laden()
        Dim bol_Verbindung_OK = Schnittstelle_öffnen()
        If bol_Verbindung_OK Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If
        Log_Verbindung.Verbindung_Ende()
        If bol_Verbindung_OK Then
            System.Threading.Thread.Sleep(250)
            Funktionen.Cursor_Default()
            If Not nur_Geräteverbindung_initialisieren Then
                Echtzeitkorrekturen_verbinden()
                If Not Echtzeitkorrekturen_verbunden Then
                    Antenne_trennen()
                End If
            End If
        Else
            Funktionen.Cursor_Default()
        End If
        Return Antenne_verbunden
    End Function
#End Region

#Region "Akku"
    Private _BatteryStatus1 As Single
    Private _BatteryStatus2 As Single
    Private _BatteryAktiv1 As Boolean
    Private _BatteryAktiv2 As Boolean
    ''' <summary>
    ''' The getter clamps and stores any level above 1. For example, a raw byte of 254 gives 2.54
    ''' and is reported as 1.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            If _BatteryStatus1 > 1 Then
                _BatteryStatus1 = 1
            End If
            Return _BatteryStatus1
        End Get
    End Property
    Public Overrides ReadOnly Property AkkuStatus2 As Single
        Get
            If _BatteryStatus2 > 1 Then
                _BatteryStatus2 = 1
            End If
            Return _BatteryStatus2
        End Get
    End Property
    ''' <summary>
    ''' True makes the base class show two separate batteries, labelled "1" and "2" by the
    ''' properties below.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_2_Akkus_vorhanden As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property AkkuAktiv1 As Boolean
        Get
            Return _BatteryAktiv1
        End Get
    End Property
    Public Overrides ReadOnly Property AkkuAktiv2 As Boolean
        Get
            Return _BatteryAktiv2
        End Get
    End Property
    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property AkkuBeschriftung1 As String
        Get
            Return "1"
        End Get
    End Property
    Public Overrides ReadOnly Property AkkuBeschriftung2 As String
        Get
            Return "2"
        End Get
    End Property
    ''' <summary>
    ''' Set by Sende_aktuelle_Korrekturdaten when the first controller corrections arrive.
    ''' Echtzeitkorrekturen_verbinden clears it and then polls it.
    ''' </summary>
    Private _Korrekturdaten_empfangen As Boolean = False
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    ''' <summary>
    ''' Raw runtime values taken from the status reply. Akkuabfrage_Restdauer adds both and divides
    ''' the sum by 60.
    ''' </summary>
    Private _Battery1_Restdauer As Integer = 0
    Private _Battery2_Restdauer As Integer = 0
    ''' <summary>
    ''' Stays MinValue until a battery reply of more than 31 bytes has been parsed.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Date.MinValue
    ''' <summary>
    ''' True only while Verbindungstest runs. It makes SendWaitFor keep its log entries and makes
    ''' Echtzeitkorrekturen_verbinden wait for the cellular and NTRIP status.
    ''' </summary>
    Private _Verbindungstest_läuft As Boolean = False
    ''' <summary>
    ''' With mit_Progressbar the method stops NMEA output itself and restarts it afterwards. Without
    ''' it, NMEA must already be stopped, as it is in both correction paths that call this. A short
    ''' or missing reply leaves all previous battery values unchanged.
    ''' </summary>
    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
        If mit_Progressbar Then
            Funktionen.Cursor_Waitcursor()
            Funktionen.WarteDialogAnzeigen(ParentForm, 7, "prüfe Batterien", "Bitte warten...", False, False)

            Stop_NMEA()
        End If

        Dim Bytes1 As Byte()
        ' Wait is False because the answer contains binary fields. It is read as raw bytes below
        ' instead of being matched as text.
        SendWaitFor("esoc, " & NMEA_Ausgabeport & ", BatteryStatus", False)
        Bytes1 = ReadFromDevice_Bytes(10, 27)
        ' The highest index read below is 31, so at least 32 bytes are needed before any field is
        ' touched.
        If Bytes1.Length > 31 Then
            _BatteryStatus_Prüfuhrzeit = Now
            ' This is the expected end sentence, e.g.: $R: esoc,COM1,BatteryStatus,237,1,100,7,0
            If Bytes1(15) = 8 Then
                'Res 1
                'Error: 255 = no battery, 254 = no battery charged since low-flow charging not launched yet
                If Bytes1(20) = 255 Then
                    ' 255 means no battery and is stored as 0. Other values, including 254, are
                    ' divided by 100.
                    _BatteryStatus1 = 0.0
                Else
                    ' For example, a byte of 87 becomes 0.87.
                    _BatteryStatus1 = Bytes1(20) / 100
                End If
                'Aktiv?  1 = battery#1 present, 0 = not present 
                _BatteryAktiv1 = Funktionen.IsBitSet(Bytes1(21), 2)
                'Restdauer
                If _BatteryStatus1 > 0 Then
                    ' Remaining runtime is high byte * 256 + low byte. For example, low 10 and
                    ' high 2 give 522.
                    _Battery1_Restdauer = Bytes1(23) * 256 + Bytes1(22)
                Else
                    ' An empty or missing battery gets no runtime, even if the bytes hold a value.
                    _Battery1_Restdauer = 0
                End If

                'Res 2
                'Error: 255 = no battery, 254 = no battery charged since low-flow charging not launched yet
                If Bytes1(28) = 255 Then
                    _BatteryStatus2 = 0.0
                Else
                    _BatteryStatus2 = Bytes1(28) / 100
                End If
                'Aktiv?  1 = battery#2 present, 0 = not present 
                _BatteryAktiv2 = Funktionen.IsBitSet(Bytes1(29), 2)
                'Restdauer
                If _BatteryStatus2 > 0 Then
                    _Battery2_Restdauer = Bytes1(31) * 256 + Bytes1(30)
                Else
                    _Battery2_Restdauer = 0
                End If
            Else
                'Altus APS-NR2
                'Res 1
                _BatteryStatus1 = Bytes1(20) / 100
                ' In this layout a battery counts as present only when its status byte is exactly
                ' 5.
                _BatteryAktiv1 = (Bytes1(21) = 5)

                If _BatteryStatus1 > 0 Then
                    _Battery1_Restdauer = Bytes1(23) * 256 + Bytes1(22)
                Else
                    _Battery1_Restdauer = 0
                End If

                'Res 2
                _BatteryStatus2 = Bytes1(24) / 100
                ' The second battery sits at offsets 24 to 27 here, not 28 to 31 as in the other
                ' layout.
                _BatteryAktiv2 = (Bytes1(25) = 5)

                If _BatteryStatus2 > 0 Then
                    ' Same low-byte/high-byte combination as battery 1. For example, 44 and 1 give
                    ' 300.
                    _Battery2_Restdauer = Bytes1(27) * 256 + Bytes1(26)
                Else
                    _Battery2_Restdauer = 0
                End If
            End If

        End If

        ' Restarts output and the reader only when this call stopped them.
        If mit_Progressbar Then
            Start_NMEA()

            Funktionen.WarteDialogSchließen()
            Funktionen.Cursor_Default()
        End If
    End Sub
#End Region

#Region "Echtzeitkorrekturen"
    ''' <summary>
    ''' Tears down corrections but keeps the interface open. NMEA output is restarted so that
    ''' uncorrected positions keep flowing.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Funktionen.Cursor_Waitcursor()
        Echtzeitkorrekturen_trennen_intern()
        Start_NMEA()


        Funktionen.Cursor_Default()
    End Sub
    ''' <summary>
    ''' The handler is removed before the controller stream stops, so no further corrections are
    ''' written to the receiver. NMEA is stopped before the battery query and the shutdown commands
    ''' so their replies are not consumed by the reader. None of the command results are checked, so
    ''' the flag always ends False.
    ''' </summary>
    Private Sub Echtzeitkorrekturen_trennen_intern()
        Funktionen.WarteDialogAnzeigen(ParentForm, 4, "trenne Netzwerk", "Bitte warten...", False, False)

        Log_Verbindung.Verbindung_RTK_trennen_Start()

        If ControllerNTRIPVerwenden Then
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            ControllerNTRIP.StopNTRIP()
            SendWaitFor(New String("S"c, 10), False)   'sendet zehnmal "S"
        End If
        Stop_NMEA()

        Funktionen.WarteDialogPerformStep(1)
        'Signalabfrage zurücksetzen
        _Signalstärke = -1
        _Netzbetreiber = Nothing
        _Netz_Mobilfunkstandard = Nothing

        Dim strResponse = String.Empty
        Akkuabfrage()

        Funktionen.WarteDialogPerformStep(1)
        ' Results are ignored here; strResponse only receives the matching reply text.
        SendWaitFor("setNTRIPSettings, all, off", True, WaitForTimeout:=5, Rückgabe:=strResponse)
        SendWaitFor("setCellularDataCall, off", True, WaitForTimeout:=5, Rückgabe:=strResponse)
        System.Threading.Thread.Sleep(1000)

        Funktionen.WarteDialogPerformStep(1)
        'von esoc: Wenn der Mobilfunk eingeschaltet ist, kann es sein, dass sich die Antenne nicht vom 
        'Mobilfunkmodem trennen kann. Dies liegt daran, dass das Verhalten der Module sehr unterschiedlich ist...
        'Sollte sich die Antenne nicht vom Mobilfunkmodem trennen können, dann könnte als Notfalllösung der Aus-Zyklus des Mobilfunks 
        'in Betracht gezogen werden - nur am Ende des Korrekturverbindungs-Trennprozesses, da sich in diesem Fall die Antenne zuerst selber
        'vom Mobilfunk trennt. Anschliessend kann der Mobilfunk ausgeschaltet werden:
        'setCellularParameters, on, off (Mobilfunk einschalten und andernfalls eine // reset note zu setCellularParameters, on, on hinzufügen)
        'Note zu reset: When "on", the module resets its internal cellular modem if the modem does not reply to commands. 
        SendWaitFor("setCellularParameters, on, off", True, WaitForTimeout:=10, Rückgabe:=strResponse)

        ' Cleared regardless of whether the shutdown commands were acknowledged.
        _Echtzeitkorrekturen_verbunden = False

        Funktionen.WarteDialogPerformStep(1)
        Log_Verbindung.Verbindung_RTK_trennen_Ende()

        Funktionen.WarteDialogSchließen()
    End Sub
    ''' <summary>
    ''' Configures the receiver step by step, each command through SendWaitFor. Any required command
    ''' that fails leaves the Try through Exit Try, and _Echtzeitkorrekturen_verbunden is not set
    ''' True. Antenne_verbinden reads that flag afterwards and disconnects when it is False. The
    ''' wait dialog has 15 steps.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        Log_Verbindung.Verbindung_RTK_Start()
        Funktionen.Cursor_Waitcursor()
        'Signalabfrage zurücksetzen
        _Signalstärke = -1
        _Netzbetreiber = Nothing
        _Netz_Mobilfunkstandard = Nothing

        Funktionen.WarteDialogAnzeigen(ParentForm, 15, "starte Antenne", "Bitte warten...", False, False)

        Dim strResponse = String.Empty
        'Antenneneinstellungen setzen
        Try
            ' Output and the reader must be off before command replies can be read. If this fails,
            ' nothing else is configured.
            If Not Stop_NMEA() Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            Akkuabfrage()

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setWiFiMode, off", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setCellularParameters, on, off", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setPVTMode, rover, StandAlone+DGPS+RTK", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setAntennaOffset, Main,0,0,0", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            ' The elevation mask from the settings is inserted into the command as it stands.
            If Not SendWaitFor("setElevationMask, PVT, " & Einstellungen_ReadOnly.ElevationsMaske, True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setGeoidUndulation, manual, 0", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)
            'if 4 constellations is not possible, try 3 or 2 constellations at least
            If Not SendWaitFor("setSatelliteTracking, GPS+GLONASS+GALILEO+BEIDOU", True, WaitForTimeout:=5, Rückgabe:=strResponse, BefehlImFehlerfallWiederholen:=False) Then
                If Not SendWaitFor("setSatelliteTracking, GPS+GLONASS+GALILEO", True, WaitForTimeout:=5, Rückgabe:=strResponse, BefehlImFehlerfallWiederholen:=False) Then
                    If Not SendWaitFor("setSatelliteTracking, GPS+GLONASS+BEIDOU", True, WaitForTimeout:=5, Rückgabe:=strResponse, BefehlImFehlerfallWiederholen:=False) Then
                        If Not SendWaitFor("setSatelliteTracking, GPS+GLONASS", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                            Exit Try
                        End If
                    End If
                End If
            End If

            Funktionen.WarteDialogPerformStep(1)
            'try to enable all signals, but ignore response
            SendWaitFor("setSignalTracking, GPSL1CA+GPSL2PY+GPSL2C+GLOL1CA+GLOL2CA+GALL1BC+GALE5a+GALE5b+GEOL1+BDSB1+BDSB2+QZSL1CA+QZSL2C+IRNL5", True, WaitForTimeout:=5, Rückgabe:=strResponse, BefehlImFehlerfallWiederholen:=False)

            Funktionen.WarteDialogPerformStep(1)
            If Not SendWaitFor("setNMEAVersion, v4x", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                Exit Try
            End If

            Funktionen.WarteDialogPerformStep(1)

            If ControllerNTRIPVerwenden Then
                Funktionen.WarteDialogPerformStepMitInfoText("initialisiere Internetverbindung...")
                ' Cleared before the stream starts, so only corrections arriving after this point
                ' count in the final wait.
                _Korrekturdaten_empfangen = False
                ' if using an external NTRIP corrections source, turn off the Altus's own data connection.
                ' there's not really any point in leaving it on, as there's nothing you can do with it
                ' either way (per esoc).
                SendWaitFor("setCellularParameters, off, off", True, WaitForTimeout:=5, Rückgabe:=strResponse)


                ' event handler so we can send corrections to the receiver as we get them
                RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

                ' The handler is removed before and added after the start, so it is attached
                ' exactly once even when this method runs repeatedly.
                ControllerNTRIP.StartNTRIP()

                AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

                ' Marked connected straight away. The real check is the later wait for the first
                ' corrections.
                _Echtzeitkorrekturen_verbunden = True

            Else

                ' The PIN is sent only when the setting is not blank. A rejected PIN aborts the
                ' setup.
                If Einstellungen_ReadOnly.PIN.Trim <> "" Then
                    'setCellularPIN, <pin>
                    If Not SendWaitFor("setCellularPIN, " & Einstellungen_ReadOnly.PIN, True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                        Exit Try
                    End If
                End If
                ' Only the Internet and Telefon profiles get cellular or call setup. Any other
                ' profile goes straight to the status polling.
                Select Case Einstellungen.Verbindungsart
                    Case RTK_Profil.mögliche_Profilarten.Internet
                        Funktionen.WarteDialogPerformStepMitInfoText("initialisiere Internetverbindung...")

                        'NTRIP einstellen
                        If Not SendWaitFor("setNTRIPSettings, all, off", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                            Exit Try
                        End If
                        If Not SendWaitFor("setNTRIPSettings, NTR1, Client, " & Einstellungen_ReadOnly.NtripIpAdresse & ", " & Einstellungen_ReadOnly.NtripPort & ", " & Einstellungen_ReadOnly.NtripBenutzername & ", " & Einstellungen_ReadOnly.NtripPasswort & ", " & Einstellungen_ReadOnly.NtripMountPoint & ", v2, auto", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                            Exit Try
                        End If
                        ' With no APN user name, two empty quoted strings are sent for user and
                        ' password. The cellular command gets a 30 s timeout instead of 5 s.
                        If Einstellungen_ReadOnly.APN_Benutzername = String.Empty Then
                            If Not SendWaitFor("setCellularParameters, on, on," & Einstellungen_ReadOnly.APN & ", """", """"", True, Rückgabe:=strResponse, WaitForTimeout:=30) Then
                                Exit Try
                            End If
                        Else
                            If Not SendWaitFor("setCellularParameters, on, on," & Einstellungen_ReadOnly.APN & ", " & Einstellungen_ReadOnly.APN_Benutzername & ", " & Einstellungen_ReadOnly.APN_Kennwort, True, Rückgabe:=strResponse, WaitForTimeout:=30) Then
                                Exit Try

                            End If
                        End If
                    Case RTK_Profil.mögliche_Profilarten.Telefon
                        Funktionen.WarteDialogPerformStepMitInfoText("initialisiere GSM-Verbindung...")

                        If Not SendWaitFor("setDataInOut, DCL1, auto", True, WaitForTimeout:=5, Rückgabe:=strResponse) Then
                            Exit Try
                        End If
                        ' The call target is taken from NtripBenutzername.
                        If Not SendWaitFor("setCellularDataCall, on, Calling, " & Einstellungen.NtripBenutzername, True, WaitForTimeout:=5, Rückgabe:=strResponse) Then   'Einstellungen.Ntrip_Benutzername = Einstellungen.Mailadresse des Benutzers
                            Exit Try
                        End If
                End Select

                'Du musst warten, bis die angegebene Variable WeHaveConnection im Bereich $GPTXT auf 1 gestellt wird. 
                'Dies dauert in der Regel wenige Sekunden, kann im ungünstigsten Fall (weak signal etc.) bis zu einer Minute dauern.
                'Wenn du das detaillierte Setup abfragen willst, dann gehe bitte so vor:
                '-initiiere den Mobilfunk, z. B. auf "internet"
                '-verschicke den Rover-Befehl
                '-frage ESOC ab über "esoc, COM1, CellularStatus"
                'die Rückgabe ist an dieser Stelle etwas untypisch:
                'esoc,COM1,Initializing,Connecting,2NONE,<int Connection_type>, <int Signal_strength>, <string,20 Network_name>, <int Status>, <int Errorcode>
                'prüfe dabei die Felder Status und Errorcode wie beschrieben.
                '- sobald Status auf 4 steht, ist die Verbindung hergestellt und du kannst die Korrekturdaten abrufen. Aktiviere dazu den entsprechenden Ausgabekanal.

                Dim sw As New Stopwatch
                ' Polls CellularStatus for up to 30 s and stops as soon as a usable signal level
                ' has been read. Each round discards pending input with a single read, sends the
                ' query, then waits up to 10 s for at least 38 bytes. One round can therefore add
                ' to the 30 s.
                sw.Start()
                While sw.ElapsedMilliseconds <= 30000
                    ReadFromDevice_Bytes(-1)
                    Dim Bytes1 As Byte()
                    SendWaitFor("esoc, " & NMEA_Ausgabeport & ", CellularStatus", False)
                    Bytes1 = ReadFromDevice_Bytes(10, 37)
                    ' Index 37 is the highest read, so at least 38 bytes are needed.
                    If Bytes1.Length > 37 Then
                        'Fertigen Status auswerten
                        'Mögliche Status:
                        Dim iStatus = Bytes1(36)
                        Dim iErrorcode = Bytes1(37)

                        ' A connection type of 0 means no network type yet. Continue While skips
                        ' the 500 ms pause, so the next flush and query follow immediately.
                        If Bytes1(14) = 0 Then
                            Continue While
                        End If

                        'bei status = 0 (Initializing) ist folgendes zu verstehen: Error code jede Stelle zählt; error 128 = 0 status 1+2+4+8+16+32+64+128
                        ' 1	SIM card not detected
                        ' 2	PIN code invalid
                        ' 4	-
                        ' 8	Connection error
                        ' 16	SIM card blocked, PUK code needed
                        ' 32	-
                        ' 64	-
                        ' 128	i.D. Status 0 / Initializing kann davon ausgegangen werden, dass die Verbindung hergestellt wird!

                        'ConnectionType
                        Dim Mobilfunkstandard As String = Nothing
                        Try
                            ' Maps 1–2 to 2G, 3–6 to 3G and 7 to 4G. Any other non-zero value
                            ' leaves the standard unset, which also keeps _Signalstärke at -1
                            ' below.
                            Select Case Bytes1(14)
                                Case 1 To 2
                                    Mobilfunkstandard = "2G"
                                Case 3 To 6
                                    Mobilfunkstandard = "3G"
                                Case 7
                                    Mobilfunkstandard = "4G"
                            End Select
                            If Not Mobilfunkstandard Is Nothing Then
                                _Netz_Mobilfunkstandard = Mobilfunkstandard
                                Log_Verbindung.Log("ConnectionType: " & Mobilfunkstandard, False)
                            Else
                                Log_Verbindung.Log("ConnectionType: not connected!", True)
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            ' The byte is read as 256 minus its value. Example: 181 gives 75 and
                            ' is logged as -75 dBm. Only bytes 130 to 255 pass the range check.
                            ' 127 is the marker for an unknown level, and other values also give
                            ' -1.
                            Dim SignalstärkeRSSI = 256 - Math.Abs(CShort(Bytes1(15)))
                            If Math.Abs(CShort(Bytes1(15))) = 127 Then
                                '00H	 0dBM or not known or not detectable
                                _Signalstärke = -1
                            ElseIf SignalstärkeRSSI > 0 AndAlso SignalstärkeRSSI < 127 Then
                                _Signalstärke = -1
                                Log_Verbindung.Log("Signalstärke: " & -SignalstärkeRSSI & "dBM", False)

                                ' A level is stored only when the standard is known. Otherwise
                                ' _Signalstärke stays -1 and polling continues.
                                Select Case _Netz_Mobilfunkstandard
                                    Case "2G"
                                        _Signalstärke = Funktionen.SignalstärkeAusRSSI(SignalstärkeRSSI, Funktionen.eMobilfunkstandard.e2G)
                                    Case "3G"
                                        _Signalstärke = Funktionen.SignalstärkeAusRSSI(SignalstärkeRSSI, Funktionen.eMobilfunkstandard.e3G)
                                    Case "4G"
                                        _Signalstärke = Funktionen.SignalstärkeAusRSSI(SignalstärkeRSSI, Funktionen.eMobilfunkstandard.e4G)
                                End Select
                            Else
                                _Signalstärke = -1
                            End If
                        Catch ex As Exception
                        End Try

                        'NetworkName
                        Try
                            ' The operator name is read from bytes 16 to 35, at most 20 bytes, and
                            ' stops at the first 0. Unused array slots stay 0.
                            Dim NetzbetreiberNamenBytes(19) As Byte
                            Dim i2 = 0
                            For i = 16 To 35
                                If Bytes1(i) = 0 Then
                                    Exit For
                                End If
                                NetzbetreiberNamenBytes(i2) = Bytes1(i)
                                i2 += 1
                            Next
                            _Netzbetreiber = Funktionen.ByteArrayToString(NetzbetreiberNamenBytes)
                            Log_Verbindung.Log("Netz: " & _Netzbetreiber, False)
                        Catch ex As Exception
                        End Try

                    End If

                    ' Only the signal level ends the wait. Status and error code are not checked
                    ' here, and after 30 s setup continues anyway.
                    If _Signalstärke >= 0 Then
                        Exit While          'wir haben die Daten - wir beenden das Warten auf eine Rückgabe
                    End If

                    System.Threading.Thread.Sleep(500)
                End While

                ' Only during Verbindungstest does the method wait for the data connection and the
                ' NTRIP client. A normal connect marks corrections as connected right away.
                If _Verbindungstest_läuft Then
                    Dim Verbindungsstatus As Integer = 0
                    Dim Errorcode As Integer = 0
                    Dim Datacall As Integer = 0
                    Dim sw_Internet As New Stopwatch
                    sw_Internet.Start()
                    ' Polls every 5 s and pumps UI messages in between. It ends on status 4 with
                    ' error 0, on a data-call byte of 4, or after 150 s.
                    While Not (Verbindungsstatus = 4 And Errorcode = 0)
                        System.Threading.Thread.Sleep(5000)
                        Application.DoEvents()

                        Dim Bytes3 As Byte()
                        SendWaitFor("esoc, " & NMEA_Ausgabeport & ", CellularStatus", False)
                        Bytes3 = ReadFromDevice_Bytes(10, 37)
                        If Bytes3.Length > 37 Then
                            Verbindungsstatus = Bytes3(36)
                            Errorcode = Bytes3(37)
                            Dim strError = String.Empty
                            Dim Fehlertexte As New List(Of String)
                            ' The error code is a bit set, and several bits can be combined.
                            ' Example: 9 gives "SIM card not detected; Connection error".
                            If (Errorcode And 1) <> 0 Then Fehlertexte.Add("SIM card not detected")
                            If (Errorcode And 2) <> 0 Then Fehlertexte.Add("PIN code invalid")
                            If (Errorcode And 8) <> 0 Then Fehlertexte.Add("Connection error")
                            If (Errorcode And 16) <> 0 Then Fehlertexte.Add("SIM card blocked, PUK code needed")
                            strError = String.Join("; ", Fehlertexte)
                            Try
                                If Bytes3.Length >= 38 Then
                                    Datacall = Bytes3(38)
                                End If
                            Catch ex As Exception
                                Datacall = 0
                            End Try

                            ' Logged as an error whenever any error bit is set.
                            Log_Verbindung.Log("CellularStatus: " & Verbindungsstatus & ", DataCall: " & Datacall & ", Errorcode: " & Errorcode & If(strError = String.Empty, "", " (" & strError & ")"), Errorcode > 0)
                        End If

                        If sw_Internet.ElapsedMilliseconds > 150000 Then
                            Log_Verbindung.Log("Timeout Internet-Verbindungsaufbau!", True)  'empirisch getestet
                            Exit While
                        End If

                        ' A data-call value of 4 counts as connected even when the status byte is
                        ' not 4.
                        If Datacall = 4 Then
                            Verbindungsstatus = 4
                            Exit While
                        End If
                    End While

                    ' After a timeout the status is not 4, and the connected flag is left as it
                    ' was.
                    If Verbindungsstatus = 4 Then
                        If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
                            Funktionen.WarteDialogPerformStepMitInfoText("verbinde zum RTK-Dienst...")

                            Dim iNTRIPClientStatus = 0
                            Errorcode = 0
                            sw_Internet.Reset()
                            sw_Internet.Start()
                            ' Polls the NTRIP client every 5 s for up to 60 s. Status 2 counts as
                            ' connected. Bytes 17 and 18 hold the status and the error code, so
                            ' more than 18 bytes are needed.
                            While iNTRIPClientStatus <> 2
                                System.Threading.Thread.Sleep(5000)
                                Application.DoEvents()

                                SendWaitFor("esoc, " & NMEA_Ausgabeport & ", NTRIPClientStatus", False)
                                Dim Bytes3 As Byte() = ReadFromDevice_Bytes(10, 19)
                                If Bytes3.Length > 18 Then
                                    iNTRIPClientStatus = Bytes3(17)
                                    Errorcode = Bytes3(18)
                                    Dim strError3 = String.Empty
                                    Select Case Errorcode
                                        Case 1
                                            strError3 = "Initialization error"
                                        Case 2
                                            strError3 = "Authentication error"
                                        Case 3
                                            strError3 = "Connection error"
                                        Case 4
                                            strError3 = "Mountpoint does not exist"
                                        Case 5
                                            strError3 = "Waiting for GGA"
                                        Case 6
                                            strError3 = "GGA sending disabled when required by mountpoint"
                                        Case 7
                                            strError3 = "Resolving host failed"
                                    End Select
                                    Log_Verbindung.Log("NTRIPClientStatus: " & iNTRIPClientStatus & ", Errorcode: " & Errorcode & If(strError3 = String.Empty, "", " (" & strError3 & ")"), Errorcode > 0)
                                End If

                                If sw_Internet.ElapsedMilliseconds > 60000 Then
                                    Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)  'empirisch getestet
                                    Exit While
                                End If
                            End While
                            _Echtzeitkorrekturen_verbunden = (iNTRIPClientStatus = 2)
                        Else
                            ' For the Telefon profile, a connected cellular status is enough.
                            _Echtzeitkorrekturen_verbunden = True
                        End If
                    End If
                Else
                    _Echtzeitkorrekturen_verbunden = True
                End If
            End If

            ' NMEA output and the reader are restarted only on success. On failure they stay off,
            ' and Antenne_verbinden disconnects.
            If _Echtzeitkorrekturen_verbunden Then
                Funktionen.WarteDialogPerformStepMitInfoText("starte NMEA Ausgabe...")

                Start_NMEA()

                If ControllerNTRIPVerwenden Then
                    Funktionen.WarteDialogPerformStepMitInfoText("warte auf Korrekturdaten...")

                    Dim sw_Korrekturen As New Stopwatch
                    sw_Korrekturen.Start()
                    ' Waits up to 60 s, in 100 ms steps with UI pumping, for the event handler to
                    ' report the first corrections. A timeout marks corrections as not connected.
                    While _Korrekturdaten_empfangen = False
                        System.Threading.Thread.Sleep(100)
                        Application.DoEvents()

                        If sw_Korrekturen.ElapsedMilliseconds > 60000 Then
                            Log_Verbindung.Log("Timeout NTRIP-Verbindungsaufbau!", True)
                            _Echtzeitkorrekturen_verbunden = False
                            Exit While
                        End If
                    End While
                End If

                Funktionen.WarteDialogPerformStep(1)
            End If

        Catch ex As Exception
            ' Exceptions are shown in a dialog. The wait dialog, cursor and log are closed after
            ' it either way.
            Funktionen.Fehlerdialog(ex, "Fehler beim Verbindungsaufbau!")
        End Try
        Funktionen.WarteDialogSchließen()
        Funktionen.Cursor_Default()
        Log_Verbindung.Verbindung_RTK_Ende()
    End Sub
    ''' <summary>
    ''' Runs whenever the controller's NTRIP stream raises CorrectionsUpdate. It marks corrections
    ''' as received and writes the latest block unchanged to the receiver. Errors are swallowed,
    ''' breaking into the debugger only when one is attached.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try
            _Korrekturdaten_empfangen = True
            Schreibe(ControllerNTRIP.MostRecentCorrections, False)
        Catch ex As Exception
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
    End Sub
    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            ' Requires both an open interface and successful correction setup.
            Return Antenne_verbunden AndAlso _Echtzeitkorrekturen_verbunden
        End Get
    End Property
#End Region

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

    Public Overrides ReadOnly Property Akkuabfrage_Restdauer As Single
        Get
            If Unterstützt_Akkuabfrage Then
                ' Sums both runtimes and divides by 60. Example: 522 and 300 give 822 / 60 = 13.7.
                Return (_Battery1_Restdauer + _Battery2_Restdauer) / 60
            Else
                Return -1
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            If Unterstützt_Akkuabfrage Then
                ' Averages the two levels, with a missing battery counting as 0. Example: 0.8 and
                ' 0 give 0.4. A sum of 0 returns 0 directly.
                Dim Akkumittelwert As Double = AkkuStatus1 + AkkuStatus2
                If Akkumittelwert > 0 Then
                    Return Akkumittelwert / 2
                Else
                    Return 0
                End If
            Else
                Return -1
            End If
        End Get
    End Property

#Region "Senden von Befehlen"
    ''' <summary>
    ''' Ends the reader first, then turns off all NMEA output on the port, and on DCL1 as well for
    ''' the Telefon profile. It returns False when either of the first two commands goes
    ''' unacknowledged. The DCL1 result is ignored.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        AutoReceive(False)

        Dim strResponse1 = String.Empty
        If SendWaitFor("setDataInOut, " & NMEA_Ausgabeport & ", auto, SBF+NMEA", True, WaitForTimeout:=5, Rückgabe:=strResponse1) Then
            If SendWaitFor("setNMEAOutput,all," & NMEA_Ausgabeport & ",none,off", True, WaitForTimeout:=5, Rückgabe:=strResponse1) Then
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
                    SendWaitFor("setNMEAOutput,all,DCL1,none,off", True, WaitForTimeout:=5, Rückgabe:=strResponse1)
                End If
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Enables the GGA, GSA, GST and GSV streams and sets the port to output NMEA only. For the
    ''' Telefon profile it also sends GGA over DCL1. Command results are ignored, and the method
    ''' always returns True.
    ''' </summary>
    Private Function Start_NMEA() As Boolean
        'NMEA Ausgabe aktivieren
        Dim strResponse1 = String.Empty
        SendWaitFor("setNMEAOutput, Stream1, " & NMEA_Ausgabeport & ", GGA+GSA+GST+GSV, sec1", True, WaitForTimeout:=5, Rückgabe:=strResponse1)

        SendWaitFor("setDataInOut, " & NMEA_Ausgabeport & ", auto, NMEA", True, WaitForTimeout:=5, Rückgabe:=strResponse1)

        If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
            'NMEA Ausgabe über GSM Telefonwähleingang
            SendWaitFor("setDataInOut, DCL1, auto", True, WaitForTimeout:=5, Rückgabe:=strResponse1)
            SendWaitFor("setNMEAOutput, Stream2, DCL1, GGA, sec10", True, WaitForTimeout:=5, Rückgabe:=strResponse1)
        End If

        ' The reader is started last so it does not consume the acknowledgements of the commands
        ' above.
        AutoReceive(True)   'auf Rover-Rückgabe prüfen

        Return True
    End Function
#End Region

#Region "Schreiben/Lesen"
    Private Function ReadFromDevice_Bytes(Optional Timeout As Integer = -1, Optional Byteanzahl_Minimum As Integer = -1) As Byte()
        Dim sw As New Stopwatch
        sw.Start()

        Dim Bytes As Byte() = New Byte(0) {}
        While True
            ' Bytes collects the results of all LeseAlsBytes calls in this loop, so a reply
            ' that arrives in several parts is kept whole. Each result ends in one 0 byte
            ' (a single 0 when nothing was read), which the next result overwrites.
            Dim Neu As Byte() = LeseAlsBytes()
            ' Example: Bytes {0} plus Neu {A,B,0} gives {A,B,0}. Then Neu {C,0} gives Bisher 2, a
            ' new length of 4 and a copy at index 2, so the result is {A,B,C,0}.
            Dim Bisher = Bytes.Length - 1
            ReDim Preserve Bytes(Bisher + Neu.Length - 1)
            Array.Copy(Neu, 0, Bytes, Bisher, Neu.Length)
            ' Timeout is in seconds. A negative timeout means a single read. Otherwise the
            ' loop returns as soon as more than Byteanzahl_Minimum bytes arrive, or after the
            ' timeout with whatever was collected, which may be short. Callers must check the
            ' length.
            If Timeout < 0 OrElse Bytes.Length > Byteanzahl_Minimum OrElse sw.ElapsedMilliseconds > Timeout * 1000 Then
                Exit While
            End If
            System.Threading.Thread.Sleep(50)
        End While
        Return Bytes
    End Function
    ''' <summary>
    ''' Returns True once the reply contains WaitFor, or immediately when Wait is False. On success
    ''' Rückgabe gets all text read since the last send. On failure it is left as passed in, so
    ''' callers' empty strings stay empty.
    ''' </summary>
    Private Function SendWaitFor(cmd As String, Wait As Boolean, Optional WaitFor As String = Nothing, Optional WaitForTimeout As Integer = 60, Optional ohneZeilenAbschluss As Boolean = False, Optional ByRef Rückgabe As String = "", Optional BefehlImFehlerfallWiederholen As Boolean = True) As Boolean
        ' Appends a CR unless the command already ends in LF or NewLine, or ohneZeilenAbschluss is
        ' set.
        If Not ohneZeilenAbschluss AndAlso Not cmd.EndsWith(Chr(10)) AndAlso Not cmd.EndsWith(Environment.NewLine) Then
            cmd &= Chr(13)   'Abschließen mit CR 
        End If

        Schreibe(cmd, 0, False, True, True)

        If Wait Then
            If String.IsNullOrEmpty(WaitFor) Then
                ' By default any "$R:" counts as success. For set commands the command name is
                ' added. Example: "setWiFiMode, off" waits for "$R: setWiFiMode". Matching ignores
                ' case.
                WaitFor = "$R:"
                If cmd.ToLower.StartsWith("set") AndAlso cmd.Contains(",") Then
                    WaitFor &= " " & cmd.Substring(0, cmd.IndexOf(",")).Trim
                End If
            End If

            Dim BefehlWiederholen = 0
            Dim Antwort As String
Retry_Befehl:
            Antwort = String.Empty
            ' *** Read from System  ***
            Dim StartTime = Now
            ' Each attempt gets the full timeout. Reading stops early once the interface is no
            ' longer connected.
            While Now.Subtract(StartTime).TotalSeconds < WaitForTimeout
                If Not Antenne_verbunden Then
                    Exit While
                End If
                Antwort &= Lese()

                'Finde Sendung von Base/Rover
                If Antwort.ToLower Like "*" & WaitFor.ToLower & "*" Then
                    Rückgabe = Antwort

                    'scheinbar blockiert der Altus und braucht eine Pause
                    System.Threading.Thread.Sleep(100)

                    Log_Verbindung.Empfange_Rückgabe(Antwort)
                    Return True
                ElseIf Antwort.Contains("$R?") Then
                    'fehlerhafte Rückmeldung empfangen, die nicht der Antenne zuzuordnen ist

                    Log_Verbindung.Empfange_Rückgabe(Antwort)

                    ' "$R?" is an error reply. With retries enabled the wait ends and the command
                    ' is resent. Without them the method returns False at once, which the
                    ' satellite fallback relies on.
                    If BefehlImFehlerfallWiederholen Then
                        Exit While
                    Else
                        Return False
                    End If

                Else
                    ' Short pause with UI pumping while the reply is still incomplete.
                    System.Threading.Thread.Sleep(50)
                    Application.DoEvents()
                End If

            End While

            ' Resends up to three times, four sends in all. With a 5 s timeout, failure takes up
            ' to about 20 s plus the 250 ms pauses.
            If BefehlWiederholen < 3 AndAlso Antenne_verbunden Then
                BefehlWiederholen += 1

                ' Outside a connection test, each retry note is shown alone in a cleared log.
                ' During a test it is appended to the log shown at the end.
                If Not _Verbindungstest_läuft Then
                    Log_Verbindung.Logeinträge.Clear()
                    Log_Verbindung.Sende_Befehl(cmd)
                    Log_Verbindung.Log("Keine passende Rückmeldung erhalten, wiederhole letzten Befehl... ", True)
                    Log_Verbindung.Log_anzeigen()
                    Log_Verbindung.Logeinträge.Clear()
                Else
                    Log_Verbindung.Log("Keine passende Rückmeldung erhalten, wiederhole letzten Befehl... ", True)
                End If

                Schreibe(cmd, 0, False, True, True)
                System.Threading.Thread.Sleep(250)
                GoTo Retry_Befehl
            End If
            Log_Verbindung.Log("Keine passende Rückmeldung erhalten, Verbindungsaufbau wird abgebrochen!", True)
            Log_Verbindung.Empfange_Rückgabe(Antwort)
            Return False
        End If
        ' Without Wait, only the write happens and no reply is checked.
        Return True
    End Function
#End Region

#Region "Mountpointliste ermitteln"
    ''' <summary>
    ''' Any open connection is closed first. With controller NTRIP, the controller fetches the list.
    ''' Otherwise the receiver is connected, including correction setup because Antenne_verbinden
    ''' gets no argument, and is then asked for the source table over cellular. A missing reply
    ''' yields an empty list. The receiver is disconnected again at the end.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Log_Verbindung.Mountpointliste_Start()

        Einstellungen.Laden()
        Dim Mountpointliste As New List(Of String)
        If Antenne_verbunden Then
            Antenne_trennen()
        End If

        If ControllerNTRIPVerwenden Then
            Mountpointliste = Mountpointliste_über_ControllerNTRIP_ermitteln()
        Else

            Funktionen.WarteDialogAnzeigen(ParentForm, 5, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

            Antenne_verbinden()
            Funktionen.WarteDialogPerformStep(1)
            AutoReceive(False)
            Stop_NMEA()
            Funktionen.WarteDialogPerformStep(1)

            Dim strResponse = String.Empty

            ' Cellular data is switched on with the APN settings so the receiver itself can reach
            ' the caster.
            SendWaitFor("setCellularParameters, on, on," & Einstellungen_ReadOnly.APN & ", " & Einstellungen_ReadOnly.APN_Benutzername & ", " & Einstellungen_ReadOnly.APN_Kennwort, True, Rückgabe:=strResponse, WaitForTimeout:=30)

            Funktionen.WarteDialogPerformStep(1)

            strResponse = String.Empty
            ' Waits for "ENDSOURCETABLE", the table's closing line, with the default 60 s timeout,
            ' so the whole table ends up in strResponse.
            SendWaitFor("lstNTRIPSourceTable, " & Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripIpAdresse & ", " & Einstellungen_ReadOnly.Mountpointliste_ermitteln_NtripPort, True, "ENDSOURCETABLE", , , Rückgabe:=strResponse)
            If strResponse <> String.Empty Then
                Mountpointliste = NTRIP_Sourcetable_ermittle_Mountpoints(strResponse)
            End If

            Funktionen.WarteDialogPerformStep(1)
            Antenne_trennen()

            Funktionen.WarteDialogPerformStep(1)
            Funktionen.WarteDialogSchließen()
        End If

        Log_Verbindung.Mountpointliste_Ende()
        Return Mountpointliste
    End Function
#End Region

#Region "Verbindungstest"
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
    ''' The flag is set first so that connecting waits for cellular and NTRIP status and keeps a
    ''' combined log. For the Internet profile, fetching a non-empty mountpoint list is used as the
    ''' proof of internet access. Mountpointliste_ermitteln reconnects on its own, so the antenna is
    ''' disconnected again afterwards if still open.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        _Verbindungstest_läuft = True
        If Antenne_verbunden Then
            Antenne_trennen()
        End If

        Log_Verbindung.Logeinträge.Clear()
        Log_Verbindung.Init_Verbindungstest()
        Antenne_verbinden()
        If Antenne_verbunden Then
            Antenne_trennen()
            If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Internet Then
                ' The 5 s pause separates the disconnect from the reconnect done by
                ' Mountpointliste_ermitteln.
                System.Threading.Thread.Sleep(5000)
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
#End Region

    ''' <summary>
    ''' Zero, like the antenna offset and geoid undulation set during connection.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

End Class
