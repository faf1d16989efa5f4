' Runs an NTRIP client on a background thread. The thread connects over TCP to a caster and sends
' an HTTP/1.0 GET request for a mountpoint. Depending on the reply, it either writes the caster's
' sourcetable to a temp file or streams RTK correction bytes into MostRecentCorrections, which
' raises CorrectionsUpdate for each chunk. MostRecentGGA is shared with the caller: the worker
' waits until it is non-empty before connecting and uploads it every 10 seconds while streaming.
' StartNTRIP and StopNTRIP communicate with the worker through the NTRIPIsConnected flag.
' Mountpointabfrage reuses the same worker in a query mode and waits for the sourcetable file.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text

Public Class ControllerNTRIP
    ''' <summary>
    ''' Starts as "", which NTRIPLoop treats as "no position yet" and waits on; it is written by the
    ''' caller and read by the worker thread.
    ''' </summary>
    Private _MostRecentGGA As String = ""
    ''' <summary>
    ''' NMEA-String für RTK-Korrekturdaten
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property MostRecentGGA As String
        Get
            ' Locks on the string object the field currently holds before reading it; the setter
            ' does the same before replacing it.
            SyncLock _MostRecentGGA : Return _MostRecentGGA : End SyncLock
        End Get
        Set(value As String)
            SyncLock _MostRecentGGA : _MostRecentGGA = value : End SyncLock
        End Set
    End Property

    ''' <summary>
    ''' Event, welches bei Verfügbarkeit neuer Korrekturdaten ausgelöst wird.
    ''' </summary>
    Public Shared Event CorrectionsUpdate()

    ''' <summary>
    ''' RTK-Korrekturen.
    ''' Durch setzen dieser Property werden die Korrekturen an die GNSS-Antenne weitergeleitetden.
    ''' </summary>
    ''' <value>Byte-Array mit RTK-Korrekturen</value>
    ''' <returns>Byte-Array mit RTK-Korrekturen</returns>
    Private _MostRecentCorrections() As Byte = New Byte(0) {}
    ''' <summary>
    ''' The setter is called from the worker thread once for each received chunk, so
    ''' CorrectionsUpdate handlers run on that thread, not on the UI thread.
    ''' </summary>
    Public Property MostRecentCorrections() As Byte()
        Get
            SyncLock _MostRecentCorrections : Return _MostRecentCorrections : End SyncLock
        End Get
        Set(value() As Byte)
            SyncLock _MostRecentCorrections
                ' Bytes are only written out when a debugger is attached (see Log); assigning
                ' Nothing stores it without logging.
                If value IsNot Nothing Then Log("RTK: " & Basis.Funktionen.ByteArrayToString(value))
                _MostRecentCorrections = value
            End SyncLock
            ' Raised after the lock is released; being Shared, the event reaches handlers
            ' subscribed through any instance.
            RaiseEvent CorrectionsUpdate()
            Application.DoEvents()
        End Set
    End Property

    ''' <summary>
    ''' Appends timestamped lines to RTK_Log.txt under ProgrammPfad only while a debugger is
    ''' attached; otherwise every Log call in this class has no effect.
    ''' </summary>
    Private Shared Sub Log(txt As String)
        If Debugger.IsAttached Then
            Basis.Funktionen.Logdatei_Ausgabe(IO.Path.Combine(ProgrammPfad, "RTK_Log.txt"), txt, Basis.Funktionen.eLogdatei_Datumsausgabe.Zeitpunkt)
        End If
    End Sub

    ''' <summary>
    ''' Its IsAlive state decides whether StartNTRIP starts or stops the connection, and whether
    ''' Mountpointabfrage restarts streaming afterwards.
    ''' </summary>
    Private NTRIPThread As Thread
    ''' <summary>
    ''' Startet den NTRIP-Tunnel.
    ''' RaiseEvent CorrectionsUpdate() wird ausgelöst, sobald neue Verbesserungsdaten verfügbar sind.
    ''' </summary>
    Public Sub StartNTRIP()

        ' In query mode, all output to the connection log is suppressed; the same guard recurs
        ' throughout.
        If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> StartNTRIP()", False)

        ' Acts as a toggle: calling it while the worker is running stops the worker and returns
        ' without starting a new one.
        If NTRIPThread IsNot Nothing AndAlso NTRIPThread.IsAlive Then
            Me.StopNTRIP()
            Exit Sub
        End If

        ' The ping result is only logged; neither a failure nor an exception prevents the
        ' connection attempt below.
        If Not _MountpointabfrageModus Then
            'ping test
            GNSS_Antenne.Log_Verbindung.Log(">> PING 'www.vendor-site.example'", False)
            Try
                If My.Computer.Network.Ping("www.vendor-site.example", 2500) Then
                    GNSS_Antenne.Log_Verbindung.Log(">> PING OK!", False)
                Else
                    GNSS_Antenne.Log_Verbindung.Log(">> PING nicht erfolgreich!", True)
                End If
            Catch ex As Exception
                GNSS_Antenne.Log_Verbindung.Log(">> PING nicht erfolgreich!", True)
            End Try
        End If

        ' Set before the thread starts so the worker's polling loops see it as true; StopNTRIP
        ' clears it.
        NTRIPIsConnected = True
        NTRIPThread = New Thread(AddressOf NTRIPLoop)
        NTRIPThread.Priority = ThreadPriority.AboveNormal
        NTRIPThread.Start()
    End Sub
    ''' <summary>
    ''' Polled every 100 ms by NTRIPLoop, both while waiting for a GGA and inside the streaming
    ''' loop.
    ''' </summary>
    Private NTRIPIsConnected As Boolean = False

    ''' <summary>
    ''' Beendet den NTRIP-Tunnel.
    ''' </summary>
    Public Sub StopNTRIP()
        If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> StopNTRIP()", False)
        ' Gives the worker about 200 ms to notice the cleared flag, while the UI keeps processing
        ' messages, before the thread is forced to abort.
        NTRIPIsConnected = False : Thread.Sleep(100) : Application.DoEvents() : Thread.Sleep(100) : Application.DoEvents()
        If Not NTRIPThread Is Nothing AndAlso NTRIPThread.IsAlive Then
            NTRIPThread.Abort()
            Thread.Sleep(100) : Application.DoEvents() : Thread.Sleep(100) : Application.DoEvents()
        End If
        Log("STOP")
    End Sub

    ''' <summary>
    ''' True only during Mountpointabfrage. In this mode NTRIPLoop uses the two fields below,
    ''' requests an empty mountpoint, sends no credentials and writes nothing to the connection log.
    ''' </summary>
    Private _MountpointabfrageModus As Boolean = False
    Private _MountpointabfrageIP As String = ""
    Private _MountpointabfragePort As String = ""
    ''' <summary>
    ''' Returns the raw sourcetable text from NTRIP_IP:NTRIP_Port, or "" if nothing arrives within
    ''' 60 s or an exception occurs.
    ''' </summary>
    Public Function Mountpointabfrage(ParentForm As Form, NTRIP_IP As String, NTRIP_Port As String) As String

        Dim s As String = ""
        Dim warAktiv As Boolean = NTRIPThread IsNot Nothing AndAlso NTRIPThread.IsAlive
        Try
            If warAktiv Then StopNTRIP()

            Basis.Funktionen.WarteDialogAnzeigen(ParentForm, 3, "ermittle Mountpointliste", "Bitte warten...", False, False)

            _MountpointabfrageModus = True
            _MountpointabfrageIP = NTRIP_IP
            _MountpointabfragePort = NTRIP_Port

            ' Deleting the file first matters because the poll loop below finishes as soon as a
            ' non-empty file exists.
            If IO.File.Exists(Sourcetable_Ausgabedatei) Then IO.File.Delete(Sourcetable_Ausgabedatei)
            StartNTRIP()
            ' "." is a non-empty placeholder that releases NTRIPLoop's wait for a GGA. The worker
            ' sleeps one second before checking, so setting it after StartNTRIP is early enough.
            ' The Length > 1 check in NTRIPLoop keeps "." out of the connection log.
            MostRecentGGA = "."
            Basis.Funktionen.WarteDialogPerformStep(1)

            Dim sw As New Stopwatch
            sw.Start()
            ' Polls every 250 ms. The loop ends once the file exists, has content and is not in
            ' use by the writing worker; after 60 s it jumps to ende instead, leaving s as "".
            Do
                If sw.ElapsedMilliseconds > 60000 Then
                    GoTo ende
                End If
                Application.DoEvents()
                Thread.Sleep(250)
            Loop Until IO.File.Exists(Sourcetable_Ausgabedatei) AndAlso My.Computer.FileSystem.GetFileInfo(Sourcetable_Ausgabedatei).Length > 0 AndAlso Not Basis.Funktionen.FileInUse(Sourcetable_Ausgabedatei)
            s = IO.File.ReadAllText(Sourcetable_Ausgabedatei)

