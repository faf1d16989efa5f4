' Saves the polar point calculation's data and handles the point number fields of the form. The
' starting values (station, heights, axis stake-out, topography mode, mivimextion settings) go
' into one Berechnungsschritt of type Ziele_erfassen_Ausgangswerte. Each measured target gets its
' own Ziele_erfassen step, whose ID is written back to the Polarpunkt. Saving a point first makes
' sure the calculation and its starting-value step exist, then may write the point to the global
' point store. Punkte_neu_berechnen runs over every point inside one database transaction, while
' the point number lost-focus handling resolves entered numbers to stored points and feeds the
' axis stake-out list.
Imports System.Data.SQLite
Imports System.Math
Imports NorbeTia.Basis

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Funktionen & Subroutinen"
    ''' <summary>
    ''' Creates the calculation if needed, then reuses the cached starting-value step or builds a
    ''' new one. It writes every field into the step, saves it and caches it in
    ''' _Berechnung_Ausgangswerte.
    ''' </summary>
    Private Sub Berechnung_Ausgangswerte_Speichern()
        Try
            ' The calculation must exist first because a new step is built with
            ' _Berechnung_zum_Bearbeiten.ID.
            If _Berechnung_zum_Bearbeiten Is Nothing Then
                Berechnung_Anlegen()
            End If

            Dim BS As Berechnungsschritt = _Berechnung_Ausgangswerte
            If _Berechnung_Ausgangswerte Is Nothing Then
                BS = New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte)
            End If

            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, txtPNR_1.Value)
            ' The Tag of a point number field carries the Boolean old-point flag (txtPNR_LostFocus
            ' tests it the same way), so it is stored next to the number.
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, txtPNR_1.Tag)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Fortgesetzte_Messung, chkFortgesetzteMessung.Checked)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.freie_Stationierung_Flag, chkFreieStationierung.Checked)

            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Beobachter, txtBeobachter.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung, txtBemerkungStandpunkt.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.mit_Höhenberechnung_Flag, chkMitHöhenberechnung.Checked)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Instrumentenhöhe, txtInstrumentenhöhe.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Standpunkthöhe, txtStandpunkthöhe.Value)

            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1, txtSG_Punkt_A.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1_ist_Altpunkt, txtSG_Punkt_A.Tag)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2, txtSG_Punkt_E.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2_ist_Altpunkt, txtSG_Punkt_E.Tag)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_Soll_Y, txtSG_Sollwert_Y.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_Soll_X, txtSG_Sollwert_X.Value)
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_Soll_Z, txtSG_Sollwert_Z.Value)

            ' Topography is stored as a Boolean that is True only when the combo box's entry at
            ' index 1 is selected; index 0 or no selection (-1) gives False.
            BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Topographie, (cmbTopografieModus.SelectedIndex = 1))


            ' Mivimextion settings are written only after a mivimextion has been run.
            ' Otherwise, values already held by a reused step stay as they were.
            If _Trafo_durchgeführt Then
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen, _Trafo_Restklaffen_verteilen)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Maßstab, _Trafo_Maßstab)
                ' Each point number list is stored as one string built by Generic_List_zu_String
                ' with ", " as the separator.
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste, Generic_List_zu_String(_Trafo_PNR_Liste_Ursprung, ", "))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste, Generic_List_zu_String(_Trafo_PNR_Liste_Ziel, ", "))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste, Generic_List_zu_String(_Trafo_PNR_Liste_Aktiv, ", "))
            End If

            BS.Speichern(Nothing)
            ' Caching the saved step lets later calls, including the topography check in
            ' Berechnung_zu_aktuellem_Punkt_Speichern, work on this object instead of creating
            ' another step.
            _Berechnung_Ausgangswerte = BS
        Catch ex As Exception
            ' Any exception is reported in an error dialog and not rethrown, so callers carry on;
            ' if it happens before the cache assignment, _Berechnung_Ausgangswerte keeps its
            ' previous value.
            Fehlerdialog(ex, "Fehler beim Speichern der Ausgangswerte der Berechnung!")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the point at Position_aktuell as a Ziele_erfassen step. The order matters: the
    ''' calculation first, then the starting values, then the point's step.
    ''' </summary>
    Private Sub Berechnung_zu_aktuellem_Punkt_Speichern()
        If _Berechnung_zum_Bearbeiten Is Nothing Then
            Berechnung_Anlegen()
        End If
        ' If no starting values were saved yet, all of them are written now. Otherwise only the
        ' topography flag is checked and re-saved, and only when it differs from the combo box.
        If _Berechnung_Ausgangswerte Is Nothing Then
            Berechnung_Ausgangswerte_Speichern()
        Else
            If _Berechnung_Ausgangswerte.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Topographie) <> (cmbTopografieModus.SelectedIndex = 1) Then
                _Berechnung_Ausgangswerte.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Topographie, (cmbTopografieModus.SelectedIndex = 1))
                _Berechnung_Ausgangswerte.Speichern(Nothing)
            End If
        End If

        Dim Punkt As Polarpunkt = _Polarpunkte.Item(Position_aktuell)

        Dim BS As New Berechnungsschritt(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen)
        ' Taking the point's BerechnungsschrittID ties this save to the step already linked to the
        ' point. After saving, the ID the step holds is written back to the point.
        BS.ID = Punkt.BerechnungsschrittID
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, Punkt.Messung_Datum)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, Punkt.PNR)


        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, Punkt.Punktcode_SelectedIndex)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, Punkt.ABM)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, Punkt.DES)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, Punkt.GST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, Punkt.KST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus, Punkt.LST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.HST_Höhenstatus, Punkt.HST)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung, Punkt.Bemerkung)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_zur_Absteckung, Punkt.Bemerkung_zur_Absteckung)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Reflektorhöhe, Punkt.Reflektorhöhe)
        ' Distances pass through fns and angles through fnr before storage; the second face values
        ' (S2, R2, Z2) below are handled the same way.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Strecke, fns(Punkt.Messdaten.S))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Richtung, fnr(Punkt.Messdaten.R))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Zenit, fnr(Punkt.Messdaten.Z))

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Strecke2, fns(Punkt.Messdaten.S2))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Richtung2, fnr(Punkt.Messdaten.R2))
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Zenit2, fnr(Punkt.Messdaten.Z2))

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie, Punkt.Messdaten.Exz_Lin)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich, Punkt.Messdaten.Exz_Seit)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, Punkt.OA)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, Punkt.SY)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, Punkt.X_Koordinate)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, Punkt.Y_Koordinate)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, Punkt.Z_Koordinate)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, Punkt.Ziel_ALT_Koordinaten)

        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Prismenkonstante, Punkt.Messung_Prismenkonstante)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Prismenbezeichnung, Punkt.Messung_Prismenname)
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PPM, Punkt.Messung_PPM)
        ' This flag is written as True for every point, whatever the point's own data say.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Prismenkonstante_PPM_angebracht, True)

        ' The point's line captures are serialized into a single XML string by
        ' Linienerfassung.ToXMLString.
        BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen, Linienerfassung.ToXMLString(Punkt.Linienerfassungen))

        Foto_Dateinamen_in_Berechnungsschritt_vermerken(BS, Punkt.Foto_Dateinamen)

        BS.Speichern(Nothing)

        ' Writing the ID back means the next save of this point passes the same step ID to the new
        ' step object.
        _Polarpunkte.Item(Position_aktuell).BerechnungsschrittID = BS.ID
    End Sub
    ''' <summary>
    ''' Unless in automatic mode, the point's calculation step is saved first. Then, unless
    ''' Nicht_Speichern is set, the method decides whether the point goes to the global point store
    ''' and updates the counters.
    ''' </summary>
    Private Sub Punkt_im_Punktspeicher_speichern(ByVal NP As Polarpunkt)
        If Not _Bearbeiten_Automatikmodus Then
            Berechnung_zu_aktuellem_Punkt_Speichern()
        End If

        If Nicht_Speichern Then Exit Sub

        Dim Speichern As Boolean = False

        ' A point number that is empty, blank or "0" means no point; such points are neither
        ' counted nor stored.
        If NP.PNR.Trim <> "" AndAlso NP.PNR.Trim <> "0" Then
            ' New points and Kanalprisma points are stored directly. Tie points (Anschluss_YXZ,
            ' _YX, _Z) are stored only when als_örtlichen_Standpunkt_berechnen_Prüfung returns
            ' True. Any other code leaves Speichern False.
            Select Case NP.Punktcode_SelectedIndex
                Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung, Berechnungsschritt.mögliche_Punktcodes.Kanalprisma
                    Speichern = True

                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                    Speichern = als_örtlichen_Standpunkt_berechnen_Prüfung()
            End Select
            ' Without distance, direction and zenith data nothing is stored, whatever the point
            ' code.
            If Not NP.Messdaten_SRZ_vorhanden() Then Speichern = False

            If Speichern Then Anzahl_Punkte_berechnet += 1

            ' This counter grows for every point with a valid number, stored or not, while
            ' Anzahl_Punkte_berechnet grows only for stored ones.
            NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1

            If Speichern Then
                ' A point whose X and Y are both exactly 0 is not written. For example, X = 0 and
                ' Y = 12.3 is still written.
                If NP.X_Koordinate <> 0 OrElse NP.Y_Koordinate <> 0 Then
                    Dim P As Punkt = Neupunkt_zu_MideVoPunkt(NP)
                    Punkt_Global_aktualisieren(P, False, False, -1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Compares two states of a point and returns True at the first difference found. When
    ''' nur_Koordinatenrelevante_Daten_prüfen is True, attributes and remarks are skipped. Only
    ''' number, code, reflector height, eccentricities and both sets of R/S/Z are then compared.
    ''' </summary>
    Private Function wurde_aktueller_Punkt_geändert(ByVal NP_alt As Polarpunkt, ByVal NP_neu As Polarpunkt, ByVal nur_Koordinatenrelevante_Daten_prüfen As Boolean) As Boolean
        If Not nur_Koordinatenrelevante_Daten_prüfen Then
            If NP_alt.ABM <> NP_neu.ABM Then Return True
            If NP_alt.DES <> NP_neu.DES Then Return True
            If NP_alt.GST <> NP_neu.GST Then Return True
            If NP_alt.HST <> NP_neu.HST Then Return True
            If NP_alt.KST <> NP_neu.KST Then Return True
            If NP_alt.LST <> NP_neu.LST Then Return True
            If NP_alt.OA_SelectedIndex <> NP_neu.OA_SelectedIndex Then Return True
            If NP_alt.SY <> NP_neu.SY Then Return True
        End If

        If NP_alt.PNR <> NP_neu.PNR Then Return True
        If NP_alt.Punktcode_SelectedIndex <> NP_neu.Punktcode_SelectedIndex Then Return True

        ' A measurement taken for the current point always counts as a change, even when the
        ' measured values equal the old ones.
        If _Messung_aktueller_NP_durchgeführt Then Return True

        If Not nur_Koordinatenrelevante_Daten_prüfen Then
            If NP_alt.Bemerkung <> NP_neu.Bemerkung Then Return True
            If NP_alt.Bemerkung_zur_Absteckung <> NP_neu.Bemerkung_zur_Absteckung Then Return True
        End If

        If NP_alt.Reflektorhöhe <> NP_neu.Reflektorhöhe Then Return True
        If NP_alt.Messdaten.Exz_Lin <> NP_neu.Messdaten.Exz_Lin Then Return True
        If NP_alt.Messdaten.Exz_Seit <> NP_neu.Messdaten.Exz_Seit Then Return True

        If NP_alt.Messdaten.R <> NP_neu.Messdaten.R Then Return True
        If NP_alt.Messdaten.S <> NP_neu.Messdaten.S Then Return True
        If NP_alt.Messdaten.Z <> NP_neu.Messdaten.Z Then Return True

        If NP_alt.Messdaten.R2 <> NP_neu.Messdaten.R2 Then Return True
        If NP_alt.Messdaten.S2 <> NP_neu.Messdaten.S2 Then Return True
        If NP_alt.Messdaten.Z2 <> NP_neu.Messdaten.Z2 Then Return True

        Return False
    End Function
    ''' <summary>
    ''' Recalculates every point by making each one current and displaying it in turn. Each result
    ''' is then written back into the list.
    ''' </summary>
    Private Sub Punkte_neu_berechnen(Optional ByVal Angezeigten_Punkt_in_Liste_aktualisieren As Boolean = True)
        ' The loop checks this flag before each point, so clearing it while the loop runs stops
        ' the pass before the next point.
        _Neuberechnung_läuft = True
        _mittlere_Orientierung_verworfen = False

        ' Redraw stays suspended for the whole pass and is resumed at the end, also when the list
        ' is empty or the query returns False.
        DetailView1.SuspendRedraw()

        If _Polarpunkte.Count > 0 Then
            Cursor_Waitcursor()

            ' The displayed point is written into the list before the loop starts, so the
            ' recalculation begins from the values on screen.
            If Angezeigten_Punkt_in_Liste_aktualisieren Then Angezeigten_Polarpunkt_in_Liste_aktualisieren(False, False, True)

            ' The loop and its transaction run only when this query returns True.
            If Abfrage_örtliches_System_wenn_keine_Ziele_vorhanden() Then
                ' All saves made during the pass share one transaction, which is committed after
                ' the last point.
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

                For X As Integer = 0 To _Polarpunkte.Count - 1
                    If Not _Neuberechnung_läuft Then Exit For
                    ' Position_aktuell is moved to each index because the display and save
                    ' methods, such as Berechnung_zu_aktuellem_Punkt_Speichern, work on the point
                    ' at that position.
                    Position_aktuell = X
                    Aktuellen_Polarpunkt_anzeigen(_Bearbeiten_Automatikmodus, True)
                    ' A cancelled re-evaluation in the mivimextion form jumps past
                    ' Transaction_Commit to the label.
                    If Not myfrmMivimextion Is Nothing AndAlso myfrmMivimextion.Neuauswertung_wurde_abgebrochen Then GoTo Abbruch
                    Angezeigten_Polarpunkt_in_Liste_aktualisieren(False, True, True)
                Next

                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
            End If

Abbruch:
            Cursor_Default()
        End If

        DetailView1.ResumeRedraw()
        ' Both flags are reset so that later displays and saves behave as outside a recalculation.
        _Neuberechnung_läuft = False
        _mittlere_Orientierung_verworfen = False
    End Sub
    ''' <summary>
    ''' Resolves the number typed into a point field to a stored point, its position and its height,
    ''' and returns them through the ByRef arguments. It runs only in edit mode, or when the form is
    ''' visible and no key press is being handled. It never runs while the number is being
    ''' auto-completed.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal txtPNR_Control As Renvaren.Controls.DetailView.Item, ByVal Header_X As Renvaren.Controls.DetailView.Item, ByVal Header_Y As Renvaren.Controls.DetailView.Item, ByVal txtPNR_Control_nach_OK As Renvaren.Controls.DetailView.Item, ByRef Punkt_Objekt As Punkt, ByRef Punkt_Objekt_Lage As Lage, ByRef Punkt_Objekt_Höhe As Höhe)
        If _Bearbeiten_Modus OrElse (Not _Verarbeite_Tastendruck AndAlso Me.Visible) Then
            If Not _PNR_wird_vervollständigt Then
                If Not Header_X Is Nothing Then
                    Header_X.Label = ""
                    Header_X.LabelBackColor = Color.Transparent
                End If
                If Not Header_Y Is Nothing Then
                    Header_Y.Label = ""
                    Header_Y.LabelBackColor = Color.Transparent
                End If

                Dim Punkt As Punkt
                Try
                    ' The trimmed text is copied into Value; an exception here is ignored and the
                    ' field keeps its previous value.
                    txtPNR_Control.Value = txtPNR_Control.Text.Trim
                Catch ex As Exception
                End Try

                ' An empty field becomes "0". Since the three outputs are cleared just below, "0"
                ' leaves them all Nothing.
                If txtPNR_Control.Text = "" Then txtPNR_Control.Value = "0"

                Punkt_Objekt = Nothing
                Punkt_Objekt_Lage = Nothing
                Punkt_Objekt_Höhe = Nothing
                If txtPNR_Control.Text.Trim <> "0" Then
                    Dim PNR As String = txtPNR_Control.Value
                    Dim Punktindex_MideVo As Integer = -1
                    Punkt = Ermittle_Punkt_zu_PNR(PNR, Punktindex_MideVo)
                    If Not Punkt Is Nothing Then
                        Punkt_Objekt = Punkt
                        ' A Tag of False takes the point's current position and height; True takes
                        ' the old (ALT) values.
                        If Not txtPNR_Control.Tag Then
                            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
                        Else
                            Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt_Objekt, Punkt_Objekt_Lage, Punkt_Objekt_Höhe, "", "", True, True, True)
                        End If
                    End If
                    ' For the station field with free stationing, a missing point or position is
                    ' not asked for. A new Lage with X = 5000 and Y = 1000 is supplied instead.
                    If txtPNR_Control Is txtPNR_1 AndAlso chkFreieStationierung.Checked Then
                        If Punkt_Objekt_Lage Is Nothing Then
                            Punkt_Objekt_Lage = New Lage
                            Punkt_Objekt_Lage.X = 5000
                            Punkt_Objekt_Lage.Y = 1000
                        End If
                    Else
                        ' For an unknown point the user is asked to enter its data. In silent
                        ' re-evaluation, or when declined, the field is reset to "0" and gets the
                        ' focus back.
                        If Punkt_Objekt Is Nothing Then
                            ' Outside edit mode, setting _Verarbeite_Tastendruck makes the guard
                            ' at the top ignore lost-focus events raised while the query and
                            ' dialog are open.
                            _Verarbeite_Tastendruck = True
                            If _Neuauswertung_keine_Meldung_ausgeben OrElse Not Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Punkt, Nothing) Then
                                txtPNR_Control.Value = "0"
                                DetailView1.SelectedItem = txtPNR_Control
                                txtPNR_Control.SetFocus()
                                _Verarbeite_Tastendruck = False
                                Exit Sub
                            End If
                            Dim P As New Punkt
                            P.Punktnummer = txtPNR_Control.Text
                            P.Lagen(0).Lagestatus = _Default_LST
                            If P.Höhen.Count > 0 Then
                                P.Höhen(0).Höhenstatus = _Default_HST
                            End If
                            _Verarbeite_Tastendruck = True
                            ' Mode 0 opens the dialog for a whole point. On OK the point, its
                            ' first position and its first height (if any) are taken and stored
                            ' globally, and focus moves on to txtPNR_Control_nach_OK.
                            myfrmPunktBearbeitung.ReInit(P, 0, Nothing, False, False)
                            If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Punkt_Objekt = myfrmPunktBearbeitung.Einzelpunkt_aus_Dialog
                                Punkt_Objekt_Lage = Punkt_Objekt.Lagen(0)
                                If Punkt_Objekt.Höhen.Count > 0 Then
                                    Punkt_Objekt_Höhe = Punkt_Objekt.Höhen(0)
                                Else
                                    Punkt_Objekt_Höhe = Nothing
                                End If
                                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)

                                DetailView1.SelectedItem = txtPNR_Control_nach_OK
                                txtPNR_Control_nach_OK.SetFocus()
                            Else
                                txtPNR_Control.Value = "0"
                                DetailView1.SelectedItem = txtPNR_Control
                                txtPNR_Control.SetFocus()
                            End If
                            _Verarbeite_Tastendruck = False
                        ElseIf Punkt_Objekt_Lage Is Nothing Then
                            _Verarbeite_Tastendruck = True
                            If _Neuauswertung_keine_Meldung_ausgeben OrElse Not Abfrage_Punktdaten_jetzt_eingeben(txtPNR_Control.Value, Abfrage_Punktdaten_Art.Lage, Nothing) Then
                                txtPNR_Control.Value = "0"
                                DetailView1.SelectedItem = txtPNR_Control
                                txtPNR_Control.SetFocus()
                                _Verarbeite_Tastendruck = False
                                Exit Sub
                            End If
                            Dim P As New Punkt
                            P.Punktnummer = txtPNR_Control.Text
                            P.Lagen(0).Lagestatus = _Default_LST
                            If P.Höhen.Count > 0 Then
                                P.Höhen(0).Höhenstatus = _Default_HST
                            End If
                            _Verarbeite_Tastendruck = True
                            myfrmPunktBearbeitung.ReInit(P, 1, Nothing, False, False)
                            If myfrmPunktBearbeitung.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Dim Lage As Lage = myfrmPunktBearbeitung.EinzelLage_aus_Dialog
                                Punkt_Objekt.Lagen.Add(Lage)
                                Punkt_Objekt_Lage = Lage
                                Punkt_Global_aktualisieren(Punkt_Objekt, False, False, -1)
                            Else
                                txtPNR_Control.Value = "0"
                                DetailView1.SelectedItem = txtPNR_Control
                                txtPNR_Control.SetFocus()
                                _Verarbeite_Tastendruck = False
                                Exit Sub
                            End If
                            _Verarbeite_Tastendruck = False
                        End If
                    End If

                    ' On success the field shows the stored point number. When both headers and a
                    ' position exist, the headers show the position's Y and X via
                    ' PNR_Eingabefeld_PunktInfo.
                    If Not Punkt_Objekt Is Nothing Then
                        txtPNR_Control.Value = Punkt_Objekt.Punktnummer
                        If Not Header_X Is Nothing AndAlso Not Header_Y Is Nothing AndAlso Not Punkt_Objekt_Lage Is Nothing Then
                            PNR_Eingabefeld_PunktInfo(Header_Y, False, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
                            PNR_Eingabefeld_PunktInfo(Header_X, True, _XY_Maximale_Anzahl_Zeichen, Punkt_Objekt_Lage)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the sender to its headers, its next focus field and slot 0 (start point A) or 1 (end
    ''' point E) of the axis arrays. The ByRef results of the helper then land in that slot.
    ''' </summary>
    Private Sub txtPNR_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSG_Punkt_A.LostFocus, txtSG_Punkt_E.LostFocus
        If sender Is txtSG_Punkt_A Then
            txtPNR_LostFocus(txtSG_Punkt_A, HeaderAPkt_X, HeaderAPkt_Y, txtSG_Punkt_E, _Achsabsteckung_Punkt(0), _Achsabsteckung_Punkt_Lagen(0), _Achsabsteckung_Punkt_Höhen(0))
        ElseIf sender Is txtSG_Punkt_E Then
            txtPNR_LostFocus(txtSG_Punkt_E, HeaderEPkt_X, HeaderEPkt_Y, txtSG_Sollwert_Y, _Achsabsteckung_Punkt(1), _Achsabsteckung_Punkt_Lagen(1), _Achsabsteckung_Punkt_Höhen(1))
        End If

        ' Unless an axis switch is in progress, the displayed axis is copied into the list, the
        ' axis combo box is refilled and the stake-out tab is recalculated.
        If Not _Achsabsteckung_Achse_wird_gewechselt Then
            Achsabsteckung_Achse_aus_Anzeige_übernehmen()
            Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
            Berechne_Achsabsteckung_Reiter()
        End If

        _Zuletzt_Selektiertes_Control = sender
    End Sub

    ''' <summary>
    ''' Builds an Achse from the stake-out fields and the stored measures A and E. With an empty
    ''' list it becomes the first entry; otherwise it replaces the entry at the combo box's selected
    ''' index.
    ''' </summary>
    Private Sub Achsabsteckung_Achse_aus_Anzeige_übernehmen()
        Dim Achse As New Achse

        Achse.PNR_A = txtSG_Punkt_A.Text.Trim
        Achse.PNR_E = txtSG_Punkt_E.Text.Trim
        Achse.PNR_A_ist_Altpunkt = txtSG_Punkt_A.Tag
        Achse.PNR_E_ist_Altpunkt = txtSG_Punkt_E.Tag

        Achse.Soll_X = txtSG_Sollwert_X.Value
        Achse.Soll_Y = txtSG_Sollwert_Y.Value
        Achse.Soll_Z = txtSG_Sollwert_Z.Value

        Achse.Maß_A = _Achsabsteckung_Achse_Maß_A
        Achse.Maß_E = _Achsabsteckung_Achse_Maß_E

        If _Achsabsteckung_Achsen.Count = 0 Then
            _Achsabsteckung_Achsen.Add(Achse)
        Else
            _Achsabsteckung_Achsen.Item(cmbAchse.SelectedIndex) = Achse
        End If
    End Sub

#End Region

End Class
