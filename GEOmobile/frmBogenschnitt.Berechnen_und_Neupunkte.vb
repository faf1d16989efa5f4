' The form takes two reference points by their point numbers, passes their positions and two
' entered radius values to a calculation object, and shows the distance, the coordinate
' differences and the resulting Y/X position. Each computed new point is an entry in _Neupunkte,
' and Position_aktuell marks the one on screen. The screen is filled from that entry, and the
' entry is rebuilt from the controls before navigating, adding or starting a new calculation.
' Rebuilding can also average or record differences against stored coordinates, check control
' points and write the point to the point store. The flags _Berechnung_Läuft,
' _Neupunkt_Anzeige_wird_aufgebaut and _Verarbeite_Tastendruck stop handlers from recalculating
' while the form is being filled or a key press is handled.
Imports NorbeTia.Basis
Imports NorbeTia.Tachymeter
Imports NorbeTia.Formeln
Imports NorbeTia.Schnittstellen
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.DetailView

Partial Public Class frmBogenschnitt
    Inherits MideVo_Controls.Form

#Region "Variablen"

#End Region


#Region "Eigenschaften"

#End Region


#Region "Methoden"
    ''' <summary>
    ''' Returns True only when the user chooses to append a new calculation. It never does so in
    ''' edit mode, with fewer than two list entries, or while both reference number boxes still
    ''' match the loaded points. On True, the shown point is saved to the list and store, the
    ''' calculation state is cleared, the form is emptied, and both reference numbers are restored
    ''' and looked up again.
    ''' </summary>
    Private Function Neue_Berechnung_beginnen_Abfrage() As Boolean

        If _Bearbeiten_Modus Then
            Return False

        ElseIf _Neupunkte.Count <= 1 Then
            Return False

        Else
            ' A side counts as new if no point is loaded for it or its box text differs from the
            ' loaded point's number. For example, loaded "100" with the box showing "101" is new.
            Dim PNR_1_ist_neue_Nummer As Boolean = True
            Dim PNR_2_ist_neue_Nummer As Boolean = True
            If _Punkt(0) IsNot Nothing Then
                If _Punkt(0).Punktnummer = txtPNR_1.Text Then
                    PNR_1_ist_neue_Nummer = False
                End If
            End If
            If _Punkt(1) IsNot Nothing Then
                If _Punkt(1).Punktnummer = txtPNR_2.Text Then
                    PNR_2_ist_neue_Nummer = False
                End If
            End If

            If Not PNR_1_ist_neue_Nummer AndAlso Not PNR_2_ist_neue_Nummer Then
                'beide punktnummer bleiben, also nicht nachfragen
                Return False

            ElseIf Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie einen neuen Schnitt definieren?", 1,
                                                                 New String() {"Ja, neue Berechnung anhängen", "Nein, aktuellen Schnitt ändern"}, 1) = 0 Then

                'aktuellen punkt in Liste bringen
                Angezeigten_Neupunkt_in_Liste_aktualisieren(alle_Punkte_Prüfen:=True, Punktspeicher_updaten:=True)

                'Variablen Berechnung zurücksetzen
                _Berechnung_zum_Bearbeiten = Nothing
                _Berechnung_Ausgangswerte = Nothing

                'Punktnummer und Merkmale zwischenspeichern und punkt löschen
                Dim PNR1_temp As String = txtPNR_1.Text
                ' Text and Tag of both reference boxes are saved before Leeren empties the form
                ' and written back afterwards, so the reference points survive the reset.
                Dim PNR1_Punkt_kein_GEO_Punkt_temp As Boolean = CBool(txtPNR_1.Tag)
                Dim PNR2_temp As String = txtPNR_2.Text
                Dim PNR2_Punkt_kein_GEO_Punkt_temp As Boolean = CBool(txtPNR_2.Tag)
                Leeren(True, 0)
                txtPNR_1.Text = PNR1_temp
                txtPNR_1.Tag = PNR1_Punkt_kein_GEO_Punkt_temp
                txtPNR_2.Text = PNR2_temp
                txtPNR_2.Tag = PNR2_Punkt_kein_GEO_Punkt_temp

                'Punktwerte in DeatailView schreiben
                Aktualisiere_Detailview_Werte(True)
                ' The flag is cleared so the lookups below run. Both calls go through the
                ' event-handler overload, which also recalculates unless a key press is being
                ' handled.
                _txtPNR_LostFocus_läuft = False
                txtPNR_LostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs())
                txtPNR_LostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs())

                Return True
            Else
                Return False
            End If
        End If

    End Function


    ''' <summary>
    ''' Routes each reference number box to the shared overload with that side's header fields, the
    ''' next control and its slots in _Punkt, _Punkt_Lagen and _Punkt_Höhen. Box 1 uses index 0 and
    ''' box 2 uses index 1.
    ''' </summary>
    Private Sub txtPNR_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) _
        Handles txtPNR_2.LostFocus, txtPNR_1.LostFocus

        If sender Is txtPNR_1 Then
            txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtPNR_2, _Punkt(0), _Punkt_Lagen(0), _Punkt_Höhen(0))
        Else
            txtPNR_LostFocus(txtPNR_2, Header2Pkt_X, Header2Pkt_Y, cmdSeiteWechseln, _Punkt(1), _Punkt_Lagen(1), _Punkt_Höhen(1))
        End If

        ' Recalculation is skipped while a key press is being processed; the sender is remembered
        ' as the last selected control either way.
        If Not _Verarbeite_Tastendruck Then Berechnen()
        _Zuletzt_Selektiertes_Control = sender
    End Sub

    ''' <summary>
    ''' A click on any header field or its label opens the details of that side's point, but only
    ''' when both the point and its position are loaded. If the details were updated, all four
    ''' header fields are refreshed from both sides' positions. Focus then returns to that side's
    ''' number box.
    ''' </summary>
    Private Sub HeaderPkt_XY_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) _
        Handles Header1Pkt_X.Clicked, Header1Pkt_Y.Clicked, Header2Pkt_X.Clicked, Header2Pkt_Y.Clicked, _
          Header1Pkt_X.LabelClicked, Header1Pkt_Y.LabelClicked, Header2Pkt_X.LabelClicked, Header2Pkt_Y.LabelClicked

        Dim akt_Punkt As Punkt
        Dim akt_Lage As Lage
        Dim akt_Höhe As Höhe
        Dim akt_txtPNR As ItemTextBox_MideVo

        If sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            akt_Punkt = _Punkt(0)
            akt_Lage = _Punkt_Lagen(0)
            akt_Höhe = _Punkt_Höhen(0)
            akt_txtPNR = txtPNR_1
        Else
            akt_Punkt = _Punkt(1)
            akt_Lage = _Punkt_Lagen(1)
            akt_Höhe = _Punkt_Höhen(1)
            akt_txtPNR = txtPNR_2
        End If


        Dim Update_erfolgt As Boolean
        If akt_Punkt IsNot Nothing AndAlso akt_Lage IsNot Nothing Then
            Funktionen.Punktdetails_anzeigen(akt_Punkt, akt_Lage, akt_Höhe, Update_erfolgt)
            If Update_erfolgt Then
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
            End If

            DetailView1.Focus()
            DetailView1.SelectedItem = akt_txtPNR
            akt_txtPNR.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when Position_aktuell is past the end of the list or the entry is Nothing.
    ''' While the fields are filled, _Neupunkt_Anzeige_wird_aufgebaut keeps the radius Changed
    ''' handler from recalculating per field. One calculation runs at the end, and only for
    ''' Neubestimmung entries.
    ''' </summary>
    Private Sub Aktuellen_Neupunkt_anzeigen()
        'füllt das Eingabeformular mit den gespeicherten Informationen aus Neupunkt an Postion_aktuell
        If _Neupunkte.Count - 1 < Position_aktuell OrElse _Neupunkte(Position_aktuell) Is Nothing Then
            Exit Sub
        End If

        _Neupunkt_Anzeige_wird_aufgebaut = True

        Punktcode_in_Combobox = _Neupunkte(Position_aktuell).Punktcode

        ' The type choice is editable in edit mode, for any entry before the last, for entries
        ' already tied to a calculation step (ID > 0), or when the control point code is offered
        ' by parameter. Otherwise a dummy control is shown in its place.
        cmbNeupunktArt.Enabled = _Bearbeiten_Modus OrElse Position_aktuell < _Neupunkte.Count - 1 OrElse _
                                 _Neupunkte(Position_aktuell).Berechnungsschritt_ID > 0 OrElse _
                                 Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten

        cmbNeupunktArt.Visible = cmbNeupunktArt.Enabled
        cmbNeupunktArt_Dummy.Visible = Not cmbNeupunktArt.Visible

        ' Wert der Einzelpunkte
        txtRadius1.Value = _Neupunkte(Position_aktuell).Radius1
        txtRadius2.Value = _Neupunkte(Position_aktuell).Radius2

        ' Empty strings are shown as Nothing so the fields appear blank.
        txtSY.Value = If(_Neupunkte(Position_aktuell).SY = "", Nothing, _Neupunkte(Position_aktuell).SY)
        txtABM.Value = If(_Neupunkte(Position_aktuell).ABM = "", Nothing, _Neupunkte(Position_aktuell).ABM)
        txtGST.Value = If(_Neupunkte(Position_aktuell).GST = "", Nothing, _Neupunkte(Position_aktuell).GST)
        txtDES.Value = If(_Neupunkte(Position_aktuell).DES = "", Nothing, _Neupunkte(Position_aktuell).DES)
        txtKST.Value = If(_Neupunkte(Position_aktuell).KST = "", Nothing, _Neupunkte(Position_aktuell).KST)
        cmbOA.SelectedIndex = _Neupunkte(Position_aktuell).OA_SelectedIndex

        ' A Nothing number is shown as an empty string so the text box never holds Nothing.
        If _Neupunkte(Position_aktuell).PNR Is Nothing Then
            txtPNR_N.Value = ""
        Else
            txtPNR_N.Value = _Neupunkte(Position_aktuell).PNR
        End If

        ' Recolours the number label for the loaded number before any calculation runs.
        Neupunktnummer_vorhanden_prüfen()

        ' Berechne Werte Einzelpunkte
        Select Case _Neupunkte(Position_aktuell).Punktcode
            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                ' Berechnung
                Berechnen()
        End Select

        ' Records the number text just loaded, after which the building flag is released so change
        ' handlers act again.
        _PNR_N_zuletzt_in_Vervollständigung = CStr(txtPNR_N.Value)
        _Neupunkt_Anzeige_wird_aufgebaut = False
    End Sub

    ''' <summary>
    ''' Re-entry is blocked by _Berechnung_Läuft. Without both reference points the distance and
    ''' difference labels are cleared; with points but missing positions the labels are left as they
    ''' are. Each run builds a new calculation object, sets the centres from both positions, reads
    ''' the radii, calls Init and then Rechnen, and fills the labels. The object stays in
    ''' _Berechnung, where the list update reads its Werte.
    ''' </summary>
    Private Sub Berechnen()

        If _Berechnung_Läuft Then
            Exit Sub
        End If

        If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing Then
            lbS_1_2.Text = ""
            lbDX.Text = ""
            lbDY.Text = ""
            _Berechnung_Läuft = False
            Exit Sub
        ElseIf _Punkt_Lagen(0) Is Nothing OrElse _Punkt_Lagen(1) Is Nothing Then
            _Berechnung_Läuft = False
            Exit Sub
        End If

        _Berechnung_Läuft = True

        ' Parameter setzen
        _Berechnung = New NorbeTia.Formeln.Formeln.KreisBogenschnitt

        ' Mittelpunkte
        If _Punkt_Höhen(0) Is Nothing Then
            ' Ortho takes Y first, then X, then the height; a missing height becomes 0.
            _Berechnung.MP1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, 0)
        Else
            _Berechnung.MP1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, _Punkt_Höhen(0).cs)
        End If

        If _Punkt_Höhen(1) Is Nothing Then
            _Berechnung.MP2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, 0)
        Else
            _Berechnung.MP2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, _Punkt_Höhen(1).cs)
        End If


        ' Richtungswinkel bestimme, um Strecke zu unterteilen
        Dim s_1_2 As Double = 0
        Dim Richtungswinkel_1_2 As Double = 0
        ' Richtungswinkel fills the distance and the direction angle from MP1 to MP2 by reference.
        Funktionen.Richtungswinkel(s_1_2, Richtungswinkel_1_2, _Berechnung.MP1, _Berechnung.MP2, False)

        ' The sine component of the distance is shown as DY and the cosine component as DX, both
        ' divided by Rechenparameter.QStr.
        Dim dH As Double = Math.Sin(Richtungswinkel_1_2) * s_1_2 / Rechenparameter.QStr
        Dim dL As Double = Math.Cos(Richtungswinkel_1_2) * s_1_2 / Rechenparameter.QStr

        ' CDbl turns an empty radius field (Nothing) into 0.
        _Berechnung.R1 = CDbl(txtRadius1.Value)
        _Berechnung.R2 = CDbl(txtRadius2.Value)

        _Berechnung.Init()
        _Berechnung.Rechnen()

        lbS_1_2.Value = s_1_2.ToString("0.000")
        lbDX.Value = dL.ToString("0.000")
        lbDY.Value = dH.ToString("0.000")

        ' With no result, the position label shows 0.000 for both values instead of staying
        ' unchanged.
        If _Berechnung.Werte IsNot Nothing Then
            lbYX.Value = _Berechnung.Werte.Y.ToString("0.000") & "   " & _Berechnung.Werte.X.ToString("0.000")
        Else
            lbYX.Value = (0).ToString("0.000") & "   " & (0).ToString("0.000")
        End If

        _Berechnung_Läuft = False
    End Sub

    ''' <summary>
    ''' Colours the new point number label red when a point with that number already exists in the
    ''' project and black otherwise. Empty or "0" is always black and is not looked up.
    ''' </summary>
    Private Sub Neupunktnummer_vorhanden_prüfen()
        Dim Punktnummer_bereits_vorhanden As Boolean = False
        If txtPNR_N.Text <> "" AndAlso txtPNR_N.Text <> "0" Then
            'prüfen, ob es den punkt bereits im prokjekt gibt
            Dim punktnummer_temp As String = txtPNR_N.Text
            Dim id_temp As Integer = -1
            Dim Punkt_Neu As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(punktnummer_temp, id_temp)

            Punktnummer_bereits_vorhanden = (Punkt_Neu IsNot Nothing)
        End If

        If Punktnummer_bereits_vorhanden Then
            txtPNR_N.LabelForeColor = System.Drawing.Color.Red
        Else
            txtPNR_N.LabelForeColor = System.Drawing.Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh entry from the controls and from _Berechnung.Werte, keeps the old step ID and
    ''' replaces the entry at Position_aktuell. For Neubestimmung it tries averaging first; if that
    ''' returns False, it may record differences to the stored coordinates. Control points get a
    ''' difference check. Finally the point may be written to the store, inside its own transaction
    ''' only when alle_Punkte_Prüfen is True.
    ''' </summary>
    Private Sub Angezeigten_Neupunkt_in_Liste_aktualisieren(Optional alle_Punkte_Prüfen As Boolean = True,
                                                            Optional Punktspeicher_updaten As Boolean = True)


        ' lade die Punktdaten
        Dim NP As New Neupunkt

        NP.Punktcode = Punktcode_in_Combobox

        ' An empty number becomes "0", which the checks below treat as no number.
        NP.PNR = CStr(txtPNR_N.Value)
        If NP.PNR Is Nothing Then
            NP.PNR = "0"
        End If

        'Koordinaten  zuerst in die Neupunkte speichern und erst am Ende wieder in die Textboxen zurück
        NP.Radius1 = CDbl(txtRadius1.Value)
        NP.Radius2 = CDbl(txtRadius2.Value)

        NP.SY = CStr(txtSY.Value)
        NP.ABM = CStr(txtABM.Value)
        NP.OA = CStr(cmbOA.Value)  'Nicht löschen. Für bessere Lesbarkeit der Programmrecords

        NP.OA_SelectedIndex = cmbOA.SelectedIndex
        NP.GST = CStr(txtGST.Value)
        NP.DES = CStr(txtDES.Value)
        NP.KST = CStr(txtKST.Value)

        ' Without a result the coordinates are stored as 0, 0, 0, which the difference step below
        ' treats as nothing computed.
        If _Berechnung.Werte IsNot Nothing Then
            NP.X = _Berechnung.Werte.X
            NP.Y = _Berechnung.Werte.Y
            NP.Z = _Berechnung.Werte.Z
        Else
            NP.X = 0
            NP.Y = 0
            NP.Z = 0
        End If

        'ID des Berechnungsschrittes wieder mitgeben
        NP.Berechnungsschritt_ID = _Neupunkte(Position_aktuell).Berechnungsschritt_ID

        'aktualisiere den Datensatz Position_aktuell mit den neugeladenen werten
        Dim _Neupunkte_Eintrag_vor_Änderungen As Neupunkt = _Neupunkte(Position_aktuell)
        ' The previous entry is kept so it can be compared with the new one. The comparison with
        ' False decides on saving, and the one with True is used for averaging and control point
        ' checks.
        _Neupunkte(Position_aktuell) = NP
        Dim Punkt_geändert As Boolean = wurde_aktueller_Punkt_geändert(_Neupunkte_Eintrag_vor_Änderungen, NP, False)

        If NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
            'prüfe ob Punkt auch derselbe bleiben soll. Versuche, ohne nachzufragen die neuen Messungen rein zu mitteln
            Dim Bisherige_Koordinaten_übernommen As Boolean = False
            Dim Antwort_Mittelung_Differenzen_Speichern As Boolean = False
            ' Coordinates are passed as Y, X, Z. The flag argument is True only outside edit mode
            ' when the comparison with True reports a change.
            If Not Funktionen.Mittelung_prüfen(NP.PNR, NP.Berechnungsschritt_ID, NP.Y, NP.X, NP.Z,
                                               (Not _Bearbeiten_Modus AndAlso wurde_aktueller_Punkt_geändert(_Neupunkte_Eintrag_vor_Änderungen, NP, True)), Bisherige_Koordinaten_übernommen,
                                               Antwort_Mittelung_Differenzen_Speichern) Then

                ' Bedingung K
                If Punkt_geändert OrElse Not alle_Punkte_Prüfen Then

                    ' Differences are recorded only for a real number (not empty, not "0") and
                    ' only outside edit mode.
                    If NP.PNR <> "" AndAlso NP.PNR <> "0" AndAlso NP.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso
                         Not _Bearbeiten_Modus Then


                        ' An all-zero result means nothing was computed, so no differences are
                        ' looked up.
                        If Not (NP.X = 0 AndAlso NP.Y = 0 AndAlso NP.Z = 0) Then
                            'die ALT-Werte der jetztigen Punktnummer ermitteln

                            Dim PNR_temp As String = NP.PNR
                            Dim id_temp As Integer = -1
                            Dim Punkt_Neu As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR_temp, id_temp)


                            If Punkt_Neu IsNot Nothing Then

                                Dim Lage_ALT As Lage = Nothing
                                Dim Höhe_ALT As Höhe = Nothing

                                'die zuletzt gespeichert Lage und Höhe für diese Punktnummer rausfinden
                                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Neu, Lage_ALT, Höhe_ALT,
                                                                                      Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False, True, True)

                                'Faktor ermitteln, weil die Differenzen sonst von NEU zu ALT sind und die Richtung gesprochen aber von ALT zu NEU passen soll
                                If Lage_ALT IsNot Nothing OrElse Höhe_ALT IsNot Nothing Then
                                    ' Each component keeps the new value when no old position or
                                    ' height exists. For example, new X 105.20 and old X 105.00
                                    ' give dx 0.20, which becomes -0.20 after the sign flip below.
                                    Dim dx As Double = NP.X
                                    If Lage_ALT IsNot Nothing Then
                                        dx -= Lage_ALT.X
                                    End If
                                    Dim dy As Double = NP.Y
                                    If Lage_ALT IsNot Nothing Then
                                        dy -= Lage_ALT.Y
                                    End If
                                    Dim dz As Double = NP.Z
                                    If Höhe_ALT IsNot Nothing Then
                                        dz -= Höhe_ALT.cs
                                    End If

                                    'Vorzeichen der Differenz umdrehen, weil die Differenzen sonst von NEU zu ALT sind und die Richtung gesprochen aber von ALT zu NEU passen soll
                                    dx *= -1
                                    dy *= -1
                                    dz *= -1

                                    'Differenz zwischenspeichern. Hier kommen Differenzen in bezug zur letzten Messung zur Wirkung
                                    Funktionen.Differenzen(NP.PNR, dy, dx, dz, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The control point check runs only outside edit mode and only when the comparison with
        ' True reports a change.
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt AndAlso
           Not _Bearbeiten_Modus AndAlso wurde_aktueller_Punkt_geändert(_Neupunkte_Eintrag_vor_Änderungen, NP, True) Then

            Dim PNR_temp As String = NP.PNR
            Dim Antwort_Mittelung_Differenzen_Speichern As Boolean = False
            Funktionen.Kontrollpunkt_Differenzen_prüfen(PNR_temp, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, NP.Y, NP.X, NP.Z, Antwort_Mittelung_Differenzen_Speichern)
        End If


        ' Saves only when requested and when the point changed or not all points are checked;
        ' numbers that are empty or "0" are never saved. With alle_Punkte_Prüfen False, no
        ' transaction is opened here.
        If Punktspeicher_updaten AndAlso (Punkt_geändert OrElse Not alle_Punkte_Prüfen) Then
            If NP.PNR <> "" AndAlso NP.PNR <> "0" Then
                If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                Punkt_im_Punktspeicher_speichern(NP)
                If alle_Punkte_Prüfen Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts a list entry into a Punkt. A leading "-" in the symbol code is removed and then no
    ''' height is written: "-12" becomes "12", and "-" alone becomes empty. The position goes into
    ''' Lagen(0) with the global LST and the height into Höhen(0) with HST. The existing point with
    ''' the same number is passed to the merge call. An empty or "0" GST is replaced by a default
    ''' derived from the loaded reference positions.
    ''' </summary>
    Private Function Neupunkt_zu_MideVoPunkt(ByVal NP As Neupunkt) As Punkt

        Dim Punkt_ohne_Höhe As Boolean = True

        Dim SY As String = NP.SY
        If NP.SY IsNot Nothing AndAlso NP.SY.StartsWith("-") Then
            Punkt_ohne_Höhe = False
            If SY.Length > 1 Then
                SY = SY.Substring(1)
            Else
                SY = String.Empty
            End If
        End If

        Dim MideVo_Punkt As New Punkt
        MideVo_Punkt.Punktnummer = NP.PNR
        MideVo_Punkt.Symbolcode = SY
        MideVo_Punkt.ALKIS_Abmarkung = NP.ABM

        'erste Lage gleich zuweisen, es wird nur eine Lage unterstützt
        MideVo_Punkt.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
        MideVo_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
        MideVo_Punkt.Lagen(0).ALKIS_Description = NP.DES
        MideVo_Punkt.Lagen(0).ALKIS_Koordinatenstatus = NP.KST
        MideVo_Punkt.Lagen(0).X = NP.X
        MideVo_Punkt.Lagen(0).Y = NP.Y
        MideVo_Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID


        If Punkt_ohne_Höhe Then
            'erste höhe gleich zuweisen, es wird nur eine höhe unterstützt
            If MideVo_Punkt.Höhen.Count = 0 AndAlso NP.Z <> 0 Then MideVo_Punkt.Höhen.Add(New Höhe())
            If MideVo_Punkt.Höhen.Count > 0 Then
                MideVo_Punkt.Höhen(0).cs = NP.Z
                MideVo_Punkt.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                MideVo_Punkt.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID
            End If
        End If

        ' The stored combobox index is turned back into the object type value.
        MideVo_Punkt.ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

        Dim pnr_temp As String = NP.PNR
        Dim dbnr_temp As Integer = -1
        Dim obj_alter_Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(pnr_temp, dbnr_temp)

        Funktionen.Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(obj_alter_Punkt, MideVo_Punkt, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST)

        ' The default is derived from whichever reference positions are loaded, so the list may
        ' hold two, one or no positions.
        If MideVo_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse MideVo_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
            Dim Lagen_vorhanden As New List(Of Lage)
            If _Punkt_Lagen(0) IsNot Nothing Then Lagen_vorhanden.Add(_Punkt_Lagen(0))
            If _Punkt_Lagen(1) IsNot Nothing Then Lagen_vorhanden.Add(_Punkt_Lagen(1))
            MideVo_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = CStr(Funktionen.Ermittle_Default_GST(Lagen_vorhanden))
        End If

        Return MideVo_Punkt
    End Function
#End Region

#Region "EreignisBehandlung"
    ''' <summary>
    ''' The shown entry is saved before moving, so edits reach the list and store; at the first
    ''' entry nothing happens.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(sender As System.Object, e As System.EventArgs) Handles cmdLinksNeu.Click

        If Position_aktuell > 0 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(alle_Punkte_Prüfen:=True, Punktspeicher_updaten:=True)
            Position_aktuell -= 1
            Aktuellen_Neupunkt_anzeigen()
        End If

    End Sub

    ''' <summary>
    ''' Same as moving left: save first, then show the next entry, but only when one exists.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(sender As System.Object, e As System.EventArgs) Handles cmdRechtsNeu.Click

        If Position_aktuell < _Neupunkte.Count - 1 Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(alle_Punkte_Prüfen:=True, Punktspeicher_updaten:=True)
            Position_aktuell += 1
            Aktuellen_Neupunkt_anzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Stops at the demo limit and refuses an empty or "0" number. Otherwise it saves the shown
    ''' entry. In edit mode it asks for confirmation, and if Ok is not chosen it jumps to the last
    ''' entry instead of appending. It then appends an empty entry and shows it.
    ''' </summary>
    Private Sub cmdHinzu_Click(sender As System.Object, e As System.EventArgs) Handles cmdHinzu.Click

        If Demomodus AndAlso _Neupunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!")
            Exit Sub
        End If

        ' Runs before the number check, so the check and the following save see the values it
        ' writes.
        Aktualisiere_Detailview_Werte(True)

        ' Prüfung PNR 
        If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value.ToString.Trim = "0" OrElse txtPNR_N.Value.ToString.Trim = "" Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Neupunkt eingeben.")
            txtPNR_N.SetFocus()
            Exit Sub
        Else
            Angezeigten_Neupunkt_in_Liste_aktualisieren(alle_Punkte_Prüfen:=True, Punktspeicher_updaten:=True)
        End If
        If _Bearbeiten_Modus Then
            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1,
                                          MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then
                Position_aktuell = _Neupunkte.Count - 1
                Aktuellen_Neupunkt_anzeigen()
                cmdHinzu.Focus()
                Exit Sub
            End If
        End If
        ' Neue leere Instanz beim Hinzufügen
        Dim neueNp As New Neupunkt

        _Neupunkte.Add(neueNp)
        Position_aktuell = _Neupunkte.Count - 1
        Aktuellen_Neupunkt_anzeigen()

        txtRadius1.SetFocus()
    End Sub

    ''' <summary>
    ''' After a confirmed deletion the previous entry is shown. Deleting index 0 of three entries
    ''' gives -1, which is clamped to 0 and shows the former second entry. If the list becomes
    ''' empty, an empty entry is added so Position_aktuell 0 stays valid.
    ''' </summary>
    Private Sub cmdLöschen_Click(sender As System.Object, e As System.EventArgs) Handles cmdLöschen.Click
        If Funktionen.Berechnung_Punkt_löschen_Abfrage(_Neupunkte(Position_aktuell).PNR, _Neupunkte(Position_aktuell).Berechnungsschritt_ID) Then
            _Neupunkte.RemoveAt(Position_aktuell)
            Position_aktuell -= 1

            If Position_aktuell < 0 Then Position_aktuell = 0
            If _Neupunkte.Count = 0 Then
                _Neupunkte.Add(New Neupunkt)
                Position_aktuell = 0
                txtRadius1.SetFocus()
            End If
            Aktuellen_Neupunkt_anzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag before moving the selection to the first radius field.
    ''' </summary>
    Private Sub cmdSeiteWechseln_Clicked(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked
        _Wechsle_zu_Neupunkt_Button_geklickt = True
        DetailView1.SelectedItem = txtRadius1
    End Sub

    ''' <summary>
    ''' Recalculates on any radius change except while an entry is being loaded into the form.
    ''' </summary>
    Private Sub txtRaute1_Changed(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) _
        Handles txtRadius1.Changed, txtRadius2.Changed
        If _Neupunkt_Anzeige_wird_aufgebaut Then Exit Sub
        Berechnen()
    End Sub

    ''' <summary>
    ''' Skipped while a key press is processed. Otherwise the entry is corrected first, so the
    ''' existence check and label colour use the corrected number.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As System.Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus
        If Not _Verarbeite_Tastendruck Then
            _Zuletzt_Selektiertes_Control = txtPNR_N
            Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)
            Neupunktnummer_vorhanden_prüfen()
        End If
    End Sub

#End Region

End Class
