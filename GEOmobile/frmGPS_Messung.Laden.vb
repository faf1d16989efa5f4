' Handles the measuring form's loading and the transfer of a finished stake-out measurement into
' the list of target points; both work on the shared point list _GPS_Punkte, the index
' Position_aktuell, the edit-mode flags and the buffered NMEA epoch lists. During loading, the
' GNSS check thresholds are cached before any measurement runs, and a stored measurement may be
' reloaded from the database. After that, the start page and focus are chosen from the antenna and
' correction connection state. The stake-out transfer validates input, averages the deviations
' logged during measuring and evaluates the buffered epochs as a target point. It then discards
' the measurement and resets the stake-out page so the next point can start.
Imports Renvaren.Controls.DetailView
Imports System.Threading

Imports GEO_mobile.Funktionen

Imports NorbeTia.Basis
Imports NorbeTia.Basis.Formeln
Imports NorbeTia.Sharp
Imports Renvaren.Controls
Imports System.Windows.Forms
Imports NorbeTia.GNSS

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Returns False and changes nothing if a measurement is still running, no GGA epochs are
    ''' buffered, the demo point limit is reached, no point number is entered or the optional number
    ''' prompt is cancelled. Otherwise it stores the stake-out result as a target point, resets the
    ''' stake-out page and returns True. If direkt_neuen_Zielpunkt_anlegen is True, one more empty
    ''' target is appended after saving.
    ''' </summary>
    Private Function Aktuelle_Absteckung_zu_Zielpunkten_übertragen(direkt_neuen_Zielpunkt_anlegen As Boolean) As Boolean
        If Messung_läuft = True Then
            Beep()
            Return False
        ElseIf _Messung_GGA.Count = 0 Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Messwerte vorhanden, bitte zunächst Messung durchführen!")
            Return False
        End If

        If Demomodus Then
            ' The limit counts every entry in the point list, including the open slot; for
            ' example, with a limit of 10 and 10 entries, the transfer is refused.
            If _GPS_Punkte.Count >= Demomodus_Berechnungspunkte_maximal Then
                Beep()
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!")
                Return False
            End If
        End If

        ' The detail view values are refreshed before the stake-out fields are read below.
        Aktualisiere_Detailview_Werte(True)

        Dim PNR_Absteckung As String

        'Prüfen, ob eine Punktnummer eingegeben ist
        If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value.ToString.Trim = "0" OrElse txtPNR_Absteckung.Value.ToString.Trim = "" Then
            ' Nothing, blank text and "0" all count as no point number.
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.")
            'gleich wieder vorheriges Control ausgewählt werden, damit dieses in gewünschte Richtung weitergeht
            txtPNR_Absteckung.SetFocus()
            Return False
        Else
            'Nummerierungsfunktion nach Punktbezeichnung anbringen
            PNR_Absteckung = PNR_Absteckungszuschlag_anbringen(txtPNR_Absteckung.Value, "")
        End If

        ' Only an INI value of exactly "1" lets the user edit the derived number before it is
        ' used.
        If INI_Wert_lesen(INIWert.Absteckung_PNR_Zuschlag_Abfragen) = "1" Then
            Dim INI_Punktname_Offset As Integer = 0
            Dim Zuschlagstext As String = INI_Wert_lesen(INIWert.Absteckung_PNR_Zuschlag).Trim
            ' When the configured suffix starts with a dot, the offset passed to the input box is
            ' the number length minus suffix length plus one; for example, "1234.A" with suffix
            ' ".A" gives 6 - 2 + 1 = 5, the position right after the dot.
            If Zuschlagstext.StartsWith(".") Then INI_Punktname_Offset = PNR_Absteckung.Length - Zuschlagstext.Length + 1
            Dim Eingabe_abgebrochen As Boolean
            PNR_Absteckung = Funktionen.Inputbox("PNR für Neupunkt", True, PNR_Absteckung, "PNR:", Eingabe_abgebrochen, Nothing, INI_Punktname_Offset, True)
            If Eingabe_abgebrochen Then Return False
        End If

        ' DoEvents lets the wait cursor appear before the longer work below.
        Funktionen.Cursor_Waitcursor() : Application.DoEvents()

        _GPS_Punkte.Item(Position_aktuell).Bemerkung_intern = String.Empty

        'Prüfen, ob alter Zielpunkt als neuer Punkt aufgezeichnet oder nur auf alten Punkt aktualisiert werden soll! (Sollte gemacht werden, wenn zuvor schon eine Absteckung für diesen Punkt gemacht wurde)
        If Position_aktuell <> _GPS_Punkte.Count - 1 Then
            'Alten Zielpunkt als Neupunkt anzeigen
            Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)
            'Neuen Zielpunkt setzen (Position_aktuell setzen + Wert in Listbox setzen)
            Position_aktuell = _GPS_Punkte.Count - 1
            ' The display switches to the last list entry, the open target slot, after the
            ' previously shown point has been written back to the list.
            Aktuellen_GPS_Punkt_anzeigen(False)
        Else
            'zuvor aufgezeichneten Neupunkt aktualisieren
            If _GPS_Punkte.Item(Position_aktuell).GPS_Koordinaten_vorhanden = True Then
                ' The current entry is already the last one; it is written back only if it already
                ' holds GPS coordinates.
                Call Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, False, True, True)
            End If
        End If

        'Neuen Zielpunkt anlegen, falls nicht bereits ein GPS-Messerfolg vorliegt
        If _GPS_Punkte.Item(Position_aktuell).GPS_Koordinaten_vorhanden = True Then
            ' A new empty target is appended when the current entry already holds coordinates, so
            ' the stake-out result never overwrites a measured point.
            Call Neupunkt_hinzu(-1, False, False, False)
        End If

        'Punktnummer aus Absteckung übertragen (zugeschlagene Punktnummer)
        txtPNR_N.Value = PNR_Absteckung

        'Punktcode bestimmen
        Try
            ' The INI text is converted to the point-code enum; if the conversion throws, the code
            ' falls back to Neubestimmung.
            Punktcode_in_Combobox = CType(INI_Wert_lesen(INIWert.Absteckung_Punktcode), Berechnungsschritt.mögliche_Punktcodes)
        Catch exNothing As Exception
            Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
        End Try

        'Antennenhöhe bestimmen
        txtAntennenhöhe.Value = txtAbsteckung_Antennenhöhe.Value
        'Standpunktwerte kopieren (unverändert)
        txtSY.Value = txtAbsteckung_SY.Value

        'Bemerkung kopieren
        txtBemerkungZielpunkt.Value = txtAbsteckung_Bemerkung.Value

        'Foto kopieren
        _Foto_Dateinamen.Clear()
        ' The target's photo list is replaced by the photos taken on the stake-out page.
        _Foto_Dateinamen.AddRange(_Foto_Dateinamen_Absteckung)

        'Bestimmungsrichtung (in Abhängigkeit von Absteckmodus Üz-Richtung bestimmen)
        Dim Bestimmungsrichtung As String = String.Empty
        ' The direction text goes into the stake-out remark; a mode outside these four cases
        ' leaves it empty. With axis mode and a reference direction of 123.4567, the text is
        ' "Achse, R=123.457".
        Select Case Absteckwerte_Bestimmungsart
            Case Absteckwerte_mögliche_Bestimmungsarten.Nord
                Bestimmungsrichtung = "Nordrichtung"
            Case Absteckwerte_mögliche_Bestimmungsarten.Sonne
                Bestimmungsrichtung = "Sonnenrichtung"
            Case Absteckwerte_mögliche_Bestimmungsarten.Sonne_plus_180_Grad
                Bestimmungsrichtung = "Sonnenrichtung + 180°"
            Case Absteckwerte_mögliche_Bestimmungsarten.beliebige_Achse
                Bestimmungsrichtung = "Achse, R=" & _Absteckwerte_Bezugsrichtung.ToString("0.000")
        End Select

        'Mittelwert dQ aus allen während der Messung erfolgten Absteckungswerten bilden
        'dQ
        Dim dQ_Absteckung_Sollwert As Double = 0
        'dL
        Dim dL_Absteckung_Sollwert As Double = 0
        'dZ
        Dim dZ_Absteckung_Sollwert As Double = 0
        ' The dQ values logged during measuring are averaged; for example, 0.012, 0.018 and 0.015
        ' give 0.045 / 3 = 0.015. An empty series yields NaN instead of 0.
        If _Absteckung_dQ_während_Messung.Count > 0 Then
            For Each dQ_aktuell As Double In _Absteckung_dQ_während_Messung
                dQ_Absteckung_Sollwert += dQ_aktuell
            Next
            dQ_Absteckung_Sollwert /= _Absteckung_dQ_während_Messung.Count
        Else
            dQ_Absteckung_Sollwert = Double.NaN
        End If
        ' Same averaging for dL; an empty series gives NaN.
        If _Absteckung_dL_während_Messung.Count > 0 Then
            For Each dL_aktuell As Double In _Absteckung_dL_während_Messung
                dL_Absteckung_Sollwert += dL_aktuell
            Next
            dL_Absteckung_Sollwert /= _Absteckung_dL_während_Messung.Count
        Else
            dL_Absteckung_Sollwert = Double.NaN
        End If
        ' Same averaging for dZ; an empty series gives NaN.
        If _Absteckung_dZ_während_Messung.Count > 0 Then
            For Each dZ_aktuell As Double In _Absteckung_dZ_während_Messung
                dZ_Absteckung_Sollwert += dZ_aktuell
            Next
            dZ_Absteckung_Sollwert /= _Absteckung_dZ_während_Messung.Count
        Else
            dZ_Absteckung_Sollwert = Double.NaN
        End If

        'Bemerkung zur Absteckung erstellen und speichern
        _GPS_Punkte.Item(Position_aktuell).Bemerkung_zur_Absteckung = NorbeTia.Basis.Funktionen.Bemerkung_zur_Absteckung_generieren(dQ_Absteckung_Sollwert, dL_Absteckung_Sollwert, dZ_Absteckung_Sollwert, Bestimmungsrichtung)
        ' The oblique-measurement flag of the stake-out is carried over before the epochs are
        ' evaluated.
        _Schrägmessung_durchgeführt = _Schrägmessung_Absteckung_durchgeführt

        ' The buffered GGQ, GGA, GSA, LLQ and GST epochs are evaluated with the stake-out antenna
        ' height. This must happen after the target fields above are filled and before the
        ' measurement is discarded below.
        Call GPS_Messdaten_auswerten(_Messung_GGQ, _Messung_GGA, _Messung_GSA, _Messung_LLQ, _Messung_GST, False, txtAbsteckung_Antennenhöhe.Value)
        Sound_abspielen(Midevo_Sound.Messung_gespeichert)

        ' The evaluated point is written into the point list.
        Call Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, False, True)

        'Neuen Zielpunkt anlegen
        If direkt_neuen_Zielpunkt_anlegen Then Call Neupunkt_hinzu(-1, False, False, False)

        'Messung verwerfen, neu starten
        Call Messung_Verwerfen(True)

        'Neuen Absteckpunkt zurücksetzen
        Call Absteckpunkt_zurücksetzen()
        ' The headers for the target's nominal coordinates are hidden until a new stake-out point
        ' is set.
        HeaderAbstPkt_Y.Visible = False
        HeaderAbstPkt_X.Visible = False

        ' Both arguments are the list count; with 7 entries, the label is built from (7, 7).
        HeaderAbsteckungPosition.Label = Funktionen.Neupunktposition_Buttontext(_GPS_Punkte.Count, _GPS_Punkte.Count)
        Call Absteckung_Felder_vorbelegen()

        XYZ_Koordinatenbutton_aktualisieren()

        ' Restores the cursor set before the evaluation.
        Funktionen.Cursor_Default()

        'gleich wieder vorheriges Control ausgewählt werden, damit dieses in gewünschte Richtung weitergeht
        txtPNR_Absteckung.SetFocus()

        Return True
    End Function

    ''' <summary>
    ''' Prepares the form in a fixed order. Data and UI are reset and the GNSS thresholds are
    ''' cached. Outside edit mode, a stored measurement may be continued. Then the start page, the
    ''' stake-out mode and the button states are set from the antenna state.
    ''' </summary>
    Private Sub frmGPS_Messung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Funktionen.Cursor_Waitcursor() : Application.DoEvents()

        ' With KeyPreview set, the form receives key events before its controls, so the hardware
        ' keys work on every page.
        Me.KeyPreview = True

        ' Old raw GPS data is dropped and the list's capacity is released.
        _GPS_Daten.Clear()
        _GPS_Daten.TrimExcess()

        'Timer aufrufen, der regelmäßig Antennenbatterie und vergangene Zeit anzeigt
        tmr_GPS_Daten.Enabled = True

        '---- Skalierung durchführen ----
        Call Funktionen.Skalieren(Me, 0, 0)
        ' The point-code combobox is filled with the optional codes for the GPS capture step type.
        Combobox_optionale_Punktcodes_ergänzen(cmbPunktcode, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen, 1)
        Funktionen.TABLET_numerische_Tastatur_anzeigen()
        '--------------------------------

        'Lampe für Batteriestatus Passenger-Antenne zurücksetzen
        Antenne_Batteriestatus.BackColor = Color.White
        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        'Text von "Messung vorbereitet" zurücksetzen
        cmdMessung_StartStop.Text = "Messung starten"
        cmdMessung_StartStop_Absteckung.Text = "Messung starten"

        ' Sets the images for the coordinate and arc-intersection buttons.
        cmdXYZ.ImageDefault = My.Resources.Position_OK
        cmdBogenschnitt.ImageDefault = My.Resources.GPS_Bogenschnitt_128

        'Antennentyp anzeigen
        itmAntennenverbindung.TextAlign = HorizontalAlignment.Center
        ' Both status lines are centred by default; they are left-aligned only when a connected
        ' antenna supports battery queries.
        itmUndulationstabelle.TextAlign = HorizontalAlignment.Center
        itmAntennenverbindung.Text = "GPS-Antennenverbindung:"
        itmUndulationstabelle.Text = String.Empty
        Dim Undulationslabel As String = "Undulation: "
        ' If no undulation table is configured, the label states that ellipsoidal heights are
        ' used.
        If Globale_Objekte.Parameter.Geoidundulationstabelle <> String.Empty Then
            itmUndulationstabelle.Text = Undulationslabel & Globale_Objekte.Parameter.Geoidundulationstabelle
        Else
            itmUndulationstabelle.Text = Undulationslabel & "keine (ell. Höhe)"
        End If

        If Not GPS_Antenne Is Nothing Then
            ' Shows the antenna type name in place of the generic connection label.
            itmAntennenverbindung.Text = NorbeTia.GNSS.GNSS_Antenne_Basis.Bezeichnung_zu_Antennentyp(GPS_Antenne.Antennentyp)

            If GPS_Antenne.Unterstützt_Akkuabfrage Then
                itmAntennenverbindung.TextAlign = HorizontalAlignment.Left
                itmUndulationstabelle.TextAlign = HorizontalAlignment.Left
            Else
                itmAntennenverbindung.TextAlign = HorizontalAlignment.Center
                itmUndulationstabelle.TextAlign = HorizontalAlignment.Center
            End If
        End If

        ' Updates the antenna battery display once during loading.
        Antenne_prüfe_Batterieanzeige()

        'GPS-Punktdaten der Absteckung anzeigen (und evtl alte löschen)
        Dim PlotPanelOffset_Y As Integer = HeaderSkyPlot.LabelHeight
        ' The sky plot starts below the header; in portrait it also sits below the second header,
        ' e.g. 20 + 20 = 40 pixels.
        If ist_Hochformat_Bildschirm() Then PlotPanelOffset_Y += HeaderSkyPlot2.LabelHeight

        ' The flag is cleared before GPS_Status_anzeigen runs, so the status display starts from
        ' its initial values.
        _GPS_Status_Ausgangswerte_angezeigt = False
        Call GPS_Status_anzeigen()
        ' The quality thresholds and labels must be cached before any measurement starts.
        Call Initialisiere_allgemeine_GNSS_Einstellungen()

        CtrlGpsSkyPlot1.Location = New Point(0, PlotPanelOffset_Y)
        ' The plot fills the rest of the form; for example, a height of 600 with a pager of 50 and
        ' an offset of 40 leaves 510.
        CtrlGpsSkyPlot1.Size = New Size(Me.Width, Me.Height - DetailView1.PagerHeight - PlotPanelOffset_Y)

        'Darstellung leeren
        CtrlGpsSkyPlot1.PlottGSV(New List(Of GNSS_Datensatz),
                             txtKQ_2D_3D.Label, "-",
                             txtDOP.Label, "-",
                             ItemPic_Fix.Image)

        ' In edit mode, the start buttons and pages 0, 2, 3 and 4 are locked, leaving page 1,
        ' which is selected for edit mode further down.
        cmdMessung_StartStop.Enabled = Not _Bearbeiten_Modus
        cmdMessung_StartStop_Absteckung.Enabled = Not _Bearbeiten_Modus
        cmdMessung_StartStop_SG.Enabled = Not _Bearbeiten_Modus
        cmdAbsteckung_Übernehmen.Enabled = Not _Bearbeiten_Modus
        DetailView1.Pages(0).PagingItem.Enabled = Not _Bearbeiten_Modus 'Messung
        DetailView1.Pages(2).PagingItem.Enabled = Not _Bearbeiten_Modus 'Achsabsteckung
        DetailView1.Pages(3).PagingItem.Enabled = Not _Bearbeiten_Modus 'Absteckung
        DetailView1.Pages.Item(4).PagingItem.Enabled = Not _Bearbeiten_Modus 'Sonstiges

        DetailView1.Focus()

        Dim Aktuelle_Absteckmodus As String
        Dim Aktuelle_Bezugsrichtung_Achse As String
        ' Outside edit mode the form is cleared, the axes are listed and a stored measurement may
        ' be continued.
        If _Bearbeiten_Modus = False Then
            _Bearbeiten_Automatik_mit_Info = True

            'Felder leeren (auch wichtig, falls vorher als Polygonzug gemessen wurde!)
            Call Leeren(False)

            ' Aufzählung aller Achsen für Achsabsteckung anzeigen (Hinweis: Achse Nummer 0 muss immer übersprungen werden!)
            If _Achsabsteckung_Achsen Is Nothing Then
                ' The axis list is filled only when no axes are loaded yet.
                cmbAchse.Clear()
                Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
            End If
            'Gespeicherte zuletzt verwendete Achse auswählen, falls noch aktuell vorhanden.
            Funktionen.Combobox_FindeWert(cmbAchse, Funktionen.RegRead_MIDEVO("GPS", "letzte_Achse", "")) 'muss nach Achsauswahltext bestimmt werden, da durch Rückrechnung des neuen Achswertes bei Ablauf von cmbAchse_ValueChanged diese wieder geändert wird!

            ' While the height adjustment runs, edit mode is switched on and the info flag off;
            ' both are restored right afterwards.
            If Prüfe_fortgesetzte_Messung() = True Then
                _Bearbeiten_Modus = True : _Bearbeiten_Automatik_mit_Info = False

                'großen Höhenhaken durchführen
                Call Höhendifferenz_anhand_Referenzhöhen(False)
                _Bearbeiten_Modus = False : _Bearbeiten_Automatik_mit_Info = True

                'Datum bei fortgesetzter Messung aktualisieren.
                If _Berechnung_zum_Bearbeiten IsNot Nothing Then
                    ' The calculation's date is set to now and saved only when the stored date is
                    ' not today.
                    If _Berechnung_zum_Bearbeiten.Datum.Date <> Now.Date Then
                        _Berechnung_zum_Bearbeiten.Datum = Now
                        _Berechnung_zum_Bearbeiten.Speichern()
                    End If

                End If

                ' When the reloaded current point has a valid number and nonzero X and Y, a new
                ' empty point is appended so the next measurement does not overwrite it.
                If txtPNR_N.Value IsNot Nothing AndAlso txtPNR_N.Value.ToString.Trim <> "0" AndAlso txtPNR_N.Value.ToString.Trim <> "" AndAlso _GPS_Punkte.Item(Position_aktuell).X_Koordinate <> 0 AndAlso _GPS_Punkte.Item(Position_aktuell).Y_Koordinate <> 0 Then
                    Call Neupunkt_hinzu(-1, False, False, True) 'Einen neuen Punkt hinzufügen!
                End If
            End If

            'Prüfen ob bereits eine Absteckverbindung aufgebaut ist!
            If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Antenne_verbunden AndAlso GPS_Antenne.Echtzeitkorrekturen_verbunden Then
                ' With antenna and correction data both connected, the form opens directly on page
                ' 1 at the point number.
                DetailView1.CurrentPageIndex = 1
                txtPNR_N.SetFocus()
            Else
                'Vorauswahl einstellen
                DetailView1.CurrentPageIndex = 0
                ' Otherwise page 0 is shown, and focus goes to the next connection step that is
                ' still missing.
                If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Antenne_verbunden Then
                    'GPS_Korrekturdaten zu Antenne verbinden
                    cmdGPS_Korrekturdaten_verbinden.SetFocus()
                Else
                    'GPS_Antenne verbinden
                    cmdGPS_Antenne_verbinden.SetFocus()
                End If
                ' Without an antenna, focus goes to the page-switch button instead.
                If GPS_Antenne Is Nothing Then
                    cmdSeiteWechseln.SetFocus()
                End If
            End If
        Else
            ' Edit mode always starts on page 1.
            DetailView1.CurrentPageIndex = 1
            txtPNR_N.SetFocus()
        End If

        ' The stake-out mode comes from the registry with a default of "0".
        Aktuelle_Absteckmodus = RegRead_MIDEVO("GNSS_Einstellungen_Default", "Absteckmodus", "0")
        If IsNumeric(Aktuelle_Absteckmodus) Then
            Try
                ' Non-numeric registry text falls back to Nord; a failed conversion is also caught
                ' and set to Nord.
                Absteckwerte_Bestimmungsart = CType(Aktuelle_Absteckmodus, frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten)
            Catch ex As Exception
                Absteckwerte_Bestimmungsart = frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten.Nord
            End Try

        Else
            Absteckwerte_Bestimmungsart = frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten.Nord
        End If

        Aktuelle_Bezugsrichtung_Achse = RegRead_MIDEVO("GNSS_Einstellungen_Default", "Absteckmodus_Bezugsrichtung", "0")
        If IsNumeric(Aktuelle_Bezugsrichtung_Achse) Then
            ' The reference direction is overwritten only by numeric registry text; otherwise the
            ' current value stays.
            _Absteckwerte_Bezugsrichtung = CDbl(Aktuelle_Bezugsrichtung_Achse)
        End If

        'Geoidundulationstabelle öffnen (ist von Form frmMain nicht möglich, da sonst Wettlauf um Datenbankzugriff, da evtl. Bestimmungsart aus Geoidundulationstabelle benötigt wird.
        Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)

        ' The automatic info flag is active only during the setup steps above.
        _Bearbeiten_Automatik_mit_Info = False

        ' The start buttons are set again here, after the setup steps above.
        cmdMessung_StartStop.Enabled = Not _Bearbeiten_Modus
        cmdMessung_StartStop_Absteckung.Enabled = Not _Bearbeiten_Modus
        cmdMessung_StartStop_SG.Enabled = Not _Bearbeiten_Modus

        'Kein GNSS-Empfänger angeschlossen
        cmdGPS_Antenne_verbinden.Enabled = Not GPS_Antenne Is Nothing
        ' AndAlso ensures GPS_Antenne is read only when the connect button is enabled, which
        ' requires an antenna.
        cmdGPS_Korrekturdaten_verbinden.Enabled = (cmdGPS_Antenne_verbinden.Enabled AndAlso GPS_Antenne.Echtzeitkorrekturen_unterstützt)
        If GPS_Antenne Is Nothing Then
            ' Without an antenna, none of the three start buttons can be used, whatever the mode.
            cmdMessung_StartStop.Enabled = False
            cmdMessung_StartStop_Absteckung.Enabled = False
            cmdMessung_StartStop_SG.Enabled = False
        End If

        ' The mivimextion choice is offered only outside edit mode and when a GNSS
        ' mivimextion set exists.
        If Not Mivimextionssatz_für_GPS Is Nothing AndAlso _Bearbeiten_Modus = False Then
            ' The sets are listed and the one matching the configured name is selected, compared
            ' trimmed and case-insensitively. If nothing matches, the selection stays unchanged.
            Funktionen.Mivimextionssätze_auflisten(cmbMivimextionssatz)
            For i As Integer = 0 To cmbMivimextionssatz.Items.Length - 1
                If cmbMivimextionssatz.Items(i).ToString.ToLower.Trim = Parameter.GPS_Mivimextionssatz.ToLower.Trim Then
                    cmbMivimextionssatz.SelectedIndex = i
                    Exit For
                End If
            Next
            Call Mivimextionssatz_Auswahl_anzeigen(True)
        Else
            Call Mivimextionssatz_Auswahl_anzeigen(False)
        End If

        Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Shows or hides the selector together with its info button and Item49, and adjusts Item10 and
    ''' the page-switch button. Heights scale with Skalierungsfaktor_Y; with a factor of 2, Item10
    ''' is 20 when shown and 36 when hidden.
    ''' </summary>
    Private Sub Mivimextionssatz_Auswahl_anzeigen(Anzeigen As Boolean)
        If Anzeigen = True Then
            Item10.Height = 10 * Skalierungsfaktor_Y
            cmdSeiteWechseln.Height = 16 * Skalierungsfaktor_Y 'muss breiter werden für große Textanzeiging, wenn nur Mivimextionssatzauswahl vorhanden ist
            cmbMivimextionssatz.Visible = True
            cmdMivimextionssatz_Info.Visible = True
            Item49.Visible = True
        Else
            Item10.Height = 18 * Skalierungsfaktor_Y
            cmdSeiteWechseln.Height = 22 * Skalierungsfaktor_Y
            cmbMivimextionssatz.Visible = False
            cmdMivimextionssatz_Info.Visible = False
            Item49.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the check modes and limits into fields so each measurement can compare against them
    ''' directly, and labels every quality display to match.
    ''' </summary>
    Private Sub Initialisiere_allgemeine_GNSS_Einstellungen()
        _GPS_KQ_prüfen_DB = Globale_Objekte.Parameter.GPS_KQ_prüfen_interpretiert 'Wert aus Config bestimmen, um nicht bei jeder Messung auf Config-Klasse zugreifen zu müssen!
        _GPS_DOP_prüfen_DB = Globale_Objekte.Parameter.GPS_DOP_prüfen_interpretiert 'Wert aus Config bestimmen, um nicht bei jeder Messung auf Config-Klasse zugreifen zu müssen!
        _GPS_KQ_Grenzwert = CDbl(Parameter.GPS_KQ_max) ' anstatt 2
        _GPS_DOP_Grenzwert = CDbl(Parameter.GPS_DOP_max) ' anstatt 5
        _GPS_Epochen_Grenzwert = CDbl(Parameter.GPS_Abweichung_Epochen_max)

        'Labeltext ändern und auslesen, ob 2D- oder 3D-Werte geprüft werden sollen!
        Select Case _GPS_KQ_prüfen_DB
            ' A mode other than these two leaves the label unchanged.
            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                txtKQ_2D_3D.Label = "2D KQ:"
            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                txtKQ_2D_3D.Label = "3D KQ:"
        End Select
        ' The KQ label is copied to the stake-out, axis and portrait displays, so it must be set
        ' before these lines.
        txtKQ_2D_3D_Absteckung.Label = txtKQ_2D_3D.Label
        txtKQ_2D_3D_Achsabsteckung.Label = txtKQ_2D_3D.Label
        txtKQ_2D_3D_Hochformat.Label = txtKQ_2D_3D.Label
        txtKQ_2D_3D_Absteckung_Hochformat.Label = txtKQ_2D_3D.Label
        txtKQ_2D_3D_Achsabsteckung_Hochformat.Label = txtKQ_2D_3D.Label

        'Labeltext ändern und auslesen, ob HDOP_oder PDOP-Werte geprüft werden sollen!
        Select Case _GPS_DOP_prüfen_DB
            ' HDOP or PDOP is chosen for the label; other modes leave it unchanged.
            Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                txtDOP.Label = "HDOP:"
            Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                txtDOP.Label = "PDOP:"
        End Select
        ' Five more displays copy the DOP label chosen above.
        txtDOP_Absteckung.Label = txtDOP.Label
        txtDOP_Achsabsteckung.Label = txtDOP.Label
        txtDOP_Hochformat.Label = txtDOP.Label
        txtDOP_Absteckung_Hochformat.Label = txtDOP.Label
        txtDOP_Achsabsteckung_Hochformat.Label = txtDOP.Label
    End Sub

    ''' <summary>
    ''' Looks for a GPS measurement in the current stack. If one is found, it rebuilds _GPS_Punkte
    ''' from its stored steps, recomputes the averages per point number and shows the last point.
    ''' Returns True only when a measurement was found and loaded; it returns False when none exists
    ''' or an error occurs.
    ''' </summary>
    Private Function Prüfe_fortgesetzte_Messung() As Boolean
        Dim ctrl_Bitte_warten_GPS_erfassen_Punkte As ctrlBitteWarten = Nothing
        Try
            Dim Messung_fortsetzen As Berechnung = Funktionen.GPS.GPS_Messung_im_aktuellen_Meßstapel_ermitteln()
            If Not Messung_fortsetzen Is Nothing Then
                _Berechnung_zum_Bearbeiten = Messung_fortsetzen
                Dim Zähler As Integer
                Dim Berechnungsschrittanzahl As Integer = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(_Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen)
                ' A progress display is used only when there are more than 100 GPS capture steps.
                If Berechnungsschrittanzahl > 100 Then
                    ctrl_Bitte_warten_GPS_erfassen_Punkte = New ctrlBitteWarten
                    ctrl_Bitte_warten_GPS_erfassen_Punkte.Starten(myfrmMain, Berechnungsschrittanzahl, "lese GPS-Punkte", "Bitte warten...", False, False)
                End If
                Dim Alle_Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(_Berechnung_zum_Bearbeiten.ID)
                ' The point list is cleared only if the calculation has steps, so an empty result
                ' keeps the current list.
                If Alle_Berechnungsschritte.Count > 0 Then
                    _GPS_Punkte.Clear()
                    _GPS_Punkte.TrimExcess()
                End If
                For Schrittindex As Integer = 0 To Alle_Berechnungsschritte.Count - 1

                    ' Capture steps become points in stored order, and the step holding the
                    ' initial values is read and kept. Other step types are ignored.
                    Select Case Alle_Berechnungsschritte(Schrittindex).Typ
                        Case Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen
                            Dim GPS_Punkt_aktuell As GPS_Punkt = Lese_Berechnungsschritt_GPS_Punkt(Alle_Berechnungsschritte(Schrittindex))
                            _GPS_Punkte.Add(GPS_Punkt_aktuell)
                            If Not ctrl_Bitte_warten_GPS_erfassen_Punkte Is Nothing Then
                                Zähler += 1
                                ' Progress advances in batches of five; for example, 103 points
                                ' give 20 steps, and the last 3 are not reported.
                                If Zähler >= 5 Then
                                    ctrl_Bitte_warten_GPS_erfassen_Punkte.PerformStep(Zähler)
                                    Zähler = 0
                                End If
                            End If
                        Case Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte
                            Call Lese_Berechnungsschritt_Ausgangswerte(Alle_Berechnungsschritte(Schrittindex))
                            _Berechnung_Ausgangswerte = Alle_Berechnungsschritte(Schrittindex)

                    End Select

                Next

                ' The progress display is closed and released once all steps are read.
                If Not ctrl_Bitte_warten_GPS_erfassen_Punkte Is Nothing Then
                    ctrl_Bitte_warten_GPS_erfassen_Punkte.Stoppen()
                    ctrl_Bitte_warten_GPS_erfassen_Punkte.Dispose()
                    ctrl_Bitte_warten_GPS_erfassen_Punkte = Nothing
                End If

                ' Averages are computed once per point number; TryGetValue skips numbers already
                ' handled. A Nothing result is not stored, so it is computed again for each later
                ' point with that number.
                Call PNR_gemittelte_Koordinaten_zurücksetzen()
                For recIndex As Integer = 0 To _GPS_Punkte.Count - 1
                    Dim PNR_Mittelung_aktuell As PNR_gemittelte_Koordinaten = Nothing
                    If _PNR_gemittelte_Koordinaten.TryGetValue(_GPS_Punkte.Item(recIndex).PNR, PNR_Mittelung_aktuell) = False Then
                        PNR_Mittelung_aktuell = PNR_Mittelung_aus_GPS_Punkten_berechnen(_GPS_Punkte.Item(recIndex).PNR)
                        If PNR_Mittelung_aktuell IsNot Nothing Then _PNR_gemittelte_Koordinaten.Item(_GPS_Punkte.Item(recIndex).PNR) = PNR_Mittelung_aktuell
                    End If
                Next

                ' The last entry becomes current; if no points were loaded, an empty placeholder
                ' point is added.
                If _GPS_Punkte.Count > 0 Then
                    'jeweils records auf letzten Eintrag setzen!
                    Position_aktuell = _GPS_Punkte.Count - 1 'sonst sind die neuen Datenwerte aus der GPS-Punktdatei in Liste mit "-" markierbar!
                Else
                    _GPS_Punkte.Add(New GPS_Punkt(0)) 'für aktuelle (leere) Messung immer ein neu angelegtes Element beim Anzeigen aufrufen!
                    Position_aktuell = 0
                End If
                Aktuellen_GPS_Punkt_anzeigen(False)
                Return True
            End If
        Catch ex As Exception
            ' On error, the calculation is dropped, any progress display is closed and an error
            ' dialog is shown; the function then returns False.
            _Berechnung_zum_Bearbeiten = Nothing
            If Not ctrl_Bitte_warten_GPS_erfassen_Punkte Is Nothing Then
                ctrl_Bitte_warten_GPS_erfassen_Punkte.Stoppen()
                ctrl_Bitte_warten_GPS_erfassen_Punkte.Dispose()
            End If
            Funktionen.Fehlerdialog(ex, "Fehler beim Prüfen auf Möglichkeit, vorherige GPS-Messung fortzusetzen!")
        End Try
        Return False
    End Function

End Class
