' Connects to a GNSS receiver over a serial port named by a setting, reads its NMEA output on a
' background thread and buffers selected sentences for callers to collect. Antenne_verbinden first
' tears down any previous connection through Antenne_trennen, opens the port at 9600 baud 8N1,
' optionally starts the NTRIP correction feed, and launches the reader through AutoReceive. The
' reader thread appends raw text from Lese and passes it repeatedly through GetNmeaString, which
' moves complete sentences into the shared _NmeaLines list under a lock and keeps any incomplete
' tail. Hole_NMEA_Daten drains that list, and subclasses turn on the correction path by overriding
' mit_Korrekturdaten.
Imports System.Threading
Imports NorbeTia.Schnittstellen

Partial Public Class GNSS_internes_Modul
    Inherits GNSS_Antenne_Basis


#Region "Empfang"

    Private Const MilliSecondsWait As Integer = 50

    ''' <summary>
    ''' Switches the whole NTRIP path: when True, connecting reloads settings, starts the correction
    ''' client and forwards each update to the serial port, and disconnecting reverses this. It is
    ''' False here; GNSS_internes_Modul_mit_RTK returns True.
    ''' </summary>
    Protected Overridable ReadOnly Property mit_Korrekturdaten As Boolean
        Get
            Return False
        End Get
    End Property


#End Region


#Region "Modul konfigurieren"

    Public Overrides ReadOnly Property Schnittstelle_konfigurierbar As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property NTRIP_Verbindung_konfigurierbar As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Schnittstelle"

    ''' <summary>
    ''' Created anew on each connect; Antenne_trennen closes it and disposes its SerialPort, and
    ''' Sende_aktuelle_Korrekturdaten writes corrections to it.
    ''' </summary>
    Private _Schnittstelle_seriell As Schnittstelle_Seriell

    Private ReadOnly Property COM_Port() As String
        Get
            Return X86_COM_Port
        End Get
    End Property

    ''' <summary>
    ''' Builds the port name from the internes_GPS_COM_Port setting. A number such as "6" becomes
    ''' "COM6", and text that already starts with COM in any case, such as "com7", is upper-cased
    ''' and trimmed to "COM7". Anything else, including empty text, falls back to "COM5".
    ''' </summary>
    Private Shared ReadOnly Property X86_COM_Port() As String
        Get
            Dim ComPort__Text As String = ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.internes_GPS_COM_Port)
            If IsNumeric(ComPort__Text) Then
                Return "COM" & CInt(ComPort__Text)
            ElseIf ComPort__Text.ToUpper.StartsWith("COM") Then
                Return ComPort__Text.ToUpper.Trim
            End If
            Return "COM5"
        End Get
    End Property

    Public Overrides ReadOnly Property hat_eigenen_Verbindungseinstellungen_Dialog As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Only shows the resolved port name and how to override it in the INI file; no setting is
    ''' changed here.
    ''' </summary>
    Public Overrides Sub Verbindungseinstellungen_anzeigen(ParentWindowHandle As IntPtr)
        Dim Meldungstext = "Aktuell eingestellter COM-Port: " & Environment.NewLine &
                           Environment.NewLine &
                           X86_COM_Port & Environment.NewLine &
                           Environment.NewLine &
                           "Bei Bedarf können Sie einen anderen COM-Port in der GEOINT.INI eintragen, z.B." & Environment.NewLine &
                           Environment.NewLine &
                           "internes_GPS_COM_Port = COM6"
        NorbeTia.Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Meldungstext,
                                                                          System.Windows.Forms.MessageBoxButtons.OK,
                                                                          System.Windows.Forms.MessageBoxDefaultButton.Button1,
                                                                          System.Windows.Forms.MessageBoxIcon.None,
                                                                          System.Windows.Forms.MessageBoxDefaultButton.Button3)
    End Sub


    Private Shared ReadOnly Property Baudrate As Integer
        Get
            Return 9600
        End Get
    End Property

#End Region

