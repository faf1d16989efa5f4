' Implements the edit and recompute side of a GNSS point capture form: it loads the GNSS capture
' steps of a stored calculation into the in-memory list `_GPS_Punkte`, turns raw GNSS heights into
' corrected coordinates, and writes the form fields back into the list entry at
' `Position_aktuell`. `Initialisiere_Berechnung` fills the list, checks the height difference and,
' in automatic mode, runs `Punkte_neu_berechnen`. That method walks every entry through
' `ermittle_Koordinaten_aus_GPS_Messung` and `Angezeigten_GPS_Punkt_in_Liste_aktualisieren`. The
' edit flags `_Bearbeiten_Modus`, `_Bearbeiten_Automatikmodus` and
' `_Bearbeiten_Automatik_mit_Info` are shared by all these methods. They decide whether results
' are saved and whether control-point difference dialogs appear.
Option Strict Off
Option Explicit On
Imports NorbeTia.Basis

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region "   Eigenschaften"

    ' wird für die Heberechnung als Referenz genommen, wenn Höhendifferenz nicht ermittelt werden kan!; 
    ' es wird die letzte ermittelte bzw. gültige Höhendifferenz genutzt; eigentlich, sollte die Differenz aus erstem und letztem Punkt gezogen werden
    ' derzeit aber nur die aus dem bisher letzten Punkt ermittelte Höhendifferenz

    ''' <summary> sofern Nicht_Speichern=TRUE, Funktionalität: "nur abfragen" -> keine Berechnung Speichern ! </summary>
    Private ReadOnly Property Nicht_Speichern() As Boolean
        Get
            ' An explicit `_Nicht_Speichern` always wins. Otherwise saving is suppressed only in
            ' manual edit mode (edit mode on, automatic off), so the automatic recompute and
            ' ordinary capture both save.
            If _Nicht_Speichern = True Then
                Return True
            Else
                Return _Bearbeiten_Modus And Not _Bearbeiten_Automatikmodus
            End If
        End Get
    End Property


    ''' <summary>
    ''' Offers nearby existing point numbers for the current GNSS position when the point-number
    ''' field is empty or still "0". Choosing one fills the number and its attribute fields;
    ''' choosing none puts the cursor into the point-number field for manual entry.
    ''' </summary>
    Private Sub PNR_Suchmessung()

        Try

            ' The flag is set before searching, so a field left at "0" triggers the search only
            ' once, while an empty field triggers it every time.
            If txtPNR_N.Text.Trim = "" OrElse (txtPNR_N.Text.Trim = "0" AndAlso _PNR_Suchmessung_durchgeführt = False) Then
                _PNR_Suchmessung_durchgeführt = True
                ' Copies the form fields into the list entry without saving to the point store,
                ' without the averaging prompt and without recomputing coordinates. The search
                ' below then reads the entry's current Y/X.
                Angezeigten_GPS_Punkt_in_Liste_aktualisieren(False, False, False, False)

                Dim PNR As String

                PNR = PNR_im_Umkreis_suchen_mit_Auswahldialog(_GPS_Punkte.Item(Position_aktuell).Y_Koordinate,
                                                              _GPS_Punkte.Item(Position_aktuell).X_Koordinate, 0)
                ' An empty result means no point was chosen in the dialog.
                If PNR <> "" Then
                    ' A leading "N" or "A" is a marker, not part of the number: `Tag` records
                    ' whether it was "A" and the first character is removed, e.g. "A 123" gives
                    ' Tag True and value "123".
                    If PNR.StartsWith("N") OrElse PNR.StartsWith("A") Then
                        txtPNR_N.Tag = CBool(PNR.StartsWith("A"))
                        PNR = PNR.Substring(1).Trim
                    End If

                    txtPNR_N.Value = PNR
                    Neupunktnummer_vorhanden_prüfen(txtPNR_N.Text, cmdPNR_N)

                    ' Pre-fills the attribute fields from the chosen number, using the A/N marker
                    ' kept in `Tag`, then applies the relation between SY and the target-point
                    ' remark for the current entry.
                    PNR_Eigenschaftsfelder_vorbelegen(CStr(txtPNR_N.Value), CBool(txtPNR_N.Tag), txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                    Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, Nothing, _GPS_Punkte, Position_aktuell, Nothing)
                    cmdHinzu.Focus()
                Else
                    DetailView1.SelectedItem = txtPNR_N
                    DetailView1.Focus()
                    txtPNR_N.SetFocus()
                End If

            End If

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Suchen der nächsten PNR!")
        End Try
    End Sub

    ''' <summary>
    ''' Derives output coordinates from the raw GNSS values of `Punkt`. Y and X are taken unchanged;
    ''' Z is reduced by the antenna height, the global GNSS height offset and, if requested, the
    ''' geoid undulation. Example: Z_GPS 250.000, antenna 2.000, offset 0.000, undulation 47.500
    ''' gives Z 200.500.
    ''' </summary>
    Private Shared Sub ermittle_Koordinaten_aus_GPS_Messung(ByRef Punkt As GPS_Punkt,
               ByVal Antennenhöhe As Double, ByRef Y As Double, ByRef X As Double,
               ByRef Z As Double, Optional Geoidundulation_anbringen As Boolean = True)

        X = Punkt.X_Koordinate_GPS
        Y = Punkt.Y_Koordinate_GPS
        Z = Punkt.Z_Koordinate_GPS - Antennenhöhe - Globale_Objekte.Parameter.GPS_Höhenoffset
        If Geoidundulation_anbringen Then  'Geoid, sofern (noch) keine Geoidhöhe erfasst wurde
            ' An undulation of 0 counts as "not yet looked up". Only then is it fetched and stored
            ' on the point, so later calls reuse it without a database query.
            If Punkt.Geoidundulation = 0 Then
                ' A closed geoid database is opened only for this lookup and closed again; an
                ' already open one is left open for the caller that opened it.
                If Geoid_Höhen_SQLite.Geoid_DB_geöffnet = False Then
                    Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)
                    Punkt.Geoidundulation = Geoid_Höhen_SQLite.Geoid_Höhe(Punkt.Y_Koordinate_GPS, Punkt.X_Koordinate_GPS, False)
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                Else
                    Punkt.Geoidundulation = Geoid_Höhen_SQLite.Geoid_Höhe(Punkt.Y_Koordinate_GPS, Punkt.X_Koordinate_GPS, False)
                End If
            End If
            Z = Z - Punkt.Geoidundulation
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list entry at `Position_aktuell` from the form fields plus the measurement data
    ''' of the existing entry, then replaces the entry. It can also recompute coordinates, ask about
    ''' averaging duplicate measurements, show control-point differences and save to the point
    ''' store. The flags let `Punkte_neu_berechnen` reuse it without repeating the coordinate work
    ''' it has already done.
    ''' </summary>
    Private Sub Angezeigten_GPS_Punkt_in_Liste_aktualisieren(Optional ByVal Punktspeicher_updaten As Boolean = True,
                                                    Optional ByVal Mittelungsabfrage_ggf_anzeigen As Boolean = True,
                                                    Optional ByVal Neuberechnung_läuft As Boolean = False,
                                                    Optional ByVal Koordinaten_neu_berechnen As Boolean = True)

        Dim Punkt_aktuell As New GPS_Punkt(0)

        Punkt_aktuell.PNR = CStr(txtPNR_N.Value)
        ' An empty number field yields Nothing; "0" stands for an unnumbered point, which the save
        ' step at the end skips.
        If Punkt_aktuell.PNR Is Nothing Then
            Punkt_aktuell.PNR = "0"
        End If
        Punkt_aktuell.SY = CStr(txtSY.Value)
        Punkt_aktuell.ABM = CStr(txtABM.Value)
        Punkt_aktuell.OA = CStr(cmbOA.Value)
        Punkt_aktuell.OA_SelectedIndex = cmbOA.SelectedIndex
        Punkt_aktuell.GST = CStr(txtGST.Value)
        Punkt_aktuell.DES = CStr(txtDES.Value)
        Punkt_aktuell.KST = CStr(txtKST.Value)
        ' An SH of 0 means no height was typed in; any other value replaces the computed Z further
        ' down.
        Punkt_aktuell.SH = CDbl(txtSH.Value)
        Punkt_aktuell.Bemerkung = CStr(txtBemerkungZielpunkt.Value)
        Punkt_aktuell.Punktcode_SelectedIndex = Punktcode_in_Combobox
        Punkt_aktuell.Antennenhöhe = CDbl(txtAntennenhöhe.Value)

        If Koordinaten_neu_berechnen = True Then
            ' The computed Y/X/Z are written straight back into the stored entry through the ByRef
            ' parameters, using the antenna height from the form.
            ermittle_Koordinaten_aus_GPS_Messung(_GPS_Punkte.Item(Position_aktuell), Punkt_aktuell.Antennenhöhe,
                                _GPS_Punkte.Item(Position_aktuell).Y_Koordinate,
                                _GPS_Punkte.Item(Position_aktuell).X_Koordinate,
                                _GPS_Punkte.Item(Position_aktuell).Z_Koordinate, Globale_Objekte.Parameter.Geoidundulation_SQLite_anbringen)
            ' Tries to refresh `_letzte_Höhendifferenz` from reference heights without saving. If
            ' that fails, the last valid difference stays in place and is applied below; 0 means
            ' none. Example: Z 200.500 with a difference of 0.120 becomes 200.380.
            Höhendifferenz_anhand_Referenzhöhen(False) 'versuche Höhendifferenz aus Pregeo-Bearbeitung hier zu ermitteln
            If Me._letzte_Höhendifferenz <> 0 Then
                _GPS_Punkte.Item(Position_aktuell).Z_Koordinate -= Me._letzte_Höhendifferenz 'noch letzte Höhendifferenz anbringen
            End If
        End If

        Punkt_aktuell.X_Koordinate_GPS = _GPS_Punkte.Item(Position_aktuell).X_Koordinate_GPS
        Punkt_aktuell.Y_Koordinate_GPS = _GPS_Punkte.Item(Position_aktuell).Y_Koordinate_GPS
        Punkt_aktuell.Z_Koordinate_GPS = _GPS_Punkte.Item(Position_aktuell).Z_Koordinate_GPS

        Punkt_aktuell.X_Koordinate = _GPS_Punkte.Item(Position_aktuell).X_Koordinate
        Punkt_aktuell.Y_Koordinate = _GPS_Punkte.Item(Position_aktuell).Y_Koordinate
        If Punkt_aktuell.SH = 0 Then 'bei Eingabe der SH wird Z_Koordinate dort vorgegeben!
            Punkt_aktuell.Z_Koordinate = _GPS_Punkte.Item(Position_aktuell).Z_Koordinate
        Else
            Punkt_aktuell.Z_Koordinate = Punkt_aktuell.SH
        End If
        Punkt_aktuell.Geoidundulation = _GPS_Punkte.Item(Position_aktuell).Geoidundulation

        Punkt_aktuell.Bemerkung_intern = _GPS_Punkte.Item(Position_aktuell).Bemerkung_intern
        Punkt_aktuell.Bemerkung_zur_Absteckung = _GPS_Punkte.Item(Position_aktuell).Bemerkung_zur_Absteckung

        If Koordinaten_neu_berechnen = True OrElse Neuberechnung_läuft = True Then
            ' Mivimextion applies only when the raw-derived coordinates were rebuilt just
            ' before (here or in Punkte_neu_berechnen). Skipping both flags copies already
            ' transformed coordinates unchanged, so they are never transformed twice.
            If Mivimextionssatz_für_GPS IsNot Nothing Then
                Mivimextionssatz_für_GPS.Transformiere_Einzelpunkt(Punkt_aktuell.X_Koordinate, Punkt_aktuell.Y_Koordinate, Punkt_aktuell.Z_Koordinate)
            End If
        End If

        Punkt_aktuell.BerechnungsschrittID = _GPS_Punkte.Item(Position_aktuell).BerechnungsschrittID
        Punkt_aktuell.Anzahl_der_Epochen = _GPS_Punkte.Item(Position_aktuell).Anzahl_der_Epochen
        Punkt_aktuell.Datum = _GPS_Punkte.Item(Position_aktuell).Datum
        Punkt_aktuell.PDOP = _GPS_Punkte.Item(Position_aktuell).PDOP
        Punkt_aktuell.HDOP = _GPS_Punkte.Item(Position_aktuell).HDOP
        Punkt_aktuell.VDOP = _GPS_Punkte.Item(Position_aktuell).VDOP
        Punkt_aktuell.KQ2D = _GPS_Punkte.Item(Position_aktuell).KQ2D
        Punkt_aktuell.KQ3D = _GPS_Punkte.Item(Position_aktuell).KQ3D
        Punkt_aktuell.Genauigkeit_Höhe = _GPS_Punkte.Item(Position_aktuell).Genauigkeit_Höhe
        Punkt_aktuell.SV = _GPS_Punkte.Item(Position_aktuell).SV
        Punkt_aktuell.VRS = _GPS_Punkte.Item(Position_aktuell).VRS


        ' The raw measurement data of the old entry are released, because the new point that
        ' replaces it does not carry them over.
        _GPS_Punkte.Item(Position_aktuell).Messdaten.Clear()
        _GPS_Punkte.Item(Position_aktuell).Messdaten.TrimExcess()

        ' Points whose line function is "line point" cannot carry an arc function, so it is reset
        ' before the capture list is attached to the point.
        For Each Linienerfassung As Linienerfassung In _Linienerfassungen
            If Linienerfassung.Linienfunktion = Linienerfassung.eLinienfunktion.Linienpunkt Then
                Linienerfassung.Bogenfunktion = Linienerfassung.eBogenfunktion.ohne
            End If
        Next

        Punkt_aktuell.Linienerfassungen = _Linienerfassungen

        Punkt_aktuell.Foto_Dateinamen.Clear()
        ' The photo names are copied into the point's own list rather than sharing the form's
        ' list.
        Punkt_aktuell.Foto_Dateinamen.AddRange(_Foto_Dateinamen)
        Punkt_aktuell.Schrägmessung_durchgeführt = _Schrägmessung_durchgeführt

        _GPS_Punkte.Item(Position_aktuell) = Punkt_aktuell
        Punkt_aktuell = _GPS_Punkte.Item(Position_aktuell)

        Dim Mittelung As Boolean
        If Mittelungsabfrage_ggf_anzeigen = True Then
            ' The averaging check only runs when the caller allows the prompt; otherwise
            ' `Mittelung` stays False.
            Mittelung = GPS_Punkte_Mittelung_prüfen(Punkt_aktuell.PNR)
        End If

        If Mittelung = True Then 'Mittelung: Es wurde schon ein Punkt aufgenommen, der übernommen wird! (auch wenn keine Pregeo-Neuauswertung); es gibt den Hinweis auf doppelte Aufnahme

            ' If the re-evaluation was cancelled during the averaging check, the method stops
            ' here: no control dialogs, no save and no height-difference update for this point.
            If Neuauswertung_wurde_abgebrochen Then
                Exit Sub 'Abbruch!
            End If
            Punkt_aktuell.Punktcode_SelectedIndex = _GPS_Punkte.Item(Position_aktuell).Punktcode_SelectedIndex
        Else
            Select Case Punktcode_in_Combobox
                Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                    'Differenzen zwischen Kontrollpunkt gemessenen Koordinaten und aktualisierten Koordinaten (aus Bearbeitungsmodus) in einer Messagebox anzeigen
                    'bei automatischer Bearbeitung könnte so auch manuell eine Abfrage hierzu erfolgen
                    If _Bearbeiten_Automatik_mit_Info = True OrElse _Bearbeiten_Modus = False Then
                        'Soll ausgeführt werden: Wenn kein Bearbeiten aktiviert ist, oder bei Bearbeiten aktiviert und zusätzliche Info aktiviert ist
                        If Punkt_aktuell.X_Koordinate <> 0 OrElse Punkt_aktuell.Y_Koordinate <> 0 Then 'nur bei gültigen Koordinaten durchführen
                            If Mittelungsabfrage_ggf_anzeigen Then 'wird bei Neuauswertung_wurde_abgebrochen nicht ausgeführt, da PNR noch nicht gemessen/gerechnet wurde! Problemumgehung: -*kein* Dialog anzeigen, wenn Punktcodewechsel und Punkt noch keine Koordinaten hat!
                                Dim aktuelle_berechnete_Koordinaten As Punkt
                                ' The stored point is read to compare its current NEU coordinates
                                ' with the freshly computed ones. Differences are then shown
                                ' relative to the ALT coordinates, and only if ALT position or ALT
                                ' height exists.
                                aktuelle_berechnete_Koordinaten = Funktionen.Ermittle_Punkt_zu_PNR(Punkt_aktuell.PNR, -1) 'letzten Punkt zu PNR ermitteln
                                If aktuelle_berechnete_Koordinaten IsNot Nothing Then
                                    Dim bisheriges_Lage_ALT_Objekt As Lage = Nothing
                                    Dim bisheriges_Höhe_ALT_Objekt As Höhe = Nothing
                                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(aktuelle_berechnete_Koordinaten, bisheriges_Lage_ALT_Objekt, bisheriges_Höhe_ALT_Objekt, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False, True, True)
                                    'Alt-Koordinaten vorausgesetzt, sonst kein Vorhandener Wert -> kein Vergleich möglich!
                                    If bisheriges_Lage_ALT_Objekt IsNot Nothing OrElse bisheriges_Höhe_ALT_Objekt IsNot Nothing Then
                                        'mindestens Lage ODER Höhe muss vorhanden sein (nicht und!)!
                                        Dim bisheriges_Lage_NEU_Objekt As Lage = Nothing
                                        Dim bisheriges_Höhe_NEU_Objekt As Höhe = Nothing
                                        Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(aktuelle_berechnete_Koordinaten, bisheriges_Lage_NEU_Objekt, bisheriges_Höhe_NEU_Objekt, Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST, False, True, True)
                                        ' The dialog appears unless both a NEU position and a NEU
                                        ' height exist and both match the current values after
                                        ' rounding by `fns`. A missing NEU position or NEU height
                                        ' always counts as different.
                                        Dim berechnete_Koordinaten_unterschiedlich As Boolean = False
                                        If bisheriges_Lage_NEU_Objekt IsNot Nothing Then
                                            If bisheriges_Lage_NEU_Objekt.X <> fns(Punkt_aktuell.X_Koordinate) OrElse bisheriges_Lage_NEU_Objekt.Y <> fns(Punkt_aktuell.Y_Koordinate) Then
                                                berechnete_Koordinaten_unterschiedlich = True
                                            End If
                                        Else
                                            berechnete_Koordinaten_unterschiedlich = True
                                        End If
                                        If berechnete_Koordinaten_unterschiedlich = False AndAlso bisheriges_Höhe_NEU_Objekt IsNot Nothing Then
                                            If fns(bisheriges_Höhe_NEU_Objekt.cs) <> fns(Punkt_aktuell.Z_Koordinate) Then
                                                berechnete_Koordinaten_unterschiedlich = True
                                            End If
                                        Else
                                            berechnete_Koordinaten_unterschiedlich = True
                                        End If
                                        If berechnete_Koordinaten_unterschiedlich = True Then
                                            ' When an ALT value is missing, the difference starts
                                            ' from the raw coordinate itself, because nothing is
                                            ' subtracted from it.
                                            Dim Diff_X = Punkt_aktuell.X_Koordinate
                                            If bisheriges_Lage_ALT_Objekt IsNot Nothing Then
                                                Diff_X -= bisheriges_Lage_ALT_Objekt.X
                                            End If ' else -> kein ALT_OBJEKT für Punkt-vergleich vorausgesetzt! (nur NEU-Koordinaten sind keine Differenz!)
                                            Dim Diff_Y = Punkt_aktuell.Y_Koordinate
                                            If bisheriges_Lage_ALT_Objekt IsNot Nothing Then
                                                Diff_Y -= bisheriges_Lage_ALT_Objekt.Y
                                            End If
                                            Dim Diff_Z = Punkt_aktuell.Z_Koordinate
                                            If bisheriges_Höhe_ALT_Objekt IsNot Nothing Then
                                                Diff_Z -= bisheriges_Höhe_ALT_Objekt.cs
                                            End If ' else ->  kein ALT_OBJEKT für Punkt-vergleich vorausgesetzt! (nur NEU-Koordinaten sind keine Differenz!)
                                            ' The sign is flipped, so the shown deltas are ALT
                                            ' minus measured. Example: measured X 1000.020, ALT X
                                            ' 1000.000 gives ΔX −0.020.
                                            Diff_X *= -1
                                            Diff_Y *= -1
                                            Diff_Z *= -1
                                            Dim suchmesskriterium As Double = Diff_X
                                            ' An exactly zero ΔX is replaced by 1e-17 (the Long
                                            ' literal evaluates to that), which leaves the
                                            ' computed S practically unchanged.
                                            If suchmesskriterium = 0 Then suchmesskriterium = 1 / 100000000000000000L
                                            ' S combines ΔY and ΔX as a planar distance, then
                                            ' divides by the `QStr` parameter from
                                            ' `NorbeTia.Formeln.Rechenparameter`.
                                            Dim Strecke_Sollwert_Achse = Math.Sqrt(Diff_Y * Diff_Y + suchmesskriterium * suchmesskriterium) / NorbeTia.Formeln.Rechenparameter.QStr
                                            Dim Nachricht = "Differenzen zu PNR " & Punkt_aktuell.PNR & Environment.NewLine & Environment.NewLine _
                                                & "ΔY: " & fns(Diff_Y).ToString("0.000") & Environment.NewLine _
                                                & "ΔX: " & fns(Diff_X).ToString("0.000") & Environment.NewLine _
                                                & "ΔZ: " & fns(Diff_Z).ToString("0.000") & Environment.NewLine _
                                                & Environment.NewLine & " S: " & fns(Strecke_Sollwert_Achse).ToString("0.000")
                                            ' A plain OK box is used when not in automatic mode
                                            ' with info. In automatic mode with info, a choice
                                            ' list appears instead, and any answer other than the
                                            ' first button switches off further info dialogs for
                                            ' the rest of the run.
                                            If _Bearbeiten_Automatik_mit_Info = False Then
                                                'Info Ausgeben -> Dialogfenster, kein warten und kein Warnton!
                                                Messagebox_mit_Standardbuttons_anzeigen(Nachricht, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                                            Else 'automatischer Bearbeitungsmodus mit Info_Abfrage -> *keine* Warten -> zum Dialogfenster
                                                If Messagebox_mit_Auswahlliste_anzeigen(Nachricht, 0, {frmMesswerte_Editieren.msgtxt_Button_OK, frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                                    _Bearbeiten_Automatik_mit_Info = False
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
        End If

        ' Runs independently of the averaging result, for control points and the two other check
        ' codes. It uses the same display condition as above, so in manual edit mode, where the
        ' info flag is False, no difference check is shown.
        Select Case Punktcode_in_Combobox
            Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt, Berechnungsschritt.mögliche_Punktcodes.Abmarkungskontrolle, Berechnungsschritt.mögliche_Punktcodes.GNSS_Kontrolle
                'Differenzen zwischen zu berechnenden Koordinaten und aktualisierten Koordinaten (aus Bearbeitungsmodus) in einer Messagebox anzeigen
                'bei automatischer Bearbeitung könnte so auch manuell eine Abfrage hierzu erfolgen
                If _Bearbeiten_Automatik_mit_Info = True OrElse _Bearbeiten_Modus = False Then 'Soll ausgeführt werden: Wenn kein Bearbeiten aktiviert ist, oder bei Bearbeiten aktiviert und Info-Ausgabeaktiviert sind
                    Kontrollpunkt_Differenzen_prüfen(Punkt_aktuell.PNR,
                        Globale_Objekte.Parameter.LST, Globale_Objekte.Parameter.HST,
                        Punkt_aktuell.Y_Koordinate, Punkt_aktuell.X_Koordinate, Punkt_aktuell.Z_Koordinate, _Bearbeiten_Automatik_mit_Info)
                End If
        End Select


        ' Saving needs a real point number; empty and the "0" placeholder are skipped even when
        ' saving was requested.
        If Punktspeicher_updaten = True AndAlso Punkt_aktuell.PNR <> "" AndAlso Punkt_aktuell.PNR <> "0" Then

            Punkt_im_Punktspeicher_speichern(Punkt_aktuell, Mittelung)

        End If


        ' During a full recompute the height difference was already refreshed once before the
        ' loop, so it is not recomputed and saved again per point.
        If Neuberechnung_läuft = False Then
            Höhendifferenz_anhand_Referenzhöhen(Not Nicht_Speichern)
        End If

    End Sub

#End Region


#Region "    Initialisieren des  Formulares "

    ''' <summary>
    ''' Loads a stored calculation for editing. `Automatik` recomputes and resaves all GNSS points
    ''' at once and then leaves edit mode. `Infos_Ausgeben` goes in as the wish for info dialogs in
    ''' automatic mode and comes back as whether they are still enabled, because the user can switch
    ''' them off during the run.
    ''' </summary>
    Public Sub Initialisiere_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung, ByVal Automatik As Boolean, ByRef Infos_Ausgeben As Boolean)

        ' The wait cursor is reset at the end only if this method set it, so a caller that already
        ' shows it keeps it.
        Dim Cursor_wait_bereits_aktiv = (Cursor.Current Is Cursors.WaitCursor)
        If Cursor_wait_bereits_aktiv = False Then Cursor_Waitcursor()

        _Bearbeiten_Modus = True
        _Berechnung_zum_Bearbeiten = Berechnung_zum_Bearbeiten

        _Bearbeiten_Automatikmodus = Automatik
        ' In manual mode the info flag is False. With `_Bearbeiten_Modus` True, the control-point
        ' difference checks are therefore skipped while editing.
        _Bearbeiten_Automatik_mit_Info = If(Automatik = True, Infos_Ausgeben, False) 'immer Infos ausgeben, wenn nicht automatisch durchgeführt wird!

        DetailView1.BackgroundImage = Image_Korrekturmodus

        Combobox_optionale_Punktcodes_ergänzen(cmbPunktcode, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen, 1)

        ' Clears the form, the point list, the counter and the last height difference, so nothing
        ' from a previous calculation leaks into the loaded one.
        Me.Leeren(False)
        _GPS_Punkte.Clear()
        _GPS_Punkte.TrimExcess()
        Me.Anzahl_Punkte_berechnet = 0
        _letzte_Höhendifferenz = 0

        If myfrmMivimextion IsNot Nothing Then
            myfrmMivimextion.Neuauswertung_wurde_abgebrochen = False
        End If

        'Achsabsteckung
        If _Achsabsteckung_Achsen Is Nothing Then
            cmbAchse.Clear()
            Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
        End If

        Dim ctrlBitteWarten_control As ctrlBitteWarten = Nothing
        If Not Automatik Then
            Dim Anzahl_Messungsschritte As Integer
            Anzahl_Messungsschritte = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Berechnung_zum_Bearbeiten.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen)

            ' A progress display is used only for manual loading of more than 100 GNSS steps; the
            ' automatic path and small calculations load without it.
            If Anzahl_Messungsschritte > 100 Then
                'Laderoutine kann mit Abbruch Funktion ausgestattet werden!
                ctrlBitteWarten_control = New ctrlBitteWarten
                ctrlBitteWarten_control.Starten(myfrmMesswerteEditieren, Anzahl_Messungsschritte, "lese GPS-Punkte", "Bitte warten...", False, False)
            End If
        End If

        'Einlesen
        Dim Anzahl_Punkte As Integer = 0
        Dim Berechnungschritt_Liste As List(Of Berechnungsschritt)
        Berechnungschritt_Liste = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID) 'nur diese sind vorhanden
        ' Steps are read in the order the database returns them. Only GNSS capture steps become
        ' points, and the one with the initial values restores the form settings; every other step
        ' type is ignored.
        For i As Integer = 0 To Berechnungschritt_Liste.Count - 1 'alle Schritte durchlaufen, also Punkte mit Koordinatenbedeutung und GPS nur extrahieren!
            Select Case Berechnungschritt_Liste.Item(i).Typ
                Case Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen

                    Dim Punkt As GPS_Punkt = Lese_Berechnungsschritt_GPS_Punkt(Berechnungschritt_Liste.Item(i))
                    _GPS_Punkte.Add(Punkt) 'derzeit noch mit Berechnung_zum_Bearbeiten => kein Identitätsproblem -> ansonsten 2. Punkt verbinden!

                    If ctrlBitteWarten_control IsNot Nothing Then
                        Anzahl_Punkte += 1
                        ' Progress is advanced in blocks of 5; a remainder under 5 is not reported
                        ' before the display is stopped.
                        If Anzahl_Punkte >= 5 Then
                            'für Verlaufsanzeige nur alle 5 Schritte aktualisieren!
                            ctrlBitteWarten_control.PerformStep(Anzahl_Punkte)
                            Anzahl_Punkte = 0
                        End If
                    End If

                Case Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte
                    Lese_Berechnungsschritt_Ausgangswerte(Berechnungschritt_Liste.Item(i))
                    _Berechnung_Ausgangswerte = Berechnungschritt_Liste.Item(i)

                Case Else
                    ' Schritt und Eigenschaften sind für die Berechnung irrelevant!
            End Select
        Next

        If ctrlBitteWarten_control IsNot Nothing Then
            ctrlBitteWarten_control.Stoppen()
            ctrlBitteWarten_control.Dispose()
        End If

        ' `Double.MinValue` signals that no height difference could be determined. Edit mode is
        ' dropped, and the form continues as a normal capture without a recompute.
        If Höhendifferenz_anhand_Referenzhöhen(False) = Double.MinValue Then
            'Höhendifferenz konnte nicht ermittelt werden -> In diesem Fall keine Neuauswertung möglich -> Fehlermeldung bereits kommuniziert!
            _Berechnung_zum_Bearbeiten = Nothing
            _Berechnung_Ausgangswerte = Nothing
            _Bearbeiten_Modus = False
            _Bearbeiten_Automatikmodus = False
            _Berechnung_zum_Bearbeiten = Nothing
            DetailView1.BackgroundImage = Nothing

            Infos_Ausgeben = _Bearbeiten_Automatik_mit_Info
        Else
            ' At least one entry is guaranteed so that `Position_aktuell` is a valid index; an
            ' empty calculation gets a blank point. The last point is shown first.
            If _GPS_Punkte.Count > 0 Then
                Position_aktuell = _GPS_Punkte.Count - 1
            Else
                _GPS_Punkte.Add(New GPS_Punkt(0))
                Position_aktuell = 0
            End If
            Aktuellen_GPS_Punkt_anzeigen(False)

            DetailView1.CurrentPageIndex = 1 'Letzte Seite (Punkterfassung) aktivieren
            cmdHinzu.Focus()

            If Automatik Then
                ' The geoid database is kept open for the whole batch, because
                ' `Punkte_neu_berechnen` queries it for every point directly and would otherwise
                ' pay an open/close per point.
                Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)
                Punkte_neu_berechnen(True)
                Geoid_Höhen_SQLite.Geoid_DB_schließen()
                _Berechnung_zum_Bearbeiten = Nothing
                _Berechnung_Ausgangswerte = Nothing
                _Bearbeiten_Modus = False
                _Bearbeiten_Automatikmodus = False
                _Berechnung_zum_Bearbeiten = Nothing
                DetailView1.BackgroundImage = Nothing

                Infos_Ausgeben = _Bearbeiten_Automatik_mit_Info
            End If
        End If

        If Cursor_wait_bereits_aktiv = False Then Cursor_Default()
    End Sub

    ''' <summary>
    ''' Recomputes and resaves every entry in list order. Each point is shown in the form, its
    ''' coordinates are derived from its raw GNSS values, and the form is written back. The original
    ''' position is restored at the end. The geoid database must be open, as the automatic path in
    ''' `Initialisiere_Berechnung` ensures.
    ''' </summary>
    Private Sub Punkte_neu_berechnen(Optional ByVal Höhendifferenz_neu_berechnen As Boolean = True)

        DetailView1.SuspendRedraw()

        If Höhendifferenz_neu_berechnen Then Höhendifferenz_anhand_Referenzhöhen(False) 'Höhendifferenz update, wenn möglich

        Dim Position_ursprünglich As Integer = Position_aktuell 'aktuelle Position
        ' All saves run inside one database transaction. The commit after the Try/Catch also runs
        ' when a point failed and the loop stopped early.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin() 'Schnelleres Aktualisieren der Punkte!
        Try
            For i As Integer = 0 To _GPS_Punkte.Count - 1
                Position_aktuell = i
                ' Loading the point into the form first makes the antenna height and attribute
                ' fields used below belong to this point.
                Aktuellen_GPS_Punkt_anzeigen(True)
                ' The undulation is always fetched anew, so the check for 0 in
                ' `ermittle_Koordinaten_aus_GPS_Messung` does not reuse an old value.
                _GPS_Punkte.Item(Position_aktuell).Geoidundulation = Geoid_Höhen_SQLite.Geoid_Höhe(_GPS_Punkte.Item(Position_aktuell).Y_Koordinate_GPS,
                                                                                                   _GPS_Punkte.Item(Position_aktuell).X_Koordinate_GPS, False)

                ermittle_Koordinaten_aus_GPS_Messung(_GPS_Punkte.Item(Position_aktuell), txtAntennenhöhe.Value,
                                                     _GPS_Punkte.Item(Position_aktuell).Y_Koordinate,
                                                     _GPS_Punkte.Item(Position_aktuell).X_Koordinate,
                                                     _GPS_Punkte.Item(Position_aktuell).Z_Koordinate, Globale_Objekte.Parameter.Geoidundulation_SQLite_anbringen)
                If Me._letzte_Höhendifferenz <> 0 Then
                    _GPS_Punkte.Item(Position_aktuell).Z_Koordinate -= Me._letzte_Höhendifferenz 'noch letzte Höhendifferenz anbringen
                End If

                'Punkte Neuberechnen (nur diese, die hier direkt und nicht indirekt erscheinen bzw. sich hier aktualisieren lassen: GPS, Topo, Kontrollmessungen, Kontrollpunkt!)
                Angezeigten_GPS_Punkt_in_Liste_aktualisieren(True, True, True, False)
                ' A cancelled re-evaluation during the averaging check stops the whole batch;
                ' points after it keep their previous values.
                If Neuauswertung_wurde_abgebrochen Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Neuberechnung der GPS-Punkte!")
        End Try
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
        Position_aktuell = Position_ursprünglich
        Aktuellen_GPS_Punkt_anzeigen(False)

        DetailView1.ResumeRedraw()
    End Sub

    ''' <summary>
    ''' Restores the form settings stored in the initial-values step: the topography mode, then the
    ''' start and end points of the axis stake-out with their ALT/NEU marker in `Tag`.
    ''' </summary>
    Private Sub Lese_Berechnungsschritt_Ausgangswerte(ByVal Schritt As Berechnungsschritt)

        cmbTopografieModus.SelectedIndex = If(Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Topographie) = True, 1, 0)

        Try
            txtSG_Punkt_A.Value = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1)
            ' The ALT/NEU distinction of the stored point number is checked before its flag is
            ' read into `Tag`.
            Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(Schritt, Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1, Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1_ist_Altpunkt)
            txtSG_Punkt_A.Tag = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR1_ist_Altpunkt)
            txtSG_Punkt_E.Value = Schritt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2)
            Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(Schritt, Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2, Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2_ist_Altpunkt)
            txtSG_Punkt_E.Tag = Schritt.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Achsabsteckung_PNR2_ist_Altpunkt)

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Lesen der Ausgangswerte der Berechnung!")
        End Try

        ' The focus-lost handlers are called directly so both axis points are processed as if
        ' typed in; this also happens when reading the values failed.
        txtPNR_LostFocus(txtSG_Punkt_A, New Renvaren.Controls.DetailView.ItemEventArgs())
        txtPNR_LostFocus(txtSG_Punkt_E, New Renvaren.Controls.DetailView.ItemEventArgs())
    End Sub

#End Region


End Class
