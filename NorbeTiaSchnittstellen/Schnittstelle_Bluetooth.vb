' Wraps one Bluetooth serial-port connection for blocking, form-driven code. Öffnen switches the
' radio on if needed, starts the connection and polls it while pumping window messages. Schließen
' tears the connection down and puts the radio back into the mode it had before. Sending and
' receiving hand their parameters to a background thread through private _Thread_ fields, join
' that thread with an optional time limit, and abort it when it has not finished, so transfers on
' one instance must not overlap. A transfer whose worker does not report success sets
' Timeout_aufgetreten, and a non-abort error inside a worker closes the connection.
Imports System.Windows.Forms
Imports InTheHand.Net
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth
Imports NorbeTia.Basis.Funktionen

Public NotInheritable Class Schnittstelle_Bluetooth

    ''' <summary>
    ''' Cleared at the start of every Öffnen and set only after a connection succeeds, so it is
    ''' Nothing after a failed attempt; Schließen leaves it unchanged.
    ''' </summary>
    Private _BluetoothAddress As BluetoothAddress
    Private _BluetoothClient As BluetoothClient
    ''' <summary>
    ''' Cleared by Öffnen, by each send or receive, and by Schließen of an open interface; set True
    ''' when a send or receive worker did not finish successfully, including when the peer ends the
    ''' stream before the end character arrives.
    ''' </summary>
    Private _Timeout_aufgetreten As Boolean = False
    ''' <summary>
    ''' Only while this is True does Schließen really close the socket; it becomes True after a
    ''' successful Öffnen and False only when Schließen completes without an exception.
    ''' </summary>
    Private _Schnittstelle_Geöffnet As Boolean = False

    Public ReadOnly Property BluetoothAddress As BluetoothAddress
        Get
            Return _BluetoothAddress
        End Get
    End Property

    Public ReadOnly Property BluetoothClient As BluetoothClient
        Get
            Return _BluetoothClient
        End Get
    End Property

    Public ReadOnly Property Timeout_aufgetreten As Boolean
        Get
            Return _Timeout_aufgetreten
        End Get
    End Property

    Public ReadOnly Property Schnittstelle_Geöffnet As Boolean
        Get
            Return _Schnittstelle_Geöffnet
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the client reports Connected after the polling loop. Timeout is in
    ''' milliseconds, measured by a stopwatch. A timeout closes the client, so the method returns
    ''' False without a message and without setting Timeout_aufgetreten.
    ''' </summary>
    Public Function Öffnen(BluetoothAddress As BluetoothAddress, Optional ByVal DeviceName As String = "",
                           Optional ByVal Timeout As Integer = 10000) As Boolean
        ' ---------------------------------------- Beschreibung: ---------------------------------------- 
        ' Bluetooth - Verbindung Öffnen (ggf. vorher schließen falls Verbindung noch stand, dann öffnen)
        ' Während die Verbindung zum Gerät aufgebaut wird und geöfnet wird, kann es zu einer mehrere Sekunden
        ' (bis zu einer Minute) lange dauernden Verzögerung kommen, während der das Programm scheinbar "hängt"
        ' Dies ist so schnell nicht vermeidbar, daher sollte der Benutzer dabei explizit weiterhin Rückmeldung über
        ' das Hintergrundgeschehen gegeben werden (z. B. Hintergrund ausgrauen + Meldung anzeigen:
        ' "Verbindung zum Gerät wird hergestellt")
        ' ----------------------------------------------------------------------------------------------- 
        _Timeout_aufgetreten = False
        ' Cleared first so a failed attempt leaves no address from an earlier connection behind.
        _BluetoothAddress = Nothing
        ' Any earlier client is dropped first, and errors while closing are ignored because a new
        ' client replaces it anyway. Schließen only closes the socket when the interface is
        ' flagged open, so the ElseIf branch covers existing clients that are not connected.
        Try
            If ist_verbunden() Then
                Schließen()
            ElseIf _BluetoothClient IsNot Nothing Then
                _BluetoothClient.Close()
            End If
        Catch ex As Exception
        End Try
        ' Ggf. vor dem Verbindungsaufbau das Bluetooth einschalten:
        If Bluetooth_Aktivieren() = False Then
            Return False
        End If
        'Client / Socket erstellen:
        Try
            _BluetoothClient = New BluetoothClient
        Catch ex As Exception
            ' A ThreadAbortException passes silently so that aborting the calling thread raises no
            ' dialog; every other error is shown, with the device name appended when one was
            ' given.
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                Messagebox_mit_Standardbuttons_anzeigen(
                "Fehler beim Initialisieren der Schnittstelle (Bluetooth)!" & Environment.NewLine & Environment.NewLine &
                "Meldung: " & ex.Message & Environment.NewLine & Environment.NewLine &
                If(DeviceName = "", "", "Gerät: " & DeviceName), MessageBoxButtons.OK, MessageBoxDefaultButton.Button1,
                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If
            Return False
        End Try
        ' The endpoint combines the given address with the serial-port service class.
        Dim bte As New BluetoothEndPoint(BluetoothAddress, BluetoothService.SerialPort, 0)
        'Wenn nicht nach einer bestimmten Zeit (Timeout) verbunden, Socket löschen und Meldung ausgeben:
        'Das ConnectAsync benötigt bei Fehlschlag des Verbindungsaufbaus minimum(!) knapp 2 Sekunden Zeit
        'evtl. hilft es bei Modulen, die mit einigen Sekunden Latenz verbinden, zuerst eine Kontrollvariable auszuwerten,
        'ob dieser Verbindungsaufbau nicht schon gestartet wurde und der Anwender ungeduldig auf einen erneuten Startversuch geht?
        'Diese Kontrollvariable müßte beim Schließen der Schnittstelle wieder freigegeben werden (evtl. sicherheitshalber mit Timeout-Zeit
        'für freigabe damit niemals endlos eine Sperre existiert).
        Try
            Dim st As New Stopwatch
            st.Start()
            ' BeginConnect returns at once, and no callback is passed, so completion is detected
            ' only by polling Connected below.
            _BluetoothClient.BeginConnect(bte, Nothing, Nothing)
            ' Polls every 10 ms; with the default Timeout of 10000 the loop runs roughly 1000
            ' times before giving up. A connect that fails early does not end the loop, because
            ' Connected simply stays False until the time limit.
            Do While _BluetoothClient.Connected = False
                Threading.Thread.Sleep(10)
                ' DoEvents keeps the form painting during the wait, which also lets other event
                ' handlers run before this call returns.
                Application.DoEvents()
                ' Once the limit is exceeded the client is closed, which keeps Connected False, so
                ' the check after the loop returns False.
                If st.ElapsedMilliseconds > Timeout Then
                    Try
                        'Socket löschen:
                        _BluetoothClient.Close()
                    Catch ex As Exception
                    End Try
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                Messagebox_mit_Standardbuttons_anzeigen(
                "Fehler beim Öffnen der Schnittstelle (Bluetooth)!" & Environment.NewLine & Environment.NewLine &
                "Meldung: " & ex.Message & Environment.NewLine & Environment.NewLine &
                If(DeviceName = "", "", "Gerät: " & DeviceName), MessageBoxButtons.OK, MessageBoxDefaultButton.Button1,
                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If
            Return False
        End Try
        If ist_verbunden() = True Then
            Threading.Thread.Sleep(100) 'Nach Aufbau der Verbindung bei manchen Bluetooth-Geräten eine Wartezeit einlegen!
            _BluetoothAddress = BluetoothAddress
            ' Discards whatever the device sent during connection setup, so the first receive sees
            ' only replies to later requests; the open flag is set only after this.
            FlushBuffer()
            _Schnittstelle_Geöffnet = True
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Upper bound in milliseconds for discarding stale input in FlushBuffer. No range is enforced,
    ''' and the time check follows the read, so at least one waiting byte is discarded even with 0.
    ''' </summary>
    Private _Flushbuffer_TimeOut As Integer = 100
    Public Property Flushbuffer_TimeOut As Integer
        Get
            Return _Flushbuffer_TimeOut
        End Get
        Set(value As Integer)
            _Flushbuffer_TimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Discards the bytes waiting in the receive stream, stopping when nothing more is available,
    ''' the stream reports its end, or Flushbuffer_TimeOut ms have passed. Every exception is
    ''' swallowed, so callers cannot tell whether the buffer was emptied. Example: with the default
    ''' 100 ms and a device sending continuously, reading stops after about 100 ms with data
    ''' possibly still pending.
    ''' </summary>
    Public Sub FlushBuffer()
        Try
            If ist_verbunden() Then
                _BluetoothClient.GetStream.Flush() 'Die Senderoutine wartet auf das komplette Senden aller Daten
                ' und NICHT auf das erfolgreiche Empfangen durch die andere Seite. Hierzu muß "Flush" aufgerufen werden!
                If _BluetoothClient.GetStream.DataAvailable = True Then '[System.IO.IO-Exception!]
                    Dim st As New Stopwatch
                    st.Start()
                    Do While _BluetoothClient.GetStream.DataAvailable = True 'Puffer leeren
                        If _BluetoothClient.GetStream.ReadByte = -1 Then Exit Do
                        If st.ElapsedMilliseconds > _Flushbuffer_TimeOut Then Exit Do 'Notausstieg nach _Flushbuffer_TimeOut ms
                    Loop
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Closes socket and client, restores the radio mode, then clears the open flag. The flag is
    ''' cleared only after every step ran without an exception, so a failed close leaves the
    ''' interface marked open and a later Schließen tries again.
    ''' </summary>
    Public Sub Schließen()
        ' Even with nothing open the radio mode is restored, so an automatic radio activation by
        ' Öffnen is undone after a failed connection attempt too.
        If _Schnittstelle_Geöffnet = False Then 'Verhindert mehrfachen Schließversuch wenn schon zu ist!
            Bluetooth_Status_wiederherstellen()
            Exit Sub
        End If
        Try
            _Timeout_aufgetreten = False 'Siehe Empfangs-Routine...
            If ist_verbunden() Then
                ' NETWORK System
                FlushBuffer()
                ' The underlying socket is closed first, then the client wrapper.
                _BluetoothClient.Client.Close()
                _BluetoothClient.Close()
            End If
            Bluetooth_Status_wiederherstellen()
            _Schnittstelle_Geöffnet = False 'Nach erfolgreicher Routine erst Status ändern!
        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                Messagebox_mit_Standardbuttons_anzeigen(
                "Fehler beim Schließen der Schnittstelle (Bluetooth)!" & Environment.NewLine & Environment.NewLine &
                "Meldung: " & ex.Message, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1,
                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gives direct access to the live stream, bypassing the threaded send and receive methods and
    ''' their _Thread_ fields. Before the first Öffnen there is no client to ask.
    ''' </summary>
    Public Function getBasisStream() As System.Net.Sockets.NetworkStream
        Return _BluetoothClient.GetStream()
    End Function

    ''' <summary>
    ''' Converts the text with StringToByteArray and always flushes pending input before sending.
    ''' </summary>
    Public Function Sende_Daten(ByVal Daten As String, Optional ByVal Timeout As Integer = -1) As Boolean
        ' ---------------------------------------- Beschreibung: ---------------------------------------- 
        ' String - Daten senden
        ' ----------------------------------------------------------------------------------------------- 
        Return Sende_Daten(StringToByteArray(Daten), Timeout, True)
    End Function

    ''' <summary>
    ''' Shared slot between caller and worker: it holds the payload during a send and the received
    ''' bytes after a receive.
    ''' </summary>
    Private _Thread_Daten_Byte As Byte()
    ''' <summary>
    ''' Set True by a worker only after its work completed; the caller reads it after Join to decide
    ''' between success and timeout.
    ''' </summary>
    Private _Thread_erfolgreich_beendet As Boolean = False
    ''' <summary>
    ''' Read by the receive worker: above 0 it waits for data, at 0 or below it returns at once when
    ''' nothing is waiting.
    ''' </summary>
    Private _Thread_Timeout As Integer = -1
    ''' <summary>
    ''' Timeout below 0 waits until Send returns; 0 or more waits at most that many ms. With 0 the
    ''' join returns at once, so the call succeeds only if the worker already finished. Without a
    ''' connection it returns False and leaves Timeout_aufgetreten False.
    ''' </summary>
    Public Function Sende_Daten(ByVal Daten As Byte(),
                                Optional ByVal Timeout As Integer = -1,
                                Optional ByVal Flushbuffer_durchführen As Boolean = True) As Boolean
        ' ---------------------------------------- Beschreibung: ---------------------------------------- 
        ' Byte - Daten senden
        ' ----------------------------------------------------------------------------------------------- 
        _Timeout_aufgetreten = False 'Siehe Empfangs-Routine...
        _Thread_Daten_Byte = Daten
        _Thread_erfolgreich_beendet = False 'Status-Variable
        _Thread_Timeout = Timeout
        Try
            If ist_verbunden() = False Then
                Return False
            End If
            If Flushbuffer_durchführen Then
                FlushBuffer() 'Buffer leeren, da ggf. Reste, die aufgrund Verbindungsverlust noch im Puffer sind entfernen! 
            End If
            ' The send runs on its own background thread so that a blocking Send can be given up
            ' after Timeout; as a background thread it cannot keep the process alive on exit.
            Dim myThread = New Threading.Thread(AddressOf Thread_Sende_Daten)
            myThread.IsBackground = True 'Als Hintergrundprozess deklarieren!
            myThread.Start()
            If Timeout < 0 Then
                myThread.Join() 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            Else
                myThread.Join(Timeout) 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            End If
            If _Thread_erfolgreich_beendet = False Then
                ' Abort stops a worker still blocked in Send and does nothing to a finished one,
                ' so a send that ended in an exception is also reported as a timeout.
                myThread.Abort()
                _Timeout_aufgetreten = True
                Return False
            End If
        Catch ex As Exception
            _Timeout_aufgetreten = True
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Received text for string requests; the string overload copies it back to the caller even
    ''' after a failure.
    ''' </summary>
    Private _Thread_Daten As String = ""
    ''' <summary>
    ''' When True the worker skips the ByteArrayToString conversion.
    ''' </summary>
    Private _Thread_Daten_nur_Byte As Boolean = False 'nur auf True setzen bei Byte-Anfrage!
    ''' <summary>
    ''' Byte value that ends a read, or -1 for one read of up to 256 bytes. It is compared with
    ''' ReadByte results, so any other value outside 0 to 255 never matches and reading goes on
    ''' until the stream ends.
    ''' </summary>
    Private _Thread_Endzeichen As Integer = -1
    ''' <summary>
    ''' With the default Timeout of -1 the worker does not wait: if nothing is waiting it returns
    ''' True with an empty string, so callers must check the text as well as the result. Example:
    ''' Empfange_Daten(s, 13, 2000) yields the line including its trailing 13, or False with
    ''' Timeout_aufgetreten after 2 s without data.
    ''' </summary>
    Public Function Empfange_Daten(ByRef Daten As String, Optional ByVal Endzeichen As Integer = -1,
                                   Optional ByVal Timeout As Integer = -1) As Boolean
        ' ---------------------------------------- Beschreibung: ---------------------------------------- 
        ' String - Daten empfangen
        ' ----------------------------------------------------------------------------------------------- 
        Daten = ""
        _Thread_Daten_nur_Byte = False 'Da es sich um String-Anfrage handelt!
        _Timeout_aufgetreten = False 'Siehe Empfangs-Routine...
        _Thread_Daten = Daten
        _Thread_erfolgreich_beendet = False 'Status-Variable
        _Thread_Timeout = Timeout
        _Thread_Endzeichen = Endzeichen
        Try
            If ist_verbunden() = False Then
                Return False
            End If
            Dim myThread = New Threading.Thread(AddressOf Thread_Empfange_Daten)
            myThread.IsBackground = True 'Als Hintergrundprozess deklarieren!
            myThread.Start()
            If Timeout < 0 Then
                myThread.Join() 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            Else
                myThread.Join(Timeout) 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            End If
            ' Copied back before the success check, so on failure the caller gets the empty string
            ' set above unless the worker had already stored its conversion.
            Daten = _Thread_Daten 'Wichtige Differenzierung!
            If _Thread_erfolgreich_beendet = False Then
                myThread.Abort()
                _Timeout_aufgetreten = True
                Return False
            End If
        Catch ex As Exception
            _Timeout_aufgetreten = True
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same flow as the string overload but returns raw bytes. Daten is Nothing when the worker
    ''' found no data without a positive Timeout, and on failure it is Nothing unless the worker
    ''' stored a result.
    ''' </summary>
    Public Function Empfange_Daten(ByRef Daten As Byte(), Optional ByVal Endzeichen As Integer = -1,
                                   Optional ByVal Timeout As Integer = -1) As Boolean
        ' ---------------------------------------- Beschreibung: ---------------------------------------- 
        ' Byte - Daten empfangen
        ' ----------------------------------------------------------------------------------------------- 
        Daten = Nothing
        _Thread_Daten_nur_Byte = True 'Da es sich um Byte-Anfrage handelt!
        _Timeout_aufgetreten = False 'Siehe Empfangs-Routine...
        _Thread_Daten_Byte = Daten
        _Thread_erfolgreich_beendet = False 'Status-Variable
        _Thread_Timeout = Timeout
        _Thread_Endzeichen = Endzeichen
        Try
            If ist_verbunden() = False Then
                Return False
            End If
            Dim myThread = New Threading.Thread(AddressOf Thread_Empfange_Daten)
            myThread.IsBackground = True 'Als Hintergrundprozess deklarieren!
            myThread.Start()
            If Timeout < 0 Then
                myThread.Join() 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            Else
                myThread.Join(Timeout) 'Shutdown-Abbruch-Anfrage wird verarbeitet, sobald Thread fertig ist
            End If
            Daten = _Thread_Daten_Byte 'Wichtige Differenzierung!
            If _Thread_erfolgreich_beendet = False Then
                myThread.Abort()
                _Timeout_aufgetreten = True
                Return False
            End If
        Catch ex As Exception
            _Timeout_aufgetreten = True
            Return False
        End Try
        Return True
    End Function

#Region "_Thread_Eigene_Routinen"

    ''' <summary>
    ''' Runs on the worker thread, and Send blocks until the data is handed to the socket. On a
    ''' non-abort error it shows a dialog and closes the connection from this thread; the success
    ''' flag stays False, so the caller reports a timeout.
    ''' </summary>
    Private Sub Thread_Sende_Daten()
        Try
            _BluetoothClient.Client.Send(_Thread_Daten_Byte)
            _Thread_erfolgreich_beendet = True
        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                Fehlerdialog(ex, "Fehler bei der Datenübertragung (Bluetooth / sende Daten):")
                Schließen()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes its result only to _Thread_Daten_Byte and, for string requests, to _Thread_Daten. Any
    ''' non-abort error, such as the stream ending before the end character, closes the connection.
    ''' </summary>
    Private Sub Thread_Empfange_Daten()
        Try
            ' With a positive timeout the worker spins in 1 ms steps until data arrives. It never
            ' ends this wait itself; the caller's Abort after the join limit does.
            If _Thread_Timeout > 0 Then
                ' Timeout eigene Routine für Bluetooth
                Do While _BluetoothClient.GetStream.DataAvailable = False
                    Threading.Thread.Sleep(1) 'Wartezeit-CPU-Belastung zum Herunterfahren, sobald Event ausgelöst wird
                Loop
            Else
                ' Kein Timeout!
                If _BluetoothClient.GetStream.DataAvailable = False Then
                    _Thread_erfolgreich_beendet = True
                    Exit Sub
                End If
            End If
            ' Without an end character a single Read returns what is available, at most 256 bytes,
            ' and the array is cut to the count read; longer messages need further calls.
            If _Thread_Endzeichen = -1 Then
                'Es existiert kein Endzeichen, welches die Datensammlung beendet:
                'Wenn ein Byte empfangen wurde:
                Dim Daten_Puffer(255) As Byte
                Dim x As Integer = _BluetoothClient.GetStream.Read(Daten_Puffer, 0, 256)
                If x > 0 Then
                    ReDim Preserve Daten_Puffer(x - 1)
                End If
                _Thread_Daten_Byte = Daten_Puffer
                If _Thread_Daten_nur_Byte = False Then
                    _Thread_Daten = ByteArrayToString(Daten_Puffer)
                End If
            Else
                'Es existiert ein Endzeichen!
                Dim Daten_Puffer(255) As Byte
                Dim Einlesen As Integer
                Dim i As Integer
                With _BluetoothClient.GetStream
                    Do
                        Einlesen = .ReadByte
                        If Einlesen < 0 Then
                            'Ende des Datenstroms: Die Gegenstelle hat die Verbindung beendet!
                            Throw New System.IO.EndOfStreamException("Verbindung vor dem Endzeichen beendet.")
                        Else
                            Daten_Puffer(i) = Einlesen
                            i = i + 1
                            ' Grows the buffer before it fills: once i reaches Length - 1 the
                            ' upper bound becomes i + 256. Example: at length 256, after 255 bytes
                            ' i = 255 and the array grows to 512 entries; the next growth happens
                            ' at i = 511.
                            If i >= (Daten_Puffer.Length - 1) Then
                                ReDim Preserve Daten_Puffer(i + 256)
                            End If
                        End If
                    Loop Until Einlesen = _Thread_Endzeichen
                End With
                ' The end character stays as the last byte, and the array is trimmed to the i
                ' bytes read. Example: with Endzeichen 13 and input 79, 75, 13, i ends at 3 and
                ' the result holds those three bytes.
                If i > 0 Then
                    ReDim Preserve Daten_Puffer(i - 1)
                End If
                _Thread_Daten_Byte = Daten_Puffer
                If _Thread_Daten_nur_Byte = False Then
                    _Thread_Daten = ByteArrayToString(Daten_Puffer)
                End If
            End If
            _Thread_erfolgreich_beendet = True
        Catch ex As Exception
            ' Closing here means a lost peer also ends the interface, and the caller then sees
            ' False with Timeout_aufgetreten set.
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                Schließen()
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns True when the default radio is on or could be switched on within 5 s. It records the
    ''' mode found before any change but marks it as checked only when it switched the radio on
    ''' itself, so Bluetooth_Status_wiederherstellen later switches off only radios this instance
    ''' turned on.
    ''' </summary>
    Public Function Bluetooth_Aktivieren() As Boolean
        ' Skips the radio query while an activation by this instance is still recorded, that is,
        ' until the mode has been restored.
        If _Bluetooth_Status_geprüft Then
            Return True
        End If
        ' Nothing here means no radio the library supports was found; the message appears once per
        ' instance, and later calls just return False.
        If BluetoothRadio.Default Is Nothing Then
            If _Meldung_keine_unterstützte_Schnittstelle Then
                _Meldung_keine_unterstützte_Schnittstelle = False 'Damit die Meldung nur einmal erscheint!!!
                Messagebox_mit_Standardbuttons_anzeigen("Keine unterstützte Bluetooth-Schnittstelle gefunden!" & Environment.NewLine & Environment.NewLine &
                "Bitte stellen Sie ggf. sicher, dass Bluetooth eingeschaltet und betriebsbereit ist.",
                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, MessageBoxDefaultButton.Button3)
            End If
            Return False
        End If
        _Bluetooth_Status_vor_Öffnen = BluetoothRadio.Default.Mode
        If _Bluetooth_Status_vor_Öffnen = RadioMode.PowerOff Then 'Bluetooth deaktiviert
            Try
                ' Connectable is requested, then the mode is polled every 50 ms for up to 5000 ms.
                ' Exceeding that raises a TimeoutException that is shown to the user, and the
                ' check below still decides the result.
                BluetoothRadio.Default.Mode = RadioMode.Connectable
                Dim st As New Stopwatch
                st.Start()
                Do Until BluetoothRadio.Default.Mode <> RadioMode.PowerOff
                    If st.ElapsedMilliseconds > 5000 Then Throw New TimeoutException("Bluetooth - Aktivierung hat Timeout (5 Sek.) überschritten.")
                    Threading.Thread.Sleep(50)
                Loop
                _Bluetooth_Status_geprüft = True
            Catch ex As Exception
                If TypeOf ex Is Threading.ThreadAbortException = False Then
                    Fehlerdialog(ex, "Bluetooth ist ausgeschaltet und konnte nicht automatisiert aktiviert werden! Bitte ggf. manuell über die Systemsteuerung einschalten.")
                End If
            End Try
        End If
        ' Decides by the mode reported now, so a radio that came up after the wait failed still
        ' counts as on.
        If BluetoothRadio.Default.Mode <> RadioMode.PowerOff Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Puts the radio back into the recorded mode only when this instance switched it on, waiting
    ''' up to 5 s in 50 ms steps. The record is cleared afterwards so the next Öffnen checks the
    ''' radio again. On an exception the record stays set and the failure at most goes to the log
    ''' file, not to the user.
    ''' </summary>
    Public Sub Bluetooth_Status_wiederherstellen()
        Try
            If _Bluetooth_Status_geprüft Then
                If _Bluetooth_Status_vor_Öffnen <> BluetoothRadio.Default.Mode Then
                    BluetoothRadio.Default.Mode = _Bluetooth_Status_vor_Öffnen
                    Dim st As New Stopwatch
                    st.Start()
                    Do Until BluetoothRadio.Default.Mode = _Bluetooth_Status_vor_Öffnen
                        If st.ElapsedMilliseconds > 5000 Then Throw New TimeoutException("Timeout überschritten.")
                        Threading.Thread.Sleep(50)
                    Loop
                End If
            End If
            _Bluetooth_Status_geprüft = False
        Catch ex As Exception
            If TypeOf ex Is Threading.ThreadAbortException = False Then
                If _Bluetooth_Status_vor_Öffnen = RadioMode.PowerOff Then
                    Fehler_Log_Datei_schreiben(ex, "Bluetooth konnte nicht automatisiert ausgeschaltet werden! Bitte ggf. manuell über die Systemsteuerung ausschalten.", False)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Radio mode found by the last Bluetooth_Aktivieren that queried the radio; restoring reads it
    ''' only while _Bluetooth_Status_geprüft is True.
    ''' </summary>
    Private _Bluetooth_Status_vor_Öffnen As RadioMode = RadioMode.Discoverable
    ''' <summary>
    ''' True only between an automatic switch-on and the matching restore.
    ''' </summary>
    Private _Bluetooth_Status_geprüft As Boolean = False
    ''' <summary>
    ''' Cleared once the missing-radio message has been shown.
    ''' </summary>
    Private _Meldung_keine_unterstützte_Schnittstelle As Boolean = True

    ''' <summary>
    ''' False before the first Öffnen; otherwise the client's Connected state.
    ''' </summary>
    Public Function ist_verbunden() As Boolean
        ' ---------------------------------------- Beschreibung: ----------------------------------------
        ' Der Status des Clients abfragen
        ' ------------------------------------------------------------------------------------------------ 
        If _BluetoothClient Is Nothing Then
            Return False
        Else
            Return _BluetoothClient.Connected
        End If
    End Function

    ''' <summary>
    ''' Pairing runs on the thread pool and is raced against Task.Delay(Timeout). If the delay
    ''' finishes first the result is False, and the pairing task is not cancelled but keeps running.
    ''' Result is read only after PairTask has completed, so it does not block, but a faulted
    ''' pairing rethrows wrapped in an AggregateException.
    ''' </summary>
    Public Shared Async Function PairRequestMitTimeout(Adresse As BluetoothAddress, PIN As String, Optional Timeout As Integer = 15000) As Task(Of Boolean)
        Dim PairTask = PairRequest(Adresse, PIN)
        Dim timeoutTask = Task.Delay(Timeout)
        Dim completedTask = Await Task.WhenAny(PairTask, timeoutTask)
        If completedTask Is PairTask Then
            Return PairTask.Result
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Wraps the blocking BluetoothSecurity.PairRequest in Task.Run so the caller's thread is not
    ''' held during the PIN exchange.
    ''' </summary>
    Private Shared Async Function PairRequest(Adresse As BluetoothAddress, PIN As String) As Task(Of Boolean)
        Return Await Task.Run(Function() BluetoothSecurity.PairRequest(Adresse, PIN))
    End Function

End Class
