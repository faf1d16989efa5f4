' Drives a GNSS receiver with a built-in modem through text commands on one serial link.
' SendWaitFor writes a command and waits for a matching reply, DaisyChainToModem reroutes the
' receiver's ports so AT commands reach the modem, Connect_Network brings up a phone call or an
' NTRIP stream, and DaisyChainBackFromModem restores NMEA output and restarts the reader. The
' reader is a background thread (AutoReceive/AutoReceive2) that splits incoming text into
' sentences ending in a *-checksum field and stores them in _NmeaLines. That thread and
' SendWaitFor both read through Lese, so every command sequence first stops the thread through
' AutoReceive(False) or Stop_NMEA. _Modem is set in Connect_Network and selects the AT command
' forms that the disconnect routines use later, while battery reading, initial setup, mountpoint
' listing and the connection test reuse the same steps.
Imports NorbeTia.Basis.Funktionen.TextFunktion
''' <summary>
''' Each override below either reports a fixed capability or drives the receiver through
''' SendWaitFor. The modem, battery and reader fields are private and are changed only by this
''' class's own command sequences.
''' </summary>
Public Class GNSS_Altus_APS3_V2
    Inherits GNSS_Antenne_Basis
#Region "Antenne"


    ''' <summary>
    ''' Fixed type tag reported for this receiver model.
    ''' </summary>
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.ALTUS_APS3_V2
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Grundkonfiguration_durch_NorbeTia As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Grundkonfiguration_durch_NorbeTia_Abfragetext As String
        Get
            ' The two line breaks set the note about first use apart from the question.
            Return "Möchten Sie ihre ALTUS - Antenne nun automatisch zur Verwendung mit NorbeTia konfigurieren lassen?" & Environment.NewLine & Environment.NewLine & "(nur notwendig bei der ersten Verwendung oder bei Problemen mit der Antenne)"
        End Get
    End Property

    ''' <summary>
    ''' Sends the full setup sequence in a fixed order and ignores every reply, because each If body
    ''' is empty, so a failed or timed-out command does not stop the later ones. The break sequence
    ''' and #PSPO,1 are written without waiting. Every other command waits up to 60 seconds for the
    ''' default $R: pattern. The progress dialog is created with 31 steps and advanced after the
    ''' commands.
    ''' </summary>
    Public Overrides Sub Antenne_konfigurieren()
        Log_Verbindung.Konfigurieren_Start()
        Basis.Funktionen.Cursor_Waitcursor()
        Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 31, "konfiguriere Antenne", "Bitte warten...", False, False)
        '1 Stoppt alle NMEA 
        If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' The antenna offset string keeps its inner spaces exactly; DaisyChainToModem sends the
        ' same string again on each connect that is not part of a disconnect.
        If SendWaitFor("setAntennaOffset, MAIN, 0.0000, 0.0000, 0.0000,""APS_APS-3       NONE"", ""APS-3"", 0", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetGPIOFunctionality, GP1, Output, none, LevelLow", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetGPIOFunctionality, GP2, Output, none, LevelHigh", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetGPIOFunctionality, GP3, Output, none, LevelHigh", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetDataInOut, COM1,DC1,DC2", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetDataInOut, COM3,DC2,DC1", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' #PSPO,1 is written without waiting, like the break sequences; DaisyChainToModem sends
        ' this same command together with the following break in a single write.
        If SendWaitFor("#PSPO,1", False) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' A second break follows #PSPO,1 before any further command is sent, matching the order
        ' used in DaisyChainToModem.
        If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetDataInOut, COM3,CMD,SBF+NMEA", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("gdio", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetDataInOut, COM1,CMD,SBF+NMEA", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setCOMSettings, COM2, , , , , RTS|CTS", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setNMEAOutput, Stream1+Stream2, none, none, off", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setSBFOutput, Stream1+Stream2+Stream3+Stream4+Stream5,none, none, off", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' COM2 is set to 115200 baud and COM1 to 2400 baud before COM1 is switched to command
        ' input with SBF output.
        If SendWaitFor("setCOMSettings,+COM2, baud115200", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)

        If SendWaitFor("setCOMSettings,+COM1, baud2400", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)

        If SendWaitFor("SetDataInOut, COM1, CMD, SBF", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setCOMSettings, COM3, , , , , RTS|CTS", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("sgu, manual, 0", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("exeRegisteredApplications, COM3, ""IXRITRA""", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setSmoothingInterval,all,100,1", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setRAIMLevels,on,-4,-4,-3", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("SetPVTMode,Rover,StandAlone+DGPS+RTK", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setFixReliability, RTK, 0.2, 4.40", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setDiffCorrUsage,,20.0,auto,0", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' This command, setRTCMv3CRSTransfo and snp,2 share one progress step, so the dialog
        ' advances once for all three.
        If SendWaitFor("setRTCMv3Usage,all", True) Then

        End If

        If SendWaitFor("setRTCMv3CRSTransfo,auto", True) Then

        End If

        If SendWaitFor("snp,2", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setSatelliteTracking, all", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        If SendWaitFor("setSatelliteUsage, all", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        ' Sent last, after every setting above has been applied.
        If SendWaitFor("eccf, Current, Boot", True) Then

        End If
        Basis.Funktionen.WarteDialogPerformStep(1)
        Basis.Funktionen.WarteDialogSchließen()
        Basis.Funktionen.Cursor_Default()
        Log_Verbindung.Konfigurieren_Ende()

    End Sub


    ''' <summary>
    ''' lesen tells the reader thread to keep running. It starts True even though no thread exists
    ''' yet, so AutoReceive(True) only starts a thread after an earlier AutoReceive(False) or a
    ''' reader error has cleared the flag.
    ''' </summary>
    Private lesen As Boolean = True
    ''' <summary>
    ''' Identifies the one thread allowed to keep reading; assigning a new thread here makes any
    ''' older reader leave its loop at its next check.
    ''' </summary>
    Private _LeseThread As System.Threading.Thread
    ''' <summary>
    ''' Acts only when the requested state differs from lesen, so repeated calls with the same value
    ''' do nothing. Turning reading on starts a new reader thread. Turning it off clears the flag
    ''' and pauses 50 ms; the running reader stops when it next tests the flag. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub AutoReceive(ByVal status As Boolean)
        Try
            If lesen <> status Then
                lesen = status
                If status Then
                    Dim myThread As New System.Threading.Thread(AddressOf AutoReceive2)
                    ' A background thread does not keep the process alive when the application
                    ' ends.
                    myThread.IsBackground = True
                    _LeseThread = myThread
                    myThread.Start()
                Else
                    System.Threading.Thread.Sleep(50)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reader loop: appends whatever Lese returns to the buffer, then calls GetNmeaString until the
    ''' buffer stops changing, so every complete sentence from one read is extracted before the 400
    ''' ms pause. The unfinished tail stays in strNMEA for the next pass.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim strNMEA As String = ""
        While lesen AndAlso System.Threading.Thread.CurrentThread Is _LeseThread
            Try
                strNMEA += Lese() 'ReadExisting
                Dim alterString As String = ""
                ' Each call removes at most one sentence, hence the loop. For example, a buffer
                ' "$A*11$B*22$C*33$D" needs three calls that store one sentence each and a fourth
                ' that returns "$D" unchanged and ends the loop.
                While alterString <> strNMEA
                    alterString = strNMEA
                    strNMEA = GetNmeaString(strNMEA)
                End While
                System.Threading.Thread.Sleep(400)
            Catch ex As Threading.ThreadAbortException
                'mach nix, da autoreceive auf false gesetzt
            Catch ex As Exception
                ' Clearing lesen also lets a later AutoReceive(True) start a fresh reader, since
                ' its state check then sees a change.
                lesen = False
                Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
            End Try
        End While

    End Sub
    ''' <summary>
    ''' Removes line ends, then takes the text from the first $ up to the next $ as one sentence. It
    ''' is added to _NmeaLines, under a lock on the list, only if it is longer than three
    ''' characters, starts with $ and has * as its third-last character. Example:
    ''' "xx$GPGGA,1*4F$GPRMC" stores "$GPGGA,1*4F" and returns "$GPRMC". Without a second $ the
    ''' stripped input comes back unchanged, so the last sentence waits until the next one's $
    ''' arrives.
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String
        strNMEA = strNMEA.Replace(Chr(10), "").Replace(Chr(13), "")
        Dim iPos1 As Integer = strNMEA.IndexOf("$")
        ' A $ in the second-last position cannot begin a complete sentence yet, so the buffer is
        ' kept as it is.
        If iPos1 < 0 OrElse iPos1 = strNMEA.Length - 2 Then Return strNMEA
        Dim iPos2 As Integer = strNMEA.IndexOf("$", iPos1 + 1)
        If iPos2 > -1 Then
            Dim strSatz As String = strNMEA.Substring(iPos1, iPos2 - iPos1).Trim
            ' Fragments that fail these checks are still dropped, because the return below always
            ' cuts at the second $; any text before the first $ is discarded along with them.
            If strSatz.Length > 3 AndAlso strSatz.StartsWith("$") AndAlso strSatz(strSatz.Length - 3) = "*" Then
                SyncLock Me._NmeaLines
                    Me._NmeaLines.Add(strSatz)
                End SyncLock
            End If
            Return strNMEA.Substring(iPos2)
        End If
        Return strNMEA
    End Function
    ''' <summary>
    ''' With the default False, a one-step dialog is shown and the radio link is torn down first:
    ''' the modem is reached, the NTRIP socket or phone call is closed, and the data call is ended.
    ''' Only then is the serial interface closed, since those steps need it. With True only the
    ''' interface is closed.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional ByVal nur_Geräteverbindung_trennen As Boolean = False)
        Log_Verbindung.Verbindung_trennen_Start()
        Basis.Funktionen.Cursor_Waitcursor()


        If nur_Geräteverbindung_trennen = False Then
            Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 1, "trenne Netzwerk", "Bitte warten...", True, False)
            Echtzeitkorrekturen_trennen_intern(True)
        End If
        Schnittstelle_schließen()

        Basis.Funktionen.WarteDialogSchließen()
        Basis.Funktionen.Cursor_Default()
        Log_Verbindung.Verbindung_trennen_Ende()
    End Sub

    ''' <summary>
    ''' Loads settings before opening the interface, so values read later (PIN, APN, correction
    ''' signal, profile) are current. On success it waits 200 ms, then, unless only the device link
    ''' is wanted, reads the batteries with a progress dialog and starts correction data. The return
    ''' value is the base state Antenne_verbunden, not the local result.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional ByVal nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Log_Verbindung.Verbindung_Start()
        Basis.Funktionen.Cursor_Waitcursor()
        Einstellungen.Laden()
        Dim verbunden As Boolean = Schnittstelle_öffnen()
        If verbunden Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)
        End If
        Log_Verbindung.Verbindung_Ende()
        If verbunden Then
            System.Threading.Thread.Sleep(200)
            Basis.Funktionen.Cursor_Default()
            If nur_Geräteverbindung_initialisieren = False Then
                ' Akkuabfrage ends with DaisyChainBackFromModem(False), which restarts the reader;
                ' Echtzeitkorrekturen_verbinden then stops it again before reaching the modem.
                Akkuabfrage(True)
                Echtzeitkorrekturen_verbinden()
            End If
        Else
            Basis.Funktionen.Cursor_Default()
        End If
        Return Antenne_verbunden
    End Function

#End Region

#Region "Akku"
    Private _BatteryStatus1 As Single
    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get
            ' The clamp writes back to the field, so a ratio such as 1.2 is stored and reported as
            ' 1.
            If _BatteryStatus1 > 1 Then _BatteryStatus1 = 1
            Return _BatteryStatus1
        End Get
    End Property

    Private _BatteryStatus2 As Single
    Public Overrides ReadOnly Property AkkuStatus2 As Single
        Get
            If _BatteryStatus2 > 1 Then _BatteryStatus2 = 1
            Return _BatteryStatus2
        End Get
    End Property
    ''' <summary>
    ''' Two batteries are read, one through each of the #BBFG and #BAFG requests in Akkuabfrage.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_2_Akkus_vorhanden As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' True when the sixth reply field contains a 1 anywhere; false when the reply had fewer than
    ''' six fields.
    ''' </summary>
    Private _BatteryAktiv1 As Boolean
    Public Overrides ReadOnly Property AkkuAktiv1 As Boolean
        Get
            Return _BatteryAktiv1
        End Get
    End Property

    Private _BatteryAktiv2 As Boolean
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

    ''' <summary>
    ''' Scales the averaged charge by 4; for example, AkkuStatus 0.7 gives 2.8. Because
    ''' Unterstützt_Akkuabfrage returns True in this class, the -1 branch is not reached here.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_Restdauer As Single
        Get
            If Unterstützt_Akkuabfrage Then
                Return 4 * AkkuStatus
            Else
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Time of the last successful right-battery read; it holds the Date default until Akkuabfrage
    ''' has read one.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    ''' <summary>
    ''' Averages the two clamped readings; for example, 0.8 and 0.6 give 0.7, and 1 with 0 gives
    ''' 0.5. A sum of zero or less returns 0.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            If Unterstützt_Akkuabfrage Then
                Dim Summe As Double = AkkuStatus1 + AkkuStatus2
                If Summe > 0 Then
                    Return CSng(Summe / 2)
                Else
                    Return 0
                End If
            Else
                Return -1
            End If
        End Get
    End Property

    Public Overrides Sub Akkuabfrage(Optional mit_Progressbar As Boolean = False)
        ' #BBFG    Für Batterie 1
        ' #BAFG   Für Batterie 2
        Basis.Funktionen.Cursor_Waitcursor()

        If mit_Progressbar Then
            ' Seven steps match the seven info-text advances on the full success path.
            Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 7, "prüfe Batterien", "Bitte warten...", False, False)
        End If

        Stop_NMEA()

        If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then
            Basis.Funktionen.WarteDialogPerformStepMitInfoText("Bitte warten...")
            If SendWaitFor("SetGPIOFunctionality, GP2, Output, none, LevelHigh", True) Then
                Basis.Funktionen.WarteDialogPerformStepMitInfoText("Bitte warten...")
                If SendWaitFor("SetGPIOFunctionality, GP3, Output, none, LevelHigh", True) Then
                    Basis.Funktionen.WarteDialogPerformStepMitInfoText("Bitte warten...")
                    If SendWaitFor("SetDataInOut, COM1,DC1,DC2", True) Then
                        Basis.Funktionen.WarteDialogPerformStepMitInfoText("Bitte warten...")
                        If SendWaitFor("SetDataInOut, COM3,DC2,DC1", True) Then
                            Basis.Funktionen.WarteDialogPerformStepMitInfoText("Bitte warten...")
                            Dim Rückgabe As String = ""

                            Basis.Funktionen.WarteDialogPerformStepMitInfoText("lese rechte Batterie")

                            ' The command ends in a line feed, so SendWaitFor adds no carriage
                            ' return; it waits up to 60 seconds for @BB and returns everything
                            ' read in Rückgabe.
                            If SendWaitFor("#BBFG" & Chr(10), True, "@BB", , False, Rückgabe) Then
                                Dim m_Count As Integer = 0
                                Dim s() As String
                                Dim ok As Boolean
                                ' Parses from the first @BB onward. With at least four comma
                                ' fields, the reading is field 2 divided by field 1; for example,
                                ' "@BB,8,6,0,0,1" gives 6/8 = 0.75 and, from field 5, an active
                                ' battery. A shorter reply triggers up to five more requests,
                                ' counted by m_Count across all retries for this battery. The loop
                                ' parses again only if one of those requests succeeded.
                                Do
                                    Rückgabe = Rückgabe.Remove(0, Rückgabe.IndexOf("@BB"))
                                    s = Rückgabe.Split(New Char() {","}) '   @BB,0,4.1360000,0,0,0,APS3,0
                                    If s.Length > 3 Then
                                        If IsNumeric(s(1)) AndAlso IsNumeric(s(2)) Then
                                            _BatteryStatus1 = s(2) / s(1)
                                            If Double.IsNaN(_BatteryStatus1) OrElse Double.IsInfinity(_BatteryStatus1) Then _BatteryStatus1 = 0
                                        End If
                                        Exit Do
                                    Else
                                        ok = False
                                        While Not ok AndAlso m_Count <= 4
                                            m_Count += 1
                                            ok = SendWaitFor("#BBFG" & Chr(10), True, "@BB", , False, Rückgabe)
                                        End While
                                    End If
                                Loop While ok
                                ' If every retry fails, s still holds the short reply, so the
                                ' active flag falls to False.
                                If s.Length > 5 Then
                                    _BatteryAktiv1 = s(5).IndexOf("1") >= 0
                                Else
                                    _BatteryAktiv1 = False
                                End If

                                Basis.Funktionen.WarteDialogPerformStepMitInfoText("lese linke Batterie")

                                ' Same parsing for the left battery; m_Count is reset so this
                                ' battery gets its own five retries.
                                If SendWaitFor("#BAFG" & Chr(10), True, "@BA", , False, Rückgabe) Then
                                    m_Count = 0
                                    Dim s2() As String
                                    Dim ok2 As Boolean
                                    Do
                                        Rückgabe = Rückgabe.Remove(0, Rückgabe.IndexOf("@BA"))
                                        s2 = Rückgabe.Split(New Char() {","}) '   @BA,0,4.1360000,0,0,0,APS3,0
                                        If s2.Length > 3 Then
                                            If IsNumeric(s2(1)) AndAlso IsNumeric(s2(2)) Then
                                                _BatteryStatus2 = s2(2) / s2(1)
                                                If Double.IsNaN(_BatteryStatus2) OrElse Double.IsInfinity(_BatteryStatus2) Then _BatteryStatus2 = 0
                                            End If
                                            Exit Do
                                        Else
                                            ok2 = False
                                            While Not ok2 AndAlso m_Count <= 4
                                                m_Count += 1
                                                ok2 = SendWaitFor("#BAFG" & Chr(10), True, "@BA", , False, Rückgabe)
                                            End While
                                        End If
                                    Loop While ok2
                                    If s2.Length > 5 Then
                                        _BatteryAktiv2 = s2(5).IndexOf("1") >= 0
                                    Else
                                        _BatteryAktiv2 = False
                                    End If


                                    ' Restores NMEA routing and restarts the reader without
                                    ' starting GGA output to COM2.
                                    DaisyChainBackFromModem(False)

                                End If
                                _BatteryStatus_Prüfuhrzeit = Now

                            End If
                        End If
                    End If
                End If
            End If
        End If

        If mit_Progressbar Then Basis.Funktionen.WarteDialogSchließen()
        Basis.Funktionen.Cursor_Default()
    End Sub

