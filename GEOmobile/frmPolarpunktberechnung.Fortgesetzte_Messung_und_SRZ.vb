' Part of the polar point form that covers three jobs: moving a finished stake-out measurement
' into the list of target points, "continued measurement", which reuses the start values and
' target points of earlier target-capture calculations in the same measurement stack, and asking
' for slope distance, direction and zenith (S, R, Z) by hand. The transfer works on the shared
' point list _Polarpunkte and the index Position_aktuell, then fills the stake-out fields again
' for the next point. For continued measurement, Fortgesetzte_Messung_möglich_prüfen must run
' first because it sets _Fortgesetzte_Messung_BerechnungID. Ticking the checkbox then loads the
' earlier points through the recursive loader and recomputes the orientation silently.
Imports System.Threading
Imports Globale_Variablen
Imports Punktfunktionen
Imports GEO_mobile.Formeln

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "SUBS und FUNKTIONEN"

#Region "Eigenschaften"


#End Region


#Region "Absteckpunkt übertragen"

#Region "Funktionen und SUBS"

    ''' <summary>
    ''' Returns True only when the measurement became a target point. If a measurement is still
    ''' running, no distance has been measured or the demo limit is reached, the function only beeps
    ''' or shows a message and ends without Return, so it gives VB's default False.
    ''' </summary>
    Private Function Aktuelle_Absteckung_zu_Zielpunkten_übertragen(ByVal direkt_neuen_Zielpunkt_anlegen As Boolean) As Boolean
        Dim teilweise_übertragen As Boolean
        If Messung_läuft Then
            Beep()
        ElseIf _Messung_Strecke = 0 Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Messwerte vorhanden, bitte zunächst Messung durchführen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
        ElseIf Demomodus = True AndAlso _Polarpunkte.Count >= Demomodus_Berechnungspunkte_maximal Then
            Beep()
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Demomodus_Berechnungspunkte_maximal & " Punkten je Berechnung in der Demoversion wurde erreicht!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
        Else
            Aktualisiere_Detailview_Werte(True)
            Dim PNR_Absteckung As String
            ' A point number that is empty, only whitespace or "0" counts as missing. The
            ' stake-out number suffix is applied only after this check has passed.
            If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Value.ToString.Trim = "0" OrElse txtPNR_Absteckung.Value.ToString.Trim = String.Empty Then
                Beep()
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte erst eine Punktnummer für diesen Punkt eingeben.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                txtPNR_Absteckung.SetFocus()
                Return False
            Else
                PNR_Absteckung = Funktionen.PNR_Absteckungszuschlag_anbringen(txtPNR_Absteckung.Value, "")
            End If
            'PNR eingeben
            If INI_Wert_lesen(INIWert.Absteckung_PNR_Zuschlag_Abfragen) = "1" Then
                Dim cursor_position As Integer = 0
                Dim Zuschlag As String = INI_Wert_lesen(INIWert.Absteckung_PNR_Zuschlag).Trim
                ' When the suffix starts with a dot, the cursor goes to just after the dot, as
                ' long as the suffix sits at the end of the number. For example, a 6-character
                ' number with a 2-character suffix gives 6 - 2 + 1 = 5.
                If Zuschlag.StartsWith(".") Then cursor_position = PNR_Absteckung.Length - Zuschlag.Length + 1

                PNR_Absteckung = Funktionen.Inputbox("PNR für Neupunkt", True, PNR_Absteckung, "PNR:", teilweise_übertragen, Nothing, cursor_position, True)
                ' If the input box sets this flag, nothing is transferred and the list stays
                ' unchanged.
                If teilweise_übertragen Then
                    Return False
                End If
            End If
            Funktionen.Cursor_Waitcursor()
            ' Lets the wait cursor appear before the list work starts.
            Application.DoEvents()
            ' The stake-out always lands on the last list entry. If another point is being shown,
            ' it is saved first and the view jumps to the last one. If the last point already
            ' holds S/R/Z readings, it is saved too, so that a new point can be added below
            ' instead of overwriting it.
            If Position_aktuell <> _Polarpunkte.Count - 1 Then
                Angezeigten_Polarpunkt_in_Liste_aktualisieren(True, True, False)
                Position_aktuell = _Polarpunkte.Count - 1
                Aktuellen_Polarpunkt_anzeigen(False, False)
            ElseIf _Polarpunkte(Position_aktuell).Messdaten_SRZ_vorhanden Then
                Angezeigten_Polarpunkt_in_Liste_aktualisieren(False, True, False)
            End If
            If _Polarpunkte(Position_aktuell).Messdaten_SRZ_vorhanden Then Neupunkt_hinzu(-1, False, False, False, False)
            txtPNR_N.Value = PNR_Absteckung

            ' An INI value that cannot be converted to a point code falls back to Neubestimmung
            ' instead of aborting the transfer.
            Try
                Punktcode_in_Combobox = CType(INI_Wert_lesen(INIWert.Absteckung_Punktcode), Berechnungsschritt.mögliche_Punktcodes)
            Catch ex As Exception
                Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
            End Try

            txtReflektorhöhe.Value = txtAbsteckung_RH.Value
            txtLEH.Value = txtAbsteckung_LEH.Value
            txtSE.Value = txtAbsteckung_SE.Value
            ' The portrait-layout copies of eccentricity and offset must match the main fields, or
            ' the two layouts would show different values.
            txtLEH_Hochformat.Value = txtLEH.Value
            txtSE_Hochformat.Value = txtSE.Value
            txtSY.Value = txtAbsteckung_SY.Value
            txtBemerkungZielpunkt.Value = txtAbsteckung_Bemerkung.Value

            txtS.Value = _Messung_Strecke
            txtR.Value = _Messung_Richtung
            txtZ.Value = _Messung_Zenit
            SRZ_Visible(True)
            ' The target point takes over the photos taken during stake-out, replacing whatever
            ' photo list it had.
            _Foto_Dateinamen.Clear()
            _Foto_Dateinamen.AddRange(_Foto_Dateinamen_Absteckung)

            ' The remark is built from the cross, length and height differences recorded during
            ' the measurement. It is set before the displayed point is written back into the list.
            _Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung = NorbeTia.Basis.Funktionen.Bemerkung_zur_Absteckung_generieren(_Absteckung_dQ_während_Messung, _Absteckung_dL_während_Messung, _Absteckung_dZ_während_Messung, Nothing)

            Sound_abspielen(Midevo_Sound.Messung_gespeichert)

            Angezeigten_Polarpunkt_in_Liste_aktualisieren(True, True, True)
            If direkt_neuen_Zielpunkt_anlegen Then Neupunkt_hinzu(-1, False, False, False, True)

            ' After saving, the stake-out state is reset: the target, the coordinate headers, the
            ' readings and the difference display. The position label then shows the new point
            ' count as both the current and the total number.
            Absteckpunkt_zurücksetzen()
            HeaderAbstPkt_Y.Visible = False
            HeaderAbstPkt_X.Visible = False
            Messwerte_verwerfen()
            Absteckung_Differenzen_anzeigen(False)
            HeaderAbsteckungPosition.Label = Neupunktposition_Buttontext(_Polarpunkte.Count, _Polarpunkte.Count)

            Absteckung_Felder_vorbelegen()
            Funktionen.Cursor_Default()
            txtPNR_Absteckung.SetFocus()
            Return True

        End If
    End Function

    Private Sub Absteckung_Felder_vorbelegen()
        ' Each value comes from the edit fields when the last point is the one displayed, and
        ' otherwise from the last list entry. VB's If operator evaluates only the chosen branch,
        ' so the list is not indexed when the condition holds, even if the list is empty.
        txtAbsteckung_RH.Value = If(Position_aktuell = _Polarpunkte.Count - 1, txtReflektorhöhe.Value, _Polarpunkte(_Polarpunkte.Count - 1).Reflektorhöhe)
        txtAbsteckung_SY.Value = If(Position_aktuell = _Polarpunkte.Count - 1, txtSY.Value, _Polarpunkte(_Polarpunkte.Count - 1).SY)
        txtAbsteckung_Bemerkung.Value = If(Position_aktuell = _Polarpunkte.Count - 1, txtBemerkungZielpunkt.Value, _Polarpunkte(_Polarpunkte.Count - 1).Bemerkung)
        txtAbsteckung_LEH.Value = 0
        txtAbsteckung_SE.Value = 0
        ' Offset always starts at zero. Eccentricity is carried over only when the parameter text
        ' is exactly "LExz. schräg (x)".
        If Parameter.LinExzArt = "LExz. schräg (x)" Then txtAbsteckung_LEH.Value = If(Position_aktuell = _Polarpunkte.Count - 1, txtLEH.Value, _Polarpunkte(_Polarpunkte.Count - 1).Messdaten.Exz_Lin)

        _Foto_Dateinamen_Absteckung.Clear()
        Kamera_Button_anpassen()
    End Sub
    ''' <summary>
    ''' Shows or hides the three S, R and Z fields together.
    ''' </summary>
    Private Sub SRZ_Visible(ByVal Visible As Boolean)
        txtS.Visible = Visible
        txtR.Visible = Visible
        txtZ.Visible = Visible
    End Sub

    Private Sub cmbPunktcode_GotFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbPunktcode.GotFocus
        ' Remembers the point code at focus time, so LostFocus can tell whether the user actually
        ' changed it.
        _cmbPunktcode_Auswahl_bei_Fokus = Punktcode_in_Combobox
    End Sub

    Private Sub cmbPunktcode_LostFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbPunktcode.LostFocus
        ' With continued measurement, the connection targets come from the earlier calculation.
        ' Any connection code chosen here is therefore reset to Ignorieren.
        If chkFortgesetzteMessung.Checked Then
            Select Case Punktcode_in_Combobox
                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z,
                     Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX,
                     Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                    Messagebox_mit_Standardbuttons_anzeigen("Bei einer fortgesetzten Messung können keine weiteren Anschlußziele angegeben werden!" & Environment.NewLine & Environment.NewLine &
                                 "Der Punktcode wird auf 'Ignorieren' gesetzt.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Ignorieren
            End Select
        Else
            Try
                If _cmbPunktcode_Auswahl_bei_Fokus <> Punktcode_in_Combobox Then
                    ' The Alt/Neu question is asked only while the tag of the new point number is
                    ' not True. Once the user has chosen the old point, the tag stays True and the
                    ' question is not repeated.
                    If Not txtPNR_N.Tag = True Then
                        Select Case Punktcode_in_Combobox
                            Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z,
                                 Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX,
                                 Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                                Dim PNR_tmp As String = txtPNR_N.Text.Trim
                                If PNR_tmp <> "" AndAlso PNR_tmp <> "0" Then
                                    Dim PNR As String = PNR_tmp
                                    Dim alter_Punkt As Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
                                    If alter_Punkt IsNot Nothing Then
                                        Dim altpunkt_Lage As Lage = Nothing
                                        Dim neupunkt_Lage As Lage = Nothing
                                        Dim altpunkt_H As Höhe = Nothing
                                        Dim neupunkt_H As Höhe = Nothing
                                        Punkt_Standard_Lage_und_Höhe_ermitteln_ALT_und_NEU(alter_Punkt,
                                                                               altpunkt_Lage, altpunkt_H, neupunkt_Lage, neupunkt_H, "", "", True, True, False)
                                        ' The user is asked only if the point has both an old and
                                        ' a new position. Choosing index 0 ("Altpunkt") marks the
                                        ' tag. Choosing "Neupunkt" leaves the tag unchanged.
                                        If altpunkt_Lage IsNot Nothing AndAlso neupunkt_Lage IsNot Nothing AndAlso Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie den Alt- oder den Neupunkt als Anschlussziel verwenden?", 0, {"Altpunkt", "Neupunkt"}, 0) = 0 Then
                                            'alt
                                            txtPNR_N.Tag = True
                                        End If
                                    End If
                                End If
                        End Select
                    End If
                End If
            Catch ex As Exception
                ' Errors during the lookup are logged, and focus handling goes on.
                Fehler_Log_Datei_schreiben(ex, "Fehler bei der ALT/NEU - Abfrage (Anschlussziel)", False)
            End Try
        End If
    End Sub

#End Region

#End Region

#Region "Fortgesetzte Messung"

    ''' <summary>
    ''' The checkbox stays disabled unless an earlier target-capture calculation exists. Each call
    ''' clears the ID and the list of previous points first, so stale data never remains.
    ''' </summary>
    Private Sub Fortgesetzte_Messung_möglich_prüfen()
        chkFortgesetzteMessung.Enabled = False
        _Fortgesetzte_Messung_BerechnungID = -1
        _Fortgesetzte_Messung_vorherige_Punkte.Clear()
        _Fortgesetzte_Messung_vorherige_Punkte.TrimExcess()
        Dim Berechnungsliste As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
        For i As Integer = 0 To Berechnungsliste.Count - 1
            If Berechnungsliste(i).Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
                ' AndAlso binds tighter than OrElse. So when no calculation is being edited, any
                ' target-capture calculation qualifies. Otherwise only those with a smaller ID
                ' qualify. The last match in list order wins: with IDs 3, 5 and 9 in that order
                ' and calculation 7 being edited, the result is 5.
                If _Berechnung_zum_Bearbeiten Is Nothing OrElse _Berechnung_zum_Bearbeiten.ID <> Berechnungsliste(i).ID AndAlso Berechnungsliste(i).ID <= _Berechnung_zum_Bearbeiten.ID Then
                    _Fortgesetzte_Messung_BerechnungID = Berechnungsliste(i).ID
                    chkFortgesetzteMessung.Enabled = True
                End If
            End If
        Next
    End Sub

    Private Sub Fortgesetzte_Messung_hole_vorherige_Punktdaten()
        _Fortgesetzte_Messung_vorherige_Punkte.Clear()
        _Fortgesetzte_Messung_vorherige_Punkte.TrimExcess()
        ' IDs of zero or less, including the reset value -1, load nothing.
        If _Fortgesetzte_Messung_BerechnungID > 0 Then Fortgesetzte_Messung_hole_vorherige_Punktdaten_rekursiv(_Fortgesetzte_Messung_BerechnungID)
        Try
            ' Outside edit mode, the reflector height is preset from the last step of the latest
            ' target-capture calculation. The scan stops at the first such calculation from the
            ' end, even if it has no steps.
            If Not _Bearbeiten_Modus Then
                Dim RH As Double
                Dim Berechnungsliste As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
                If Berechnungsliste.Count > 0 Then
                    For i As Integer = Berechnungsliste.Count - 1 To 0 Step -1
                        If Berechnungsliste(i).Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
                            Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnungsliste(i).ID)
                            If Berechnungsschritte.Count > 0 Then
                                Dim PP As Polarpunkt = Lese_Berechnungsschritt_Polarpunkt(Berechnungsschritte(Berechnungsschritte.Count - 1))
                                RH = PP.Reflektorhöhe
                                txtReflektorhöhe.Value = RH
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' A failure here is only logged. The points already loaded stay in the list.
            Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung der vorherigen Reflektorhöhe!", False)
        End Try
    End Sub

    ''' <summary>
    ''' Target-capture steps add their polar points to the shared list. A start-values step either
    ''' reads the start values directly or, if it was itself a continued measurement, recurses into
    ''' an earlier active target-capture calculation. Each recursion needs a strictly smaller ID, so
    ''' the chain always ends.
    ''' </summary>
    Private Sub Fortgesetzte_Messung_hole_vorherige_Punktdaten_rekursiv(ByVal Fortgesetzte_Messung_BerechnungID As Integer)
        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Fortgesetzte_Messung_BerechnungID)
        For i As Integer = 0 To Berechnungsschritte.Count - 1
            If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
                If Not Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Fortgesetzte_Messung) Then
                    Lese_Berechnungsschritt_Ausgangswerte(Berechnungsschritte(i))
                Else
                    Dim Berechnungsliste As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
                    If Berechnungsliste.Count > 0 Then
                        ' The list is scanned backwards and the first match is taken, which is the
                        ' last qualifying calculation in list order.
                        For ii As Integer = Berechnungsliste.Count - 1 To 0 Step -1
                            If Berechnungsliste(ii).ID < Fortgesetzte_Messung_BerechnungID AndAlso Berechnungsliste(ii).Typ = Berechnung.Typdefinitionen.Ziele_erfassen AndAlso Berechnungsliste(ii).Aktiv Then
                                Fortgesetzte_Messung_hole_vorherige_Punktdaten_rekursiv(Berechnungsliste(ii).ID)
                                Exit For
                            End If
                        Next
                    End If
                End If
            ElseIf Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then
                Dim PP As Polarpunkt = Lese_Berechnungsschritt_Polarpunkt(Berechnungsschritte(i))
                _Fortgesetzte_Messung_vorherige_Punkte.Add(PP)
            End If
        Next
    End Sub

    Private Sub chkFortgesetzteMessung_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles chkFortgesetzteMessung.Changed
        ' Guards against re-entry, because unchecking the box inside this handler raises Changed
        ' again.
        If Not _chkFortgesetzteMessung_Checked_Changed_läuft Then
            _chkFortgesetzteMessung_Checked_Changed_läuft = True
            If chkFortgesetzteMessung.Checked Then
                Dim PunkteListe As New List(Of Integer)
                For i As Integer = 0 To _Polarpunkte.Count - 1
                    Select Case _Polarpunkte(i).Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z,
                             Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX,
                             Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                            ' Only connection targets with a real point number (not empty and not
                            ' "0") count as already entered.
                            If _Polarpunkte(i).PNR <> "" AndAlso _Polarpunkte(i).PNR <> "0" Then PunkteListe.Add(i)
                    End Select
                Next
                If PunkteListe.Count > 0 Then
                    If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Sie haben bereits Anschlußziele eingegeben!" & Environment.NewLine &
                                 "Wenn Sie die 'fortgesetzte Messung' aktivieren, werden diese auf 'Ignorieren' gesetzt und die Ziele aus der letzten Messung berücksichtigt." & Environment.NewLine & Environment.NewLine & "Wirklich fortfahren?", vbYesNo, vbDefaultButton2, vbQuestion, CType(-1, MessageBoxDefaultButton)) = MsgBoxResult.Yes Then
                        For i As Integer = 0 To _Polarpunkte.Count - 1
                            Select Case _Polarpunkte(i).Punktcode_SelectedIndex
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z,
                                     Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX,
                                     Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                                    If _Polarpunkte(i).PNR <> "" AndAlso _Polarpunkte(i).PNR <> "0" Then
                                        _Polarpunkte(i).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                                    End If
                            End Select
                        Next
                        Aktuellen_Polarpunkt_anzeigen(False, True)
                    Else
                        ' If the user declines, the box is unchecked again. The guard flag keeps
                        ' that change from running this handler a second time.
                        chkFortgesetzteMessung.Checked = False
                    End If
                End If
            End If
            If chkFortgesetzteMessung.Checked Then
                Fortgesetzte_Messung_hole_vorherige_Punktdaten()
            Else
                _Fortgesetzte_Messung_vorherige_Punkte.Clear()
                _Fortgesetzte_Messung_vorherige_Punkte.TrimExcess()
            End If
            ' The orientation or free stationing is recomputed after every toggle, because the set
            ' of previous points has just changed.
            Mivimextion_bzw_Orientierung_berechnen_SILENT()
            ' While continued measurement is on, the station data comes from the earlier
            ' calculation, so its input fields are locked.
            chkFreieStationierung.Enabled = Not chkFortgesetzteMessung.Checked
            cmdPNR_1.Enabled = Not chkFortgesetzteMessung.Checked
            txtPNR_1.Enabled = Not chkFortgesetzteMessung.Checked
            txtBeobachter.Enabled = Not chkFortgesetzteMessung.Checked
            txtBemerkungStandpunkt.Enabled = Not chkFortgesetzteMessung.Checked
            chkMitHöhenberechnung.Enabled = Not chkFortgesetzteMessung.Checked
            txtStandpunkthöhe.Enabled = Not chkFortgesetzteMessung.Checked
            txtInstrumentenhöhe.Enabled = Not chkFortgesetzteMessung.Checked
            ' Re-evaluation needs more than one point, unless earlier points come in through
            ' continued measurement.
            cmdNeuAuswerten.Enabled = _Polarpunkte.Count > 1 OrElse chkFortgesetzteMessung.Checked
            _chkFortgesetzteMessung_Checked_Changed_läuft = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the free stationing or mean orientation with edit and automatic mode forced on and info
    ''' output off, then puts the flags back. Info output is only restored when automatic mode was
    ''' on before, and the no-mivimextion-display flag and the discarded-orientation flag always
    ''' end as False, whatever they held before.
    ''' </summary>
    Private Sub Mivimextion_bzw_Orientierung_berechnen_SILENT()
        Dim OL As Boolean = _Bearbeiten_Automatikmodus
        Dim BM As Boolean = _Bearbeiten_Modus
        Dim AiA As Boolean = _Bearbeiten_Automatik_mit_Info
        _Bearbeiten_Modus = True
        _Bearbeiten_Automatikmodus = True
        _Bearbeiten_Automatik_mit_Info = False
        _Bearbeiten_Automatikmodus_ohne_Trafoanzeige = True
        _mittlere_Orientierung_verworfen = False
        ' The free-stationing checkbox decides which of the two computations runs.
        If chkFreieStationierung.Checked Then
            Berechnen(False)
        Else
            Berechne_mittlere_Orientierung()
        End If
        _Bearbeiten_Modus = BM
        _Bearbeiten_Automatikmodus = OL
        _Bearbeiten_Automatik_mit_Info = If(OL, AiA, False)
        _Bearbeiten_Automatikmodus_ohne_Trafoanzeige = False
        _mittlere_Orientierung_verworfen = False
    End Sub

