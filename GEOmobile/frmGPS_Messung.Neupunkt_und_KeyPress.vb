' Keeps the form's list of recorded GPS points, _GPS_Punkte, in step with its input controls and
' turns single key presses into navigation and actions. Neupunkt_hinzu builds a point from the one
' before it, stores it by appending, replacing or inserting, sets Position_aktuell and then calls
' Aktuellen_GPS_Punkt_anzeigen. That method resets the per-point flags and copies the stored point
' into the controls. The KeyPress handler runs its checks in order: letter shortcuts, then jumps
' on DetailView pages 2 and 3, then Escape, Enter, 'n', '+'/'-' and finally any other key. Several
' checks can act on one key unless a branch exits early.
Imports GEO_mobile.MideVo_Controls
Imports GEO_mobile.Funktionen
Imports GEO_mobile.Funktionen.Wandlungen
Imports GEO_mobile.Globale_Objekte
Imports MideVo_Schnittstellen
Imports MideVo_Schnittstellen.Schnittstellen
Imports GEO_mobile.Formeln

Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' Einfüge_Position -1 appends; a position 0 or above replaces that entry, or inserts before it
    ''' when bei_Einfügeposition_Insert_durchführen_statt_ersetzen is True. Number, antenna height,
    ''' SY, Bemerkung, GST and, in topography mode 1, a line capture are taken over from the point
    ''' that will sit before the new one.
    ''' </summary>
    Private Sub Neupunkt_hinzu(Optional ByVal Einfüge_Position As Integer = -1, Optional ByVal Fortgesetzte_Messung As Boolean = False, Optional ByVal bei_Einfügeposition_Insert_durchführen_statt_ersetzen As Boolean = False, Optional ByVal Fokus_Setzen As Boolean = True)
        Dim Vorgängerpunkt As GPS_Punkt = Nothing
        ' An index past the end without the insert flag falls back to appending; e.g. with 3
        ' points, position 5 becomes -1 and the point goes to index 3.
        If Einfüge_Position > _GPS_Punkte.Count - 1 AndAlso Not bei_Einfügeposition_Insert_durchführen_statt_ersetzen Then Einfüge_Position = -1 'neuer Punkt wird unten neu in die Liste  aufgenommen 
        ' The predecessor is the last point when appending, the entry just before the target index
        ' otherwise, and none at index 0 or with an empty list.
        If Einfüge_Position < 0 Then
            If _GPS_Punkte.Count > 0 Then Vorgängerpunkt = _GPS_Punkte(_GPS_Punkte.Count - 1)
        ElseIf Einfüge_Position <> 0 Then
            Vorgängerpunkt = _GPS_Punkte(Einfüge_Position - 1)
        End If
        ' Starts from the antenna height now in the field; without a predecessor the point keeps
        ' this height and the number "0".
        Dim Punkt As New GPS_Punkt(txtAntennenhöhe.Value)
        Punkt.PNR = "0"
        If Vorgängerpunkt IsNot Nothing Then
            ' The new number is always the last point's number plus Parameter.PN_Inkrement, even
            ' when inserting in the middle of the list.
            Dim Aktueller_PNR_Wert As String = _GPS_Punkte(_GPS_Punkte.Count - 1).PNR
            ' Dots become commas before Convert.ToDecimal and back afterwards, so this expects a
            ' culture with a comma decimal separator; e.g. "100.5" plus "1" gives "101.5". A
            ' non-numeric number throws here and is not caught in this method.
            Punkt.PNR = (Convert.ToDecimal(Aktueller_PNR_Wert.Replace(".", ",")) + Convert.ToDecimal(Parameter.PN_Inkrement.Replace(".", ","))).ToString.Replace(",", ".")
        End If
        If Vorgängerpunkt IsNot Nothing Then
            Punkt.Antennenhöhe = Vorgängerpunkt.Antennenhöhe
            Punkt.SY = Vorgängerpunkt.SY
            ' The remark is inherited with its AUTOGRAF codes removed by
            ' Funktionen.Bemerkung_AUTOGRAF_Codes_entfernen.
            Punkt.Bemerkung = Funktionen.Bemerkung_AUTOGRAF_Codes_entfernen(Vorgängerpunkt.Bemerkung)
            Punkt.GST = Vorgängerpunkt.GST
            ' Line captures are inherited only when cmbTopografieModus is at index 1.
            If cmbTopografieModus.SelectedIndex = 1 Then
                ' With exactly one capture on the predecessor, a new Linienerfassung with the same
                ' function and line type is added, and only when that function is Linienpunkt. Any
                ' other function leaves the new point without a capture.
                If Vorgängerpunkt.Linienerfassungen.Count = 1 Then
                    With Vorgängerpunkt.Linienerfassungen(0)
                        Select Case .Linienfunktion
                            Case Linienerfassung.eLinienfunktion.Linienpunkt
                                Dim neueLiniendefinition = New Linienerfassung
                                With neueLiniendefinition
                                    .Linienfunktion = Vorgängerpunkt.Linienerfassungen(0).Linienfunktion
                                    .Linienart = Vorgängerpunkt.Linienerfassungen(0).Linienart
                                End With
                                Punkt.Linienerfassungen.Add(neueLiniendefinition)
                        End Select
                    End With

                ElseIf Vorgängerpunkt.Linienerfassungen.Count > 1 Then
                    ' Pos is the target index when one was given, otherwise the currently shown
                    ' point.
                    Dim Pos = Position_aktuell
                    If Einfüge_Position >= 0 Then Pos = Einfüge_Position
                    If Pos > 1 Then
                        For n = Pos To 0 Step -1
                            If _GPS_Punkte(n).Linienerfassungen.Count = 1 Then
                                With _GPS_Punkte(n).Linienerfassungen(0)
                                    Select Case .Linienfunktion
                                        Case Linienerfassung.eLinienfunktion.Linienpunkt
                                            Dim neueLiniendefinition = New Linienerfassung
                                            With neueLiniendefinition
                                                .Linienfunktion = _GPS_Punkte(n).Linienerfassungen(0).Linienfunktion
                                                .Linienart = _GPS_Punkte(n).Linienerfassungen(0).Linienart
                                            End With
                                            Punkt.Linienerfassungen.Add(neueLiniendefinition)
                                    End Select
                                End With
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' Position_aktuell always ends on the new point, so Aktuellen_GPS_Punkt_anzeigen shows it
        ' in the controls.
        If Einfüge_Position < 0 Then
            _GPS_Punkte.Add(Punkt)
            Position_aktuell = _GPS_Punkte.Count - 1 'damit der neue Punkt angezeigt wird
        Else
            If Not bei_Einfügeposition_Insert_durchführen_statt_ersetzen Then
                _GPS_Punkte(Einfüge_Position) = Punkt
            Else
                _GPS_Punkte.Insert(Einfüge_Position, Punkt)
            End If
            Position_aktuell = Einfüge_Position
        End If
        Aktuellen_GPS_Punkt_anzeigen()

        ' Fokus_Setzen False leaves focus where it is, e.g. when the caller goes on to do more.
        If Fokus_Setzen Then
            DetailView1.SelectedItem = txtPNR_N
            txtPNR_N.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Only one branch may handle a key, through an early Exit Sub or e.Handled; otherwise the key
    ''' passes on through all the checks below in order.
    ''' </summary>
    Private Sub frmGPS_Messung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Keys are ignored while the selection aid is open.
        If _Auswahlhilfe_angezeigt Then Exit Sub

        ' Key_handled is a one-shot flag on DetailView1: it is cleared here so that the next key
        ' is processed again.
        If DetailView1.Key_handled Then 'wenn die Taste bereits verarbeitet wurde 
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Letter shortcuts apply only when DetailView1 has no focus or the number or antenna
        ' height field is selected, so letters can still be typed into the other text fields.
        If Not DetailView1.Focused OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtAntennenhöhe Then
            ' e.Handled is not set in this block, so the same key is still checked by the code
            ' below.
            If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused _
           OrElse cmdMessung_StartStop.Focused OrElse DetailView1.SelectedItem Is txtPNR_N _
           OrElse DetailView1.SelectedItem Is txtAntennenhöhe Then
                '1. bei Punkthinzufügen 
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("C"c)
                        If cmbPunktcode.Enabled Then DetailView1.SelectedItem = cmbPunktcode
                    Case Char.ToLower("H"c)
                        ' 'H' opens the antenna height field only if no slanted measurement has
                        ' been done and no fixed GNSS antenna height is set; NaN means none is
                        ' set.
                        If _Schrägmessung_durchgeführt = False AndAlso Double.IsNaN(GNSS_fixe_Antennenhöhe) Then
                            txtAntennenhöhe.Enabled = True
                            DetailView1.SelectedItem = txtAntennenhöhe
                        End If
                    Case Char.ToLower("B"c)
                        txtBemerkungZielpunkt.Enabled = True
                        DetailView1.SelectedItem = txtBemerkungZielpunkt
                    Case Char.ToLower("Y"c)
                        txtSY.Enabled = True
                        DetailView1.SelectedItem = txtSY
                    Case Char.ToLower("M"c)
                        txtABM.Enabled = True
                        DetailView1.SelectedItem = txtABM
                    Case Char.ToLower("T"c) '"T" statt G für GST 
                        txtGST.Enabled = True
                        DetailView1.SelectedItem = txtGST
                    Case Char.ToLower("K"c)
                        txtKST.Enabled = True
                        DetailView1.SelectedItem = txtKST
                    Case Char.ToLower("S"c)
                        txtSH.Enabled = True
                        DetailView1.SelectedItem = txtSH
                    Case Char.ToLower("D"c)
                        txtDES.Enabled = True
                        DetailView1.SelectedItem = txtDES
                    Case Char.ToLower("A"c)
                        cmbOA.Enabled = True
                        DetailView1.SelectedItem = cmbOA
                    Case Char.ToLower("N"c)
                        ' 'N' moves to cmdAGLinienarten only in topography mode 1. In that mode
                        ' the 'n' check further down also leaves the number field alone.
                        If cmbTopografieModus.SelectedIndex = 1 Then
                            cmdAGLinienarten.Focus()
                        End If
                    Case Char.ToLower("P"c)
                        ' 'P' returns to the new-point number only on page 1 and only if that
                        ' field is enabled.
                        If DetailView1.CurrentPageIndex = 1 Then
                            If txtPNR_N.Enabled Then
                                DetailView1.SelectedItem = txtPNR_N
                                txtPNR_N.SetFocus()
                            End If
                        End If
                    Case Char.ToLower("0"c)
                        ' '0' without DetailView focus calls Neupunkt_hinzu for Position_aktuell
                        ' without the insert flag, so the current point is replaced by a fresh
                        ' one. If the position is past the end, a point is appended instead.
                        If Not DetailView1.Focused Then Neupunkt_hinzu(Position_aktuell)
                End Select
            End If
        End If


        ' Page 2 shortcuts are off while its SY or remark field is being edited, so those letters
        ' can be typed there. Each jump sets e.Handled so the letter is not written into the field
        ' it moves to.
        If DetailView1.CurrentPageIndex = 2 Then
            'bei Absteckung
            If DetailView1.Focused AndAlso (DetailView1.SelectedItem Is txtAbsteckung_SY OrElse DetailView1.SelectedItem Is txtAbsteckung_Bemerkung) Then
            Else
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("P"c)
                        If txtPNR_Absteckung.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtPNR_Absteckung
                            ' DetailView1 gets focus before the field, so the field's SetFocus
                            ' acts inside a focused view.
                            DetailView1.Focus()
                            txtPNR_Absteckung.SetFocus()
                        End If
                    Case Char.ToLower("H"c)
                        If Me.txtAbsteckung_Antennenhöhe.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_Antennenhöhe
                            DetailView1.Focus()
                            txtAbsteckung_Antennenhöhe.SetFocus()
                        End If
                    Case Char.ToLower("Y"c)
                        If Me.txtAbsteckung_SY.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_SY
                            DetailView1.Focus()
                            txtAbsteckung_SY.SetFocus()
                        End If
                    Case Char.ToLower("B"c)
                        If Me.txtAbsteckung_Bemerkung.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                            DetailView1.Focus()
                            txtAbsteckung_Bemerkung.SetFocus()
                        End If
                End Select
            End If
        End If
        ' Same scheme for page 3: P, H, Y and B jump to its own fields unless its SY or remark
        ' field is being edited.
        If DetailView1.CurrentPageIndex = 3 Then
            'bei Achsabsteckung
            If DetailView1.Focused AndAlso (DetailView1.SelectedItem Is txtAchsabsteckung_SY OrElse DetailView1.SelectedItem Is txtAchsabsteckung_Bemerkung) Then
            Else
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("P"c)
                        If txtSG_Punkt_N.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtSG_Punkt_N
                            DetailView1.Focus()
                            txtSG_Punkt_N.SetFocus()
                        End If
                    Case Char.ToLower("H"c)
                        If Me.txtAchsabsteckung_Antennenhöhe.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAchsabsteckung_Antennenhöhe
                            DetailView1.Focus()
                            txtAchsabsteckung_Antennenhöhe.SetFocus()
                        End If
                    Case Char.ToLower("Y"c)
                        If Me.txtAchsabsteckung_SY.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAchsabsteckung_SY
                            DetailView1.Focus()
                            txtAchsabsteckung_SY.SetFocus()
                        End If
                    Case Char.ToLower("B"c)
                        If Me.txtAchsabsteckung_Bemerkung.Enabled Then
                            e.Handled = True
                            DetailView1.SelectedItem = txtAchsabsteckung_Bemerkung
                            DetailView1.Focus()
                            txtAchsabsteckung_Bemerkung.SetFocus()
                        End If
                End Select
            End If
        End If

        ' Escape: a running antenna test swallows it. Otherwise _Verarbeite_Tastendruck stays True
        ' while it is handled and is reset on every path, including those that close the form.
        If e.KeyChar = Chr(27) Then
            If Antennentest_läuft Then
                e.Handled = True
                Exit Sub
            End If
            _Verarbeite_Tastendruck = True
            If Not _Bearbeiten_Modus Then
                ' A running measurement is stopped by calling the start/stop click handler of its
                ' mode (points, page 2 or page 3), and focus goes to that button.
                If _Messung_läuft Then
                    If Not _Messung_im_Absteckungmodus AndAlso Not _Messung_im_Achsabsteckungmodus Then
                        cmdMessung_StartStop_Click(cmdMessung_StartStop, New EventArgs)
                        cmdMessung_StartStop.Focus()
                    ElseIf _Messung_im_Absteckungmodus Then
                        cmdMessung_StartStop_Absteckung_Click(cmdMessung_StartStop_Absteckung, New EventArgs)
                        cmdMessung_StartStop_Absteckung.Focus()
                    Else
                        cmdMessung_StartStop_SG_Click(cmdMessung_StartStop_SG, New EventArgs)
                        cmdMessung_StartStop_SG.Focus()
                    End If
                Else
                    ' With no measurement running, Escape closes the form at once on page 0, or
                    ' whenever the on-screen keyboard setting is non-zero.
                    If DetailView1.CurrentPageIndex = 0 OrElse INI_Werte.Bildschirmtastatur_anzeigen <> 0 Then
                        Close()
                        _Verarbeite_Tastendruck = False
                        Exit Sub
                    End If
                    ' On page 1 the first Escape selects the number field and a second Escape,
                    ' with that field already selected, closes the form.
                    If DetailView1.CurrentPageIndex = 1 Then
                        If DetailView1.SelectedItem Is txtPNR_N Then
                            Close()
                            _Verarbeite_Tastendruck = False
                            Exit Sub
                        End If
                        DetailView1.SelectedItem = txtPNR_N
                    Else
                        ' Other pages switch back to page 1. The number field is selected only if
                        ' the switch actually left the view on page 1.
                        DetailView1.CurrentPageIndex = 1
                        If DetailView1.CurrentPageIndex = 1 Then
                            DetailView1.SelectedItem = txtPNR_N
                        End If
                    End If
                End If
            Else
                ' In edit mode Escape always closes the form.
                Close()
                _Verarbeite_Tastendruck = False
                Exit Sub
            End If
            _Verarbeite_Tastendruck = False
        End If

        ' Enter while DetailView1 has focus. Attribute fields hand focus to the matching button:
        ' cmdHinzu, cmdAbsteckung_Übernehmen or cmdSG_Übernehmen. Number fields complete or
        ' search.
        If e.KeyChar = ControlChars.Cr AndAlso DetailView1.Focused Then
            ' A selected combobox that is closed returns here without setting e.Handled, leaving
            ' Enter to the combobox.
            If Detailview_Combobox_selektiert(DetailView1) AndAlso DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then
                Exit Sub
            ElseIf DetailView1.SelectedItem Is txtBemerkungZielpunkt OrElse DetailView1.SelectedItem Is txtABM OrElse DetailView1.SelectedItem Is txtDES _
                OrElse DetailView1.SelectedItem Is txtGST OrElse DetailView1.SelectedItem Is txtKST OrElse DetailView1.SelectedItem Is txtSH _
                OrElse DetailView1.SelectedItem Is txtSY OrElse DetailView1.SelectedItem Is cmbOA OrElse DetailView1.SelectedItem Is txtAntennenhöhe Then
                e.Handled = True
                DetailView1.SelectedItem = Nothing
                cmdHinzu.Focus()
            ElseIf DetailView1.SelectedItem Is txtAbsteckung_RH OrElse DetailView1.SelectedItem Is txtAbsteckung_Bemerkung OrElse DetailView1.SelectedItem Is txtAbsteckung_SY Then
                e.Handled = True
                DetailView1.SelectedItem = Nothing
                cmdAbsteckung_Übernehmen.Focus()
            ElseIf DetailView1.SelectedItem Is txtAchsabsteckung_Antennenhöhe OrElse DetailView1.SelectedItem Is txtAchsabsteckung_Bemerkung OrElse DetailView1.SelectedItem Is txtAchsabsteckung_SY OrElse DetailView1.SelectedItem Is txtSG_Punkt_N Then
                e.Handled = True
                DetailView1.SelectedItem = Nothing
                cmdSG_Übernehmen.Focus()
            Else
                e.Handled = True
                ' A typed number other than "0" is completed. An empty field or "0" starts a
                ' search measurement from the current position.
                If DetailView1.SelectedItem Is txtPNR_N Then
                    'Vervollständigung der PNR bei der Punktaufnahme
                    If txtPNR_N.Text <> "" AndAlso txtPNR_N.Text <> "0" Then
                        PNR_Vervollständigen(False, False, True, False)
                    Else
                        'Suchmessung 
                        Dim Punkt As frmGPS_Messung.PNR_gemittelte_Koordinaten = ermittle_Koordinaten_zu_aktueller_Position(txtAntennenhöhe.Value)
                        ' A zero X or Y means no usable position: the handler beeps and resets the
                        ' field to "0".
                        If Punkt.X = 0.0# OrElse Punkt.Y = 0.0# Then
                            Beep()
                            txtPNR_N.Text = "0"
                            txtPNR_N.SetFocus()
                        Else
                            Dim PNR_ As String = PNR_im_Umkreis_suchen_mit_Auswahldialog(Punkt.Y, Punkt.X, 0)
                            If PNR_ <> "" Then
                                ' A leading "N" or "A" on the chosen number is stripped, and the
                                ' Tag records whether it was "A"; e.g. "A 1234" gives Tag True and
                                ' the text "1234".
                                If PNR_.StartsWith("N") OrElse PNR_.StartsWith("A") Then
                                    txtPNR_N.Tag = PNR_.StartsWith("A")
                                    PNR_ = PNR_.Substring(1).Trim
                                End If
                                txtPNR_N.Text = PNR_
                                txtPNR_N.SetFocus()
                                Nächstes_Control()
                            Else
                                txtPNR_N.Text = "0"
                                txtPNR_N.SetFocus()
                            End If
                        End If
                    End If
                ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
                    Aktualisiere_Detailview_Werte(True) 'Kontrolle der Abweichungen anzeigen 
                    'Absteckung
                    If txtPNR_Absteckung.Text <> "" AndAlso txtPNR_Absteckung.Text <> "0" Then
                        PNR_Vervollständigen(False, False, True, False)
                    Else
                        PNR_Suchmessung_Absteckung()
                    End If
                ElseIf DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E Then
                    ' Enter in either txtSG_Punkt_A or txtSG_Punkt_E only completes the number and
                    ' never starts a search.
                    PNR_Vervollständigen(False, False, True, False)
                Else
                    Nächstes_Control()
                End If
            End If
        End If

        ' 'n' in a number field completes the number with the second argument True. In topography
        ' mode 1 on the new-point number, 'n' instead goes on to the generic number-key handling
        ' below.
        If Char.ToLower(e.KeyChar) = "n"c Then
            If DetailView1.SelectedItem Is txtPNR_N OrElse _
               DetailView1.SelectedItem Is txtPNR_Absteckung OrElse _
               DetailView1.SelectedItem Is txtSG_Punkt_A OrElse _
               DetailView1.SelectedItem Is txtSG_Punkt_E Then
                Dim nvBerechnen As Boolean = True
                If DetailView1.SelectedItem Is txtPNR_N AndAlso cmbTopografieModus.SelectedIndex = 1 Then nvBerechnen = False
                If nvBerechnen Then
                    e.Handled = True
                    PNR_Vervollständigen(False, True, True, False)
                    Exit Sub
                End If
            End If
        End If

        ' '+'/'-' count the number up or down and always set e.Handled, so the sign never reaches
        ' the field. Errors from PNR_Inkrement are swallowed and the text stays as it was.
        If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
            If DetailView1.SelectedItem Is txtPNR_N Then
                Try
                    ' For the new-point number the step starts from the previous point's number,
                    ' or from 0 at index 0. '-' is passed as True to count down.
                    If _Position_aktuell = 0 Then
                        txtPNR_N.Text = PNR_Inkrement(0, e.KeyChar = "-", 0D)
                    Else
                        txtPNR_N.Text = PNR_Inkrement(_GPS_Punkte(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0D)
                    End If
                    ' Selecting from 0 over 255 characters marks the whole number, so the next
                    ' digit typed replaces it.
                    txtPNR_N.SelectionStart = 0
                    txtPNR_N.SelectionLength = 255
                Catch ex As Exception

                End Try
                e.Handled = True
                Exit Sub
            ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
                Try
                    ' On page 2 the step starts from the number already in the field.
                    txtPNR_Absteckung.Text = PNR_Inkrement(txtPNR_Absteckung.Text, e.KeyChar = "-", 0D)
                    txtPNR_Absteckung.SelectionStart = 0
                    txtPNR_Absteckung.SelectionLength = 255
                Catch ex As Exception

                End Try
                e.Handled = True
                Exit Sub
            End If
        Else
            ' Any other key in a number field goes to PNR_Eingabefeld_verarbeite_Tastendruck,
            ' which may set e.Handled through the ByRef-style argument.
            If DetailView1.SelectedItem Is txtPNR_N OrElse
               DetailView1.SelectedItem Is txtPNR_Absteckung OrElse
               DetailView1.SelectedItem Is txtSG_Punkt_A OrElse
               DetailView1.SelectedItem Is txtSG_Punkt_E OrElse
               DetailView1.SelectedItem Is txtSG_Punkt_N Then
                '2. bei der Eingabe aller Punktnummern 
                PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
                Exit Sub
            Else
                'ansonsten 
                If DetailView1.Pages(0).IsCurrent Then
                    ' On page 0, 'm' acts as a click on cmdSeiteWechseln.
                    If Char.ToLower(e.KeyChar) = "m"c Then
                        cmdSeiteWechseln_Clicked(Me.cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs())
                        e.Handled = True
                        Exit Sub
                    End If
                End If

                ' Where the current culture uses a comma decimal separator, a typed '.' is
                ' swallowed and a ',' is sent in its place.
                If e.KeyChar = "."c AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    e.Handled = True
                    Funktionen.SendKeys(",")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the per-point state (last number, search and slant flags, photo names) even when no
    ''' point is shown. nur_für_Neuauswertung True skips the number check and the button updates.
    ''' </summary>
    Private Sub Aktuellen_GPS_Punkt_anzeigen(Optional ByVal nur_für_Neuauswertung As Boolean = False)
        _zuletzt_gemessene_PNR = ""
        _PNR_Suchmessung_durchgeführt = False
        _Schrägmessung_durchgeführt = False
        _Foto_Dateinamen.Clear()

        ' If Position_aktuell is past the end, e.g. 0 with an empty list, or the entry is Nothing,
        ' the controls keep their current values.
        If _GPS_Punkte.Count - 1 >= Me.Position_aktuell Then
            'Es gibt bereits Punkte
            If _GPS_Punkte(Position_aktuell) Is Nothing Then
            Else
                txtSY.Value = _GPS_Punkte(Position_aktuell).SY
                ' Empty attribute strings are written as Nothing so the fields show as empty.
                txtABM.Value = If(_GPS_Punkte(Position_aktuell).ABM = "", Nothing, _GPS_Punkte(Position_aktuell).ABM)
                txtGST.Value = If(_GPS_Punkte(Position_aktuell).GST = "", Nothing, _GPS_Punkte(Position_aktuell).GST)
                txtDES.Value = If(_GPS_Punkte(Position_aktuell).DES = "", Nothing, _GPS_Punkte(Position_aktuell).DES)
                txtKST.Value = If(_GPS_Punkte(Position_aktuell).KST = "", Nothing, _GPS_Punkte(Position_aktuell).KST)
                txtSH.Value = _GPS_Punkte(Position_aktuell).SH
                cmbOA.SelectedIndex = _GPS_Punkte(Position_aktuell).OA_SelectedIndex
                If _GPS_Punkte(Position_aktuell).PNR Is Nothing Then
                    txtPNR_N.Value = ""
                Else
                    txtPNR_N.Value = If(_GPS_Punkte(Position_aktuell).PNR = "", "", _GPS_Punkte(Position_aktuell).PNR)
                End If
                txtAntennenhöhe.Value = _GPS_Punkte(Position_aktuell).Antennenhöhe
                ' A fixed GNSS antenna height, i.e. one that is not NaN, overrides the height
                ' stored with the point.
                If Not Double.IsNaN(GNSS_fixe_Antennenhöhe) Then
                    txtAntennenhöhe.Value = GNSS_fixe_Antennenhöhe
                End If
                Punktcode_in_Combobox = _GPS_Punkte(Position_aktuell).Punktcode_SelectedIndex
                txtBemerkungZielpunkt.Value = _GPS_Punkte(Position_aktuell).Bemerkung
                ' The point's line captures become the form's current ones and are then drawn.
                _Linienerfassungen = _GPS_Punkte(Position_aktuell).Linienerfassungen
                Linienerfassungen_darstellen()

                _Foto_Dateinamen.AddRange(_GPS_Punkte(Position_aktuell).Foto_Dateinamen)
                _Schrägmessung_durchgeführt = _GPS_Punkte(Position_aktuell).Schrägmessung_durchgeführt
                ' The height label is refreshed here because it depends on
                ' Parameter.GPS_Höhenoffset.
                AH_Text_Höhenoffset_anpassen()

                ' The point code combobox is usable only if the point has GPS coordinates or a
                ' check-point code is offered. When it is hidden, the dummy control is shown in
                ' its place.
                Me.cmbPunktcode.Enabled = _GPS_Punkte(Position_aktuell).GPS_Koordinaten_vorhanden OrElse Parameter.Punktcode_Kontrollpunkt_anbieten
                Me.cmbPunktcode.Visible = Me.cmbPunktcode.Enabled
                cmbPunktcode_Dummy.Visible = Not cmbPunktcode.Visible

                If Not nur_für_Neuauswertung Then Neupunktnummer_vorhanden_prüfen(Me.txtPNR_N.Text, cmdPNR_N)

                ' Stores the shown number as the last value seen by completion.
                _PNR_N_zuletzt_in_Vervollständigung = txtPNR_N.Value

            End If
        End If

        If Not nur_für_Neuauswertung Then
            XYZ_Koordinatenbutton_aktualisieren()
            Kamera_Button_anpassen()
        End If
    End Sub

    ''' <summary>
    ''' Same search flow as the Enter branch for the new-point number, but it writes to
    ''' txtPNR_Absteckung. A zero coordinate or an empty dialog result leaves "0" in the field.
    ''' </summary>
    Private Sub PNR_Suchmessung_Absteckung()
        Dim Punkt As frmGPS_Messung.PNR_gemittelte_Koordinaten = ermittle_Koordinaten_zu_aktueller_Position(txtAntennenhöhe.Value)
        If Punkt.X = 0.0# OrElse Punkt.Y = 0.0# Then
            Beep()
            txtPNR_Absteckung.Text = "0"
            txtPNR_Absteckung.SetFocus()
            Exit Sub
        End If
        Dim PNR As String = PNR_im_Umkreis_suchen_mit_Auswahldialog(Punkt.Y, Punkt.X, 0)
        If PNR <> "" Then
            ' "N"/"A" prefix handling matches the Enter branch: Tag True for "A", and the prefix
            ' is removed from the text.
            If PNR.StartsWith("N") OrElse PNR.StartsWith("A") Then
                txtPNR_Absteckung.Tag = PNR.StartsWith("A")
                PNR = PNR.Substring(1).Trim
            End If
            txtPNR_Absteckung.Text = PNR
            txtPNR_Absteckung.SetFocus()
            Nächstes_Control()
        Else
            txtPNR_Absteckung.Text = "0"
            txtPNR_Absteckung.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' A non-zero Parameter.GPS_Höhenoffset adds '+' to the antenna height label. The label is then
    ''' copied to the page 2 and page 3 antenna height fields so all three match.
    ''' </summary>
    Private Sub AH_Text_Höhenoffset_anpassen()
        Try
            If Parameter.GPS_Höhenoffset <> 0.0# Then
                txtAntennenhöhe.Label = "A&H+:"
            Else
                txtAntennenhöhe.Label = "A&H:"
            End If
        Catch ex As Exception
            ' If reading the parameter fails, execution breaks into an attached debugger and
            ' otherwise falls back to the plain label.
            If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()
            txtAntennenhöhe.Label = "A&H:"
        End Try
        txtAbsteckung_Antennenhöhe.Label = txtAntennenhöhe.Label
        txtAchsabsteckung_Antennenhöhe.Label = txtAntennenhöhe.Label
    End Sub

End Class
