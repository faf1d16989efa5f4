' Drives the GS15 receiver through its $PLEIS and $PLEIQ command sentences to start or stop an RTK
' correction stream and to fetch a caster's mountpoint list. The stream can run over a mobile
' Internet link or a phone dial-up link. Connecting pauses automatic receive and NMEA output, then
' sends the commands one at a time through Schreibe_mit_Rückgabe. Each command advances a wait
' dialog that the user can cancel, and afterwards NMEA and automatic receive are switched back on.
' The dialog has to be opened with a step total equal to the WarteDialogPerformStep calls that
' follow, and it is closed at the end of each routine. The connect outcome is stored in
' _Echtzeitkorrekturen_verbunden.
Imports System.Windows.Forms
Imports NorbeTia.Basis.Funktionen

''' <summary>
''' Alrinor receiver with GSM phone dial-up support and two batteries in the battery query.
''' </summary>
Public Class GNSS_Alrinor_GS15
    Inherits GNSS_Alrinor_OWIBasis

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.ALRINOR_GS15
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Akkuabfrage_2_Akkus_vorhanden As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Connect is tested before Disconnect, so when both are True only the connect path runs. With
    ''' both False no dialog opens: only the NMEA stop and the battery query run, and neither NMEA
    ''' nor automatic receive is switched back on. Nur_RTK skips the receiver configuration commands
    ''' but still performs every dialog step, so the progress total stays correct.
    ''' </summary>
    Protected Overrides Sub VerbindungAufbauen(Connect As Boolean, Disconnect As Boolean, Optional Nur_RTK As Boolean = False)
        Cursor_Waitcursor()
        ' Cleared before any command is sent, so an earlier 2D quality value is gone whatever the
        ' outcome of this call.
        Me._Koordinatenqualität_2D = 0.0
        Try
            ' The step count must match the dialog. It is 3 base steps, plus 6 for connecting,
            ' plus 7 for Internet or 10 for phone. An Internet connect gives 3+6+7 = 16, and a
            ' disconnect gives 4.
            Dim Schrittanzahl As Integer = 3
            Dim Antwort As String
            If Connect Then
                Schrittanzahl = Schrittanzahl + 6
                ' A Verbindungsart that is neither Internet nor Telefon leaves the count at 9.
                ' Neither branch below runs then, and the 9 steps outside them still match that
                ' total.
                Select Case Einstellungen.Verbindungsart
                    Case RTK_Profil.mögliche_Profilarten.Internet
                        Schrittanzahl = Schrittanzahl + 7
                    Case RTK_Profil.mögliche_Profilarten.Telefon
                        Schrittanzahl = Schrittanzahl + 10
                End Select
                WarteDialogAnzeigen(ParentForm, Schrittanzahl, "verbinde NTRIP", "Bitte warten...", False, True)
            ElseIf Disconnect Then
                Schrittanzahl = Schrittanzahl + 1
                WarteDialogAnzeigen(ParentForm, Schrittanzahl, "trenne NTRIP", "Bitte warten...", False, False)
            End If

            Me.AutoReceive(False) 'Antenne sendet bereits NMEA-Daten, hier wird automatisches Senden ausgeschaltet
            ' With no reply the routine leaves the Try at once. Connect is then False, so
            ' _Echtzeitkorrekturen_verbunden ends False, and the dialog and cursor are still reset
            ' after the Try.
            If Stop_NMEA() = False Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Rückmeldung von der Antenne erhalten - bitte Verbindung prüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button3)
                Antenne_trennen(True)
                Connect = False
                Exit Try
            End If
            WarteDialogPerformStep(1)

            ' Runs on both connect and disconnect, after NMEA output has been stopped.
            Akkuabfrage(False)
            WarteDialogPerformStep(1)

            Antwort = String.Empty

            If Connect Then

                'Verbindungsaufbau mit RTK-Korrekturdaten

                Einstellungen.Laden()

                Dim CasterIp As String = ""
                Dim CasterPort As String = ""
                Korrektursignal_String_aus_Einstellungen(CasterIp, CasterPort)

                Log_Verbindung.Verbindung_Internet_Start()
                Log_Verbindung.Verbindung_RTK_Start()

                ' This name is inserted into the DPM, NET, DCT, CTL and DCF sentences of both
                ' branches.
                Dim ModemBezeichnung As String = Modembezeichnung_ermitteln("Telit GSM(SLG1)")
                WarteDialogPerformStep(1)

                ' Each configuration command below is guarded by Nur_RTK, but its dialog step is
                ' performed anyway.
                If Nur_RTK = False Then
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,CUT," & Einstellungen.ElevationsMaske, Timeout)
                End If
                WarteDialogPerformStep(1)
                ' Each cancel check jumps past the rest of the Try to the check after it. That
                ' check clears Connect and disconnects the antenna.
                If WarteDialogAbgebrochen() Then Exit Try

                If Nur_RTK = False Then
                    ' Example: bit 0 alone gives 1. Adding bit 2 gives 5, and adding bit 4 as well
                    ' gives 21, so the receiver is then sent "$PLEIS,CFG,64,21".
                    Dim Antennenvariante As Integer = 0
                    Antennenvariante = SetBit(Antennenvariante, 0)  'Bit 0:GPS,...      (ret val = 0=enabled, 1=disabled).
                    Antwort = Schreibe_mit_Rückgabe("$PLEIQ,INF,0,200,0,19", Timeout) 'SV Tracking L2 L5
                    Dim Antwortsplit() As String = Antwort.Split(","c)
                    ' The reply must split into exactly seven comma fields. An empty reply splits
                    ' into one field, so the bit stays clear.
                    If Antwortsplit.Length = 7 Then
                        If Antwortsplit(6).StartsWith("1") Then Antennenvariante = SetBit(Antennenvariante, 2) 'Bit 2:GLONASS,... (ret val = 0=enabled, 1=disabled).
                    End If
                    Antwort = Schreibe_mit_Rückgabe("$PLEIQ,INF,0,200,0,22", Timeout) 'SV Tracking L5
                    Antwortsplit = Antwort.Split(","c)
                    If Antwortsplit.Length = 7 Then
                        If Antwortsplit(6).StartsWith("1") Then Antennenvariante = SetBit(Antennenvariante, 4) 'Bit 4:Galileo,...  (ret val = 0=enabled, 1=disabled).
                    End If
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,CFG,64," & Antennenvariante, Timeout)
                    Threading.Thread.Sleep(200)
                End If
                WarteDialogPerformStep(1)
                If WarteDialogAbgebrochen() Then Exit Try

                If Nur_RTK = False Then
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,AHT,2,0,0", Timeout) 'Adjusted Height Table Management
                    Antwort = Schreibe_mit_Rückgabe("$PLEIS,AHT,0,0,0", Timeout) 'Adjusted Height Table Management
                End If
                WarteDialogPerformStep(1)
                If WarteDialogAbgebrochen() Then Exit Try

                Select Case Einstellungen.Verbindungsart
                    ' Seven commands, each followed by one dialog step, match the 7 added to the
                    ' step count for Internet.
                    Case RTK_Profil.mögliche_Profilarten.Internet

                        ' Replies are stored in Antwort but not inspected, so the sequence
                        ' continues whatever the receiver answers.
                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & ModemBezeichnung & ",3", Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,NET,101," & ModemBezeichnung & ",1,0," & Einstellungen.PIN & ",," & Einstellungen.APN & ",0,0", Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,1,0," & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort, Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        ' Unlike the phone branch, which sends a fixed 1 in this position, the
                        ' reference network type here comes from RefNetworkTyp().
                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,RTK,1,1,100," & CasterIp & ",65535,,0,6," & CasterPort & ",1,1," & RefNetworkTyp() & ",0,0", Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        ' Takes the caster address from NtripIpAdresse and NtripPort.
                        ' Mountpointliste_ermitteln uses its own pair of settings instead.
                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,PRT,100,2,0," & Einstellungen.NtripIpAdresse & "," & Einstellungen.NtripPort & ",0", Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        ' The field order is mountpoint, password, user name. Keep that order when
                        ' changing the sentence.
                        If Nur_RTK = False Then Antwort = Schreibe_mit_Rückgabe("$PLEIS,NET,102,100,2,0," & Einstellungen.NtripMountPoint & "," & Einstellungen.NtripPasswort & "," & Einstellungen.NtripBenutzername, Timeout)
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                    Case RTK_Profil.mögliche_Profilarten.Telefon

                        ' The pause follows each of nine commands, adding about 1.35 s in total.
                        Dim Waitingtime As Integer = 150 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist

                        ' Collects earlier replies and any text read with Lese. The wait loop
                        ' below searches this text for "device initialized".
                        Dim Unterdialogtext As String = String.Empty
                        ' Skipped while a connection test runs. At this point Antwort still holds
                        ' the last reply from the setup commands above, or is empty with Nur_RTK.
                        If _Verbindungstest_läuft = False Then Unterdialogtext = Unterdialogtext & Antwort & Schreibe_mit_Rückgabe("$PLEIQ,MSG,0,201,0", Timeout)
                        Unterdialogtext = Unterdialogtext & Antwort & Lese()

                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,DCT,3," & ModemBezeichnung & ",20,,1,0,3,1,0", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,100", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,0,0", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,CTL,1024," & ModemBezeichnung & ",0", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & ModemBezeichnung & ",3", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,DCF,1," & ModemBezeichnung & ",20,10,0,8,1,2,23," & Einstellungen.PIN & ",", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,DCT,3," & ModemBezeichnung & ",20," & Einstellungen.NtripBenutzername & ",1,0,3,1,0", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        Unterdialogtext = Unterdialogtext & Antwort & Lese()
                        If Nur_RTK = False Then
                            ' Uses 3 where the Internet sentence uses 100, and a fixed 1 in place
                            ' of RefNetworkTyp().
                            Antwort = Schreibe_mit_Rückgabe("$PLEIS,RTK,1,1,3," & CasterIp & ",65535,,0,6," & CasterPort & ",1,1,1,0,0", Timeout)
                            Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
                        End If
                        WarteDialogPerformStep(1)
                        If WarteDialogAbgebrochen() Then Exit Try

                        If Nur_RTK = False Then
                            ' Inside this block the name Timeout refers to this stopwatch, not to
                            ' the Timeout value passed to Schreibe_mit_Rückgabe elsewhere.
                            Dim Timeout As New Stopwatch
                            Timeout.Start()
                            ' Polls about 120 times, every 500 ms for up to 60 s. If the text
                            ' never appears, the loop ends without an error and the connect
                            ' continues. DoEvents keeps the dialog responsive so a cancel is seen.
                            Do While Timeout.ElapsedMilliseconds < 60000
                                Unterdialogtext = Unterdialogtext & Lese()
                                If Unterdialogtext.ToLower.Contains("device initialized") Then Exit Do
                                Threading.Thread.Sleep(500)
                                Application.DoEvents()
                                If WarteDialogAbgebrochen() Then Exit Try
                            Loop
                            Timeout.Stop()
                        End If
                        ' Counted even when Nur_RTK skips the wait, keeping the phone total at 10.
                        WarteDialogPerformStep(1)

                End Select

                ' Sent even with Nur_RTK. The disconnect path sends the same sentence with a final
                ' 0.
                Antwort = Schreibe_mit_Rückgabe("$PLEIS,CTL,128,1", Timeout)
                WarteDialogPerformStep(1)
                If WarteDialogAbgebrochen() Then Exit Try

                ' Only during a connection test: waits 5 s, then sends a MSG query whose reply is
                ' not used further here.
                If _Verbindungstest_läuft Then
                    Threading.Thread.Sleep(5000)
                    Antwort = Schreibe_mit_Rückgabe("$PLEIQ,MSG,0,0", Timeout)
                End If

                Log_Verbindung.Verbindung_RTK_Ende()
                Log_Verbindung.Verbindung_Internet_Ende()

                ' Restarts in the reverse order of the start of the routine: NMEA first, then
                ' automatic receive.
                Start_NMEA()
                WarteDialogPerformStep(1)

                Me.AutoReceive(True) 'Antenne automatisches senden wieder einschalten

            ElseIf Disconnect Then

                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()

                Antwort = Schreibe_mit_Rückgabe("$PLEIS,CTL,128,0", Timeout)
                ' No step is added once the user has cancelled.
                If WarteDialogAbgebrochen() = False Then WarteDialogPerformStep(1)

                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()

                Start_NMEA()
                Me.AutoReceive(True) 'Antenne automatisches senden wieder einschalten

            End If

            ' The last of the 3 base steps; the other two follow the NMEA stop and the battery
            ' query.
            If WarteDialogAbgebrochen() = False Then WarteDialogPerformStep(1)

        Catch ex As Exception
            ' Any exception counts as a failed connect.
            Connect = False
            Call Fehlerdialog(ex, "Fehler bei Antennenverbindung!")
            ' Errors from the restart are swallowed, so that closing the dialog and resetting the
            ' cursor below still run.
            Try
                Start_NMEA()
                Me.AutoReceive(True) 'Antenne automatisches senden wieder einschalten
            Catch
            End Try
        End Try

        ' Checked outside the Try, so it also catches a cancel during the disconnect path or
        ' inside the wait loop.
        If WarteDialogAbgebrochen() Then
            Connect = False
            Call Messagebox_mit_Standardbuttons_anzeigen("Verbindungsaufbau durch Benutzer abgebrochen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            Antenne_trennen(False)
        End If
        WarteDialogSchließen()
        Cursor_Default()
        ' Connect is cleared on no reply, on cancel or on an exception caught above.
        Me._Echtzeitkorrekturen_verbunden = Connect
    End Sub

    ''' <summary>
    ''' Returns the mountpoint names the receiver reports for the caster in the mountpoint-list
    ''' settings. The antenna is disconnected at the end, even if it was connected before the call.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Dim ListeMountPoints As New List(Of String)
        Einstellungen.Laden()
        ' The 11 steps match the WarteDialogPerformStep calls below.
        WarteDialogAnzeigen(ParentForm, 11, Mountpointliste_ermitteln_Text_frmProgress, "Bitte warten...", False, False)
        ' A connected antenna first drops its corrections, then waits about 2.5 s while still
        ' pumping window messages. Otherwise the antenna is connected first.
        If Antenne_verbunden Then
            Echtzeitkorrekturen_trennen()
            For i As Integer = 1 To 5
                Threading.Thread.Sleep(500)
                Application.DoEvents()
            Next
        Else
            Antenne_verbinden(True)
        End If
        WarteDialogPerformStep(1)
        AutoReceive(False)
        WarteDialogPerformStep(1)
        Dim ModemBezeichnung As String = Modembezeichnung_ermitteln("Telit GSM(SLG1)")
        Dim Waitingtime As Integer = 300 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        ' These are the same setup sentences as the Internet branch of VerbindungAufbauen, but
        ' with 300 ms pauses and the mountpoint-list caster address.
        Schreibe_mit_Rückgabe("$PLEIS,RTK,2,0,3", Timeout)
        Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        WarteDialogPerformStep(1)
        Schreibe_mit_Rückgabe("$PLEIS,DPM,102," & ModemBezeichnung & ",3", Timeout)
        Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        WarteDialogPerformStep(1)
        Schreibe_mit_Rückgabe("$PLEIS,NET,101," & ModemBezeichnung & ",1,0," & Einstellungen.PIN & ",," & Einstellungen.APN & ",0,0", Timeout)
        Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        WarteDialogPerformStep(1)
        Schreibe_mit_Rückgabe("$PLEIS,NET,100,3,1,0," & Einstellungen.APN_Benutzername & "," & Einstellungen.APN_Kennwort, Timeout)
        Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        WarteDialogPerformStep(1)
        Schreibe_mit_Rückgabe("$PLEIS,PRT,100,2,0," & Einstellungen.Mountpointliste_ermitteln_NtripIpAdresse & "," & Einstellungen.Mountpointliste_ermitteln_NtripPort & ",0", Timeout)
        Threading.Thread.Sleep(Waitingtime) 'Verzögerung damit Verbindungsaufbau zum Mountpoint möglich ist
        WarteDialogPerformStep(1)
        Stop_NMEA()
        WarteDialogPerformStep(1)
        Dim Antwort As String
        Antwort = Schreibe_mit_Rückgabe("$PLEIQ,NET,0,200,103", Timeout) 'Mountpoint list
        WarteDialogPerformStep(1)
        ' Everything from the first "*", the start of the NMEA checksum, is cut off, so the last
        ' name does not carry it.
        If Antwort.Contains("*") Then
            Dim Pos As Integer = Antwort.IndexOf("*")
            Antwort = Antwort.Substring(0, Pos)
        End If
        Dim AntwortArray() As String = Antwort.Split(","c)
        ' Fields from index 4 on are names. A reply with six fields gives two entries; with four
        ' or fewer fields the list stays empty.
        If AntwortArray.Length > 4 Then
            For i As Integer = 4 To AntwortArray.Length - 1
                ListeMountPoints.Add(AntwortArray(i))
            Next
        End If
        WarteDialogPerformStep(1)
        Antenne_trennen(False)
        WarteDialogPerformStep(1)
        WarteDialogSchließen()
        Return ListeMountPoints
    End Function

End Class
