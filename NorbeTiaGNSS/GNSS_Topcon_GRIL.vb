' Drives a GNSS receiver over its port with text commands such as "%%set,..." and forwards NTRIP
' corrections from ControllerNTRIP to it. Antenne_verbinden opens the port and calls
' VerbindungAufbauen, which stops NMEA output, reads the battery level, waits for a first
' position, configures the receiver, restarts NMEA and the background read thread, and subscribes
' Sende_aktuelle_Korrekturdaten to CorrectionsUpdate. The read thread splits incoming text into
' sentences in _NmeaLines, which the stop path also clears, both under SyncLock.
' VerbindungAufbauen stops the read thread before its command exchange and starts it again only at
' the end.
Imports System.Threading
Imports System.Windows.Forms
Imports NorbeTia.Basis.Funktionen

Public Class GNSS_Topcon_GRIL
    Inherits GNSS_Antenne_Basis

    ''' <summary>
    ''' Time each command waits for its reply, handed through Schreibe_mit_Rückgabe to
    ''' Lese_mit_Timeout.
    ''' </summary>
    Private Const _Timeout As Integer = 2500 '[ms]

    Private Const MilliSecondsWait As Integer = 50

    ''' <summary>
    ''' Set from Connect at the end of VerbindungAufbauen, so it is False after a disconnect, an
    ''' exception or a cancel.
    ''' </summary>
    Private _Echtzeitkorrekturen_verbunden As Boolean = False


    ''' <summary>
    ''' Shared with the read thread, which tests it on each pass. Setting it to False ends
    ''' AutoReceive2 at its next loop test.
    ''' </summary>
    Private LeseNmea As Boolean = False
    ''' <summary>
    ''' The read loop runs only while its own thread is the one stored here, so storing a new thread
    ''' makes an older one leave its loop.
    ''' </summary>
    Private _LeseThread As Thread

    ''' <summary>
    ''' True only while Verbindungstest runs.
    ''' </summary>
    <CLSCompliant(False)>
    Protected _Verbindungstest_läuft As Boolean = False

    ''' <summary>
    ''' Stays Date.MinValue until a numeric battery reply has been read.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As Date = Date.MinValue
    ''' <summary>
    ''' Charge as a fraction, e.g. 0.85. It is -1 until a reply is read.
    ''' </summary>
    Private _BatteryStatus1 As Single = -1

    ''' <summary>
    ''' A full disconnect first stops NTRIP and NMEA reading through Echtzeitkorrekturen_trennen,
    ''' which still sends commands over the port, and only then closes the port.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        If nur_Geräteverbindung_trennen = False Then
            Echtzeitkorrekturen_trennen()
        End If
        Schnittstelle_schließen()
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Grundkonfiguration_durch_NorbeTia As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Grundkonfiguration_durch_NorbeTia_Abfragetext As String
        Get
            Dim Txt As String = "Möchten Sie die GNSS-Antenne nun automatisch zur Verwendung mit NorbeTia konfigurieren lassen?" & Environment.NewLine
            Txt &= Environment.NewLine
            Txt &= "(nur notwendig bei der ersten Verwendung oder bei Problemen mit der Antenne)"
            Return Txt
        End Get
    End Property

    ''' <summary>
    ''' Sends three commands with a 1 s pause after each. The wait dialog is sized for exactly the
    ''' three PerformStep calls. The replies are read but not checked.
    ''' </summary>
    Public Overrides Sub Antenne_konfigurieren()
        Cursor_Waitcursor()
        WarteDialogAnzeigen(ParentForm, 3, "konfiguriere Antenne", "Bitte warten...", False, False)
        Schreibe_mit_Rückgabe("%%set,cur/term/imode,cmd", _Timeout)
        WarteDialogPerformStep(1)
        Threading.Thread.Sleep(1000)

        StopNMEA()
        WarteDialogPerformStep(1)
        Threading.Thread.Sleep(1000)

        Schreibe_mit_Rückgabe("%%init,/setup/", _Timeout)
        WarteDialogPerformStep(1)
        Threading.Thread.Sleep(1000)


        WarteDialogSchließen()
        Cursor_Default()
    End Sub

    ''' <summary>
    ''' With nur_Geräteverbindung_initialisieren only the port is opened. The result comes from the
    ''' base property Antenne_verbunden, not from ergebnis.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Log_Verbindung.Verbindung_Start()
        Cursor_Waitcursor()
        Dim ergebnis As Boolean = Schnittstelle_öffnen()
        If ergebnis = True Then
            Log_Verbindung.Log("Antennenverbindung OK", False)
        Else
            Log_Verbindung.Log("Antenne konnte nicht verbunden werden!", True)

        End If
        Log_Verbindung.Verbindung_Ende()
        If ergebnis = True Then
            Threading.Thread.Sleep(250)
            If nur_Geräteverbindung_initialisieren = False Then
                ' Connect and Disconnect are both True, so any running NTRIP session is stopped
                ' before a new one is started.
                VerbindungAufbauen(True, True)
            End If
        End If
        Cursor_Default()
        Return Antenne_verbunden
    End Function

    Public Overrides ReadOnly Property Antennentyp As mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.nicht_definiert
        End Get
    End Property

    ''' <summary>
    ''' Only the disconnect path of VerbindungAufbauen runs. The extra AutoReceive(False) and
    ''' clearing discard sentences that were still buffered.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        VerbindungAufbauen(False, True)
        AutoReceive(False)

        SyncLock _NmeaLines
            _NmeaLines.Clear()
            _NmeaLines.TrimExcess()
        End SyncLock
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        ' Connect without Disconnect, so StartNTRIP runs without a preceding StopNTRIP.
        VerbindungAufbauen(True, False)
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Echtzeitkorrekturen_verbunden
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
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


    Private Sub StopNMEA()
        Schreibe_mit_Rückgabe("%%dm,/cur/term", _Timeout)
    End Sub
    ''' <summary>
    ''' Enables the four sentence types that the KANN_ properties above report.
    ''' </summary>
    Private Sub StartNMEA()
        Schreibe_mit_Rückgabe("%%em,,nmea/{GGA,GSV,GST,GSA}:1", _Timeout)
    End Sub

    ''' <summary>
    ''' Runs on each CorrectionsUpdate event. It wraps the latest correction bytes in a header, a
    ''' checksum and a closing dot, and writes them to the receiver.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        Try

            Dim l As New List(Of Byte)

            ' Example: 100 correction bytes give 103, formatted "067", so the header is ">>067c".
            ' The added 3 equals the two checksum digits and the dot appended below.
            Dim AnfangFeld As String = ">>" & (ControllerNTRIP.MostRecentCorrections.Length + 3).ToString("X3") & "c" 'nur bei Topcon!
            l.AddRange(System.Text.Encoding.UTF8.GetBytes(AnfangFeld))

            l.AddRange(ControllerNTRIP.MostRecentCorrections)
            ' The checksum covers the header and the correction bytes. The byte overload always
            ' gives two digits, which keeps the length field correct.
            Dim EndFeld As String = Checksum8Bit(l.ToArray)
            l.AddRange(System.Text.Encoding.UTF8.GetBytes(EndFeld & "."))

            Schreibe(l.ToArray, False)
        Catch ex As Exception
            ' Any failure drops this one frame without a message. The next event sends a new one.
            If Debugger.IsAttached Then Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Example: "RE 85" gives "85". A reply that does not start with "RE" or has no space gives an
    ''' empty string.
    ''' </summary>
    Private Function getValue(Eingabe As String) As String
        If Eingabe.StartsWith("RE") AndAlso Eingabe.Contains(" ") Then
            Eingabe = Eingabe.Substring(Eingabe.IndexOf(" ")).Trim
            Return Eingabe
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Progress steps: connect and disconnect together give 3 + 12 + 1 = 16, connect alone 15, and
    ''' disconnect alone 4. Each count matches the PerformStep calls on that path.
    ''' </summary>
    Private Sub VerbindungAufbauen(ByVal Connect As Boolean, ByVal Disconnect As Boolean)
        Cursor_Waitcursor()
        _Signalstärke = -1
        Try
            Dim InitString As String = String.Empty

            Dim AnzahlProgressSchritte As Integer = 3
            If Connect Then AnzahlProgressSchritte += 12
            If Disconnect Then AnzahlProgressSchritte += 1

            If Connect Then
                Einstellungen.Laden()

                Log_Verbindung.Verbindung_Internet_Start()
                Log_Verbindung.Verbindung_RTK_Start()

                WarteDialogAnzeigen(ParentForm, AnzahlProgressSchritte, "verbinde NTRIP", "Bitte warten...", False, True)
            ElseIf Disconnect Then
                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()

                WarteDialogAnzeigen(ParentForm, AnzahlProgressSchritte, "trenne NTRIP", "Bitte warten...", False, False)
            End If

            WarteDialogPerformStep(1)

            ' Stops the read thread, so it no longer takes incoming data while the command replies
            ' below are read.
            AutoReceive(False)

            WarteDialogPerformStep(1)

            Schreibe_mit_Rückgabe("%%set,cur/term/imode,cmd", _Timeout)
            Schreibe_mit_Rückgabe("%%set,/par/pos/mode/cur,sp", _Timeout)

            ' Removed here and added again only at the end of a connect, so repeated connects
            ' never subscribe the handler twice.
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

            StopNMEA()

            'Batterieabfrage
            If Unterstützt_Akkuabfrage Then
                ' The value is converted with the invariant culture. A
                ' reply value of "85" gives 0.85.
                Dim Antwort As String = Schreibe_mit_Rückgabe("print,/par/pwr/charge/level", _Timeout)
                ' A non-numeric or missing value leaves the previous battery reading and time
                ' unchanged.
                If Antwort.StartsWith("RE") Then
                    Dim Status = getValue(Antwort)
                    If IsNumeric(Status) Then
                        _BatteryStatus_Prüfuhrzeit = Now
                        _BatteryStatus1 = Convert.ToSingle(Status, System.Globalization.CultureInfo.InvariantCulture) / 100
                    End If
                End If
            End If


            If Disconnect Then
                Log_Verbindung.Verbindung_RTK_trennen_Start()
                Log_Verbindung.Verbindung_Internet_trennen_Start()


                Log_Verbindung.Log("deinitialisiere alle Verbindungen...", False)
                ControllerNTRIP.StopNTRIP()
                WarteDialogPerformStep(1)
            End If
            ' Reads whatever input is pending and discards it.
            Lese()

            If Connect Then
                ' Position_prüfen can set Connect to False through ByRef. Then the configuration
                ' block below is skipped, AutoReceive(False) runs instead, and the final flag is
                ' False.
                Position_prüfen(Connect)
                WarteDialogPerformStep(1)
            End If


            If Connect Then
                Schreibe_mit_Rückgabe("print,/par/rcv/ver/main", _Timeout)

                Schreibe_mit_Rückgabe("%%set,/par/rover/base/ant/cur,got", _Timeout)

                WarteDialogPerformStep(1)
                ' The elevation mask from the settings is appended to the command as text.
                Schreibe_mit_Rückgabe("%%set,/par/lock/elm," & Einstellungen_ReadOnly.ElevationsMaske, _Timeout)
                WarteDialogPerformStep(1)

                'Hier sollten GPS sowie GLONASS erlaubt sein
                Schreibe_mit_Rückgabe("%%set,/par/pos/sys,{on,on}", _Timeout)

                'Deaktivieren von BeiDou
                Schreibe_mit_Rückgabe("%%set,/par/pos/navsys/beidou,off", _Timeout)

                'Deaktivieren von SBAS
                Schreibe_mit_Rückgabe("%%set,/par/pos/navsys/sbas,off", _Timeout)

                'Deaktivieren von QZSS
                Schreibe_mit_Rückgabe("%%set,/par/pos/navsys/qzss,off", _Timeout)


                'Deaktivieren von Galileo
                Schreibe_mit_Rückgabe("%%set,/par/pos/navsys/galileo,off", _Timeout)

                WarteDialogPerformStep(1)

                'Aktivieren von Glonass Daten Verwendung für Höhenachse
                Schreibe_mit_Rückgabe("%%set,lock/glo/fcn,y", _Timeout)

                'Verwende Glonass zur Positionierung
                Schreibe_mit_Rückgabe("%%set,pos/glo/fcn,on", _Timeout)
                Schreibe_mit_Rückgabe("%%set,pos/glo/sat,on", _Timeout)

                'aktivieren von satelliten Verbindungen für y Achse
                Schreibe_mit_Rückgabe("%%set,lock/gps/sat,y", _Timeout)

                Schreibe_mit_Rückgabe("%%set,pos/gps/sat,on", _Timeout)

                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("%%set,/par/pos/pd/port,any", _Timeout)
                Schreibe_mit_Rückgabe("%%set,pos/dion/mode,off", _Timeout)
                Schreibe_mit_Rückgabe("%%set,pos/mode/cur,pd", _Timeout)

                Schreibe_mit_Rückgabe("%%set,/par/rover/base/pos/cur,got", _Timeout)

                WarteDialogPerformStep(1)
                Schreibe_mit_Rückgabe("%%set,/par/pos/pd/mode,extrap", _Timeout)
                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("%%set,/par/pos/pd/textr,10", _Timeout)

                Schreibe_mit_Rückgabe("%%set,/par/pos/pd/vrs,off", _Timeout)

                WarteDialogPerformStep(1)

                ' With a reference antenna ID set, the receiver is given that fixed ID. Otherwise
                ' the mode "got" is set.
                If ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.DORTATOR_GRIL_Referenzantenne) <> String.Empty Then
                    Schreibe_mit_Rückgabe("%%set,rover/base/rcv/fix/id," & ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.DORTATOR_GRIL_Referenzantenne), _Timeout)
                    Schreibe_mit_Rückgabe("%%set,rover/base/rcv/cur,fix", _Timeout)
                Else
                    Schreibe_mit_Rückgabe("%%set,rover/base/rcv/cur,got", _Timeout)
                End If

                Schreibe_mit_Rückgabe("%%set,/par/rover/mode/cmr,off", _Timeout)

                'rohdaten nicht senden
                Schreibe_mit_Rückgabe("%%set,/par/rtcm/rover/reset,y", _Timeout)

                'satelliten nicht verwenden
                Schreibe_mit_Rückgabe("%%set,/par/pos/pd/inuse,-1", _Timeout)

                WarteDialogPerformStep(1)

                Schreibe_mit_Rückgabe("%%set,cur/term/jps/0,{nscmd,37,n,""""}", _Timeout)

                Schreibe_mit_Rückgabe("%%set,cur/term/jps/1,{rtcm3,-1,y,/dev/ntrip/a}", _Timeout)
                Schreibe_mit_Rückgabe("%%set,dev/ntrip/a/imode,rtcm3", _Timeout)

                Schreibe_mit_Rückgabe("%%set,cur/term/jps/2,{none,-1,y,""""}", _Timeout)

                Schreibe_mit_Rückgabe("%%set,cur/term/imode,jps", _Timeout)

                WarteDialogPerformStep(1)

                StartNMEA()
                WarteDialogPerformStep(1)

                AutoReceive(True)

                WarteDialogPerformStep(1)

                'Autoreceive ist ein Schreibvorgang, der die Terminalmeldungen der Antenne triggert, deshalb darf dieser Vorgang nicht an einem Thread ausgelagert werden! (der gewählten Methode)

                ControllerNTRIP.StartNTRIP()
                ' Subscribed only after StartNTRIP, and paired with the RemoveHandler near the top
                ' of this method.
                AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            Else
                AutoReceive(False)
            End If
            WarteDialogPerformStep(1)

            If Connect Then
                Log_Verbindung.Verbindung_Internet_Ende()
                Log_Verbindung.Verbindung_RTK_Ende()
            ElseIf Disconnect Then
                Log_Verbindung.Verbindung_RTK_trennen_Ende()
                Log_Verbindung.Verbindung_Internet_trennen_Ende()
            End If

        Catch ex As Exception
            ' Clearing Connect makes the final flag False after any exception.
            Connect = False
            Fehlerdialog(ex, "Fehler bei Antennenverbindung!")


        End Try
        ' The cancel check runs after the Try block, so it also catches a cancel made during any
        ' step. Antenne_trennen then runs VerbindungAufbauen again in disconnect mode.
        If WarteDialogAbgebrochen() Then
            Messagebox_mit_Standardbuttons_anzeigen("Verbindungsaufbau durch Benutzer abgebrochen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            Connect = False
            Antenne_trennen()
        End If
        WarteDialogSchließen()
        Cursor_Default()
        ' False after an exception or a cancel. Reflects Connect as possibly changed by Position_prüfen.
        _Echtzeitkorrekturen_verbunden = Connect
    End Sub

    ''' <summary>
    ''' Polls GGA until the latitude is neither empty nor "0". Without a position, the next poll
    ''' follows after a 1 s pause, and each poll waits up to _Timeout for its reply.
    ''' </summary>
    Protected Function Position_prüfen(ByRef Connect As Boolean) As Boolean
        Dim AktuellePositionVorhanden As Boolean = False
        Dim sw As New Stopwatch
        sw.Start()
        While AktuellePositionVorhanden = False
            ' A cancel closes only the device connection and leaves the loop with False.
            If WarteDialogAbgebrochen() Then Connect = False : Antenne_trennen(True) : Exit While

            Dim Antwort = Schreibe_mit_Rückgabe("out,,nmea/GGA", _Timeout)
            If Antwort.Trim <> String.Empty Then
                Dim DatensatzRTK As GNSS_Datensatz = New GNSS_Datensatz(Antwort, True)
                ' The position counts as present once the GGA latitude is neither empty nor "0".
                If Not String.IsNullOrEmpty(DatensatzRTK.Daten_GGA.Breite) AndAlso DatensatzRTK.Daten_GGA.Breite <> "0" Then
                    AktuellePositionVorhanden = True
                End If
            End If

            If AktuellePositionVorhanden = False Then

                ' Example: after about 31 polls without a position, more than 30 s have passed and
                ' the user is asked. The answer 1 leaves the loop. Any other answer restarts the
                ' 30 s count.
                If sw.ElapsedMilliseconds > 30000 Then
                    If Messagebox_mit_Auswahlliste_anzeigen("Die Antenne hat noch keine aktuelle Position ermittelt!" & Environment.NewLine & "Dies ist jedoch erforderlich, damit die NTRIP-Verbindung aufgebaut werden kann." & Environment.NewLine & Environment.NewLine & "Möchten Sie nun weiter warten oder den Vorgang abbrechen?", 1, {"Warten", "Abbrechen"}, 1) = 1 Then
                        Connect = False
                        Antenne_trennen(True)
                        Exit While
                    Else
                        sw.Stop()
                        sw.Reset()
                        sw.Start()
                    End If
                End If
                Threading.Thread.Sleep(1000)
                ' Keeps the UI responsive during the 1 s wait loop, which runs on the calling
                ' thread.
                Application.DoEvents()
            End If
        End While
        Return AktuellePositionVorhanden
    End Function

    ''' <summary>
    ''' Passing True drains pending input and starts a new background reader. Passing False waits
    ''' 100 ms so the running reader can see the cleared flag, then empties _NmeaLines. Exceptions
    ''' are swallowed.
    ''' </summary>
    Private Sub AutoReceive(ByVal NMEA As Boolean)
        Try


            LeseNmea = NMEA
            If LeseNmea = True Then
                Lese()
                Dim t As New Thread(AddressOf AutoReceive2)
                t.IsBackground = True
                _LeseThread = t
                t.Start()
            Else
                Threading.Thread.Sleep(100)
                SyncLock _NmeaLines
                    _NmeaLines.Clear()
                    _NmeaLines.TrimExcess()
                End SyncLock
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub AutoReceive2()
        Dim Puffer As String = ""
        ' Leaves the loop when LeseNmea is False or when a newer thread has replaced this one in
        ' _LeseThread.
        While LeseNmea AndAlso Thread.CurrentThread Is _LeseThread
            Try
                Puffer &= Lese()
                If LeseNmea Then
                    Dim PrevPuffer As String = ""
                    ' GetNmeaString removes at most one sentence per call. It is repeated until
                    ' the buffer stops changing, so every complete sentence in the buffer is taken
                    ' out.
                    While PrevPuffer <> Puffer
                        PrevPuffer = Puffer
                        Puffer = GetNmeaString(Puffer)
                    End While
                    Threading.Thread.Sleep(200)
                Else
                    Threading.Thread.Sleep(100)
                End If
            Catch ex As Exception
                ' Any other error stops reading by clearing LeseNmea and is logged without a
                ' dialog.
                If TypeOf ex IsNot Threading.ThreadAbortException Then
                    LeseNmea = False
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Returns the text still waiting for completion. Example: "$GPGGA,...*4F$GPGSV,1" adds
    ''' "$GPGGA,...*4F" to _NmeaLines and returns "$GPGSV,1".
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String
        ' Without removing CR and LF, a sentence ending in "*4F" plus a line break would not have
        ' "*" third from the end and would be rejected.
        strNMEA = strNMEA.Replace(ControlChars.Lf, "").Replace(ControlChars.Cr, "")
        Dim StartIndex As Integer = strNMEA.IndexOf("$")
        If StartIndex < 0 OrElse StartIndex = strNMEA.Length - 2 Then Return strNMEA
        Dim EndIndex As Integer = strNMEA.IndexOf("$", StartIndex + 1)
        If EndIndex > -1 Then
            Dim Nmea As String = strNMEA.Substring(StartIndex, EndIndex - StartIndex).Trim
            ' A sentence is kept only if its third-last character is "*". Other text between two
            ' "$" signs is dropped.
            If Nmea.Length > 3 AndAlso Nmea.StartsWith("$") AndAlso Nmea(Nmea.Length - 3) = "*" Then
                SyncLock _NmeaLines
                    _NmeaLines.Add(Nmea)
                End SyncLock
            End If
            ' Text before the first "$" is dropped along with the extracted sentence.
            Return strNMEA.Substring(EndIndex)
        ElseIf StartIndex = 0 AndAlso strNMEA.Length > 3 AndAlso strNMEA(strNMEA.Length - 3) = "*" Then
            'Einziger NMEA-String
            SyncLock _NmeaLines
                _NmeaLines.Add(strNMEA)
            End SyncLock
            Return String.Empty
        Else
            Return strNMEA 'z.B. wenn $ gefunden, aber String noch nicht komplett empfangen
        End If
    End Function

    ''' <summary>
    ''' With mitChecksumme, "@" is appended first and is included in the checksum. If the write
    ''' fails, an empty string is returned without reading.
    ''' </summary>
    Private Function Schreibe_mit_Rückgabe(ByVal HexString As String, ByVal TimeOut As Integer, Optional ByVal warte_auf_bestimmte_Rückgabe As String = "", Optional ByVal mitChecksumme As Boolean = False) As String
        If mitChecksumme Then
            HexString &= "@"
            HexString &= Checksum8Bit(HexString)
        End If
        If Schreibe(HexString, 0, False, True, False) Then
            Return Lese_mit_Timeout(TimeOut, warte_auf_bestimmte_Rückgabe)
        Else
            Return String.Empty
        End If
    End Function

    Protected Overloads Function Lese_mit_Timeout(TimeOut As Integer, Optional warte_auf_bestimmte_Rückgabe As String = "") As String
        Dim Antwort As String = MyBase.Lese_mit_Timeout(TimeOut, warte_auf_bestimmte_Rückgabe)
        ' Logs every reply except an empty one read with a zero timeout.
        If Antwort <> "" OrElse TimeOut <> 0 Then Log_Verbindung.Empfange_Rückgabe(Antwort)
        Return Antwort
    End Function

    ''' <summary>
    ''' Each byte rotates the sum left by 2 within 8 bits and then XORs in the byte. Example: "A"
    ''' (0x41) gives 0x41, and the final rotation turns it into 0x05, returned as "5".
    ''' </summary>
    Private Shared Function Checksum8Bit(ByVal txt As String) As String
        Try
            Dim Bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(txt)
            Dim Summe As Byte = 0
            For i As Integer = 0 To Bytes.Length - 1
                ' Or binds tighter than Xor, so the rotation happens before the XOR. Byte shifts
                ' discard the bits shifted out.
                Summe = Summe << 2 Or Summe >> 6 Xor Bytes(i)
            Next
            Summe = Summe << 2 Or Summe >> 6
            ' Hex adds no padding, so the result can be a single digit, unlike the byte overload.
            Return Hex(Summe)
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function
    ''' <summary>
    ''' Same sum over raw bytes, always as two hex digits. Used for correction frames.
    ''' </summary>
    Private Shared Function Checksum8Bit(ByVal bytes As Byte()) As String
        Try
            Dim Summe As Byte = 0
            For i As Integer = 0 To bytes.Length - 1
                Summe = Summe << 2 Or Summe >> 6 Xor bytes(i)
            Next
            Summe = Summe << 2 Or Summe >> 6
            Return Summe.ToString("X2")
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function
    ''' <summary>
    ''' Disconnects first so the test starts from a closed port. It clears the log, connects fully,
    ''' disconnects again and shows the collected log. An exception during the test is only written
    ''' to the error log file.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
        _Verbindungstest_läuft = True
        If Antenne_verbunden Then Antenne_trennen(False)
        Log_Verbindung.Logeinträge.Clear()

        Log_Verbindung.Init_Verbindungstest()

        Try
            Antenne_verbinden(False)
            If Antenne_verbunden Then Antenne_trennen(False)
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Verbindungstest!", False)
        End Try
        Log_Verbindung.Log_anzeigen()
        _Verbindungstest_läuft = False
    End Sub

    ''' <summary>
    ''' Date.MinValue when battery queries are not supported.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As DateTime
        Get
            If Unterstützt_Akkuabfrage Then
                Return _BatteryStatus_Prüfuhrzeit
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike AkkuStatus1, this returns the stored value without clamping, or -1 when battery
    ''' queries are not supported.
    ''' </summary>
    Public Overrides ReadOnly Property AkkuStatus As Single
        Get
            If Unterstützt_Akkuabfrage Then
                Return _BatteryStatus1
            Else
                Return -1
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus1 As Single
        Get

            ' Clamps the stored field itself to 1, so a reply above 100 also changes what
            ' AkkuStatus returns afterwards.
            If _BatteryStatus1 > 1 Then _BatteryStatus1 = 1

            Return _BatteryStatus1

        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_ControllerNTRIP As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ControllerNTRIPErforderlich As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The list comes entirely from ControllerNTRIP. This method only wraps the call in start and
    ''' end log entries.
    ''' </summary>
    Public Overrides Function Mountpointliste_ermitteln() As List(Of String)
        Log_Verbindung.Mountpointliste_Start()
        Dim ListeMountpoints As List(Of String) = Mountpointliste_über_ControllerNTRIP_ermitteln()
        Log_Verbindung.Mountpointliste_Ende()
        Return ListeMountpoints

    End Function


End Class
