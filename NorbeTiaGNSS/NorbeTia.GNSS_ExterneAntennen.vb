' Defines receiver models for a GNSS surveying application as thin subclasses that fix an antenna
' type, a height offset and flags such as tilt measurement or level support, plus a generic
' receiver that reads NMEA text from an interface. Connecting that receiver opens the interface,
' optionally starts the controller's NTRIP stream and forwards each update to the device. It then
' starts a background thread that keeps appending raw text and sorting complete sentences into two
' locked buffers: standard sentences in _NmeaLines and ETC sentences in NonStandardNMEALines.
' Callers drain the standard buffer through Hole_NMEA_Daten. The Reach RS3 variant first pairs
' each GGA with the ETC sentence of the same UTC time and rewrites its position for a tilted pole.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Threading

''' <summary>
''' Reuses the Stonex S9 III compatible protocol unchanged; only the reported type and offset
''' differ.
''' </summary>
Public Class GNSS_GeoMax_Zenith20
    Inherits GNSS_Stonex_S9_III_kompatibel
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.GEOMAX_ZENITH20
        End Get
    End Property
    ''' <summary>
    ''' Höhenoffset zwischen Messpunkt und Antennenphasenzentrum in Metern
    ''' </summary>
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.0781
        End Get
    End Property
End Class

''' <summary>
''' Talks like the Alrinor GS14 base; only the type and the modem name differ.
''' </summary>
Public Class GNSS_GeoMax_Zenith25
    Inherits GNSS_Alrinor_GS14
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.GEOMAX_ZENITH25
        End Get
    End Property

    ''' <summary>
    ''' Cache for the modem name; empty or Nothing means not yet determined.
    ''' </summary>
    Private _Modembezeichnung As String

    Protected Overrides ReadOnly Property Modembezeichnung As String
        Get
            ' The lookup runs on first access and again on every later access while it yields an
            ' empty result, so a failed detection is retried instead of cached.
            If String.IsNullOrEmpty(_Modembezeichnung) Then
                _Modembezeichnung = Modembezeichnung_ermitteln("Cinterion PHS8")
            End If
            Return _Modembezeichnung
        End Get
    End Property
End Class

Public Class GNSS_GeoMax_Zenith35
    Inherits GNSS_Stonex_S9_III_kompatibel
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.GEOMAX_ZENITH35
        End Get
    End Property
    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Reports that a level reading is available; the tilt variant below inherits this.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>
''' Reports the same antenna type as the plain Zenith35, so the two are told apart only by
''' Verwendet_Schrägmessung, not by Antennentyp.
''' </summary>
Public Class GNSS_GeoMax_Zenith35_mit_Schrägmessung
    Inherits GNSS_GeoMax_Zenith35

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.GEOMAX_ZENITH35
        End Get
    End Property

    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>
''' Inherits all NR2 behaviour; only the reported type changes.
''' </summary>
Public Class GNSS_Altus_APS_NR3
    Inherits GNSS_Altus_APS_NR2

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.ALTUS_APS_NR3
        End Get
    End Property

End Class

Public Class GNSS_Altus_APS_NR4_mit_Schrägmessung
    Inherits GNSS_Altus_APS_NR4


    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.nicht_definiert
        End Get
    End Property

    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property

End Class

