Imports NorbeTia.Formeln.Formeln

Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits GeoInt_Controls.Form

    ''' <summary>
    ''' Runs the Geradenschnitt calculation for the current source points and the displayed new
    ''' point, then fills the result labels. The first pass always uses a1 = a2 = 0, and a second
    ''' pass follows only if a Raute value is non-zero. The offsets derived from parallel points are
    ''' written back into the Raute fields.
    ''' </summary>
    Private Sub Berechnen()
        ' Re-entry guard: Berechnen writes to txtRaute1/txtRaute2 itself, and their Changed
        ' handler calls Berechnen again. The flag stops that from starting a nested run.
        If _Berechnung_Läuft = True Then Exit Sub
        ' With any of the four source points missing, the result labels are blanked and nothing is
        ' computed.
        If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing OrElse _Punkt(3) Is Nothing Then
            lbS_1_2.Text = ""
            lbS_3_4.Text = ""
            lbSchnittgüte.Text = ""
            lbSchnittwinkel.Text = ""
            _Berechnung_Läuft = False
            Exit Sub
        End If
        ' If the points exist but a position is still missing, the method leaves without touching
        ' the labels, so they keep their previous text.
        If _Punkt_Lagen(0) Is Nothing OrElse _Punkt_Lagen(1) Is Nothing OrElse _Punkt_Lagen(2) Is Nothing OrElse _Punkt_Lagen(3) Is Nothing Then Exit Sub
        _Berechnung_Läuft = True

        _Berechnung = New NorbeTia.Formeln.Formeln.Geradenschnitt
        ' A source point without a height enters the calculation with height 0. The same rule
        ' applies to the other three points below.
        If _Punkt_Höhen(0) Is Nothing Then
            _Berechnung.PA1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, 0)
        Else
            _Berechnung.PA1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(0).Y, _Punkt_Lagen(0).X, _Punkt_Höhen(0).cs)
        End If
        If _Punkt_Höhen(1) Is Nothing Then
            _Berechnung.PE1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, 0)
        Else
            _Berechnung.PE1 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(1).Y, _Punkt_Lagen(1).X, _Punkt_Höhen(1).cs)
        End If
        If _Punkt_Höhen(2) Is Nothing Then
            _Berechnung.PA2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X, 0)
        Else
            _Berechnung.PA2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(2).Y, _Punkt_Lagen(2).X, _Punkt_Höhen(2).cs)
        End If
        If _Punkt_Höhen(3) Is Nothing Then
            _Berechnung.PE2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(3).Y, _Punkt_Lagen(3).X, 0)
        Else
            _Berechnung.PE2 = New NorbeTia.Formeln.Ortho(_Punkt_Lagen(3).Y, _Punkt_Lagen(3).X, _Punkt_Höhen(3).cs)
        End If

        ' The first pass always runs with zero offsets, so Init/Rechnen first produce the plain
        ' line intersection (or foot point) and derive offsets from parallel points if any are
        ' set.
        _Berechnung.a1 = 0
        _Berechnung.a2 = 0

        'Parallelpunkte des aktuellen Neupunktes initialisieren:
        If _Neupunkte.Count > 0 Then
            ' A parallel point is loaded only when the current new point stores a number for it.
            ' Otherwise _PP1/_PP2 keep their value, which is Nothing after any earlier Berechnen
            ' run, because both are cleared at the end.
            If _Neupunkte(Position_aktuell).Parallelpunkt1_PNR <> "" Then
                _PP1 = Funktionen.Parallelpunkt_initialisieren(_Neupunkte(Position_aktuell).Parallelpunkt1_PNR, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False)
            End If
            If _Neupunkte(Position_aktuell).Parallelpunkt2_PNR <> "" Then
                _PP2 = Funktionen.Parallelpunkt_initialisieren(_Neupunkte(Position_aktuell).Parallelpunkt2_PNR, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False)
            End If
        End If

        With _Berechnung
            .PP1 = _PP1
            .PP2 = _PP2

            ' In Lotfußpunkt_Modus line 2 is a single point: the height comes from line 1 alone.
            If Lotfußpunkt_Modus = False AndAlso _Punkt_Höhen(0) IsNot Nothing AndAlso _Punkt_Höhen(1) IsNot Nothing AndAlso _Punkt_Höhen(2) IsNot Nothing AndAlso _Punkt_Höhen(3) IsNot Nothing Then
                .m_HöhenOption = Geradenschnitt.HöhenOptionen.Beide_Geraden
            ElseIf _Punkt_Höhen(0) IsNot Nothing AndAlso _Punkt_Höhen(1) IsNot Nothing Then
                ' Reached either outside Lotfußpunkt mode with a height missing on point 3 or 4,
                ' or in Lotfußpunkt mode whenever points 1 and 2 both have heights.
                .m_HöhenOption = Geradenschnitt.HöhenOptionen.nur_Gerade_1
            ElseIf Lotfußpunkt_Modus = False AndAlso _Punkt_Höhen(2) IsNot Nothing AndAlso _Punkt_Höhen(3) IsNot Nothing Then
                .m_HöhenOption = Geradenschnitt.HöhenOptionen.nur_Gerade_2
            Else
                ' Example: in Lotfußpunkt mode with heights only on points 3 and 4, every branch
                ' above fails, so no height option is used. Any Werte object that already exists
                ' gets Z = 0 before Init runs.
                .m_HöhenOption = Geradenschnitt.HöhenOptionen.keine_Geraden
                If .Werte IsNot Nothing Then
                    .Werte.Z = 0
                End If
            End If
            ' Init must run after all inputs (points, parallel points, offsets, height option) are
            ' set and before Rechnen. The second pass below repeats the same pair.
            .Init()
            .Rechnen()
            'Ergebnisse anzeigen:
            lbS_1_2.Value = .StrG1.ToString("0.000")
            lbS_3_4.Value = .StrG2.ToString("0.000")
            ' In Lotfußpunkt mode there is no real intersection angle, so the quality and angle
            ' labels are reused to show the Strecke values instead.
            If Lotfußpunkt_Modus = False Then
                lbSchnittgüte.Value = .SchnittGüte.ToString("0.0000")
                lbSchnittwinkel.Value = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(.SchnittWinkel).ToString("0.0000")
            Else
                lbSchnittgüte.Value = .Strecke(0).ToString("0.000") & "   " & .Strecke(1).ToString("0.000")
                lbSchnittwinkel.Value = .Strecke(2).ToString("0.000")
            End If
        End With

        ' Both offsets zero: the first-pass result already is the wanted intersection, and no
        ' second pass is needed.
        If txtRaute1.Value = 0 AndAlso txtRaute2.Value = 0 Then
            'Es ist ein Schnitt der Geraden erwünscht:
        Else
            ' Non-zero offsets replace whatever the first pass derived, and the calculation is
            ' repeated with them.
            _Berechnung.a1 = txtRaute1.Value
            _Berechnung.a2 = txtRaute2.Value
            _Berechnung.Init()
            _Berechnung.Rechnen()
        End If

        ' When a parallel point was used, the offset the calculation ended with is copied into the
        ' field. _Berechnung_Läuft is still True here, so the Changed handler ignores this write
        ' and keeps the stored parallel point number. _PP1 is reset so the next run reloads it
        ' from the new point's stored number.
        If _PP1 IsNot Nothing Then
            txtRaute1.Value = _Berechnung.a1
            _PP1 = Nothing
        End If
        If _PP2 IsNot Nothing Then
            txtRaute2.Value = _Berechnung.a2
            _PP2 = Nothing
        End If

        With _Berechnung
            ' Werte now holds the final coordinates, from the second pass if one ran, otherwise
            ' from the first.
            lbYXZ.Value = .Werte.Y.ToString("0.000") & "   " & .Werte.X.ToString("0.000") & "   " & .Werte.Z.ToString("0.000")
            lbN_1_2.Value = .Strecke(0).ToString("0.000") & "   " & .Strecke(1).ToString("0.000")
            If Lotfußpunkt_Modus = False Then
                lbN_3_4.Value = .Strecke(2).ToString("0.000") & "   " & .Strecke(3).ToString("0.000")
            Else
                lbN_3_4.Value = .Strecke(2).ToString("0.000")
            End If
        End With


        ' Only the full path resets the flag here. The early exit at the position check leaves
        ' before the flag is set, so it can never be left True.
        _Berechnung_Läuft = False

    End Sub

    ''' <summary>
    ''' Colours the new point number's label red when a point with that number can already be found,
    ''' and black otherwise.
    ''' </summary>
    Private Sub Neupunktnummer_vorhanden_prüfen()
        Dim Nummer_ist_bereits_vorhanden As Boolean = False

        ' An empty field and "0" both count as no number, so they never turn the label red.
        If txtPNR_N.Text <> "" AndAlso txtPNR_N.Text <> "0" Then
            Dim Neue_Nummer As String = Me.txtPNR_N.Text
            Dim Kein_Vergleich As Integer = -1

            If Funktionen.Ermittle_Punkt_zu_PNR(Neue_Nummer, Kein_Vergleich) IsNot Nothing Then
                Nummer_ist_bereits_vorhanden = True
            End If
        End If

        If Nummer_ist_bereits_vorhanden = True Then
            Me.txtPNR_N.LabelForeColor = Color.Red
        Else
            Me.txtPNR_N.LabelForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Builds a Neupunkt from the form fields and replaces the list entry at Position_aktuell with
    ''' it, then runs mean or control-point difference checks and optionally saves the point.
    ''' alle_Punkte_Prüfen = False forces the checks and the save even when nothing changed, and
    ''' Punktspeicher_updaten = False skips saving.
    ''' </summary>
    Private Sub Angezeigten_Neupunkt_in_Liste_aktualisieren(Optional alle_Punkte_Prüfen As Boolean = True, Optional Punktspeicher_updaten As Boolean = True)
        'Der aktuell im Formular dargestellte Neupunkt wird der Liste hinzugefügt.
        '
        'Bsp.: Der Neupunkt in der Liste an Position 3 ist momentan im Formular sichtbar (d.h. Position_aktuell = 3). Der Neupunkt
        'mit dieser Nummer an Position 3 der Liste wird in der Liste durch den aktuell angezeigten Neupunkt ersetzt. Der Index in der
        'Liste ändert sich dabei nicht.


        Dim akt_Neupunkt As New Neupunkt
        akt_Neupunkt.Punktcode = Punktcode_in_Combobox
        akt_Neupunkt.PNR = txtPNR_N.Value
        ' A missing number becomes "0", which the later checks treat like an empty number.
        If akt_Neupunkt.PNR Is Nothing Then akt_Neupunkt.PNR = "0"

        akt_Neupunkt.Raute1 = txtRaute1.Value
        akt_Neupunkt.Raute2 = txtRaute2.Value
        akt_Neupunkt.SY = txtSY.Value
        akt_Neupunkt.ABM = txtABM.Value
        akt_Neupunkt.OA = cmbOA.Value
        akt_Neupunkt.OA_SelectedIndex = cmbOA.SelectedIndex
        akt_Neupunkt.GST = txtGST.Value
        akt_Neupunkt.DES = txtDES.Value
        akt_Neupunkt.KST = txtKST.Value

        ' Without a finished calculation the stored coordinates are 0, 0, 0; the difference check
        ' below skips exactly that case.
        Dim X As Double = 0
        Dim Y As Double = 0
        Dim Z As Double = 0
        If _Berechnung IsNot Nothing AndAlso _Berechnung.Werte IsNot Nothing Then
            X = _Berechnung.Werte.X
            Y = _Berechnung.Werte.Y
            Z = _Berechnung.Werte.Z
        End If

        akt_Neupunkt.X = X
        akt_Neupunkt.Y = Y
        akt_Neupunkt.Z = Z

        ' The parallel point numbers and the step ID have no form field, so they are carried over
        ' from the entry being replaced.
        akt_Neupunkt.Parallelpunkt1_PNR = _Neupunkte(Position_aktuell).Parallelpunkt1_PNR
        akt_Neupunkt.Parallelpunkt2_PNR = _Neupunkte(Position_aktuell).Parallelpunkt2_PNR
        akt_Neupunkt.Berechnungsschritt_ID = _Neupunkte(Position_aktuell).Berechnungsschritt_ID


        Dim akt_Neupunkt_alt As Neupunkt = _Neupunkte(Position_aktuell)

        ' The entry is replaced before the comparison; the old object is kept only for comparing
        ' old with new.
        _Neupunkte(Position_aktuell) = akt_Neupunkt

        'Prüfen, ob aktueller Punkt überhaupt geändert wurde oder einfach nur wider auf alten Punkt navigiert wird:
        Dim wurde_geändert As Boolean = wurde_aktueller_Punkt_geändert(akt_Neupunkt_alt, akt_Neupunkt, False)


        'Prüfen, ob bei Punkt "alle" Werte vorhanden sind:
        If akt_Neupunkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
            Dim warnung_senden As Boolean = False
            Dim noch_geschlossen As Boolean = False

            ' The flag argument is True only outside edit mode and when the stricter comparison
            ' (last argument True) finds a change. When Mittelung_prüfen returns False, the survey
            ' difference against an existing point is computed below.
            If Funktionen.Mittelung_prüfen(akt_Neupunkt.PNR, akt_Neupunkt.Berechnungsschritt_ID, akt_Neupunkt.Y, akt_Neupunkt.X, akt_Neupunkt.Z, If(_Bearbeiten_Modus = False AndAlso wurde_aktueller_Punkt_geändert(akt_Neupunkt_alt, akt_Neupunkt, True) = True, True, False), warnung_senden, noch_geschlossen) = False Then

                ' Differences are computed only for changed points, unless the caller forced the
                ' check with alle_Punkte_Prüfen = False.
                If wurde_geändert = True OrElse alle_Punkte_Prüfen = False Then
                    If akt_Neupunkt.PNR <> "" AndAlso akt_Neupunkt.PNR <> "0" Then

                        If akt_Neupunkt.Punktcode = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then

                            If _Bearbeiten_Modus = False Then 'Vermessungsdifferenzprüfung nur bei Neuberechnung

                                ' A point whose coordinates are all zero has no computed result,
                                ' so no difference is reported for it.
                                If akt_Neupunkt.X <> 0 OrElse akt_Neupunkt.Y <> 0 OrElse akt_Neupunkt.Z <> 0 Then
                                    'Vermessungsdifferenzen berechnen:

                                    Dim Altpunkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(akt_Neupunkt.PNR, -1)

                                    If Altpunkt IsNot Nothing Then

                                        Dim A_L As Lage = Nothing
                                        Dim A_H As Höhe = Nothing
                                        ' Fetches the existing point's position and height for the
                                        ' current status parameters. Either one may come back
                                        ' Nothing, and each difference is then computed only
                                        ' against what is present.
                                        Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Altpunkt, A_L, A_H, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False, True, True)

                                        If A_L IsNot Nothing OrElse A_H IsNot Nothing Then
                                            'Differenz ermitteln:
                                            Dim Diff_X As Double = akt_Neupunkt.X
                                            ' Example: new X 100.020 against existing X 100.000
                                            ' gives Diff_X = 0.020, which the sign flip below
                                            ' turns into -0.020 (existing minus new).
                                            If A_L IsNot Nothing Then Diff_X -= A_L.X

                                            Dim Diff_Y As Double = akt_Neupunkt.Y
                                            If A_L IsNot Nothing Then Diff_Y -= A_L.Y

                                            Dim Diff_Z As Double = akt_Neupunkt.Z
                                            If A_H IsNot Nothing Then Diff_Z -= A_H.cs

                                            'Altpunkt_minus_Neupunkt rechnen:
                                            Diff_X *= -1
                                            Diff_Y *= -1
                                            Diff_Z *= -1

                                            ' Arguments go in Y, X, Z order, matching the other
                                            ' Funktionen calls in this file.
                                            Funktionen.Differenzen(akt_Neupunkt.PNR, Diff_Y, Diff_X, Diff_Z, True)
                                        End If
                                    End If

                                End If

                            End If

                        End If
                    End If
                End If
            End If
        End If

        'Kontrollpunktdifferenzen:
        If Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt Then
            ' Control points are compared only during a new calculation and only when the stricter
            ' comparison sees a change.
            If _Bearbeiten_Modus = False AndAlso wurde_aktueller_Punkt_geändert(akt_Neupunkt_alt, akt_Neupunkt, True) = True Then 'Vermessungsdifferenzprüfung nur bei Neuberechnung
                Funktionen.Kontrollpunkt_Differenzen_prüfen(akt_Neupunkt.PNR, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, akt_Neupunkt.Y, akt_Neupunkt.X, akt_Neupunkt.Z, False)
            End If
        End If

        'Punktspeicher updaten:
        If Punktspeicher_updaten = True Then

            If wurde_geändert = True OrElse alle_Punkte_Prüfen = False Then
                If akt_Neupunkt.PNR <> "" AndAlso akt_Neupunkt.PNR <> "0" Then

                    ' With alle_Punkte_Prüfen = True the save gets its own transaction. With
                    ' False, this method opens no transaction and Punkt_im_Punktspeicher_speichern
                    ' runs without one here.
                    If alle_Punkte_Prüfen = True Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                    Punkt_im_Punktspeicher_speichern(akt_Neupunkt)
                    If alle_Punkte_Prüfen = True Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Converts a Neupunkt into a Punkt for storage, with one position built from its fields and a
    ''' height only when the symbol code does not mark it otherwise. Positions and heights of an
    ''' existing point with the same number are then merged in, and a default accuracy level is
    ''' filled in when none is set.
    ''' </summary>
    Private Function Neupunkt_zu_GeoIntPunkt(NP As Neupunkt) As Punkt

        Dim _Punkt_ist_Neupunkt As Boolean = True
        Dim SYmöglich As String = NP.SY
        ' A leading "-" in the symbol code marks the point as not new: the dash is removed and no
        ' height is written. Example: "-12" gives symbol "12" and "-" gives an empty symbol.
        If NP.SY IsNot Nothing AndAlso NP.SY.StartsWith("-") Then
            _Punkt_ist_Neupunkt = False
            If SYmöglich.Length > 1 Then
                SYmöglich = SYmöglich.Substring(1)
            Else
                SYmöglich = String.Empty
            End If
        End If

        Dim P As New Punkt
        P.Punktnummer = NP.PNR
        P.Symbolcode = SYmöglich
        P.ALKIS_Abmarkung = NP.ABM

        P.Lagen(0).Lagestatus = Globale_Objekte.Parameter.LST
        P.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
        P.Lagen(0).ALKIS_Description = NP.DES
        P.Lagen(0).ALKIS_Koordinatenstatus = NP.KST
        P.Lagen(0).X = NP.X
        P.Lagen(0).Y = NP.Y

        P.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID

        If _Punkt_ist_Neupunkt = True Then
            ' A height entry is added only for a non-zero Z, so a new point with Z = 0 and an
            ' empty height list gets no height.
            If P.Höhen.Count = 0 AndAlso NP.Z <> 0 Then
                P.Höhen.Add(New Höhe)
            End If

            If P.Höhen.Count > 0 Then
                P.Höhen(0).cs = NP.Z
                P.Höhen(0).Höhenstatus = Globale_Objekte.Parameter.HST
                P.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.Berechnungsschritt_ID
            End If

        End If

        ' The object type is taken from the stored combobox index, not from the OA text.
        P.ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)
        Funktionen.Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Funktionen.Ermittle_Punkt_zu_PNR(NP.PNR, -1), P, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST) 'Höhen und Lagen aus bereits vorhandenem Neupunkt einsetzen, falls statt Messung bereits berechneter Neupunkt als Ausgangswert eingesetzt wurde

        'Genauigkeitsstufe sicherstellen:
        If P.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse P.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
            ' An empty or "0" accuracy level is replaced by a default derived from whichever of
            ' the four source positions are present.
            Dim GSTs As New List(Of Lage)
            If _Punkt_Lagen(0) IsNot Nothing Then GSTs.Add(_Punkt_Lagen(0))
            If _Punkt_Lagen(1) IsNot Nothing Then GSTs.Add(_Punkt_Lagen(1))
            If _Punkt_Lagen(2) IsNot Nothing Then GSTs.Add(_Punkt_Lagen(2))
            If _Punkt_Lagen(3) IsNot Nothing Then GSTs.Add(_Punkt_Lagen(3))

            P.Lagen(0).ALKIS_Genauigkeitsstufe = Funktionen.Ermittle_Default_GST(GSTs)
        End If
        Return P

    End Function

