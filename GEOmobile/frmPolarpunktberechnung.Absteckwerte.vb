' Drives the stake-out part of the polar point form: it takes measurements from the total station
' (single shot, continuous tracking or manual entry) and compares them with the coordinates of the
' point to be staked. cmdAbsteckung_FGRI_Click checks the preconditions and may first find the
' target PNR from a search measurement near the measured position. It then calls
' Absteckwerte_ermitteln_berechnen_und_anzeigen, which gets the measured values and hands them to
' Absteckwerte_rechnen. Absteckwerte_rechnen computes the set-out distance, direction and zenith
' angle, plus the cross, along and height deviations that Absteckung_zeige_Messwert shows as
' figures with arrows. Form-wide fields such as _Messung_Strecke, Messung_läuft and the stake-out
' results link these steps and the cancel, accept and turn-to-target buttons.
Imports MideVo_Controls.Ausgabe_XML
Imports MideVo_Controls.MideVo_Zusatzwerkzeuge
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter
Imports MideVo_Controls.Table_commands
Imports INIFileParser
Imports Renvaren.Controls.SmartGrid


Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Absteckung"

    ''' <summary>
    ''' Gets one set of distance, direction and zenith readings in one of three ways, or reuses the
    ''' readings already set by a search measurement, then recomputes and shows the stake-out
    ''' values. Trackingmodus picks continuous tracking instead of one measurement, and
    ''' Suchmessung_bereits_durchgeführt skips reading altogether.
    ''' </summary>
    Private Sub Absteckwerte_ermitteln_berechnen_und_anzeigen(ByVal Trackingmodus As Boolean, ByVal Suchmessung_bereits_durchgeführt As Boolean)
        ' Re-entry guard: the tracking branch sets Messung_läuft itself, so a second button press
        ' during tracking only beeps.
        If Messung_läuft Then
            Beep()
            Exit Sub
        End If

        ' Deviations are hidden while readings are taken and shown again once new ones are in
        ' place.
        Absteckung_Differenzen_anzeigen(False)

        Dim _SRZ_mikrolauf_S As Double
        Dim _SRZ_mikrolauf_R As Double
        Dim _SRZ_mikrolauf_Z As Double

        If Not Suchmessung_bereits_durchgeführt Then
            If Not _SRZ_Manuelle_Eingabe Then
                If Trackingmodus = False Then
                    Cursor_Waitcursor()
                    Messwerte_ermitteln_Start(True)

                    ' Waits for the background measurement to finish or be stopped; DoEvents keeps
                    ' the form responsive and lets the cancel button clear Messung_läuft and end
                    ' the wait.
                    While Messung_läuft = True AndAlso _Messung_Thread_abgeschlossen = False
                        Threading.Thread.Sleep(20)
                        Application.DoEvents()
                    End While
                Else
                    ' Reset before the loop; it is only set again by event handlers that run
                    ' during DoEvents inside the tracking loop.
                    _Trackingmodus_abbrechen = False
                    DetailView1.Enabled = False

                    ' Marks a running measurement and disables the other stake-out buttons, so
                    ' only the tracking button stays usable during tracking.
                    Messung_läuft = True
                    _Messung_im_Absteckungmodus = True
                    cmdAbsteckung_I.Enabled = False
                    cmdAbsteckung_R.Enabled = False
                    cmdAbsteckung_Übernehmen.Enabled = False
                    cmdAbsteckung_Abbrechen.Enabled = False

                    cmdAbsteckung_T.Enabled = False

                    Cursor_Waitcursor()
                    Application.DoEvents()

                    If Tachymetertreiber.Trackingmodus_einschalten() Then
                        Cursor_Default()

                        cmdAbsteckung_T.Enabled = True
                        cmdAbsteckung_T.Focus()

                        ' The stopwatch only times the blinking "MESSUNG" header; the header text
                        ' toggles about every 500 ms.
                        Dim sw = New Stopwatch
                        sw.Start()

                        ' Polls the driver about every 20 ms and recomputes the deviations from
                        ' each new tracking reading until the driver reports tracking off or the
                        ' stop flag is set.
                        Do Until Tachymetertreiber.Trackingmodus_aktiv = False OrElse _Trackingmodus_abbrechen
                            _Messung_Strecke = Tachymetertreiber.Trackingmodus_S
                            _Messung_Richtung = Tachymetertreiber.Trackingmodus_R
                            _Messung_Zenit = Tachymetertreiber.Trackingmodus_Z

                            Absteckung_Differenzen_anzeigen(True)
                            Absteckwerte_rechnen()

                            If sw.ElapsedMilliseconds > 500 Then
                                HeaderMessungAbsteckmodus.Text = If(HeaderMessungAbsteckmodus.Text = "", "MESSUNG", "")
                                sw.Reset()
                                sw.Start()
                            End If

                            Threading.Thread.Sleep(20)
                            Application.DoEvents()
                        Loop

                        sw.Stop()
                        ' Tracking is switched off on both paths, including when switching it on
                        ' failed, so the instrument is not left in tracking mode.
                        Tachymetertreiber.Trackingmodus_ausschalten()
                    Else
                        Tachymetertreiber.Trackingmodus_ausschalten()


                        cmdAbsteckung_T.Enabled = True

                        Cursor_Default()
                        Messagebox_mit_Standardbuttons_anzeigen("Trackingmodus konnte nicht aktiviert werden!" &
                            Environment.NewLine & Environment.NewLine &
                            "Bitte überprüfen Sie ggf. die Verbindung und ob das Prisma gefunden bzw. eingeloggt werden kann.",
                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                    End If

                    ' Restores the controls disabled at the start of the tracking branch.
                    DetailView1.Enabled = True

                    Messung_läuft = False
                    cmdAbsteckung_I.Enabled = True
                    cmdAbsteckung_R.Enabled = True
                    cmdAbsteckung_Übernehmen.Enabled = True
                    cmdAbsteckung_Abbrechen.Enabled = True
                End If
            Else
                ' The manual entry dialog opens with the last entered values; readings and
                ' remembered values only change when the dialog is confirmed.
                _SRZ_mikrolauf_S = _Absteckung_manuelleEingabe_letzterWert_S
                _SRZ_mikrolauf_R = _Absteckung_manuelleEingabe_letzterWert_R
                _SRZ_mikrolauf_Z = _Absteckung_manuelleEingabe_letzterWert_Z

                If SRZ_über_manuelle_Eingabe_abfragen(_SRZ_mikrolauf_S, _SRZ_mikrolauf_R, _SRZ_mikrolauf_Z, "") Then

                    _Messung_Strecke = _SRZ_mikrolauf_S
                    _Messung_Richtung = _SRZ_mikrolauf_R
                    _Messung_Zenit = _SRZ_mikrolauf_Z

                    _Absteckung_manuelleEingabe_letzterWert_S = _SRZ_mikrolauf_S
                    _Absteckung_manuelleEingabe_letzterWert_R = _SRZ_mikrolauf_R
                    _Absteckung_manuelleEingabe_letzterWert_Z = _SRZ_mikrolauf_Z
                End If
            End If
        End If

        ' Runs on every path, so a cancelled dialog or a failed measurement still refreshes the
        ' display from the current readings.
        Absteckung_Differenzen_anzeigen(True)
        Absteckwerte_rechnen()

        Cursor_Default()

        ' A positive set-out distance means a target could be computed, so focus moves to the next
        ' useful button: measure again in tracking mode, otherwise accept.
        If _Absteckung_Strecke > 0 Then
            If Trackingmodus Then
                cmdAbsteckung_I.Focus()
            Else
                cmdAbsteckung_Übernehmen.Focus()
            End If
        Else
            If Trackingmodus Then
                cmdAbsteckung_T.Focus()
            ElseIf Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Mit_Infrarot Then
                cmdAbsteckung_I.Focus()
            Else
                cmdAbsteckung_R.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes set-out distance, direction and zenith angle from station to target. If a measured
    ''' distance exists, it also computes cross (dQ), along (dL) and height (dZ) deviations. Returns
    ''' False without changes when station or target data are missing. Silent suppresses the message
    ''' boxes.
    ''' </summary>
    Private Function Absteckwerte_rechnen(Optional Silent As Boolean = False) As Boolean
        Dim _Polar_S As Double = 0.0
        Dim _Polar_R As Double = 0.0
        Dim Stp_Lage As NorbeTia.Formeln.Ortho = Nothing
        Dim Puwe_Lage As NorbeTia.Formeln.Ortho = Nothing
        Dim Hz_Richtung As Double
        Dim Y_Punkt As Double
        Dim X_Punkt As Double
        Dim dQ As Double
        Dim dL As Double

        ' Set for the whole calculation and cleared on every return path.
        _Verarbeite_Tastendruck = True

        '## Prüfung: Standpunktdaten vorhanden?
        If _Standpunkt_Lage Is Nothing AndAlso chkFreieStationierung.Checked = False Then
            If Not Silent Then Messagebox_mit_Standardbuttons_anzeigen("Standpunktdaten nicht vorhanden!",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
            _Verarbeite_Tastendruck = False
            Return False
        End If

        '## Prüfung: Absteckpunktdaten vorhanden?
        If _Absteckpunkt_Lage Is Nothing Then
            If Not Silent Then Messagebox_mit_Standardbuttons_anzeigen("Absteckpunktdaten nicht vorhanden!",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
            _Verarbeite_Tastendruck = False
            Return False
        End If

        '## Stand- und Absteckpunktdaten
        Dim StpX As Double
        Dim StpY As Double
        Dim StpH As Double

        If _Standpunkt_Lage IsNot Nothing Then
            StpX = _Standpunkt_Lage.X
            StpY = _Standpunkt_Lage.Y
            If _Standpunkt_Höhe IsNot Nothing Then
                StpH = _Standpunkt_Höhe.cs
            End If
        Else 'In project_parameter ist eingestellt, dass weder Lage noch Höhe benötigt werden. 
            ' Without station data (allowed only with free stationing), a fixed local station of
            ' 5000/1000/100 is used; the free-stationing branches below use the same figures, so
            ' they must stay equal.
            StpX = 5000
            StpY = 1000
            StpH = 100
        End If
        ' Ortho is built with Y first (New Ortho(Y, X, Z)); the free-stationing block below hands
        ' X and Y crosswise to the inverse mivimextion and puts its result back the same way.
        Stp_Lage = New NorbeTia.Formeln.Ortho(StpY, StpX, StpH)
        If _Absteckpunkt_Höhe IsNot Nothing Then
            Puwe_Lage = New NorbeTia.Formeln.Ortho(_Absteckpunkt_Lage.Y, _Absteckpunkt_Lage.X, _Absteckpunkt_Höhe.cs)
        Else
            Puwe_Lage = New NorbeTia.Formeln.Ortho(_Absteckpunkt_Lage.Y, _Absteckpunkt_Lage.X, 0)
        End If


        '## Führe Neuberechnung durch, wenn erst später Daten übernommen wurde, die als Grundlage für die Mivimextion dienen.
        If Not _Trafo_durchgeführt AndAlso chkFreieStationierung.Checked AndAlso Fortgesetzte_Messung_Zielpunkte_vorhanden() Then

            Cursor_Waitcursor()

            If myfrmMivimextion Is Nothing Then
                myfrmMivimextion = New frmMivimextion
            End If

            Berechnen(True)

            Cursor_Default()
        End If

        '## Prüfung: Absteckung auf ebenem Koordinatensystem statt auf Landeskoordinatensystem
        If chkFreieStationierung.Checked AndAlso _Trafo_durchgeführt Then
            Y_Punkt = Puwe_Lage.X
            X_Punkt = Puwe_Lage.Y

            Dim H_Punkt As Double = 0.0
            If _Absteckpunkt_Höhe IsNot Nothing Then
                H_Punkt = _Absteckpunkt_Höhe.cs
            End If

            ' Residuals are applied to the point before the inverse mivimextion.
            myfrmMivimextion.Restklaffen_anbringen_Einzelpunkt(Y_Punkt, X_Punkt, -1)

            ' Inverts the transformation from TrafoVar: Y is solved first, divided by tpa² + tpo²,
            ' and X then uses this new Y, so the two lines cannot swap order. The height offset
            ' Hoehenver is then taken off the height.
            Y_Punkt = (myfrmMivimextion.TrafoVar.tpa * Y_Punkt + myfrmMivimextion.TrafoVar.tpo * X_Punkt - myfrmMivimextion.TrafoVar.tpa * myfrmMivimextion.TrafoVar.tp2 - myfrmMivimextion.TrafoVar.tpo * myfrmMivimextion.TrafoVar.tp1) / (Math.Pow(myfrmMivimextion.TrafoVar.tpa, 2) + Math.Pow(myfrmMivimextion.TrafoVar.tpo, 2))
            X_Punkt = (X_Punkt - myfrmMivimextion.TrafoVar.tp1 - myfrmMivimextion.TrafoVar.tpo * Y_Punkt) / (myfrmMivimextion.TrafoVar.tpa)
            H_Punkt -= myfrmMivimextion.TrafoVar.Hoehenver

            Puwe_Lage.X = Y_Punkt
            Puwe_Lage.Y = X_Punkt
            Puwe_Lage.Z = H_Punkt

            ' After the inverse transformation the target lies in the local frame of the fixed
            ' station 5000/1000/100.
            Stp_Lage.X = 5000.0#
            Stp_Lage.Y = 1000.0#
            Stp_Lage.Z = 100.0#
        End If

        '## Absteckwerte berechnen
        Funktionen.Richtungswinkel(_Polar_S, _Polar_R, Stp_Lage, Puwe_Lage, False)
        _Absteckung_Strecke = _Polar_S
        _Absteckung_Absteckrichtung = _Polar_R
        ' The mean orientation is subtracted only for a known station; with free stationing the
        ' target is already in the instrument's local frame.
        If chkFreieStationierung.Checked = False Then
            _Absteckung_Absteckrichtung = _Polar_R - Gradmaß_zu_Bogenmaß(_letzte_mittlere_Orientierung)
        End If
        _Absteckung_Absteckrichtung = Bogenmaß_zu_Gradmaß(_Absteckung_Absteckrichtung)
        ' Wraps the direction into 0..400 by one full circle: −10 gives Sign −1, so 400 is added,
        ' giving 390; 410 becomes 10.
        If _Absteckung_Absteckrichtung < 0 OrElse _Absteckung_Absteckrichtung > 400 Then
            _Absteckung_Absteckrichtung -= 400 * Math.Sign(_Absteckung_Absteckrichtung)
        End If
        '## Absteckung: Aus Strecke, Standpunkthöhe, Absteckpunkthöhe, Instrumentenhöhe und Reflektorhöhe den Zenitwinkel berechnen
        _Absteckung_Zenitwinkel = 100 'Horizontalvisur als Ausgangssituation
        If Parameter.Sollwertabsteckung_Interpretiert = Projekt_Parameter.Sollwertabsteckung_mögliche_Werte.Hz_V_anfahren AndAlso _Absteckung_Strecke <> 0 AndAlso _Absteckpunkt_Höhe IsNot Nothing AndAlso _Standpunkt_Höhe IsNot Nothing Then
            ' Zenith angle from the height difference between the instrument axis and the
            ' reflector: target 102, station 100, instrument 1.5, reflector 1.3, distance 50 gives
            ' atan(0.8/50) ≈ 0.016 rad ≈ 1.02, so the zenith angle is about 98.98.
            _Absteckung_Zenitwinkel = fnr(100 - Bogenmaß_zu_Gradmaß(Math.Atan((Puwe_Lage.Z - Stp_Lage.Z - txtInstrumentenhöhe.Value + txtAbsteckung_RH.Value) / _Absteckung_Strecke)))
        End If

        HeaderAbsteckungStrecke.Value = fns(_Polar_S).ToString("0.000")
        HeaderAbsteckungRichtung.Value = fnr(_Absteckung_Absteckrichtung).ToString("0.0000")

        ' Deviations need a measured distance; Messwerte_verwerfen sets it to 0, so after
        ' cancelling only the set-out values are refreshed.
        If _Messung_Strecke <> 0 Then
            Dim V_Strecke As Double = 1.0
            Dim S As Double = _Messung_Strecke
            Dim R As Double = Gradmaß_zu_Bogenmaß(_Messung_Richtung)
            Dim z As Double = Gradmaß_zu_Bogenmaß(_Messung_Zenit)
            Dim QM As Double
            Dim dZ As Double
            Dim Abst_Instrument_Puwe As Double

            Dim Richtung As Double = _letzte_mittlere_Orientierung
            Dim Puwe_X As Double = _Absteckpunkt_Lage.X
            Dim Puwe_Y As Double = _Absteckpunkt_Lage.Y

            ' The eccentricities are applied to S, z and R before the horizontal distance is
            ' formed, so any correction must come first.
            If txtAbsteckung_LEH.Value <> 0 Then
                ExzAusLin(txtAbsteckung_LEH.Value, S, z, Globale_Objekte.Parameter.LinExzArt_ist_schräg)
            End If

            If txtAbsteckung_SE.Value <> 0 Then
                ExzAusSeit(txtAbsteckung_SE.Value, S, R, z)
            End If

            ' Horizontal distance from slope distance and zenith angle, scaled by
            ' Rechenparameter.QStr.
            QM = S * Math.Sin(z) * Rechenparameter.QStr
            dZ = 0.0

            If _Absteckpunkt_Höhe IsNot Nothing AndAlso _Standpunkt_Höhe IsNot Nothing Then
                ' Height of the measured reflector foot: station height + instrument height +
                ' cos(z)·S − reflector height; with z = 100 this is 100 + 1.5 − 1.3 = 100.2. In
                ' DeltaZ mode, a target at 100.5 gives dZ = 0.3; otherwise the absolute height is
                ' shown.
                Abst_Instrument_Puwe = _Standpunkt_Höhe.cs + txtInstrumentenhöhe.Value + Math.Cos(z) * S - txtAbsteckung_RH.Value
                If AbsteckungZModus = eAbsteckungZ.DeltaZ Then
                    dZ = _Absteckpunkt_Höhe.cs - Abst_Instrument_Puwe
                Else
                    dZ = Abst_Instrument_Puwe
                End If
            End If

            ' With a computed transformation, measured point and target are compared in the local
            ' frame: fixed station, orientation 0 and the transformed target.
            If chkFreieStationierung.Checked AndAlso _Trafo_durchgeführt Then
                StpX = 5000
                StpY = 1000
                Puwe_X = Puwe_Lage.X
                Puwe_Y = Puwe_Lage.Y
                V_Strecke = 1.0
                Richtung = 0.0
            End If


            ' Measured position from the station by polar points: direction plus orientation,
            ' horizontal distance QM.
            Hz_Richtung = R + Gradmaß_zu_Bogenmaß(Richtung)
            Y_Punkt = StpY + Math.Sin(Hz_Richtung) * QM * V_Strecke
            X_Punkt = StpX + Math.Cos(Hz_Richtung) * QM * V_Strecke

            Dim _AbstISTSOLL As Double = Math.Sqrt(Math.Pow(StpY - Y_Punkt, 2) + Math.Pow(StpX - X_Punkt, 2))

            If _AbstISTSOLL > 0 Then
                ' Unit vector from the station to the measured point. Zero sinPhi is replaced by a
                ' tiny value so the division below stays finite.
                Dim cosPhi As Double = (X_Punkt - StpX) / _AbstISTSOLL
                Dim sinPhi As Double = (Y_Punkt - StpY) / _AbstISTSOLL
                If sinPhi = 0 Then
                    sinPhi = 0.000000000001
                End If

                ' Splits station→target into a component across (dQ) and along (dL) the measured
                ' line, minus the measured distance. Example: station 0/0, measured X=10 Y=0,
                ' target X=10.5 Y=0.2 gives dQ ≈ 0.2 and dL = 10.5 − 10 = 0.5.
                dQ = (cosPhi * (Puwe_Y - StpY) - sinPhi * (Puwe_X - StpX)) / (Math.Pow(cosPhi, 2) + Math.Pow(sinPhi, 2))
                dL = (Puwe_Y - StpY - cosPhi * dQ) / sinPhi - _AbstISTSOLL
            Else
                dQ = 0
                ' Nothing assigned to a Double gives 0, so a zero-length line shows no deviation.
                dL = Nothing
            End If

            If _Tachymeter_ist_Telemetrietachymeter Then
                ' On a telemetry instrument the signs of dQ and dL are reversed unless the INI
                ' value Telemetrie_vom_Standpunkt is "1"; dZ keeps its sign.
                If Not INI_Wert_lesen(INIWert.Telemetrie_vom_Standpunkt) = "1" Then
                    dQ = -dQ
                    dL = -dL
                End If
            End If
            ' Stored so other parts of the form can use the deviations of the latest reading.
            _Absteckung_dQ_während_Messung = dQ
            _Absteckung_dL_während_Messung = dL
            _Absteckung_dZ_während_Messung = dZ

            Absteckung_zeige_Messwert(HeaderAbsteckungDQ, dQ)
            Absteckung_zeige_Messwert(HeaderAbsteckungDL, dL)
            Absteckung_zeige_Messwert(HeaderAbsteckungDZ, dZ)

            DetailView1.Invalidate()
        End If

        _Verarbeite_Tastendruck = False
        Return True
    End Function

    ''' <summary>
    ''' Shows one deviation as an absolute figure with an arrow for its sign. Which header is filled
    ''' depends on the identity of the passed item, not on its contents.
    ''' </summary>
    Private Sub Absteckung_zeige_Messwert(ByRef HeaderAbsteckungDelta As Renvaren.Controls.DetailView.Item, ByVal Wert As Double)
        Wert = fns(Wert)

        If HeaderAbsteckungDelta Is HeaderAbsteckungDQ Then
            ' Zero shows an empty field unless the arrow picture is visible; then "0.000" is
            ' shown.
            If HeaderAbsteckungDQPic.Visible OrElse Wert <> 0 Then
                HeaderAbsteckungDQ.Value = Math.Abs(Wert).ToString("0.000")
            Else
                HeaderAbsteckungDQ.Value = ""
            End If

            If Wert > 0 Then
                HeaderAbsteckungDQPic.Image = ImageList_Pfeile.Images(2)
            ElseIf Wert < 0 Then
                HeaderAbsteckungDQPic.Image = ImageList_Pfeile.Images(1)
            Else
                HeaderAbsteckungDQPic.Image = Nothing
            End If

        ElseIf HeaderAbsteckungDelta Is HeaderAbsteckungDL Then
            If HeaderAbsteckungDLPic.Visible OrElse Wert <> 0 Then
                HeaderAbsteckungDL.Value = Math.Abs(Wert).ToString("0.000")
            Else
                HeaderAbsteckungDL.Value = ""
            End If

            If Wert > 0 Then
                HeaderAbsteckungDLPic.Image = ImageList_Pfeile.Images(3)
            ElseIf Wert < 0 Then
                HeaderAbsteckungDLPic.Image = ImageList_Pfeile.Images(0)
            Else
                HeaderAbsteckungDLPic.Image = Nothing
            End If

        Else
            If AbsteckungZModus = eAbsteckungZ.DeltaZ Then 'Differenz wird angezeigt
                If HeaderAbsteckungDZPic.Visible OrElse Wert <> 0 Then
                    HeaderAbsteckungDZ.Value = Math.Abs(Wert).ToString("0.000")
                Else
                    HeaderAbsteckungDZ.Value = ""
                End If

                If Wert > 0 Then
                    HeaderAbsteckungDZPic.Image = ImageList_Pfeile.Images(3)
                ElseIf Wert < 0 Then
                    HeaderAbsteckungDZPic.Image = ImageList_Pfeile.Images(0)
                Else
                    HeaderAbsteckungDZPic.Image = Nothing
                End If
            Else
                ' In absolute height mode, 0 and Double.MinValue both show "-", and no arrow is
                ' used.
                If Wert = 0.0 OrElse Wert = Double.MinValue Then
                    HeaderAbsteckungDZ.Text = "-"
                Else
                    HeaderAbsteckungDZ.Value = fns(Wert).ToString("0.000")
                End If
                HeaderAbsteckungDZPic.Image = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the instrument towards the computed target when the driver exists and supports it.
    ''' </summary>
    Private Sub cmdAbsteckung_Anfahren_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAbsteckung_Anfahren.Clicked
        If Tachymetertreiber IsNot Nothing Then

            If Not _Tachymeter_unterstützt_Anfahren Then
                Messagebox_mit_Standardbuttons_anzeigen("Tachymeter unterstützt kein Anfahren!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)

                DetailView1.SelectedItem = cmdAbsteckung_Anfahren
                DetailView1.Focus()
                cmdAbsteckung_Anfahren.SetFocus()
            Else
                If Messung_läuft Then
                    Beep()
                Else
                    Cursor_Waitcursor()
                    ' Uses the zenith angle, direction and distance from the last
                    ' Absteckwerte_rechnen call.
                    Tachymetertreiber.Anfahren(_Absteckung_Zenitwinkel, _Absteckung_Absteckrichtung, _Absteckung_Strecke)
                    Cursor_Default()
                    ' The target distance and direction are taken as the current reading; the
                    ' zenith angle is left unchanged and the deviations are hidden until a real
                    ' measurement.
                    _Messung_Strecke = _Absteckung_Strecke
                    _Messung_Richtung = _Absteckung_Absteckrichtung
                    Absteckung_Differenzen_anzeigen(False)

                    If Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Mit_Infrarot Then
                        cmdAbsteckung_I.Focus()
                    Else
                        cmdAbsteckung_R.Focus()
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared entry point of the measure buttons: it checks the preconditions, picks the measuring
    ''' mode from the sender and, if needed, finds the target PNR by a search measurement. Only then
    ''' does it start the stake-out measurement.
    ''' </summary>
    Private Sub cmdAbsteckung_FGRI_Click(sender As Object)
        If _Bearbeiten_Modus = True Then
            Messagebox_mit_Standardbuttons_anzeigen("Messung im Korrekturmodus nicht möglich!",
                  MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
            cmdAbsteckung_Abbrechen.Focus()

            Exit Sub '----------------------------------->
        End If

        ' An orientation of exactly 0 counts as undetermined; with free stationing no orientation
        ' is needed.
        If _letzte_mittlere_Orientierung = 0 AndAlso chkFreieStationierung.Checked = False Then
            Messagebox_mit_Standardbuttons_anzeigen("Absteckung nicht möglich: " & Environment.NewLine & Environment.NewLine & "Orientierung nicht bestimmt!",
                  MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
            cmdAbsteckung_Abbrechen.Focus()

            Exit Sub '----------------------------------->
        End If

        ' The question is asked only once, while a free stationing has a single polar point, the
        ' first position and no continued measurement; the answer Yes is remembered in
        ' _örtliche_Koordinaten_rechnen_gefragt.
        If chkFreieStationierung.Checked AndAlso _örtliche_Koordinaten_rechnen_gefragt = False AndAlso
            _Polarpunkte.Count = 1 AndAlso Position_aktuell = 0 AndAlso chkFortgesetzteMessung.Checked = False Then

            If Messagebox_mit_Standardbuttons_anzeigen("Keine Zielpunkte vorhanden, örtliche Koordinaten berechnen?",
                  MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question) = vbNo Then
                cmdAbsteckung_Abbrechen.Focus()

                Exit Sub '----------------------------------->
            Else
                _örtliche_Koordinaten_rechnen_gefragt = True
            End If

        End If

        ' Only cmdAbsteckung_R measures with a reflector; any other sender, including the tracking
        ' button, selects infrared.
        If sender Is cmdAbsteckung_R Then
            Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Mit_Reflektor
        Else
            Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Mit_Infrarot
        End If

        Dim _Absteckpunkt_Puwe_aus_Suchmessung_ermittelt As Boolean = False

        'Wenn keine PNR eingegeben
        If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value = "0" OrElse txtPNR_Absteckung.Value = "" Then

            '###################
            'SUCHMESSUNG DURCHFÜHREN

            'Wenn noch keine PNR bekannt und auch noch keine Suchmessung erfolgt ist, 
            'muss zunächst der Absteckpunkt über eine Winkel- und Streckenmessung bestimmt werden.
            'Die Winkel- und Streckenmessung wird im Hintergrund berechnet, die angemessenen 
            'Punktdaten werden als Daten berechnet, aber nicht unter neuer PNR gespeichert.

            If PNR_Suchmessung_möglich(False) AndAlso Not sender Is cmdAbsteckung_T Then

                ' Reset first so the branch below continues only after a measurement or confirmed
                ' entry.
                _Messung_erfolgreich = False
                If Not _SRZ_Manuelle_Eingabe Then
                    Cursor_Waitcursor()
                    Messwerte_ermitteln_Start(True)

                    While Messung_läuft = True AndAlso _Messung_Thread_abgeschlossen = False
                        Threading.Thread.Sleep(10)
                        Application.DoEvents()
                    End While

                    Cursor_Default()
                Else
                    Dim _SRZ_mikrolauf_S As Double = _Absteckung_manuelleEingabe_letzterWert_S
                    Dim _SRZ_mikrolauf_R As Double = _Absteckung_manuelleEingabe_letzterWert_R
                    Dim _SRZ_mikrolauf_Z As Double = _Absteckung_manuelleEingabe_letzterWert_Z

                    If SRZ_über_manuelle_Eingabe_abfragen(_SRZ_mikrolauf_S, _SRZ_mikrolauf_R, _SRZ_mikrolauf_Z, "") Then
                        Tachymeter_letzte_Messung_Datum = Now

                        _Messung_Strecke = _SRZ_mikrolauf_S
                        _Messung_Richtung = _SRZ_mikrolauf_R
                        _Messung_Zenit = _SRZ_mikrolauf_Z

                        _Absteckung_manuelleEingabe_letzterWert_S = _SRZ_mikrolauf_S
                        _Absteckung_manuelleEingabe_letzterWert_R = _SRZ_mikrolauf_R
                        _Absteckung_manuelleEingabe_letzterWert_Z = _SRZ_mikrolauf_Z
                        _Messung_erfolgreich = True
                    End If
                End If

                If _Messung_erfolgreich Then
                    ' A temporary polar point with default heights gets local coordinates from the
                    ' reading and is never saved under a PNR.
                    Dim _Absteckpunkt_temp As Polarpunkt = New Polarpunkt(_Default_LST, _Default_HST, txtAbsteckung_RH.Value)
                    _Absteckpunkt_temp.Messdaten.S = _Messung_Strecke
                    _Absteckpunkt_temp.Messdaten.R = _Messung_Richtung
                    _Absteckpunkt_temp.Messdaten.Z = _Messung_Zenit

                    Berechne_örtliche_Koordinaten(_Absteckpunkt_temp, Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False)

                    Dim gefundene_PNR As String
                    gefundene_PNR = PNR_im_Umkreis_suchen_mit_Auswahldialog(_Absteckpunkt_temp.Y_Koordinate, _Absteckpunkt_temp.X_Koordinate, 0)

                    If Not gefundene_PNR = String.Empty Then
                        ' A found PNR may start with "N" or "A"; the letter is removed, and the
                        ' Tag records whether it was "A".
                        If gefundene_PNR.StartsWith("N") OrElse gefundene_PNR.StartsWith("A") Then
                            txtPNR_Absteckung.Tag = gefundene_PNR.StartsWith("A") 'Kurzname/Alternativname
                            gefundene_PNR = gefundene_PNR.Substring(1).Trim
                        End If

                        txtPNR_Absteckung.Value = gefundene_PNR

                        Initialisiere_Absteckungsmodus(False)

                        ' The readings are reloaded from the temporary point after
                        ' Initialisiere_Absteckungsmodus, and the flag lets the next step reuse
                        ' them instead of measuring again.
                        _Messung_Strecke = _Absteckpunkt_temp.Messdaten.S
                        _Messung_Richtung = _Absteckpunkt_temp.Messdaten.R
                        _Messung_Zenit = _Absteckpunkt_temp.Messdaten.Z
                        _Absteckpunkt_Puwe_aus_Suchmessung_ermittelt = True
                    End If
                End If

            End If

            '###################
            'NOCH KEINE PNR BEKANNT

            If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value = "0" OrElse txtPNR_Absteckung.Value = "" Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie zunächst die PNR des Absteckpunktes ein!",
                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                txtPNR_Absteckung.SetFocus()

                Exit Sub '----------------------------------->
            End If
        End If

        '###################
        'KEINE KOORDINATEN ZUM ABSTECKPUNKT VORHANDEN

        If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
            ' Coordinates are looked up again by completing the PNR and running the lost-focus
            ' handler; _PNR_wird_vervollständigt is set only for that call.
            txtPNR_Absteckung.SetFocus()

            PNR_Vervollständigen(False, False, True, False)

            _PNR_wird_vervollständigt = True
            txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, New Renvaren.Controls.DetailView.ItemEventArgs)
            _PNR_wird_vervollständigt = False

            If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                Messagebox_mit_Standardbuttons_anzeigen("Keine Koordinaten zum Absteckpunkt vorhanden!",
                      MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)

                txtPNR_Absteckung.SetFocus()
                Exit Sub '----------------------------------->
            End If
        End If

        '###################
        'MESSMODUS "R" UND REFLEKTORHÖHE = 0
        Try
            ' Any exception from this question is swallowed and staking continues.
            If Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Mit_Reflektor AndAlso Not txtAbsteckung_RH.Value = 0 Then
                If Messagebox_mit_Standardbuttons_anzeigen("Reflektorhöhe auf 0 setzen?",
                                                            MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then

                    txtAbsteckung_RH.Value = 0
                End If
            End If
        Catch ex As Exception

        End Try

        ' Remembers the staked PNR; cancel and accept clear it again.
        _zuletzt_gemessene_PNR_Absteckung = txtPNR_Absteckung.Text.Trim
        Absteckwerte_ermitteln_berechnen_und_anzeigen(sender Is cmdAbsteckung_T, _Absteckpunkt_Puwe_aus_Suchmessung_ermittelt)
    End Sub


    ''' <summary>
    ''' A zero distance makes Absteckwerte_rechnen skip the deviations.
    ''' </summary>
    Private Sub Messwerte_verwerfen()
        _Messung_Strecke = 0.0
        _Messung_Richtung = 0.0
        _Messung_Zenit = 0.0
    End Sub

    ''' <summary>
    ''' Clearing Messung_läuft also ends the wait loops that poll it during a measurement.
    ''' </summary>
    Private Sub cmdAbsteckung_Abbrechen_Click(sender As Object, e As EventArgs) Handles cmdAbsteckung_Abbrechen.Click
        If Messung_läuft = True Then
            Messung_läuft = False
        End If

        Messwerte_verwerfen()

        _zuletzt_gemessene_PNR_Absteckung = ""
        DetailView1.SelectedItem = txtPNR_N
    End Sub

    Private Sub cmdAbsteckung_Übernehmen_Click(sender As Object, e As EventArgs) Handles cmdAbsteckung_Übernehmen.Click
        ' Focus returns to the accept button only when the transfer returned False, the view has
        ' no focus and page 2 is shown.
        If Not Aktuelle_Absteckung_zu_Zielpunkten_übertragen(True) AndAlso
            Not DetailView1.Focused AndAlso DetailView1.CurrentPageIndex = 2 Then
            cmdAbsteckung_Übernehmen.Focus()
        End If

        _zuletzt_gemessene_PNR_Absteckung = ""
    End Sub

#End Region
End Class
