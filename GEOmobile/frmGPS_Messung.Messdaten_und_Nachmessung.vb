' Checks the collected GNSS measurement data against the current limits and turns it into point
' coordinates. It also re-measures outlier epochs until the data set is stable, and draws the
' level bubble image for the antenna. GPS_Messdaten_auswerten reads the _Messung_max_* values that
' Nachmessung_durchführen writes back after a successful re-measurement. It asks whether to
' discard the measurement when a limit is exceeded, and only then stores coordinates in
' _GPS_Punkte(Position_aktuell). Nachmessung_durchführen works on copies of the _Messung_* lists
' and replaces the originals only once a pass removes no epoch. Zeige_Libelle caches one bitmap in
' _ImgLibelle and shares it across four picture items.
Imports NorbeTia.GNSS

Imports MideVo_Controls
Imports Renvaren.Controls.DetailView

Imports NorbeTia.Basis

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    'aktuelle Grenzwerte

#Region " Messdaten "

    '--> noch nicht ausgewertete Rohdaten

    'für Schnellcheck

#End Region

    ' nachzumessende Punkte

    'Nachmessung


    'Libelle



    Private Sub GPS_Messdaten_auswerten(ByVal Messdaten_GGQ As List(Of GNSS_Datensatz),
                                        ByVal Messdaten_GGA As List(Of GNSS_Datensatz),
                                        ByVal Messdaten_GSA As List(Of GNSS_Datensatz),
                                        ByVal Messdaten_LLQ As List(Of GNSS_Datensatz),
                                        ByVal Messdaten_GST As List(Of GNSS_Datensatz),
                                        Optional ByVal nur_Grenzwerte_prüfen As Boolean = False,
                                        Optional ByVal Antennenhöhe As Double = Double.MinValue)


        '###########################################################################################################
        'Vor jeder Berechnung erst beurteilen, ob die max. erlaubten Grenzwerte überschritten sind --> wenn ja, nach Bestätigung Berechnung erst gar nicht durchführen
        '#############################################


        If Not GPS_Antenne Is Nothing AndAlso Messdaten_GGA.Count > 0 Then

            'Fehlermeldung generieren, wenn Grenzwerte überschritten sind, dann Berechnung gar nicht durchführen
            Dim sMessage As String = ""

            ' The limit checks run only when an antenna object exists and at least one GGA record
            ' was collected. Each exceeded limit adds a paragraph, and blank lines separate the
            ' paragraphs.
            If _Messung_max_KQ > _GPS_KQ_Grenzwert Then
                sMessage = "Grenzwert für KQ wurde überschritten (KQ: " & _Messung_max_KQ.ToString("0.000") & " m > Grenzwert: " & _GPS_KQ_Grenzwert.ToString("0.000") & " m)!"
            End If

            If _Messung_max_DOP > _GPS_DOP_Grenzwert Then
                If sMessage <> "" Then
                    sMessage &= Environment.NewLine & Environment.NewLine
                End If
                sMessage &= "Grenzwert für DOP wurde überschritten (DOP: " & _Messung_max_DOP.ToString("0.0") & " > Grenzwert: " & _GPS_DOP_Grenzwert.ToString("0.0") & ")!"
            End If

            ' The mean deviation is compared against half the epoch limit. For example, with
            ' _GPS_Epochen_Grenzwert = 0.040 m, a mean deviation of 0.025 m exceeds 0.020 m and is
            ' reported.
            If _Messung_max_Abweichung_Mittel > _GPS_Epochen_Grenzwert / 2 Then
                If sMessage <> "" Then
                    sMessage &= Environment.NewLine & Environment.NewLine
                End If
                sMessage &= "Grenzwert für die max. Abweichung einer Einzelmessung vom Mittel wurde überschritten " &
                            "(" & _Messung_max_Abweichung_Mittel.ToString("0.000") & " m > Grenzwert: " & _GPS_Epochen_Grenzwert.ToString("0.000") & " m / 2)!"
            End If

            ' A change of the tilt (IMU) state during the measurement is always reported,
            ' independent of any numeric limit.
            If _Messung_Schrägstellung_geändert Then
                If sMessage <> "" Then
                    sMessage &= Environment.NewLine & Environment.NewLine
                End If
                sMessage &= "ACHTUNG: Status der IMU (Schrägmessung) hat sich während der laufenden Messung geändert!"
            End If

            ' An empty message means that no limit was exceeded, so no dialog is shown and the
            ' evaluation continues silently.
            If sMessage <> "" Then

                'Messung verwerfen?
                Dim actDetail As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem

                    ' When no DetailView item is selected, the active control is remembered so
                    ' that focus can be given back after the modal dialog closes.
                    Dim actControl As Control = Nothing
                    If actDetail Is Nothing Then
                        actControl = Funktionen.ActiveControl(Me) 'Aktives control zwischenspeichern, bevor Dialog aufgerufen wird, damit hinterher wieder der Focus gesetzt werden kann
                    End If

                    sMessage &= Environment.NewLine & Environment.NewLine &
                        "Messung verwerfen?"
                    If Funktionen.Messagebox_mit_Standardbuttons_anzeigen(sMessage,
                                                                          MessageBoxButtons.YesNo,
                                                                          MessageBoxDefaultButton.Button1,
                                                                          MessageBoxIcon.Question,
                                                                          MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                        ' Answering Yes discards the measurement through Messung_Verwerfen(True);
                        ' the coordinate part below still runs unless nur_Grenzwerte_prüfen is
                        ' set.
                        Messung_Verwerfen(True)
                    Else
                        ' Answering No keeps the data and zeroes the recorded maxima and the tilt
                        ' flag, so the same warnings do not come up again on the next check.
                        _Messung_max_KQ = 0
                        _Messung_max_DOP = 0
                        _Messung_max_Abweichung_Epochen = 0
                        _Messung_max_Abweichung_Mittel = 0
                        _Messung_Schrägstellung_geändert = False
                    End If

                    'Focus setzen
                    Try
                        ' Any exception while restoring focus is swallowed, for example when
                        ' actControl is Nothing and Focus throws a NullReferenceException.
                        If Not actDetail Is Nothing Then
                            actDetail.SetFocus()
                        Else
                            actControl.Focus()
                        End If
                    Catch ex As Exception

                    End Try
            End If

        End If

        ' With nur_Grenzwerte_prüfen = True only the limit dialog above runs, and no point
        ' properties are written.
        If Not nur_Grenzwerte_prüfen Then

            If Funktionen.GPS.GPS_Koordinaten_Log Then
                _GPS_Punkte(Position_aktuell).PNR = txtPNR_N.Text
            End If

            ' Double.MinValue serves as the marker for "no height passed", in which case the
            ' height is read from txtAntennenhöhe. The same choice is repeated for the tilt
            ' correction below.
            Funktionen.GPS.GPS_Messdaten_zu_Punkteigenschaften(_GPS_Punkte(Position_aktuell), Messdaten_GGQ, Messdaten_GGA, Messdaten_GSA, Messdaten_LLQ, Messdaten_GST, _Messung_SV.ToString, If(Antennenhöhe = Double.MinValue, txtAntennenhöhe.Value, Antennenhöhe), _letzte_Höhendifferenz)
            ' After a tilt measurement the antenna height is added back to both the Z coordinate
            ' and the GPS Z coordinate that the conversion just stored.
            If _Schrägmessung_durchgeführt Then
                _GPS_Punkte(Position_aktuell).Z_Koordinate += If(Antennenhöhe = Double.MinValue, txtAntennenhöhe.Value, Antennenhöhe)
                _GPS_Punkte(Position_aktuell).Z_Koordinate_GPS += If(Antennenhöhe = Double.MinValue, txtAntennenhöhe.Value, Antennenhöhe)
            End If

            ' The point-number search runs only when GGA data exist; this check runs even if the
            ' limit block was skipped.
            If Messdaten_GGA.Count > 0 Then
                PNR_Suchmessung()
            End If

            XYZ_Koordinatenbutton_aktualisieren()


            ' The dummy-mode index moves on by one with every full evaluation, but not with a
            ' limits-only call.
            GPS_Dummymodus_Index += 1

        End If

        '############################################################################################################

    End Sub

    ''' <summary>
    ''' Picks the antenna height field that matches the visible DetailView page: page 2 uses the
    ''' stake-out field, page 3 the axis stake-out field, and any other page the normal measurement
    ''' field. The initial 2 is always overwritten. Example: page 3 with 1.800 and
    ''' Parameter.GPS_Höhenoffset = 0.050 returns 1.850 when the offset is requested.
    ''' </summary>
    Private Function Aktuelle_Antennenhöhe(ByVal ggf_Höhenoffset_anbringen As Boolean) As Double
        Dim dAntennenhöhe As Double = 2
        If DetailView1.CurrentPageIndex = 2 Then
            dAntennenhöhe = txtAbsteckung_Antennenhöhe.Value
        ElseIf DetailView1.CurrentPageIndex = 3 Then
            dAntennenhöhe = txtAchsabsteckung_Antennenhöhe.Value
        Else
            dAntennenhöhe = txtAntennenhöhe.Value
        End If
        If ggf_Höhenoffset_anbringen Then
            dAntennenhöhe += Parameter.GPS_Höhenoffset
        End If
        Return dAntennenhöhe
    End Function


    ''' <summary>
    ''' Removes epochs whose single-epoch position lies further from the mean than half of
    ''' Parameter.GPS_Abweichung_Epochen_max. It then collects new epochs until the original count
    ''' is reached and repeats, for at most _Nachmessung_max_Anzahl_Durchläufe passes. The
    ''' _Messung_* lists and maxima are replaced only when a pass removes nothing after at least one
    ''' successful re-measurement.
    ''' </summary>
    Private Sub Nachmessung_durchführen()

        Try

            ' Without GGA epochs there is nothing to compute the mean from, so the method returns
            ' before setting any running flags.
            If _Messung_GGA.Count = 0 Then
                Exit Sub
            End If

            ' Both flags are set for the whole re-measurement; the Finally block clears them on
            ' every exit, including each Exit Sub and each exception.
            _Nachmessung_läuft = True
            Messung_läuft = True

            'Berechnung durchführen ... zunächst auf Basis der Originalwerte
            Dim Berechnung_durchgeführt As Boolean = False

            Dim SV_aktuell As Integer = 0
            Dim dGenauigkeit_Lage As Double = 0
            Dim dDOP_aktuell As Double = 0
            Dim Abweichung_Epochen_aktuell As Double = 0
            Dim Abweichung_Mittel_aktuell As Double = 0

            ' Working copies keep the members unchanged until the commit, so an aborted or
            ' discarded re-measurement leaves the earlier data as it was.
            Dim _Messung_GPGGQ As New List(Of GNSS_Datensatz)
            _Messung_GPGGQ.AddRange(_Messung_GGQ)
            Dim _Messung_GPLLQ As New List(Of GNSS_Datensatz)
            _Messung_GPLLQ.AddRange(_Messung_LLQ)
            Dim _Messung_GPGSA As New List(Of GNSS_Datensatz)
            _Messung_GPGSA.AddRange(_Messung_GSA)
            Dim _Messung_GPGST As New List(Of GNSS_Datensatz)
            _Messung_GPGST.AddRange(_Messung_GST)
            Dim Messdaten_kopiert As New List(Of GNSS_Datensatz)
            Messdaten_kopiert.AddRange(_Messung_GGA)

            Dim Messung_in_Ordnung As Boolean = False
            Dim iEpochen As Integer = 0

            'Grenzwert um Messungen zu eliminieren
            Dim dGrenzwert_Nachmessung As Double = Parameter.GPS_Abweichung_Epochen_max / 2
            Dim Anzahl_kalkulierter_Messungen As Integer = 0
            ' The target epoch count that the re-measurement loop refills to.
            Dim Anzahl_Messungen_alt As Integer = Messdaten_kopiert.Count

            'Original-Werte
            Dim Lage_Original As Double
            Dim Hoehe_Original As Double
            Dim Wert_Original As Double

            ' The loop runs max+1 times at most. For example, with a maximum of 3, passes 1 to 3
            ' may refill epochs, and pass 4 can only end the loop normally if it removes nothing;
            ' otherwise it returns at the check further down.
            While iEpochen <= _Nachmessung_max_Anzahl_Durchläufe
                iEpochen += 1

                Anzahl_kalkulierter_Messungen = 0

                If Not Berechnung_durchgeführt Then
                    'bei der ersten Berechnung (auf Grundlage der Originalwerte)
                    If Funktionen.GPS.GPS_Koordinaten_Log Then
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Funktionen.GPS.GPS_Koordinaten_Log_Dateiname, "PNR " & txtPNR_N.Text & " " & "*** VOR NACHMESSUNG ***", NorbeTia.Basis.Funktionen.eLogdatei_Datumsausgabe.Jahr_bis_Millisekunde)
                    End If
                End If


                'Nachmessung 
                Funktionen.GPS.Koordinaten_aus_Messdaten(Messdaten_kopiert, Lage_Original, Hoehe_Original, Wert_Original, , , , , , , , , , , CDbl(Not Berechnung_durchgeführt))
                ' CDbl(Not Berechnung_durchgeführt) gives -1 on the first pass and 0 on every
                ' later pass, because the flag is set right after the call.
                Berechnung_durchgeführt = True

                'Jeder Wert einzeln
                For IndexMessung As Integer = Messdaten_kopiert.Count - 1 To 0 Step -1

                    Dim Lage_Neu As Double
                    Dim Höhe_Neu As Double
                    Dim Wert_Neu As Double
                    Dim Abstand_neu As Double

                    Dim Messdaten_einzeln As New List(Of GNSS_Datensatz)
                    Messdaten_einzeln.Add(Messdaten_kopiert(IndexMessung))

                    'Koordinaten berechnen
                    Funktionen.GPS.Koordinaten_aus_Messdaten(Messdaten_einzeln, Lage_Neu, Höhe_Neu, Wert_Neu)

                    'Abstand zum Mittel
                    Funktionen.Richtungswinkel(Abstand_neu, 0, Lage_Original, Hoehe_Original, Lage_Neu, Höhe_Neu, True, 1)

                    ' The distance is taken between the mean from all current epochs and the
                    ' position from this single epoch.
                    If Abstand_neu > dGrenzwert_Nachmessung Then

                        Anzahl_kalkulierter_Messungen += 1

                        ' A parallel list is pruned at the same index only while its length equals
                        ' the GGA copy, because only then are its entries aligned one-to-one. GSA
                        ' entries are never pruned here.
                        If _Messung_GPGGQ.Count = Messdaten_kopiert.Count Then
                            _Messung_GPGGQ.Remove(_Messung_GPGGQ(IndexMessung))
                        End If
                        If _Messung_GPLLQ.Count = Messdaten_kopiert.Count Then
                            _Messung_GPLLQ.Remove(_Messung_GPLLQ(IndexMessung))
                        End If
                        If _Messung_GPGST.Count = Messdaten_kopiert.Count Then
                            _Messung_GPGST.Remove(_Messung_GPGST(IndexMessung))
                        End If

                        Messdaten_kopiert.Remove(Messdaten_kopiert(IndexMessung))

                    End If
                Next IndexMessung

                ' A pass without removals ends the loop. The results are committed only if an
                ' earlier refill succeeded and the count is complete again. If the very first pass
                ' removes nothing, Messung_in_Ordnung is still False, and the loop exits without
                ' changing any member.
                If Anzahl_kalkulierter_Messungen = 0 Then
                    If Messung_in_Ordnung AndAlso Messdaten_kopiert.Count = Anzahl_Messungen_alt Then
                        'ok, es hat sich in der vorherigen und in der aktuellen Messung nichts mehr geändert

                        Abweichung_Epochen_aktuell = 0
                        Abweichung_Mittel_aktuell = 0

                        ' The final epoch set is evaluated once more so that the epoch and mean
                        ' deviations reflect the cleaned data.
                        Funktionen.GPS.Koordinaten_aus_Messdaten(Messdaten_kopiert, Lage_Original, Hoehe_Original, Wert_Original, , , , , , , , , , False, Abweichung_Epochen_aktuell, Abweichung_Mittel_aktuell)

                        'Genauigkeit Lage
                        Dim _GPGST_Mittelwert As New List(Of GNSS_Datensatz)
                        _GPGST_Mittelwert.AddRange(_Messung_GPGST)
                        _GPGST_Mittelwert.AddRange(_Messung_GPGGQ)
                        _GPGST_Mittelwert.AddRange(_Messung_GPLLQ)
                        ' GST, GGQ and LLQ records are merged into one list for the position
                        ' accuracy, and the temporary list is released right afterwards.
                        dGenauigkeit_Lage = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(_GPGST_Mittelwert, _GPS_KQ_prüfen_DB)
                        _GPGST_Mittelwert.Clear()
                        _GPGST_Mittelwert.TrimExcess()

                        'DOP holen
                        dDOP_aktuell = NorbeTia.GNSS.Funktionen.DOP(_Messung_GPGSA, _GPS_DOP_prüfen_DB)

                        ' Each member list is cleared and refilled rather than replaced, so
                        ' references to these list objects held elsewhere see the cleaned data.
                        _Messung_GGA.Clear()
                        _Messung_GGA.TrimExcess()
                        _Messung_GGA.AddRange(Messdaten_kopiert)

                        _Messung_GGQ.Clear()
                        _Messung_GGQ.TrimExcess()
                        _Messung_GGQ.AddRange(_Messung_GPGGQ)

                        _Messung_LLQ.Clear()
                        _Messung_LLQ.TrimExcess()
                        _Messung_LLQ.AddRange(_Messung_GPLLQ)

                        _Messung_GSA.Clear()
                        _Messung_GSA.TrimExcess()
                        _Messung_GSA.AddRange(_Messung_GPGSA)

                        _Messung_GST.Clear()
                        _Messung_GST.TrimExcess()
                        _Messung_GST.AddRange(_Messung_GPGST)

                        ' These maxima are the values GPS_Messdaten_auswerten checks later against
                        ' the limits.
                        _Messung_SV = SV_aktuell
                        _Messung_max_KQ = dGenauigkeit_Lage
                        _Messung_max_DOP = dDOP_aktuell
                        _Messung_max_Abweichung_Epochen = Abweichung_Epochen_aktuell
                        _Messung_max_Abweichung_Mittel = Abweichung_Mittel_aktuell
                    End If
                    Exit While
                End If

                ' Passes are used up while epochs were still being removed, so the method gives up
                ' without writing anything back.
                If iEpochen > _Nachmessung_max_Anzahl_Durchläufe Then
                    Exit Sub
                End If

                'entfernte Messungen nachmessen
                Do While Messdaten_kopiert.Count < Anzahl_Messungen_alt

                    Nachmessung_Buttontext_aktualisieren()

                    ' A pause of about 250 ms, split into 20 ms sleeps with DoEvents in between,
                    ' keeps the UI responsive. It leaves the method once Messung_läuft has become
                    ' False.
                    Dim sw As New Stopwatch
                    sw.Start()
                    Do Until sw.ElapsedMilliseconds > (250)
                        System.Threading.Thread.Sleep(20)
                        Application.DoEvents()
                        If Not Messung_läuft Then  'Abbruch?
                            Exit Sub
                        End If
                    Loop
                    sw.Stop()

                    GPS_NMEA_Daten_holen()

                    SV_aktuell = 0
                    dGenauigkeit_Lage = 0
                    dDOP_aktuell = 0
                    Abweichung_Epochen_aktuell = 0

                    ' The new NMEA data is appended to the working lists. A False result discards
                    ' the whole measurement with Messung_Verwerfen(False) and ends the
                    ' re-measurement.
                    If Not Funktionen.GPS.Vermerke_Messdaten(_GPS_Daten,
                                                             _Messung_GPGGQ,
                                                             _Messung_GPLLQ,
                                                             Messdaten_kopiert,
                                                             _Messung_GPGSA,
                                                             _Messung_GPGST,
                                                             _Messung_letzter_GGQ_Satz,
                                                             _Messung_letzter_LLQ_Satz,
                                                             _Messung_letzter_GGA_Satz,
                                                             _Messung_letzter_GSA_Satz,
                                                             _Messung_letzter_GST_Satz,
                                                             _Messung_letzte_BasisStation,
                                                             SV_aktuell,
                                                             _GPS_KQ_prüfen_DB,
                                                             _GPS_DOP_prüfen_DB,
                                                             dGenauigkeit_Lage,
                                                             dDOP_aktuell,
                                                             Not _Daten_aus_Datei_Testmodus,
                                                             Abweichung_Epochen_aktuell) Then
                        Messung_Verwerfen(False)
                        Exit Sub
                    End If

                    ' Marks that at least one new epoch was accepted, which the commit condition
                    ' above needs.
                    Messung_in_Ordnung = True

                Loop

            End While

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Fehler bei der Nachmessung!")
        Finally
            Messung_läuft = False
            _Nachmessung_läuft = False

        End Try

    End Sub

    ''' <summary>
    ''' Animates progress with dots. Each call adds " ." so the lengths run 2, 4, 6, 8, 10, and the
    ''' sixth call reaches 12 and resets the text to empty. Only the first visible start/stop button
    ''' among the three receives the text.
    ''' </summary>
    Private Sub Nachmessung_Buttontext_aktualisieren()

        _Nachmessung_Buttontext &= " ."

        If _Nachmessung_Buttontext.Length > 10 Then
            _Nachmessung_Buttontext = String.Empty
        End If

        If cmdMessung_StartStop.Visible Then
            cmdMessung_StartStop.Text = _Nachmessung_Buttontext 'Messung läuft
        ElseIf cmdMessung_StartStop_Absteckung.Visible Then
            cmdMessung_StartStop_Absteckung.Text = _Nachmessung_Buttontext 'Messung läuft
        ElseIf cmdMessung_StartStop_SG.Visible Then
            cmdMessung_StartStop_SG.Text = _Nachmessung_Buttontext 'Messung läuft
        End If

    End Sub

    ''' <summary>
    ''' Returns True and updates the bubble image while a connected antenna supports the level
    ''' bubble. Otherwise it returns False and frees the image. The function name itself serves as
    ''' the result variable and is read at the end.
    ''' </summary>
    Private Function Zeige_Libelle() As Boolean

        Dim TEST_Libelle As Boolean = False


        If Not GPS_Antenne Is Nothing Then
            If (GPS_Antenne.Antenne_verbunden AndAlso GPS_Antenne.Unterstützt_Libelle) OrElse TEST_Libelle Then

                Dim WinkelX As Double = GPS_Antenne.Libelle_Winkel_X
                Dim WinkelY As Double = GPS_Antenne.Libelle_Winkel_Y

                'zum testen
                If TEST_Libelle Then
                    Dim Random As New Random(DateAndTime.Now.Millisecond)
                    WinkelX = Random.NextDouble()
                    WinkelY = Random.NextDouble()
                End If

                ' The image is redrawn only when an angle changed or tilt measurement is active.
                ' Because NaN <> NaN is True, NaN angles count as changed on every call.
                If _letzter_LibellenWinkel_X <> WinkelX OrElse _letzter_LibellenWinkel_Y <> WinkelY OrElse (GPS_Antenne.Verwendet_Schrägmessung) Then

                    ' The bitmap is created once and then reused: 36 by 36 in portrait and 64 by
                    ' 64 otherwise, each scaled by the screen factors.
                    If _ImgLibelle Is Nothing Then
                        If Funktionen.ist_Hochformat_Bildschirm Then
                            '36 x 36
                            _ImgLibelle = New Bitmap(CInt(36 * Skalierungsfaktor_X), CInt(36 * Skalierungsfaktor_Y))
                        Else
                            '64 x 64
                            _ImgLibelle = New Bitmap(CInt(64 * Skalierungsfaktor_X), CInt(64 * Skalierungsfaktor_Y))
                        End If

                    End If

                    ' The precedence is "connected AndAlso (both angles valid OrElse tilt
                    ' measurement)", so tilt mode draws even with NaN angles.
                    If (GPS_Antenne.Antenne_verbunden OrElse TEST_Libelle) AndAlso (Not (Double.IsNaN(WinkelX) OrElse Double.IsNaN(WinkelY)) OrElse GPS_Antenne.Verwendet_Schrägmessung) Then

                        Dim sFarbe_Libelle_Außen As Color
                        ' The outer ring color follows the last fix status: 1 is yellow, 2 is
                        ' green, and any other value, including 0, is red.
                        Select Case _letzter_Fix_Status
                            Case 1
                                sFarbe_Libelle_Außen = Color.Yellow
                            Case 2
                                sFarbe_Libelle_Außen = Color.Green
                            Case Else
                                sFarbe_Libelle_Außen = Color.Red
                        End Select


                        ' The angles are multiplied by π/180, so degrees are passed to the drawing
                        ' routine as radians.
                        Dim _Libelle_in_Grad_X As Double = WinkelX * Math.PI / 180
                        Dim _Libelle_in_Grad_Y As Double = WinkelY * Math.PI / 180

                        'Farbe bei Farbberechnung berücksichtigen
                        Dim sFarbe_Libelle_Farbwert As Color = Color.Empty

                        ' In tilt mode the inner color shows whether the antenna is currently
                        ' correcting the tilt: LawnGreen when it is, LightPink when it is not.
                        If GPS_Antenne.Verwendet_Schrägmessung Then

                            If GPS_Antenne.Antenne_korrigiert_aktuell_Schrägstellung Then
                                sFarbe_Libelle_Farbwert = Color.LawnGreen
                            Else
                                sFarbe_Libelle_Farbwert = Color.LightPink
                            End If

                            'bei statischer Messung immer auf 0
                            If GPS_Antenne.Unterstützt_StatischenModus AndAlso TypeOf GPS_Antenne Is NorbeTia.GNSS.GNSS_Alrinor_OWIBasis Then
                                ' For this antenna type with static mode support, the angles are
                                ' set to NaN so that no bubble offset is drawn.
                                _Libelle_in_Grad_X = Double.NaN
                                _Libelle_in_Grad_Y = Double.NaN
                            End If

                        End If

                        ' The image is passed through a local and then stored back in _ImgLibelle,
                        ' so the field follows the local if the drawing call reassigns it.
                        Dim ImgLibelle As Image = _ImgLibelle
                        Funktionen.Libelle_zeichnen(ImgLibelle, sFarbe_Libelle_Außen, sFarbe_Libelle_Farbwert, _Libelle_in_Grad_X, _Libelle_in_Grad_Y, Nothing, False, 2, CInt(6 * Skalierungsfaktor_X))
                        _ImgLibelle = ImgLibelle

                    Else
                        Dim ImgLibelle As Image = _ImgLibelle
                        Funktionen.Libelle_zeichnen(ImgLibelle, Double.NaN, Double.NaN, Nothing, False, 2, CInt(2.5 * Skalierungsfaktor_X))
                        _ImgLibelle = ImgLibelle

                    End If

                    ' All four picture items show the same cached bitmap instance.
                    ItemPic_Fix.Image = _ImgLibelle
                    ItemPic_Fix_Absteckung.Image = ItemPic_Fix.Image
                    ItemPic_Fix_Achsabsteckung.Image = ItemPic_Fix.Image
                    ItemPic_Fix_Antennentest.Image = ItemPic_Fix.Image

                End If

                ' The raw angles are stored even when nothing was redrawn, and they serve as the
                ' comparison base for the next call.
                _letzter_LibellenWinkel_X = WinkelX
                _letzter_LibellenWinkel_Y = WinkelY

                Zeige_Libelle = True
            Else
                Zeige_Libelle = False
            End If
        Else
            Zeige_Libelle = False
        End If

        If Not Zeige_Libelle Then

            ' Cleanup runs only once after the bubble disappears, because _ImgLibelle is Nothing
            ' afterwards.
            If Not _ImgLibelle Is Nothing Then
                'Status wie "keine Messung" setzen
                Zeige_Fix_Status(0)
                _ImgLibelle.Dispose()
                _ImgLibelle = Nothing
                ' Setting the stored angles to Double.MaxValue makes the next call with real
                ' angles count as a change, so the bubble is redrawn.
                _letzter_LibellenWinkel_X = Double.MaxValue
                _letzter_LibellenWinkel_Y = Double.MaxValue
            End If

        End If

    End Function

End Class
