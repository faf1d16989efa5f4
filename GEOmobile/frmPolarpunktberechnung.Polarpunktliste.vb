' Keeps the form's list of polar points (_Polarpunkte) in step with what the form shows, and
' handles stepping through and adding points. The central routine reads every field from the
' controls into a fresh Polarpunkt, writes it over the entry at Position_aktuell and runs
' Berechnen. It then checks the result against averaging rules or stored coordinates and saves the
' point to the point store. The left, right and add handlers each call that routine before they
' change Position_aktuell or call Neupunkt_hinzu, because it always writes to the current
' position. Messung_läuft, the edit-mode flags and the globals from the last instrument
' measurement are shared state that gates or feeds these steps.
Imports GEO_mobile.Berechnungsschritt
Imports MideVo_Controls
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Basis
Imports NorbeTia.Formeln.Rechenparameter
Imports NorbeTia.Tachymeter.Globale_Objekte

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form



    ''' <summary>
    ''' Rebuilds the displayed point from the controls. Fields the form cannot show are carried over
    ''' from the old entry: the staking remark, coordinates, BerechnungsschrittID and the
    ''' second-face readings. alle_Punkte_Prüfen=False lets the difference report run even when
    ''' nothing changed, and no transaction is opened. Punktspeicher_updaten=False skips saving to
    ''' the store. Infos_zur_letzten_Messung_berücksichtigen=False keeps the stored prism, PPM, date
    ''' and prism name instead of the last measurement's values.
    ''' </summary>
    Private Sub Angezeigten_Polarpunkt_in_Liste_aktualisieren(Optional ByVal alle_Punkte_Prüfen As Boolean = True,
                                                              Optional ByVal Punktspeicher_updaten As Boolean = True,
                                                              Optional ByVal Infos_zur_letzten_Messung_berücksichtigen As Boolean = True)
        Try

            'einsammeln
            Dim Polarpunkt As New Polarpunkt(_Default_LST, _Default_HST, 0)

            Polarpunkt.PNR = CType(txtPNR_N.Value, String)
            ' An empty PNR box becomes "0". The later checks treat "" and "0" alike as "no number"
            ' and skip the difference report and the store update.
            If Polarpunkt.PNR Is Nothing = True Then Polarpunkt.PNR = "0"
            Polarpunkt.SY = CType(txtSY.Value, String)
            Polarpunkt.ABM = CType(txtABM.Value, String)
            Polarpunkt.OA = CType(cmbOA.Value, String)
            Polarpunkt.OA_SelectedIndex = cmbOA.SelectedIndex
            Polarpunkt.GST = CType(txtGST.Value, String)
            Polarpunkt.DES = CType(txtDES.Value, String)
            Polarpunkt.KST = CType(txtKST.Value, String)
            Polarpunkt.Bemerkung = CType(txtBemerkungZielpunkt.Value, String)

            ' The staking remark is not editable here, so it is taken from the entry being
            ' replaced.
            Polarpunkt.Bemerkung_zur_Absteckung = _Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung

            Polarpunkt.Punktcode_SelectedIndex = Punktcode_in_Combobox

            Polarpunkt.Messdaten.R = CType(txtR.Value, Double)
            Polarpunkt.Messdaten.S = CType(txtS.Value, Double)
            Polarpunkt.Messdaten.Z = CType(txtZ.Value, Double)
            Polarpunkt.Messdaten.Exz_Lin = CType(txtLEH.Value, Double)
            Polarpunkt.Messdaten.Exz_Seit = CType(txtSE.Value, Double)
            Polarpunkt.Reflektorhöhe = CType(txtReflektorhöhe.Value, Double)

            ' Coordinates come from the existing entry, not from controls; Berechnen recomputes
            ' them once the entry is replaced.
            Polarpunkt.X_Koordinate = fns(_Polarpunkte(Position_aktuell).X_Koordinate)
            Polarpunkt.Y_Koordinate = fns(_Polarpunkte(Position_aktuell).Y_Koordinate)
            Polarpunkt.Z_Koordinate = fns(_Polarpunkte(Position_aktuell).Z_Koordinate)

            Polarpunkt.Ziel_ALT_Koordinaten = CType(txtPNR_N.Tag, Boolean)

            ' Values from the last instrument measurement take priority when set. Double.MinValue
            ' and the default date mean that no new value arrived, and the stored value is kept
            ' instead.
            If Infos_zur_letzten_Messung_berücksichtigen = True Then
                If Tachymeter_letzte_Messung_Prismenkonstante = Double.MinValue Then
                    Polarpunkt.Messung_Prismenkonstante = _Polarpunkte(Position_aktuell).Messung_Prismenkonstante
                Else
                    Polarpunkt.Messung_Prismenkonstante = Tachymeter_letzte_Messung_Prismenkonstante
                End If

                If Tachymeter_letzte_Messung_PPM = Double.MinValue Then
                    Polarpunkt.Messung_PPM = _Polarpunkte(Position_aktuell).Messung_PPM
                Else
                    ' The PPM value from the instrument is passed through Runden with one decimal
                    ' before storing.
                    Polarpunkt.Messung_PPM = Runden(Tachymeter_letzte_Messung_PPM, 1)
                End If

                ' #12:00:00 AM# is the default Date value, so any other date means a measurement
                ' date was recorded. The prism name is taken from the same source as the date.
                If Tachymeter_letzte_Messung_Datum <> #12:00:00 AM# Then
                    Polarpunkt.Messung_Datum = Tachymeter_letzte_Messung_Datum
                    Polarpunkt.Messung_Prismenname = Tachymeter_letzte_Messung_Prismenname
                Else
                    Polarpunkt.Messung_Datum = _Polarpunkte(Position_aktuell).Messung_Datum
                    Polarpunkt.Messung_Prismenname = _Polarpunkte(Position_aktuell).Messung_Prismenname
                End If
                ' The measurement globals are reset after being consumed, so the same prism, PPM
                ' and date are not applied to another point on the next call.
                letzte_Messung_globale_Infos_zurücksetzen()
            Else
                Polarpunkt.Messung_Prismenkonstante = _Polarpunkte(Position_aktuell).Messung_Prismenkonstante
                Polarpunkt.Messung_PPM = _Polarpunkte(Position_aktuell).Messung_PPM
                Polarpunkt.Messung_Datum = _Polarpunkte(Position_aktuell).Messung_Datum
                Polarpunkt.Messung_Prismenname = _Polarpunkte(Position_aktuell).Messung_Prismenname
            End If


            ' In portrait layout the eccentricities come from the portrait boxes and override the
            ' values just read from txtLEH and txtSE.
            If Funktionen.ist_Hochformat_Bildschirm = True Then
                Polarpunkt.Messdaten.Exz_Lin = CType(txtLEH_Hochformat.Value, Double)
                Polarpunkt.Messdaten.Exz_Seit = CType(txtSE_Hochformat.Value, Double)
            End If


            ' For connection targets outside edit mode, the ALT/NEU flag is checked against the
            ' store. If the preferred set gives neither position nor height, the other set is
            ' tried, and the flag is switched when that one gives something. Example: flag True,
            ' ALT finds nothing, NEU finds a height, so the flag becomes False. If both sets are
            ' empty, the flag stays as it was.
            If _Bearbeiten_Modus = False Then
                Select Case Polarpunkt.Punktcode_SelectedIndex
                    Case mögliche_Punktcodes.Anschluss_YX, mögliche_Punktcodes.Anschluss_Z, mögliche_Punktcodes.Anschluss_YXZ

                        'Prüfen ob ALT / NEU
                        Dim Position As Integer = -1
                        Dim Ziel_Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Polarpunkt.PNR, Position)

                        Dim Lage_Standard As Lage = Nothing
                        Dim Höhe_Standard As Höhe = Nothing

                        If Polarpunkt.Ziel_ALT_Koordinaten = True Then
                            Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                            If Lage_Standard Is Nothing = True AndAlso Höhe_Standard Is Nothing = True Then
                                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                                If Lage_Standard Is Nothing = False OrElse Höhe_Standard Is Nothing = False Then Polarpunkt.Ziel_ALT_Koordinaten = False
                            End If
                        Else
                            Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                            If Lage_Standard Is Nothing = True AndAlso Höhe_Standard Is Nothing = True Then
                                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                                If Lage_Standard Is Nothing = False OrElse Höhe_Standard Is Nothing = False Then Polarpunkt.Ziel_ALT_Koordinaten = True
                            End If
                        End If
                End Select
            End If

            ' The step ID links the point to its saved calculation step, which the averaging
            ' branch loads and rewrites from the database.
            Polarpunkt.BerechnungsschrittID = _Polarpunkte(Position_aktuell).BerechnungsschrittID

            ' Line entries marked as Linienpunkt have their arc function reset to ohne before the
            ' collection is attached to the point.
            For Each Linienerfassung In _Linienerfassungen
                If Linienerfassung.Linienfunktion = Linienerfassung.eLinienfunktion.Linienpunkt Then
                    Linienerfassung.Bogenfunktion = Linienerfassung.eBogenfunktion.ohne
                End If
            Next


            Polarpunkt.Linienerfassungen = _Linienerfassungen


            '----------
            'Fotos werden nur gespeichert, aber nicht eingelsen (nur gespeicherte Fotos sind vorhanden)
            Polarpunkt.Foto_Dateinamen.Clear()

            ' The point's photo list is cleared and refilled from the form's current filenames.
            Polarpunkt.Foto_Dateinamen.AddRange(_Foto_Dateinamen)


            '----------Übertragen der 2. Lage und Höhe aus dem Polarpunkt, weil diese nicht in der Anzeige auszuwählen sind
            Dim Polarpunkt_davor As Polarpunkt = _Polarpunkte(Position_aktuell)

            ' The second-face readings cannot be chosen in the form, so they come from the
            ' previous version of the entry.
            Polarpunkt.Messdaten.S2 = Polarpunkt_davor.Messdaten.S2
            Polarpunkt.Messdaten.R2 = Polarpunkt_davor.Messdaten.R2
            Polarpunkt.Messdaten.Z2 = Polarpunkt_davor.Messdaten.Z2

            ' The edited point must be in the list before Berechnen runs. It is then read back so
            ' the checks below see the entry as it stands after calculation.
            _Polarpunkte(Position_aktuell) = Polarpunkt

            'Berechnen & Visualisieren
            Call Berechnen(False)

            'Speichern prüfen & Direktspeichern!
            Polarpunkt = _Polarpunkte(Position_aktuell)

            ' This comparison passes False as the third argument; the later calls pass True, so
            ' the two kinds of change are tested separately.
            Dim Punkt_wurde_geändert As Boolean = wurde_aktueller_Punkt_geändert(Polarpunkt_davor, Polarpunkt, False)

            ' Neubestimmung and Kanalprisma go through the averaging check and the old-point
            ' difference report. Control points and both Ankathetensystem codes go to the
            ' control-difference check. All other codes go straight to saving.
            Select Case Polarpunkt.Punktcode_SelectedIndex
                Case mögliche_Punktcodes.Neubestimmung, mögliche_Punktcodes.Kanalprisma

                    ' The checks need SRZ values and a nonzero X or Y; a point still at 0/0 counts
                    ' as not computed.
                    If SRZ_Werte_vorhanden() = True Then
                        If Polarpunkt.X_Koordinate <> 0 OrElse Polarpunkt.Y_Koordinate <> 0 Then
                            ' The checks run when editing in automatic mode with info, when the
                            ' point changed, or when its PNR occurs more than once in this
                            ' calculation.
                            If (_Bearbeiten_Modus = True AndAlso _Bearbeiten_Automatik_mit_Info = True) OrElse
                                (wurde_aktueller_Punkt_geändert(Polarpunkt_davor, Polarpunkt, True) = True OrElse PNR_mehrfach_in_Berechnung_vorhanden(Polarpunkt.PNR) = True) Then
                                '--> Polarpunkt_Übergebblättern oder bearbeiten ( = Bearbeitungstaste oder geändert)

                                Dim Mittelungspunkt_geändert As Boolean
                                Dim Mittelungspunkt_ignorieren As Boolean

                                ' The last Boolean argument tells Mittelung_prüfen whether the
                                ' check is interactive or triggered: a live change outside edit
                                ' mode, automatic edit with info, or a running station
                                ' re-evaluation. The two ByRef flags report whether the averaged
                                ' point was changed or should be ignored.
                                Dim Mittelung_durchgeführt As Boolean = Funktionen.Mittelung_prüfen(Polarpunkt.PNR, Polarpunkt.BerechnungsschrittID,
                                                                                                    Polarpunkt.Y_Koordinate, Polarpunkt.X_Koordinate, Polarpunkt.Z_Koordinate,
                                                                                                    (_Bearbeiten_Modus = False AndAlso wurde_aktueller_Punkt_geändert(Polarpunkt_davor, Polarpunkt, True) = True) OrElse
                                                                                                    (_Bearbeiten_Modus = True AndAlso _Bearbeiten_Automatik_mit_Info = True) OrElse
                                                                                                    _Standpunkt_Neuauswertung_läuft,
                                                                                                    Mittelungspunkt_geändert, Mittelungspunkt_ignorieren)

                                If Mittelung_durchgeführt = True Then

                                    Dim Mittelung_einzeln_durchführen As Boolean = True

                                    ' The code is set on both the local reference and the list
                                    ' entry so that either one carries Ignorieren afterwards.
                                    If Mittelungspunkt_ignorieren = True Then
                                        Polarpunkt.Punktcode_SelectedIndex = mögliche_Punktcodes.Ignorieren
                                        _Polarpunkte(Position_aktuell).Punktcode_SelectedIndex = mögliche_Punktcodes.Ignorieren

                                    ElseIf Mittelungspunkt_geändert = True AndAlso _Polarpunkte.Count > 1 Then

                                        ' The loop walks backwards but only acts below the current
                                        ' position. The nearest earlier entry with the same PNR
                                        ' and an averaging code is set to Ignorieren, then the
                                        ' loop stops. Example: current index 4, same PNR at 1 and
                                        ' 3, so only index 3 changes.
                                        For liIndex As Integer = _Polarpunkte.Count - 1 To 0 Step -1

                                            If liIndex < Position_aktuell Then

                                                If _Polarpunkte(liIndex).PNR = Polarpunkt.PNR Then

                                                    Select Case _Polarpunkte(liIndex).Punktcode_SelectedIndex
                                                        Case mögliche_Punktcodes.Neubestimmung, mögliche_Punktcodes.Kanalprisma

                                                            _Polarpunkte(liIndex).Punktcode_SelectedIndex = mögliche_Punktcodes.Ignorieren

                                                            ' Only entries already saved (ID > 0) get their
                                                            ' stored step rewritten. A successful save means the
                                                            ' step-by-step handling below is skipped.
                                                            If _Polarpunkte(liIndex).BerechnungsschrittID > 0 Then

                                                                Dim Berechnungsschritt_alt As Berechnungsschritt = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_einzeln(_Polarpunkte(liIndex).BerechnungsschrittID)

                                                                If Berechnungsschritt_alt Is Nothing = False Then
                                                                    Berechnungsschritt_alt.setze_Wert(mögliche_Eigenschaften.Punktcode_Index, mögliche_Punktcodes.Ignorieren)
                                                                    Berechnungsschritt_alt.Speichern(Nothing)
                                                                    Mittelung_einzeln_durchführen = False
                                                                End If
                                                            End If

                                                            Exit For
                                                    End Select
                                                End If
                                            End If

                                        Next

                                    End If


                                    ' Step-by-step handling runs only when no earlier stored step
                                    ' was rewritten, in automatic edit mode, and with averaging
                                    ' point codes interpreted. The current stored step is passed
                                    ' on with the changed flag.
                                    If Mittelung_einzeln_durchführen = True AndAlso _Bearbeiten_Automatikmodus = True AndAlso Parameter.Vorwahl_Auswertung_MittelungPunktcodes_interpretiert = True Then
                                        If Mittelungspunkt_ignorieren = True OrElse Mittelungspunkt_geändert = True Then
                                            If Polarpunkt.BerechnungsschrittID > 0 Then
                                                Dim altBerechnungschritt As Berechnungsschritt = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_einzeln(Polarpunkt.BerechnungsschrittID)

                                                If altBerechnungschritt Is Nothing = False Then
                                                    Call frmMesswerte_Editieren.PNR_Neuberechnung_auf_Ignorieren_setzen(Polarpunkt.PNR, altBerechnungschritt, Mittelungspunkt_geändert)
                                                End If
                                            End If

                                        End If
                                    End If

                                End If

                                ' Without averaging, the point is compared with the stored old
                                ' coordinates. This needs a change, or alle_Punkte_Prüfen=False,
                                ' plus a real PNR, the right mode and some nonzero coordinate.
                                If Mittelung_durchgeführt = False Then
                                    'Polarpunkt_vergleichen

                                    If Punkt_wurde_geändert = True OrElse alle_Punkte_Prüfen = False Then


                                        If Polarpunkt.PNR <> "" AndAlso Polarpunkt.PNR <> "0" Then

                                            If (_Bearbeiten_Modus = False OrElse (_Bearbeiten_Modus = True AndAlso _Bearbeiten_Automatik_mit_Info = True)) Then

                                                If Polarpunkt.X_Koordinate <> 0 OrElse Polarpunkt.Y_Koordinate <> 0 OrElse Polarpunkt.Z_Koordinate <> 0 Then

                                                    Dim Position As Integer = -1
                                                    Dim Ziel_Punkt = Funktionen.Ermittle_Punkt_zu_PNR(Polarpunkt.PNR, Position)

                                                    If Ziel_Punkt Is Nothing = False Then

                                                        Dim Lage_Standard As Lage = Nothing
                                                        Dim Höhe_Standard As Höhe = Nothing
                                                        ' The lookup uses only the ALT set in the default
                                                        ' LST/HST.
                                                        Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Ziel_Punkt, Lage_Standard, Höhe_Standard, _Default_LST, _Default_HST, False, True, True)

                                                        If Lage_Standard Is Nothing = False OrElse Höhe_Standard Is Nothing = False Then

                                                            ' dif_y holds the X difference and dif_x the Y
                                                            ' difference; they are printed as ΔX and ΔY. With no
                                                            ' stored position, the raw coordinate stays in
                                                            ' place.
                                                            Dim dif_y As Double = Polarpunkt.X_Koordinate
                                                            If Lage_Standard Is Nothing = False Then dif_y -= Lage_Standard.X

                                                            Dim dif_x As Double = Polarpunkt.Y_Koordinate
                                                            If Lage_Standard Is Nothing = False Then dif_x -= Lage_Standard.Y

                                                            Dim dif_z As Double = Polarpunkt.Z_Koordinate
                                                            If Höhe_Standard Is Nothing = False Then dif_z -= Höhe_Standard.cs

                                                            ' A stored position is required. Because AndAlso
                                                            ' binds tighter than OrElse, a height difference
                                                            ' alone counts only while height calculation is
                                                            ' checked.
                                                            If Lage_Standard Is Nothing = False AndAlso (dif_x <> 0 OrElse dif_y <> 0 OrElse dif_z <> 0 AndAlso chkMitHöhenberechnung.Checked) Then

                                                                ' The signs are flipped so the values shown are
                                                                ' stored minus computed. Example: computed X
                                                                ' 100.012, stored 100.000 gives dif_y 0.012, shown
                                                                ' as ΔX -0.012.
                                                                dif_x *= -1
                                                                dif_y *= -1
                                                                dif_z *= -1

                                                                Dim mitteilung As String = "Differenzen zu PNR " & Polarpunkt.PNR & System.Environment.NewLine & System.Environment.NewLine &
                                                                                           "ΔY: " & fns(dif_x).ToString("0.000") & System.Environment.NewLine &
                                                                                           "ΔX: " & fns(dif_y).ToString("0.000") & System.Environment.NewLine

                                                                If chkMitHöhenberechnung.Checked = True Then
                                                                    mitteilung &= "ΔZ: " & fns(dif_z).ToString("0.000") & System.Environment.NewLine
                                                                End If

                                                                ' The horizontal difference is the root of the sum
                                                                ' of squares divided by QStr. Example: 0.003 and
                                                                ' 0.004 give 0.005 before the division.
                                                                Dim Differenz_Lage As Double = (Math.Sqrt((dif_x * dif_x + dif_y * dif_y))) / QStr

                                                                mitteilung &= System.Environment.NewLine & " S: " & fns(Differenz_Lage).ToString("0.000")


                                                                ' Outside automatic-with-info mode a plain OK box
                                                                ' appears. Otherwise any answer except the first
                                                                ' button turns _Bearbeiten_Automatik_mit_Info off,
                                                                ' so later points stop prompting.
                                                                If _Bearbeiten_Automatik_mit_Info = False Then
                                                                    Call Messagebox_mit_Standardbuttons_anzeigen(mitteilung, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                                                                Else
                                                                    If Messagebox_mit_Auswahlliste_anzeigen(mitteilung, 0, {frmMesswerte_Editieren.msgtxt_Button_OK, frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                                                        _Bearbeiten_Automatik_mit_Info = False
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                ' Control and Ankathetensystem points use the same mode, SRZ, coordinate and
                ' change gates before their differences are checked.
                Case mögliche_Punktcodes.Kontrollpunkt, mögliche_Punktcodes.Ankathetensystem_Y_X, mögliche_Punktcodes.Ankathetensystem_X_Y

                    If (_Bearbeiten_Modus = False OrElse (_Bearbeiten_Modus = True AndAlso _Bearbeiten_Automatik_mit_Info = True)) Then
                        If SRZ_Werte_vorhanden() = True Then
                            If Polarpunkt.X_Koordinate <> 0 OrElse Polarpunkt.Y_Koordinate <> 0 Then
                                If (_Bearbeiten_Modus = True AndAlso _Bearbeiten_Automatik_mit_Info = True) OrElse wurde_aktueller_Punkt_geändert(Polarpunkt_davor, Polarpunkt, True) Then
                                    Kontrollpunkt_Differenzen_prüfen(Polarpunkt.PNR, Polarpunkt.LST, Polarpunkt.HST, Polarpunkt.Y_Koordinate, Polarpunkt.X_Koordinate, Polarpunkt.Z_Koordinate, _Bearbeiten_Automatik_mit_Info)
                                End If
                            End If
                        End If
                    End If

            End Select

            '-------------
            If Punktspeicher_updaten = True Then

                ' Only points with a real number are saved. With alle_Punkte_Prüfen the save gets
                ' its own transaction; otherwise no transaction is opened here.
                If Polarpunkt.PNR <> "" AndAlso Polarpunkt.PNR <> "0" Then
                    If alle_Punkte_Prüfen = True Then
                        Call Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                    End If

                    Call Punkt_im_Punktspeicher_speichern(Polarpunkt)

                    If alle_Punkte_Prüfen = True Then
                        Call Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are shown and swallowed; the list entry may already hold the new point by
            ' then.
            Call Fehlerdialog(ex, "Fehler beim Aktualisieren des Polarpunktes im Speicher!")
        End Try
    End Sub

    ''' <summary>
    ''' Counts matching PNRs and returns True at the second match without scanning further. A PNR
    ''' occurring once, or not at all, gives False.
    ''' </summary>
    Private Function PNR_mehrfach_in_Berechnung_vorhanden(PNR As String) As Boolean
        Dim anz As Integer

        For i As Integer = 0 To _Polarpunkte.Count - 1
            If _Polarpunkte.Item(i).PNR = PNR Then
                anz += 1
                If anz > 1 Then Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' The PNR button turns red when the typed number already exists in the point store and black
    ''' otherwise; the check reads the box's Text rather than its Value.
    ''' </summary>
    Private Sub Neupunktnummer_vorhanden_prüfen()

        'Prüfen ob PNR schon in Punktspeicher enthalten ist
        Dim PNR As String = txtPNR_N.Text
        Dim PunktPosition As Integer = -1
        Dim Punkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR, PunktPosition)

        If Punkt Is Nothing = False Then
            cmdPNR_N.TextForeColor = Color.Red
        Else
            cmdPNR_N.TextForeColor = Color.Black
        End If
    End Sub


    ''' <summary>
    ''' Steps one point back. It is refused while a measurement runs or when line capture is
    ''' invalid. The current point must be written back before the index drops, because the update
    ''' always writes to Position_aktuell.
    ''' </summary>
    Private Sub cmdLinksNeu_Click(sender As Object, e As EventArgs) Handles cmdLinksNeu.Click

        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If

        If Linienerfassung_prüfen() = False Then
            Exit Sub
        End If

        ' At the first point nothing is written back and the position stays.
        If Position_aktuell > 0 Then
            Call Angezeigten_Polarpunkt_in_Liste_aktualisieren()

            Position_aktuell = Position_aktuell - 1

            Call Aktuellen_Polarpunkt_anzeigen(False, True)

        End If

    End Sub

    ''' <summary>
    ''' Steps forward, with the same guards and the same order of write-back then move; the last
    ''' index is Count - 1.
    ''' </summary>
    Private Sub cmdRechtsNeu_Click(sender As Object, e As EventArgs) Handles cmdRechtsNeu.Click

        If Messung_läuft = True Then
            Beep()
            Exit Sub
        End If

        If Linienerfassung_prüfen() = False Then
            Exit Sub
        End If

        If Position_aktuell < _Polarpunkte.Count - 1 Then

            Call Angezeigten_Polarpunkt_in_Liste_aktualisieren()

            Position_aktuell = Position_aktuell + 1

            Call Aktuellen_Polarpunkt_anzeigen(False, True)
        End If

    End Sub


    ''' <summary>
    ''' Adds a point after a chain of guards. Any failed guard exits before the displayed point is
    ''' written back or a new one is added.
    ''' </summary>
    Private Sub cmdHinzu_Click(sender As Object, e As EventArgs) Handles cmdHinzu.Click

        Try

            ' A running measurement blocks adding unless it is a tracking measurement.
            If Messung_Trackingmessung_aktiv() = False AndAlso Messung_läuft = True Then
                Beep()
                Exit Sub
            End If


            If Demomodus = True Then
                ' In demo mode the list may not exceed Demomodus_Berechnungspunkte_maximal points.
                If _Polarpunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
                    Beep()
                    Call Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    Exit Sub
                End If
            End If

            ' Called before the checks below read the PNR and measurement boxes.
            Call Aktualisiere_Detailview_Werte(True)

            ' A missing, blank or "0" PNR is rejected, matching the update routine's treatment of
            ' "0".
            If txtPNR_N.Value Is Nothing OrElse txtPNR_N.Value.ToString.Trim = "0" OrElse txtPNR_N.Value.ToString.Trim = "" Then
                Beep()
                Call Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                txtPNR_N.SetFocus()
                Exit Sub
            End If

            If Linienerfassung_prüfen() = False Then
                Exit Sub
            End If


            ' Zero distance and direction with Z 0 or 100 counts as unmeasured. This blocks only
            ' on the last point; earlier points may stay empty.
            If txtS.Value = 0 AndAlso txtR.Value = 0 Then
                If txtZ.Value = 0 OrElse txtZ.Value = 100 Then
                    If Position_aktuell = _Polarpunkte.Count - 1 Then
                        Beep()
                        Call Messagebox_mit_Standardbuttons_anzeigen("Der aktuelle Punkt hat noch keine Messwerte!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                        txtPNR_N.SetFocus()
                        Exit Sub
                    End If
                End If
            End If

            ' Tracking needs a nonzero distance; it fails silently with a beep.
            If Messung_Trackingmessung_aktiv() = True AndAlso txtS.Value = 0 Then
                Beep()
                Exit Sub
            End If

            Select Case Punktcode_in_Combobox
                Case mögliche_Punktcodes.Anschluss_YX, mögliche_Punktcodes.Anschluss_Z, mögliche_Punktcodes.Anschluss_YXZ

                    ' An Anschluss_Z target whose remark yields a height skips the store lookup
                    ' entirely.
                    If Punktcode_in_Combobox = mögliche_Punktcodes.Anschluss_Z AndAlso HP_aus_Bemerkung(txtBemerkungZielpunkt.Text) <> Double.MinValue Then
                        Exit Select
                    End If

                    Dim Position As Integer = -1
                    Dim Ziel_Punkt = Funktionen.Ermittle_Punkt_zu_PNR(CType(txtPNR_N.Value, String), Position)

                    If Ziel_Punkt Is Nothing = True Then

                        Call Messagebox_mit_Standardbuttons_anzeigen("Punkt " & txtPNR_N.Value & " nicht vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

                        Exit Sub
                    End If

                    Dim Lage_Standard As Lage = Nothing
                    Dim Höhe_Standard As Höhe = Nothing

                    ' Here the Tag picks ALT or NEU with no fallback to the other set, unlike the
                    ' update routine.
                    If CType(txtPNR_N.Tag, Boolean) = True Then
                        Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                    Else
                        Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Ziel_Punkt, Lage_Standard, Höhe_Standard, "", "", True, True, True)
                    End If

                    Dim Mitteilung As String = ""

                    Dim PrüfeLage As Boolean
                    Dim PrüfeHöhe As Boolean

                    ' The point code decides whether position, height or both must exist in the
                    ' store.
                    Select Case Punktcode_in_Combobox
                        Case mögliche_Punktcodes.Anschluss_YXZ
                            PrüfeLage = True
                            PrüfeHöhe = True
                            Mitteilung &= "Anschlussziel Y/X/Z" & System.Environment.NewLine & System.Environment.NewLine

                        Case mögliche_Punktcodes.Anschluss_YX
                            PrüfeLage = True
                            Mitteilung &= "Anschlussziel Y/X" & System.Environment.NewLine & System.Environment.NewLine

                        Case mögliche_Punktcodes.Anschluss_Z
                            PrüfeHöhe = True
                            Mitteilung &= "Anschlussziel Z" & System.Environment.NewLine & System.Environment.NewLine
                    End Select

                    Mitteilung &= If(CType(txtPNR_N.Tag, Boolean) = True, "Altpunkt ", "Neupunkt ") & txtPNR_N.Text & ": " & System.Environment.NewLine & System.Environment.NewLine

                    Dim Warnung_vorhanden As Boolean

                    If PrüfeLage = True AndAlso Lage_Standard Is Nothing = True Then
                        Mitteilung &= "Keine Lage im aktuellen LST gefunden!" & System.Environment.NewLine
                        Warnung_vorhanden = True
                    End If

                    ' A missing height is accepted when the remark provides one.
                    If PrüfeHöhe = True AndAlso Höhe_Standard Is Nothing = True AndAlso HP_aus_Bemerkung(txtBemerkungZielpunkt.Text) = Double.MinValue Then
                        Mitteilung &= "Keine Höhe im aktuellen HST gefunden!" & System.Environment.NewLine
                        Warnung_vorhanden = True
                    End If


                    ' The dialog defaults to Abbrechen (index 1), which aborts; Ignorieren
                    ' continues.
                    If Warnung_vorhanden = True AndAlso Messagebox_mit_Auswahlliste_anzeigen(Mitteilung, 1, {"Ignorieren", "Abbrechen"}, -1) = 1 Then Exit Sub
            End Select


            ' Only when the first and only point of a new free station is a Neubestimmung, the
            ' user is asked about local coordinates, with No as the default.
            If (chkFreieStationierung.Checked = True AndAlso _Polarpunkte.Count = 1) AndAlso Position_aktuell = 0 AndAlso
                chkFortgesetzteMessung.Checked = False AndAlso Punktcode_in_Combobox = mögliche_Punktcodes.Neubestimmung Then

                Dim MsgTxt As String = "Keine Zielpunkte vorhanden, örtliche Koordinaten berechnen?"
                If Parameter.LST <> _lokaler_LST_laut_INI AndAlso Parameter.Lagestatus_aktuell.Abbildungsvorschrift <> Lagestatus.Abbildungsvorschriften.lokal Then MsgTxt &= System.Environment.NewLine & System.Environment.NewLine & ">> LST wird auf '" & _lokaler_LST_laut_INI & "' (lokal) umgestellt"

                If Messagebox_mit_Standardbuttons_anzeigen(MsgTxt, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.No Then
                    cmdHinzu.Focus()
                    Exit Sub
                Else

                    ' On Yes, the LST switches to the local one from the INI unless it is already
                    ' local. Both Parameter.LST and _Default_LST change, and only if
                    ' LST_zum_Projekt_hinzu succeeds.
                    If Parameter.LST <> _lokaler_LST_laut_INI AndAlso Parameter.Lagestatus_aktuell.Abbildungsvorschrift <> Lagestatus.Abbildungsvorschriften.lokal Then
                        If LST_zum_Projekt_hinzu(_lokaler_LST_laut_INI, True, 0, 0) = True Then
                            Parameter.LST = _lokaler_LST_laut_INI

                            _Default_LST = _lokaler_LST_laut_INI

                        End If
                    End If
                End If
            End If

            ' The saved sound plays only for a fresh measurement at the end of the list outside
            ' edit mode.
            If _Bearbeiten_Modus = False AndAlso Position_aktuell = _Polarpunkte.Count - 1 Then Call Sound_abspielen(Midevo_Sound.Messung_gespeichert)

            ' The displayed point is written back and saved before Neupunkt_hinzu is called.
            Call Angezeigten_Polarpunkt_in_Liste_aktualisieren()

            Call Neupunkt_hinzu(-1, False, False, True, False)

        Catch ex As Exception
            ' Errors from any step are shown in the error dialog and not rethrown.
            Call Fehlerdialog(ex, "Fehler beim Hinzufügen eines Polarpunktes!")
        End Try
    End Sub



End Class
