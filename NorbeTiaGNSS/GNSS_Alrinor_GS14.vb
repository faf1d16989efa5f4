' Drives a GNSS receiver through text commands: `$PLEIS` commands change settings and `$PLEIQ`
' commands query them. It starts or stops RTK correction reception over the built-in modem, either
' by internet (NTRIP caster) or by telephone dial-up, and it fetches a list of caster mount
' points. VerbindungAufbauen stops NMEA output and automatic receiving, sends a fixed command
' sequence with short pauses, and advances a progress dialog. Between steps it checks for a user
' cancel, then restarts NMEA and auto-receive. Mountpointliste_ermitteln repeats the internet part
' of that sequence against a separate list address and parses the reply. Both load Einstellungen
' first and take their parameters from it; both share the Modembezeichnung text.
Imports System.Windows.Forms
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Basis
Public Class GNSS_Alrinor_GS14
    Inherits GNSS_Alrinor_OWIBasis

#Region " Properties "

    ''' <summary>
    ''' VerbindungAufbauen branches on this value to pick the DPM code and to decide whether the
    ''' tilt commands are sent, so a derived class that returns a different type changes the command
    ''' sequence.
    ''' </summary>
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.ALRINOR_GS14
        End Get
    End Property

    ''' <summary>
    ''' Always True here, so the telephone profile is offered for this receiver.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Inserted as a field into the DPM, NET, DCT, CTL and DCF commands; a derived receiver with a
    ''' different modem overrides only this text.
    ''' </summary>
    Protected Overridable ReadOnly Property Modembezeichnung As String
        Get
            Return "Cinterion PHS8"
        End Get
    End Property

#End Region

#Region " Methoden "

    ''' <summary>
    ''' Connect wins when both flags are True. Nur_RTK skips every command guarded by it, but it
    ''' still walks all progress steps and still sends the common CTL,128,1. The final value of
    ''' Connect becomes _Echtzeitkorrekturen_verbunden.
    ''' </summary>
    Protected Overrides Sub VerbindungAufbauen(ByVal Connect As Boolean, ByVal Disconnect As Boolean, Optional ByVal Nur_RTK As Boolean = False)

        ' Pause in milliseconds after most commands before the next one is written.
        Const Wartezeit As Integer = 150

        ' Bit mask assembled with SetBit: bit 0 always, bits 2 and 4 depending on two INF query
        ' replies, and later reused for the tilt configuration.
        Dim SCFG As Integer

        Cursor_Waitcursor()
        ' Coordinate quality is reset before reconfiguring, so the value from before the
        ' connection change is not kept.
        _Koordinatenqualität_2D = 0
        Try
            ' This is the progress dialog's step total. For example, an internet connect is
            ' 3+6+7=16, a telephone connect is 3+6+10=19, and a disconnect is 4.
            Dim Schritte As Integer = 3

            If Connect Then
                Schritte += 6
                Einstellungen.Laden()
                ' Only Internet and Telefon add steps; any other Verbindungsart adds none and also
                ' gets no profile-specific commands further down.
                Select Case Einstellungen.Verbindungsart
                    Case RTK_Profil.mögliche_Profilarten.Internet
                        Schritte += 7
                    Case RTK_Profil.mögliche_Profilarten.Telefon
                        Schritte += 10
                End Select

                WarteDialogAnzeigen(ParentForm, Schritte, "verbinde NTRIP", "Bitte warten...",
                                    False, True)
            ElseIf Disconnect Then
                Schritte += 1
                WarteDialogAnzeigen(ParentForm, Schritte, "trenne NTRIP", "Bitte warten...", False, False)
            End If

            ' Automatic receiving stays off for the whole command sequence and is turned back on
            ' after Start_NMEA in the connect path, the disconnect path and the exception handler.
            AutoReceive(False)

            ' If the receiver does not confirm that NMEA stopped, the user is told, the antenna is
            ' disconnected, Connect is cleared and control jumps straight to the cleanup label.
            If Not Stop_NMEA() Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Connect = False
                GoTo Zuende
            End If

            WarteDialogPerformStep(1)
            ' Battery state is queried while NMEA output is stopped, before any connection
            ' commands.
            Akkuabfrage(False)

            WarteDialogPerformStep(1)

            ' This MSG query is sent only during a connection test or under istIXRITRALizenz.
            If _Verbindungstest_läuft OrElse istIXRITRALizenz() Then
                'Basisbefehl1
                Schreibe_mit_Rückgabe("$PLEIQ,MSG,0,201,0", Timeout)
            End If

            ' Holds the latest command reply; the telephone branch appends its earlier value to
            ' Rückmeldungsschritt2 before each new command.
            Dim Rückmeldung As String = String.Empty

            If Connect Then

                Dim NtripPasswort As String = String.Empty   'Einhängepunkt ermitteln
                Dim NtripBenutzername As String = String.Empty
                ' Both strings are filled by reference from the settings and are later placed into
                ' the RTK,1 command fields.
                Korrektursignal_String_aus_Einstellungen(NtripPasswort, NtripBenutzername)

                ' The matching Ende log calls are made only on the successful connect path, just
                ' before Start_NMEA.
                Log_Verbindung.Verbindung_Internet_Start()
                Log_Verbindung.Verbindung_RTK_Start()

                Dim Positionsprüfung As Boolean

                ' With a debugger attached, the position check is treated as passed. When
                ' Position_prüfen returns False, none of the configuration block runs and control
                ' falls through to the final progress step.
                If Debugger.IsAttached Then
                    Positionsprüfung = True
                Else
                    Positionsprüfung = Position_prüfen(Connect)
                End If

                If Positionsprüfung Then
                    WarteDialogPerformStep(1)

                    System.Threading.Thread.Sleep(Wartezeit)

                    If Not Nur_RTK Then
                        ' The elevation cutoff is taken unchanged from the settings.
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CUT," & Einstellungen.ElevationsMaske, Timeout)
                        System.Threading.Thread.Sleep(Wartezeit)
                    End If
                    WarteDialogPerformStep(1)

                    ' Each cancel check jumps to the cleanup label, which reports the cancel and
                    ' disconnects the antenna; commands already sent are not undone.
                    If WarteDialogAbgebrochen() Then GoTo Zuende

                    If Not Nur_RTK Then

                        SCFG = 0
                        SCFG = SetBit(SCFG, 0)
                        ' Each INF reply is split on commas. Only when it has exactly 7 fields and
                        ' field 6 begins with "1" is the matching bit set. Example:
                        ' "a,b,c,d,e,f,1*hh" has 7 fields and field 6 is "1*hh", so the bit is
                        ' set; a reply with any other field count leaves it clear.
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIQ,INF,0,200,0,19", Timeout)
                        Dim r() As String = Rückmeldung.Split(CChar(","))
                        If r.Length = 7 AndAlso r(6).StartsWith("1") Then
                            SCFG = SetBit(SCFG, 2)
                        End If
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIQ,INF,0,200,0,22", Timeout)
                        r = Rückmeldung.Split(CChar(","))
                        If r.Length = 7 AndAlso r(6).StartsWith("1") Then
                            SCFG = SetBit(SCFG, 4)
                        End If
                        ' Writes the assembled mask as CFG item 64.
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CFG,64," & SCFG, Timeout)
                        System.Threading.Thread.Sleep(Wartezeit)
                    End If
                    WarteDialogPerformStep(1)

                    If WarteDialogAbgebrochen() Then GoTo Zuende

                    If Not Nur_RTK Then

                        ' Zeroes the AHT values for indices 0, 2 and 3; index 0 is sent twice,
                        ' once as "0" and once as "0.00".
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,AHT,0,0,0", Timeout)
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,AHT,0,0.00,0", Timeout)
                        System.Threading.Thread.Sleep(Wartezeit)
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,AHT,2,0,0", Timeout)
                        System.Threading.Thread.Sleep(Wartezeit)
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,AHT,3,0,0", Timeout)
                        System.Threading.Thread.Sleep(Wartezeit)
                    End If
                    WarteDialogPerformStep(1)

                    If WarteDialogAbgebrochen() Then GoTo Zuende

                    ' This class reports ALRINOR_GS14, so this tilt branch runs only in a derived
                    ' class whose Antennentyp returns ALRINOR_GS18_mit_Schrägmessung.
                    If Antennentyp = mögliche_Antennentypen.ALRINOR_GS18_mit_Schrägmessung Then
                        ' Für IMU-Anwendungen Auto-RTK und Tilt aktivieren
                        SCFG = 0
                        SCFG = SetBit(SCFG, 2)
                        ' These two CFG writes use a fixed 1000 ms timeout instead of Timeout, and
                        ' each sets a single bit (2, then 17) with a trailing ",1".
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CFG," & SCFG & ",1", 1000)
                        SCFG = 0
                        SCFG = SetBit(SCFG, 17)
                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CFG," & SCFG & ",1", 1000)
                    End If

                    Select Case Einstellungen.Verbindungsart

                        Case RTK_Profil.mögliche_Profilarten.Internet
                            If Not Nur_RTK Then
                                ' The internet sequence runs RTK mode, modem DPM, NET,101 with PIN
                                ' and APN, NET,100 with APN login, RTK,1, PRT with the caster
                                ' address, and NET,102 with mount point and login. Every step is
                                ' separated by a pause and a cancel check.
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                ' DPM code 112 is used for GS12 and GS18, and 102 for every other
                                ' type, including this class.
                                Select Case Antennentyp
                                    Case mögliche_Antennentypen.ALRINOR_GS12,
                                         mögliche_Antennentypen.ALRINOR_GS18
                                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DPM,112," & Modembezeichnung & ",3", Timeout)
                                    Case Else
                                        Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & Modembezeichnung & ",3", Timeout)
                                End Select
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                ' The PIN and APN go straight from Einstellungen into the command
                                ' with no escaping, so a comma inside either value would shift the
                                ' receiver's field positions.
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,NET,101," & Modembezeichnung & ",1,0," _
                                                        & Einstellungen.PIN & ",," & Einstellungen.APN & ",0,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,1,0," _
                                                        & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort, Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                ' Uses the two strings filled earlier plus RefNetworkTyp(). The
                                ' following pauses add up to 150 + 15000 = 15150 ms, during which
                                ' the dialog does not advance and a cancel is not noticed.
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,1,1,100," & NtripPasswort & ",65535,,0,6," _
                                                        & NtripBenutzername & ",1,1," & RefNetworkTyp() & ",0,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                                System.Threading.Thread.Sleep(15000)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                ' The trailing 1 differs from the 0 sent by
                                ' Mountpointliste_ermitteln for the same PRT command.
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,PRT,100,2,0," & Einstellungen.NtripIpAdresse _
                                    & "," & Einstellungen.NtripPort & ",1", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            If Not Nur_RTK Then
                                ' Mount point and login come directly from Einstellungen here, not
                                ' from the strings filled by
                                ' Korrektursignal_String_aus_Einstellungen.
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,NET,102,100,2,0," _
                                        & Einstellungen.NtripMountPoint & "," & Einstellungen.NtripPasswort & "," _
                                        & Einstellungen.NtripBenutzername, Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                        Case RTK_Profil.mögliche_Profilarten.Telefon

                            ' Collects replies and unsolicited text for the telephone path; it is
                            ' only read by the "device initialized" wait loop.
                            Dim Rückmeldungsschritt2 As String = String.Empty

                            ' Every step appends the previous Rückmeldung plus whatever Lese
                            ' returns, so earlier replies are searched again by the wait loop.
                            If Not _Verbindungstest_läuft Then Rückmeldungsschritt2 &= Rückmeldung & Schreibe_mit_Rückgabe("$PLEIQ,MSG,0,201,0", Timeout)
                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DCT,3," & Modembezeichnung & ",20,,1,0,3,1,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,100", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,0,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CTL,1024," & Modembezeichnung & ",0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & Modembezeichnung & ",3", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DCF,1," & Modembezeichnung & ",20,10,0,8,1,2,23," _
                                    & Einstellungen.PIN & ",", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,DCT,3," & Modembezeichnung & ",20," _
                                    & Einstellungen.NtripBenutzername & ",1,0,3,1,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            Rückmeldungsschritt2 &= Rückmeldung & Lese()
                            If Not Nur_RTK Then
                                ' The network-type field is fixed at 1 here, whereas the internet
                                ' path uses RefNetworkTyp().
                                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,1,1,3," & NtripPasswort & ",65535,,0,6," _
                                    & NtripBenutzername & ",1,1,1,0,0", Timeout)
                                System.Threading.Thread.Sleep(Wartezeit)
                            End If
                            WarteDialogPerformStep(1)

                            If WarteDialogAbgebrochen() Then GoTo Zuende

                            ' Polls Lese every 500 ms for up to 60000 ms and searches the
                            ' accumulated text case-insensitively. Text collected before the loop
                            ' can already end the wait on the first pass, and running out of time
                            ' continues without an error.
                            Dim t As New Stopwatch
                            If Not Nur_RTK Then
                                t.Start()
                                Do While t.ElapsedMilliseconds < 60000
                                    Rückmeldungsschritt2 &= Lese()
                                    If Rückmeldungsschritt2.ToLower.Contains("device initialized") Then Exit Do
                                    System.Threading.Thread.Sleep(500)
                                    ' DoEvents keeps the dialog responsive, so a cancel can be
                                    ' detected inside the wait.
                                    System.Windows.Forms.Application.DoEvents()
                                    If WarteDialogAbgebrochen() Then GoTo Zuende
                                Loop
                                t.Stop()
                            End If
                            WarteDialogPerformStep(1)

                    End Select

                    ' CTL,128,1 is sent for both profiles and also when Nur_RTK is True; the
                    ' disconnect path sends CTL,128,0.
                    Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CTL,128,1", Timeout)
                    System.Threading.Thread.Sleep(Wartezeit)
                    WarteDialogPerformStep(1)

                    If WarteDialogAbgebrochen() Then GoTo Zuende

                    ' During a connection test, the MSG,0,0 query is sent only after an extra 5000
                    ' ms.
                    If _Verbindungstest_läuft Then System.Threading.Thread.Sleep(5000)
                    If _Verbindungstest_läuft OrElse istIXRITRALizenz() Then Rückmeldung = Schreibe_mit_Rückgabe("$PLEIQ,MSG,0,0", Timeout)

                    Log_Verbindung.Verbindung_RTK_Ende()
                    Log_Verbindung.Verbindung_Internet_Ende()

                    ' NMEA output is restarted before auto-receive is enabled, matching the order
                    ' in which they were stopped, reversed.
                    Start_NMEA()
                    WarteDialogPerformStep(1)

                    AutoReceive(True)
                End If

            ElseIf Disconnect Then

                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()
                ' Disconnecting sends only the CTL,128,0 command; the modem settings written
                ' during connect are left in place.
                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,CTL,128,0", Timeout)
                ' The step is skipped after a cancel, because the dialog may already be gone.
                If Not WarteDialogAbgebrochen() Then WarteDialogPerformStep(1)
                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()

                Start_NMEA()
                AutoReceive(True)
            End If
            If Not WarteDialogAbgebrochen() Then WarteDialogPerformStep(1)

        Catch ex As Exception
            ' Any exception clears Connect and shows the error. NMEA and auto-receive are then
            ' restarted, and a second failure there is ignored.
            Connect = False
            Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
            Try
                Start_NMEA()
                AutoReceive(True)
            Catch
            End Try
        End Try

