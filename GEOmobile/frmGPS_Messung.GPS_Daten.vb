' Produces the NMEA sentences that drive the GPS measurement form, feeds them through one parser,
' and runs the measurement start/stop cycle on top of that. GPS_NMEA_Daten_holen takes its
' sentences from one of three sources, in this order: simulated sentences from GPSDummy.txt, up to
' eight lines per call from a replay file, or the connected antenna. All three go to
' Daten_auswerten, which logs, parses and collects the records in _GPS_Daten and, while
' Messung_läuft is set, adds epochs to the _Messung_* lists and can stop the measurement
' automatically. cmdMessung_StartStop_Click resets those lists and sets Messung_läuft only as its
' last step. On stop it runs Nachmessung_prüfen, which compares each epoch with the mean.
Imports NorbeTia.GNSS
Imports Renvaren.Controls.DetailView

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Returns True only when it has injected a full simulated sentence set; the caller then skips
    ''' every other source. The INI flag and the file lines are loaded once into fields and reused
    ''' on later calls.
    ''' </summary>
    Private Function GPS_Dummymodus() As Boolean
        Dim Breite As Double
        Dim Länge As Double
        If _GPS_Dummymodus Is Nothing Then
            _GPS_Dummymodus = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_DummyModus)
        End If
        If _GPS_Dummymodus = "1" Then
            If _GPS_Dummymodus_Daten Is Nothing Then
                _GPS_Dummymodus_Daten = Funktionen.Textdatei_einlesen(IO.Path.Combine(Globale_Objekte.ProgrammPfad, "GPSDummy.txt"))
            End If
            ' Each file line must be "east;north;height". A line with a different field count
            ' advances the shared index and yields False, so that call produces no data and the
            ' next call tries the next line.
            If _GPS_Dummymodus_Daten.Count > 0 Then
                ' Wraps the global index to the first line once it runs past the end, so the file
                ' plays in a loop.
                If Globale_Objekte.GPS_Dummymodus_Index > _GPS_Dummymodus_Daten.Count - 1 Then
                    Globale_Objekte.GPS_Dummymodus_Index = 0
                End If
                Dim Werte() As String = _GPS_Dummymodus_Daten(Globale_Objekte.GPS_Dummymodus_Index).Split(";"c)
                If Werte.Length <> 3 Then
                    Globale_Objekte.GPS_Dummymodus_Index += 1
                    Return False
                End If
                ' Heights are offset by the South S82V antenna, so any other antenna object is
                ' replaced first.
                If Globale_Objekte.GPS_Antenne Is Nothing OrElse Globale_Objekte.GPS_Antenne.Antennentyp <> GNSS_Antenne_Basis.mögliche_Antennentypen.South_S82V Then
                    Globale_Objekte.GPS_Antenne = New GNSS_South_S82V()
                End If
                ' Shifts the local hour back by 2 during daylight saving time and by 1 otherwise,
                ' wrapping with +24 Mod 24. Example: 01:15:30 in summer gives (1-2+24) Mod 24 =
                ' 23, so "231530.00".
                Dim Zeit As String = ((Now.Hour - If(Now.IsDaylightSavingTime(), 2, 1) + 24) Mod 24).ToString().PadLeft(2, "0"c) & Now.Minute.ToString().PadLeft(2, "0"c) & Now.Second.ToString().PadLeft(2, "0"c) & ".00"
                Dim Ost As Double = CDbl(Werte(0).Replace(".", ","))
                Dim Nord As Double = CDbl(Werte(1).Replace(".", ","))
                Dim Höhe As String = (CDbl(Werte(2).Replace(".", ",")) + Globale_Objekte.GPS_Antenne.Höhenoffset).ToString().Replace(",", ".")
                Dim Zufall As New Random(Now.Millisecond)
                ' Random.Next excludes its upper bound, so the accuracy text is "0.005" to
                ' "0.008".
                Dim Genauigkeit As String = "0.00" & CStr(Zufall.Next(5, 9))
                ' Treats the file values as UTM and converts them in place to geographic latitude
                ' and longitude. Those are then formatted as degree-minute strings with a dot
                ' separator.
                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_UTM_Geografisch(Ost, Nord, Breite, Länge)
                Dim Breite_Text As String = NorbeTia.GNSS.Funktionen.ConvertDecimalToDegreeMinutesString(Breite).Replace(",", ".")
                Dim Länge_Text As String = NorbeTia.GNSS.Funktionen.ConvertDecimalToDegreeMinutesString(Länge).Replace(",", ".")
                Dim GGA As String = "$GPGGA," & Zeit & "," & Breite_Text & ",N," & Länge_Text & ",E,4,13,0.8," & Höhe & ",M,0.000,M,2.0,0112*"
                Dim GST As String = "$GNGST," & Zeit & ",0.001,0.009,0.006,20.4," & Genauigkeit & ",0.009,0.016*"
                Dim Datensätze As New List(Of String)
                Datensätze.Add("$GNGSA,A,3,1,6,19,11,22,32,3,,,,,,1.6,0.8,1.4*1B")
                Datensätze.Add("$GNGSA,A,3,68,76,69,84,85,83,,,,,,,1.6,0.8,1.4*2C")
                Datensätze.Add(GGA & NorbeTia.GNSS.Funktionen.GetNMEAChecksum(GGA))
                Datensätze.Add(GST & NorbeTia.GNSS.Funktionen.GetNMEAChecksum(GST))
                Datensätze.Add("$GPGSV,4,1,14,1,32,268,46,3,50,159,51,6,37,146,48,16,3,186,*7E")
                Datensätze.Add("$GPGSV,4,2,14,19,81,192,52,22,53,072,50,32,20,205,42,11,48,276,50*78")
                Datensätze.Add("$GLGSV,4,3,14,83,43,117,51,68,54,051,51,76,14,350,40,69,58,172,52*60")
                Datensätze.Add("$GLGSV,4,4,14,84,75,336,46,85,24,310,47*60")
                ' The simulated set goes through the same parser and status display as real
                ' receiver data.
                Daten_auswerten(Datensätze)
                GPS_Status_anzeigen()
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes a four-digit base station ID into a GGA record that carries none, but only for the
    ''' two Altus antenna types and only while real-time corrections are connected. The ID is drawn
    ''' once, from 1 to 4094, and kept in a field, so every record gets the same value. Example: 37
    ''' becomes "0037".
    ''' </summary>
    Private Sub VRS_prüfen(ByRef DS As GNSS_Datensatz)
        Try
            If Globale_Objekte.GPS_Antenne Is Nothing OrElse Not Globale_Objekte.GPS_Antenne.Echtzeitkorrekturen_verbunden Then
                Return
            End If
            If _VRS_für_Prüfung <= 0 Then
                Dim Zufall As New Random(Now.Millisecond)
                _VRS_für_Prüfung = Zufall.Next(1, 4095)
            End If
            If DS IsNot Nothing AndAlso DS.Art = GNSS_Datensatz.mögliche_Arten.GGA AndAlso DS.Daten_GGA.Differentielle_Basisstation = String.Empty AndAlso Globale_Objekte.GPS_Antenne IsNot Nothing Then
                If TypeOf Globale_Objekte.GPS_Antenne Is GNSS_Altus_APS3_V2 OrElse TypeOf Globale_Objekte.GPS_Antenne Is GNSS_Altus_APS_NR2 Then
                    DS.Daten_GGA.Differentielle_Basisstation = _VRS_für_Prüfung.ToString().PadLeft(4, "0"c)
                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed; the debugger only breaks when one is attached.
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from any of the three sources is swallowed, so a failed poll just yields no
    ''' data for that call.
    ''' </summary>
    Private Sub GPS_NMEA_Daten_holen()
        Try
            If GPS_Dummymodus() Then
                Return
            End If
            ' In replay mode, a file that has reached its end is rewound to the start, and each
            ' call takes at most eight lines.
            If _Daten_aus_Datei_Testmodus Then
                If _Daten_aus_Datei_StreamReader IsNot Nothing Then
                    If _Daten_aus_Datei_StreamReader.EndOfStream Then
                        _Daten_aus_Datei_StreamReader.BaseStream.Seek(0, IO.SeekOrigin.Begin)
                    End If
                    Dim Zeilen As New List(Of String)
                    For Zähler As Integer = 1 To 8
                        If Not _Daten_aus_Datei_StreamReader.EndOfStream Then
                            Zeilen.Add(_Daten_aus_Datei_StreamReader.ReadLine())
                        End If
                    Next
                    For i As Integer = 0 To Zeilen.Count - 1
                        ' Cuts away anything before the first "$" when it is not at position 0.
                        ' That removes the "timestamp: " prefix Daten_auswerten writes to
                        ' gps_log.txt, so a log can be replayed. Lines without "$" stay as they
                        ' are.
                        If Zeilen(i).IndexOf("$") >= 1 Then
                            Zeilen(i) = Zeilen(i).Substring(Zeilen(i).IndexOf("$")).Trim()
                        End If
                    Next
                    Daten_auswerten(Zeilen)
                End If
                GPS_Status_anzeigen()
            Else
                If Globale_Objekte.GPS_Antenne IsNot Nothing Then
                    Dim Datensätze As List(Of String) = Globale_Objekte.GPS_Antenne.Hole_NMEA_Daten()
                    Daten_auswerten(Datensätze)
                End If
                GPS_Status_anzeigen()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Falls back to image 24 of the arrow list when Kompass_Image_zu_Richtung returns Nothing.
    ''' </summary>
    Private Sub Kompass_aktualisieren(Richtung As Integer)
        cmdAbsteckmodus.MaxStretchImageSize = New Size(CInt(32 * Globale_Objekte.Skalierungsfaktor_X), CInt(32 * Globale_Objekte.Skalierungsfaktor_Y))
        Dim Bild As Image = Kompass_Image_zu_Richtung(Richtung)
        If Bild Is Nothing Then
            Bild = ImageList_Pfeil_Nord.Images(24)
        End If
        cmdAbsteckmodus.ImageDefault = Bild
        cmdAbsteckmodus.ImageVgaDefault = Bild
    End Sub

    ''' <summary>
    ''' Maps a direction in degrees to one of 24 arrow images, each covering a 15° sector. The
    ''' direction is mirrored (360 - Richtung) first, so the index counts the other way round.
    ''' Example: 90 becomes 270, which falls in 263–277 and gives index 18. The value -1 and values
    ''' above 360 return Nothing. Other negative values end up above 360 after mirroring, match no
    ''' case and keep Index at 0.
    ''' </summary>
    Public Function Kompass_Image_zu_Richtung(Richtung As Integer) As Image
        Dim Bild As Image
        Dim Index As Integer
        If Richtung = -1 OrElse Richtung > 360 Then
            Bild = Nothing
        Else
            Richtung = 360 - Richtung
            Select Case Richtung
                ' Index 0 spans both ends of the circle (353–360 and 0–7), so north is centred on
                ' 0°.
                Case 0 To 7, 353 To 360
                    Index = 0
                Case 8 To 22
                    Index = 1
                Case 23 To 37
                    Index = 2
                Case 38 To 52
                    Index = 3
                Case 53 To 67
                    Index = 4
                Case 68 To 82
                    Index = 5
                Case 83 To 97
                    Index = 6
                Case 98 To 112
                    Index = 7
                Case 113 To 127
                    Index = 8
                Case 128 To 142
                    Index = 9
                Case 143 To 157
                    Index = 10
                Case 158 To 172
                    Index = 11
                Case 173 To 187
                    Index = 12
                Case 188 To 202
                    Index = 13
                Case 203 To 217
                    Index = 14
                Case 218 To 232
                    Index = 15
                Case 233 To 247
                    Index = 16
                Case 248 To 262
                    Index = 17
                Case 263 To 277
                    Index = 18
                Case 278 To 292
                    Index = 19
                Case 293 To 307
                    Index = 20
                Case 308 To 322
                    Index = 21
                Case 323 To 337
                    Index = 22
                Case 338 To 352
                    Index = 23
            End Select
            Bild = ImageList_Pfeil_Nord.Images(Index)
        End If
        Return Bild
    End Function

    ''' <summary>
    ''' Turns logging on at most once, and never in edit mode or replay mode. FileMode.Create
    ''' empties any existing gps_log.txt. FileShare.ReadWrite lets other readers open the file while
    ''' it is being written.
    ''' </summary>
    Public Sub Log_einschalten()
        If Not _Bearbeiten_Modus AndAlso Not _Daten_aus_Datei_Testmodus AndAlso Not _Daten_Log_Modus Then
            _Daten_Log_Modus = True
            Dim Pfad As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "gps_log.txt")
            _Daten_Log_Modus_FileStream = New IO.FileStream(Pfad, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite)
            _Daten_Log_Modus_StreamWriter = New IO.StreamWriter(_Daten_Log_Modus_FileStream, System.Text.Encoding.Default)
        End If
    End Sub

    ''' <summary>
    ''' Parses each non-blank line and appends the valid records of a known type to _GPS_Daten. It
    ''' then updates the data-active flag and feeds a running measurement. It empties the caller's
    ''' list when done.
    ''' </summary>
    Private Sub Daten_auswerten(Datensätze As List(Of String))
        Dim Daten_erhalten As Boolean
        For i As Integer = 0 To Datensätze.Count - 1
            If Datensätze(i).Trim() <> "" Then
                Dim DS As GNSS_Datensatz
                Try
                    ' Each raw line is logged with a timestamp; logging errors are ignored so that
                    ' they never stop parsing.
                    If _Daten_Log_Modus Then
                        _Daten_Log_Modus_StreamWriter.WriteLine(Now.ToString("dd.MM.yy HH:mm:ss") & ": " & Datensätze(i).Trim())
                    End If
                Catch ex As Exception
                End Try
                DS = New GNSS_Datensatz(Datensätze(i), True)
                If DS.Datensatz_ok AndAlso DS.Art <> GNSS_Datensatz.mögliche_Arten.Unbekannt Then
                    Daten_erhalten = True
                    _GPS_Daten.Add(DS)
                    ' When the controller handles NTRIP, the latest raw GGA sentence is handed to
                    ' the antenna object.
                    If Globale_Objekte.GPS_Antenne IsNot Nothing AndAlso Globale_Objekte.GPS_Antenne.ControllerNTRIPVerwenden AndAlso DS.Art = GNSS_Datensatz.mögliche_Arten.GGA Then
                        Globale_Objekte.GPS_Antenne.MostRecentGGA = DS.Datensatz
                    End If
                End If
            End If
        Next
        Datensätze.Clear()
        Datensätze.TrimExcess()
        If Daten_erhalten Then
            _GPS_Daten_Übertragung_zuletzt = Now
            _GPS_Daten_Übertragung_aktiv = True
        ElseIf DateDiff(DateInterval.Second, _GPS_Daten_Übertragung_zuletzt.AddSeconds(6), Now) >= 0 Then
            _GPS_Daten_Übertragung_aktiv = False
        End If
        If Not _Nachmessung_läuft AndAlso Messung_läuft Then
            If Daten_erhalten Then
                ' Adds the new records to the measurement lists and limits. A False result
                ' discards the whole measurement.
                If Not Funktionen.GPS.Vermerke_Messdaten(_GPS_Daten, _Messung_GGQ, _Messung_LLQ, _Messung_GGA, _Messung_GSA, _Messung_GST, _Messung_letzter_GGQ_Satz, _Messung_letzter_LLQ_Satz, _Messung_letzter_GGA_Satz, _Messung_letzter_GSA_Satz, _Messung_letzter_GST_Satz, _Messung_letzte_BasisStation, _Messung_SV, _GPS_KQ_prüfen_DB, _GPS_DOP_prüfen_DB, _Messung_max_KQ, _Messung_max_DOP, Not _Daten_aus_Datei_Testmodus, _Messung_max_Abweichung_Epochen, _Messung_max_Abweichung_Mittel) Then
                    Messung_Verwerfen(False)
                Else
                    ' Records whether the tilt correction state differs from the one saved when
                    ' the measurement started.
                    _Messung_Schrägstellung_geändert = Not (Globale_Objekte.GPS_Antenne.Antenne_korrigiert_aktuell_Schrägstellung = _Messung_Schrägstellung_bei_Messbeginn)
                    Dim Anzahl As Integer = _Messung_GGA.Count
                    If Not _Messung_im_Absteckungmodus AndAlso Not _Messung_im_Achsabsteckungmodus Then
                        cmdMessung_StartStop.Text = "Stop (" & CStr(Anzahl) & ")"
                        ' Auto-stop triggers once the GGA epoch count reaches the configured epoch
                        ' count. Example: with 10 configured, the tenth epoch simulates a Stop
                        ' click. Each of the three modes has its own button and focus target.
                        If Globale_Objekte.Parameter.GPS_Messung_beenden AndAlso Anzahl >= CDbl(Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen) Then
                            cmdMessung_StartStop_Click(Nothing, New EventArgs())
                            If cmdMessung_StartStop.Focused AndAlso _Messung_GGA.Count > 0 Then
                                cmdHinzu.Focus()
                            End If
                        End If
                    ElseIf _Messung_im_Absteckungmodus Then
                        cmdMessung_StartStop_Absteckung.Text = "Stop (" & CStr(Anzahl) & ")"
                        If Globale_Objekte.Parameter.GPS_Messung_beenden AndAlso Anzahl >= CDbl(Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen) Then
                            cmdMessung_StartStop_Absteckung_Click(Nothing, New EventArgs())
                            If _Messung_GGA.Count > 0 Then
                                cmdAbsteckung_Übernehmen.Focus()
                            End If
                        End If
                    Else
                        cmdMessung_StartStop_SG.Text = "Stop (" & CStr(Anzahl) & ")"
                        If Globale_Objekte.Parameter.GPS_Messung_beenden AndAlso Anzahl >= CDbl(Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen) Then
                            cmdMessung_StartStop_SG_Click(Nothing, New EventArgs())
                            If _Messung_GGA.Count > 0 Then
                                ' In axis stake-out mode, focus goes to the point number field
                                ' when it is empty or "0", so that it gets filled before the point
                                ' is taken.
                                If txtSG_Punkt_N.Value Is Nothing OrElse txtSG_Punkt_N.Value.ToString().Trim() = "" OrElse txtSG_Punkt_N.Value.ToString().Trim() = "0" Then
                                    DetailView1.SelectedItem = txtSG_Punkt_N
                                    DetailView1.Focus()
                                    txtSG_Punkt_N.SetFocus()
                                Else
                                    cmdSG_Übernehmen.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Keeps the stake-out page (2) or axis stake-out page (3) up to date with every batch of
        ' data.
        If DetailView1.CurrentPageIndex = 2 Then
            Absteckwerte_aktualisieren()
        ElseIf DetailView1.CurrentPageIndex = 3 Then
            Berechne_Achsabsteckung_Reiter()
        End If
    End Sub

    Private Sub cmdMessung_StartStop_Click(sender As Object, e As EventArgs)
        ' A click during a remeasurement only clears the running flag.
        If _Nachmessung_läuft Then
            Messung_läuft = False
            Return
        End If
        Dim Start As Boolean = Not Messung_läuft
        If Start Then
            ' For an existing point (not the last list entry), the user must confirm before its
            ' measured coordinates are overwritten.
            If Position_aktuell < _GPS_Punkte.Count - 1 Then
                If _GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden() AndAlso Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es sind bereits Messwerte zum aktuellen Punkt vorhanden." & Environment.NewLine & Environment.NewLine & "Messung trotzdem auslösen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> MsgBoxResult.Yes Then
                    cmdMessung_StartStop.Focus()
                    Return
                End If
            Else
                ' On the last entry, measured values still held for a different point number can
                ' be saved first (choice 0), discarded (choice 1, falls through) or kept by
                ' cancelling (choice 2).
                If _zuletzt_gemessene_PNR <> "" Then
                    If _zuletzt_gemessene_PNR.Trim() <> txtPNR_N.Text.Trim() Then
                        Dim Auswahl As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR & " vorhanden!", 2, New String() {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
                        Select Case Auswahl
                            Case 0
                                Dim PNR_neu As String = txtPNR_N.Text.Trim()
                                ' Saving puts the old point number back into the field for the
                                ' update and add, then restores the newly typed number.
                                txtPNR_N.Value = _zuletzt_gemessene_PNR
                                Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)
                                Neupunkt_hinzu(-1, False, False, False)
                                txtPNR_N.Value = PNR_neu
                            Case 2
                                txtPNR_N.Value = _zuletzt_gemessene_PNR
                                txtPNR_N.SetFocus()
                                Return
                        End Select
                    End If
                Else
                    If _GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden() AndAlso Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es sind bereits Messwerte zum aktuellen Punkt vorhanden." & Environment.NewLine & Environment.NewLine & "Messung trotzdem auslösen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> MsgBoxResult.Yes Then
                        cmdMessung_StartStop.Focus()
                        Return
                    End If
                End If
            End If
        End If
        ' This reset runs before the license and data checks below, so a start refused there still
        ' leaves the current point's measurement cleared.
        If Start Then
            _Messung_letzter_GGA_Satz = Nothing
            _Messung_GGA.Clear()
            _Messung_LLQ.Clear()
            _Messung_GGQ.Clear()
            _Messung_GSA.Clear()
            _Messung_GST.Clear()
            _Messung_SV = 0
            _GPS_Punkte(Position_aktuell).Messdaten.Clear()
            _GPS_Punkte(Position_aktuell).Messdaten.TrimExcess()
            _GPS_Punkte(Position_aktuell).X_Koordinate_GPS = 0
            _GPS_Punkte(Position_aktuell).Y_Koordinate_GPS = 0
            _GPS_Punkte(Position_aktuell).Z_Koordinate_GPS = 0
            _GPS_Punkte(Position_aktuell).Geoidundulation = 0
            _GPS_Punkte(Position_aktuell).Bemerkung_intern = String.Empty
            _GPS_Punkte(Position_aktuell).Bemerkung_zur_Absteckung = String.Empty
            _Messung_max_KQ = 0
            _Messung_max_DOP = 0
            _Messung_max_Abweichung_Epochen = 0
            _Messung_max_Abweichung_Mittel = 0
            _Messung_letzte_BasisStation = ""
            _zuletzt_gemessene_PNR = txtPNR_N.Text.Trim()
            _Schrägmessung_durchgeführt = False
            _Messung_Schrägstellung_geändert = False
            If Globale_Objekte.GPS_Antenne IsNot Nothing Then
                _Messung_Schrägstellung_bei_Messbeginn = Globale_Objekte.GPS_Antenne.Antenne_korrigiert_aktuell_Schrägstellung
            End If
        Else
            Messung_läuft = False
        End If
        XYZ_Koordinatenbutton_aktualisieren()
        If Start AndAlso Globale_Objekte.Lizenz.Modul_GPS_Erfassung = 0 Then
            Messung_läuft = False
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Erfassung' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine & "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Return
        End If
        ' Starting needs data received within the last 6 seconds, as tracked in Daten_auswerten.
        If Start AndAlso Not _GPS_Daten_Übertragung_aktiv Then
            Messung_läuft = False
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine aktuellen GPS-Daten vorhanden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie, ob eine Verbindung zum Empfänger besteht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Return
        End If
        NorbeTia.GNSS.Funktionen.Hole_letzte_GNSS_Daten_aus_Cache(_GPS_Daten, 3, True)
        ' On start, the delay and repaint happen while Messung_läuft is still False, so
        ' Daten_auswerten collects no epochs before the assignment at the end of this method.
        If Start Then
            Funktionen.GPS.Messungsverzögerung(cmdMessung_StartStop)
            Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_läuft)
            cmdMessung_StartStop.Text = "Stop (0)"
            cmdMessung_StartStop.Focus()
        Else
            Nachmessung_prüfen()
            Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_beendet)
            cmdMessung_StartStop.Text = "Messung starten"
            GPS_Messdaten_auswerten(_Messung_GGQ, _Messung_GGA, _Messung_GSA, _Messung_LLQ, _Messung_GST, False, Double.MinValue)
        End If
        ' Forces the button text to repaint and pumps pending messages before the running flag
        ' changes.
        cmdMessung_StartStop.Update()
        cmdMessung_StartStop.Refresh()
        cmdMessung_StartStop.Invalidate()
        Application.DoEvents()
        Messung_läuft = Start
    End Sub

    ''' <summary>
    ''' Starts a remeasurement when any single GGA epoch lies horizontally farther from the mean of
    ''' all epochs than half the allowed epoch deviation. Example: with a limit of 0.04, an epoch
    ''' 0.025 away triggers it. It does nothing when there are no epochs, when the antenna supports
    ''' a static mode, or when the INI limit on runs is zero or less.
    ''' </summary>
    Private Sub Nachmessung_prüfen()
        Dim Nachmessung_nötig As Boolean
        Dim Abweichung_max As Double
        Dim X_Mittel, Y_Mittel, Z_Mittel As Double
        Dim Index As Integer
        Dim X_Epoche, Y_Epoche, Z_Epoche, Strecke As Double
        Try
            If _Messung_GGA.Count = 0 Then
                Return
            End If
            Nachmessung_nötig = False
            If Globale_Objekte.GPS_Antenne IsNot Nothing AndAlso Globale_Objekte.GPS_Antenne.Unterstützt_StatischenModus Then
                Return
            End If
            ' A non-numeric INI value makes CInt throw; that error is logged below and no
            ' remeasurement runs.
            _Nachmessung_max_Anzahl_Durchläufe = CInt(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Nachmessen_max_Durchläufe))
            If _Nachmessung_max_Anzahl_Durchläufe <= 0 Then
                Return
            End If
            Abweichung_max = CDbl(Globale_Objekte.Parameter.GPS_Abweichung_Epochen_max) / 2
            _Messung_max_Abweichung_Mittel = Double.MinValue
            Funktionen.GPS.Koordinaten_aus_Messdaten(_Messung_GGA, X_Mittel, Y_Mittel, Z_Mittel, 0, False, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, 0, False, Double.MinValue, _Messung_max_Abweichung_Mittel)
            ' Scans from the newest epoch backwards and stops at the first one that exceeds the
            ' threshold; Richtungswinkel fills Strecke from the mean and epoch X/Y values.
            For Index = _Messung_GGA.Count - 1 To 0 Step -1
                Dim Epoche As New List(Of GNSS_Datensatz)
                Epoche.Add(_Messung_GGA(Index))
                Funktionen.GPS.Koordinaten_aus_Messdaten(Epoche, X_Epoche, Y_Epoche, Z_Epoche, 0, False, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, 0, False, Double.MinValue, Double.MinValue)
                Funktionen.Richtungswinkel(Strecke, 0, X_Mittel, Y_Mittel, X_Epoche, Y_Epoche, True, 1)
                If Strecke > Abweichung_max Then
                    Nachmessung_nötig = True
                    Exit For
                End If
            Next
            If Nachmessung_nötig Then
                Nachmessung_durchführen()
            End If
        Catch ex As Exception
            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Überprüfung, ob eine Nachmessung durchgeführt werden muss.", False)
            If Debugger.IsAttached Then
                Debugger.Break()
            End If
        End Try
    End Sub
End Class
