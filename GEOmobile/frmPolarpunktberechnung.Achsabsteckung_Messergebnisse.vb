' The partial form class handles stake-out against a reference line. It turns a distance,
' direction and zenith reading into coordinates, relates them to the line through two stored
' points, and fills the header panel with along and across values, differences to a target, arrow
' images and a remark text. Panel_Achsabsteckung_Messwerte_anzeigen sizes and shows the
' measurement panel and decides which buttons are offered. The page-change and lost-focus handlers
' guard leaving the stake-out page and blank numeric fields that hold zero.
' Aktuellen_Polarpunkt_anzeigen loads a stored point into the inputs and clears the previous shot
' that the processing routine keeps between calls.
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports Renvaren
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Basis.Tachymeter
Imports SmartGDI=Renvaren.Drawing
Imports NorbeTia.Formeln
Imports NorbeTia.Tachymeter.Parameter
Imports NorbeTia.Basis
Imports NorbeTia.GNSS
Imports MIDEVO_DA_Server

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Variablen"

#End Region


    ''' <summary>
    ''' Processes one stake-out shot from start to end: it builds a Polarpunkt, computes its
    ''' coordinates for the current station setup, runs it through Kleinpunktberechnung against the
    ''' two line points, writes the header panel, and finally stores the shot as the previous one
    ''' for the next call.
    ''' </summary>
    Private Sub Achsabsteckungmodus_Messergebnisse_verarbeiten()

        Try

            ' With the manual flag set, the typed S, R and Z values overwrite the measurement
            ' fields. Otherwise those fields must already hold the last instrument reading.
            If _Achsabsteckung_SRZ_manueller_Aufruf Then
                _Messung_Strecke = CDbl(Me.txtS.Value)
                _Messung_Richtung = CDbl(Me.txtR.Value)
                _Messung_Zenit = CDbl(Me.txtZ.Value)
            End If

            ' A new point is built on every call. It only outlives the call through
            ' Achsabsteckung_letzte_Aufnahme, which is set near the end.
            Dim myPolarpunkt As Polarpunkt = New Polarpunkt(_Default_LST, _Default_HST, 0)

            myPolarpunkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung

            myPolarpunkt.Messdaten.S = _Messung_Strecke
            myPolarpunkt.Messdaten.R = _Messung_Richtung
            myPolarpunkt.Messdaten.Z = _Messung_Zenit
            ' The eccentricities come from the panel's LEH and SE fields. Those fields are reset
            ' to 0 whenever the panel is hidden, so values from one panel opening do not reach the
            ' next.
            myPolarpunkt.Messdaten.Exz_Lin = CDbl(txtAchsabsteckung_LEH.Value)
            myPolarpunkt.Messdaten.Exz_Seit = CDbl(txtAchsabsteckung_SE.Value)

            ' With free stationing, Double.MinValue is passed in place of the station X and Y and
            ' the orientation is 0. The station height is passed only when one is stored.
            If Me.chkFreieStationierung.Checked Then
                If _Standpunkt_Höhe IsNot Nothing Then
                    Me.Berechne_örtliche_Koordinaten(myPolarpunkt, Double.MinValue, Double.MinValue, _Standpunkt_Höhe.cs, True, 0, False)
                Else
                    Me.Berechne_örtliche_Koordinaten(myPolarpunkt, Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False)
                End If

                ' The mivimextion is computed only while none has been done yet and follow-up
                ' target measurements exist.
                If Not _Trafo_durchgeführt AndAlso chkFreieStationierung.Checked AndAlso Fortgesetzte_Messung_Zielpunkte_vorhanden() Then
                    Cursor_Waitcursor()

                    If myfrmMivimextion Is Nothing Then
                        myfrmMivimextion = New frmMivimextion
                    End If

                    Me.Berechnen(True)
                    Cursor_Default()
                End If
                ' After a transformation, the coordinates are recomputed without the station
                ' height and then handed to Transformiere_Einzelpunkt.
                If _Trafo_durchgeführt Then
                    Me.Berechne_örtliche_Koordinaten(myPolarpunkt, Double.MinValue, Double.MinValue, Double.MinValue, True, 0, False)
                    ' myfrmMivimextion is used here without a check, so it must already exist
                    ' whenever _Trafo_durchgeführt is true.
                    myfrmMivimextion.Transformiere_Einzelpunkt(myPolarpunkt.X_Koordinate, myPolarpunkt.Y_Koordinate, myPolarpunkt.Z_Koordinate)
                End If
            Else
                ' The mean orientation must be computed first, because the next call reads
                ' _letzte_mittlere_Orientierung. Swapping the two lines would use the orientation
                ' from an earlier computation.
                Me.Berechne_mittlere_Orientierung()
                Me.Berechne_örtliche_Koordinaten(myPolarpunkt, _Standpunkt_Lage.X, _Standpunkt_Lage.Y, Double.MinValue, True, _letzte_mittlere_Orientierung, False)
            End If

            ' The target fields decide the display mode. If X or Y is non-zero, the panel shows
            ' the reference line with differences. If both are zero, it shows free axes. For
            ' example, X = 12.5 and Y = 0 still selects reference-line mode.
            Dim Ergebnis_Y As Double = CDbl(Me.txtSG_Sollwert_Y.Value)     'Y Soll
            Dim Ergebnis_X As Double = CDbl(Me.txtSG_Sollwert_X.Value)     'X Soll mit Stationskilometer
            Dim Ergebnis_Z As Double = CDbl(Me.txtSG_Sollwert_Z.Value)

            Dim Achse_A_freie_Eingabe As Boolean = (Ergebnis_X <> 0 OrElse Ergebnis_Y <> 0)

            Dim PA As Ortho
            ' A line point without a stored height gets Z = 0. Note that the Ortho constructor
            ' takes Y before X here.
            If _Achsabsteckung_Punkt_Höhen(0) Is Nothing Then
                PA = New Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, 0)
            Else
                PA = New Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, _Achsabsteckung_Punkt_Höhen(0).cs)
            End If
            Dim PE As Ortho
            If _Achsabsteckung_Punkt_Höhen(1) Is Nothing Then
                PE = New Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, 0)
            Else
                PE = New Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, _Achsabsteckung_Punkt_Höhen(1).cs)
            End If

            ' The calculation receives both line points, the target Y and X, and the axis measures
            ' at A and E. Init and Rechnen must run before Altpunkt is set and Abstecken is
            ' called.
            Dim Achsabsteckung_Berechnung As Formeln.Kleinpunktberechnung = New Formeln.Kleinpunktberechnung With {
                .PA = PA,
                .PE = PE,
                .Y = Ergebnis_Y,
                .X = Ergebnis_X,
                .PAX = _Achsabsteckung_Achse_Maß_A,
                .PEX = _Achsabsteckung_Achse_Maß_E}

            Achsabsteckung_Berechnung.Init()
            Achsabsteckung_Berechnung.Rechnen()

            Achsabsteckung_Berechnung.Altpunkt = New Ortho(myPolarpunkt.Y_Koordinate, myPolarpunkt.X_Koordinate, myPolarpunkt.Z_Koordinate)
            Achsabsteckung_Berechnung.Abstecken()

            ' The Y and X read back after Abstecken become Q and A, the values shown in the
            ' header. In reference-line mode they are later overwritten with the differences.
            Dim Q, A As Double
            Q = Achsabsteckung_Berechnung.Y
            A = Achsabsteckung_Berechnung.X

            If Achse_A_freie_Eingabe Then
                Header_pnl_SG.Label = "Referenzgerade"
                Header_pnl_SG_Y.Label = "Y:"
            Else
                Header_pnl_SG.Label = "freie Achsen"
                Header_pnl_SG_Y.Label = "ΔY:"
            End If
            ' The header label joins the numbers of both line points. The text shows the length
            ' field's value.
            Header_pnl_SG_PNR.Label = "PNR: " & _Achsabsteckung_Punkt(0).Punktnummer & " - " & _Achsabsteckung_Punkt(1).Punktnummer
            Header_pnl_SG_PNR.Text = "L: " & HeaderSG_Länge.Value
            Header_pnl_SG_X.Text = A.ToString("0.000")
            Header_pnl_SG_Y.Text = Q.ToString("0.000")

            If Achse_A_freie_Eingabe Then
                'Berechnung der Abweichung Absteckpunkt zu Sollpunkt durchführen
                Dim dY, dX As Double
                dY = 0.0
                dX = 0.0
                ' Each difference is target minus computed value. For example, target X 10.000 and
                ' A 9.950 give dX = 0.050, which is positive and selects arrow image 3.
                dY = Ergebnis_Y - Q
                dX = Ergebnis_X - A
                ' For a telemetry instrument, both signs are flipped unless the INI value for
                ' telemetry from the station is "1". This inverts the arrows shown for that setup.
                If _Tachymeter_ist_Telemetrietachymeter AndAlso MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Telemetrie_vom_Standpunkt) <> "1" Then
                    dX *= -1
                    dY *= -1
                End If
                ' Only magnitudes are printed. The direction is carried by the arrow image chosen
                ' from the sign, and a difference of exactly zero clears the image.
                Header_pnl_SG_dX.Text = Math.Abs(dX).ToString("0.000")
                Header_pnl_SG_dY.Text = Math.Abs(dY).ToString("0.000")

                If dY > 0.0 Then
                    Header_pnl_SG_dY_Pic.Image = ImageList_Pfeile.Images(2)
                ElseIf dY < 0.0 Then
                    Header_pnl_SG_dY_Pic.Image = ImageList_Pfeile.Images(1)
                Else
                    Header_pnl_SG_dY_Pic.Image = Nothing
                End If

                If dX > 0.0 Then
                    Header_pnl_SG_dX_Pic.Image = ImageList_Pfeile.Images(3)
                ElseIf dX < 0.0 Then
                    Header_pnl_SG_dX_Pic.Image = ImageList_Pfeile.Images(0)
                Else
                    Header_pnl_SG_dX_Pic.Image = Nothing
                End If
                'Die Überschriften auf die originalen Werte umformatieren
                A = dX
                Q = dY
            Else
                ' In free-axes mode, the arrow for the across value follows the sign of Q. This
                ' mode has no difference fields.
                If Q > 0.0 Then
                    Header_pnl_SG_Y_Pic.Image = Me.ImageList_Pfeile.Images(1)
                ElseIf Q < 0.0 Then
                    Header_pnl_SG_Y.Text = Math.Abs(Q).ToString("0.000")
                    Header_pnl_SG_Y_Pic.Image = Me.ImageList_Pfeile.Images(2)
                Else
                    Header_pnl_SG_Y_Pic.Image = Nothing
                End If
            End If

            ' Reference-line mode shows the dX and dY fields and arrows. Free-axes mode shows only
            ' the Y arrow.
            Header_pnl_SG_Y_Pic.Visible = Not Achse_A_freie_Eingabe
            Header_pnl_SG_dX.Visible = Achse_A_freie_Eingabe
            Header_pnl_SG_dX_Pic.Visible = Achse_A_freie_Eingabe
            Header_pnl_SG_dY.Visible = Achse_A_freie_Eingabe
            Header_pnl_SG_dY_Pic.Visible = Achse_A_freie_Eingabe

            'Z-Soll-Wert
            Dim d_Z As Double = Double.NaN
            ' A target height of exactly 0 counts as "no height target". The fields show "-" and
            ' d_Z stays NaN, which is passed on that way to the remark generator.
            If Ergebnis_Z = 0 Then
                Me.Header_pnl_SG_Z.Text = "-"
                Me.Header_pnl_SG_dZ.Text = "-"
                Me.Header_pnl_SG_dZ.Visible = True
                Me.Header_pnl_SG_dZ_Pic.Image = Nothing
            Else
                Me.Header_pnl_SG_Z.Text = (Ergebnis_Z).ToString("0.000")
                ' The height difference subtracts the reflector height and the target from the
                ' point's Z, and is shown signed. For example, Z 105.320, RH 1.300 and target
                ' 104.000 give 0.020, which selects image 0.
                d_Z = myPolarpunkt.Z_Koordinate - Me.txtReflektorhöhe.Value - Ergebnis_Z
                Me.Header_pnl_SG_dZ.Text = d_Z.ToString("0.000")
                Me.Header_pnl_SG_dZ.Visible = True
                If d_Z > 0.0 Then
                    Me.Header_pnl_SG_dZ_Pic.Image = ImageList_Pfeile.Images(0)
                ElseIf d_Z < 0.0 Then
                    Me.Header_pnl_SG_dZ_Pic.Image = ImageList_Pfeile.Images(3)
                Else
                    Me.Header_pnl_SG_dZ_Pic.Image = Nothing
                End If
            End If

            'Der Trackingmodus wird bei der Achsabsteckung nicht eingesetzt
            ' Tachymetertreiber steht als Objekt frmHauptbildschirm nicht zur Verfügung
            ' Aufruf über den Globalen Speicher möglich!!!!!! 
            If Not Achse_A_freie_Eingabe Then
                ' The correction is computed only in free-axes mode, only when tracking is off or
                ' no driver exists, and only when a previous shot is stored. So it first appears
                ' on the second shot after a point has been loaded.
                If GEO_mobile.Globale_Objekte.Tachymetertreiber Is Nothing OrElse Not GEO_mobile.Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv Then
                    If Achsabsteckung_letzte_Aufnahme IsNot Nothing Then
                        ' The line through the two axis points is intersected with the line from
                        ' the current shot to the previous one. The intersection becomes P1.
                        Dim myGradenschnitt As NorbeTia.Formeln.Formeln.Geradenschnitt = New NorbeTia.Formeln.Formeln.Geradenschnitt()
                        myGradenschnitt.PA1 = PA
                        myGradenschnitt.PE1 = PE

                        myGradenschnitt.PA2 = New NorbeTia.Formeln.Ortho(myPolarpunkt.Y_Koordinate, myPolarpunkt.X_Koordinate, myPolarpunkt.Z_Koordinate)
                        myGradenschnitt.PE2 = New NorbeTia.Formeln.Ortho(Achsabsteckung_letzte_Aufnahme.Y_Koordinate, Achsabsteckung_letzte_Aufnahme.X_Koordinate, Achsabsteckung_letzte_Aufnahme.Z_Koordinate)

                        myGradenschnitt.Init()
                        myGradenschnitt.Rechnen()

                        Dim P1 As NorbeTia.Formeln.Ortho
                        P1 = New NorbeTia.Formeln.Ortho(myGradenschnitt.Werte.Y, myGradenschnitt.Werte.X, myGradenschnitt.Werte.Z)

                        Dim Richtung_1_Seite, Richtung_2_Seite As Double
                        Richtung_1_Seite = 0.0
                        Richtung_2_Seite = 0.0
                        ' The second output of this call enters the cosine below. In the next
                        ' call, the first output scales the cosine and the second output is the
                        ' other angle in the difference.
                        Funktionen.Richtungswinkel(Richtung_1_Seite, Richtung_2_Seite, myGradenschnitt.PA2, myGradenschnitt.PE2, False)
                        Dim Richtung_1_Richtung_zu_2_Seite, Richtung_1_Richtung_zu_Loten_1_Seite As Double
                        Richtung_1_Richtung_zu_2_Seite = 0.0
                        Richtung_1_Richtung_zu_Loten_1_Seite = 0.0
                        Funktionen.Richtungswinkel(Richtung_1_Richtung_zu_2_Seite, Richtung_1_Richtung_zu_Loten_1_Seite, myGradenschnitt.PA2, P1, False)

                        Dim Verbesserung As Double
                        ' The correction is the first value of the shot-to-intersection call times
                        ' the cosine of the difference between the two second outputs, passed
                        ' through fns. Its sign picks the arrow and its magnitude is printed.
                        Verbesserung = NorbeTia.Basis.Funktionen.fns(Math.Cos(Richtung_1_Richtung_zu_Loten_1_Seite - Richtung_2_Seite) * Richtung_1_Richtung_zu_2_Seite)

                        If Verbesserung > 0.0 Then
                            Me.Header_pnl_SG_VerbesserungPic.Image = ImageList_Pfeile.Images(3)
                        ElseIf Verbesserung < 0.0 Then
                            Me.Header_pnl_SG_VerbesserungPic.Image = ImageList_Pfeile.Images(0)
                        Else
                            Me.Header_pnl_SG_VerbesserungPic.Image = Nothing
                        End If

                        Me.Header_pnl_SG_Verbesserung2.Text = Math.Abs(Verbesserung).ToString("0.000")
                        Me.Header_pnl_SG_Verbesserung.Visible = True
                        Me.Header_pnl_SG_Verbesserung2.Visible = True
                        Me.Header_pnl_SG_VerbesserungPic.Visible = True

                    End If
                End If
            End If

            ' The current shot is stored for the next call's correction.
            ' Aktuellen_Polarpunkt_anzeigen clears it again. The remark built next receives Q and
            ' A, which in reference-line mode hold the differences.
            Achsabsteckung_letzte_Aufnahme = myPolarpunkt


            'Bemerkungszeile
            _Bemerkung_zur_Achsabsteckung = NorbeTia.Basis.Funktionen.Bemerkung_zur_Achsabsteckung_generieren(Q, A, d_Z, _Achsabsteckung_Punkt(0).Punktnummer, _Achsabsteckung_Punkt(1).Punktnummer, _Achsabsteckung_Achse_Maß_A, _Achsabsteckung_Achse_Maß_E,
                                                                                                                Ergebnis_Y, Ergebnis_X, Ergebnis_Z)

        Catch ex As Exception
            ' Any exception ends processing at that point and goes to the error dialog. Header
            ' fields already written stay as they are, and the previous shot and the remark are
            ' not updated.
            Fehlerdialog(ex, "Fehler bei der Verarbeitung der Achsabsteckungs-Messwerte!")
        End Try

    End Sub

    Private Sub Panel_Achsabsteckung_Messwerte_anzeigen(ByVal Anzeigen As Boolean)

        Header_pnl_SG_dX.TextBackColor = Color.Transparent
        Header_pnl_SG_dX.TextForeColor = Color.Black
        Header_pnl_SG_dY.TextBackColor = Color.Transparent
        Header_pnl_SG_dY.TextForeColor = Color.Black
        Header_pnl_SG_X.TextBackColor = Color.Transparent
        Header_pnl_SG_X.TextForeColor = Color.Black
        Header_pnl_SG_Y.TextBackColor = Color.Transparent
        Header_pnl_SG_Y.TextForeColor = Color.Black

        Header_pnl_SG_MessungLäuft.Visible = False

        cmdAchsabsteckung_I.Visible = Not _SRZ_Manuelle_Eingabe
        cmdAchsabsteckung_I.Enabled = True
        cmdAchsabsteckung_O.Visible = Not _SRZ_Manuelle_Eingabe
        cmdAchsabsteckung_O.Enabled = True
        cmdAchsabsteckung_T.Visible = Not _SRZ_Manuelle_Eingabe AndAlso (Globale_Objekte.Tachymetertreiber IsNot Nothing AndAlso Globale_Objekte.Tachymetertreiber.unterstützt_Trackingmodus)
        cmdAchsabsteckung_T.Enabled = Not _SRZ_Manuelle_Eingabe AndAlso (Globale_Objekte.Tachymetertreiber IsNot Nothing AndAlso Globale_Objekte.Tachymetertreiber.unterstützt_Trackingmodus)
        cmdAchsabsteckung_Meßwerte_OK.Enabled = True
        cmdAchsabsteckung_Meßwerte_Abbrechen.Enabled = True

        ' The size is set only once per form, scaled by the global factors. At a factor of 1 the
        ' panel is 300 by 185, centred and shifted 24 down. Portrait screens override this with
        ' 190 by 280, centred without the shift.
        If Anzeigen AndAlso Not _Panel_Achsabsteckung_Größe_initialisiert Then
            pnlAchsabsteckung_Messwerte.Size = New Size(300 * Globale_Objekte.Skalierungsfaktor_X, 185 * Globale_Objekte.Skalierungsfaktor_Y)
            pnlAchsabsteckung_Messwerte.Location = New Point(Me.Width / 2 - pnlAchsabsteckung_Messwerte.Width / 2, Me.Height / 2 - pnlAchsabsteckung_Messwerte.Height / 2 + 24 * Globale_Objekte.Skalierungsfaktor_Y)
            If ist_Hochformat_Bildschirm() Then
                pnlAchsabsteckung_Messwerte.Size = New Size(190 * Globale_Objekte.Skalierungsfaktor_X, 280 * Globale_Objekte.Skalierungsfaktor_Y)
                pnlAchsabsteckung_Messwerte.Location = New Point(Me.Width / 2 - pnlAchsabsteckung_Messwerte.Width / 2, Me.Height / 2 - pnlAchsabsteckung_Messwerte.Height / 2)
            End If
            _Panel_Achsabsteckung_Größe_initialisiert = True
        End If
        pnlAchsabsteckung_Messwerte.Visible = Anzeigen
        If Anzeigen Then
            pnlAchsabsteckung_Messwerte.BringToFront()
        End If
        ' While the panel is shown, the main form's buttons and the DetailView are disabled.
        ' Hiding the panel re-enables them.
        Hauptform_Buttons_enablen(Not Anzeigen)
        DetailView1.Enabled = Not Anzeigen
        ' Hiding the panel zeroes the eccentricities, so the next opening starts without them.
        If Not Anzeigen Then
            Me.txtAchsabsteckung_LEH.Value = 0
            Me.txtAchsabsteckung_SE.Value = 0
        End If

        If Anzeigen Then
            If Not _SRZ_Manuelle_Eingabe Then
                If _Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.trackingmodus_einmalig Then
                    Me.cmdAchsabsteckung_O.Focus()
                Else
                    Me.cmdAchsabsteckung_I.Focus()
                End If
            Else
                cmdAchsabsteckung_Meßwerte_OK.Focus()
            End If
        End If

    End Sub