' Reached both by the GoTo jumps and by normal flow. Only a cancelled dialog triggers the cancel
' message and Antenne_trennen here.
Zuende:
        If WarteDialogAbgebrochen() Then
            Connect = False
            Messagebox_mit_Standardbuttons_anzeigen("Verbindungsaufbau durch Benutzer abgebrochen.",
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1)
            Antenne_trennen()
        End If
        ' Runs on every path, so the dialog is closed and the cursor restored even after an error
        ' or cancel.
        WarteDialogSchließen()
        Cursor_Default()
        ' The flag is set from Connect. Connect was cleared on a missing receiver answer, an
        ' exception or a user cancel, and is always False for a disconnect.
        _Echtzeitkorrekturen_verbunden = Connect

    End Sub

    ''' <summary>
    ''' Makes sure the antenna is connected without active corrections, then sends the internet
    ''' modem setup with the list address from Einstellungen. It issues a NET query with a 60 s
    ''' timeout and returns every comma-separated field from index 4 onward. The antenna is
    ''' disconnected at the end when no exception occurs.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)

        ' A 300 ms pause, longer than the one used in VerbindungAufbauen.
        Const Wartezeit As Integer = 300

        Dim Rückmeldung As String

        Dim m As New List(Of String)

        Einstellungen.Laden()

        ' The 11 steps match the PerformStep calls only when the first reply is non-empty;
        ' otherwise the dialog closes early.
        WarteDialogAnzeigen(ParentForm, 11, Mountpointliste_ermitteln_Text_frmProgress,
                            "Bitte warten...", False, False)

        Try
            If Me.Antenne_verbunden Then
                ' An existing correction link is closed first, followed by about 2.5 s of pauses
                ' that still pump window messages.
                Me.Echtzeitkorrekturen_trennen()
                For t As Integer = 1 To 5
                    System.Threading.Thread.Sleep(500)
                    System.Windows.Forms.Application.DoEvents()
                Next
            Else
                Me.Antenne_verbinden(True)
            End If
            WarteDialogPerformStep(1)

            AutoReceive(False)
            WarteDialogPerformStep(1)

            ' An empty reply within 5000 ms is taken to mean no usable receiver. All setup is
            ' skipped, the antenna is disconnected and an empty list is returned.
            Rückmeldung = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", 5000)
            System.Threading.Thread.Sleep(Wartezeit)
            WarteDialogPerformStep(1)

            If Not Rückmeldung = String.Empty Then

                ' Always uses DPM code 102, regardless of Antennentyp.
                Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & Modembezeichnung & ",3", 5000)
                System.Threading.Thread.Sleep(Wartezeit)
                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("$PLEIS,NET,101," & Modembezeichnung & ",1,0," _
                                                        & Einstellungen.PIN & ",," & Einstellungen.APN & ",0,0", 5000)
                System.Threading.Thread.Sleep(Wartezeit)
                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,1,0," _
                                      & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort, 5000)
                System.Threading.Thread.Sleep(Wartezeit)
                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("$PLEIS,PRT,100,2,0," & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse _
                                        & "," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",0",
                                      5000)
                System.Threading.Thread.Sleep(Wartezeit)
                WarteDialogPerformStep(1)

                ' Fixed 5000 ms wait after PRT before NMEA output is stopped and the list is
                ' queried.
                System.Threading.Thread.Sleep(5000)

                Stop_NMEA()
                WarteDialogPerformStep(1)

                ' The list query may take up to 60000 ms.
                Rückmeldung = Schreibe_mit_Rückgabe("$PLEIQ,NET,0,200,103", 60000)
                WarteDialogPerformStep(1)

                ' Text from the "*" checksum marker onward is cut off, so it does not stick to the
                ' last mount point.
                If Rückmeldung.Contains("*") Then
                    Dim i As Integer = Rückmeldung.IndexOf("*")
                    Rückmeldung = Rückmeldung.Substring(0, i)
                End If

                ' Example: "A,B,C,D,X,Y*hh" becomes "A,B,C,D,X,Y", which splits into 6 fields, so
                ' X and Y are returned. Empty and duplicate fields are added as they are.
                Dim s() As String = Rückmeldung.Split(CChar(","))
                ' With 4 or fewer fields the list stays empty.
                If s.Length > 4 Then
                    For i As Integer = 4 To s.Length - 1
                        m.Add(s(i))
                    Next
                End If
                WarteDialogPerformStep(1)

            End If

            ' The antenna is disconnected at the end whether or not it was connected before the
            ' call.
            Me.Antenne_trennen()
            WarteDialogPerformStep(1)

        Catch ex As Exception
            ' Rethrows with the original stack; Finally still closes the dialog.
            Throw

        Finally
            WarteDialogSchließen()
        End Try

        ' The list is empty when the receiver gave no first reply or the query reply had too few
        ' fields.
        Return m

    End Function

#End Region

End Class