Public Class GNSS_externe_NMEA_Daten
    Inherits GNSS_Antenne_Basis
    ''' <summary>
    ''' Base delay in ms: the reader pauses four times this (200 ms) between reads, and the stop
    ''' path waits twice this (100 ms).
    ''' </summary>
    Private Const MilliSecondsWait As Integer = 50
    ''' <summary>
    ''' Shared between the caller and the reader thread; clearing it ends the reader loop at its
    ''' next check.
    ''' </summary>
    Private _lesen As Boolean = True
    ''' <summary>
    ''' Marks the current reader: a reader thread whose object is no longer stored here leaves its
    ''' loop, so starting a new reader retires the old one.
    ''' </summary>
    Private _Lesethread As Threading.Thread

    ''' <summary>
    ''' ETC sentences collected by the reader, locked on the list itself; this class only appends to
    ''' it and the Reach RS3 subclass reads and trims it.
    ''' </summary>
    Protected NonStandardNMEALines As New List(Of String)

    ''' <summary>
    ''' Each flag is set once a sentence of that type has been seen in the buffer and is never reset
    ''' in this class, not even on reconnect.
    ''' </summary>
    Private _KANN_GSV As Boolean
    Private _KANN_GSA As Boolean
    Private _KANN_GGA As Boolean
    Private _KANN_GGQ As Boolean
    Private _KANN_RMC As Boolean
    Private _KANN_LLQ As Boolean
    Private _KANN_GST As Boolean

    ''' <summary>
    ''' True only after a correction block was written to the device since corrections were last
    ''' connected or disconnected.
    ''' </summary>
    Private _Korrekturdaten_empfangen As Boolean

    ''' <summary>
    ''' False here, so this class never touches the NTRIP controller; the RTK subclass overrides it.
    ''' </summary>
    Protected Overridable ReadOnly Property mit_Korrekturdaten As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Buttonbezeichnung_Antenne_verbinden As String
        Get
            ' For a fixed COM connection the button text is the port name followed by öffnen, or
            ' schließen below.
            If Me.Verbindungsart = mögliche_Verbindungsarten.Fest_über_COM_Schnittstelle Then
                Return Me.COMPort + " öffnen"
            End If
            Return MyBase.Buttonbezeichnung_Antenne_verbinden

        End Get
    End Property

    Public Overrides ReadOnly Property Buttonbezeichnung_Antenne_trennen As String
        Get
            If Me.Verbindungsart = mögliche_Verbindungsarten.Fest_über_COM_Schnittstelle Then
                Return Me.COMPort + " schließen"
            End If
            Return MyBase.Buttonbezeichnung_Antenne_trennen
        End Get
    End Property

    Public Overrides ReadOnly Property Schnittstelle_konfigurierbar As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property NTRIP_Verbindung_konfigurierbar As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Order: the reader is stopped and the unread buffer cleared, the corrections handler is
    ''' removed before NTRIP stops, and the interface is closed last.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        AutoReceive(False)
        If mit_Korrekturdaten Then
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            Echtzeitkorrekturen_trennen()
        End If
        Schnittstelle_schließen()
    End Sub

    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        ' Disconnecting first means a repeated connect neither leaves an old reader running nor
        ' attaches the corrections handler a second time.
        Antenne_trennen()

        If Schnittstelle_öffnen() Then
            If mit_Korrekturdaten Then
                ' Settings are loaded before the NTRIP stream starts, and the handler is attached
                ' afterwards, so each later update is written to the device.
                Einstellungen.Laden()
                Echtzeitkorrekturen_verbinden()
                AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
            End If

            ' Reading starts only once the interface is open; if opening fails nothing is started
            ' and False is returned.
            AutoReceive(True)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True starts a new background reader; False signals the running one to stop, waits 100 ms and
    ''' empties the buffer of unread lines. Exceptions here are swallowed.
    ''' </summary>
    Private Sub AutoReceive(Status As Boolean)
        Try
            _lesen = Status
            If Status Then
                ' Background thread, so it does not keep the process alive; storing it in
                ' _Lesethread before Start makes any older reader leave its loop.
                Dim myThread = New Threading.Thread(New ThreadStart(AddressOf AutoReceive2)) With {.IsBackground = True}
                _Lesethread = myThread
                myThread.Start()
            Else
                System.Threading.Thread.Sleep(MilliSecondsWait * 2)
                SyncLock _NmeaLines
                    _NmeaLines.Clear()
                    _NmeaLines.TrimExcess()
                End SyncLock
            End If
        Catch ex As Exception
            ' Kann bei Schließen auftreten
        End Try
    End Sub

    ''' <summary>
    ''' Reader loop: text from Lese is appended to a carry-over string, complete sentences are cut
    ''' off and buffered, and the unfinished tail waits for the next round.
    ''' </summary>
    Private Sub AutoReceive2()
        Dim strData As String = ""

        Do While _lesen AndAlso Threading.Thread.CurrentThread Is _Lesethread
            Try
                strData &= Lese()

                If _lesen Then
                    Dim strOld As String = ""
                    ' GetNmeaString is applied until the string stops changing: each pass removes
                    ' text up to the last complete sentence, and once no line break or no complete
                    ' sentence remains, the result equals the input.
                    Do Until strOld = strData
                        strOld = strData
                        strData = GetNmeaString(strData)
                    Loop
                End If

                If _lesen Then
                    ' 200 ms pause while reading; the shorter pause is only reached when a stop
                    ' request arrived during this round.
                    System.Threading.Thread.Sleep(MilliSecondsWait * 4)
                Else
                    System.Threading.Thread.Sleep(MilliSecondsWait * 2)
                End If

            Catch ex As Exception
                ' Any other error stops reading and is logged, and the loop then ends. A
                ' ThreadAbortException is left to the runtime, which rethrows it at the end of the
                ' Catch block.
                If Not TypeOf ex Is ThreadAbortException Then
                    _lesen = False
                    NorbeTia.Basis.Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung der Antennendaten!", False)
                End If
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Cuts complete sentences out of the carry-over text and returns the rest. Example:
    ''' 'xx$GPGGA,...*hh', a line break, then '$GPGS' is trimmed to start at the '$' and split into
    ''' two pieces; the GGA piece is buffered and '$GPGS' is returned for the next read to complete.
    ''' </summary>
    Private Function GetNmeaString(strNMEA As String) As String
        Dim ixStar As Integer = strNMEA.IndexOf("$")

        ' No '$' at all: the whole text is discarded, since nothing in it can start a sentence.
        If ixStar < 0 Then Return String.Empty

        strNMEA = strNMEA.Substring(ixStar)
        ' VB Split on the platform line break; a stream with a different terminator yields one
        ' piece, and nothing is buffered until a matching break arrives.
        Dim strArr As String() = Split(strNMEA, Environment.NewLine)

        Dim ixCrLf As Integer = -1
        Dim i As Integer

        ' With a single piece there is no line break yet, so the possibly incomplete sentence is
        ' returned untouched apart from the trim.
        If strArr.Length > 1 Then
            For i = 0 To strArr.Length - 1
                If strArr(i).Length > 10 Then
                    ' A piece counts as complete when it is over 10 characters, starts with '$'
                    ' and has '*' three characters from its end, so two checksum characters
                    ' follow.
                    If strArr(i).StartsWith("$") AndAlso strArr(i).Substring(strArr(i).Length - 3, 1) = "*" Then
                        If strArr(i).StartsWith("$G") Then
                            ' The type is matched anywhere in the line, not only in the header.
                            ' ETC sentences also need the '$G' prefix to be kept, and other
                            ' complete sentences are dropped.
                            If strArr(i).Contains("GSV") OrElse strArr(i).Contains("GGQ") OrElse strArr(i).Contains("GGA") OrElse strArr(i).Contains("GSA") OrElse strArr(i).Contains("GST") Then
                                SyncLock _NmeaLines
                                    _NmeaLines.Add(strArr(i).Replace(Environment.NewLine, String.Empty))
                                End SyncLock
                            ElseIf strArr(i).Contains("ETC") Then
                                SyncLock NonStandardNMEALines
                                    NonStandardNMEALines.Add(strArr(i).Replace(Environment.NewLine, String.Empty))
                                End SyncLock
                            End If
                        End If
                        ' Remembers the last complete piece of any type; everything up to it is
                        ' consumed, including malformed pieces before it.
                        ixCrLf = i
                    End If
                End If
            Next

            SyncLock _NmeaLines
                ' Scans the whole buffer, not only the new lines, reading the three characters
                ' after '$' and the two-letter talker, e.g. 'GGA' in '$GPGGA'.
                For Each zeile In _NmeaLines
                    If zeile.Length > 6 Then
                        If zeile.Substring(3, 3).StartsWith("GGQ") Then
                            _KANN_GGQ = True
                        ElseIf zeile.Substring(3, 3).StartsWith("GGA") Then
                            _KANN_GGA = True
                        ElseIf zeile.Substring(3, 3).StartsWith("GSV") Then
                            _KANN_GSV = True
                        ElseIf zeile.Substring(3, 3).StartsWith("GSA") Then
                            _KANN_GSA = True
                        ElseIf zeile.Substring(3, 3).StartsWith("GST") Then
                            _KANN_GST = True
                        End If
                    End If
                Next
            End SyncLock

            ' The carried-over pieces are joined with line breaks.
            If ixCrLf <> -1 Then
                ' Only pieces after the last complete one survive, so the result is empty if the
                ' final piece was complete. Without any complete piece ixCrLf stays -1 and the
                ' trimmed text is returned as it is.
                strNMEA = String.Empty

                Try
                    If ixCrLf <> strArr.Length - 1 Then
                        For i = ixCrLf + 1 To strArr.Length - 1
                            strNMEA &= If(i > ixCrLf + 1, Environment.NewLine, String.Empty) & strArr(i)
                        Next
                    End If
                Catch ex As Exception
                    If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break() 'bei meinem test war noch einmal der echte stringanfang da, aber wohl nicht vollständig 
                End Try
            End If

        End If

        Return strNMEA
    End Function

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EXTERNE_NMEA_DATEN
        End Get
    End Property

    Public Overrides Function Echtzeitkorrekturen_unterstützt() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The flag is reset on both connect and disconnect, so Echtzeitkorrekturen_verbunden turns
    ''' True only after the first correction of the new session is sent.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        If mit_Korrekturdaten Then ControllerNTRIP.StopNTRIP()
        _Korrekturdaten_empfangen = False
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        _Korrekturdaten_empfangen = False
        If mit_Korrekturdaten Then ControllerNTRIP.StartNTRIP()
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return _Korrekturdaten_empfangen
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Hands out each buffered line once: copying and clearing happen under the same lock, so the
    ''' reader cannot add a line between the two.
    ''' </summary>
    Public Overrides Function Hole_NMEA_Daten() As List(Of String)
        Dim tmpList As New List(Of String)
        SyncLock _NmeaLines
            tmpList.AddRange(_NmeaLines)
            _NmeaLines.Clear()
            _NmeaLines.TrimExcess()
        End SyncLock

        Return tmpList
    End Function


    Public Overrides ReadOnly Property KANN_GSV As Boolean
        Get
            Return _KANN_GSV
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GSA As Boolean
        Get
            Return _KANN_GSA
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GGA As Boolean
        Get
            Return _KANN_GGA
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GGQ As Boolean
        Get
            Return _KANN_GGQ
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_RMC As Boolean
        Get
            Return _KANN_RMC
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_LLQ As Boolean
        Get
            Return _KANN_LLQ
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_GST As Boolean
        Get
            Return _KANN_GST
        End Get
    End Property

    Public Overrides ReadOnly Property KANN_INET_und_RTK_Einstellungen_selbst_verwalten As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Runs on the NTRIP controller's update event. A failed write leaves the received flag
    ''' unchanged, and the exception is not passed on.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
        If mit_Korrekturdaten Then
            Try
                Schreibe(ControllerNTRIP.MostRecentCorrections, False)
                _Korrekturdaten_empfangen = True
            Catch ex As Exception
                If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
            End Try
        End If
    End Sub

End Class

''' <summary>
''' Turns on mit_Korrekturdaten, so connect and disconnect also start, subscribe to and stop the
''' controller's NTRIP stream.
''' </summary>
Public Class GNSS_externe_NMEA_Daten_mit_RTK
    Inherits GNSS_externe_NMEA_Daten

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EXTERNE_NMEA_DATEN_mit_RTK
        End Get
    End Property

    Protected Overrides ReadOnly Property mit_Korrekturdaten As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property NTRIP_Verbindung_konfigurierbar As Boolean
        Get
            Return True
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
End Class

Public Class GNSS_Emlid_RX
    Inherits GNSS_externe_NMEA_Daten_mit_RTK

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EMLID_RX
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.145
        End Get
    End Property
End Class

''' <summary>
''' Uses the plain NMEA reader without corrections, unlike the RX and RS3.
''' </summary>
Public Class GNSS_Emlid_Reach_RS2
    Inherits GNSS_externe_NMEA_Daten

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EMLID_REACH_RS2
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.134
        End Get
    End Property
