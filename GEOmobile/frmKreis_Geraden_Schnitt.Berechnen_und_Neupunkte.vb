' Computes a circle–line intersection with the KreisGeradenschnitt formula class from three
' entered points and keeps a list of the resulting new points in _Neupunkte, which the user can
' step through, add to, delete from and store. Leaving a point-number field runs the lost-focus
' handling for that slot and then Berechnen. Berechnen maps slot 0 to PA, slot 1 to PE and slot 2
' to PM, and fills the result labels. Angezeigten_Neupunkt_in_Liste_aktualisieren writes the
' fields back into _Neupunkte(Position_aktuell), checks differences and saves to the point store,
' so it has to run before Position_aktuell changes. The flags _Berechnung_Läuft and
' _Neupunkt_Anzeige_wird_aufgebaut stop the Changed handler of txtRaute1 and txtRadius from
' recalculating while the code itself fills those fields.
Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' Returns False without asking in edit mode, when the list has fewer than two entries, or when
    ''' all three stored points still carry the numbers in the text fields. Only after a "yes" does
    ''' it write back the current entry, clear the inputs and reload the three base points.
    ''' </summary>
    Private Function Neue_Berechnung_beginnen_Abfrage() As Boolean
        '-------------------------------------------------------------------------------
        ' Stellt ggf. eine Messagebox zur Frage, ob ein neuer Schnitt definiert werden soll.
        ' Es wird versucht festzustellen, ob die aktuell geöffnete
        ' Berechnung einen neuen Schnitt definiert oder mit der letzten
        ' Berechnung zusammenhängt.
        ' True, wenn bestätigt, dass ein neuer Schnitt beginnt
        '-------------------------------------------------------------------------------

        If _Bearbeiten_Modus Then
            Return False
        End If

        ' An empty list also exits here, so the comparisons below never run against an empty list.
        If _Neupunkte.Count <= 1 Then
            'Es ist erst ein Schnitt errechnet worden, also noch kein klarer Zusammenhang
            Return False
        End If

        ' Each flag starts True, so a slot with no stored point counts as different. For example,
        ' if _Punkt(1) is Nothing, flag 2 stays True and the question is shown.
        Dim PNR_Unterschiedlich_1 As Boolean = True
        Dim PNR_Unterschiedlich_2 As Boolean = True
        Dim PNR_Unterschiedlich_3 As Boolean = True
        If _Punkt(0) IsNot Nothing AndAlso _Punkt(0).Punktnummer = txtPNR_1.Text Then
            PNR_Unterschiedlich_1 = False
        End If
        If _Punkt(1) IsNot Nothing AndAlso _Punkt(1).Punktnummer = txtPNR_2.Text Then
            PNR_Unterschiedlich_2 = False
        End If
        If _Punkt(2) IsNot Nothing AndAlso _Punkt(2).Punktnummer = txtPNR_3.Text Then
            PNR_Unterschiedlich_3 = False
        End If

        ' All three must match to skip the question; one changed number, such as only txtPNR_3, is
        ' enough to ask.
        If PNR_Unterschiedlich_1 = False AndAlso PNR_Unterschiedlich_2 = False AndAlso PNR_Unterschiedlich_3 = False Then
            'Der Zusammenhang ist klar, eine Frage ist nicht nötig:
            Return False
        End If

        Dim Ergebnis As Integer = 0
        Ergebnis = Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie einen neuen Schnitt definieren?", 1, {"Ja, neue Berechnung anhängen", "Nein, aktuellen Schnitt ändern"}, 1)
        ' A result of 0 starts a new calculation. Any other result keeps editing the current one
        ' and returns False.
        If Ergebnis = 0 Then
            'Aktuellen Neupunkt in der Liste aktualisieren:
            Angezeigten_Neupunkt_in_Liste_aktualisieren()

            'Es wird ein neuer Schnitt hinzugefügt.
            _Berechnung_zum_Bearbeiten = Nothing
            _Berechnung_Ausgangswerte = Nothing
            ' Leeren(True, 0) clears every input field, so the three point numbers and their Tag
            ' flags are saved first and written back afterwards. That way the new calculation
            ' starts from the same base points.
            Dim PNR_1 As String = txtPNR_1.Text
            Dim PNR_1_Vorgegeben As Boolean = txtPNR_1.Tag
            Dim PNR_2 As String = txtPNR_2.Text
            Dim PNR_2_Vorgegeben As Boolean = txtPNR_2.Tag
            Dim PNR_3 As String = txtPNR_3.Text
            Dim PNR_3_Vorgegeben As Boolean = txtPNR_3.Tag
            Leeren(True, 0) 'Löschen aller Eingabefelder für den nächsten Neupunkt NACH Anzeige der Meldung.
            txtPNR_1.Text = PNR_1
            txtPNR_1.Tag = PNR_1_Vorgegeben
            txtPNR_2.Text = PNR_2
            txtPNR_2.Tag = PNR_2_Vorgegeben
            txtPNR_3.Text = PNR_3
            txtPNR_3.Tag = PNR_3_Vorgegeben
            Aktualisiere_Detailview_Werte(True)
            _txtPNR_LostFocus_läuft = False
            ' The direct calls run the normal per-field handling in order 1, 2, 3 so the restored
            ' numbers are resolved into points again. Each call also triggers Berechnen unless
            ' _Verarbeite_Tastendruck is set.
            txtPNR_LostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
            txtPNR_LostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
            txtPNR_LostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Routes each point-number field to the seven-argument overload with its X/Y header items, the
    ''' following control (cmdSeiteWechseln after the third field) and its slot in _Punkt,
    ''' _Punkt_Lagen and _Punkt_Höhen.
    ''' </summary>
    Private Sub txtPNR_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_1.LostFocus, txtPNR_2.LostFocus, txtPNR_3.LostFocus
        If sender Is txtPNR_1 Then
            txtPNR_LostFocus(txtPNR_1, Header1Pkt_X, Header1Pkt_Y, txtPNR_2, _Punkt(0), _Punkt_Lagen(0), _Punkt_Höhen(0))
        ElseIf sender Is txtPNR_2 Then
            txtPNR_LostFocus(txtPNR_2, Header2Pkt_X, Header2Pkt_Y, txtPNR_3, _Punkt(1), _Punkt_Lagen(1), _Punkt_Höhen(1))
        Else
            txtPNR_LostFocus(txtPNR_3, Header3Pkt_X, Header3Pkt_Y, cmdSeiteWechseln, _Punkt(2), _Punkt_Lagen(2), _Punkt_Höhen(2))
        End If

        ' While a key press is being processed no recalculation happens, and only the slot's own
        ' handling runs.
        If _Verarbeite_Tastendruck = False Then
            Berechnen()
        End If

        _Zuletzt_Selektiertes_Control = sender
    End Sub

    ''' <summary>
    ''' Any click on an X or Y header of a point, or on its label, chooses that point's slot and
    ''' number field and shows the point details. Afterwards the focus goes back to the number
    ''' field.
    ''' </summary>
    Private Sub HeaderPkt_XY_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles Header3Pkt_X.LabelClicked, Header3Pkt_X.Clicked, Header3Pkt_Y.LabelClicked, Header3Pkt_Y.Clicked, Header2Pkt_X.LabelClicked, Header2Pkt_X.Clicked, Header2Pkt_Y.LabelClicked, Header2Pkt_Y.Clicked, Header1Pkt_Y.LabelClicked, Header1Pkt_Y.Clicked, Header1Pkt_X.Clicked, Header1Pkt_X.LabelClicked
        Dim Punkt As Punkt
        Dim Lage As Lage
        Dim Höhe As Höhe
        Dim txtPNR As ItemTextBox_MideVo
        If sender Is Header1Pkt_X OrElse sender Is Header1Pkt_Y Then
            Punkt = _Punkt(0)
            Lage = _Punkt_Lagen(0)
            Höhe = _Punkt_Höhen(0)
            txtPNR = txtPNR_1
        ElseIf sender Is Header2Pkt_X OrElse sender Is Header2Pkt_Y Then
            Punkt = _Punkt(1)
            Lage = _Punkt_Lagen(1)
            Höhe = _Punkt_Höhen(1)
            txtPNR = txtPNR_2
        Else
            Punkt = _Punkt(2)
            Lage = _Punkt_Lagen(2)
            Höhe = _Punkt_Höhen(2)
            txtPNR = txtPNR_3
        End If

        Dim Merke_Werte_Speichern As Boolean
        ' Nothing happens for a slot without a point or without a position; the height may be
        ' Nothing.
        If Punkt IsNot Nothing AndAlso Lage IsNot Nothing Then
            Funktionen.Punktdetails_anzeigen(Punkt, Lage, Höhe, Merke_Werte_Speichern)

            If Merke_Werte_Speichern Then
                ' All six headers are refreshed, not just the clicked pair: Y items with False and
                ' X items with True, each with its own slot's position.
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header1Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(0))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header2Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(1))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header3Pkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))
                Funktionen.PNR_Eingabefeld_PunktInfo(Header3Pkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Punkt_Lagen(2))
            End If
            DetailView1.Focus() 'Vom Label "Punktnummer" Fokus nehmen, sonst Cursor nicht sichtbar
            DetailView1.SelectedItem = txtPNR
            txtPNR.SetFocus()
        End If
    End Sub

#Region "Punkt-Berechnung"
    ''' <summary>
    ''' Loads the entry at Position_aktuell into the input fields. An index past the end returns at
    ''' once; with Count 3 and Position_aktuell 3, 2 &lt; 3 exits. While the flag is set, the field
    ''' assignments do not trigger Berechnen or clear the parallel point.
    ''' </summary>
    Private Sub Aktuellen_Neupunkt_anzeigen()
        If _Neupunkte.Count - 1 < Position_aktuell Then Exit Sub
        If _Neupunkte(Position_aktuell) IsNot Nothing Then
            _Neupunkt_Anzeige_wird_aufgebaut = True
            Punktcode_in_Combobox = _Neupunkte(Position_aktuell).Punktcode

            ' The point-code combobox is usable in edit mode, on any entry but the last, on an
            ' entry with a step ID above 0, or when the parameter allows control points. Otherwise
            ' a dummy is shown instead; a fresh last entry with ID 0 in normal mode without that
            ' parameter shows the dummy.
            cmbNeupunktArt.Enabled = _Bearbeiten_Modus OrElse
                                Position_aktuell < _Neupunkte.Count - 1 OrElse
                                _Neupunkte(Position_aktuell).Berechnungsschritt_ID > 0 OrElse
                                Parameter.Punktcode_Kontrollpunkt_anbieten
            cmbNeupunktArt.Visible = cmbNeupunktArt.Enabled
            cmbNeupunktArt_Dummy.Visible = Not cmbNeupunktArt.Visible
            txtRaute1.Value = _Neupunkte(Position_aktuell).Raute1
            txtRadius.Value = _Neupunkte(Position_aktuell).Radius
            ' Empty strings in the entry are shown as Nothing in the fields.
            txtSY.Value = If(_Neupunkte(Position_aktuell).SY = "", Nothing, _Neupunkte(Position_aktuell).SY)
            txtABM.Value = If(_Neupunkte(Position_aktuell).ABM = "", Nothing, _Neupunkte(Position_aktuell).ABM)
            txtGST.Value = If(_Neupunkte(Position_aktuell).GST = "", Nothing, _Neupunkte(Position_aktuell).GST)
            txtDES.Value = If(_Neupunkte(Position_aktuell).DES = "", Nothing, _Neupunkte(Position_aktuell).DES)
            txtKST.Value = If(_Neupunkte(Position_aktuell).KST = "", Nothing, _Neupunkte(Position_aktuell).KST)
            cmbOA.SelectedIndex = _Neupunkte(Position_aktuell).OA_SelectedIndex
            txtPNR_N.Value = _Neupunkte(Position_aktuell).PNR

            Neupunktnummer_vorhanden_prüfen()

            ' Only new determinations and control points are recalculated. For other codes the
            ' result labels keep their previous text.
            Select Case _Neupunkte(Position_aktuell).Punktcode
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    Berechnen()
            End Select

            _PNR_N_zuletzt_in_Vervollständigung = txtPNR_N.Value

            _Neupunkt_Anzeige_wird_aufgebaut = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the calculation object on every run. Missing heights become Z 0, a1 is taken from a
    ''' parallel point when the entry names one, and then the method computes and writes the base
    ''' distance, the offsets of PM and the nearest intersection to the labels.
    ''' </summary>
    Private Sub Berechnen()
        ' This guard prevents re-entry. Setting txtRaute1.Value further down raises Changed, whose
        ' handler skips its work while the flag is set. The flag is only set after the early exit below, so that exit
        ' cannot leave it stuck on True.
        If _Berechnung_Läuft Then Exit Sub
        ' With any base point missing, only the distance and offset labels are cleared; lbYX and
        ' lbZ keep their last values.
        If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing Then
            'Nicht alle Punkteingaben abgeschlossen:
            lbS_1_2.Text = ""
            lbDX.Value = ""
            lbDY.Value = ""
        Else
            ' The points exist but a position is missing: the method leaves without touching any
            ' label, and the flag was never set.
            If _Punkt_Lagen(0) Is Nothing OrElse _Punkt_Lagen(1) Is Nothing OrElse _Punkt_Lagen(2) Is Nothing Then Exit Sub
            _Berechnung_Läuft = True
            'REM Berechnung und zugehörige Punkte setzen
            _Berechnung = New NorbeTia.Formeln.Formeln.KreisGeradenschnitt
            ' A slot without a height is passed with Z 0.
            If _Punkt_Höhen(0) Is Nothing Then
                _Berechnung.PA = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, 0)
            Else
                _Berechnung.PA = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, _Punkt_Höhen(0).cs)
            End If
            If _Punkt_Höhen(1) Is Nothing Then
                _Berechnung.PE = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, 0)
            Else
                _Berechnung.PE = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, _Punkt_Höhen(1).cs)
            End If
            If _Punkt_Höhen(2) Is Nothing Then
                _Berechnung.PM = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X, 0)
            Else
                _Berechnung.PM = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X, _Punkt_Höhen(2).cs)
            End If
            'Parallelpunkt:
            If _Neupunkte.Count > 0 AndAlso _Neupunkte(Position_aktuell).Parallelpunkt1_PNR <> "" Then
                ' The parallel point is resolved with the current LST and HST parameters from the
                ' entry's stored point number.
                _PP1 = Funktionen.Parallelpunkt_initialisieren(_Neupunkte(Position_aktuell).Parallelpunkt1_PNR, Parameter.LST, Parameter.HST, False)
            End If
            ' _PP1 is set back to Nothing at the end of each completed run. So an entry without a
            ' parallel point number normally reaches here with PP Nothing and uses the typed
            ' Raute.
            _Berechnung.PP = _PP1

            'END Berechnung und zugehörige Punkte setzen
            Dim deltaX, deltas2_1 As Double
            Dim s1_2, AWr1_2, s1_M, AWr1_m As Double

            'Richtungswinkel:
            s1_2 = 0 : AWr1_2 = 0
            s1_M = 0 : AWr1_m = 0

            'Richtungswinkel und Distanz vom Ausgangspunkt zum Mittelpunkt:
            Funktionen.Richtungswinkel(s1_M, AWr1_m, _Berechnung.PA, _Berechnung.PM, False)
            'Richtungswinkel und Distanz vom Ausgangspunkt zum End-/Sichtpunkt:
            Funktionen.Richtungswinkel(s1_2, AWr1_2, _Berechnung.PA, _Berechnung.PE, False)

            ' Splits the vector PA→PM along the direction PA→PE: deltaX is the part along the line
            ' and deltas2_1 the part across it, both divided by QStr. If PM lies exactly on the
            ' line, the angle difference is 0, so deltas2_1 is 0 and deltaX is s1_M / QStr.
            deltas2_1 = (Math.Sin(AWr1_m - AWr1_2) * s1_M) / NorbeTia.Formeln.Rechenparameter.QStr
            deltaX = (Math.Cos(AWr1_m - AWr1_2) * s1_M) / NorbeTia.Formeln.Rechenparameter.QStr
            ' REM Berechnung des kürzestes Abstand:
            Dim FS As Double
            ' With a parallel point, its perpendicular offset from the line through PA in
            ' direction AWr1_2 becomes the Raute. Writing it to txtRaute1 raises Changed, but
            ' _Berechnung_Läuft is already True, so the parallel point number is not cleared.
            If _Berechnung.PP IsNot Nothing Then
                Dim Raute As Double
                'Pkt-Gerade vom Linien-Punkt PA zum Parallelpunkt PP rechtwinklig:
                Funktionen.PktLinie(_Berechnung.PA, AWr1_2, _Berechnung.PP, Raute, FS)

                txtRaute1.Value = Raute.ToString("0.000")
            End If
            ' a1 and the radius are read only after the possible overwrite, so a parallel-point
            ' Raute is what enters the calculation.
            _Berechnung.a1 = txtRaute1.Value
            _Berechnung.Radius = txtRadius.Value

            _Berechnung.Rechnen()

            ' Subtracts a1 as it stands after Rechnen from the crosswise offset of PM. For
            ' example, PM 5.000 across with a1 2.000 shows 3.000 in lbDY.
            deltas2_1 -= _Berechnung.a1

            lbS_1_2.Value = s1_2.ToString("0.000")
            lbDX.Value = deltaX.ToString("0.000")
            lbDY.Value = deltas2_1.ToString("0.000")
            Dim NPkt As NorbeTia.Formeln.Ortho = _Berechnung.ermittle_nächsten_Schnittpunkt
            ' Y and X are shown in that order, separated by three spaces, each with three
            ' decimals.
            lbYX.Value = NPkt.Y.ToString("0.000") & "   " & NPkt.X.ToString("0.000")
            lbZ.Value = NPkt.Z.ToString("0.000")

            ' Clearing _PP1 keeps a later run for an entry without a parallel point from reusing
            ' this one.
            _PP1 = Nothing
        End If
        ' Reached after a full run and after the missing-point branch; both early exits return
        ' before it.
        _Berechnung_Läuft = False
    End Sub
#End Region

    ''' <summary>
    ''' Colours the new-point number label red when a point with that number is found by
    ''' Ermittle_Punkt_zu_PNR with -1. An empty number or "0" counts as no number and stays black.
    ''' </summary>
    Private Sub Neupunktnummer_vorhanden_prüfen()
        Dim Vorhanden As Boolean = False
        If txtPNR_N.Text <> "" AndAlso txtPNR_N.Text <> "0" Then
            'Ist der Neupunkt mit dieser Punktnummer in der Datenbank vorhanden:
            Vorhanden = (Funktionen.Ermittle_Punkt_zu_PNR(txtPNR_N.Text, -1) IsNot Nothing)
        End If

        If Vorhanden Then
            txtPNR_N.LabelForeColor = Color.Red
        Else
            txtPNR_N.LabelForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh entry from the fields, takes X, Y and Z from the current calculation's
    ''' nearest intersection, and keeps the parallel point number and step ID of the entry it
    ''' replaces. Setting alle_Punkte_Prüfen to False forces the difference check and the save even
    ''' when nothing changed, without opening or committing a transaction here. Setting
    ''' Punktspeicher_updaten to False skips the save.
    ''' </summary>
    Private Sub Angezeigten_Neupunkt_in_Liste_aktualisieren(Optional alle_Punkte_Prüfen As Boolean = True,
                                                            Optional Punktspeicher_updaten As Boolean = True)
        'Aktuellen Neupunkt in Liste aktualisieren:
        Dim Neupunkt As New Neupunkt
        Neupunkt.Punktcode = Punktcode_in_Combobox
        Neupunkt.PNR = txtPNR_N.Value
        ' A missing number is stored as "0", which the checks below and the add button treat as no
        ' number.
        If Neupunkt.PNR Is Nothing Then
            Neupunkt.PNR = "0"
        End If
        Neupunkt.Raute1 = txtRaute1.Value
        Neupunkt.Radius = txtRadius.Value
        Neupunkt.SY = txtSY.Value
        Neupunkt.ABM = txtABM.Value
        Neupunkt.OA = cmbOA.Value
        Neupunkt.OA_SelectedIndex = cmbOA.SelectedIndex
        Neupunkt.GST = txtGST.Value
        Neupunkt.DES = txtDES.Value
        Neupunkt.KST = txtKST.Value

        ' Needs _Berechnung to exist already; without an intersection point the coordinates keep
        ' the values of a new Neupunkt.
        Dim Pkt_Schwerpunkt As NorbeTia.Formeln.Ortho = _Berechnung.ermittle_nächsten_Schnittpunkt
        If Pkt_Schwerpunkt IsNot Nothing Then
            Neupunkt.X = Pkt_Schwerpunkt.X
            Neupunkt.Y = Pkt_Schwerpunkt.Y
            Neupunkt.Z = Pkt_Schwerpunkt.Z
        End If
        Neupunkt.Parallelpunkt1_PNR = _Neupunkte(Position_aktuell).Parallelpunkt1_PNR

        Neupunkt.Berechnungsschritt_ID = _Neupunkte(Position_aktuell).Berechnungsschritt_ID

        ' A leading minus in the symbol code means no height: Z is set to 0 and the minus is
        ' removed, so "-12" becomes "12" and a lone "-" becomes empty.
        If Neupunkt.SY IsNot Nothing AndAlso Neupunkt.SY.StartsWith("-") Then
            Neupunkt.Z = 0
            If Neupunkt.SY.Length > 1 Then
                Neupunkt.SY = Neupunkt.SY.Substring(1)
            Else
                Neupunkt.SY = String.Empty
            End If
        End If

        ' The old entry is kept so the change checks below can compare it with the replacement.
        Dim Neupunkt_zuvor As Neupunkt = _Neupunkte(Position_aktuell)

        _Neupunkte(Position_aktuell) = Neupunkt

        Dim Neupunkt_geändert As Boolean = wurde_aktueller_Punkt_geändert(Neupunkt_zuvor, Neupunkt, False)

        If Neupunkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
            'Ermittlung der Neupunkt-Differenzen:
            Dim PNR As String = Neupunkt.PNR
            Dim BerechnungsschrittID As Integer = Neupunkt.Berechnungsschritt_ID
            Dim Mittelung_Prüfen_Fehler_vorhanden As Boolean = False
            Dim Antwort_Mittelung_Differenzen_Speichern As Boolean = False
            ' In edit mode the changed flag passed in is always False. The difference handling
            ' below runs only when Mittelung_prüfen returns False.
            If Not Funktionen.Mittelung_prüfen(PNR,
                                          BerechnungsschrittID,
                                          Neupunkt.Y,
                                          Neupunkt.X,
                                          Neupunkt.Z,
                                          If(_Bearbeiten_Modus, False, Neupunkt_geändert),
                                          Mittelung_Prüfen_Fehler_vorhanden,
                                          Antwort_Mittelung_Differenzen_Speichern) Then
                If Neupunkt_geändert OrElse Not alle_Punkte_Prüfen Then
                    If Neupunkt.PNR <> "" AndAlso Neupunkt.PNR <> "0" AndAlso
                   Neupunkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso _Bearbeiten_Modus = False Then
                        'Nur wenn eine Punktnummer eingetragen ist und sich an den Werten etwas geändert hat.
                        '---------------------------------------------------------------------------------------------
                        If Neupunkt.X <> 0 OrElse Neupunkt.Y <> 0 OrElse Neupunkt.Z <> 0 Then
                            Dim Punkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Neupunkt.PNR, -1)
                            If Punkt IsNot Nothing Then
                                Dim Lage_SOLL As Lage = Nothing
                                Dim Höhe_SOLL As Höhe = Nothing
                                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage_SOLL, Höhe_SOLL, Parameter.LST, Parameter.HST, False, True, True)
                                If Lage_SOLL IsNot Nothing OrElse Höhe_SOLL IsNot Nothing Then
                                    Dim deltaX As Double = Neupunkt.X
                                    If Lage_SOLL IsNot Nothing Then
                                        deltaX -= Lage_SOLL.X
                                    End If
                                    Dim deltaY As Double = Neupunkt.Y
                                    If Lage_SOLL IsNot Nothing Then
                                        deltaY -= Lage_SOLL.Y
                                    End If
                                    Dim deltaZ As Double = Neupunkt.Z
                                    If Höhe_SOLL IsNot Nothing Then
                                        deltaZ -= Höhe_SOLL.cs
                                    End If
                                    ' The signs are flipped so Differenzen receives stored minus
                                    ' computed, passed in Y, X, Z order. A computed X of 100.020
                                    ' against a stored 100.000 gives -0.020.
                                    deltaX *= -1
                                    deltaY *= -1
                                    deltaZ *= -1
                                    Funktionen.Differenzen(Neupunkt.PNR, deltaY, deltaX, deltaZ, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Control points are checked only outside edit mode and only when the second change test,
        ' called with True, reports a change.
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt AndAlso _Bearbeiten_Modus = False AndAlso
               wurde_aktueller_Punkt_geändert(Neupunkt_zuvor, Neupunkt, True) Then
            Dim Antwort_Mittelung_Differenzen_Speichern As Boolean = False
            Funktionen.Kontrollpunkt_Differenzen_prüfen(Neupunkt.PNR, Parameter.LST, Parameter.HST, Neupunkt.Y, Neupunkt.X, Neupunkt.Z, Antwort_Mittelung_Differenzen_Speichern)
        End If

        ' Saving needs a real number and either a change or a forced call. The transaction is
        ' opened and committed here only when alle_Punkte_Prüfen is True.
        If Punktspeicher_updaten Then
            'Optional:
            If Neupunkt_geändert OrElse Not alle_Punkte_Prüfen Then
                If Neupunkt.PNR <> "" AndAlso Neupunkt.PNR <> "0" Then
                    'SQL-Transaction:
                    If alle_Punkte_Prüfen Then
                        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                    End If
                    'Punkt in Punktspeicher speichern:
                    Punkt_im_Punktspeicher_speichern(Neupunkt)
                    'SQL-Transaction:
                    If alle_Punkte_Prüfen Then
                        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts an entry into a Punkt carrying the current LST and HST. It applies the same minus
    ''' rule to NP's symbol code and height, and merges it with any point already stored under that
    ''' number. When the result has no accuracy level, a default is taken from the base points'
    ''' positions.
    ''' </summary>
    Private Function Neupunkt_zu_MideVoPunkt(NP As Neupunkt) As Punkt
        If NP.SY IsNot Nothing AndAlso NP.SY.StartsWith("-") Then
            NP.Z = 0
            If NP.SY.Length > 1 Then
                NP.SY = NP.SY.Substring(1)
            Else
                NP.SY = String.Empty
            End If
        End If

        Dim Punkt As New Punkt
        Punkt.Punktnummer = NP.PNR
        Punkt.Symbolcode = NP.SY
        Punkt.ALKIS_Abmarkung = NP.ABM
        Punkt.Lagen(0).Lagestatus = Parameter.LST
        Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
        Punkt.Lagen(0).ALKIS_Description = NP.DES
        Punkt.Lagen(0).ALKIS_Koordinatenstatus = NP.KST
        Punkt.Lagen(0).X = NP.X
        Punkt.Lagen(0).Y = NP.Y
        Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID
        ' A height is added only when Z is non-zero, so Z exactly 0 on a new Punkt yields a point
        ' without a height.
        If Punkt.Höhen.Count = 0 AndAlso NP.Z <> 0 Then
            Punkt.Höhen.Add(New Höhe)
        End If

        If Punkt.Höhen.Count > 0 Then
            Punkt.Höhen(0).cs = NP.Z
            Punkt.Höhen(0).Höhenstatus = Parameter.HST
            Punkt.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID
        End If
        Punkt.ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

        ' Runs after all fields are set, so existing positions and heights of a stored point with
        ' the same number can be combined with the new ones.
        Funktionen.Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Funktionen.Ermittle_Punkt_zu_PNR(NP.PNR, -1), Punkt, Parameter.LST, Parameter.HST)

        ' An empty or "0" accuracy level after the merge counts as a new point. The default is
        ' derived from however many of the three base positions exist, from zero to three.
        If Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
            'Neupunkt:
            Dim Lagen As New List(Of Lage)
            If _Punkt_Lagen(0) IsNot Nothing Then Lagen.Add(_Punkt_Lagen(0))
            If _Punkt_Lagen(1) IsNot Nothing Then Lagen.Add(_Punkt_Lagen(1))
            If _Punkt_Lagen(2) IsNot Nothing Then Lagen.Add(_Punkt_Lagen(2))
            Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = Funktionen.Ermittle_Default_GST(Lagen)
        End If

        Return Punkt
    End Function

    ''' <summary>
    ''' Writes back the shown entry before moving left, so edits are kept; at index 0 nothing
    ''' happens.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(sender As Object, e As EventArgs) Handles cmdLinksNeu.Click
        If Position_aktuell > 0 Then
            'Aktuellen Neupunkt in der Liste aktualisieren:
            Angezeigten_Neupunkt_in_Liste_aktualisieren()
            Position_aktuell -= 1
            Aktuellen_Neupunkt_anzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Writes back the shown entry before moving right; on the last entry nothing happens.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(sender As Object, e As EventArgs) Handles cmdRechtsNeu.Click
        If Position_aktuell < _Neupunkte.Count - 1 Then
            'Aktuellen Neupunkt in der Liste aktualisieren:
            Angezeigten_Neupunkt_in_Liste_aktualisieren()
            Position_aktuell += 1
            Aktuellen_Neupunkt_anzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Adding is blocked at the demo limit and without a new-point number. The shown entry is
    ''' written back before anything else. In edit mode a cancel jumps to the last entry instead of
    ''' appending; otherwise an empty entry is appended and shown.
    ''' </summary>
    Private Sub cmdHinzu_Click(sender As Object, e As EventArgs) Handles cmdHinzu.Click
        '-------------------------------------------------------------------------------
        ' Aktuellen Punkt in der Liste speichern und nächsten Punkt anfügen
        '-------------------------------------------------------------------------------

        If Demomodus AndAlso _Neupunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        Aktualisiere_Detailview_Werte(True)

        ' Nothing, an empty text or "0" after trimming are rejected, so " 0 " is refused as well.
        If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value.ToString.Trim = "0" OrElse txtPNR_N.Value.ToString.Trim = "" Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Neupunkt eingeben.", MessageBoxButtons.OK, CType(64, MessageBoxDefaultButton), MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            txtPNR_N.SetFocus()
            Exit Sub
        End If

        'Aktuellen Neupunkt in der Liste aktualisieren:
        Angezeigten_Neupunkt_in_Liste_aktualisieren()

        If _Bearbeiten_Modus Then
            If Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> vbOK Then
                'Rückgabe, beim letzten belassen!
                Position_aktuell = _Neupunkte.Count - 1
                ' The current entry has already been written back; no entry is appended and the
                ' last entry is shown.
                Aktuellen_Neupunkt_anzeigen()
                cmdHinzu.Focus()
                Exit Sub
            End If
        End If
        'Neuen Neupunkt anlegen:
        Dim NP As New Neupunkt
        _Neupunkte.Add(NP)
        'Anzeigen:
        Position_aktuell = _Neupunkte.Count - 1
        Aktuellen_Neupunkt_anzeigen()
        txtRaute1.SetFocus()
    End Sub

    ''' <summary>
    ''' After confirmation, removes the shown entry and moves to the previous one, clamped at 0.
    ''' Deleting index 0 of three entries shows the former index 1. Deleting the only entry leaves
    ''' one blank entry, so Position_aktuell always points into the list.
    ''' </summary>
    Private Sub cmdLöschen_Click(sender As Object, e As EventArgs) Handles cmdLöschen.Click
        'Abfrage, ob der Punkt gelöscht werden soll:
        If Berechnung_Punkt_löschen_Abfrage(_Neupunkte(Position_aktuell).PNR, _Neupunkte(Position_aktuell).Berechnungsschritt_ID) Then

            _Neupunkte.RemoveAt(Position_aktuell)
            Position_aktuell -= 1
            If Position_aktuell < 0 Then Position_aktuell = 0
            If _Neupunkte.Count = 0 Then
                _Neupunkte.Add(New Neupunkt)
                Position_aktuell = 0
                txtRaute1.SetFocus()
            End If
            Aktuellen_Neupunkt_anzeigen()
        End If
    End Sub

    Private Sub cmdSeiteWechseln_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked
        _Wechsle_zu_Neupunkt_Button_geklickt = True
        ' Selecting txtRaute1 moves the view to the new-point fields.
        DetailView1.SelectedItem = txtRaute1
    End Sub

    ''' <summary>
    ''' Shared by the Raute and radius fields; ignored while an entry is being displayed or a
    ''' calculation is running, so changes the code makes itself cause no recalculation.
    ''' </summary>
    Private Sub txtRaute1_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtRaute1.Changed, txtRadius.Changed
        If _Neupunkt_Anzeige_wird_aufgebaut = False AndAlso _Berechnung_Läuft = False Then
            If sender Is txtRaute1 Then
                ' A hand-entered Raute replaces the parallel point, so this calculation and the
                ' ones after it use the typed value. A radius change leaves the parallel point in place.
                _Neupunkte(Position_aktuell).Parallelpunkt1_PNR = ""
            End If
            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Skipped while a key press is being processed. Otherwise the number is checked and corrected
    ''' first, then the label colour is updated.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus
        If _Verarbeite_Tastendruck = False Then
            _Zuletzt_Selektiertes_Control = txtPNR_N
            Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)
            Neupunktnummer_vorhanden_prüfen()
        End If
    End Sub
End Class