#End Region

#Region "SRZ-Abfrage"
    ''' <summary>
    ''' WithEvents lets the key handlers below attach to whichever control and overlay are currently
    ''' open.
    ''' </summary>
    Private WithEvents _SRZ_Control As ctrlSRZ
    Private WithEvents _SRZ_Overlayform As MideVo_Controls.NorbeTia_OverlayForm

    Private Function SRZ_über_manuelle_Eingabe_abfragen(ByRef S As Double, ByRef R As Double, ByRef Z As Double, Optional ByVal Überschrift As String = "") As Boolean
        ' When manual input is switched on and the values can be read from the file, they are
        ' returned through the ByRef parameters and no dialog is shown.
        If _SRZ_Manuelle_Eingabe AndAlso Lese_SRZ_aus_Datei(S, R, Z) Then
            Return True
        Else
            Dim _result As Boolean
            ' A zenith of zero is preset to 100 before the input control opens.
            If Z = 0 Then Z = 100
            _SRZ_Control = New ctrlSRZ(S, R, Z, Überschrift)
            _SRZ_Overlayform = New MideVo_Controls.NorbeTia_OverlayForm
            _SRZ_Control.Location = zentrierte_Location_für_Control(_SRZ_Control, Nothing)
            _SRZ_Overlayform.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            _SRZ_Overlayform.Controls.Add(_SRZ_Control)
            _SRZ_Overlayform.Show()
            _SRZ_Control.Start()
            Try
                ' Polls every 10 ms and pumps messages until the control sets a result. This makes
                ' the borderless overlay behave like a modal dialog.
                Do
                    Thread.Sleep(10)
                    Application.DoEvents()
                Loop While _SRZ_Control.DialogResult = Windows.Forms.DialogResult.None
                ' S, R and Z are overwritten only on OK. On Cancel or an exception, the callers'
                ' values stay as they were and the result is False.
                If _SRZ_Control.DialogResult = Windows.Forms.DialogResult.OK Then
                    _result = True
                    S = _SRZ_Control.S
                    R = _SRZ_Control.R
                    Z = _SRZ_Control.Z
                Else
                    _result = False
                End If
            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Fehler bei der manuellen Abfrage der Meßwerte!")
            End Try
            ' The overlay is closed and disposed in all cases. The extra DoEvents lets the form
            ' underneath repaint before the caller continues.
            _SRZ_Overlayform.Close()
            _SRZ_Overlayform.Dispose()
            Application.DoEvents()
            Return _result
        End If
    End Function

    Private Sub _SRZ_Overlayform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _SRZ_Overlayform.KeyDown, _SRZ_Control.KeyDown
        ' Key events from both the overlay and the control go to the control's handler, so keys
        ' work whichever one has focus.
        _SRZ_Control.ctrl_KeyDown(sender, e)
    End Sub

    Private Sub _SRZ_Overlayform_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _SRZ_Overlayform.KeyPress, _SRZ_Control.KeyPress
        ' Key presses are forwarded the same way, for the same reason.
        _SRZ_Control.ctrl_KeyPress(sender, e)
    End Sub

#End Region


#End Region

End Class
