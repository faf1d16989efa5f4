' Loads a stored polar-point calculation back into the form, either for manual editing or for
' automatic re-evaluation. Initialisiere_Berechnung fetches the calculation's steps from the
' database. It hands the Ausgangswerte step to Lese_Berechnungsschritt_Ausgangswerte and turns
' each Ziele_erfassen step into a Polarpunkt through Lese_Berechnungsschritt_Polarpunkt,
' collecting them in _Polarpunkte. It then computes the orientation while _Nicht_Speichern, read
' by the Nicht_Speichern property, blocks saving. In automatic mode it also checks the station and
' the tie points against the stored points, lets the user switch between ALT and NEU positions or
' skip or abort, writes such switches back to the steps, recomputes the points and leaves edit
' mode.
Imports NorbeTia.Basis
Imports NorbeTia.Disto
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter
Imports NorbeTia_DA_Server
Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.SmartGrid
Imports Renvaren.Controls.AdvancedList
Imports Renvaren

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form




    ''' <summary>
    ''' Infos_Ausgeben is both input and output. In automatic mode it receives the final value of
    ''' _Bearbeiten_Automatik_mit_Info when the method finishes; in manual mode it is not written.
    ''' When the user picks "Neuauswertung abbrechen" in any dialog, Neuauswertung_wurde_abgebrochen
    ''' is left True so the caller can stop the re-evaluation.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Automatik As Boolean, ByVal Default_LST As String, ByVal Default_HST As String, ByVal Default_optionale_LSTs As List(Of String), ByRef Infos_Ausgeben As Boolean)

        Try
            Neuauswertung_wurde_abgebrochen = False


            _Bearbeiten_Modus = True
            _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten

            _mittlere_Orientierung_verworfen = False
            _Bearbeiten_Automatikmodus = Automatik
            _Bearbeiten_Automatik_mit_Info = Infos_Ausgeben
            ' Info output applies to automatic mode alone; a manual edit starts with it switched
            ' off whatever the caller passed.
            If Not Automatik Then _Bearbeiten_Automatik_mit_Info = False

            Me.DetailView1.BackgroundImage = Globale_Objekte.Image_Korrekturmodus


            ' The wait cursor state is recorded before Leeren and set again afterwards if it was
            ' active, so a caller's wait cursor survives the form reset.
            Dim Waitcursor As Boolean
            If Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
                Waitcursor = True
            Else
                Waitcursor = False
            End If
            Combobox_optionale_Punktcodes_ergänzen(Me.cmbPunktcode, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, 1)

            Leeren(True, 0)
            If Waitcursor Then
                Cursor_Waitcursor()
            End If

            ' Points from a previously loaded calculation are discarded and the list's spare
            ' capacity is released before the steps are read in.
            _Polarpunkte.Clear()
            _Polarpunkte.TrimExcess()

            Me.Anzahl_Punkte_berechnet = 0

            ' The previous mean orientation is reset so it cannot carry over into this
            ' calculation.
            _letzte_mittlere_Orientierung = 0

            ' The abort flag is also cleared on the mivimextion form, when one exists, so an
            ' earlier abort there does not affect this run.
            If myfrmMivimextion IsNot Nothing Then
                myfrmMivimextion.Neuauswertung_wurde_abgebrochen = False
            End If

            ' The axis combobox is cleared and refilled only while _Achsabsteckung_Achsen is
            ' Nothing.
            If _Achsabsteckung_Achsen Is Nothing Then
                Me.cmbAchse.Clear()
                Funktionen.Achsabsteckung_Achsen_auflisten(Me.cmbAchse, _Achsabsteckung_Achsen)
            End If

            _Default_LST = Default_LST
            _Default_HST = Default_HST

            ' The steps are processed in the order the database returns them. That order sets the
            ' order of _Polarpunkte and therefore which point becomes current below.
            Dim Liste_Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
            'Berechnungsschritte zusammensuchen
            Dim Ausgangswerte_ist_vorhanden As Boolean = False

            For X As Integer = 0 To Liste_Berechnungsschritte.Count - 1

                If Liste_Berechnungsschritte(X).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then

                    ' Messages are switched off only while the station step fills the controls and
                    ' are switched on again right after.
                    _Neuauswertung_keine_Meldung_ausgeben = True
                    Lese_Berechnungsschritt_Ausgangswerte(Liste_Berechnungsschritte(X))
                    _Neuauswertung_keine_Meldung_ausgeben = False


                    ' Fortgesetzte_Messung is read here rather than in
                    ' Lese_Berechnungsschritt_Ausgangswerte, so only this load path sets the
                    ' checkbox.
                    Me.chkFortgesetzteMessung.Checked = Liste_Berechnungsschritte(X).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Fortgesetzte_Messung)

                    _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten
                    _Berechnung_Ausgangswerte = Liste_Berechnungsschritte(X)
                    ' Filling page 1 from the stored step counts as unchanged data, so both dirty
                    ' flags are cleared after loading.
                    _Seite1_dirty = False
                    _Seite1_dirty_und_neu_berechnen = False

                ElseIf Liste_Berechnungsschritte(X).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then

                    Dim neuer_Polarpunkt As Polarpunkt = Lese_Berechnungsschritt_Polarpunkt(Liste_Berechnungsschritte(X))

                    _Polarpunkte.Add(neuer_Polarpunkt)

                    ' Points with any of the three Anschluss codes are also collected as control
                    ' points for the free station, in addition to being in _Polarpunkte.
                    If neuer_Polarpunkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Or _
                        neuer_Polarpunkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX Or _
                        neuer_Polarpunkt.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z Then

                        _letzte_Paßpunkte_freie_Stationierung.Add(neuer_Polarpunkt)

                    End If

                End If

            Next

            ' The last loaded point becomes current; with 3 stored points Position_aktuell is 2. A
            ' calculation without target steps gets one empty point with the default LST/HST at
            ' position 0, so the form always has a point to show.
            If _Polarpunkte.Count > 0 Then
                Position_aktuell = _Polarpunkte.Count - 1
            Else
                _Polarpunkte.Add(New Polarpunkt(_Default_LST, _Default_HST, 0))
                Position_aktuell = 0
            End If

            Aktuellen_Polarpunkt_anzeigen(False, True)

            ' While _Nicht_Speichern is True the Nicht_Speichern property returns True, so the
            ' orientation pass below runs without saving; it is set back to False right after.
            _Nicht_Speichern = True

            'Vor der eigentlichen Berechnung muss einmalig die mittlere Orientierung berechnet werden
            If Not Automatik Then

                ' For the duration of the pass the form behaves as in automatic mode with info
                ' output off. Afterwards the values from the start of the method are restored. The
                ' If expression yields False here, because this block runs only when Automatik is
                ' False.
                _Bearbeiten_Automatikmodus = True
                _mittlere_Orientierung_verworfen = False
                _Bearbeiten_Automatik_mit_Info = False

                ' A free station takes the full Berechnen pass with the mivimextion display
                ' suppressed. Otherwise only the mean orientation is computed.
                If Me.chkFreieStationierung.Checked Then
                    _Bearbeiten_Automatikmodus_ohne_Trafoanzeige = True
                    Berechnen(False)
                    _Bearbeiten_Automatikmodus_ohne_Trafoanzeige = False


                Else
                    Berechne_mittlere_Orientierung()

                End If

                _Bearbeiten_Automatikmodus = Automatik
                _mittlere_Orientierung_verworfen = False
                _Bearbeiten_Automatik_mit_Info = If(Automatik, Infos_Ausgeben, False)

            End If
            ' From here on the manual path ends and the form stays in edit mode, since the reset
            ' under Ende lies inside the automatic branch.
            _Nicht_Speichern = False

            If Automatik Then


                If Not Me.chkFreieStationierung.Checked Then

                    Dim Standpunkt_PNR As String = String.Empty
                    ' The station number comes from the first Ausgangswerte step; without one it
                    ' stays an empty string.
                    For X = 0 To Liste_Berechnungsschritte.Count - 1
                        If Liste_Berechnungsschritte(X).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
                            Standpunkt_PNR = Liste_Berechnungsschritte(X).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            Exit For
                        End If
                    Next

                    'Standpunkt immer suchen
                    Dim index_Standpunkt As Integer = -1
                    Dim Standpunkt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Standpunkt_PNR, index_Standpunkt)

                    If Standpunkt IsNot Nothing Then

                        Dim Standpunkt_Lage_ALT As Lage = Nothing
                        Dim Standpunkt_Lage_NEU As Lage = Nothing

                        ' txtPNR_1.Tag holds the station's ALT flag. The two calls are swapped
                        ' according to it, so Standpunkt_Lage_ALT receives the position of the
                        ' configured kind and Standpunkt_Lage_NEU receives the other kind. For
                        ' example, with Tag False, Standpunkt_Lage_ALT holds the NEU position.
                        If Me.txtPNR_1.Tag Then
                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Standpunkt, Standpunkt_Lage_ALT, Nothing, "", "", True, True, False)
                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Standpunkt, Standpunkt_Lage_NEU, Nothing, "", "", True, True, False)
                        Else
                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Standpunkt, Standpunkt_Lage_NEU, Nothing, "", "", True, True, False)
                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Standpunkt, Standpunkt_Lage_ALT, Nothing, "", "", True, True, False)
                        End If

                        ' Neither kind of position exists: option 0 skips this calculation and
                        ' option 1 aborts the whole re-evaluation; both end at Ende.
                        If Standpunkt_Lage_ALT Is Nothing AndAlso Standpunkt_Lage_NEU Is Nothing Then


                            If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Standpunkt " & Standpunkt_PNR & " ist nicht als " & If(Me.txtPNR_1.Tag, "ALT-Punkt", "NEU-Punkt") & " vorhanden!", 0, New String() {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1) = 1 Then

                                Me.Neuauswertung_wurde_abgebrochen = True

                            End If
                            GoTo Ende

                        ElseIf Standpunkt_Lage_ALT Is Nothing Then


                            ' Only the configured kind is missing while the other kind exists, so
                            ' switching to the other kind is offered as option 0.
                            Select Case Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Standpunkt " & Standpunkt_PNR & " ist nicht als " & If(Me.txtPNR_1.Tag, "ALT-Punkt", "NEU-Punkt") & " vorhanden!", 1,
                                                                                         New String() {If(Me.txtPNR_1.Tag, "zukünftig NEU-Punkt verwenden", "zukünftig ALT-Punkt verwenden"),
                                                                                            "Berechnung überspringen", "Neuauswertung abbrechen"}, 2)

                                Case 0

                                    ' The switch is stored in the first Ausgangswerte step and
                                    ' saved, and Tag is flipped so the following checks and the
                                    ' computation use the other kind. Execution then continues
                                    ' with the checks instead of jumping to Ende.
                                    For X = 0 To Liste_Berechnungsschritte.Count - 1
                                        If Liste_Berechnungsschritte(X).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
                                            Liste_Berechnungsschritte(X).setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, Not Me.txtPNR_1.Tag)
                                            Liste_Berechnungsschritte(X).Speichern(Nothing)
                                            Me.txtPNR_1.Tag = Not Me.txtPNR_1.Tag
                                            Exit For

                                        End If

                                    Next

                                Case 1
                                    GoTo Ende

                                Case Else
                                    Me.Neuauswertung_wurde_abgebrochen = True
                                    GoTo Ende

                            End Select


                        End If

                    Else

                        If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Standpunkt " & Standpunkt_PNR & " ist nicht vorhanden!", 0, New String() {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1) = 1 Then
                            Me.Neuauswertung_wurde_abgebrochen = True

                        End If
                        GoTo Ende

                    End If

                End If

                If Me.chkFreieStationierung.Checked Then


                    ' A free station needs a station number; an empty value and "0" both count as
                    ' none.
                    If Me.txtPNR_1.Value = String.Empty OrElse Me.txtPNR_1.Value = "0" Then

                        If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Keine Standpunktnummer angegeben!", 0, New String() {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1) = 1 Then
                            Me.Neuauswertung_wurde_abgebrochen = True

                        End If
                        GoTo Ende

                    End If

                End If

                ' Tie points are checked unless als_örtlichen_Standpunkt_berechnen_Prüfung returns
                ' True.
                If Not als_örtlichen_Standpunkt_berechnen_Prüfung() Then

                    For X As Integer = 0 To _Polarpunkte.Count - 1

                        If _Polarpunkte(X).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Or
                             _Polarpunkte(X).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX Or
                            _Polarpunkte(X).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z Then

                            ' Only tie points that have a number other than "" or "0" and measured
                            ' S/R/Z data are looked up.
                            If Not _Polarpunkte(X).PNR = "" AndAlso
                                    Not _Polarpunkte(X).PNR = "0" AndAlso
                                    _Polarpunkte(X).Messdaten_SRZ_vorhanden Then

                                'Wenn es ein Anschluss Z ist, muss geprüft werden, ob keine HP über Bemerkung definiert wird!
                                If Not _Polarpunkte(X).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z OrElse Funktionen.HP_aus_Bemerkung(_Polarpunkte(X).Bemerkung) = Double.MinValue Then

                                    ' An Anschluss_Z point whose Bemerkung yields a height
                                    ' (HP_aus_Bemerkung not Double.MinValue) is not looked up; its
                                    ' height is taken from the remark.
                                    Dim index_Anschluss_Z As Integer = -1
                                    Dim Anschuss_Z As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(_Polarpunkte(X).PNR, index_Anschluss_Z)

                                    ' A missing tie point can be passed over (option 0, the loop
                                    ' goes on to the next point) or can abort the re-evaluation
                                    ' (option 1).
                                    If Anschuss_Z Is Nothing Then

                                        'Anschlusspunkt ist nicht vorhanden
                                        If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Anschlusspunkt " & _Polarpunkte(X).PNR & " ist nicht vorhanden!", 0, New String() {"Fortsetzen", "Neuauswertung abbrechen"}, 1) = 1 Then
                                            Me.Neuauswertung_wurde_abgebrochen = True
                                            GoTo Ende

                                        End If

                                    Else

                                        'Anschlusspunkt ist vorhanden, passende Lage vorhanden?

                                        Dim Anschuss_Z_Lage As Lage = Nothing
                                        ' Ziel_ALT_Koordinaten selects which kind of position the
                                        ' tie point must have.
                                        If Not _Polarpunkte(X).Ziel_ALT_Koordinaten Then
                                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Anschuss_Z, Anschuss_Z_Lage, Nothing, "", "", True, True, False)
                                        Else
                                            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Anschuss_Z, Anschuss_Z_Lage, Nothing, "", "", True, True, False)
                                        End If

                                        ' When the wanted kind is missing, the other kind is
                                        ' tried. A switch is offered only if that other kind
                                        ' exists.
                                        If Anschuss_Z_Lage Is Nothing Then

                                            'Prüfen, ob es andere Lage gibt und Umstellung auf die andere Lage vorschlagen
                                            If _Polarpunkte(X).Ziel_ALT_Koordinaten Then
                                                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Anschuss_Z, Anschuss_Z_Lage, Nothing, "", "", True, True, False)
                                            Else
                                                Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Anschuss_Z, Anschuss_Z_Lage, Nothing, "", "", True, True, False)
                                            End If

                                            If Anschuss_Z_Lage IsNot Nothing Then


                                                Select Case Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Anschlusspunkt " & _Polarpunkte(X).PNR & " hat keine passende " & If(_Polarpunkte(X).Ziel_ALT_Koordinaten, "ALT-", "NEU-") & "Lage!", 1, New String() {If(_Polarpunkte(X).Ziel_ALT_Koordinaten, "zukünftig Neupunkt verwenden", "zukünftig Altpunkt verwenden"), "Fortsetzen", "Neuauswertung abbrechen"}, 2)

                                                    Case 0
                                                        ' The point's own step is reloaded by the ID stored
                                                        ' when it was read, then it gets the inverted ALT
                                                        ' flag and is saved. The in-memory flag is flipped
                                                        ' as well, so Punkte_neu_berechnen uses the other
                                                        ' kind.
                                                        Dim Berechnungsschritt As Berechnungsschritt = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_einzeln(_Polarpunkte(X).BerechnungsschrittID)
                                                        Berechnungsschritt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt, Not _Polarpunkte(X).Ziel_ALT_Koordinaten)
                                                        Berechnungsschritt.Speichern(Nothing)

                                                        _Polarpunkte(X).Ziel_ALT_Koordinaten = Not _Polarpunkte(X).Ziel_ALT_Koordinaten

                                                    ' Keeps the point unchanged and goes on with the
                                                    ' next one.
                                                    Case 1

                                                    Case 2
                                                        Me.Neuauswertung_wurde_abgebrochen = True
                                                        GoTo Ende

                                                End Select

                                            Else

                                                If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Anschlusspunkt " & _Polarpunkte(X).PNR & " hat keine passende " & If(_Polarpunkte(X).Ziel_ALT_Koordinaten, "ALT-", "NEU-") & "Lage!", 0, New String() {"Fortsetzen", "Neuauswertung abbrechen"}, 1) = 1 Then
                                                    Me.Neuauswertung_wurde_abgebrochen = True
                                                    GoTo Ende

                                                End If


                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    Next

                End If

                ' Re-evaluation proceeds on the second page with focus on cmdHinzu before all
                ' points are recomputed.
                Me.DetailView1.CurrentPageIndex = 1

                Me.cmdHinzu.Focus()

                ' In free-station mode the computed-point counter is raised by one before the
                ' points are recomputed.
                If Me.chkFreieStationierung.Checked Then Me.Anzahl_Punkte_berechnet += 1
                Punkte_neu_berechnen(False)

' Ende is reached after a completed recompute and by every skip or abort jump. The code below
' leaves edit mode, clears the correction background and hands the info flag back to the caller.
Ende:

                _Berechnung_zum_Bearbeiten = Nothing
                _Berechnung_Ausgangswerte = Nothing
                _Bearbeiten_Modus = False
                _Bearbeiten_Automatikmodus = False
                _mittlere_Orientierung_verworfen = False

                Me.DetailView1.BackgroundImage = Nothing

                ' Passes the info setting, as it stands after all computations, back through the
                ' ByRef parameter and then clears it on the form.
                Infos_Ausgeben = _Bearbeiten_Automatik_mit_Info
                _Bearbeiten_Automatik_mit_Info = False

            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Initialisieren der Berechnung!")
        End Try

    End Sub

    ''' <summary>
    ''' Saving is blocked while _Nicht_Speichern is set, or while a calculation is edited manually
    ''' (edit mode without automatic mode). An automatic re-evaluation may therefore save unless the
    ''' flag is set.
    ''' </summary>
    Private ReadOnly Property Nicht_Speichern As Boolean
        Get
            If _Nicht_Speichern Then Return True
            Return _Bearbeiten_Modus And Not _Bearbeiten_Automatikmodus
        End Get
    End Property

    ''' <summary>
    ''' This loads the station settings from the Ausgangswerte step into the form controls and the
    ''' mivimextion fields.
    ''' </summary>
    Private Sub Lese_Berechnungsschritt_Ausgangswerte(ByRef Schritt As Berechnungsschritt)
        Try

            ' The stored Topographie flag maps to combobox index 1 when True and 0 when False.
            Me.cmbTopografieModus.SelectedIndex = If(Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Topographie), 1, 0)
            Me.chkFreieStationierung.Checked = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.freie_Stationierung_Flag)

            Me.txtPNR_1.Value = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

            ' The ALT/NEU check runs before PNR1_istAltpunkt is read, so Tag receives the flag as
            ' that check leaves it. Later code tests Tag as a Boolean.
            Funktionen.Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR1, Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
            Me.txtPNR_1.Tag = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)

            ' The LostFocus handler is called directly so the station number gets the same
            ' follow-up handling as when the user leaves the field.
            Me.txtPNR_1_LostFocus(Me.txtPNR_1, New ItemEventArgs)

            Me.txtBeobachter.Value = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Beobachter)
            Me.txtBemerkungStandpunkt.Value = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)
            Me.chkMitHöhenberechnung.Checked = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.mit_Höhenberechnung_Flag)
            Me.txtInstrumentenhöhe.Value = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Instrumentenhöhe)
            Me.txtStandpunkthöhe.Value = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Standpunkthöhe)

            ' These stored mivimextion settings are put back into the form fields, where a later
            ' free-station computation finds them.
            _Trafo_Maßstab = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Maßstab)
            _Trafo_Restklaffen_verteilen = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen)
            ' The mivimextion point lists are stored as comma-separated strings.
            _Trafo_PNR_Liste_Ursprung = NorbeTia.Basis.Funktionen.String_zu_Generic_List(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste), ",")
            _Trafo_PNR_Liste_Ziel = NorbeTia.Basis.Funktionen.String_zu_Generic_List(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste), ",")
            _Trafo_PNR_Liste_Aktiv = NorbeTia.Basis.Funktionen.String_zu_Generic_List(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste), ",")

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Lesen der Ausgangswerte der Berechnung!")
        End Try

    End Sub

    Private Function Lese_Berechnungsschritt_Polarpunkt(ByRef Schritt As Berechnungsschritt) As Polarpunkt
        ' The point starts with the default LST/HST. If reading throws, the error dialog is shown
        ' and the point is still returned with the values read up to that moment and defaults for
        ' the rest.
        Dim Polarpunkt As New Polarpunkt(_Default_LST, _Default_HST, 0)
        Try

            Polarpunkt.PNR = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
            ' The point code is stored as text and converted with CInt; the resulting index
            ' decides below whether coordinates are read.
            Polarpunkt.Punktcode_SelectedIndex = CInt(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))

            Polarpunkt.ABM = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
            Polarpunkt.DES = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
            Polarpunkt.GST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
            Polarpunkt.KST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
            Polarpunkt.LST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus)
            Polarpunkt.HST = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.HST_Höhenstatus)
            Polarpunkt.Bemerkung = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung)
            Polarpunkt.Bemerkung_zur_Absteckung = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_zur_Absteckung)
            Polarpunkt.Reflektorhöhe = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Reflektorhöhe)
            Polarpunkt.Messdaten.S = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Strecke)
            Polarpunkt.Messdaten.R = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Richtung)
            Polarpunkt.Messdaten.Z = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Zenit)
            Polarpunkt.Messdaten.S2 = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Strecke2)
            Polarpunkt.Messdaten.R2 = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Richtung2)
            Polarpunkt.Messdaten.Z2 = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Zenit2)
            Polarpunkt.OA = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
            Polarpunkt.OA_SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Polarpunkt.OA)
            Polarpunkt.SY = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
            Polarpunkt.Messung_Prismenkonstante = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Prismenkonstante)
            Polarpunkt.Messung_PPM = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.PPM)
            Polarpunkt.Messung_Datum = Schritt.hole_Wert_Date(Berechnungsschritt.mögliche_Eigenschaften.Datum)
            Polarpunkt.Messung_Prismenname = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Prismenbezeichnung)

            'Anschlusspunkt / Hilfspunkt
            Select Case Polarpunkt.Punktcode_SelectedIndex
                ' Stored coordinates are read only for the three Anschluss codes; other points
                ' keep the coordinates the constructor gives them.
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX

                    Polarpunkt.X_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate)
                    Polarpunkt.Y_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate)
                    Polarpunkt.Z_Koordinate = Schritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate)

            End Select

            ' As with the station, the ALT/NEU check runs on the step before its ALT flag is
            ' copied into Ziel_ALT_Koordinaten.
            Funktionen.Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(Schritt, Berechnungsschritt.mögliche_Eigenschaften.PNR1, Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
            Polarpunkt.Ziel_ALT_Koordinaten = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)

            Dim Wert_Linie As String = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linie)
            Dim Wert_Seitlich As String = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Seitlich)
            ' An empty eccentricity value leaves the constructor's value in place, because CDbl
            ' would throw on an empty string.
            If Not Wert_Linie = "" Then Polarpunkt.Messdaten.Exz_Lin = CDbl(Wert_Linie)
            If Not Wert_Seitlich = "" Then Polarpunkt.Messdaten.Exz_Seit = CDbl(Wert_Seitlich)


            ' Line captures are stored in the step as an XML string and rebuilt here.
            Polarpunkt.Linienerfassungen = Linienerfassung.FromXMLString(Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen))

            Polarpunkt.Foto_Dateinamen = Funktionen.Foto_Dateinamen_aus_Berechnungsschritt_ermitteln(Schritt)

            ' The step ID is kept on the point so a later ALT/NEU switch can reload and save
            ' exactly this step.
            Polarpunkt.BerechnungsschrittID = Schritt.ID

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Lesen der Werte eines Polarpunktes der Berechnung!")
        End Try
        Return Polarpunkt
    End Function

End Class