End Class

Public Class GNSS_Emlid_Reach_RS3
    Inherits GNSS_externe_NMEA_Daten_mit_RTK

    ''' <summary>
    ''' Pole height from Schrägmessung_initialisiere_Antennenhöhe; until that is called, tilt
    ''' corrections use zero.
    ''' </summary>
    Private _Antennenhöhe As Double = 0.0
    ''' <summary>
    ''' Refreshed only when Antenne_korrigiert_aktuell_Schrägstellung is read; NaN means no valid
    ''' tilt at that moment.
    ''' </summary>
    Private _Richtungswinkel As Double = Double.NaN
    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EMLID_REACH_RS3
        End Get
    End Property

    Public Overrides ReadOnly Property Höhenoffset As Double
        Get
            Return 0.134
        End Get
    End Property

    Public Overrides Sub Schrägmessung_initialisiere_Antennenhöhe(Antennenhöhe As Double)
        _Antennenhöhe = Antennenhöhe
    End Sub

    ''' <summary>
    ''' Reading this property also refreshes the value returned by Richtungswinkel.
    ''' </summary>
    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            SyncLock NonStandardNMEALines
                ' Only the newest ETC sentence counts. A third field of '30' is the case treated
                ' as valid tilt, and the direction is the fifth field plus 100.0; any other value,
                ' or no ETC sentence, gives NaN.
                Dim aktuelleDaten = NonStandardNMEALines.Where(Function(x) x.Contains("ETC,")).LastOrDefault()
                If aktuelleDaten IsNot Nothing Then
                    Dim aufgesplittet = aktuelleDaten.Split(CChar(","))
                    If aufgesplittet(2) = "30" Then
                        _Richtungswinkel = NorbeTia.Basis.Funktionen.StringToDouble(aufgesplittet(4), False) + 100.0
                        Return True
                    Else
                        _Richtungswinkel = Double.NaN
                        Return False
                    End If
                Else
                    _Richtungswinkel = Double.NaN
                    Return False
                End If
            End SyncLock
        End Get
    End Property


    Public Overrides ReadOnly Property Richtungswinkel As Double
        Get
            ' Returns the value from the last read of Antenne_korrigiert_aktuell_Schrägstellung;
            ' nothing is recomputed here.
            If Not Double.IsNaN(_Richtungswinkel) Then
                Return _Richtungswinkel
            Else
                Return Double.NaN
            End If
        End Get
    End Property

    ''' <summary>
    ''' Direction and stakeout in antenna direction follow Verwendet_Schrägmessung, which the tilt
    ''' subclass below sets to True.
    ''' </summary>
    Public Overrides ReadOnly Property Unterstützt_Richtungswinkel As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Absteckung_in_Antennenrichtung As Boolean
        Get
            Return Verwendet_Schrägmessung
        End Get
    End Property

    ''' <summary>
    ''' With tilt measurement, each GGA line is rewritten from the ETC line with the same UTC
    ''' time. A GGA without an ETC line is passed on like one without valid tilt once a later GGA
    ''' has been paired. Otherwise the first GGA with no such ETC line yet stops delivery there. That line and all
    ''' later ones stay buffered, so a later call can pair them once the ETC line has arrived.
    ''' </summary>
    Public Overrides Function Hole_NMEA_Daten() As List(Of String)
        If Verwendet_Schrägmessung Then
            Dim tmpList As New List(Of String)
            SyncLock _NmeaLines
                ' Starts at the last index, so without a stop the whole buffer is delivered; an
                ' empty buffer gives -1 and an empty list.
                Dim letzterIndex As Integer = _NmeaLines.Count - 1
                ' Locks nest with _NmeaLines outside and NonStandardNMEALines inside; other code
                ' taking both must keep this order to avoid a deadlock.
                SyncLock NonStandardNMEALines
                    For i = 0 To _NmeaLines.Count - 1
                        Dim _Datensatz As New GNSS_Datensatz(_NmeaLines(i), True)
                        If _Datensatz.Art = GNSS_Datensatz.mögliche_Arten.GGA_GNSS_Positionsdaten Then
                            ' Pairing is by text: the ETC line must contain 'ETC,' and the GGA's
                            ' UTC time string somewhere in it.
                            Dim NonStandardNMEA = NonStandardNMEALines.Where(Function(x As String) x.Contains("ETC,") AndAlso x.Contains(_Datensatz.Daten_GGA.UTC_Zeit)).FirstOrDefault()
                            If NonStandardNMEA IsNot Nothing Then
                                Dim datenArr = NonStandardNMEA.Split(CChar(","))
                                If datenArr(2) = "30" Then
                                    ' Fields six and seven of the ETC line and the pole height
                                    ' give the shift; Item1 and Item2 go with latitude and
                                    ' longitude into the geographic correction, and Item3 is the
                                    ' vertical shift.
                                    Dim sz = Funktionen.GNSS_Schrägmessungsverschub_berechnen(NorbeTia.Basis.Funktionen.StringToDouble(datenArr(5), False), NorbeTia.Basis.Funktionen.StringToDouble(datenArr(6), False), _Antennenhöhe)
                                    Dim höhenverschub = sz.Item3
                                    Dim korrigiert = Funktionen.GNSS_Koordinatenkorrektur_geografisch(_Datensatz.Daten_GGA.Breite, _Datensatz.Daten_GGA.Länge, sz.Item1, sz.Item2)

                                    ' The written height is the GGA altitude plus geoid
                                    ' undulation, i.e. the height above the ellipsoid, plus the
                                    ' vertical shift of the tilt.
                                    _NmeaLines(i) = GNSS_Antenne_Basis.Schrägmesswerte_in_GGA_eintragen(_NmeaLines(i), korrigiert.Item1, korrigiert.Item2, _Datensatz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel + _Datensatz.Daten_GGA.Geoidundulation + höhenverschub)
                                Else
                                    ' No valid tilt: the position is passed as NaN, and the pole
                                    ' height is subtracted from the ellipsoidal height instead of
                                    ' a tilt shift.
                                    _NmeaLines(i) = GNSS_Antenne_Basis.Schrägmesswerte_in_GGA_eintragen(_NmeaLines(i), Double.NaN, Double.NaN, _Datensatz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel + _Datensatz.Daten_GGA.Geoidundulation - _Antennenhöhe)
                                End If
                            Else
                                ' If any later buffered GGA already has its ETC line, this GGA is
                                ' handled like one without valid tilt instead of holding up
                                ' delivery.
                                Dim später_gepaart As Boolean = _NmeaLines.Skip(i + 1).Select(Function(z As String) New GNSS_Datensatz(z, True)).Any(
                                    Function(d As GNSS_Datensatz) d.Art = GNSS_Datensatz.mögliche_Arten.GGA_GNSS_Positionsdaten AndAlso NonStandardNMEALines.Any(Function(x As String) x.Contains("ETC,") AndAlso x.Contains(d.Daten_GGA.UTC_Zeit)))
                                If später_gepaart Then
                                    _NmeaLines(i) = GNSS_Antenne_Basis.Schrägmesswerte_in_GGA_eintragen(_NmeaLines(i), Double.NaN, Double.NaN, _Datensatz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel + _Datensatz.Daten_GGA.Geoidundulation - _Antennenhöhe)
                                Else
                                    ' Stop before this GGA: it and all later lines, non-GGA ones
                                    ' included, stay buffered and unrewritten. Example: GSV, GGA
                                    ' t1 with ETC, GGA t2 without delivers GSV and the rewritten
                                    ' t1 and keeps t2; at i = 0 nothing is delivered.
                                    letzterIndex = i - 1
                                    Exit For
                                End If
                            End If

                        End If
                    Next
                End SyncLock
                If letzterIndex >= 0 Then
                    For s = 0 To letzterIndex
                        tmpList.Add(_NmeaLines(s))
                    Next
                    ' Delivered lines are removed, so each is handed out once.
                    _NmeaLines.RemoveRange(0, letzterIndex + 1)

                    SyncLock NonStandardNMEALines
                        ' The ETC buffer is trimmed only after a delivery: above 1000 entries the
                        ' oldest 900 go, e.g. 1005 leaves 105.
                        If NonStandardNMEALines.Count > 1000 Then
                            NonStandardNMEALines.RemoveRange(0, 900)
                        End If
                    End SyncLock
                End If
            End SyncLock
            Return tmpList
        Else
            ' Without tilt the ETC lines are not needed, so they are discarded on each call and
            ' the plain drain of the base class is used.
            SyncLock NonStandardNMEALines
                NonStandardNMEALines.Clear()
            End SyncLock
            Return MyBase.Hole_NMEA_Daten()
        End If
    End Function
End Class

''' <summary>
''' Enables the pairing path of Hole_NMEA_Daten and, through Verwendet_Schrägmessung, direction
''' support.
''' </summary>
Public Class GNSS_Emlid_Reach_RS3_mit_Schrägmessung
    Inherits GNSS_Emlid_Reach_RS3

    Public Overrides ReadOnly Property Antennentyp As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return mögliche_Antennentypen.EMLID_REACH_RS3_mit_Schrägmessung
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Libelle As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Verwendet_Schrägmessung As Boolean
        Get
            Return True
        End Get
    End Property

End Class
