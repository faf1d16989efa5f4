' Drives the axis stake-out part of the polar point form. The axis list _Achsabsteckung_Achsen
' feeds the input fields, and edits in those fields are written back to the selected axis.
' Kleinpunktberechnung then derives the reference line's length and direction, and the target
' point's distance and direction from the station. Start and end point data sit at index 0 and 1
' of _Achsabsteckung_Punkt, _Achsabsteckung_Punkt_Lagen and _Achsabsteckung_Punkt_Höhen, and every
' calculation here reads those slots. cmdSG_OK switches Achsabsteckung_Modus on only when both
' slots are filled; the measurement buttons then take single shots or a tracking loop from the
' total station driver, and OK hands the values to the main fields.
Option Explicit On

Imports System.Threading

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Achsabsteckung"

#Region "Eingabefelder"

    ''' <summary>
    ''' Acts only while cmbAchse.Tag is True. Both measures are zeroed first, so an index outside
    ''' the list leaves them at 0 rather than keeping the previous axis's values.
    ''' </summary>
    Private Sub cmbAchse_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbAchse.Changed
        If CType(cmbAchse.Tag, Boolean) Then
            _Achsabsteckung_Achse_Maß_A = 0
            _Achsabsteckung_Achse_Maß_E = 0

            If _Achsabsteckung_Achsen IsNot Nothing AndAlso cmbAchse.SelectedIndex >= 0 AndAlso cmbAchse.SelectedIndex <= _Achsabsteckung_Achsen.Count - 1 Then
                With _Achsabsteckung_Achsen(cmbAchse.SelectedIndex)
                    txtSG_Punkt_A.Text = .PNR_A
                    txtSG_Punkt_A.Tag = .PNR_A_ist_Altpunkt
                    txtSG_Punkt_E.Text = .PNR_E
                    txtSG_Punkt_E.Tag = .PNR_E_ist_Altpunkt
                    txtSG_Sollwert_X.Value = .Soll_X
                    txtSG_Sollwert_Y.Value = .Soll_Y
                    txtSG_Sollwert_Z.Value = .Soll_Z
                    _Achsabsteckung_Achse_Maß_A = .Maß_A
                    _Achsabsteckung_Achse_Maß_E = .Maß_E
                End With

                ' Outside automatic mode, the lost-focus handling of the start and end fields runs
                ' as if the user had left them. _Achsabsteckung_Achse_wird_gewechselt is True only
                ' during those two calls, and stake-out mode and the last recording are dropped
                ' before them.
                If Not _Bearbeiten_Automatikmodus Then
                    _Achsabsteckung_Achse_wird_gewechselt = True
                    Achsabsteckung_Modus = False
                    Achsabsteckung_letzte_Aufnahme = Nothing
                    txtPNR_LostFocus(txtSG_Punkt_A, New Renvaren.Controls.DetailView.ItemEventArgs)
                    txtPNR_LostFocus(txtSG_Punkt_E, New Renvaren.Controls.DetailView.ItemEventArgs)
                    _Achsabsteckung_Achse_wird_gewechselt = False
                End If
                Berechne_Achsabsteckung_Reiter()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is capped at 99 entries. The current display is saved into the selected axis before
    ''' a new empty Achse is appended, so switching to the new entry does not lose unsaved edits.
    ''' </summary>
    Private Sub cmdAchse_Hinzu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchse_Hinzu.Click
        If _Achsabsteckung_Achsen.Count = 99 Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es können maximal 99 Achsen je Meßstapel definiert werden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        Achsabsteckung_Achse_aus_Anzeige_übernehmen()
        _Achsabsteckung_Achsen.Add(New Achse)
        Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
        cmbAchse.SelectedIndex = cmbAchse.Items.Length - 1
        DetailView1.SelectedItem = txtSG_Punkt_A
        txtSG_Punkt_A.SetFocus()
    End Sub

    Private Sub cmdAchse_Löschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchse_Löschen.Click
        ' The confirmation defaults to the second button, so an accidental Enter does not delete.
        If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Gewählte Achsendefinition wirklich löschen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
            ' With only one entry, the fields are cleared and the list is replaced by one fresh
            ' Achse, so the list is never left empty.
            If cmbAchse.Items.Length = 1 Then
                Leeren(False, 3)
                _Achsabsteckung_Achsen.Clear()
                _Achsabsteckung_Achsen.Add(New Achse)
                Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
            Else
                _Achsabsteckung_Achsen.RemoveAt(CType(cmbAchse.SelectedIndex, Integer))
                Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
                ' Setting -1 first guarantees the index really changes. Example: deleting index 1
                ' of three entries leaves two, whose last index is again 1, so assigning 1
                ' directly would match the old value.
                cmbAchse.SelectedIndex = -1
                cmbAchse.SelectedIndex = cmbAchse.Items.Length - 1
            End If
        End If
    End Sub

    Private Sub cmdAchse_Maße_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchse_Maße.Click
        ' kp stays Double.MinValue when either point lacks a position or the calculation throws;
        ' otherwise it holds the start-to-end distance computed with heights.
        Dim kp As Double = Double.MinValue
        Try
            If _Achsabsteckung_Punkt(0) IsNot Nothing AndAlso _Achsabsteckung_Punkt_Lagen(0) IsNot Nothing AndAlso _Achsabsteckung_Punkt(1) IsNot Nothing AndAlso _Achsabsteckung_Punkt_Lagen(1) IsNot Nothing Then
                Dim PA As NorbeTia.Formeln.Ortho
                ' A point without height gets Z = 0. The Ortho constructor receives Y before X
                ' throughout this code.
                If _Achsabsteckung_Punkt_Höhen(0) Is Nothing Then
                    PA = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, 0)
                Else
                    PA = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, _Achsabsteckung_Punkt_Höhen(0).cs)
                End If
                Dim PE As NorbeTia.Formeln.Ortho
                If _Achsabsteckung_Punkt_Höhen(1) Is Nothing Then
                    PE = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, 0)
                Else
                    PE = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, _Achsabsteckung_Punkt_Höhen(1).cs)
                End If
                Dim R As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung With {.Höhen = True, .PA = PA, .PE = PE}
                R.Init()
                R.Rechnen()
                kp = R.StreckeGer.Strecke
            End If
        Catch ex As Exception
            kp = Double.MinValue
        End Try
        ' Only when the measures dialog returns True is the axis saved, the list rebuilt and the
        ' result recalculated; focus returns to the button either way.
        If Funktionen.Achsabsteckung_Maße_abfragen(_Achsabsteckung_Achse_Maß_A, _Achsabsteckung_Achse_Maß_E, kp) Then
            Achsabsteckung_Achse_aus_Anzeige_übernehmen()
            Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
            Berechne_Achsabsteckung_Reiter()
        End If
        cmdAchse_Maße.Focus()
    End Sub

    Private Sub Berechne_Achsabsteckung_Reiter()
        ' Clearing the header fields first means missing points leave them empty instead of
        ' showing results from an earlier axis.
        HeaderSG_Länge.Text = ""
        HeaderSG_Winkel.Text = ""
        HeaderSG_Strecke.Value = Nothing
        HeaderSG_Richtung.Value = Nothing

        Dim ri As Double
        Dim rg As Double
        If _Achsabsteckung_Punkt(0) IsNot Nothing AndAlso _Achsabsteckung_Punkt(1) IsNot Nothing Then
            Dim PA As NorbeTia.Formeln.Ortho
            Dim PE As NorbeTia.Formeln.Ortho
            Dim PP As NorbeTia.Formeln.Ortho
            Dim Standpunkt As NorbeTia.Formeln.Ortho
            Dim X As Double = CType(txtSG_Sollwert_X.Value, Double)
            Dim Y As Double = CType(txtSG_Sollwert_Y.Value, Double)
            If _Achsabsteckung_Punkt_Höhen(0) Is Nothing Then
                PA = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, 0)
            Else
                PA = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, _Achsabsteckung_Punkt_Höhen(0).cs)
            End If
            If _Achsabsteckung_Punkt_Höhen(1) Is Nothing Then
                PE = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, 0)
            Else
                PE = New NorbeTia.Formeln.Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, _Achsabsteckung_Punkt_Höhen(1).cs)
            End If

            ' Unlike the measures dialog, this call does not set Höhen. It passes the target X/Y
            ' together with the start and end measures as PAX and PEX.
            Dim R As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung With {.PA = PA, .PE = PE, .Y = Y, .X = X, .PAX = _Achsabsteckung_Achse_Maß_A, .PEX = _Achsabsteckung_Achse_Maß_E}
            R.Init()
            R.Rechnen()

            ' A single wrap keeps the direction in 0 to under 400. For example -12.5 becomes 387.5
            ' and 412 becomes 12. A value beyond one full turn would stay out of range.
            If R.StreckeGer.Richtung < 0 Then
                R.StreckeGer.Richtung += 400
            ElseIf R.StreckeGer.Richtung >= 400 Then
                R.StreckeGer.Richtung -= 400
            End If
            HeaderSG_Länge.Text = R.StreckeGer.Strecke.ToString("0.000")
            HeaderSG_Winkel.Text = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(R.StreckeGer.Richtung).ToString("0.0000")

            ' X and Y both 0 counts as no target entered, so only the line length and angle are
            ' shown.
            If X <> 0 OrElse Y <> 0 Then

                ' Distance and direction to the target need a station position; without one, those
                ' two fields stay empty.
                If _Standpunkt_Lage IsNot Nothing Then
                    PP = New NorbeTia.Formeln.Ortho(R.m_Werte.Y, R.m_Werte.X, R.m_Werte.Z)
                    If _Standpunkt_Höhe Is Nothing Then
                        Standpunkt = New NorbeTia.Formeln.Ortho(_Standpunkt_Lage.Y, _Standpunkt_Lage.X, 0)
                    Else
                        Standpunkt = New NorbeTia.Formeln.Ortho(_Standpunkt_Lage.Y, _Standpunkt_Lage.X, _Standpunkt_Höhe.cs)
                    End If
                    ' Richtungswinkel works from the station to the computed point PP. ri is shown
                    ' with three decimals as the distance; rg becomes the displayed direction.
                    Funktionen.Richtungswinkel(ri, rg, Standpunkt, PP, False)
                    HeaderSG_Strecke.Value = ri.ToString("0.000")
                    ' Without free stationing, the last mean orientation is converted with
                    ' Gradmaß_zu_Bogenmaß and subtracted. With free stationing, rg is shown
                    ' unreduced.
                    If Not chkFreieStationierung.Checked Then
                        rg -= NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(_letzte_mittlere_Orientierung)
                    End If
                    HeaderSG_Richtung.Value = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(rg).ToString("0.0000")
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the X, Y and Z fields. The display is always saved into the axis, but the
    ''' recalculation is skipped while _Verarbeite_Tastendruck is set.
    ''' </summary>
    Private Sub txtSG_Sollwert_X_LostFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSG_Sollwert_X.LostFocus, txtSG_Sollwert_Y.LostFocus, txtSG_Sollwert_Z.LostFocus
        Achsabsteckung_Achse_aus_Anzeige_übernehmen()
        If Not _Verarbeite_Tastendruck Then
            Berechne_Achsabsteckung_Reiter()
        End If
    End Sub