#Region "freier Event-Procedure"
    ''' <summary>
    ''' Runs before each page change. The reflector-height field gets an access-key label and is
    ''' enabled only when height computation is checked.
    ''' </summary>
    Private Sub DetailView1_PageChanging(sender As Object, e As PageChangeEventArgs) Handles DetailView1.PageChanging
        txtReflektorhöhe.Label = If(chkMitHöhenberechnung.Checked, "&RH:", "RH:")
        txtReflektorhöhe.Enabled = chkMitHöhenberechnung.Checked
        DetailView1.Invalidate()

        ' In edit mode, pages beyond index 1 cannot be reached.
        If _Bearbeiten_Modus AndAlso e.NewPageIndex > 1 Then
            e.Cancel = True
            Exit Sub
        End If

        ' Leaving page 2 with a pending measurement asks whether to save, discard or stay. The
        ' flag stops a nested page change, raised by the dialog or by the transfer, from asking
        ' again.
        If e.OldPageIndex = 2 AndAlso Not _Absteckung_Reiter_Verlassen_Prüfung_läuft Then
            _Absteckung_Reiter_Verlassen_Prüfung_läuft = True

            If _zuletzt_gemessene_PNR_Absteckung <> "" AndAlso _Messung_Strecke Then
                ' Choice 0 sets the point number and transfers the shot. Choice 1 resets the
                ' last-measurement state. Choice 2 cancels the change and focuses the accept
                ' button. Any other return value lets the change proceed.
                Select Case Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR_Absteckung & " vorhanden!", 2, {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
                    Case 0
                        txtPNR_Absteckung.Value = _zuletzt_gemessene_PNR_Absteckung
                        Aktuelle_Absteckung_zu_Zielpunkten_übertragen(True)
                    Case 1
                        letzte_Messung_globale_Infos_zurücksetzen()
                    Case 2
                        e.Cancel = True
                        cmdAbsteckung_Übernehmen.Focus()
                End Select
            End If

            _Absteckung_Reiter_Verlassen_Prüfung_läuft = False
        End If
    End Sub
#End Region

#Region "ItemLostFocus-Procedures"
    ''' <summary>
    ''' These controls are also wired to txtABM_LostFocus, which blanks a zero value in the same
    ''' way. This handler additionally refreshes the DetailView.
    ''' </summary>
    Private Sub txtSE_LostFocus(sender As Object, e As ItemEventArgs) Handles txtSE.LostFocus, txtSE_Hochformat.LostFocus
        DetailView1.Update()
        If sender Is txtSE Then
            If txtSE.Value = 0 Then txtSE.Value = Nothing
        Else
            If txtSE_Hochformat.Value = 0 Then txtSE_Hochformat.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Like the SE handler, this refreshes the DetailView and turns 0 into Nothing for the
    ''' landscape or portrait field that lost focus.
    ''' </summary>
    Private Sub txtLEH_LostFocus(sender As Object, e As ItemEventArgs) Handles txtLEH.LostFocus, txtLEH_Hochformat.LostFocus
        DetailView1.Update()
        If sender Is txtLEH Then
            If txtLEH.Value = 0 Then txtLEH.Value = Nothing
        Else
            If txtLEH_Hochformat.Value = 0 Then txtLEH_Hochformat.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A shared handler for numeric items: a value of 0 is replaced by Nothing, so the field shows
    ''' empty rather than zero.
    ''' </summary>
    Private Sub txtABM_LostFocus(sender As Object, e As ItemEventArgs) Handles txtABM.LostFocus, txtGST.LostFocus,
            txtDES.LostFocus, txtKST.LostFocus, txtSE.LostFocus, txtLEH.LostFocus, txtSE_Hochformat.LostFocus, txtLEH_Hochformat.LostFocus

        ' All items wired to this handler are ItemNumeric_MideVo, which this cast relies on.
        Dim mit_Detailview As ItemNumeric_MideVo = sender
        If mit_Detailview.Value = 0 Then mit_Detailview.Value = Nothing

    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Loads the point at Position_aktuell into all input fields. The optional flags skip the
    ''' point-number check, button and camera updates, or the reset of the last-measurement state.
    ''' </summary>
    Private Sub Aktuellen_Polarpunkt_anzeigen(Optional ByVal nur_für_Neuauswertung As Boolean = False, Optional mit_letzte_Messung_globale_Infos_zurücksetzen As Boolean = True)

        Try
            ' These resets and the clearing of the previous stake-out shot happen before the
            ' guard, so they apply even when there is no point to show.
            _Messung_aktueller_NP_durchgeführt = False
            _PNR_Suchmessung_durchgeführt = False

            Achsabsteckung_letzte_Aufnahme = Nothing

            _Foto_Dateinamen.Clear()
            ' The index must lie inside the list and the entry must not be Nothing. Otherwise the
            ' fields keep their previous contents.
            If _Polarpunkte.Count - 1 >= Position_aktuell AndAlso _Polarpunkte(Position_aktuell) IsNot Nothing Then
                _Neupunkt_Anzeige_wird_aufgebaut = True

                txtSY.Value = _Polarpunkte(Position_aktuell).SY
                ' Empty strings are shown as Nothing, so the fields appear blank.
                txtABM.Value = If(_Polarpunkte(Position_aktuell).ABM = "", Nothing, _Polarpunkte(Position_aktuell).ABM)
                txtGST.Value = If(_Polarpunkte(Position_aktuell).GST = "", Nothing, _Polarpunkte(Position_aktuell).GST)
                txtDES.Value = If(_Polarpunkte(Position_aktuell).DES = "", Nothing, _Polarpunkte(Position_aktuell).DES)
                txtKST.Value = If(_Polarpunkte(Position_aktuell).KST = "", Nothing, _Polarpunkte(Position_aktuell).KST)
                cmbOA.SelectedIndex = _Polarpunkte(Position_aktuell).OA_SelectedIndex
                ' A missing point number is shown as an empty string.
                If _Polarpunkte(Position_aktuell).PNR Is Nothing Then
                    txtPNR_N.Value = ""
                Else
                    txtPNR_N.Value = If(_Polarpunkte(Position_aktuell).PNR = "", "", _Polarpunkte(Position_aktuell).PNR)
                End If
                txtReflektorhöhe.Value = _Polarpunkte(Position_aktuell).Reflektorhöhe
                Punktcode_in_Combobox = _Polarpunkte(Position_aktuell).Punktcode_SelectedIndex
                txtBemerkungZielpunkt.Value = _Polarpunkte(Position_aktuell).Bemerkung
                txtS.Value = _Polarpunkte(Position_aktuell).Messdaten.S
                txtR.Value = _Polarpunkte(Position_aktuell).Messdaten.R
                txtZ.Value = _Polarpunkte(Position_aktuell).Messdaten.Z
                txtLEH.Value = If(_Polarpunkte(Position_aktuell).Messdaten.Exz_Lin = 0, 0, _Polarpunkte(Position_aktuell).Messdaten.Exz_Lin)
                txtSE.Value = If(_Polarpunkte(Position_aktuell).Messdaten.Exz_Seit = 0, 0, _Polarpunkte(Position_aktuell).Messdaten.Exz_Seit)
                ' The portrait copies of the eccentricity fields mirror the landscape values.
                txtLEH_Hochformat.Value = txtLEH.Value
                txtSE_Hochformat.Value = txtSE.Value
                _Linienerfassungen = _Polarpunkte(Position_aktuell).Linienerfassungen
                Linienerfassungen_darstellen()

                ' The photo list was cleared above, so it ends up holding only this point's file
                ' names.
                _Foto_Dateinamen.AddRange(_Polarpunkte(Position_aktuell).Foto_Dateinamen)

                SRZ_Visible(SRZ_Werte_vorhanden())

                'Überprüfung der PNR aktivieren.
                If Not nur_für_Neuauswertung Then
                    Neupunktnummer_vorhanden_prüfen()
                    If Me.DetailView1.Pages(1).IsCurrent Then
                        Messbuttons_anzeigen(True)
                    End If
                End If

                ' The point's Ziel_ALT_Koordinaten are kept in the point number field's Tag.
                txtPNR_N.Tag = _Polarpunkte(Position_aktuell).Ziel_ALT_Koordinaten

                If mit_letzte_Messung_globale_Infos_zurücksetzen Then
                    letzte_Messung_globale_Infos_zurücksetzen()
                End If

                ' The displayed point number is remembered for completion, and the flag is cleared
                ' once filling is done.
                _PNR_N_zuletzt_in_Vervollständigung = txtPNR_N.Value
                _Neupunkt_Anzeige_wird_aufgebaut = False
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige des aktuellen Polarpunktes!")
        End Try
        ' The camera button is adjusted outside the Try block, so this also happens when no point
        ' was loaded or an error occurred.
        If Not nur_für_Neuauswertung Then
            Kamera_Button_anpassen()
        End If

    End Sub

#End Region
End Class
