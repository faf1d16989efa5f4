' Part of the polar point calculation form. It gathers the station, polar points and axis points
' for the overview map in frmPunktmatrix, restarts the evaluation of the station or of the whole
' measurement stack, and opens point details from header clicks. Several input fields use a
' Changed/GotFocus/LostFocus flag pattern so that a dependent recalculation runs once, when the
' field is left after an edit. It also maps the point code combobox to Berechnungsschritt codes in
' both directions, and in dummy mode reads measurement values from a file. Most handlers share the
' _Polarpunkte list and Position_aktuell: the entry at Position_aktuell is shown in the controls,
' and the list may not yet hold its latest edits.
Imports GEO_mobile.GlobaleKonstanten
Imports NorbeTia_DA_Server

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Collects the points, sight lines and point codes for the overview map in frmPunktmatrix.
    ''' Suppose free stationing is checked, no mivimextion is done and the view is not restricted
    ''' to connection targets. Then neither the station nor the polar points are added, though the
    ''' axis points still are.
    ''' </summary>
    Public Sub Berechnungszoom_initialisieren(Optional ByVal nur_Anschlussziele_anzeigen As Boolean = False)
        ' The overview receives three parallel collections: point numbers to mark, lines between
        ' two point numbers, and a point code per polar point.
        Dim Punktliste As New List(Of String)
        Dim Ziellinien As New List(Of Punktmatrix.Linie)

        Dim Punktcodes As New List(Of PNR_und_Punktcode)
        ' This local flag is set only when the station is added to the map. It decides whether
        ' sight lines start at the station. It is separate from the field _Trafo_durchgeführt
        ' tested on the next line.
        Dim Trafo_durchgeführt As Boolean = False

        ' When nur_Anschlussziele_anzeigen is True, this block runs whatever the free stationing
        ' and mivimextion state.
        If Not chkFreieStationierung.Checked OrElse _Trafo_durchgeführt OrElse nur_Anschlussziele_anzeigen Then
            'Standpunkt einfügen
            Dim myStandpunkt As Punkt
            Dim Index As Integer
            If txtPNR_1.Text.Trim <> "" Then
                Dim PNR As String = txtPNR_1.Text.Trim
                Index = -1
                ' Index is set to -1 before the lookup and passed with the point number to
                ' Ermittle_Punkt_zu_PNR. It is not used afterwards.
                myStandpunkt = Ermittle_Punkt_zu_PNR(PNR, Index)
                ' The station is marked only when the lookup finds a point and the X of its first
                ' position is not 5000. Otherwise the station is left out, and each polar line
                ' below is drawn from its point to itself.
                If myStandpunkt IsNot Nothing AndAlso myStandpunkt.Lagen(0).X <> 5000 Then
                    Punktliste.Add(txtPNR_1.Text)
                    Trafo_durchgeführt = True
                End If
            End If

            For Idx As Integer = 0 To _Polarpunkte.Count - 1
                ' Entries with no point number, an empty one, or the number "0" are skipped. So
                ' are entries without measurement data on the next line.
                If _Polarpunkte(Idx).PNR IsNot Nothing AndAlso _Polarpunkte(Idx).PNR <> "" AndAlso _Polarpunkte(Idx).PNR <> "0" Then
                    If _Polarpunkte(Idx).Messdaten_SRZ_vorhanden() Then
                        Dim Zeichnen_möglich As Boolean = False

                        ' Connection targets (Anschluss_Z, Anschluss_YX, Anschluss_YXZ) are always
                        ' drawn. Every other code is drawn only when the view is not restricted to
                        ' connection targets.
                        Select Case _Polarpunkte(Idx).Punktcode_SelectedIndex
                            Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                                Zeichnen_möglich = True
                            Case Else
                                Zeichnen_möglich = Not nur_Anschlussziele_anzeigen
                        End Select

                        If Zeichnen_möglich Then
                            Punktliste.Add(_Polarpunkte(Idx).PNR)

                            If Trafo_durchgeführt Then
                                ' The station number comes from the text box, not from the
                                ' looked-up point, so the line's start matches the entry added to
                                ' Punktliste.
                                Ziellinien.Add(New Punktmatrix.Linie(txtPNR_1.Text, _Polarpunkte(Idx).PNR, "", "", "", "", _Polarpunkte(Idx).Punktcode_SelectedIndex))
                            Else
                                ' Without a station, the line has the same start and end point, so
                                ' the point still carries its point code on the map.
                                Ziellinien.Add(New Punktmatrix.Linie(_Polarpunkte(Idx).PNR, _Polarpunkte(Idx).PNR, "", "", "", "", _Polarpunkte(Idx).Punktcode_SelectedIndex))
                            End If

                            Punktcodes.Add(New PNR_und_Punktcode(_Polarpunkte(Idx).PNR, _Polarpunkte(Idx).Punktcode_SelectedIndex))

                        End If
                    End If
                End If
            Next
        End If

        'Bei einer Achsabsteckung, in gerader Richtung die Achspunkte einzeichnen
        If _Achsabsteckung_Modus AndAlso _Achsabsteckung_Punkt(0) IsNot Nothing AndAlso _Achsabsteckung_Punkt(1) IsNot Nothing Then
            ' Both axis points are added even when the block above was skipped, as the summary
            ' describes.
            Punktliste.Add(_Achsabsteckung_Punkt(0).Punktnummer)
            Punktliste.Add(_Achsabsteckung_Punkt(1).Punktnummer)

            ' The axis line is labelled "A" and "E" at its ends and uses the code Ignorieren, so
            ' it does not count as a sight line to a coded target.
            Ziellinien.Add(New Punktmatrix.Linie(_Achsabsteckung_Punkt(0).Punktnummer, _Achsabsteckung_Punkt(1).Punktnummer, "", "", "A", "E", Berechnungsschritt.mögliche_Punktcodes.Ignorieren))
        End If

        ' The overview form is created once with no data and then reused. Later calls only reload
        ' its point, line and code lists.
        If myfrmPunktmatrix Is Nothing Then
            myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        ' Cleared on every call, so pass points of an earlier mivimextion do not stay in the
        ' list when the condition below fails.
        myfrmPunktmatrix.Sonderfall_TrafoAnzeige_AktivePasspunktnummern.Clear()

        ' Target numbers and active flags are paired by index, so they are used only when both
        ' lists exist and are the same length. For example, with 4 targets and flags True, False,
        ' True, True, targets 0, 2 and 3 become active pass points.
        If chkFreieStationierung.Checked AndAlso _Trafo_durchgeführt AndAlso _Trafo_PNR_Liste_Ziel IsNot Nothing AndAlso _Trafo_PNR_Liste_Aktiv IsNot Nothing AndAlso _Trafo_PNR_Liste_Ziel.Count = _Trafo_PNR_Liste_Aktiv.Count Then
            For Idx As Integer = 0 To _Trafo_PNR_Liste_Ziel.Count - 1
                If CBool(_Trafo_PNR_Liste_Aktiv(Idx)) Then
                    myfrmPunktmatrix.Sonderfall_TrafoAnzeige_AktivePasspunktnummern.Add(_Trafo_PNR_Liste_Ziel(Idx))
                End If
            Next
        End If

        ' The three collections built above are handed to the overview form. The lines are loaded
        ' with the type Ziele_erfassen.
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Punkte(Punktliste)
        myfrmPunktmatrix.Berechnungszoom_initialisiere_Linien(Ziellinien, Berechnung.Typdefinitionen.Ziele_erfassen, Nothing)
        myfrmPunktmatrix.Berechungszoom_initialisiere_Punktcodes(Punktcodes)
    End Sub

    ''' <summary>
    ''' Restarts the evaluation. Depending on the choice, it either leaves the form to re-evaluate
    ''' the whole measurement stack or recomputes only this station in place.
    ''' </summary>
    Private Sub cmdNeuAuswerten_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdNeuAuswerten.Clicked
        Dim mbretval As Integer

        If Not _Bearbeiten_Modus Then
            ' The return value is the position of the chosen button: 0 keeps the station-only path
            ' below, 1 is the whole stack, and 2 (Abbrechen) leaves without changes.
            mbretval = Messagebox_mit_Auswahlliste_anzeigen("Nur diesen Standpunkt oder den gesamten Meßstapel neu auswerten?", 0, {"Standpunkt", "Meßstapel", "Abbrechen"}, 2)

            Select Case mbretval
                Case 1
                    ' The flag tells the caller to jump to the full re-evaluation. The Closing
                    ' handler is called directly before hiding, so its closing work runs even
                    ' though the form is not really closed.
                    Springe_zu_Neuauswertung = True
                    frmPolarpunktberechnung_Closing(Me, New System.ComponentModel.CancelEventArgs)
                    Me.Hide()
                    Return
                Case 2
                    Exit Sub
            End Select
        Else
            ' In edit mode the same three positions apply. The first choice computes only the
            ' station's orientation without new points.
            mbretval = Messagebox_mit_Auswahlliste_anzeigen("Korrekturmodus:" & vbNewLine & vbNewLine &
                                                            "Nur Orientierung des Standpunktes berechnen (ohne Neupunkte) oder den gesamten Meßstapel neu auswerten?",
                                                            0, {"nur Orientierung berechnen", "komplette Neuauswertung", "Abbrechen"}, 2)


            Select Case mbretval
                Case 1
                    Springe_zu_Neuauswertung = True
                    frmPolarpunktberechnung_Closing(Me, New System.ComponentModel.CancelEventArgs)
                    Me.Hide()
                    Return
                Case 2
                    Exit Sub
            End Select
        End If

        ' The stored mean orientation and the free stationing pass points from the last run are
        ' reset, so the recomputation starts from the current inputs and not from earlier results.
        _letzte_mittlere_Orientierung = 0.0
        _letzte_Paßpunkte_freie_Stationierung.Clear()
        _letzte_Paßpunkte_freie_Stationierung.TrimExcess()

        ' This flag is True only while Punkte_neu_berechnen runs, so code it reaches can tell a
        ' station re-evaluation from other calls.
        _Standpunkt_Neuauswertung_läuft = True

        Punkte_neu_berechnen(False)

        _Standpunkt_Neuauswertung_läuft = False

        Hinweis_mit_Timeout_anzeigen("Neuberechnung abgeschlossen.", 3000, ctrlHinweis_mit_Timeout.Icon.OK, True, False)

        ' Focus is moved back to the button, so the user stays where the recalculation was
        ' started.
        DetailView1.Focus()
        DetailView1.SelectedItem = cmdNeuAuswerten
        cmdNeuAuswerten.SetFocus()
    End Sub

    ''' <summary>
    ''' One handler serves the label and body clicks of all eight coordinate headers. It picks the
    ''' matching input field, point, position and height. A sender that matches none leaves all four
    ''' as Nothing, so nothing is shown and focus is not moved.
    ''' </summary>
    Private Sub HeaderAPkt_X_LabelClicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Header1Pkt_Y.LabelClicked, Header1Pkt_Y.Clicked, Header1Pkt_X.LabelClicked, Header1Pkt_X.Clicked, HeaderAPkt_Y.LabelClicked, HeaderAPkt_Y.Clicked, HeaderAPkt_X.LabelClicked, HeaderAPkt_X.Clicked, HeaderEPkt_Y.LabelClicked, HeaderEPkt_Y.Clicked, HeaderEPkt_X.LabelClicked, HeaderEPkt_X.Clicked, HeaderAbstPkt_Y.LabelClicked, HeaderAbstPkt_Y.Clicked, HeaderAbstPkt_X.LabelClicked, HeaderAbstPkt_X.Clicked
        Dim myitem As Renvaren.Controls.DetailView.Item = Nothing
        Dim myPunkt As Punkt = Nothing
        Dim myLage As Lage = Nothing
        Dim myHöhe As Höhe = Nothing

        If sender Is HeaderAPkt_X OrElse sender Is HeaderAPkt_Y Then
            'Anfangspunkt
            myitem = txtSG_Punkt_A
            myPunkt = _Achsabsteckung_Punkt(0)
            myLage = _Achsabsteckung_Punkt_Lagen(0)
            myHöhe = _Achsabsteckung_Punkt_Höhen(0)

        ElseIf sender Is HeaderEPkt_X OrElse sender Is HeaderEPkt_Y Then
            'Endpunkt
            myitem = txtSG_Punkt_E
            myPunkt = _Achsabsteckung_Punkt(1)
            myLage = _Achsabsteckung_Punkt_Lagen(1)
            myHöhe = _Achsabsteckung_Punkt_Höhen(1)

        ElseIf sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            'Standpunkt
            myitem = txtPNR_1
            myPunkt = _Standpunkt
            myLage = _Standpunkt_Lage
            myHöhe = _Standpunkt_Höhe

        ElseIf sender Is HeaderAbstPkt_X OrElse sender Is HeaderAbstPkt_Y Then
            'Absteckpunkt
            myitem = txtPNR_Absteckung
            myPunkt = _Absteckpunkt
            myLage = _Absteckpunkt_Lage
            myHöhe = _Absteckpunkt_Höhe

        End If

        Dim punktdetailswurden_geändert As Boolean

        ' Details are shown only for a point that has a position. The height may be Nothing.
        If myPunkt IsNot Nothing AndAlso myLage IsNot Nothing Then
            'Die Details des Punktes werden angezeigt
            Punktdetails_anzeigen(myPunkt, myLage, myHöhe, punktdetailswurden_geändert)

            ' After a change in the details dialog, the headers of all four points are refreshed,
            ' not only the clicked one. Y headers pass False and X headers pass True as the second
            ' argument.
            If punktdetailswurden_geändert Then

                '   ... Anfangs- und Endpunkt
                PNR_Eingabefeld_PunktInfo(HeaderAPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Achsabsteckung_Punkt_Lagen(0))
                PNR_Eingabefeld_PunktInfo(HeaderAPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Achsabsteckung_Punkt_Lagen(0))
                PNR_Eingabefeld_PunktInfo(HeaderEPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Achsabsteckung_Punkt_Lagen(1))
                PNR_Eingabefeld_PunktInfo(HeaderEPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Achsabsteckung_Punkt_Lagen(1))

                '   ... Standpunkt
                PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Standpunkt_Lage)
                PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Standpunkt_Lage)

                '   ... Absteckung
                PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)
                PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)

            End If


        End If

        ' The field is selected in the DetailView before it takes focus. For example, clicking
        ' HeaderEPkt_X leaves the cursor in txtSG_Punkt_E.
        If myitem IsNot Nothing Then
            DetailView1.SelectedItem = myitem
            DetailView1.Focus()
            myitem.SetFocus()
        End If

    End Sub

    Private Sub txtSY_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.Changed
        ' Only records that an edit happened. The related work runs once, in the LostFocus
        ' handler.
        _SY_Changed = True
    End Sub

    Private Sub txtSY_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.GotFocus
        ' The flag is reset when the field gets focus, so only edits made during this visit count.
        _SY_Changed = False
    End Sub

    Private Sub txtSY_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSY.LostFocus
        ' Beziehung_SY_Bemerkung runs only if the text was edited during this visit. True/False
        ' marks this field as the changed one, and Position_aktuell points at the polar point
        ' being shown.
        If _SY_Changed Then
            Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, _Polarpunkte, Nothing, Position_aktuell, Nothing)
        End If
        ' Reset after leaving, so a later visit without edits does not run the update again.
        _SY_Changed = False
    End Sub

    Private Sub txtBemerkungZielpunkt_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.Changed
        _BEM_Changed = True
    End Sub

    Private Sub txtBemerkungZielpunkt_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.GotFocus
        _BEM_Changed = False
    End Sub

    Private Sub txtBemerkungZielpunkt_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBemerkungZielpunkt.LostFocus
        If _BEM_Changed Then
            ' Same pattern as txtSY, but the flags are swapped to True for the remark field.
            Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, False, True, _Polarpunkte, Nothing, Position_aktuell, Nothing)
        End If
        _BEM_Changed = False
    End Sub

    Private Sub txtAbsteckung_SY_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.Changed
        _Absteckung_SY_Changed = True
    End Sub

    Private Sub txtAbsteckung_SY_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.GotFocus
        _Absteckung_SY_Changed = False
    End Sub

    Private Sub txtAbsteckung_SY_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_SY.LostFocus
        If _Absteckung_SY_Changed Then
            ' The stakeout fields use their own flags and the same update, with txtAbsteckung_SY
            ' marked as changed.
            Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, True, False, _Polarpunkte, Nothing, Position_aktuell, Nothing)
        End If

        _Absteckung_SY_Changed = False
    End Sub

    Private Sub txtAbsteckung_Bemerkung_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.Changed
        _Absteckung_BEM_Changed = True
    End Sub

    Private Sub txtAbsteckung_Bemerkung_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.GotFocus
        _Absteckung_BEM_Changed = False
    End Sub

    Private Sub txtAbsteckung_Bemerkung_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_Bemerkung.LostFocus
        If _Absteckung_BEM_Changed Then
            ' The stakeout remark marks itself as the changed side, the same as the remark handler
            ' above.
            Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, False, True, _Polarpunkte, Nothing, Position_aktuell, Nothing)
        End If

        _Absteckung_BEM_Changed = False
    End Sub

    ''' <summary>
    ''' Opens the point navigation dialog and switches the displayed polar point if a different one
    ''' is chosen.
    ''' </summary>
    Private Sub cmdNeupunktePosition_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdNeupunktePosition.Clicked
        Dim index_neuer_Polarpunkt As Integer

        ' Controls are first written to the form's working values, so the list built for the
        ' dialog shows the current edits.
        Aktualisiere_Detailview_Werte(True)

        ' The dialog counts from 1, while Position_aktuell counts from 0. For example, with
        ' Position_aktuell = 4 the dialog gets 5; if it returns 8, the displayed point is saved
        ' back to the list and Position_aktuell becomes 7.
        index_neuer_Polarpunkt = Messwerte_Punktnavigation_Dialog(Position_aktuell + 1, _Polarpunkte.Count, Punkte_in_aktueller_Berechnung(), True)

        If index_neuer_Polarpunkt <> Position_aktuell + 1 Then
            ' The displayed point must be stored in _Polarpunkte before Position_aktuell changes.
            ' Otherwise its unsaved edits would be lost when the new point is shown.
            Angezeigten_Polarpunkt_in_Liste_aktualisieren(True, True, True)
            Position_aktuell = index_neuer_Polarpunkt - 1
            Aktuellen_Polarpunkt_anzeigen(False, True)
        End If

        cmdHinzu.Focus()
        ' Lets pending window messages, such as the focus change, be handled before the handler
        ' returns.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one search entry per polar point for the navigation dialog. Positions are 1-based,
    ''' and the point codes become display labels.
    ''' </summary>
    Private Function Punkte_in_aktueller_Berechnung() As List(Of ctrlPunktnavigation.PNR_Suche_Daten)
        Dim mylist As New List(Of ctrlPunktnavigation.PNR_Suche_Daten)

        For Idx As Integer = 0 To _Polarpunkte.Count - 1
            Dim pnr_daten As New ctrlPunktnavigation.PNR_Suche_Daten

            ' For the displayed point, the point number, photo state and code are read from the
            ' controls and working fields instead of the list, because its latest edits may not be
            ' stored in the list yet.
            pnr_daten.PNR = If(Idx = Position_aktuell, txtPNR_N.Text, _Polarpunkte(Idx).PNR)
            pnr_daten.Index = Idx + 1
            pnr_daten.Fotos_vorhanden = If(Idx = Position_aktuell, _Foto_Dateinamen.Count > 0, _Polarpunkte(Idx).Foto_Dateinamen.Count > 0)

            Select Case If(Idx = Position_aktuell, Punktcode_in_Combobox, _Polarpunkte(Idx).Punktcode_SelectedIndex)
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                    pnr_daten.Punktcode = "Zielpunkt YX"
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                    pnr_daten.Punktcode = "Zielpunkt YXZ"
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                    pnr_daten.Punktcode = "Zielpunkt Z"
                Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    pnr_daten.Punktcode = "Ignorieren"
                Case Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                    pnr_daten.Punktcode = "Kanalpunkt"
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    pnr_daten.Punktcode = "Neubestimmung"
                Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    pnr_daten.Punktcode = "Kontrolle"
                Case Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                    pnr_daten.Punktcode = "Abmarkungskontrolle"
                Case Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                    pnr_daten.Punktcode = "GNSS-Kontrolle"
                ' Codes without a label here leave Punktcode unset in the entry.
                Case Else

            End Select

            mylist.Add(pnr_daten)
        Next

        Return mylist
    End Function

    ''' <summary>
    ''' Returns the station height entered on the form only when height calculation is on, the
    ''' height is not 0, and no relevant point has the code Anschluss_YXZ or Anschluss_Z. In every
    ''' other case it returns 0.0, so a height of 0 cannot be told apart from no height.
    ''' </summary>
    Private Function Nivellierte_Standpunkthöhe_in_aktueller_Berechnung() As Double
        Dim mit_höhengegebenem_Zielpunkt As Boolean

        If chkMitHöhenberechnung.Checked AndAlso Not txtStandpunkthöhe.Value = 0 Then
            'Es steht die aktuelle Standpunkthöhe
            If chkFortgesetzteMessung.Checked Then
                'Es dürfen keine Höhenpunkte vorhanden sein!
                For Idx As Integer = 0 To _Fortgesetzte_Messung_vorherige_Punkte.Count - 1
                    Select Case _Fortgesetzte_Messung_vorherige_Punkte(Idx).Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            'Es ist ein Höhenpunkt vorhanden
                            mit_höhengegebenem_Zielpunkt = True
                            Exit For
                    End Select
                Next
            Else
                'Es dürfen keine Höhenpunkte vorhanden sein!
                For Idx As Integer = 0 To _Polarpunkte.Count - 1
                    Select Case _Polarpunkte(Idx).Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            'Es ist ein Höhenpunkt vorhanden
                            mit_höhengegebenem_Zielpunkt = True
                            Exit For
                    End Select
                Next
            End If
            If Not mit_höhengegebenem_Zielpunkt Then
                Return CDbl(txtStandpunkthöhe.Value)
            End If
        End If
        Return 0.0
    End Function

    Private Sub Absteckung_Meßwert_Zusatzdaten_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_RH.Changed, txtAbsteckung_LEH.Changed, txtAbsteckung_SE.Changed
        ' Any of the three stakeout extra fields (RH, LEH, SE) sets one shared flag. Leaving one
        ' of them after an edit recomputes the stakeout values once.
        _Absteckung_Meßwert_Zusatzdaten_Changed = True
    End Sub

    Private Sub Absteckung_Meßwert_Zusatzdaten_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_RH.GotFocus, txtAbsteckung_LEH.GotFocus, txtAbsteckung_SE.GotFocus
        _Absteckung_Meßwert_Zusatzdaten_Changed = False
    End Sub

    Private Sub Absteckung_Meßwert_Zusatzdaten_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAbsteckung_RH.LostFocus, txtAbsteckung_LEH.LostFocus, txtAbsteckung_SE.LostFocus
        If _Absteckung_Meßwert_Zusatzdaten_Changed Then
            Absteckwerte_rechnen(True)
        End If

        _Absteckung_Meßwert_Zusatzdaten_Changed = False
    End Sub

    ''' <summary>
    ''' Returns True and fills S, R and Z only when the INI setting Polar_DummyModus is "1", manual
    ''' input is active and the file exists. Every other path, and any exception, returns False.
    ''' </summary>
    Private Function Lese_SRZ_aus_Datei(ByRef S As Double, ByRef R As Double, ByRef Z As Double) As Boolean
        Try
            If INI_Wert_lesen(INIWert.Polar_DummyModus) = "1" Then
                If _SRZ_Manuelle_Eingabe Then
                    If System.IO.File.Exists(_SRZ_DummyWerte_Dateiname) Then
                        ' The file is read only once. After that the cached list is used, so later
                        ' changes to the file are ignored until _SRZ_DummyWerte is Nothing again.
                        If _SRZ_DummyWerte Is Nothing Then
                            _SRZ_DummyWerte = New List(Of Polarpunkt.clsMessdaten)

                            Using fsQuelle As New System.IO.FileStream(_SRZ_DummyWerte_Dateiname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                                Using dem_StreamMessdaten As New IO.StreamReader(fsQuelle, System.Text.Encoding.Default, True)

                                    While Not dem_StreamMessdaten.EndOfStream
                                        ' Dots are turned into commas before the line is split on
                                        ' semicolons, and the fields are then converted with CDbl.
                                        ' Lines with fewer than three fields are skipped.
                                        Dim Daten() As String = dem_StreamMessdaten.ReadLine.Replace(".", ",").Split(CChar(";"))

                                        If Daten.Length >= 3 Then
                                            Dim Quelldaten As New Polarpunkt.clsMessdaten

                                            Quelldaten.S = CDbl(Daten(0))
                                            Quelldaten.R = CDbl(Daten(1))
                                            Quelldaten.Z = CDbl(Daten(2))

                                            ' Fields 4 and 5 are optional. Blank fields count as
                                            ' 0.
                                            If Daten.Length >= 4 Then _
                                                Quelldaten.Exz_Seit = If(Daten(3).Trim = String.Empty, 0, CDbl(Daten(3)))

                                            If Daten.Length >= 5 Then _
                                                Quelldaten.Exz_Lin = If(Daten(4).Trim = String.Empty, 0, CDbl(Daten(4)))


                                            _SRZ_DummyWerte.Add(Quelldaten)
                                        End If
                                    End While
                                End Using
                            End Using
                            ' With the list now loaded, the call repeats itself and takes the else
                            ' branch to hand out the first value. If the file had no usable lines,
                            ' the empty list makes that call return False, and so does every later
                            ' call.
                            Return Lese_SRZ_aus_Datei(S, R, Z)
                        Else
                            If _SRZ_DummyWerte.Count > 0 Then
                                ' The index wraps around. For example, with 3 stored values,
                                ' indices 0, 1 and 2 are handed out, and the fourth call resets
                                ' the index to 0.
                                If Polar_Dummymodus_Index > _SRZ_DummyWerte.Count - 1 Then
                                    Polar_Dummymodus_Index = 0
                                End If
                                With _SRZ_DummyWerte(Polar_Dummymodus_Index)
                                    S = .S
                                    R = .R
                                    Z = .Z

                                    ' Nonzero eccentricities overwrite txtSE and txtLEH. A zero
                                    ' leaves whatever the fields already hold.
                                    If Not .Exz_Seit = 0 Then txtSE.Value = .Exz_Seit
                                    If Not .Exz_Lin = 0 Then txtLEH.Value = .Exz_Lin
                                End With

                                Polar_Dummymodus_Index += 1

                                Return True
                            Else
                                GoTo fehler
                            End If
                        End If
                    Else
                        GoTo fehler
                    End If
                End If
            End If
        Catch ex As Exception
            ' A conversion error is reported and falls through to return False. The list created
            ' before the error stays cached with the lines read up to that point.
            Fehlerdialog(ex, "Fehler beim Einlesen der Meßwerte!")
        End Try

fehler:
        Return False
    End Function

    ''' <summary>
    ''' A new eccentricity is applied only when the axis stakeout results are visible and tracking
    ''' is off. In tracking mode this handler does nothing.
    ''' </summary>
    Private Sub txtAchsabsteckung_Exzentrum_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtAchsabsteckung_LEH.Changed, txtAchsabsteckung_SE.Changed
        'Wenn die Ergebnisse sichtbar sind, dann hat sich das Exzentrum geändert
        If pnlAchsabsteckung_Messwerte.Visible Then
            If Not Tachymetertreiber.Trackingmodus_aktiv Then
                Achsabsteckungmodus_Messergebnisse_verarbeiten()
                Panel_Achsabsteckung_Messwerte_anzeigen(True)
            End If
        End If
    End Sub

    Private Sub Seite1_dirty_und_neu_berechnen(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles chkMitHöhenberechnung.Changed, txtInstrumentenhöhe.Changed, txtStandpunkthöhe.Changed, chkFreieStationierung.Changed, txtPNR_1.Changed
    End Sub
    Private Sub Seite1_dirty(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtBeobachter.Changed, txtBemerkungStandpunkt.Changed, txtSG_Sollwert_Y.Changed, txtSG_Sollwert_X.Changed, chkFortgesetzteMessung.Changed, txtSG_Punkt_A.Changed, txtSG_Punkt_E.Changed
    End Sub

    ''' <summary>
    ''' Maps between the combobox position and the point code. The list layout depends on two
    ''' settings: Kontrollpunkt is offered, and Abmarkungskontrolle is also listed. Position 0, and
    ''' any position not handled below, reads as Neubestimmung. For example, position 3 gives
    ''' Anschluss_YXZ when both are listed, Anschluss_YX when only Kontrollpunkt is listed, and
    ''' Anschluss_Z when neither is.
    ''' </summary>
    Private Property Punktcode_in_Combobox As Berechnungsschritt.mögliche_Punktcodes
        Get
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                If Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() Then
                    Select Case cmbPunktcode.SelectedIndex
                        Case 1
                            Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        Case 2
                            Return Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                        Case 3
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                        Case 4
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                        Case 5
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                        Case 6
                            Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        Case 7
                            Return Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                        Case Else
                            Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    End Select
                Else
                    Select Case cmbPunktcode.SelectedIndex
                        Case 1
                            Return Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                        Case 2
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                        Case 3
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                        Case 4
                            Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                        Case 5
                            Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        Case 6
                            Return Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                        Case Else
                            Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    End Select
                End If
            Else
                Select Case cmbPunktcode.SelectedIndex
                    Case 1
                        Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                    Case 2
                        Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                    Case 3
                        Return Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                    Case 4
                        Return Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    Case 5
                        Return Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                    Case Else
                        Return Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                End Select
            End If

        End Get
        Set(ByVal value As Berechnungsschritt.mögliche_Punktcodes)
            If Parameter.Punktcode_Kontrollpunkt_anbieten Then
                If Punktcodes_Kontrolle_Abmarkung_und_GNSS_auflisten() Then
                    Select Case value
                        Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                            cmbPunktcode.SelectedIndex = 1
                        Case Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle
                            cmbPunktcode.SelectedIndex = 2
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                            cmbPunktcode.SelectedIndex = 3
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                            cmbPunktcode.SelectedIndex = 4
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            cmbPunktcode.SelectedIndex = 5
                        Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                            cmbPunktcode.SelectedIndex = 6
                        Case Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                            cmbPunktcode.SelectedIndex = 7
                        Case Else
                            cmbPunktcode.SelectedIndex = 0
                    End Select
                Else
                    Select Case value
                        Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                            cmbPunktcode.SelectedIndex = 1
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                            cmbPunktcode.SelectedIndex = 2
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                            cmbPunktcode.SelectedIndex = 3
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            cmbPunktcode.SelectedIndex = 4
                        Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                            cmbPunktcode.SelectedIndex = 5
                        Case Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                            cmbPunktcode.SelectedIndex = 6
                        Case Else
                            cmbPunktcode.SelectedIndex = 0
                    End Select
                End If
            Else
                Select Case value
                    Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                        cmbPunktcode.SelectedIndex = 1
                    Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX
                        cmbPunktcode.SelectedIndex = 2
                    Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                        cmbPunktcode.SelectedIndex = 3
                    Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                        cmbPunktcode.SelectedIndex = 4
                    Case Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                        cmbPunktcode.SelectedIndex = 5
                    Case Else
                        cmbPunktcode.SelectedIndex = 0
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' When a new calculation opens with at most one polar point, the cursor starts on the free
    ''' stationing checkbox. In edit mode, or with more points, focus is left as it is.
    ''' </summary>
    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not _Bearbeiten_Modus Then
            If _Polarpunkte.Count <= 1 Then
                DetailView1.Focus()
                DetailView1.SelectedItem = chkFreieStationierung
                chkFreieStationierung.SetFocus()
            End If
        End If
    End Sub

End Class