#End Region

#Region " Echtzeitkorrekturen "
    ''' <summary>
    ''' Each stage runs only if the one before it succeeded: reaching the modem in disconnect mode,
    ''' closing the NTRIP socket or phone call, then, if asked, ending the data call. NMEA output is
    ''' not restored here.
    ''' </summary>
    Private Sub Echtzeitkorrekturen_trennen_intern(ByVal InternetDisconnect As Boolean)
        Log_Verbindung.Verbindung_RTK_trennen_Start()
        If DaisyChainToModem(True) Then
            If DisconnectNtrip() Then
                If InternetDisconnect Then Disconnect_Internet()
            End If
        End If
        Log_Verbindung.Verbindung_RTK_trennen_Ende()
    End Sub

    ''' <summary>
    ''' This public disconnect keeps the data call up (InternetDisconnect False) and closes only the
    ''' correction stream, with a one-step dialog shown meanwhile.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Basis.Funktionen.Cursor_Waitcursor()
        Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 1, "trenne Netzwerk", "Bitte warten...", True, False)

        Echtzeitkorrekturen_trennen_intern(False)
        Basis.Funktionen.WarteDialogSchließen()
        Basis.Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Ends the modem's data call, choosing the command form from _Modem, which Connect_Network
    ''' sets. It first queries the state with a 30-second wait and returns True at once if a line
    ''' already reads the idle value. Otherwise it sends the hang-up, returns False with a SIM hint
    ''' if no OK arrives, and then repeats the state query until the idle line appears.
    ''' </summary>
    Private Function Disconnect_Internet() As Boolean
        Log_Verbindung.Verbindung_Internet_trennen_Start()
        '1+++AT
        'OK
        ' 3.MIPCALL=0 = Internetverbindung trennen
        '4. OK
        Dim Rückgabe As String = ""

        If _Modem = mögliche_Modems.G24_Motorola Then

            SendWaitFor("AT+MIPCALL?", True, "OK", 30, False, Rückgabe)
            ' RückgabeGültig compares whole trimmed lines, so only a line reading exactly
            ' "+MIPCALL: 0" counts as idle; "+MIPCALL: 1" or "+MIPCALL: 0,0" does not.
            If Not RückgabeGültig(Rückgabe, "+MIPCALL: 0") Then
                If Not SendWaitFor("AT+MIPCALL=0", True, "OK", , False, Rückgabe) Then
                    Log_Verbindung.Log("bitte prüfen Sie, ob die SIM-Karte korrekt eingelegt ist!", True)
                    Return False
                End If
                '4. AT+MIPCALL?
                Rückgabe = ""
                SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                ' The loop has no pause of its own; each pass waits inside SendWaitFor for the
                ' next OK, up to the default 60 seconds.
                While Not RückgabeGültig(Rückgabe, "+MIPCALL: 0")
                    SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                End While
                'then you get
                '$OK $MIPCALL: 0
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Return True
            Else
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Return True
            End If
        Else 'H24
            ' For the second modem type, two idle forms are accepted, "+MIPCALL: 0,0" and
            ' "+MIPCALL: 1,0", and the call is ended with AT+MIPCALL=1,0.
            SendWaitFor("AT+MIPCALL?", True, "OK", 30, False, Rückgabe)
            If Not RückgabeGültig(Rückgabe, "+MIPCALL: 0,0") AndAlso Not RückgabeGültig(Rückgabe, "+MIPCALL: 1,0") Then
                If Not SendWaitFor("AT+MIPCALL=1,0", True, "OK", , False, Rückgabe) Then
                    Log_Verbindung.Log("bitte prüfen Sie, ob die SIM-Karte korrekt eingelegt ist!", True)
                    Return False
                End If
                '4. AT+MIPCALL?
                Rückgabe = ""
                SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                While Not RückgabeGültig(Rückgabe, "+MIPCALL: 0,0") AndAlso Not RückgabeGültig(Rückgabe, "+MIPCALL: 1,0")
                    SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                End While
                'then you get
                '$OK    $MIPCALL: 0
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Return True
            Else
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
                Return True
            End If


        End If
    End Function
    ''' <summary>
    ''' Full correction start: stops the reader, routes the link to the modem, brings up the phone
    ''' call or NTRIP stream, then routes back and starts GGA output and the reader. Each stage runs
    ''' only after the previous one succeeded, so after a failure NMEA output stays stopped.
    ''' _ist_Telefonverbindung is cleared first and set again in Connect_Network only for a phone
    ''' profile, so DisconnectNtrip later picks the matching hang-up.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        Log_Verbindung.Verbindung_RTK_Start()
        Basis.Funktionen.Cursor_Waitcursor()
        _ist_Telefonverbindung = False
        Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 3, "starte Antenne", "Bitte warten...", False, False)
        Try
            'Antennenausgabe für verbindung anhalten
            AutoReceive(False)
            Basis.Funktionen.WarteDialogPerformStepMitInfoText("verbinde zum Modem")
            If DaisyChainToModem() Then
                ' For a phone profile, the NTRIP user name field holds the number to dial, which
                ' is how Connect_Network also uses it.
                If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
                    Basis.Funktionen.WarteDialogPerformStepMitInfoText("wähle '" & Einstellungen.NtripBenutzername & "'")
                Else
                    Basis.Funktionen.WarteDialogPerformStepMitInfoText("verbinde NTRIP")
                End If
                If Connect_Network() Then
                    Basis.Funktionen.WarteDialogPerformStepMitInfoText("starte NMEA")
                    DaisyChainBackFromModem(True)
                End If
            End If
        Catch ex As Exception
            ' Exceptions are shown in an error dialog; the wait dialog, cursor and log section are
            ' closed afterward in either case.
            Basis.Funktionen.Fehlerdialog(ex, "Fehler beim Verbindungsaufbau!")
        End Try
        Basis.Funktionen.WarteDialogSchließen()
        Basis.Funktionen.Cursor_Default()
        Log_Verbindung.Verbindung_RTK_Ende()
    End Sub
    ''' <summary>
    ''' Members are numbered 0 to 5 in declaration order, so inserting or reordering them changes
    ''' the number each name stands for.
    ''' </summary>
    Private Enum eNetworkStatus
        NotRegistred
        HomeNetwork
        NotRegistredButSearching
        RegistredDeniend
        Unknown
        RegistredRoaming
    End Enum

    ''' <summary>
    ''' Switches the ports from modem routing back to NMEA output. After the break, COM3 and COM2
    ''' are set to command input with NMEA output and streams 1 and 2 are switched off; all five
    ''' commands must succeed. COM2 input is then set to the correction format chosen in
    ''' Einstellungen. Stream 9 then sends GSV, GSA, GGA, RMC, LLQ and GST on COM3 every 500 ms. The
    ''' reader is restarted only on success.
    ''' </summary>
    Private Function DaisyChainBackFromModem(ByVal startgga As Boolean) As Boolean
        If SendWaitFor("SSSSSSSSSS", False) AndAlso
           SendWaitFor("setDataInOut, COM3, CMD, NMEA", True) AndAlso
           SendWaitFor("gdio", True) AndAlso
           SendWaitFor("setDataInOut, COM2, CMD, NMEA", True) AndAlso
           SendWaitFor("SetNMEAOutput, Stream1+Stream2, none, none, off", True) Then
            Dim s As String = ""
            ' A correction signal not listed here leaves s empty, which falls through to the final
            ' ERROR and returns False without restarting the reader.
            Select Case Einstellungen.KorrekturSignal
                Case GNSS_Antenne_Einstellungen.eKorrekturSignal.CMR, GNSS_Antenne_Einstellungen.eKorrekturSignal.CMRplus
                    s = "setDataInOut, COM2, CMRv2, NMEA"
                Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V2_3
                    s = "setDataInOut, COM2, RTCMv2, NMEA"
                Case GNSS_Antenne_Einstellungen.eKorrekturSignal.RTCM_V3
                    s = "setDataInOut, COM2, RTCMv3, NMEA"
            End Select
            If s.Length > 0 Then
                If SendWaitFor(s, True) Then
                    If SendWaitFor("setNMEAOutput, STREAM9,COM3,GSV+GSA+GGA+RMC+LLQ+GST, msec500", True) Then
                        ' With startgga, the elevation mask is applied and one GGA is sent to COM2
                        ' at once, then every 10 seconds. Only the periodic setup decides success;
                        ' the replies to the first two commands are not checked.
                        If startgga Then
                            SendWaitFor("sem,+PVT," & Einstellungen.ElevationsMaske, True)
                            SendWaitFor("exeNMEAOnce,COM2,GGA", True)
                            If SendWaitFor("SetNMEAOutput, Stream1, COM2, GGA, sec10", True) Then

                                AutoReceive(True)
                            Else
                                Log_Verbindung.Log("ERROR", True)
                                Return False
                            End If
                        Else
                            AutoReceive(True)
                        End If
                        Log_Verbindung.Log("OK", False)
                        Return True
                    Else
                        Log_Verbindung.Log("ERROR", True)
                        Return False
                    End If
                End If
            End If
        End If
        Log_Verbindung.Log("ERROR", True)
        Return False
    End Function
    ''' <summary>
    ''' _ist_Telefonverbindung selects ATH in DisconnectNtrip. _Echtzeitkorrekturen_verbunden
    ''' becomes true after a completed connect and is read by the public property and by the
    ''' disconnect wait in DaisyChainToModem.
    ''' </summary>
    Private _ist_Telefonverbindung As Boolean = False
    Private _Echtzeitkorrekturen_verbunden As Boolean = False
    ''' <summary>
    ''' Closes the correction stream: ATH for a phone call, otherwise the socket close for the modem
    ''' type in _Modem. It first queries the socket state and skips the close when a line already
    ''' reports the socket closed. The flag is cleared only on success; failure paths return False
    ''' and leave it unchanged.
    ''' </summary>
    Private Function DisconnectNtrip() As Boolean
        Dim Rückgabe As String = ""
        If _ist_Telefonverbindung Then
            If Not SendWaitFor("ATH", True, "OK", 30) Then
                Log_Verbindung.Log("ERROR", True)
                Return False
            Else
                _Echtzeitkorrekturen_verbunden = False
                Return True
            End If
        Else
            ' The default modem type polls every 100 ms until a line reads exactly "+MIPCLOSE: 0".
            If _Modem = mögliche_Modems.G24_Motorola Then
                SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)
                If Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 0") Then
                    If Not SendWaitFor("AT+MIPCLOSE=1", True, "OK", , False, "") Then
                        Log_Verbindung.Log("ERROR", True)
                        Return False
                    End If
                    Rückgabe = ""
                    SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)
                    While Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 0")
                        System.Threading.Thread.Sleep(100)
                        Rückgabe = ""
                        SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)
                    End While
                End If
            Else
                SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)
                ' For the second type, two closed forms count, "+MIPCLOSE: 1:0" and "+MIPCLOSE:
                ' 0", and waiting ends with False after 60 seconds.
                If Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 1:0") AndAlso Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 0") Then
                    If Not SendWaitFor("AT+MIPCLOSE=1", True, "OK", , False, "") Then
                        Log_Verbindung.Log("ERROR", True)
                        Return False
                    End If
                    Rückgabe = ""
                    SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)
                    Dim sw As New System.Diagnostics.Stopwatch
                    sw.Start()
                    While Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 1:0") AndAlso Not RückgabeGültig(Rückgabe, "+MIPCLOSE: 0")
                        System.Threading.Thread.Sleep(100)
                        Rückgabe = ""
                        SendWaitFor("AT+MIPCLOSE?", True, "OK", , False, Rückgabe)

                        If sw.ElapsedMilliseconds > 60000 Then
                            'Hier Abbruch!!
                            Return False
                        End If
                    End While
                End If
            End If
            _Echtzeitkorrekturen_verbunden = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Brings up the correction link over the modem, which DaisyChainToModem must already have made
    ''' reachable. It detects the modem type, unlocks the SIM, and then either dials a data call for
    ''' a phone profile or checks signal quality, opens a packet data call and sends the NTRIP
    ''' request. With für_Mountpointliste it stops once the data call is up, so the caller can open
    ''' its own socket. Signal strength and operator are reset first, so a failed run leaves -1 and
    ''' Nothing.
    ''' </summary>
    Private Function Connect_Network(Optional ByVal für_Mountpointliste As Boolean = False) As Boolean
        Dim Rückgabe As String = ""

        Log_Verbindung.Verbindung_Internet_Start()

        _Signalstärke = -1
        _Netzbetreiber = Nothing

        ' The default type is assumed unless the AT+CGMR? reply contains the marker checked next;
        ' _Modem then drives every later branch here and in the disconnect routines.
        _Modem = mögliche_Modems.G24_Motorola
        If SendWaitFor("AT+CGMR?", True, "OK", 5, False, Rückgabe) Then
            If Rückgabe.Contains("H24") Then _Modem = mögliche_Modems.H24_Telit
        End If

        ' Up to three PIN state queries. A READY line ends the loop; any other OK reply sends the
        ' PIN once, without checking the answer, and continues. A failed query aborts at once for
        ' the default modem type. For the second type it waits 5 seconds and retries, aborting on
        ' the third failure.
        For i_pin As Integer = 1 To 3
            If SendWaitFor("AT+CPIN?", True, "OK", 30, False, Rückgabe) Then
                If RückgabeGültig(Rückgabe, "+CPIN: READY") Then
                    Exit For
                Else
                    SendWaitFor("AT+CPIN=""" & Einstellungen.PIN & """", True, "OK", 5, False, "")
                    Exit For
                End If
            Else
                If i_pin = 3 OrElse _Modem = mögliche_Modems.G24_Motorola Then
                    Log_Verbindung.Log("SIM-Karte nicht bereit - bitte prüfen Sie, ob die Karte korrekt eingelegt ist!", True)
                    Return False
                Else
                    System.Threading.Thread.Sleep(5000)
                End If
            End If
        Next i_pin

        Rückgabe = ""

        ' Phone profile: sets the data bearer, sends +++ without a line end, checks the modem with
        ' AT, then dials the number from NtripBenutzername and waits up to 60 seconds for CONNECT.
        ' A failed dial returns False without reaching the ERROR log line used for the earlier
        ' failures.
        If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.Telefon Then
            _ist_Telefonverbindung = True
            Dim Rufnummer As String = Einstellungen.NtripBenutzername
            If SendWaitFor("AT+CBST=7,0,1", True, "OK", 30, False, Rückgabe) Then 'Setzen für Datenverbindung
                If SendWaitFor("+++", True, "OK", 30, True, Rückgabe) Then
                    If SendWaitFor("AT", True, "OK", 30, False, Rückgabe) Then
                        System.Threading.Thread.Sleep(500)
                        If SendWaitFor("ATD" & Rufnummer, True, "CONNECT", 60, False, Rückgabe) Then
                            System.Threading.Thread.Sleep(500)
                            _Echtzeitkorrekturen_verbunden = True
                            Return True
                        Else
                            Return False
                        End If

                    End If
                End If
            End If
            Log_Verbindung.Log("ERROR", True)
            Return False
        Else


            ' The two modem types need different preparation commands before error reporting is
            ' configured; each jumps to weiter on OK and to fehler otherwise.
            If _Modem = mögliche_Modems.G24_Motorola Then
                If SendWaitFor("AT+MGEER=2", True, "OK", 60, False, "") Then GoTo weiter
                GoTo fehler
            End If

            If _Modem = mögliche_Modems.H24_Telit Then
                If SendWaitFor("AT+MCONN=3", True, "OK", 60, False, "") Then GoTo weiter
                GoTo fehler
            End If
weiter:

            ' If AT+CMEE=2 fails, the Else near the end logs ERROR and returns False.
            If SendWaitFor("AT+CMEE=2", True, "OK", 60, False, "") Then

                Rückgabe = ""
                Dim dämpfung As Double
                Dim sw As New System.Diagnostics.Stopwatch
                sw.Start()
                ' dämpfung starts at 0, so the loop runs at least once and continues while the
                ' value is not negative. A CSQ value of 99, the standard no-signal code, keeps it
                ' positive and the query repeats. Any other value n becomes -(113 - 2n) dBm; for
                ' example, n = 20 gives -73 and ends the loop. Polling gives up with False after
                ' 60 seconds.
                While dämpfung >= 0
                    If SendWaitFor("AT+CSQ", True, "OK", 30, False, Rückgabe) Then
                        ' Cuts to the last +CSQ and drops its five characters "+CSQ:", leaving
                        ' text such as " 20,99" whose first field is the signal value.
                        Rückgabe = Rückgabe.Remove(0, Rückgabe.LastIndexOf("+CSQ"))
                        Rückgabe = Rückgabe.Remove(0, 5)
                        dämpfung = Rückgabe.Split(New Char() {","})(0).Replace(",", ".")

                        If Basis.Funktionen.Runden(dämpfung, 0) = 99 Then
                            'Antenne sucht , bei Motorola erst nach längerer Zeit!
                        Else
                            dämpfung = (113 - (dämpfung * 2)) * -1
                            ' Maps the 0 to 31 CSQ range onto 0 to 1 as n × 100/31 / 100, so n =
                            ' 20 gives about 0.645 and is logged as 65 %. Values below 0.5, that
                            ' is n of 15 or less, are logged as errors.
                            _Signalstärke = Rückgabe.Split(New Char() {","})(0).Replace(",", ".") * 3.225806451612903 / 100
                            Log_Verbindung.Log("Dämpfung = " & dämpfung & " dBM", (_Signalstärke < 0.5))
                            Log_Verbindung.Log("Signalstärke = " & Basis.Funktionen.Runden(_Signalstärke * 100, 0) & "%", (_Signalstärke < 0.5))
                        End If

                    End If
                    If sw.ElapsedMilliseconds >= 60000 Then
                        'abbruch
                        Log_Verbindung.Log("Dämpfung konnte nicht bestimmt werden! (Timeout)", True)
                        Return False
                    End If

                End While
                sw.Stop()

                ' Closes any socket left from an earlier session before the new call; the result
                ' is not checked.
                DisconnectNtrip()

                If _Modem = mögliche_Modems.G24_Motorola Then

                    Rückgabe = ""
                    SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                    ' Dials only when a line reports the idle state; an already active call is
                    ' reused. The user name and password are trimmed, but the APN is not. The dial
                    ' waits up to 60 seconds for a +MIPCALL: line ending in a line break, since
                    ' the * in the pattern matches whatever comes between.
                    If RückgabeGültig(Rückgabe, "+MIPCALL: 0") Then

                        If Not SendWaitFor("AT+MIPCALL=1,""" & Einstellungen.APN & """,""" & Einstellungen.APN_Benutzername.Trim & """,""" & Einstellungen.APN_Kennwort.Trim & """", True, "+MIPCALL:*" & Environment.NewLine, 60, False, "") Then
                            Log_Verbindung.Log("ERROR", True)
                            Return False
                        End If
                        ' 3.AT+MIPCALL? 
                        Rückgabe = ""
                        SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                        Dim swMipcall As New System.Diagnostics.Stopwatch
                        swMipcall.Start()
                        ' Polls every 100 ms while a line still reads idle, and gives up after 60
                        ' seconds.
                        While RückgabeGültig(Rückgabe, "+MIPCALL: 0")
                            If swMipcall.ElapsedMilliseconds > 60000 Then
                                'Abbruch
                                Return False
                            End If

                            System.Threading.Thread.Sleep(100)
                            Rückgabe = ""
                            SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                        End While
                    End If


                    If für_Mountpointliste Then Return True


                    ' The operator name is the text between the first two quotes after +COPS:; for
                    ' example, '+COPS: 0,0,"NET",2' yields NET. A malformed reply is ignored and
                    ' leaves _Netzbetreiber at Nothing.
                    SendWaitFor("AT+COPS?", True, "OK", 30, False, Rückgabe)
                    If Rückgabe.Contains("+COPS:") Then


                        Try
                            Rückgabe = Rückgabe.Replace(Environment.NewLine, "")
                            Rückgabe = Rückgabe.Substring(Rückgabe.IndexOf("+COPS:") + 5).Trim
                            Dim Betreiber As String = Rückgabe.Substring(Rückgabe.IndexOf(""""c) + 1)
                            Betreiber = Betreiber.Substring(0, Betreiber.IndexOf(""""c))
                            _Netzbetreiber = Betreiber
                        Catch ex As Exception
                        End Try
                    End If

                    Rückgabe = ""
                    ' Opens the socket to the caster address and port from Einstellungen; failure
                    ' jumps to fehler.
                    If Not SendWaitFor("AT+MIPODM=1,8000,""" & Einstellungen.NtripIpAdresse & """," & Einstellungen.NtripPort & ",0", True, "+MIPODM:*" & Environment.NewLine, 60, False, "") Then GoTo fehler
                    ' NTRIP request: an HTTP/1.0 GET of the mount point with Basic authentication
                    ' (the Base64 of UTF-8 "user:password"), ending in an empty line. Because the
                    ' text already ends in a line break, SendWaitFor adds no carriage return.
                    Dim r As String = "GET /" & Einstellungen.NtripMountPoint & " HTTP/1.0" & Environment.NewLine &
                                                "User-Agent: NTRIP Ixritra" & Environment.NewLine &
                                                "Authorization: Basic " & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(Einstellungen.NtripBenutzername & ":" & Einstellungen.NtripPasswort)) & Environment.NewLine &
                                                "Accept: */*" & Environment.NewLine &
                                                "Connection: close" & Environment.NewLine &
                                                Environment.NewLine

                    If SendWaitFor(r, False, "ICY 200 OK") Then
                        System.Threading.Thread.Sleep(500)
                        _Echtzeitkorrekturen_verbunden = True
                        Log_Verbindung.Log("OK", False)
                        Log_Verbindung.Verbindung_Internet_Ende()
                        Return True
                    Else
                        Log_Verbindung.Log("ERROR", True)
                        _Echtzeitkorrekturen_verbunden = False
                        Return False
                    End If

                Else

                    '7.AT+MIPCALL?
                    Rückgabe = ""
                    ' Second modem type: a busy state is accepted only if a line reads exactly
                    ' "+MIPCALL: 1,1". That state counts as an existing correction connection and
                    ' returns True without opening a new socket; any other busy state is an error.
                    SendWaitFor("AT+MIPCALL?", True, "MIPCALL", , False, Rückgabe)
                    If (Not RückgabeGültig(Rückgabe, "+MIPCALL: 0,0")) AndAlso Not RückgabeGültig(Rückgabe, "+MIPCALL: 0") Then
                        If RückgabeGültig(Rückgabe, "+MIPCALL: 1,1") Then
                            _Echtzeitkorrekturen_verbunden = True
                            Log_Verbindung.Log("OK", False)
                            Log_Verbindung.Verbindung_Internet_Ende()
                            Return True
                        Else
                            Log_Verbindung.Log("ERROR", True)
                            Return False
                        End If

                    Else

                        ' Defines PDP context 1 with type IP and the APN, then activates it; each
                        ' reply must match before the next command is sent.
                        If Not SendWaitFor("AT+CGDCONT=1", True, "+CGDCONT*", , False, Rückgabe) Then
                            Log_Verbindung.Log("ERROR", True)
                            Return False
                        End If

                        If Not SendWaitFor("AT+CGDCONT=1,""IP"",""" & Einstellungen.APN & """", True, "OK", , False, Rückgabe) Then
                            Log_Verbindung.Log("ERROR", True)
                            Return False
                        End If

                        If Not SendWaitFor("AT+MIPCALL=1,1,1", True, "+MIPCALL:*", , False, Rückgabe) Then
                            Log_Verbindung.Log("ERROR", True)
                            Return False
                        End If

                        Rückgabe = ""
                        SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                        Dim swMipcall As New System.Diagnostics.Stopwatch
                        swMipcall.Start()
                        While RückgabeGültig(Rückgabe, "+MIPCALL: 0")
                            If swMipcall.ElapsedMilliseconds > 60000 Then
                                'Abbruch
                                Return False
                            End If
                            System.Threading.Thread.Sleep(100)
                            Rückgabe = ""
                            SendWaitFor("AT+MIPCALL?", True, "OK", , False, Rückgabe)
                        End While

                        ' For the mountpoint list, the data call is enough; the caller opens its
                        ' own socket to the sourcetable address.
                        If für_Mountpointliste Then Return True


                        Rückgabe = ""
                        ' The request waits up to 60 seconds for the ICY 200 OK status line before
                        ' the link counts as connected.
                        If Not SendWaitFor("AT+MIPOPEN=1,1,8000,""" & Einstellungen.NtripIpAdresse & """," & Einstellungen.NtripPort & ",0,1,0", True, "+MIPOPEN:*" & Environment.NewLine, , False, Rückgabe) Then GoTo fehler
                        Dim r As String = "GET /" & Einstellungen.NtripMountPoint & " HTTP/1.0" & Environment.NewLine &
                                                        "User-Agent: NTRIP Ixritra" & Environment.NewLine &
                                                        "Authorization: Basic " & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(Einstellungen.NtripBenutzername & ":" & Einstellungen.NtripPasswort)) & Environment.NewLine &
                                                        "Accept: */*" & Environment.NewLine &
                                                        "Connection: close" & Environment.NewLine &
                                                        Environment.NewLine

                        If SendWaitFor(r, True, "ICY 200 OK", , False, Rückgabe) Then
                            System.Threading.Thread.Sleep(500)
                            _Echtzeitkorrekturen_verbunden = True
                            Log_Verbindung.Log("OK", False)
                            Log_Verbindung.Verbindung_Internet_Ende()
                            Return True
                        Else
                            Log_Verbindung.Log("ERROR", True)
                            _Echtzeitkorrekturen_verbunden = False
                            Return False
                        End If

                    End If
                End If
            Else
                Log_Verbindung.Log("ERROR", True)
                Return False
            End If
' Reached by GoTo after either modem-specific preparation command fails, or after a socket open
' fails.
fehler:
            Log_Verbindung.Log("ERROR", True)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reflects the last connect or disconnect result recorded by this class, not a live query of
    ''' the modem.
    ''' </summary>
    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

#End Region

#Region "Bereiche"

    ''' <summary>
    ''' All six KANN_ properties return True, matching the sentence list that
    ''' DaisyChainBackFromModem enables on stream 9.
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

    Public Overrides ReadOnly Property KANN_RMC As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_LLQ As Boolean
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

#Region " Konfiguration "
    ' APS3 - V2 Zwei Akkus zum laden und senden der Daten möglich.

    ' 1. SSSSSSSSSS        Befehl zum Beenden der EOM
    ' 2. SetGPIO, GP1, Output, none, LevelLow   *GPIO-Pin GP1 wird auf Output gesetzt
    ' 3. SetGPIO, GP2, Output, none, LevelHigh   *GPIO-Pin GP2 wird auf Output gesetzt
    ' 4. SetGPIO, GP3, Output, none, LevelHigh   *GPIO-Pin GP3 wird auf Output gesetzt
    ' 5. SetDataInOut, COM1, DC1, DC2		Zyklensteuerzeichen Ein-Ausschalten der COM-Schnittstelle I
    ' 6. SetDataInOut, COM3, DC2, DC1	          Zyklensteuerzeichen Ein-Ausschalten der COM-Schnittstelle III
    ' 7. #PSPO1			Setzen des GPIO-Pins für Pseudo Ports
    '8. SSSSSSSSSS
    'Ab hier eigeschaltet:
    '9.	SetDataInOut, COM3, CMD, SBF+NMEA  -   COM3 SBF (Septentrio Binary Format) und NMEA aktivieren.				
    '10. gdio		Zeigt Pinzustand an				
    '11. setCOMSettings, COM2, , , , , RTS|-   RTS|CTS aktivieren			
    '12.	SetNMEAOutput, Stream1+Stream2, none, none, off		Deaktiviert alle NMEA Nachrichten			
    '13. SetDataInOut, COM1, CMSRv2, NMEA			Aktiviert Input auf COM1, der der Input auf COM2 entspricht		
    '14.	setCOMSettings, +COM1, baud2400

    '15. setCOMSettings, COM3, , , , , RTS|CTS   RTS|CTS für COM3 aktivieren.				
    'Befehl stoppt in Safety mode nach 20 ms wenn keine Daten gesendet werden.			
    '16. sgu, manual, 0			SBF Implementation in IXRITRA aktivieren						
    '16.	exeRegisteredApplications, COM3, IXRITRA            Neues Kommando zur Aktivierung von IXRITRA SBF						
    '17.	setSmoothingInterval,all,100,1			Um Punktwolken zu vermeiden						
    '18. setRAIMLevels,on,-4,-4,-3			Erhöht Sensibilität um bessere RTK Lösungen bei Bewegung liefern od. unter Bäumen						
    '19.	SetPVTMode,Rover,StandAlone+DGPS+RTK			Stellt PVT-Solültions-Mode, RTK, DGPS						
    '20. setFixReliability, RTK, 0.2, 4.40			Erhöht Sensibilität um bessere RTK Lösungen bei Bewegung liefern od. unter Bäumen						
    '21. setDiffCorrUsage,,20.0			PVT Mode wird maximal alle 20 Sek geupdatet im Standalone Modus						
    '22. setRTCMv3Usage,all			Erlaubt RTKLIB Funktionen zu benutzen						
    '24. snp,2			Anzahl der MessPeriode auf 2 Messungen pro Sekunde						
    '25. setSatelliteTracking, all			Aktiviert alle verfügbaren Satelliten für L1 L2						
    '26. setSatelliteUsage, all			Alle tracked Satelliten werden der Lösung zugewiesen						
    '27. eccf, Current, Boot			Spannungsabfall Protokoll aktivieren, um die Antenne vom Netz zu nehmen						

#End Region


#Region "Mountpointliste"

    ''' <summary>
    ''' Fetches the caster's source table. Any existing connection is dropped and a full
    ''' Antenne_verbinden runs, including the battery query and correction start. The reader and
    ''' output are then stopped, the modem is reached and a data call is brought up without the
    ''' correction socket. A plain GET / without credentials goes to the separate sourcetable
    ''' address and port, and the reply up to ENDSOURCETABLE is parsed. Afterward the link is
    ''' closed, NMEA routing restored and the antenna disconnected; the list stays empty unless the
    ''' table was read.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Log_Verbindung.Mountpointliste_Start()
        Einstellungen.Laden()
        Dim RückgabeListe As New List(Of String)

        If Antenne_verbunden Then Antenne_trennen()
        Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 10, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)

        Antenne_verbinden()
        Basis.Funktionen.WarteDialogPerformStep(1)
        AutoReceive(False)

        Stop_NMEA()
        Basis.Funktionen.WarteDialogPerformStep(1)
        If DaisyChainToModem() Then
            Basis.Funktionen.WarteDialogPerformStep(1)
            If Connect_Network(True) Then
                Basis.Funktionen.WarteDialogPerformStep(1)
                Dim s As String

                ' The default modem type opens the socket with AT+MIPODM and then ends the data
                ' call. The second type uses AT+MIPOPEN and runs the full disconnect, which closes
                ' both the socket and the data call.
                Select Case _Modem
                    Case mögliche_Modems.G24_Motorola
                        If SendWaitFor("AT+MIPODM=1,8000,""" & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & """," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",0", True, "+MIPODM:*" & Environment.NewLine, 60, False, "") Then
                            Basis.Funktionen.WarteDialogPerformStep(1)
                            s = ""
                            ' ohneZeilenAbschluss is True, so the request ends with its own empty
                            ' line and no extra carriage return. Everything read until
                            ' ENDSOURCETABLE arrives, within 60 seconds, is returned in s.
                            If SendWaitFor("GET / HTTP/1.0" & Environment.NewLine &
                                                    "User-Agent: NTRIP Ixritra" & Environment.NewLine &
                                                    "Accept: */*" & Environment.NewLine &
                                                    "Connection: close" & Environment.NewLine &
                                                    Environment.NewLine, True, "ENDSOURCETABLE", , True, s) Then
                                RückgabeListe = NTRIP_Sourcetable_ermittle_Mountpoints(s)
                                Basis.Funktionen.WarteDialogPerformStep(1)
                            End If

                        End If
                        Disconnect_Internet()
                    Case mögliche_Modems.H24_Telit
                        If SendWaitFor("AT+MIPOPEN=1,1,8000,""" & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & """," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",0,1,1", True, "+MIPOPEN:*" & Environment.NewLine, 60, False, "") Then
                            Basis.Funktionen.WarteDialogPerformStep(1)
                            s = ""
                            If SendWaitFor("GET / HTTP/1.0" & Environment.NewLine &
                                                    "User-Agent: NTRIP Ixritra" & Environment.NewLine &
                                                    "Accept: */*" & Environment.NewLine &
                                                    "Connection: close" & Environment.NewLine &
                                                    Environment.NewLine, True, "ENDSOURCETABLE", , True, s) Then
                                RückgabeListe = NTRIP_Sourcetable_ermittle_Mountpoints(s)
                                Basis.Funktionen.WarteDialogPerformStep(1)
                            End If
                        End If
                        Echtzeitkorrekturen_trennen_intern(True) 'sonst gibt es beim verbindungsaufbau zu einem mountpoint ein problem.'zwischen den dgpsverbindungen immer trennen
                End Select
                Basis.Funktionen.WarteDialogPerformStep(1)
            End If
        End If


        Basis.Funktionen.WarteDialogPerformStep(1)
        ' Runs after failures too, so the receiver's ports and NMEA output are set back before the
        ' final disconnect.
        DaisyChainBackFromModem(False)

        Basis.Funktionen.WarteDialogPerformStep(1)
        Antenne_trennen()
        Basis.Funktionen.WarteDialogPerformStep(1)
        Basis.Funktionen.WarteDialogSchließen()
        Log_Verbindung.Mountpointliste_Ende()
        Return RückgabeListe

    End Function

#End Region

#Region "Tests"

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
    ''' Starts from a cleared log and a disconnected antenna, connects fully, and disconnects again
    ''' if that worked. For an NTRIP profile it waits 5 seconds and treats a non-empty mountpoint
    ''' list as proof of internet access; Mountpointliste_ermitteln reconnects and disconnects on
    ''' its own. Other profiles test only the antenna connection. The collected log is shown at the
    ''' end in every case.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        'Trennt antenne einfach und baut Antennen- und Netzverbindung auf und aktiviert NMEA wieder

        If Antenne_verbunden Then Antenne_trennen() 'wenn sonst antennen dialog danach geöffnet wird antenne schon verbunden und so wird trennung und verbindungstest nicht ausgeführt.


        Log_Verbindung.Logeinträge.Clear()


        Log_Verbindung.Init_Verbindungstest()

        Antenne_verbinden()

        If Antenne_verbunden Then
            Antenne_trennen()

            If Einstellungen.Verbindungsart = RTK_Profil.mögliche_Profilarten.NTRIP Then
                System.Threading.Thread.Sleep(5000)
                If Mountpointliste_ermitteln().Count > 0 Then
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung OK", False)
                Else
                    Log_Verbindung.Log("Antennenverbindung OK", False)
                    Log_Verbindung.Log("Internetverbindung fehlgeschlagen!", True)
                End If

                If Antenne_verbunden Then Antenne_trennen()
            End If
        End If
        Log_Verbindung.Log_anzeigen()

    End Sub

#End Region


#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Modem types that need different AT command forms; Connect_Network picks one from the
    ''' AT+CGMR? reply.
    ''' </summary>
    Private Enum mögliche_Modems
        G24_Motorola
        H24_Telit
    End Enum

    ''' <summary>
    ''' Holds the default type until Connect_Network runs. The disconnect routines branch on it, so
    ''' in a new instance they use the default forms.
    ''' </summary>
    Private _Modem As mögliche_Modems = mögliche_Modems.G24_Motorola

    ''' <summary>
    ''' Nothing for a Date gives the type's default value; it changes only after a successful
    ''' right-battery read.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Nothing
    ''' <summary>
    ''' Stops the reader, then breaks the output stream and switches off NMEA stream 9, SBF streams
    ''' 1 to 5 and NMEA streams 1 and 2, in that order; each must answer before the next is sent.
    ''' Returns True only if all of them did. The final AutoReceive(False) changes nothing, because
    ''' the first call already cleared lesen.
    ''' </summary>
    Private Function Stop_NMEA() As Boolean
        AutoReceive(False)
        '1 Stoppt alle NMEA 
        '2 SSSSSSSSSS & Environment.NewLine
        '3.  setNMEAOutput, stream9, none, none, off
        If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then

            If SendWaitFor("setNMEAOutput,stream9,none,none,off", True) Then
                If SendWaitFor("SetSBFOutput,Stream1+Stream2+Stream3+Stream4+Stream5,none,none,off", True) Then
                    If SendWaitFor("SetNMEAOutput, Stream1+Stream2, none, none, off", True) Then
                        AutoReceive(False)
                        Return True
                    End If
                End If
            End If

        End If
        Return False

    End Function
    ''' <summary>
    ''' Central command exchange. Unless ohneZeilenAbschluss is set, a carriage return is appended
    ''' when cmd does not already end in a line feed or line break. With Wait False it returns True
    ''' right after writing. Otherwise it collects Lese output for up to WaitForTimeout seconds and
    ''' succeeds when the lower-cased text matches WaitFor as a Like pattern wrapped in *. A *
    ''' inside WaitFor therefore acts as a wildcard. Rückgabe is set only on success.
    ''' </summary>
    Private Function SendWaitFor(ByVal cmd As String, ByVal Wait As Boolean, Optional ByVal WaitFor As String = "$R:", Optional ByVal WaitForTimeout As Integer = 60, Optional ByVal ohneZeilenAbschluss As Boolean = False, Optional ByRef Rückgabe As String = "") As Boolean
        If Not ohneZeilenAbschluss AndAlso Not cmd.EndsWith(Chr(10)) AndAlso Not cmd.EndsWith(Environment.NewLine) Then cmd += Chr(13)

setstart:
        Schreibe(cmd, 0, False, True, True)
        If Wait Then
            Dim r As String = ""
            Dim tStart As Date = Now
            ' The loop also ends early once the antenna is no longer connected; DoEvents keeps the
            ' UI responsive during the 50 ms pauses.
            While Now.Subtract(tStart).TotalSeconds < WaitForTimeout
                If Not Antenne_verbunden Then Exit While
                r += Lese()


                Dim RL As Integer = r.Length
                ' Like also treats ?, # and [ in WaitFor as pattern characters, so literal text
                ' passed as WaitFor must not contain them.
                If r.ToLower Like "*" & WaitFor.ToLower & "*" Then
                    Rückgabe = r
                    System.Threading.Thread.Sleep(10)
                    Log_Verbindung.Empfange_Rückgabe(r)
                    Return True
                End If
                ' A $R? reply causes the command to be written again. The jump re-runs the
                ' declarations, so the buffer and start time reset and the timeout starts over.
                If r.Contains("$R?") Then GoTo setstart
                System.Threading.Thread.Sleep(50)
                Windows.Forms.Application.DoEvents()
            End While
            Log_Verbindung.Empfange_Rückgabe(r)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Switches the receiver's ports so the serial link reaches the modem, then checks that the
    ''' modem answers AT. Stop_NMEA runs first with its result ignored, and outside a disconnect the
    ''' antenna offset is sent again. Each GPIO and port step must succeed, or control jumps to
    ''' fehler with verbunden False. Trennen_läuft also makes the first escape attempt wait for the
    ''' modem's OK or MIPSTAT text while a correction link is up.
    ''' </summary>
    Private Function DaisyChainToModem(Optional ByVal Trennen_läuft As Boolean = False) As Boolean
        Log_Verbindung.Log("DaisyChainToModem...", False)
        'stop all possible  NMEA 
        Stop_NMEA()


        If Not Trennen_läuft Then
            If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then 'break out the nmea endless streaming
                SendWaitFor("setAntennaOffset, MAIN, 0.0000, 0.0000, 0.0000,""APS_APS-3       NONE"", ""APS-3"", 0", True)


            End If
        End If

        Dim verbunden As Boolean = False
        ' With Wait False, SendWaitFor returns True, so this branch and the #PSPO check below are
        ' always taken.
        If SendWaitFor("SSSSSSSSSS" & Environment.NewLine, False) Then 'break out the nmea endless streaming

            If Not SendWaitFor("SetGPIOFunctionality, GP1, Output, none, LevelLow", True) Then
                GoTo fehler
            Else

                If Not SendWaitFor("SetGPIOFunctionality, GP2, Output, none, LevelHigh", True) Then
                    GoTo fehler
                Else
                    If Not SendWaitFor("SetGPIOFunctionality, GP3, Output, none, LevelHigh", True) Then
                        GoTo fehler
                    Else

                        If Not SendWaitFor("SetDataInOut, COM1,DC1,DC2", True) Then
                            GoTo fehler
                        Else
                            If Not SendWaitFor("SetDataInOut, COM3,DC2,DC1", True) Then
                                GoTo fehler
                            Else

                                'Aktiviert pseudo Ports zum senden des commando
                                If Not SendWaitFor("#PSPO,1" & Chr(10) & "SSSSSSSSSS" & Environment.NewLine, False) Then
                                    GoTo fehler
                                Else
                                    If Not SendWaitFor("setDataInOut,COM2,DC1,DC2", True) Then
                                        GoTo fehler
                                    Else
                                        If Not SendWaitFor("setDataInOut,COM3,DC2,DC1", True) Then
                                            GoTo fehler
                                        Else

                                            Dim ok As Boolean = True

                                            Dim AnzWeitere As Integer = 0

                                            ' Up to eleven attempts, with AnzWeitere running from
                                            ' 0 to 10. Each one writes +++ with no line end,
                                            ' pauses one second, then accepts an OK within one
                                            ' second to AT, or to +++AT followed by ATE1.
                                            Do
                                                Dim Rückgabe As String = ""
                                                SendWaitFor("+++", False, "", 0, True, Rückgabe)
                                                System.Threading.Thread.Sleep(1000)

                                                ' Only on the first pass (ok then turns False) and
                                                ' only while disconnecting an active correction
                                                ' link: reads for up to 60 seconds until OK or
                                                ' MIPSTAT appears, then logs what arrived.
                                                If Trennen_läuft AndAlso _Echtzeitkorrekturen_verbunden Then
                                                    If ok Then
                                                        Dim sw As New System.Diagnostics.Stopwatch
                                                        sw.Start()
                                                        While Not Rückgabe.Contains("OK") AndAlso Not Rückgabe.Contains("MIPSTAT")
                                                            Rückgabe += Lese()
                                                            Threading.Thread.Sleep(100)
                                                            Application.DoEvents()
                                                            If sw.ElapsedMilliseconds > 60000 Then
                                                                'Abbruch
                                                                Exit While
                                                            End If
                                                        End While
                                                        sw.Stop()
                                                        Log_Verbindung.Log(Rückgabe, False)
                                                        ok = False
                                                    End If
                                                End If

                                                If SendWaitFor("AT", True, "OK", 1) Then
                                                    verbunden = True
                                                    Exit Do
                                                End If

                                                If SendWaitFor("+++AT", True, "OK", 1) Then
                                                    If SendWaitFor("ATE1", True, "OK") Then
                                                        verbunden = True
                                                        Exit Do
                                                    End If
                                                    verbunden = False
                                                End If
                                                AnzWeitere += 1
                                            Loop While AnzWeitere <= 10


                                            ' A second loop of up to eleven tries confirms the
                                            ' modem again; verbunden is reset first, so the result
                                            ' comes from this loop alone.
                                            If verbunden Then
                                                verbunden = False
                                                Dim AnzWeitere2 As Integer = 0
                                                Do
                                                    If SendWaitFor("+++AT", True, "OK", 1) Then
                                                        If SendWaitFor("ATE1", True, "OK") Then
                                                            verbunden = True
                                                            Exit Do
                                                        End If
                                                        verbunden = False
                                                    Else
                                                        SendWaitFor("+++", False, "", 0, True)
                                                        System.Threading.Thread.Sleep(1000)
                                                        If SendWaitFor("AT", True, "OK", 1) Then
                                                            If SendWaitFor("ATE1", True, "OK") Then
                                                                verbunden = True
                                                                Exit Do
                                                            End If
                                                            verbunden = False
                                                        End If
                                                    End If
                                                    AnzWeitere2 += 1
                                                Loop While AnzWeitere2 <= 10
                                            End If

                                        End If
                                    End If

                                End If

                            End If
                        End If
                    End If
                End If
            End If
        End If

' Every failed port step lands here; the log shows OK! or ERROR according to verbunden.
fehler:

        Log_Verbindung.Log(If(verbunden, "OK!", "ERROR"), Not verbunden)

        Return verbunden


    End Function
    ''' <summary>
    ''' True when some line of the reply, once trimmed, equals Suche exactly. The newline string is
    ''' converted to its first character, the carriage return on Windows, so the reply is split
    ''' there and Trim removes the remaining line feed. Example: "AT+MIPCALL?" CR LF "+MIPCALL: 0"
    ''' CR LF "OK" splits into "AT+MIPCALL?", LF "+MIPCALL: 0" and LF "OK", so Suche "+MIPCALL: 0"
    ''' matches the second part. A line such as "+MIPCALL: 0,0" does not match it.
    ''' </summary>
    Private Shared Function RückgabeGültig(ByRef Rückgabe As String, ByVal Suche As String) As Boolean
        Dim s() As String = Rückgabe.Split(New Char() {Environment.NewLine})
        For i As Integer = 0 To s.Length - 1
            If s(i).Trim = Suche Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' No height offset is applied for this receiver.
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0
        End Get
    End Property

#End Region
End Class
