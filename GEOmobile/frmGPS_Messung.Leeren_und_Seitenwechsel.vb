' Resets, navigates and switches pages on a GNSS measurement form. _GPS_Punkte holds the measured
' points, and Position_aktuell is the index of the point on screen. The add and navigation
' handlers first write the on-screen values back into that list entry, then move the index and
' show the new entry. Leeren and the delete handler each put a single fresh point back into an
' emptied list. PageChanging checks what happens on leaving the settings, measurement and stakeout
' tabs, while PageChanged sets which buttons are visible and prepares the tab being entered. A
' timer polls NMEA data and keeps GPS_Position_aktuell up to date.
Imports MideVo_Controls.GeoForm
Imports GEO_mobile.GeoPunkt
Imports GEO_mobile.Genauigkeitsermittlung
Imports GEO_mobile.Formeln
Imports GEO_mobile.Mivimextion_Canvas
Imports GEO_mobile.Basis
Imports GEO_mobile.Sharp
Imports GEO_mobile.Cad
Imports Renvaren.Controls.DetailView
Imports NorbeTia_DA_Server.MIDEVO
Imports Softlock
Imports MideVo_Controls
Imports GEO_mobile.GeoPunkt_3D
Imports SharpDX
Imports NorbeTia.Formeln
Imports GEO_mobile.GNSS
Imports GEO_mobile.Tachymeter
Imports NorbeTia.Tachymeter
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Disto
Imports NorbeTia.Basis
Imports NorbeTia.Formeln.Koordinatenformeln
Imports NorbeTia.Formeln.Winkelumrechnung

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Always resets the axis-stakeout state. When nur_Achsabsteckung is False it also resets the
    ''' measurement and stakeout inputs and the antenna heights, and starts the point list again
    ''' with one empty point at index 0.
    ''' </summary>
    Private Sub Leeren(Optional nur_Achsabsteckung As Boolean = False)
        Neuauswertung_wurde_abgebrochen = False

        HeaderSG_Länge2.Label = "-"
        HeaderSG_Länge_Hochformat.Text = "-"

        txtSG_Punkt_A.Value = Nothing
        txtSG_Punkt_E.Value = Nothing

        txtSG_Punkt_A.Tag = False
        txtSG_Punkt_E.Tag = False
        txtSG_Punkt_N.Tag = False

        ' Clears both axis endpoints (index 0 and 1) together with their position and height
        ' parts, then blanks the three delta headers and hides their icons.
        _Achsabsteckung_Punkt(0) = Nothing
        _Achsabsteckung_Punkt_Lagen(0) = Nothing
        _Achsabsteckung_Punkt_Höhen(0) = Nothing
        _Achsabsteckung_Punkt(1) = Nothing
        _Achsabsteckung_Punkt_Lagen(1) = Nothing
        _Achsabsteckung_Punkt_Höhen(1) = Nothing
        HeaderAchsabsteckungDL.Text = ""
        HeaderAchsabsteckungDLPic.Visible = False
        HeaderAchsabsteckungDQ.Text = ""
        HeaderAchsabsteckungDQPic.Visible = False
        HeaderAchsabsteckungDZ.Text = ""
        HeaderAchsabsteckungDZPic.Visible = False

        cmdPNR_N.TextForeColor = System.Drawing.Color.Black

        _Achsabsteckung_Achse_Maß_A = 0
        _Achsabsteckung_Achse_Maß_E = 0

        If nur_Achsabsteckung = False Then
            Messung_läuft = False

            _Schrägmessung_durchgeführt = False
            _Schrägmessung_Absteckung_durchgeführt = False
            _Schrägmessung_Achsabsteckung_durchgeführt = False

            cmbPunktcode.SelectedIndex = 0

            txtPNR_N.Value = ""

            txtPNR_Absteckung.Value = ""
            txtPNR_Absteckung.Tag = False
            txtBemerkungZielpunkt.Value = ""

            txtSY.Value = Nothing

            txtABM.Value = Nothing
            txtDES.Value = Nothing
            txtGST.Value = Nothing
            txtKST.Value = Nothing
            txtSH.Value = Nothing

            cmbOA.SelectedIndex = 0

            cmdPNR_N.TextForeColor = System.Drawing.Color.Black

            ' The antenna height is chosen in this order: the fixed GNSS height if it is not NaN,
            ' else Default_Antennenhöhe if it is not NaN, else the last height stored in the
            ' registry, which falls back to "0". Example: a NaN fixed height and a default of 1.8
            ' give 1.8.
            Dim antennenhöhe As Double
            If Double.IsNaN(GNSS_fixe_Antennenhöhe) = True Then
                If Double.IsNaN(Default_Antennenhöhe) = False Then
                    antennenhöhe = Default_Antennenhöhe
                Else
                    antennenhöhe = CDbl(RegRead_MIDEVO("GNSS_Einstellungen_Default", "letzte_Antennenhöhe", "0"))
                End If
            Else
                antennenhöhe = GNSS_fixe_Antennenhöhe
            End If

            ' Outside edit mode all three height fields get the same value. In edit mode only the
            ' measurement field is set, to 0, and the stakeout fields keep their values.
            If _Bearbeiten_Modus = False Then
                txtAntennenhöhe.Value = antennenhöhe
                txtAbsteckung_Antennenhöhe.Value = antennenhöhe
                txtAchsabsteckung_Antennenhöhe.Value = antennenhöhe
            Else
                txtAntennenhöhe.Value = 0
            End If

            ' The INI default is applied only when it is numeric; otherwise txtGST keeps the
            ' Nothing set above.
            Dim GST_Default = INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Default_GST)
            If IsNumeric(GST_Default) Then
                txtGST.Value = GST_Default
            End If

            DetailView1.CurrentPageIndex = 0

            ' The new single point takes its height from txtAntennenhöhe as written just above, so
            ' in edit mode it starts at 0.
            _GPS_Punkte.Clear()
            _GPS_Punkte.TrimExcess()
            _GPS_Punkte.Add(New GPS_Punkt(txtAntennenhöhe.Value))
            Position_aktuell = 0

            Me.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when topography mode 1 is active and the buttons show Linienende and
    ''' Bogenanfang at the same time. It compares the button texts with the strings from the
    ''' to_String converters. The add and navigation handlers call it before writing anything back.
    ''' </summary>
    Private Function Linienerfassung_prüfen() As Boolean

        If cmbTopografieModus.SelectedIndex = 1 AndAlso
            cmdAGLinienfunktion.Text = Linienerfassung.Linienfunktion_to_String(Linienerfassung.eLinienfunktion.Linienende) AndAlso
            cmdAGBogenfunktion.Text = Linienerfassung.Bogenfunktion_to_String(Linienerfassung.eBogenfunktion.Bogenanfang) Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte Linienfunktion prüfen:" & Environment.NewLine & Environment.NewLine &
                                "Eine Kombination aus Linienende '" & cmdAGLinienfunktion.Text &
                                "' und Bogenanfang '" & cmdAGBogenfunktion.Text & "' ist nicht möglich.",
                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            cmdAGLinienfunktion.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs a chain of checks, and any failure exits without changing the list: a running
    ''' measurement, the demo limit, the point number, line functions, missing coordinates and a
    ''' negative height.
    ''' </summary>
    Private Sub cmdHinzu_Click(sender As Object, e As EventArgs) Handles cmdHinzu.Click

        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If

        ' The count includes the current, possibly unmeasured, last entry. With a limit of 10 and
        ' 10 entries, adding is refused.
        If Demomodus AndAlso
           _GPS_Punkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' Called before the point-number check, which then reads txtPNR_N.Value.
        Aktualisiere_Detailview_Werte(True)

        ' The point number must be non-empty and not "0" after trimming, so " 0 " is also
        ' rejected.
        If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value.ToString.Trim = "0" OrElse
            txtPNR_N.Value.ToString.Trim = "" Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
            txtPNR_N.SetFocus()
            Exit Sub
        End If

        If Linienerfassung_prüfen() = True Then

            ' Applies only while the last entry is on screen. An X or Y of exactly 0 counts as
            ' "not measured yet"; earlier entries are not checked here.
            If Position_aktuell = _GPS_Punkte.Count - 1 AndAlso
               (_GPS_Punkte(Position_aktuell).X_Koordinate_GPS = 0 OrElse _GPS_Punkte(Position_aktuell).Y_Koordinate_GPS = 0) Then
                Beep()
                Messagebox_mit_Standardbuttons_anzeigen("Der aktuelle Punkt hat noch keine Messwerte!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                txtPNR_N.SetFocus()
                Exit Sub
            End If

            ' A negative height only asks for confirmation, and Cancel is the default button.
            If Position_aktuell = _GPS_Punkte.Count - 1 AndAlso
                _GPS_Punkte(Position_aktuell).Z_Koordinate_GPS < 0 Then
                Beep()
                If Messagebox_mit_Standardbuttons_anzeigen("Höhe < 0m!" & Environment.NewLine & Environment.NewLine &
                                    "Möchten Sie trotzdem fortfahren?",
                                    MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Cancel Then
                    txtPNR_N.SetFocus()
                    Exit Sub
                End If
            End If

            ' Plays the sound only when a new point, the last entry, is saved outside edit mode.
            If _Bearbeiten_Modus = False AndAlso Position_aktuell = _GPS_Punkte.Count - 1 Then
                Sound_abspielen(Midevo_Sound.Messung_gespeichert)
            End If

            ' Writes the shown values into the entry at Position_aktuell before any branch below
            ' moves the index.
            Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)

            ' If the user declines in edit mode, nothing is appended and the view jumps to the
            ' last entry.
            If _Bearbeiten_Modus = True Then
                If Messagebox_mit_Standardbuttons_anzeigen("Neuen Punkt anhängen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Ok Then
                    Position_aktuell = _GPS_Punkte.Count - 1
                    Aktuellen_GPS_Punkt_anzeigen(False)
                    cmdHinzu.Focus()
                    Exit Sub
                End If
            End If

            ' Checks the last entry, not the shown one. If it has no coordinates yet, it is reused
            ' instead of appending another point. Example: editing point 2 of 5 while point 5 has
            ' X = 0 moves the view to point 5.
            If _GPS_Punkte(_GPS_Punkte.Count - 1).X_Koordinate_GPS = 0 OrElse _GPS_Punkte(_GPS_Punkte.Count - 1).Y_Koordinate_GPS = 0 Then
                Position_aktuell = _GPS_Punkte.Count - 1
                Aktuellen_GPS_Punkt_anzeigen(False)
                txtPNR_N.SetFocus()
                Exit Sub
            End If

            ' Reached only when the last entry has coordinates.
            Neupunkt_hinzu(-1, False, False, True)

        End If

    End Sub

    ''' <summary>
    ''' Steps one entry back after writing back the shown values. At index 0 nothing happens, not
    ''' even the write-back.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(sender As Object, e As EventArgs) Handles cmdLinksNeu.Click
        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If

        If Linienerfassung_prüfen() = True Then

            If Position_aktuell > 0 Then
                Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)
                Position_aktuell -= 1
                Aktuellen_GPS_Punkt_anzeigen(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps one entry forward. On the last entry it does nothing; new points come only through
    ''' cmdHinzu.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(sender As Object, e As EventArgs) Handles cmdRechtsNeu.Click
        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If
        If Linienerfassung_prüfen() = True Then
            If Position_aktuell < _GPS_Punkte.Count - 1 Then
                Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)
                Position_aktuell += 1
                Aktuellen_GPS_Punkt_anzeigen(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the shown entry after confirmation and shows its predecessor, clamped at index 0.
    ''' Example: deleting index 0 of 3 gives -1, which becomes 0 and shows the former second entry.
    ''' </summary>
    Private Sub cmdLöschen_Click(sender As Object, e As EventArgs) Handles cmdLöschen.Click

        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If

        ' No write-back is done first, because the entry is being discarded.
        If Berechnung_Punkt_löschen_Abfrage(_GPS_Punkte(Position_aktuell).PNR, _GPS_Punkte(Position_aktuell).BerechnungsschrittID) = True Then
            _GPS_Punkte.RemoveAt(Position_aktuell)
            Position_aktuell -= 1
            If Position_aktuell < 0 Then Position_aktuell = 0
            ' An emptied list gets a fresh point with antenna height 0, not the field value that
            ' Leeren uses.
            If _GPS_Punkte.Count = 0 Then
                _GPS_Punkte.Add(New GPS_Punkt(0))
                Position_aktuell = 0
                txtPNR_N.SetFocus()
            End If
            Aktuellen_GPS_Punkt_anzeigen(False)
        End If

    End Sub

    ''' <summary>
    ''' The pages are 0 for settings and the mivimextion set, 1 for measurement, 2 for stakeout,
    ''' 3 for axis stakeout, 4 for the sky plot and 5 for the antenna test.
    ''' </summary>
    Private Sub DetailView1_PageChanging(sender As Object, e As PageChangeEventArgs) Handles DetailView1.PageChanging

        ' Set on every page-change request, including requests cancelled below.
        DetailView1.automatisch_erstes_Item_nach_Reiterwechsel_fokussieren = True

        'Bei Bearbeitungsmodus den Reiterwechsel deaktivieren
        If _Bearbeiten_Modus = True AndAlso e.OldPageIndex = 1 Then
            e.Cancel = True
            Exit Sub
        End If

        ' Only OldPageIndex matters here; the page change itself is not cancelled, even when the
        ' set changes.
        If e.OldPageIndex = 0 Then
            ' Leaving page 0 applies the selected mivimextion set. This can close the form
            ' while the page change is still in progress.
            Mivimextionssatz_prüfen_und_ggf_laden()
        End If

        If e.OldPageIndex = 3 Then 'SG - Achsabsteckung

            ' While the flag is set, a nested PageChanging call returns at once, before any
            ' prompt. That early exit leaves the flag unchanged.
            If _Achsabsteckung_Reiter_Verlassen_Prüfung_läuft = True Then Exit Sub

            _Achsabsteckung_Reiter_Verlassen_Prüfung_läuft = True

            ' Prompts only when a point number was measured on this tab and GGA samples are
            ' cached. Choice 0 puts the remembered number back into the field and transfers the
            ' values. Choice 1 only resets the oblique flag. Choice 2 cancels the change. Any
            ' other result matches no case, and the change goes ahead.
            If _zuletzt_gemessene_PNR_Achsabsteckung <> "" AndAlso _Messung_GGA.Count > 0 Then
                Dim Entscheidung As Integer =
                    Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR_Achsabsteckung & " vorhanden!", 2, {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
                Select Case Entscheidung
                    Case 0 'Meßwerte speichern
                        txtSG_Punkt_N.Value = _zuletzt_gemessene_PNR_Achsabsteckung
                        Aktuelle_Achsabsteckung_zu_Zielpunkten_übertragen(True)
                    Case 1 'Meßwerte verwerfen
                        _Schrägmessung_Achsabsteckung_durchgeführt = False
                    Case 2 'Abbrechen
                        e.Cancel = True
                        cmdSG_Übernehmen.Focus()
                End Select
            End If
            _Achsabsteckung_Reiter_Verlassen_Prüfung_läuft = False

        ElseIf e.OldPageIndex = 2 Then 'Absteckung

            ' Same guard and three-way prompt as the axis-stakeout branch, applied to the stakeout
            ' tab's own flag, point number and transfer call.
            If _Absteckung_Reiter_Verlassen_Prüfung_läuft = True Then Exit Sub

            _Absteckung_Reiter_Verlassen_Prüfung_läuft = True

            If _zuletzt_gemessene_PNR_Absteckung <> "" AndAlso _Messung_GGA.Count > 0 Then
                Dim Entscheidung As Integer =
                    Messagebox_mit_Auswahlliste_anzeigen("Meßwerte zu PNR " & _zuletzt_gemessene_PNR_Absteckung & " vorhanden!", 2, {"Meßwerte speichern", "Meßwerte verwerfen", "Abbrechen"}, -1)
                Select Case Entscheidung
                    Case 0 'Meßwerte speichern
                        txtPNR_Absteckung.Value = _zuletzt_gemessene_PNR_Absteckung
                        Aktuelle_Absteckung_zu_Zielpunkten_übertragen(True)
                    Case 1 'Meßwerte verwerfen
                        _Schrägmessung_Absteckung_durchgeführt = False
                    Case 2 'Abbrechen
                        e.Cancel = True
                        cmdAbsteckung_Übernehmen.Focus()
                End Select
            End If
            _Absteckung_Reiter_Verlassen_Prüfung_läuft = False

        End If

        ' The code combo is enabled only when the current point has GPS coordinates or
        ' control-point codes are offered. A disabled combo is hidden, and a dummy is shown in its
        ' place.
        If e.NewPageIndex = 1 Then
            'Messwerte - Code - 1) Bei unvollständiger Berechnung Code Felder-Button sicher deaktivieren
            cmbPunktcode.Enabled = (_GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden OrElse
            Globale_Objekte.Parameter.Punktcode_Kontrollpunkt_anbieten)
            cmbPunktcode.Visible = cmbPunktcode.Enabled
            cmbPunktcode_Dummy.Visible = Not cmbPunktcode.Visible
        End If

    End Sub

    ''' <summary>
    ''' Acts only outside edit mode, with a selection, and when Mivimextionssatz_für_GPS is not
    ''' Nothing, because both branches sit inside that check. Index 0 clears the stored set name and
    ''' object. Any other entry is loaded only if its name differs after lower-casing and trimming,
    ''' so "Set A " matches a stored "set a".
    ''' </summary>
    Private Sub Mivimextionssatz_prüfen_und_ggf_laden()
        Dim Mivimextionssatz_geändert = False
        If cmbMivimextionssatz.SelectedIndex >= 0 AndAlso
            _Bearbeiten_Modus = False Then

            If Mivimextionssatz_für_GPS IsNot Nothing Then
                If cmbMivimextionssatz.SelectedIndex = 0 Then
                    'GNSS-Position
                    Globale_Objekte.Parameter.GPS_Mivimextionssatz = String.Empty
                    Mivimextionssatz_für_GPS = Nothing
                    Mivimextionssatz_geändert = True
                    Mivimextionssatz_Auswahl_anzeigen(False)
                ElseIf (cmbMivimextionssatz.Text.ToLower.Trim <> Globale_Objekte.Parameter.GPS_Mivimextionssatz.ToLower.Trim) Then
                    Globale_Objekte.Parameter.GPS_Mivimextionssatz = cmbMivimextionssatz.Text
                    Mivimextionssatz_für_Projekt_initialisieren(cmbMivimextionssatz.Text)
                    Mivimextionssatz_geändert = True
                End If
            End If

            ' The re-evaluation prompt appears only with more than one entry, since a single entry
            ' can be the fresh point. Answering Yes sets Springe_zu_Neuauswertung and closes the
            ' form.
            If Mivimextionssatz_geändert = True AndAlso _GPS_Punkte.Count > 1 AndAlso
             Messagebox_mit_Standardbuttons_anzeigen("Sie haben einen anderen Mivimextionssatz ausgewählt." & Environment.NewLine &
                                 Environment.NewLine &
                                 "Bitte werten Sie den Meßstapel neu aus, damit die Koordinaten für die vorhandenen" & Environment.NewLine &
                                 "GPS-Punkte neu berechnet werden." & Environment.NewLine &
                                 Environment.NewLine &
                                 "Jetzt zur Neuauswertung springen?",
                                 MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                '-- Sprung zu Neuauswertung ---
                Springe_zu_Neuauswertung = True
                'aus Formular zurück zum Hauptfenster springen
                Me.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets button visibility from the page that is now current. The four line buttons also need
    ''' topography mode 1, so on the measurement page in mode 0 they stay hidden.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged

        Dim Messung_pageIsActive As Boolean = DetailView1.Pages(1).IsCurrent

        cmdHinzu.Visible = Messung_pageIsActive
        cmdLinksNeu.Visible = Messung_pageIsActive
        cmdLöschen.Visible = Messung_pageIsActive
        cmdRechtsNeu.Visible = Messung_pageIsActive
        cmdMessung_StartStop.Visible = Messung_pageIsActive
        cmdAGLinienarten.Visible = Messung_pageIsActive AndAlso cmbTopografieModus.SelectedIndex = 1
        cmdAGLinienfunktion.Visible = Messung_pageIsActive AndAlso cmbTopografieModus.SelectedIndex = 1
        cmdAGBogenfunktion.Visible = Messung_pageIsActive AndAlso cmbTopografieModus.SelectedIndex = 1
        cmdAGDialog.Visible = Messung_pageIsActive AndAlso cmbTopografieModus.SelectedIndex = 1

        lbTrenner1.Visible = Messung_pageIsActive
        lbTrenner2.Visible = Messung_pageIsActive
        ' Portrait screens hide both separators on every page.
        If ist_Hochformat_Bildschirm() Then
            lbTrenner1.Visible = False
            lbTrenner2.Visible = False
        End If

        XYZ_Koordinatenbutton_aktualisieren()

        Dim Achsabsteckung_pageIsActive As Boolean = DetailView1.Pages(3).IsCurrent

        cmdMessung_StartStop_SG.Visible = Achsabsteckung_pageIsActive
        cmdSG_Übernehmen.Visible = Achsabsteckung_pageIsActive
        cmdSG_Abbrechen.Visible = Achsabsteckung_pageIsActive
        cmdAchse_Hinzu.Visible = Achsabsteckung_pageIsActive
        cmdAchse_Löschen.Visible = Achsabsteckung_pageIsActive
        cmdAchse_Maße.Visible = Achsabsteckung_pageIsActive

        ' Cleared on every page change, so the PageChanging prompt covers only points measured
        ' since this tab was entered.
        _zuletzt_gemessene_PNR_Achsabsteckung = ""

        ' If the last entry already has coordinates, the next point will be appended, so the label
        ' uses count + 1; otherwise the last entry is reused. Example: 4 entries with a measured
        ' last entry give 5.
        If Achsabsteckung_pageIsActive Then
            If _GPS_Punkte(_GPS_Punkte.Count - 1).GPS_Koordinaten_vorhanden = True Then
                HeaderAchsabsteckungPosition.Label = Neupunktposition_Buttontext(_GPS_Punkte.Count + 1, _GPS_Punkte.Count + 1)
            Else
                HeaderAchsabsteckungPosition.Label = Neupunktposition_Buttontext(_GPS_Punkte.Count, _GPS_Punkte.Count)
            End If
            ' Passing True only empties the sample cache and does not trigger the start/stop
            ' handler.
            Messung_Verwerfen(True)
            Achsabsteckung_Felder_vorbelegen()
            txtSG_Punkt_A.SetFocus()
        End If

        Dim Absteckung_pageIsActive As Boolean = DetailView1.Pages(2).IsCurrent

        cmdMessung_StartStop_Absteckung.Visible = Absteckung_pageIsActive
        cmdAbsteckung_Abbrechen.Visible = Absteckung_pageIsActive
        cmdAbsteckung_Übernehmen.Visible = Absteckung_pageIsActive
        cmdAbsteckmodus.Visible = Absteckung_pageIsActive
        cmdPunktverschub.Visible = Absteckung_pageIsActive

        _zuletzt_gemessene_PNR_Absteckung = ""

        If Absteckung_pageIsActive Then
            initialisiere_Punktverschub()
            If _GPS_Punkte(_GPS_Punkte.Count - 1).GPS_Koordinaten_vorhanden = True Then
                HeaderAbsteckungPosition.Label = Neupunktposition_Buttontext(_GPS_Punkte.Count + 1, _GPS_Punkte.Count + 1)
            Else
                HeaderAbsteckungPosition.Label = Neupunktposition_Buttontext(_GPS_Punkte.Count, _GPS_Punkte.Count)
            End If
            Absteckung_Differenzen_anzeigen(False)
            Messung_Verwerfen(True)
            ' Calls the LostFocus handler directly so the current stakeout number is processed.
            ' Focus then goes to the start button if a stake point position resulted, or else to
            ' the number field.
            txtPNR_Absteckung_LostFocus(txtPNR_Absteckung, New ItemEventArgs)
            Absteckung_Felder_vorbelegen()
            If _Absteckpunkt_Lage IsNot Nothing Then
                cmdMessung_StartStop_Absteckung.Focus()
            Else
                txtPNR_Absteckung.SetFocus()
            End If
        End If

        ' The camera button shows on the measurement, stakeout and axis-stakeout pages only.
        cmdFoto.Visible = Messung_pageIsActive OrElse Absteckung_pageIsActive OrElse Achsabsteckung_pageIsActive
        Kamera_Button_anpassen()

        Antenne_prüfe_Batterieanzeige()

        'Externe GPS-Daten abonnieren
        If DetailView1.Pages(0).IsCurrent Then
            Aktualisiere_GPS_Verbindungsstatus()
        End If

        CtrlGpsSkyPlot1.Visible = DetailView1.Pages(4).IsCurrent

        ' Sends the current antenna height to the distance meter on every page change, whichever
        ' page is entered.
        Schrägmessung_Antennenhöhe_initialisieren(Aktuelle_Antennenhöhe(True))

        'Antennentest
        ListBox_Antennentest.Visible = DetailView1.Pages(5).IsCurrent
        If ListBox_Antennentest.Visible Then
            ListBox_Antennentest.BringToFront()
        End If

    End Sub

    ''' <summary>
    ''' Does nothing unless an antenna object exists, uses oblique measurement and is connected.
    ''' </summary>
    Private Shared Sub Schrägmessung_Antennenhöhe_initialisieren(antennenhöhe As Double)
        'Schrägmessung: Antennenhöhe an Distanzmesser übertragen
        If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung AndAlso
            GPS_Antenne.Antenne_verbunden Then
            GPS_Antenne.Schrägmessung_initialisiere_Antennenhöhe(antennenhöhe)
        End If
    End Sub

    ''' <summary>
    ''' With False, clears the delta texts and hides the result items. With either value the three
    ''' icons follow the flag, and with True the texts stay as they are.
    ''' </summary>
    Private Sub Absteckung_Differenzen_anzeigen(anzeigen As Boolean)
        If anzeigen = False Then
            HeaderAbsteckungDL.Text = ""
            HeaderAbsteckungDQ.Text = ""
            HeaderAbsteckungDZ.Text = ""

            ItemAbsteckung_Ergebnis_dS.Visible = False
            ItemAbsteckung_Ergebnis_dZ.Visible = False
            ItemAbsteckung_Ergebnis_dS_Hochformat.Visible = False
            ItemAbsteckung_Ergebnis_dZ_Hochformat.Visible = False
        End If

        HeaderAbsteckungDLPic.Visible = anzeigen
        HeaderAbsteckungDQPic.Visible = anzeigen
        HeaderAbsteckungDZPic.Visible = anzeigen
    End Sub

    ''' <summary>
    ''' Empties the five sample caches and the satellite count. The oblique flag is reset only on
    ''' page 2 or 3. Without nur_Cache_zurücksetzen, it calls the start/stop handler of the current
    ''' page: page 1 and page 2 have their own handlers, and every other index uses the
    ''' axis-stakeout handler.
    ''' </summary>
    Private Sub Messung_Verwerfen(Optional nur_Cache_zurücksetzen As Boolean = False)

        _Messung_GGQ.Clear()
        _Messung_LLQ.Clear()
        _Messung_GGA.Clear()
        _Messung_GSA.Clear()
        _Messung_GST.Clear()
        _Messung_SV = 0

        If DetailView1.CurrentPageIndex = 2 Then
            _Schrägmessung_Absteckung_durchgeführt = False
        ElseIf DetailView1.CurrentPageIndex = 3 Then
            _Schrägmessung_Achsabsteckung_durchgeführt = False
        End If

        If nur_Cache_zurücksetzen = False Then
            If DetailView1.CurrentPageIndex = 1 Then 'Messung mit Headerbutton Messung Start/Stop
                cmdMessung_StartStop_Click(Nothing, New EventArgs)
                cmdMessung_StartStop.Focus()
            ElseIf DetailView1.CurrentPageIndex = 2 Then 'Absteckmessung
                cmdMessung_StartStop_Absteckung_Click(Nothing, New EventArgs)
                cmdMessung_StartStop_Absteckung.Focus()
            Else 'Achsabsteckmessung
                cmdMessung_StartStop_SG_Click(Nothing, New EventArgs)
                cmdMessung_StartStop_SG.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The timer is stopped while a tick is processed and restarted at the end, so the next
    ''' interval starts after this tick's work finishes.
    ''' </summary>
    Private Sub tmr_GPS_Daten_Tick(sender As Object, e As EventArgs) Handles tmr_GPS_Daten.Tick

        tmr_GPS_Daten.Enabled = False

        ' The stopwatch starts on the first tick. Once 60000 ms have passed, cached GNSS data
        ' older than 3 seconds is removed and GC_Release runs. Reset stops the stopwatch, and the
        ' next tick starts it again.
        If Not _Speicher_aufräumen.IsRunning Then _Speicher_aufräumen.Start()

        If _Speicher_aufräumen.ElapsedMilliseconds >= 60000 Then
            _Speicher_aufräumen.Reset()
            'Lösche alle veralteten Werte, die älter als 3 Sekunden sind
            NorbeTia.GNSS.Funktionen.Hole_letzte_GNSS_Daten_aus_Cache(_GPS_Daten, 3, True)
            Call GC_Release(50, 50)
        End If

        GPS_NMEA_Daten_holen()

        ' The compass is updated only on the stakeout tab (page 2), only on devices that report a
        ' compass, and only in the Nord mode, where Kompass_aktualisieren drives the mode button.
        If DetailView1.CurrentPageIndex = 2 AndAlso
            Geräteinformationen.unterstützt_Kompass = True AndAlso
            Absteckwerte_Bestimmungsart = Absteckwerte_mögliche_Bestimmungsarten.Nord Then
            Kompass_aktualisieren(Kompassrichtung)
        End If

        ' An X or Y of exactly 0 is treated as no valid position, so GPS_Position_aktuell becomes
        ' Nothing.
        Dim Position = ermittle_Koordinaten_zu_aktueller_Position(Aktuelle_Antennenhöhe(False))
        If Position.X = 0 OrElse Position.Y = 0 Then
            GPS_Position_aktuell = Nothing
        Else
            GPS_Position_aktuell = Position
        End If

        tmr_GPS_Daten.Enabled = True

    End Sub

End Class