#Region " Printbutton "
    ''' <summary>
    ''' Saves the displayed point before stepping back; at the first entry nothing happens.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLinksNeu.Click
        If Position_aktuell <= 0 Then Exit Sub
        Angezeigten_Neupunkt_in_Liste_aktualisieren()
        Position_aktuell -= 1
        Aktuellen_Neupunkt_anzeigen()
    End Sub

    ''' <summary>
    ''' Saves the displayed point before stepping forward; at the last entry nothing happens.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechtsNeu.Click
        If Position_aktuell >= _Neupunkte.Count - 1 Then Exit Sub
        Angezeigten_Neupunkt_in_Liste_aktualisieren()
        Position_aktuell += 1
        Aktuellen_Neupunkt_anzeigen()
    End Sub

    ''' <summary>
    ''' Appends a blank new point after saving the displayed one. The displayed point must have a
    ''' number, and in demo mode the list size is capped.
    ''' </summary>
    Private Sub cmdHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzu.Click

        If Globale_Objekte.Demomodus = True Then
            ' The cap counts all entries in _Neupunkte, including the blank one currently
            ' displayed.
            If _Neupunkte.Count >= Globale_Objekte.Demomodus_Berechnungspunkte_maximal Then
                Beep()
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & CStr(Globale_Objekte.Demomodus_Berechnungspunkte_maximal) & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        Aktualisiere_Detailview_Werte(True)


        ' Neither the blank nor the "0" number is accepted; focus goes back to the number field
        ' and no point is appended.
        If txtPNR_N.Value.ToString().Trim = "0" OrElse txtPNR_N.Value.ToString().Trim = "" Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Neupunkt eingeben.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information)
            txtPNR_N.SetFocus()

            Exit Sub
        End If

        ' Saving happens before the edit-mode question, so the displayed point is stored even if
        ' the user cancels the append.
        Angezeigten_Neupunkt_in_Liste_aktualisieren()

        If _Bearbeiten_Modus = True Then
            ' On cancel, the form jumps to the last entry instead of appending a new one.
            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then
                Position_aktuell = _Neupunkte.Count - 1
                Aktuellen_Neupunkt_anzeigen()
                cmdHinzu.Focus()
                Exit Sub
            End If
        End If


        Dim akt_Neupunkt As New Neupunkt

        ' The new blank entry becomes the last index, so Position_aktuell = Count - 1 points at
        ' it.
        _Neupunkte.Add(akt_Neupunkt)
        Position_aktuell = _Neupunkte.Count - 1
        Aktuellen_Neupunkt_anzeigen()

        txtRaute1.SetFocus()

    End Sub

    ''' <summary>
    ''' Removes the displayed point after the user confirms, then shows its predecessor.
    ''' </summary>
    Private Sub cmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLöschen.Click
        If Funktionen.Berechnung_Punkt_löschen_Abfrage(_Neupunkte(Position_aktuell).PNR, _Neupunkte(Position_aktuell).Berechnungsschritt_ID) = False Then Exit Sub

        _Neupunkte.RemoveAt(Position_aktuell)
        ' Example: deleting index 2 of 3 shows index 1. Deleting index 0 gives -1, which is
        ' clamped to 0 and shows the former second entry.
        Position_aktuell -= 1
        If Position_aktuell < 0 Then Position_aktuell = 0

        ' The list is never left empty, because other methods index _Neupunkte(Position_aktuell)
        ' without checking.
        If _Neupunkte.Count = 0 Then
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
            txtRaute1.SetFocus()
        End If

        Aktuellen_Neupunkt_anzeigen()
    End Sub
#End Region


#Region " Detailview "
    ''' <summary>
    ''' The flag is set before SelectedItem changes, so it is already True while any handler of that
    ''' selection change runs.
    ''' </summary>
    Private Sub cmdSeiteWechseln_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdSeiteWechseln.Clicked
        _Wechsle_zu_Neupunkt_Button_geklickt = True
        DetailView1.SelectedItem = txtRaute1

    End Sub

    ''' <summary>
    ''' Handles both offset fields. An offset typed by hand clears the matching parallel point
    ''' number, so the next Berechnen uses the typed value instead of deriving one from that point.
    ''' </summary>
    Private Sub txtRaute1_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtRaute1.Changed, txtRaute2.Changed
        'Falls im Bereich "Neupunkt" Raute1 oder Raute2 eingegeben wird, wird ein eventl vorhandener Parallelpunkt aus _Neupunkte gelöscht.
        If _Neupunkt_Anzeige_wird_aufgebaut = False AndAlso _Berechnung_Läuft = False Then
            ' Any sender other than txtRaute1 is treated as txtRaute2, which holds because only
            ' these two events are handled.
            If sender Is txtRaute1 Then _Neupunkte(Position_aktuell).Parallelpunkt1_PNR = "" Else _Neupunkte(Position_aktuell).Parallelpunkt2_PNR = ""
            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the typed new point number, then recolours its label to show whether the number
    ''' already exists.
    ''' </summary>
    Private Sub txtPNR_N_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtPNR_N.LostFocus
        ' Skipped while a keystroke is being processed.
        If _Verarbeite_Tastendruck = True Then Exit Sub
        _Zuletzt_Selektiertes_Control = txtPNR_N
        Funktionen.Punktnummerneingabe_prüfen_und_korrigieren(txtPNR_N)

        Neupunktnummer_vorhanden_prüfen()


    End Sub

    ''' <summary>
    ''' Loads a stored calculation for editing: source point numbers from the Ausgangswerte step,
    ''' and one Neupunkt from each Geraden_Parallelenschnitt step. It then shows either the last new
    ''' point or the first one whose number equals springe_zu_PNR.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(Berechnung_zum_Bearbeiten As Berechnung, Optional springe_zu_PNR As String = "")
        'springe_zu_PNR: Falls eine PNR übergeben wird, wird nach Laden der Berechnung die Seite mit der übergebenen PNR geöffnet

        Funktionen.Cursor_Waitcursor()

        ' Edit mode changes later behaviour: no survey difference checks, and an extra
        ' confirmation before appending points.
        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten

        Me.DetailView1.BackgroundImage = Globale_Objekte.Image_Korrekturmodus

        Funktionen.Combobox_optionale_Punktcodes_ergänzen(cmbNeupunktArt, Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt, 1)

        Leeren(True, 0)

        _Neupunkte.Clear()

        'Alle Berechnungsschritte, die zur Berechnung gehören, durchgehen und Werte in die Felder eintragen.
        Dim Liste_Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)


        If Liste_Berechnungsschritte.Count > 0 Then

            For i As Integer = 0 To (Liste_Berechnungsschritte.Count - 1)
                ' Each source number is set, its is-old-point flag is put into Tag, and the
                ' LostFocus handler is invoked directly to run the point lookup. The value is set
                ' again afterwards so the field shows the stored number whatever the handler did
                ' to it.
                If Liste_Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte Then
                    'Ausgangswerte auswerten:
                    txtPNR_1.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                    txtPNR_1.Tag = Liste_Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
                    txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_1.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

                    txtPNR_2.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                    txtPNR_2.Tag = Liste_Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR2_istAltpunkt)
                    txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_2.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)

                    txtPNR_3.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3)
                    txtPNR_3.Tag = Liste_Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR3_istAltpunkt)
                    txtPNR_3.OnLostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_3.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR3)

                    txtPNR_4.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4)
                    txtPNR_4.Tag = Liste_Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR4_istAltpunkt)
                    txtPNR_4.OnLostFocus(txtPNR_4, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_4.Value = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR4)

                    If txtPNR_3.Text = txtPNR_4.Text Then Lotfußpunkt_Modus = True

                    _Berechnung_Ausgangswerte = Liste_Berechnungsschritte(i)
                    _Seite1_dirty = False
                ElseIf Liste_Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt Then
                    'Neupunkte auswerten:
                    Dim akt_Neupunkt As New Neupunkt

                    akt_Neupunkt.Punktcode = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                    ' A new point's number is stored under the PNR1 property of its step.
                    akt_Neupunkt.PNR = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

                    akt_Neupunkt.ABM = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    akt_Neupunkt.DES = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    akt_Neupunkt.GST = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    akt_Neupunkt.KST = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    akt_Neupunkt.OA = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                    akt_Neupunkt.OA_SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(akt_Neupunkt.OA)
                    akt_Neupunkt.SY = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    akt_Neupunkt.Raute1 = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1)
                    akt_Neupunkt.Raute2 = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute2)
                    akt_Neupunkt.Parallelpunkt1_PNR = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR)
                    akt_Neupunkt.Parallelpunkt2_PNR = Liste_Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt2_PNR)
                    ' The step ID links the entry to its stored step for later saves, deletion and
                    ' difference checks.
                    akt_Neupunkt.Berechnungsschritt_ID = Liste_Berechnungsschritte(i).ID

                    _Neupunkte.Add(akt_Neupunkt)

                End If
            Next
        End If

        ' By default the last entry is shown. A matching springe_zu_PNR overrides this with the
        ' first entry that has that number.
        If _Neupunkte.Count > 0 Then
            Position_aktuell = _Neupunkte.Count - 1
            If springe_zu_PNR <> "" Then
                For Y As Integer = 0 To _Neupunkte.Count - 1
                    If _Neupunkte(Y).PNR = springe_zu_PNR Then
                        Position_aktuell = Y
                        Exit For
                    End If
                Next
            End If
        Else
            ' A calculation without stored new points still gets one blank entry, so
            ' Position_aktuell stays a valid index.
            _Neupunkte.Add(New Neupunkt)
            Position_aktuell = 0
        End If

        ' The flag is held True while the point is displayed and focus is set, then cleared again.
        _txtPNR_LostFocus_läuft = True
        Aktuellen_Neupunkt_anzeigen()

        ' Focus goes to the first source number still unresolved. If all four are found, the new
        ' point page opens with the add button focused.
        If _Punkt(0) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_1
        ElseIf _Punkt(1) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_2
        ElseIf _Punkt(2) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_3
        ElseIf _Punkt(3) Is Nothing Then
            DetailView1.SelectedItem = txtPNR_4
        Else
            DetailView1.CurrentPageIndex = 1
            cmdHinzu.Focus()
        End If

        _txtPNR_LostFocus_läuft = False

        Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Alt plus a key on the navigation buttons switches the detail view tab whose label matches
    ''' the lower-cased key character.
    ''' </summary>
    Private Sub cmdOK_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cmdLöschen.KeyDown, cmdHinzu.KeyDown, cmdRechtsNeu.KeyDown, cmdLinksNeu.KeyDown
        If e.Alt Then
            e.Handled = True
            'Reiter der Detailview per Tastendruck wechseln:
            Dim Suchzeichen As String = ChrW(e.KeyValue).ToString.ToLower
            Funktionen.Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, Suchzeichen)
        End If
    End Sub
#End Region

End Class