#Region "Verbindung verwalten"

    ''' <summary>
    ''' Reading stops first. The correction handler is detached before the NTRIP client stops and
    ''' before the port closes, so Sende_aktuelle_Korrekturdaten is no longer called for this port.
    ''' The connected flag is cleared even when no port existed.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        AutoReceive(False)
        If mit_Korrekturdaten Then
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            Me.ControllerNTRIP.StopNTRIP()
        End If
        If Not _Schnittstelle_seriell Is Nothing Then
            _Schnittstelle_seriell.Schließen()
            _Schnittstelle_seriell.SerialPort.Dispose()
        End If
        _Antenne_verbunden = False
    End Sub

    ''' <summary>
    ''' Set only when Öffnen succeeds and cleared by Antenne_trennen; Antenne_verbunden returns it.
    ''' </summary>
    Private _Antenne_verbunden As Boolean = False

    ''' <summary>
    ''' Always disconnects first, so a second call reopens the port instead of stacking ports or
    ''' reader threads. The port is opened at COM_Port and Baudrate with no parity, 8 data bits, one
    ''' stop bit and no handshake. Returns True only if the port opened; on failure no reader runs,
    ''' because Antenne_trennen already stopped it.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Me.Antenne_trennen()
        '
        _Schnittstelle_seriell = New Schnittstelle_Seriell
        If _Schnittstelle_seriell.Öffnen(COM_Port, Baudrate, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, IO.Ports.Handshake.None, True) Then
            _Antenne_verbunden = True
        End If

        If Me._Antenne_verbunden Then
            If mit_Korrekturdaten Then
                ' Settings are reloaded from the profile before the correction client starts, and
                ' the handler is attached only after StartNTRIP.
                Me.Einstellungen.Laden()
                Me.ControllerNTRIP.StartNTRIP()
                AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            End If
            ' The reader thread starts last, once the port and any correction feed are ready.
            Me.AutoReceive(True)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs on each CorrectionsUpdate and writes the whole MostRecentCorrections byte array to the
    ''' port. A write error is swallowed and only breaks into an attached debugger, so it never
    ''' propagates to the code that raised the event.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        If mit_Korrekturdaten Then
            Try
                _Schnittstelle_seriell.SerialPort.Write(Me.ControllerNTRIP.MostRecentCorrections, 0, Me.ControllerNTRIP.MostRecentCorrections.Length)
            Catch ex As Exception
                If System.Diagnostics.Debugger.IsAttached Then
                    System.Diagnostics.Debugger.Break()
                End If
            End Try
        End If
    End Sub

#End Region

#Region "Status"

    ''' <summary>
    ''' Mit dieser Variable gibt das Antennenmodul an - intern und extern -, 
    ''' ob die Antenne mit Empfangsgerät und Antennenmodul verbunden ist. 
    ''' </summary>
    Public Overrides ReadOnly Property Antenne_verbunden() As Boolean
        Get
            Return _Antenne_verbunden
        End Get
    End Property

    ''' <summary>
    ''' Mit dieser Funktion wird der Antennentyp extern angegeben. 
    ''' </summary>
    Public Overrides ReadOnly Property Antennentyp() As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.INTERNES_GPS_MODUL
        End Get
    End Property


#End Region

#Region "Echtzeitkorrekturen"

    ''' <summary>
    ''' This module reports no real-time correction support: the connect and disconnect members
    ''' below do nothing, the connected state is always False and the height offset is always 0.
    ''' </summary>
    Public Overrides Function Echtzeitkorrekturen_unterstützt() As Boolean
        Return False
    End Function


    Public Overrides Sub Echtzeitkorrekturen_trennen()
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

#End Region

#Region "NMEA-Daten"

    ''' <summary>
    ''' Hands over everything buffered since the last call. The lines are copied and the shared list
    ''' is cleared under the same lock the reader uses, so each sentence is returned once and the
    ''' caller gets its own list.
    ''' </summary>
    Public Overrides Function Hole_NMEA_Daten() As List(Of String)

        Dim _NmeaLines_tmp As New List(Of String)
        SyncLock _NmeaLines
            _NmeaLines_tmp.AddRange(_NmeaLines)
            _NmeaLines.Clear()
            _NmeaLines.TrimExcess()
        End SyncLock

        Return _NmeaLines_tmp

    End Function

    ''' <summary>
    ''' Each KANN_ flag is set to True in GetNmeaString once a sentence of that type is in the
    ''' buffer.
    ''' </summary>
    Private _KANN_GSV As Boolean
    Public Overrides ReadOnly Property KANN_GSV() As Boolean
        Get
            Return _KANN_GSV
        End Get
    End Property

    Private _KANN_GSA As Boolean
    Public Overrides ReadOnly Property KANN_GSA() As Boolean
        Get
            Return _KANN_GSA
        End Get
    End Property

    Private _KANN_GGA As Boolean
    Public Overrides ReadOnly Property KANN_GGA() As Boolean
        Get
            Return _KANN_GGA
        End Get
    End Property

    Private _KANN_GGQ As Boolean
    Public Overrides ReadOnly Property KANN_GGQ() As Boolean
        Get
            Return _KANN_GGQ
        End Get
    End Property

    Private _KANN_RMC As Boolean
    Public Overrides ReadOnly Property KANN_RMC() As Boolean
        Get
            Return _KANN_RMC
        End Get
    End Property

    Private _KANN_LLQ As Boolean
    Public Overrides ReadOnly Property KANN_LLQ() As Boolean
        Get
            Return _KANN_LLQ
        End Get
    End Property

    Private _KANN_GST As Boolean
    Public Overrides ReadOnly Property KANN_GST() As Boolean
        Get
            Return _KANN_GST
        End Get
    End Property