ende:
            Basis.Funktionen.WarteDialogPerformStep(1)
            ' Normally the worker has already ended itself after writing the file; this stops it
            ' in the timeout case.
            StopNTRIP()
            Basis.Funktionen.WarteDialogPerformStep(1)
        Catch ex As Exception
            Basis.Funktionen.Fehlerdialog(ex, "Fehler bei der Mountpointabfrage!")
        Finally
            Basis.Funktionen.WarteDialogSchließen()
        End Try
        ' These lines run both on success and after a caught exception. Query mode is reset and
        ' "." is cleared only if no real GGA has replaced it. A stream that was running before
        ' restarts with its configured settings.
        _MountpointabfrageModus = False
        If MostRecentGGA = "." Then MostRecentGGA = ""
        If warAktiv Then StartNTRIP()
        Return s
    End Function
    ''' <summary>
    ''' A fixed file in the user's temp directory, written by the worker and read by
    ''' Mountpointabfrage.
    ''' </summary>
    Private Shared ReadOnly Property Sourcetable_Ausgabedatei As String
        Get
            Return IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "sourcetable.dat")
        End Get
    End Property

    ''' <summary>
    ''' Worker body: wait for a GGA, connect, send the request, read the first reply, then branch on
    ''' the status text. Every exit path ends the thread by aborting it or by returning.
    ''' </summary>
    Private Sub NTRIPLoop()
        If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> NTRIPLoop()", False)

        Thread.Sleep(1000)

        Log("")
        Log("START")
        Log("warte auf GGA...")
        If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> warte auf GGA...", False)

        ' Polls every 100 ms until a GGA is set; if StopNTRIP clears the flag first, the thread
        ' aborts itself here.
        If String.IsNullOrEmpty(MostRecentGGA) Then
            Do
                If Not String.IsNullOrEmpty(MostRecentGGA) Then Exit Do
                If Me.NTRIPIsConnected = False Then NTRIPThread.Abort()
                Thread.Sleep(100)
            Loop
        End If
        If MostRecentGGA.Length > 1 AndAlso Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> GGA: " & MostRecentGGA, False)

        ' *** IPv6 aktiviert? ***
        Dim IPv6 As Boolean = False
        Try
            If _MountpointabfrageModus Then
                IPv6 = _MountpointabfrageIP.Split(CChar(":")).Count > 2
            Else
                IPv6 = GNSS_Antenne.Einstellungen_ReadOnly.NtripIpAdresse.Split(CChar(":")).Count > 2
            End If
        Catch ex As Exception
        End Try

        Using mySocket As New Socket(If(IPv6, AddressFamily.InterNetworkV6, AddressFamily.InterNetwork), SocketType.Stream, ProtocolType.Tcp)

            ' *** Verbindung zum NTRIP-Server aufbauen ***
            Try
                Dim NTRIPIP As String, NTRIPPort As String
                If _MountpointabfrageModus Then
                    NTRIPIP = _MountpointabfrageIP
                    NTRIPPort = _MountpointabfragePort
                Else
                    NTRIPIP = GNSS_Antenne.Einstellungen_ReadOnly.NtripIpAdresse
                    NTRIPPort = GNSS_Antenne.Einstellungen_ReadOnly.NtripPort
                End If

                Log("IP: " & NTRIPIP & ", Port: " & NTRIPPort)
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Verbindung wird aufgebaut >> IP: " & NTRIPIP & ", Port: " & NTRIPPort, False)

                ' CInt throws on a non-numeric port, which is handled by the same catch as a
                ' failed connection.
                mySocket.Connect(NTRIPIP, CInt(NTRIPPort))
            Catch ex As Exception
                Log("Server did not respond.")
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Keine Rückmeldung vom Server erhalten, bitte Internetverbindung und Zugangsdaten prüfen!", True)
                ' Aborting ends the thread here, so the request below is never sent without a
                ' connection.
                NTRIPThread.Abort()
            End Try

            ' *** Request-String generieren ***
            Dim Mountpoint As String
            If _MountpointabfrageModus Then
                Mountpoint = ""
            Else
                Mountpoint = GNSS_Antenne.Einstellungen_ReadOnly.NtripMountPoint
            End If
            ' In query mode this produces "GET / HTTP/1.0", the request an NTRIP caster answers
            ' with its sourcetable.
            Dim strRequest As String = "GET /" & Mountpoint & " HTTP/1.0" & vbCrLf
            strRequest &= "User-Agent: NTRIP NorbeTia/1.0" & vbCrLf
            strRequest &= "Accept: */*" & vbCrLf & "Connection: close" & vbCrLf
            Dim strRequestLog As String = strRequest
            If Not _MountpointabfrageModus Then
                ' HTTP Basic authentication: the text "user:password" is Base64-encoded. The
                ' logged copy of the request replaces the value with ***.
                If GNSS_Antenne.Einstellungen_ReadOnly.NtripBenutzername.Length > 0 Then
                    Dim base76Str As String = Basis.Funktionen.ToBase64(GNSS_Antenne.Einstellungen_ReadOnly.NtripBenutzername & ":" & GNSS_Antenne.Einstellungen_ReadOnly.NtripPasswort)
                    strRequest &= "Authorization: Basic " & base76Str & vbCrLf
                    strRequestLog &= "Authorization: Basic ***" & vbCrLf
                End If
            End If
            ' The empty line terminates the HTTP header block; the caster replies only after
            ' receiving it.
            strRequest &= vbCrLf
            strRequestLog &= vbCrLf

            Log("MSG: " & Environment.NewLine & strRequestLog)
            If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> " & strRequestLog, False)

            ' *** Request-String an den NTRIP-Server senden ***
            Dim tmpData() As Byte = ASCIIEncoding.ASCII.GetBytes(strRequest)
            mySocket.Send(tmpData)

            ' *** Rückantwort des NTRIP-Servers auslesen ***
            ' (die Warterei soll sicherstellen, daß wir die komplette Antwort erhalten)
            Thread.Sleep(100)
            Dim strResponse As String = ""
            Try
                ' Polls up to 301 times at 100 ms intervals (about 30 s). The loop stops after the
                ' first read that returns data, so strResponse holds exactly one received chunk.
                For i As Integer = 0 To 300
                    Thread.Sleep(100)

                    Dim bytesread As Integer = mySocket.Available
                    If bytesread > 0 Then
                        ReDim tmpData(bytesread - 1)
                        mySocket.Receive(tmpData, bytesread, SocketFlags.None)
                        strResponse = ASCIIEncoding.ASCII.GetString(tmpData, 0, tmpData.Length)
                    End If

                    If strResponse.Length > 0 Then Exit For
                Next
            Catch ex As Exception
                Log("Unknown Response.")
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Unerwartete Antwort des Servers, die Verbindung wird getrennt.", True)
                NTRIPThread.Abort()
            End Try

            Log("Response: " & strResponse)

            ' *** Positive Response ***
            If strResponse.Contains("SOURCETABLE 200 OK") Then

                ' Daten anfordern, bis wirklich alle Mountpoints empfangen wurden
                For i As Integer = 0 To 100
                    ' Keeps appending data for up to about 10 s, until the "ENDSOURCETABLE" marker
                    ' shows the whole list has arrived.
                    System.Threading.Thread.Sleep(100)
                    Dim bytesread As Integer = mySocket.Available
                    If bytesread > 0 Then
                        Dim tmpData2(bytesread - 1) As Byte
                        mySocket.Receive(tmpData2, bytesread, SocketFlags.None)
                        strResponse += ASCIIEncoding.ASCII.GetString(tmpData2, 0, tmpData2.Length)
                    End If
                    If strResponse.Contains("ENDSOURCETABLE") Then Exit For
                Next

                ' The file is written only after reading has finished, and Mountpointabfrage also
                ' waits until the file is no longer in use before reading it.
                My.Computer.FileSystem.WriteAllText(Sourcetable_Ausgabedatei, strResponse, False)


                ' *** Connection closed ***
                mySocket.Disconnect(False)
                ' The query is complete; the thread ends itself.
                NTRIPThread.Abort()
                Exit Sub

                ' *** Invalid Password ***
            ElseIf strResponse.Contains("401 Unauthorized") Then

                ' *** Connection closed ***
                mySocket.Disconnect(False)
                ' After a 401 reply the thread ends, and StartNTRIP has to be called again once
                ' the credentials have been corrected.
                Log("Invalid Username or Password.")
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> 401 Unauthorized", True)
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Bitte Benutzername und Passwort prüfen!", True)
                NTRIPThread.Abort()
                Exit Sub

                ' *** Positive Response ***
            ElseIf strResponse.Contains("ICY 200 OK") Then

                ' "ICY 200 OK" is the NTRIP v1 reply that starts the correction stream.
                If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> ICY 200 OK", False)

                ' Ab dem nächsten Punkt wird eine Verbindung zum NTRIP-Server über den ausgewählten Mountpoint aufgebaut.
                ' Der NTRIP-Server überträgt damit fortlaufend RTK-Korrekturdaten.
                ' Zusätzlich ist es möglich (ggf. auch gefordert - je nach Mountpoint), daß regelmäßig Positionsdaten in
                ' Form von NMEA-Strings an den NTRIP-Server gesendet werden (Upload). Anhand dieser Positionsdaten wird
                ' ggf. ermittelt, welche RTK-Korrekturdaten zur Verfügung gestellt werden. Bei vielen Mountpoints ist dies
                ' aber auch nicht erforderlich.

                Dim swUpload As New Stopwatch
                ' swConnection measures the time since data was last received. swUpload is not
                ' started yet, so the first loop iteration sends the GGA immediately.
                Dim swConnection As New Stopwatch
                swConnection.Start()
                Dim loop1 As Boolean = True
                ' Each pass, roughly every 100 ms, reads any available bytes, uploads the GGA when
                ' it is due and checks the stop flag.
                While loop1
                    ' Verfügbare empfangene NTRIP-Daten abrufen
                    Dim bytesread As Integer = mySocket.Available

                    If bytesread = 0 Then
                        ' For example, if the last chunk arrived at t = 0 and nothing follows, the
                        ' thread aborts on the first empty pass at or after t = 60 s.
                        If swConnection.Elapsed.TotalSeconds >= 60 Then
                            loop1 = False
                            Log("Connection timed out.")
                            If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Connection timed out.", True)
                            If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Es wurden seit 60 Sekunden keine Daten mehr empfangen.", True)
                            If Not _MountpointabfrageModus Then GNSS_Antenne.Log_Verbindung.Log(">> Bitte die Internetverbindung prüfen oder eine neue Verbindung zum Server herstellen.", True)
                            Try
                                NTRIPThread.Abort()
                            Catch ex As Exception
                            End Try
                        End If
                    Else
                        ' Empfangene RTK-Korrekturdaten an MostRecentCorrections übergeben (löst CorrectionsUpdate aus)
                        Dim data(bytesread - 1) As Byte
                        mySocket.Receive(data, bytesread, SocketFlags.None)
                        ' Each chunk is passed to the setter as a new array; the setter logs it
                        ' and raises CorrectionsUpdate on this thread.
                        MostRecentCorrections = data
                        ' Any received data resets the 60-second timeout.
                        swConnection.Restart()
                    End If


                    ' Sends the GGA right after the ICY reply and then about every 10 s. A failed
                    ' send is only logged, and streaming continues.
                    If swUpload.IsRunning = False OrElse swUpload.Elapsed.TotalSeconds >= 10 Then
                        ' Zusätzlich zu den RTK-Korrekturdaten muß ggf. auch regelmäßig ein NMEA-String an den NTRIP-Server gesendet
                        ' werden (je nach Mountpoint). Daher wird in regelmäßigen Abständen der aktuelle GGA-NMEA-String
                        ' an diesen Server weitergeleitet. Somit werden immer die aktuellsten
                        ' Positionsdaten an den NTRIP-Server gemeldet.

                        Dim tmpData2() As Byte = Encoding.Default.GetBytes(MostRecentGGA & Environment.NewLine)
                        Try
                            Log("sende GGA """ & Me.MostRecentGGA & """")
                            mySocket.Send(tmpData2)
                        Catch ex As Exception
                            Log("Error: " & ex.Message)
                        End Try
                        swUpload.Restart()
                    End If

                    ' Picks up StopNTRIP's cleared flag on the next pass, then disconnects and
                    ' ends the thread.
                    If NTRIPIsConnected = False Then
                        ' *** Connection closed ***
                        mySocket.Disconnect(False)
                        loop1 = False
                        Try
                            NTRIPThread.Abort()
                        Catch ex As Exception

                        End Try
                    End If

                    Thread.Sleep(100)
                End While
                Exit Sub

                ' *** negative response ***
            Else

                ' *** Connection closed ***
                mySocket.Disconnect(False)
                ' Any other reply, including no reply within about 30 s, closes the connection, is
                ' logged, and ends the thread.
                If strResponse.Length = 0 Then
                    Log("No Response.")
                Else
                    Log("Unknown Response.")
                End If
                Try
                    NTRIPThread.Abort()
                Catch ex As Exception

                End Try

            End If

        End Using
    End Sub

End Class
