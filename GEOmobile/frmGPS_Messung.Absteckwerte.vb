' Drives the stake-out and axis stake-out views of the GPS measurement form.
' Absteckwerte_aktualisieren takes the current position and the loaded target point and computes
' three deltas for the orientation mode held in _Absteckwerte_Bestimmungsart. While a measurement
' runs it also adds them to lists. It then passes each delta to Absteckung_zeige_Messwert, which
' formats the number and chooses an arrow image from its sign. Double.MinValue is the shared "no
' value" marker between calculation and display. The prefill methods run when one of the two views
' is entered, and the button handlers end or take over a stake-out.
Option Strict Off
Option Explicit On

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    ' ** Variablen zum Verwalten der Messungen

    ' ** Variablen zum Verwalten der Absteckung

    Private Sub Absteckpunkt_Koordinatenanzeige_aktualisieren()
        ' A missing, blank or "0" point number counts as no target, so both coordinate items are
        ' hidden.
        If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Text.Trim = "" OrElse txtPNR_Absteckung.Text = "0" Then
            HeaderAbstPkt_X.NewLine = False
            HeaderAbstPkt_Y.Visible = False
            HeaderAbstPkt_X.Visible = False
        Else
            ' A point number is entered but the target point or its position is not loaded, so the
            ' Y item becomes a red warning and the X item is hidden.
            If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                HeaderAbstPkt_Y.LabelBackColor = System.Drawing.Color.Red
                HeaderAbstPkt_Y.LabelForeColor = System.Drawing.Color.Yellow
                HeaderAbstPkt_Y.Label = "nicht vorhanden!"

                HeaderAbstPkt_X.NewLine = True
                ' Label width scales with the horizontal factor, e.g. factor 1.5 gives 150.
                HeaderAbstPkt_Y.LabelWidth = 100 * Globale_Objekte.Skalierungsfaktor_X
                HeaderAbstPkt_Y.Visible = True
                HeaderAbstPkt_X.Visible = False
                ' Portrait screens get a shorter form of the same warning text.
                If ist_Hochformat_Bildschirm() Then
                    HeaderAbstPkt_Y.Label = "n. vorhanden!"
                End If
            Else
                HeaderAbstPkt_Y.LabelBackColor = Color.Transparent
                ' Both items are filled from _Absteckpunkt_Lage and cut to
                ' _XY_Maximale_Anzahl_Zeichen; only the Boolean argument differs between the Y and
                ' X item.
                PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)
                PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)
                HeaderAbstPkt_X.NewLine = False
                ' Resets the fixed width set by the warning branch, so a point that becomes
                ' available does not keep the 100-based label width.
                HeaderAbstPkt_Y.LabelWidth = -1
                HeaderAbstPkt_Y.Visible = True
                HeaderAbstPkt_X.Visible = True
            End If
        End If
        ' Runs after every branch, so on portrait screens these fixed, unscaled widths replace
        ' both the scaled warning width and the -1.
        If ist_Hochformat_Bildschirm() Then
            HeaderAbstPkt_Y.LabelWidth = 85
            HeaderAbstPkt_Y.ItemWidth = 90
        End If
    End Sub

    ''' <summary>
    ''' Needs at least one entry in _GPS_Punkte, because the Else branch reads the last element by
    ''' index Count - 1.
    ''' </summary>
    Private Sub Absteckung_Felder_vorbelegen()
        ' ** Diese Methode wird beim Wechsel auf das Absteckfenster ausgeführt, um die Felder vorzubelegen.

        If Position_aktuell = _GPS_Punkte.Count - 1 Then
            ' ** Es handelt sich um die letzte Position, die hier neu erfasst wird. Es sollten daher die
            ' ** Eingabefelder der Hauptmessung bereits ausgefüllt sein und in die Eingabefelder gespiegelt werden.
            txtAbsteckung_Antennenhöhe.Value = txtAntennenhöhe.Value
            ' Only the newest, still unsaved position mirrors the live main-measurement fields;
            ' older positions take the values of the last stored point.
            txtAbsteckung_SY.Value = txtSY.Value
            txtAbsteckung_Bemerkung.Value = txtBemerkungZielpunkt.Value

        Else
            ' ** Die letzte gemessene Koordinate in der Liste gibt die Antennenhöhe anzuzeigen
            txtAbsteckung_Antennenhöhe.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).Antennenhöhe
            txtAbsteckung_SY.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).SY
            txtAbsteckung_Bemerkung.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).Bemerkung
        End If
        ' Each entry into the stake-out view starts without a tilt measurement, whatever happened
        ' in the previous stake-out.
        _Schrägmessung_Absteckung_durchgeführt = False
        ' A fixed GNSS antenna height (any value other than NaN) overrides the height that was
        ' just copied, in both branches.
        If Not (Double.IsNaN(Funktionen.GNSS_fixe_Antennenhöhe)) Then txtAbsteckung_Antennenhöhe.Value = Funktionen.GNSS_fixe_Antennenhöhe

        ' ** Alle Fotos löschen, um neue verknüpfen zu können
        _Foto_Dateinamen_Absteckung.Clear()
        ' ** Kamerabutton anpassen
        Kamera_Button_anpassen()

    End Sub

    ''' <summary>
    ''' Same steps as Absteckung_Felder_vorbelegen, but for the axis stake-out fields, tilt flag and
    ''' photo list. It also needs a non-empty _GPS_Punkte and shares Kamera_Button_anpassen.
    ''' </summary>
    Private Sub Achsabsteckung_Felder_vorbelegen()
        ' ** Diese Methode wird beim Wechsel auf das Achsabsteckfenster ausgeführt, um die Felder vorzubelegen.

        If Position_aktuell = _GPS_Punkte.Count - 1 Then
            ' ** Es handelt sich um die letzte Position, die hier neu erfasst wird. Es sollten daher die
            ' ** Eingabefelder der Hauptmessung bereits ausgefüllt sein und in die Eingabefelder gespiegelt werden.
            txtAchsabsteckung_Antennenhöhe.Value = txtAntennenhöhe.Value
            txtAchsabsteckung_SY.Value = txtSY.Value
            txtAchsabsteckung_Bemerkung.Value = txtBemerkungZielpunkt.Value

        Else
            ' ** Die letzte gemessene Koordinate in der Liste gibt die Antennenhöhe anzuzeigen
            txtAchsabsteckung_Antennenhöhe.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).Antennenhöhe
            txtAchsabsteckung_SY.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).SY
            txtAchsabsteckung_Bemerkung.Value = _GPS_Punkte.Item(_GPS_Punkte.Count - 1).Bemerkung
        End If
        _Schrägmessung_Achsabsteckung_durchgeführt = False
        If Not (Double.IsNaN(Funktionen.GNSS_fixe_Antennenhöhe)) Then txtAchsabsteckung_Antennenhöhe.Value = Funktionen.GNSS_fixe_Antennenhöhe

        ' ** Alle Fotos löschen, um neue verknüpfen zu können
        _Foto_Dateinamen_Achsabsteckung.Clear()
        ' ** Kamerabutton anpassen
        Kamera_Button_anpassen()

    End Sub

    ''' <summary>
    ''' Only the setter changes the UI. Absteckwerte_aktualisieren reads the backing field directly
    ''' and does not go through this property.
    ''' </summary>
    Private Property Absteckwerte_Bestimmungsart As Absteckwerte_mögliche_Bestimmungsarten
        Get
            Return _Absteckwerte_Bestimmungsart
        End Get
        Set(ByVal value As Absteckwerte_mögliche_Bestimmungsarten)
            _Absteckwerte_Bestimmungsart = value
            ' The condition reduces to "no compass, or mode is not Nord". A device with a compass
            ' in Nord mode updates the compass display instead of the button icon.
            If Not Softlock.Geräteinformationen.unterstützt_Kompass OrElse _
               (Softlock.Geräteinformationen.unterstützt_Kompass AndAlso value <> Absteckwerte_mögliche_Bestimmungsarten.Nord) Then
                ' Image size limit is 32 by 64 before scaling, multiplied by the screen factors.
                cmdAbsteckmodus.MaxStretchImageSize = New System.Drawing.Size(32 * Skalierungsfaktor_X, 64 * Skalierungsfaktor_Y)
                Select Case value
                    Case Absteckwerte_mögliche_Bestimmungsarten.Nord
                        cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Nord_128
                    Case Absteckwerte_mögliche_Bestimmungsarten.Sonne
                        cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Sonne_128
                    Case Absteckwerte_mögliche_Bestimmungsarten.Sonne_plus_180_Grad
                        cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Sonne180_128
                    Case Absteckwerte_mögliche_Bestimmungsarten.beliebige_Achse
                        cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Achse_128
                End Select
                ' The VGA image always mirrors the default image, so both resolutions show the
                ' same mode.
                cmdAbsteckmodus.ImageVgaDefault = cmdAbsteckmodus.ImageDefault
            Else
                Kompass_aktualisieren(-1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every exit path ends in the display calls, so a missing target or fix leaves the fields
    ''' empty rather than showing old values.
    ''' </summary>
    Private Sub Absteckwerte_aktualisieren()
        ' ** Berechnet die Delta-Werte beim Absteckvorgang und zeigt diese an.

        Dim Delta_X, Delta_Y, Delta_Z As Double
        Dim aktuelles_Y, aktuelles_X As Double
        Dim Abstand, Winkel As Double
        Dim ist_Antennenrichtung_anwendbar As Boolean
        Dim aktuelle_Koordinaten As PNR_gemittelte_Koordinaten
        ' Double.MinValue marks "not computed". Absteckung_zeige_Messwert shows such a value as an
        ' empty field with no arrow.
        Delta_X = Double.MinValue
        Delta_Y = Double.MinValue
        Delta_Z = Double.MinValue

        If _Absteckpunkt_Lage IsNot Nothing Then
            ' The current position is taken at the antenna height entered in the stake-out view.
            aktuelle_Koordinaten = ermittle_Koordinaten_zu_aktueller_Position(txtAbsteckung_Antennenhöhe.Value)
            With aktuelle_Koordinaten

                ' An X or Y of exactly 0 is treated as no position, so the horizontal deltas stay
                ' at MinValue. The height adjustments below still run.
                If .X <> 0 AndAlso .Y <> 0 Then
                    ' ** Berechnung der Absteckwerte
                    If _Punktverschub_Strecke <> 0 OrElse _Punktverschub_Richtung <> 0 Then
                        ' ** Es wurde ein Punktverschub durchgeführt. Die Koordinaten sind dementsprechend verschoben.
                        .Y += _Punktverschub_dY
                        ' The offsets are applied only when a distance or direction shift is set,
                        ' so the deltas refer to the shifted position.
                        .X += _Punktverschub_dX
                    End If
                    Select Case _Absteckwerte_Bestimmungsart
                        Case Absteckwerte_mögliche_Bestimmungsarten.Nord
                            ' ** nach Norden
                            Delta_Y = _Absteckpunkt_Lage.Y - .Y
                            ' North mode is a plain difference of target minus current, e.g.
                            ' target Y 105.20 and current Y 100.00 give Delta_Y 5.20.
                            Delta_X = _Absteckpunkt_Lage.X - .X
                            ' Without a target height, Delta_Z carries the current height itself,
                            ' not a difference.
                            If _Absteckpunkt_Höhe Is Nothing Then
                                Delta_Z = .Z
                            Else
                                Delta_Z = _Absteckpunkt_Höhe.cs - .Z
                            End If
                        Case Absteckwerte_mögliche_Bestimmungsarten.Sonne, Absteckwerte_mögliche_Bestimmungsarten.Sonne_plus_180_Grad
                            ' ** nach Sonne, oder Sonne+180°
                            Dim Sonnenstand As Double = GPS.Absteckung_Sonnenwinkel(aktuelle_Koordinaten)
                            ' Fills Abstand and Winkel with the distance and bearing from the
                            ' current position to the target.
                            Richtungswinkel(Abstand, Winkel, .Y, .X, _Absteckpunkt_Lage.Y, _Absteckpunkt_Lage.X, False, Double.MaxValue)
                            ' Multiplies the sun value by 10/9 before it is compared with the
                            ' bearing.
                            Sonnenstand = Sonnenstand * 1.1111111111111112
                            ist_Antennenrichtung_anwendbar = False
                            If Not GPS_Antenne Is Nothing Then
                                If GPS_Antenne.Unterstützt_Absteckung_in_Antennenrichtung Then
                                    ' Points in the INI text are replaced by commas before the
                                    ' implicit string-to-Double conversion that Option Strict Off
                                    ' allows.
                                    Dim Abstand_ab_dem_Absteckung_in_Antennenrichtung_erfolgt As Double = INI_Wert_lesen(INIWert.Absteckung_Antennenrichtung_ab_Entfernung).Replace(".", ",")
                                    ' Past the threshold the antenna heading replaces the sun as
                                    ' reference. With threshold 5 and distance 7.2 the heading is
                                    ' used; at 4.9 the sun is used.
                                    If Abstand >= Abstand_ab_dem_Absteckung_in_Antennenrichtung_erfolgt Then
                                        Sonnenstand = GPS_Antenne.Richtungswinkel
                                        ist_Antennenrichtung_anwendbar = True
                                    End If
                                    ' The button shows the compass icon while the antenna heading
                                    ' is the reference, and the mode's own sun icon again once the
                                    ' distance drops below the threshold.
                                    If ist_Antennenrichtung_anwendbar Then
                                        cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Komp_128
                                        cmdAbsteckmodus.ImageVgaDefault = cmdAbsteckmodus.ImageDefault
                                    Else
                                        Select Case _Absteckwerte_Bestimmungsart
                                            Case Absteckwerte_mögliche_Bestimmungsarten.Sonne
                                                cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Sonne_128
                                            Case Absteckwerte_mögliche_Bestimmungsarten.Sonne_plus_180_Grad
                                                cmdAbsteckmodus.ImageDefault = My.Resources.icon_GPS_Abst_Sonne180_128
                                        End Select
                                        cmdAbsteckmodus.ImageVgaDefault = cmdAbsteckmodus.ImageDefault
                                    End If
                                End If
                            End If
                            ' The Sonne_plus_180_Grad mode turns the reference by an extra 200.
                            ' When the antenna heading is in use, no offset is added in either sun
                            ' mode.
                            Dim x As Double
                            If _Absteckwerte_Bestimmungsart = Absteckwerte_mögliche_Bestimmungsarten.Sonne_plus_180_Grad Then
                                x = 200
                            Else
                                x = 0
                            End If
                            If ist_Antennenrichtung_anwendbar Then x = 0
                            ' The bearing is converted, the reference is subtracted and the result
                            ' is converted back, so Delta_Y = sin and Delta_X = cos of the
                            ' relative angle times the distance. A relative angle of 0 gives
                            ' Delta_Y 0 and Delta_X equal to the full distance.
                            Winkel = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Winkel) - (Sonnenstand + x)
                            Winkel = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Winkel)
                            Delta_Y = Math.Sin(Winkel) * Abstand
                            Delta_X = Math.Cos(Winkel) * Abstand
                            If _Absteckpunkt_Höhe Is Nothing Then
                                Delta_Z = .Z
                            Else
                                Delta_Z = _Absteckpunkt_Höhe.cs - .Z
                            End If

                        Case Absteckwerte_mögliche_Bestimmungsarten.beliebige_Achse
                            ' ** Beliebige Achse
                            Richtungswinkel(aktuelles_X, aktuelles_Y, .Y, .X, _Absteckpunkt_Lage.Y, _Absteckpunkt_Lage.X, False, Double.MaxValue)
                            ' The bearing is taken relative to _Absteckwerte_Bezugsrichtung, which
                            ' sets the axis direction for this mode.
                            Winkel = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(aktuelles_Y) - _Absteckwerte_Bezugsrichtung)
                            Delta_Y = Math.Sin(Winkel) * aktuelles_X
                            Delta_X = Math.Cos(Winkel) * aktuelles_X
                            If _Absteckpunkt_Höhe Is Nothing Then
                                Delta_Z = .Z
                            Else
                                Delta_Z = _Absteckpunkt_Höhe.cs - .Z
                            End If
                    End Select
                End If
                ' ** Berücksichtigung der Höhe der Antenne (bei Schrägmessung)
                If (GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung) Then
                    ' Applies only to tilt-measuring antennas. In static mode the antenna height
                    ' is added to Delta_Z, otherwise it is subtracted.
                    If GPS_Antenne.Unterstützt_StatischenModus Then
                        ' ** Der Absteckpunkt wird über der Markierung angegeben, daher muss das Zielsystem nach oben verschoben werden.
                        Delta_Z += Aktuelle_Antennenhöhe(True)
                    Else
                        ' ** Der Absteckpunkt wird unter der Markierung angegeben, daher muss das Zielsystem nach unten verschoben werden.
                        Delta_Z -= Aktuelle_Antennenhöhe(True)
                    End If
                End If
                ' ** Keine Absteckung auf Z
                If AbsteckungZModus = eAbsteckungZ.Z Then
                    ' Z mode replaces any computed Delta_Z with the current height, which is shown
                    ' signed and without an arrow. Only a tilt antenna without static mode adds
                    ' the antenna height back.
                    Delta_Z = .Z
                    If (GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung) AndAlso Not (GPS_Antenne.Unterstützt_StatischenModus) Then
                        ' ** Der Absteckpunkt wird über der Markierung angegeben, daher muss das Zielsystem nach oben verschoben werden.
                        Delta_Z += Aktuelle_Antennenhöhe(True)
                    End If
                End If
            End With
        End If

        ' While measuring, each update adds its deltas to the three lists; NaN values are left
        ' out.
        If Messung_läuft Then
            ' ** Messwerte in die Liste übertragen
            If Not (Double.IsNaN(Delta_Y)) Then _Absteckung_dQ_während_Messung.Add(Delta_Y)
            If Not (Double.IsNaN(Delta_X)) Then _Absteckung_dL_während_Messung.Add(Delta_X)
            If Not (Double.IsNaN(Delta_Z)) Then _Absteckung_dZ_während_Messung.Add(Delta_Z)
        End If

        ' Delta_Y goes to the DQ item and Delta_X to the DL item.
        Absteckung_zeige_Messwert(HeaderAbsteckungDQ, Delta_Y)
        Absteckung_zeige_Messwert(HeaderAbsteckungDL, Delta_X)
        Absteckung_zeige_Messwert(HeaderAbsteckungDZ, Delta_Z)

        ' Passes True to the shared difference display after all three items are set.
        Absteckung_Differenzen_anzeigen(True)

        ' Forces the detail view to redraw with the new values and arrow images.
        DetailView1.Invalidate()
    End Sub

    ''' <summary>
    ''' The item is matched by reference against six header items, and any other item changes
    ''' nothing. The field shows the absolute value to three decimals, and the sign appears only as
    ''' an arrow. For stake-out DQ a positive value gives image 2 and a negative one image 1; axis
    ''' stake-out swaps these, and swaps 3 and 0 for DL.
    ''' </summary>
    Private Sub Absteckung_zeige_Messwert(ByRef HeaderAbsteckungDelta As Renvaren.Controls.DetailView.Item, ByVal Wert As Double, Optional als_ungültig_anzeigen As Boolean = False)
        ' ** Wert anzeigen, ob es sich um ein Minus, Plus oder ein gültiges Delta handelt.

        If HeaderAbsteckungDelta Is HeaderAbsteckungDQ OrElse _
           HeaderAbsteckungDelta Is HeaderAbsteckungDL OrElse _
           HeaderAbsteckungDelta Is HeaderAbsteckungDZ Then
            ' ** Anzeige der Differenz für die Absteckung

            ' ** delta Q/Achse anz.
            If HeaderAbsteckungDelta Is HeaderAbsteckungDQ Then

                ' The invalid flag shows "-.---", and a MinValue shows an empty field. Both set
                ' Wert to 0, so no arrow is drawn.
                If Not (als_ungültig_anzeigen) Then
                    If Wert <> Double.MinValue Then
                        ' e.g. -0.0234 is shown without its sign, and the left-pointing or
                        ' right-pointing arrow carries the direction.
                        HeaderAbsteckungDQ.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                    Else
                        HeaderAbsteckungDQ.Text = ""
                        Wert = 0
                    End If
                Else
                    HeaderAbsteckungDQ.Text = "-.---"
                    Wert = 0
                End If
                ' Only the sign chooses the arrow; exactly 0 clears the image.
                If Wert > 0 Then
                    HeaderAbsteckungDQPic.Image = CType(ImageList_Pfeile.Images.Item(2), Bitmap)
                ElseIf Wert < 0 Then
                    HeaderAbsteckungDQPic.Image = CType(ImageList_Pfeile.Images.Item(1), Bitmap)
                Else
                    HeaderAbsteckungDQPic.Image = Nothing
                End If

            ElseIf HeaderAbsteckungDelta Is HeaderAbsteckungDL Then
                ' ** delta L/Achse anz.
                If Not (als_ungültig_anzeigen) Then
                    If Wert <> Double.MinValue Then
                        HeaderAbsteckungDL.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                    Else
                        HeaderAbsteckungDL.Text = ""
                        Wert = 0
                    End If
                Else
                    HeaderAbsteckungDL.Text = "-.---"
                    Wert = 0
                End If
                If Wert > 0 Then
                    HeaderAbsteckungDLPic.Image = CType(ImageList_Pfeile.Images.Item(3), Bitmap)
                ElseIf Wert < 0 Then
                    HeaderAbsteckungDLPic.Image = CType(ImageList_Pfeile.Images.Item(0), Bitmap)
                Else
                    HeaderAbsteckungDLPic.Image = Nothing
                End If

            ElseIf HeaderAbsteckungDelta Is HeaderAbsteckungDZ Then
                ' ** delta Z anz.
                If AbsteckungZModus = eAbsteckungZ.DeltaZ Then
                    If Not (als_ungültig_anzeigen) Then
                        If Wert <> Double.MinValue Then
                            HeaderAbsteckungDZ.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                        Else
                            HeaderAbsteckungDZ.Text = ""
                            Wert = 0
                        End If
                    Else
                        HeaderAbsteckungDZ.Text = "-.---"
                        Wert = 0
                    End If
                    ' In delta-Z mode a positive value uses image 3 and a negative one image 0,
                    ' the same pair as stake-out DL.
                    If Wert > 0 Then
                        HeaderAbsteckungDZPic.Image = CType(ImageList_Pfeile.Images.Item(3), Bitmap)
                    ElseIf Wert < 0 Then
                        HeaderAbsteckungDZPic.Image = CType(ImageList_Pfeile.Images.Item(0), Bitmap)
                    Else
                        HeaderAbsteckungDZPic.Image = Nothing
                    End If
                Else ' AbsteckungZModus=eAbsteckungZ.Z
                    ' In Z mode the value is shown with its sign and without an arrow, and 0 or
                    ' MinValue leaves the field empty. The invalid flag is not checked here.
                    If Wert = 0 OrElse Wert = Double.MinValue Then
                        HeaderAbsteckungDZ.Text = ""
                    Else
                        HeaderAbsteckungDZ.Value = NorbeTia.Basis.Funktionen.fns(Wert).ToString("0.000")
                    End If
                    HeaderAbsteckungDZPic.Image = Nothing
                End If  ' AbsteckungZModus

            End If  ' absteckung
        ElseIf HeaderAbsteckungDelta Is HeaderAchsabsteckungDQ OrElse _
               HeaderAbsteckungDelta Is HeaderAchsabsteckungDL OrElse _
               HeaderAbsteckungDelta Is HeaderAchsabsteckungDZ Then
            ' ** Anzeige des Delta für die Achsabsteckung

            If HeaderAbsteckungDelta Is HeaderAchsabsteckungDQ Then

                ' The axis stake-out follows the same rules as the stake-out above, but the DQ and
                ' DL arrow images are swapped for each sign.
                If Not (als_ungültig_anzeigen) Then
                    If Wert <> Double.MinValue Then
                        HeaderAchsabsteckungDQ.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                    Else
                        HeaderAchsabsteckungDQ.Text = ""
                        Wert = 0
                    End If
                Else
                    HeaderAchsabsteckungDQ.Text = "-.---"
                    Wert = 0
                End If
                If Wert > 0 Then
                    HeaderAchsabsteckungDQPic.Image = CType(ImageList_Pfeile.Images.Item(1), Bitmap)
                ElseIf Wert < 0 Then
                    HeaderAchsabsteckungDQPic.Image = CType(ImageList_Pfeile.Images.Item(2), Bitmap)
                Else
                    HeaderAchsabsteckungDQPic.Image = Nothing
                End If

            ElseIf HeaderAbsteckungDelta Is HeaderAchsabsteckungDL Then

                If Not (als_ungültig_anzeigen) Then
                    If Wert <> Double.MinValue Then
                        HeaderAchsabsteckungDL.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                    Else
                        HeaderAchsabsteckungDL.Text = ""
                        Wert = 0
                    End If
                Else
                    HeaderAchsabsteckungDL.Text = "-.---"
                    Wert = 0
                End If
                If Wert > 0 Then
                    HeaderAchsabsteckungDLPic.Image = CType(ImageList_Pfeile.Images.Item(0), Bitmap)
                ElseIf Wert < 0 Then
                    HeaderAchsabsteckungDLPic.Image = CType(ImageList_Pfeile.Images.Item(3), Bitmap)
                Else
                    HeaderAchsabsteckungDLPic.Image = Nothing
                End If

            ElseIf HeaderAbsteckungDelta Is HeaderAchsabsteckungDZ Then
                ' ** delta Z anz.
                If AchsabsteckungZModus = eAchsabsteckungZ.DeltaZ Then
                    ' Axis delta-Z uses the same arrow images and empty or invalid rules as the
                    ' stake-out delta-Z.
                    If Not (als_ungültig_anzeigen) Then
                        If Wert <> Double.MinValue Then
                            HeaderAchsabsteckungDZ.Value = NorbeTia.Basis.Funktionen.fns(Math.Abs(Wert)).ToString("0.000")
                        Else
                            HeaderAchsabsteckungDZ.Text = ""
                            Wert = 0
                        End If
                    Else
                        HeaderAchsabsteckungDZ.Text = "-.---"
                        Wert = 0
                    End If
                    If Wert > 0 Then
                        HeaderAchsabsteckungDZPic.Image = CType(ImageList_Pfeile.Images.Item(3), Bitmap)
                    ElseIf Wert < 0 Then
                        HeaderAchsabsteckungDZPic.Image = CType(ImageList_Pfeile.Images.Item(0), Bitmap)
                    Else
                        HeaderAchsabsteckungDZPic.Image = Nothing
                    End If
                Else
                    ' Z mode for the axis stake-out shows the signed value without an arrow, and 0
                    ' or MinValue leaves the field empty.
                    If Wert = 0 OrElse Wert = Double.MinValue Then
                        HeaderAchsabsteckungDZ.Text = ""
                    Else
                        HeaderAchsabsteckungDZ.Value = NorbeTia.Basis.Funktionen.fns(Wert).ToString("0.000")
                    End If
                    HeaderAchsabsteckungDZPic.Image = Nothing
                End If  ' AchsabsteckungZModus
            End If  ' Achsabsteckung
        End If  ' Variablen-Zuordnung
    End Sub

    ''' <summary>
    ''' A running measurement is first stopped through its start/stop handler with Nothing
    ''' arguments. The last point number is then cleared before the measurement is discarded.
    ''' </summary>
    Private Sub cmdAbsteckung_Abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbsteckung_Abbrechen.Click

        ' Ordering matters: the measurement must be stopped before Messung_Verwerfen discards it.
        If Messung_läuft Then cmdMessung_StartStop_Absteckung_Click(Nothing, Nothing)
        _zuletzt_gemessene_PNR_Absteckung = ""

        Messung_Verwerfen(True)

        ' ** Fokus auf Messung setzen
        DetailView1.SelectedItem = txtPNR_N

    End Sub

    ''' <summary>
    ''' The point number is cleared after the transfer whether or not it succeeds.
    ''' </summary>
    Private Sub cmdAbsteckung_Übernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbsteckung_Übernehmen.Click
        If Aktuelle_Absteckung_zu_Zielpunkten_übertragen(True) = False Then
            ' When the transfer fails and page 2 is showing without the detail view having focus,
            ' focus returns to the take-over button.
            If Not (DetailView1.Focused) AndAlso DetailView1.CurrentPageIndex = 2 Then cmdAbsteckung_Übernehmen.Focus()
        End If
        _zuletzt_gemessene_PNR_Absteckung = ""
    End Sub


End Class