#End Region

#Region "Einstellungen"

    Public Overrides ReadOnly Property KANN_INET_und_RTK_Einstellungen_selbst_verwalten() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

#Region "Empfang"

    ''' <summary>
    ''' _lesen tells the reader loop to keep running. _LeseThread marks the current reader, so an
    ''' older thread whose reference has been replaced leaves its loop.
    ''' </summary>
    Private _lesen As Boolean = True
    Private _LeseThread As Threading.Thread
    ''' <summary>
    ''' With True, starts a new background reader and records it as current, which makes any earlier
    ''' thread exit at its next check. With False, clears _lesen, waits 100 ms to give the reader
    ''' time to leave its loop, then empties the buffer so old sentences are not returned after a
    ''' reconnect. Exceptions are ignored.
    ''' </summary>
    Private Sub AutoReceive(Status As Boolean)
        Try
            _lesen = Status
            If Status Then
                Dim ActionThread As New Threading.Thread(AddressOf AutoReceive2)
                ActionThread.IsBackground = True
                _LeseThread = ActionThread
                ActionThread.Start()
            Else
                System.Threading.Thread.Sleep(100)
                SyncLock _NmeaLines
                    _NmeaLines.Clear()
                    _NmeaLines.TrimExcess()
                End SyncLock
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Appends new text from Lese to a local buffer, then calls GetNmeaString until the result
    ''' stops changing, so every complete sentence is taken out and only an incomplete tail remains.
    ''' Example: "$GPGGA,...*47", a line break and "$GPGS" yield the GGA line and the tail "$GPGS".
    ''' The next call returns "$GPGS" unchanged, which ends the inner loop. A ThreadAbortException
    ''' is not logged; other errors are written to the error log and the loop goes on.
    ''' </summary>
    Private Sub AutoReceive2()
        '-- String zum Sammeln aller Empfangszeichen:
        Dim empfangene_String As String = ""
        '-- Schleifenindikator:
        Do While _lesen = True AndAlso Threading.Thread.CurrentThread Is _LeseThread
            Try
                '---Neue Daten abholen
                empfangene_String += Lese()
                '-- Bis keine neuen Daten mehr da sind, alles auswerten und entfernen:
                If _lesen AndAlso Threading.Thread.CurrentThread Is _LeseThread Then
                    ' Starting from empty text means an empty buffer skips the loop entirely.
                    Dim Letzte_Nachricht As String = ""
                    Do Until Letzte_Nachricht = empfangene_String
                        Letzte_Nachricht = empfangene_String
                        empfangene_String = GetNmeaString(empfangene_String)
                    Loop
                End If
                If _lesen Then
                    System.Threading.Thread.Sleep(200)
                Else
                    System.Threading.Thread.Sleep(100)
                End If
            Catch ex As Exception
                If Not TypeOf ex Is ThreadAbortException Then
                    Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        Loop
    End Sub

#End Region

#Region "NMEA-Daten"

    ''' <summary>
    ''' Drops everything before the first "$" and returns an empty string if there is none. The rest
    ''' is split on line breaks. A piece counts as valid if it is longer than 10 characters, starts
    ''' with "$" and has "*" third from the end, the two-digit checksum tail. Valid pieces that
    ''' start with "$G" and contain GSV, GGQ, GGA, GSA or GST go into the shared buffer. Returns the
    ''' text after the last valid piece, or the text from the first "$" when no piece is valid.
    ''' </summary>
    Private Function GetNmeaString(ByVal strNMEA As String) As String


        Dim index As Integer

        index = strNMEA.IndexOf("$")
        If index < 0 Then
            Return String.Empty
        Else
            '---Erste Position bis zum ersten $-Zeichen auslassen
            strNMEA = strNMEA.Substring(index)
            Dim teile() As String = Split(strNMEA, Environment.NewLine)

            ' A single piece means there is no line break yet, so the possibly incomplete sentence
            ' is returned as it is for the next read.
            If teile.Length > 1 Then
                Dim lngLastIndex As Integer = -1

                For i As Integer = 0 To teile.Length - 1
                    '-- Dreifachprüfung:
                    If teile(i).Length > 10 AndAlso _
                            teile(i).StartsWith("$") AndAlso _
                            teile(i).Substring(teile(i).Length - 3, 1) = "*" Then

                        '-- Brimeto Zee und einige andere Geräte verwenden die GPGSV-Zeichenkette anstatt von GPGSA to geben die Satellitins-Informationen an
                        If teile(i).StartsWith("$G") Then
                            If teile(i).Contains("GSV") OrElse _
                               teile(i).Contains("GGQ") OrElse _
                               teile(i).Contains("GGA") OrElse _
                               teile(i).Contains("GSA") OrElse _
                               teile(i).Contains("GST") Then
                                SyncLock _NmeaLines
                                    _NmeaLines.Add(teile(i).Replace(Environment.NewLine, String.Empty))
                                End SyncLock
                            End If
                        End If
                        ' Marks the last valid piece even when its type was filtered out, so
                        ' unwanted sentence types are still consumed.
                        lngLastIndex = i
                    End If
                Next ' i

                ' The talker prefix has two characters, so Substring(3, 3) is the sentence type:
                ' for "$GPGGA,..." it is "GGA". The whole buffer is scanned on each call,
                ' including lines from earlier passes.
                SyncLock _NmeaLines
                    For Each nmea As String In _NmeaLines
                        If nmea.Length > 6 Then
                            If nmea.Substring(3, 3).StartsWith("GGQ") Then
                                _KANN_GGQ = True
                            ElseIf nmea.Substring(3, 3).StartsWith("GGA") Then
                                _KANN_GGA = True
                            ElseIf nmea.Substring(3, 3).StartsWith("GSV") Then
                                _KANN_GSV = True
                            ElseIf nmea.Substring(3, 3).StartsWith("GSA") Then
                                _KANN_GSA = True
                            ElseIf nmea.Substring(3, 3).StartsWith("GST") Then
                                _KANN_GST = True
                            End If
                        End If
                    Next
                End SyncLock

                If lngLastIndex = -1 Then
                    ' do nothing
                Else
                    ' Everything up to the last valid sentence is dropped, including invalid
                    ' pieces before it. Later pieces are joined with line breaks and kept for
                    ' the next pass.
                    strNMEA = String.Empty
                    Try
                        ' If the last valid piece was the final one, the remainder is empty. A
                        ' buffer that ends in a line break leaves an empty last piece, so its
                        ' remainder is empty as well.
                        If lngLastIndex <> teile.Length - 1 Then
                            For i As Integer = lngLastIndex + 1 To teile.Length - 1
                                strNMEA = strNMEA & If(i > lngLastIndex + 1, Environment.NewLine, String.Empty) & teile(i)
                            Next ' i
                        End If
                    Catch exb As Exception
                        If System.Diagnostics.Debugger.IsAttached Then
                            System.Diagnostics.Debugger.Break()
                        End If
                    End Try
                End If
            End If

            Return strNMEA
        End If

    End Function

#End Region


End Class
