' Simulates a GNSS antenna by replaying NMEA sentences from a text file named gps.txt.
' Antenne_verbinden finds the file, opens it for shared reading, and scans every line once to
' decide which sentence types the KANN_* properties report; the reader is kept open afterwards.
' Each Hole_NMEA_Daten call reads the next few lines from that same reader, rewinding at end of
' file so the recording loops, then cleans and filters them. Antenne_trennen closes the reader and
' stream and clears the connected flag. The NTRIP correction path and GGA substitution run only
' when Korrekturdaten_DEBUG is True, and it returns False here.
Imports System.Windows.Forms

Public Class GNSS_Antennendummy
    Inherits GNSS_Antenne_Basis

    Public Overrides ReadOnly Property Antennentyp() As GNSS_Antenne_Basis.mögliche_Antennentypen
        Get
            Return GNSS_Antenne_Basis.mögliche_Antennentypen.Antennendummy
        End Get
    End Property

    Public Overrides ReadOnly Property Schnittstelle_konfigurierbar As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The _KANN_* fields are all reset and then set only by the file scan in Antenne_verbinden, so
    ''' before the first successful connect every KANN_* property reports False.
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

    Public Overrides ReadOnly Property KANN_INET_und_RTK_Einstellungen_selbst_verwalten As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Verbindungstest As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property BRIMETO_TPSDK_Treiber() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_GSM_Telefonverbindung As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Empty, which matches Unterstützt_Verbindungstest returning False.
    ''' </summary>
    Public Overrides Sub Verbindungstest()
    End Sub

    ''' <summary>
    ''' The parameter is ignored. Exceptions while closing are swallowed so the connected flag is
    ''' always cleared. The fields keep their disposed objects, so Hole_NMEA_Daten depends on
    ''' Antenne_verbunden being False to avoid reading from them.
    ''' </summary>
    Public Overrides Sub Antenne_trennen(Optional nur_Geräteverbindung_trennen As Boolean = False)
        Try
            If _Daten_aus_Datei_StreamReader IsNot Nothing Then
                _Daten_aus_Datei_StreamReader.Close()
                _Daten_aus_Datei_StreamReader.Dispose()
            End If

            If _Daten_aus_Datei_FileStream IsNot Nothing Then
                _Daten_aus_Datei_FileStream.Close()
                _Daten_aus_Datei_FileStream.Dispose()
            End If
        Catch ex As Exception
        End Try

        ' Only when the NTRIP path was started in Antenne_verbinden is the handler removed and
        ' NTRIP stopped, mirroring the order used there.
        If Korrekturdaten_DEBUG Then
            RemoveHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten

            ControllerNTRIP.StopNTRIP()
        End If

        _Antenne_Verbunden = False
    End Sub

    ''' <summary>
    ''' This single switch gates NTRIP start and stop, what ControllerNTRIPVerwenden and
    ''' NTRIP_Verbindung_konfigurierbar report, and the GPGGA replacement in Hole_NMEA_Daten.
    ''' </summary>
    Private ReadOnly Property Korrekturdaten_DEBUG As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ControllerNTRIPVerwenden As Boolean
        Get
            Return Korrekturdaten_DEBUG
        End Get
    End Property
    Public Overrides ReadOnly Property NTRIP_Verbindung_konfigurierbar() As Boolean
        Get
            Return Korrekturdaten_DEBUG
        End Get
    End Property

    Private _KorrekturdatenEmpfangen As Boolean = False
    ''' <summary>
    ''' Has an empty body. It is a named method so that Antenne_trennen can remove the same delegate
    ''' that Antenne_verbinden adds.
    ''' </summary>
    Private Sub Sende_aktuelle_Korrekturdaten()
    End Sub

    Private _NMEA_Daten As New List(Of String)
    ''' <summary>
    ''' This stream and its reader belong to this instance and stay open between Hole_NMEA_Daten
    ''' calls. They are disposed on every reconnect and disconnect.
    ''' </summary>
    Private _Daten_aus_Datei_FileStream As System.IO.FileStream = Nothing
    Private _Daten_aus_Datei_StreamReader As System.IO.StreamReader = Nothing

    Private _Antenne_Verbunden As Boolean = False
    ''' <summary>
    ''' Returns the resulting connected state. It returns False with no message if no file is found
    ''' and none is chosen, and it shows a warning if the chosen file is missing or cannot be read.
    ''' </summary>
    Public Overrides Function Antenne_verbinden(Optional nur_Geräteverbindung_initialisieren As Boolean = False) As Boolean
        Dim dateiname As String = String.Empty

        Try
            _Antenne_Verbunden = False

            ' The program directory is searched before the parameter directory. The result is
            ' written to the shared Antennendummy_Datei so the chosen path stays visible to the
            ' rest of the program.
            Globale_Objekte.Antennendummy_Datei = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "gps.txt")
            If IO.File.Exists(Globale_Objekte.Antennendummy_Datei) = False Then
                Globale_Objekte.Antennendummy_Datei = IO.Path.Combine(Globale_Objekte.ParameterPfad, "gps.txt")
            End If
            If IO.File.Exists(Globale_Objekte.Antennendummy_Datei) = False Then
                Globale_Objekte.Antennendummy_Datei = String.Empty
            End If

            ' When neither location has the file, Verbindungseinstellungen_anzeigen is called. If
            ' Antennendummy_Datei is still empty after it returns, connecting fails.
            If Globale_Objekte.Antennendummy_Datei = String.Empty Then
                Verbindungseinstellungen_anzeigen(IntPtr.Zero)  'NMEA-Datei
                If Globale_Objekte.Antennendummy_Datei = String.Empty Then
                    Return False
                Else
                    dateiname = Globale_Objekte.Antennendummy_Datei
                End If
            Else
                dateiname = Globale_Objekte.Antennendummy_Datei
            End If

            ' Resetting these before the scan keeps capabilities from a previously loaded file
            ' from carrying over.
            _KANN_GGA = False
            _KANN_GGQ = False
            _KANN_GSV = False
            _KANN_GSA = False
            _KANN_GST = False
            _KANN_LLQ = False
            _KANN_RMC = False

            ' The file is checked again because a path chosen in the dialog may not exist.
            If IO.File.Exists(dateiname) Then
                'Der Stream wird mit FileShare.ReadWrite geöffnet, damit die Datei auch dann gelesen werden kann,
                'wenn sie noch von einer anderen Stelle geöffnet ist.

                If _Daten_aus_Datei_StreamReader IsNot Nothing Then _Daten_aus_Datei_StreamReader.Dispose()
                If _Daten_aus_Datei_FileStream IsNot Nothing Then _Daten_aus_Datei_FileStream.Dispose()
                ' Any reader or stream from an earlier connect has already been disposed above, so
                ' repeated connects do not hold several handles on the file.
                _Daten_aus_Datei_FileStream = New System.IO.FileStream(dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                _Daten_aus_Datei_StreamReader = New System.IO.StreamReader(_Daten_aus_Datei_FileStream, System.Text.Encoding.Default)

                _NMEA_Daten.Clear()
                _NMEA_Daten.TrimExcess()
                ' The whole file is read here, which leaves the reader at end of stream. The first
                ' Hole_NMEA_Daten call therefore rewinds to the start before reading.
                Do Until _Daten_aus_Datei_StreamReader.EndOfStream
                    Dim line As String = _Daten_aus_Datei_StreamReader.ReadLine()
                    ' Text before the "$" is cut off, for example "12:00:01 $GPGGA,..." becomes
                    ' "$GPGGA,...". Lines without "$" are left as they are and usually match no
                    ' type.
                    If line.IndexOf("$") >= 1 Then
                        line = line.Substring(line.IndexOf("$")).Trim
                    End If
                    ' Length > 6 makes Substring(3, 3) safe. Characters 3 to 5 are the sentence
                    ' type after "$" and the two-letter talker, so both "$GPGGA" and "$GNGGA" set
                    ' _KANN_GGA.
                    If line.Length > 6 Then
                        If line.Substring(3, 3).StartsWith("GGQ") Then
                            _KANN_GGQ = True
                        ElseIf line.Substring(3, 3).StartsWith("GGA") Then
                            _KANN_GGA = True
                        ElseIf line.Substring(3, 3).StartsWith("GSV") Then
                            _KANN_GSV = True
                        ElseIf line.Substring(3, 3).StartsWith("GSA") Then
                            _KANN_GSA = True
                        ElseIf line.Substring(3, 3).StartsWith("GST") Then
                            _KANN_GST = True
                        ElseIf line.Substring(3, 3).StartsWith("LLQ") Then
                            _KANN_LLQ = True
                        ElseIf line.Substring(3, 3).StartsWith("RMC") Then
                            _KANN_RMC = True
                        End If
                    End If
                Loop
                ' The handler is added only after NTRIP is started, as the existing note says.
                If Korrekturdaten_DEBUG Then
                    Einstellungen.Laden()
                    ControllerNTRIP.StartNTRIP()
                    _KorrekturdatenEmpfangen = False
                    'Erst jetzt Datenversand an Software starten
                    AddHandler ControllerNTRIP.CorrectionsUpdate, AddressOf Sende_aktuelle_Korrekturdaten
                End If

                ' The connection counts as established only after the file has been opened and
                ' fully scanned.
                _Antenne_Verbunden = True
            Else
                MessageBox.Show("Die Datei '" & dateiname & "' mit den NMEA-Daten wurde nicht gefunden!" & Environment.NewLine & Environment.NewLine &
                                "Bitte geben Sie in den Grundeinstellungen eine vorhandene Datei an.", "Hinweis",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                _Antenne_Verbunden = False
            End If
        Catch ex As Exception
            'Fehlermeldungen anzeigen
            Dim txt As String = "Datei '" & dateiname & "' konnte nicht geöffnet werden!" & Environment.NewLine & Environment.NewLine &
                                "Fehlermeldung: " & ex.Message
            ' Any exception during opening or scanning is shown with its message and leaves the
            ' dummy disconnected.
            MessageBox.Show(txt, "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            _Antenne_Verbunden = False
        End Try

        Return Antenne_verbunden
    End Function

    Public Overrides ReadOnly Property Antenne_verbunden As Boolean
        Get
            Return _Antenne_Verbunden
        End Get
    End Property

    ''' <summary>
    ''' Corrections share the antenna connection, so disconnecting them closes the file as well.
    ''' </summary>
    Public Overrides Sub Echtzeitkorrekturen_trennen()
        Antenne_trennen(False)
    End Sub

    Public Overrides Sub Echtzeitkorrekturen_verbinden()
        ' This reruns the full connect, including the file search, reopening and rescan, which
        ' also restarts playback from the beginning.
        Antenne_verbinden() 'Eine Verbindung ist ausreichend, beide Systeme laufen gleichzeitig
    End Sub

    Public Overrides ReadOnly Property Echtzeitkorrekturen_verbunden As Boolean
        Get
            Return Antenne_verbunden
        End Get
    End Property

    ''' <summary>
    ''' Reads batches of 4 lines until at least 4 usable sentences have accumulated or more than 50
    ''' ms have passed. At least one batch always runs. The result can hold more than 4 entries: for
    ''' example, a first batch that keeps 3 sentences followed by a second batch that keeps 4
    ''' returns 7. When disconnected, the list is empty.
    ''' </summary>
    Public Overrides Function Hole_NMEA_Daten() As List(Of String)
        Dim NMEA_Sätze As New List(Of String)
        Dim timer As New Stopwatch
        timer.Start()

        If Antenne_verbunden AndAlso _Daten_aus_Datei_StreamReader IsNot Nothing Then
            Dim zeilen As Integer = 4
            Do Until NMEA_Sätze.Count >= zeilen
                For i As Integer = 1 To zeilen
                    ' Rewinding at end of stream makes the recording play in an endless loop. With
                    ' an empty file, ReadLine yields Nothing, nothing is added, and the call ends
                    ' only through the 50 ms limit with an empty list.
                    If _Daten_aus_Datei_StreamReader.EndOfStream Then
                        _Daten_aus_Datei_StreamReader.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
                    End If
                    Dim zeile As String = _Daten_aus_Datei_StreamReader.ReadLine()
                    If zeile IsNot Nothing Then NMEA_Sätze.Add(zeile)
                Next

                If NMEA_Sätze.Count > 0 Then
                    ' The loop runs backwards so that RemoveAt does not shift indices that have
                    ' not been visited yet.
                    For index As Integer = NMEA_Sätze.Count - 1 To 0 Step -1
                        Dim pos As Integer = NMEA_Sätze(index).IndexOf("$") 'Manchmal ist der NMEA-Satz verstümmelt, weil er genau zwischen zwei empfangenen Zeichensequenzen getrennt wurde
                        ' pos = 0 keeps the line unchanged, pos >= 1 cuts leading text, and pos <
                        ' 0 drops the line.
                        If pos >= 1 Then
                            'Leerzeichen vor dem $-Zeichen entfernen
                            NMEA_Sätze(index) = NMEA_Sätze(index).Substring(pos).Trim
                        ElseIf pos < 0 Then
                            'Ungültige Zeilen entfernen
                            NMEA_Sätze.RemoveAt(index)
                        End If
                    Next
                End If

                If NMEA_Sätze.Count > 0 Then
                    For index As Integer = NMEA_Sätze.Count - 1 To 0 Step -1
                        Dim löschen As Boolean = False
                        ' Lines of 6 characters or fewer are never removed by this filter. The
                        ' length check keeps Substring(1, 5) in range.
                        If NMEA_Sätze.Item(index).Length > 6 Then
                            If NMEA_Sätze.Item(index).StartsWith("$PLEI") OrElse
                                   NMEA_Sätze.Item(index).StartsWith("$PSIC") Then
                                löschen = True
                            Else
                                ' Substring(1, 5) is talker plus type, for example "GNGGA" from
                                ' "$GNGGA,...". GLGGA and the GP/GL GGQ sentences are always
                                ' dropped.
                                Select Case NMEA_Sätze.Item(index).Substring(1, 5)
                                    Case "GLGGA", "GPGGQ", "GLGGQ" 'Ausnahme wegen Kompatibilität mit CHC
                                        löschen = True
                                    Case "GNGGA" 'GLOBAL: Kombiniert verwendet für GPS und GLONASS
                                        ' GNGGA is dropped once any GPGGA has been seen. Because
                                        ' the scan runs backwards, in a batch [$GNGGA, $GPGGA] the
                                        ' GPGGA sets the flag first and the GNGGA is then removed.
                                        löschen = GPGGA_vorhanden
                                    Case "GPGGA" 'GPS
                                        GPGGA_vorhanden = True
                                End Select
                            End If
                        End If
                        If löschen Then
                            NMEA_Sätze.RemoveAt(index)
                        End If
                    Next
                End If
                ' The time check follows each complete batch, so one slow batch can exceed 50 ms
                ' before the loop stops.
                If timer.ElapsedMilliseconds > 50 Then
                    'Zeitabbruch wegen extremen Leistungsproblemen bei 3 erfolgreichen Messungen mit durchschnittlich 3m Genauigkeit
                    Exit Do
                End If
            Loop
        End If

        ' A GPGGA sentence is replaced by a fixed fix line stamped with the current hour minus one
        ' plus the current minutes and seconds, and a checksum from Funktionen.GetNMEAChecksum is
        ' appended.
        If Korrekturdaten_DEBUG Then
            For ix As Integer = 0 To NMEA_Sätze.Count - 1
                If NMEA_Sätze(ix).StartsWith("$GPGGA") Then
                    Dim erster_satz As String = "$GPGGA," & (Now.Hour - 1).ToString.PadLeft(2, "0"c) & Now.ToString("mmss") & ".00,5131.01528235,N,00619.17325657,E,4,13,0.8,24.809,M,47.392,M,2.0,"
                    NMEA_Sätze(ix) = erster_satz & Funktionen.GetNMEAChecksum(erster_satz)
                End If
            Next
        End If

        Return NMEA_Sätze
    End Function

    Public Overrides ReadOnly Property Akkuabfrage_2_Akkus_vorhanden As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' -1 for remaining time and for AkkuStatus signals no battery data, consistent with
    ''' Unterstützt_Akkuabfrage being False.
    ''' </summary>
    Public Overrides ReadOnly Property Akkuabfrage_Restdauer As Single
        Get
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' This field is never assigned in this class, so the property returns the default Date.
    ''' _BatteryStatus1 and _BatteryStatus2 likewise stay 0.
    ''' </summary>
    Private _BatteryStatus_Prüfuhrzeit As DateTime = Nothing
    Public Overrides ReadOnly Property Akkuabfrage_Prüfuhrzeit As Date
        Get
            Return _BatteryStatus_Prüfuhrzeit
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuStatus As Single '0...5V
        Get
            Return -1
        End Get
    End Property

    Private _BatteryStatus1 As Single '0...5V
    Public Overrides ReadOnly Property AkkuStatus1 As Single '0...5V
        Get
            Return _BatteryStatus1
        End Get
    End Property

    Private _BatteryStatus2 As Single '0...5V
    Public Overrides ReadOnly Property AkkuStatus2 As Single '0...5V
        Get
            Return _BatteryStatus2
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuAktiv1 As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AkkuAktiv2 As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub Akkuabfrage(Optional ByVal mit_Progressbar As Boolean = False)
    End Sub

    Public Overrides ReadOnly Property Unterstützt_Akkuabfrage As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This flag is only ever set to True, in Hole_NMEA_Daten, and this class never resets it. Once
    ''' any GPGGA has been seen, every later GNGGA is dropped, even across reconnects.
    ''' </summary>
    Private GPGGA_vorhanden As Boolean = False

    Public Overrides ReadOnly Property Höhenoffset() As Double
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property Mountpointliste_unterstützt() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Unterstützt_Libelle() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' NaN is returned for both tilt angles, matching Unterstützt_Libelle returning False.
    ''' </summary>
    Public Overrides ReadOnly Property Libelle_Winkel_X As Double
        Get
            Return Double.NaN
        End Get
    End Property

    Public Overrides ReadOnly Property Libelle_Winkel_Y As Double
        Get
            Return Double.NaN
        End Get
    End Property

    Public Overrides ReadOnly Property Verwendet_Schrägmessung() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Antenne_korrigiert_aktuell_Schrägstellung As Boolean
        Get
            Return False
        End Get
    End Property
End Class