#End Region

#Region "Bedienschaltflächen"

    Private Sub cmdSG_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSG_OK.Click
        Dim Ok As Boolean = True
        Dim PText As String = ""

        ' Stake-out mode and the last recording are cleared before validation, so a failed OK
        ' leaves the mode off.
        Achsabsteckung_Modus = False
        Achsabsteckung_letzte_Aufnahme = Nothing
        ' When neither point is set, the click behaves exactly like cancel.
        If _Achsabsteckung_Punkt(0) Is Nothing AndAlso _Achsabsteckung_Punkt(1) Is Nothing Then
            cmdSG_Abbrechen_Click(cmdSG_Abbrechen, New EventArgs)
            Exit Sub
        End If
        If _Achsabsteckung_Punkt(0) Is Nothing Then
            PText = "Bitte legen Sie den Anfangspunkt der Referenzgeraden fest."
            Ok = False
        ElseIf _Achsabsteckung_Punkt(1) Is Nothing Then
            PText = "Bitte legen Sie den Endpunkt der Referenzgeraden fest."
            Ok = False
        End If
        If Not Ok Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen(PText, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            ' Focus goes to the first missing point: the start point if it is absent, otherwise
            ' the end point.
            If _Achsabsteckung_Punkt(0) Is Nothing Then
                txtSG_Punkt_A.SetFocus()
            Else
                txtSG_Punkt_E.SetFocus()
            End If
        Else
            ' If the form is not on the last polar point, the shown point is saved back and the
            ' view jumps to the last entry before stake-out mode starts.
            If Position_aktuell <> _Polarpunkte.Count - 1 Then
                Angezeigten_Polarpunkt_in_Liste_aktualisieren(True, True, True)
                Position_aktuell = _Polarpunkte.Count - 1
                Aktuellen_Polarpunkt_anzeigen(False, True)
            End If
            ' When no distance, direction or zenith values are present yet, the point code
            ' defaults to Neubestimmung.
            If Not SRZ_Werte_vorhanden() Then
                Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
            End If
            Achsabsteckung_Modus = True
            txtPNR_N.SetFocus()
        End If
    End Sub

    Private Sub cmdSG_Abbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSG_Abbrechen.Click
        Achsabsteckung_Modus = False
        Achsabsteckung_letzte_Aufnahme = Nothing
        txtPNR_N.SetFocus()
    End Sub

    Private Sub cmdAchsabsteckung_Meßwerte_neu_Messen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchsabsteckung_Meßwerte_neu_Messen.Click
        If sender Is cmdAchsabsteckung_T Then
            ' While tracking runs, a second click on this button is a stop request: it disables
            ' the button, sets the abort flag and yields so the polling loop below can see it.
            If sender Is cmdAchsabsteckung_T AndAlso Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv Then
                cmdAchsabsteckung_T.Enabled = False
                _Trackingmodus_abbrechen = True
                Application.DoEvents()
            Else
                Achsabsteckung_Felder_leeren()
                ItemÜbernehmenFrage.Visible = False
                cmdAchsabsteckung_Meßwerte_OK.Enabled = False
                cmdAchsabsteckung_I.Enabled = False
                cmdAchsabsteckung_O.Enabled = False
                cmdAchsabsteckung_T.Enabled = False
                cmdAchsabsteckung_Meßwerte_Abbrechen.Focus()
                Application.DoEvents()

                ' The abort flag is reset before tracking starts, so a stop request from an
                ' earlier run does not end the new loop at once.
                _Trackingmodus_abbrechen = False
                Funktionen.Cursor_Waitcursor()
                Application.DoEvents()

                If Globale_Objekte.Tachymetertreiber.Trackingmodus_einschalten() Then
                    Funktionen.Cursor_Default()
                    cmdAchsabsteckung_T.Enabled = True
                    cmdAchsabsteckung_T.Focus()
                    ' Polls distance, direction and zenith about every 10 ms while the driver
                    ' reports tracking and no abort was requested. Readings with distance 0 are
                    ' skipped. DoEvents lets clicks on this button or on Cancel re-enter and set
                    ' the abort flag.
                    Do While Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv AndAlso Not _Trackingmodus_abbrechen
                        _Messung_Strecke = Globale_Objekte.Tachymetertreiber.Trackingmodus_S
                        _Messung_Richtung = Globale_Objekte.Tachymetertreiber.Trackingmodus_R
                        _Messung_Zenit = Globale_Objekte.Tachymetertreiber.Trackingmodus_Z
                        If _Messung_Strecke <> 0 Then
                            Achsabsteckungmodus_Messergebnisse_verarbeiten()
                        End If
                        Application.DoEvents()
                        Thread.Sleep(10)
                    Loop
                    ' After the loop ends, tracking is switched off and the values panel is shown
                    ' again, whichever way the loop ended.
                    Globale_Objekte.Tachymetertreiber.Trackingmodus_ausschalten()
                    Panel_Achsabsteckung_Messwerte_anzeigen(True)
                    cmdAchsabsteckung_I.Focus()
                Else
                    ' Tracking is switched off even though switching it on failed.
                    Globale_Objekte.Tachymetertreiber.Trackingmodus_ausschalten()
                    Funktionen.Cursor_Default()
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Trackingmodus konnte nicht aktiviert werden!" & System.Environment.NewLine & System.Environment.NewLine & "Bitte überprüfen Sie die Verbindung und ob das Prisma gefunden bzw. eingeloggt werden kann.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Panel_Achsabsteckung_Messwerte_anzeigen(True)
                    cmdAchsabsteckung_T.Focus()
                End If
            End If
        Else
            ' Every other sender triggers a single measurement through Messung_auslösen, with the
            ' "measurement running" panel visible and the other buttons disabled.
            Achsabsteckung_Felder_leeren()
            ItemÜbernehmenFrage.Visible = False
            Header_pnl_SG_MessungLäuft.Visible = True
            cmdAchsabsteckung_Meßwerte_OK.Enabled = False
            cmdAchsabsteckung_I.Enabled = False
            cmdAchsabsteckung_O.Enabled = False
            cmdAchsabsteckung_T.Enabled = False
            cmdAchsabsteckung_Meßwerte_Abbrechen.Focus()
            Application.DoEvents()
            Messung_auslösen()
        End If
    End Sub

    Private Sub cmdAchsabsteckung_Meßwerte_Abbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchsabsteckung_Meßwerte_Abbrechen.Click
        If Messung_läuft Then
            Messung_läuft = False
        End If

        ' While tracking is active, Cancel only sets the abort flag; the tracking loop then closes
        ' and reshows the panel itself. Otherwise the panel is hidden and the measurement fields
        ' are reset.
        If Globale_Objekte.Tachymetertreiber IsNot Nothing AndAlso Globale_Objekte.Tachymetertreiber.Trackingmodus_aktiv Then
            _Trackingmodus_abbrechen = True
        Else
            Panel_Achsabsteckung_Messwerte_anzeigen(False)
            txtR.Value = 0
            txtS.Value = 0
            ' Zenith is reset to 100. On the 400 gon circle this is a horizontal sight.
            txtZ.Value = 100
            txtLEH.Value = 0
            txtSE.Value = 0
            txtLEH_Hochformat.Value = 0
            txtSE_Hochformat.Value = 0
            SRZ_Visible(False)
            DetailView1.Focus()
            txtPNR_N.SetFocus()
            ' Resetting this flag ensures the next OK takes the measured values again.
            _Achsabsteckung_SRZ_manueller_Aufruf = False
        End If
    End Sub

    Private Sub cmdAchsabsteckung_Meßwerte_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAchsabsteckung_Meßwerte_OK.Click
        ' On a manual call, the distance, direction and zenith already in the main fields are
        ' kept; otherwise the last measured values overwrite them.
        If Not _Achsabsteckung_SRZ_manueller_Aufruf Then
            txtR.Value = _Messung_Richtung
            txtS.Value = _Messung_Strecke
            txtZ.Value = _Messung_Zenit
            SRZ_Visible(True)
        End If
        txtLEH.Value = txtAchsabsteckung_LEH.Value
        txtSE.Value = txtAchsabsteckung_SE.Value
        ' The portrait-layout fields are filled only when the screen is in portrait format.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            txtLEH_Hochformat.Value = txtAchsabsteckung_LEH.Value
            txtSE_Hochformat.Value = txtAchsabsteckung_SE.Value
        End If
        ' The stake-out remark is stored on the polar point at the current position before the
        ' main calculation runs.
        _Polarpunkte(Position_aktuell).Bemerkung_zur_Absteckung = _Bemerkung_zur_Achsabsteckung

        Panel_Achsabsteckung_Messwerte_anzeigen(False)
        Berechnen(False)
        cmdHinzu.Focus()
        _Achsabsteckung_SRZ_manueller_Aufruf = False
    End Sub

    Private Sub Absteckpunkt_Koordinatenanzeige_aktualisieren()
        ' An empty, blank or "0" point number hides both coordinate fields.
        If txtPNR_Absteckung.Value Is Nothing OrElse txtPNR_Absteckung.Text.Trim = "" OrElse txtPNR_Absteckung.Text = "0" Then
            HeaderAbstPkt_X.NewLine = False
            HeaderAbstPkt_Y.Visible = False
            HeaderAbstPkt_X.Visible = False
        Else
            If _Absteckpunkt Is Nothing OrElse _Absteckpunkt_Lage Is Nothing Then
                HeaderAbstPkt_Y.LabelBackColor = Color.Red
                HeaderAbstPkt_Y.LabelForeColor = Color.Yellow
                HeaderAbstPkt_Y.Label = "nicht vorhanden!"
                HeaderAbstPkt_X.NewLine = True
                ' The label width scales with Skalierungsfaktor_X; for example a factor of 1.5
                ' gives 150. Portrait screens get a shorter text.
                HeaderAbstPkt_Y.LabelWidth = CType(100 * Globale_Objekte.Skalierungsfaktor_X, Integer)
                HeaderAbstPkt_Y.Visible = True
                HeaderAbstPkt_X.Visible = False
                If Funktionen.ist_Hochformat_Bildschirm() Then
                    HeaderAbstPkt_Y.Label = "n. vorhanden!"
                End If
            Else
                HeaderAbstPkt_Y.LabelBackColor = Color.Transparent
                Funktionen.PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_Y, False, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)
                Funktionen.PNR_Eingabefeld_PunktInfo(HeaderAbstPkt_X, True, _XY_Maximale_Anzahl_Zeichen, _Absteckpunkt_Lage)
                HeaderAbstPkt_X.NewLine = False
                HeaderAbstPkt_Y.LabelWidth = -1
                HeaderAbstPkt_Y.Visible = True
                HeaderAbstPkt_X.Visible = True
            End If
        End If
        ' On portrait screens the widths are fixed to 85 and 90, overriding both the scaled width
        ' and the -1 set above.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            HeaderAbstPkt_Y.LabelWidth = 85
            HeaderAbstPkt_Y.ItemWidth = 90
        End If
    End Sub

    Private Sub Absteckpunkt_zurücksetzen()
        _Absteckpunkt = Nothing
        _Absteckpunkt_Lage = Nothing
        _Absteckpunkt_Höhe = Nothing
        Absteckpunkt_Koordinatenanzeige_aktualisieren()
        HeaderAbsteckungStrecke.Text = ""
        HeaderAbsteckungRichtung.Text = ""
        ' The displayed differences are set to 0, while the stored in-measurement differences
        ' become NaN.
        Absteckung_zeige_Messwert(HeaderAbsteckungDQ, 0)
        Absteckung_zeige_Messwert(HeaderAbsteckungDL, 0)
        Absteckung_zeige_Messwert(HeaderAbsteckungDZ, 0)
        _Absteckung_dQ_während_Messung = Double.NaN
        _Absteckung_dL_während_Messung = Double.NaN
        _Absteckung_dZ_während_Messung = Double.NaN
        _Foto_Dateinamen_Absteckung.Clear()
    End Sub

    Private Sub Initialisiere_Absteckungsmodus(ByVal Felder_vorbelegen As Boolean)
        Absteckpunkt_zurücksetzen()
        If Felder_vorbelegen Then
            Absteckung_Felder_vorbelegen()
            txtPNR_Absteckung.Value = ""
        End If
        ' Measurements are kept only when the point number equals the last measured one. Otherwise
        ' they are discarded and the differences hidden; an empty last number always discards.
        If _zuletzt_gemessene_PNR_Absteckung = "" OrElse Not txtPNR_Absteckung.Value = _zuletzt_gemessene_PNR_Absteckung Then
            Messwerte_verwerfen()
            Absteckung_Differenzen_anzeigen(False)
        End If
        If txtPNR_Absteckung.Value IsNot Nothing AndAlso Not txtPNR_Absteckung.Value = "" AndAlso Not txtPNR_Absteckung.Value = "0" Then
            Dim PNR As String = CType(txtPNR_Absteckung.Value, String)
            Dim P As Punkt
            Dim L As Lage
            Dim H As Höhe
            Dim i As Integer = -1
            P = Funktionen.Ermittle_Punkt_zu_PNR(PNR, i)
            L = Nothing
            H = Nothing
            If P IsNot Nothing Then
                ' The field's Tag chooses between the current position/height lookup and the ALT
                ' variant.
                If Not txtPNR_Absteckung.Tag Then
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(P, L, H, "", "", True, True, True)
                Else
                    Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(P, L, H, "", "", True, True, True)
                End If
                ' The stake-out point is taken over only when a position was found; the height may
                ' stay Nothing. Only then are stake-out values calculated.
                If L IsNot Nothing Then
                    _Absteckpunkt = P
                    _Absteckpunkt_Lage = L
                    _Absteckpunkt_Höhe = H
                    Absteckwerte_rechnen(False)
                End If
            End If
        End If
        ' The coordinate display is refreshed on every path, including when the point was not
        ' found.
        Absteckpunkt_Koordinatenanzeige_aktualisieren()
    End Sub

#End Region

#End Region

End Class
