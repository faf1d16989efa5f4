' Fills the Lage and Höhe pages of the point editing form from the current point's lists and
' routes the form's keyboard input. KeyPress handles Esc, Enter, +/- stepping of the point number,
' letter shortcuts that jump to fields, and replacing '.' with ','. KeyDown handles Tab
' substitution, function keys and arrow/Tab movement between DetailView1 and the toolbar, and
' starts _StopWatch_KeyDown. KeyUp reads that stopwatch to tell short Left/Right presses from long
' ones in view mode, then stops and resets it. While the selection helper opened by
' Auswahlhilfe_anzeigen is shown, _Auswahlhilfe_angezeigt is True and all three key handlers
' return at once.
Imports MideVo_Controls

Imports MideVo_Logik

Imports System.Globalization
Imports NorbeTia.Basis.Globale_Objekte
Imports Renvaren.AdvancedList
Imports Renvaren.Controls.DetailView

Partial Public Class frmPunktbearbeitung
	Inherits MideVo_Controls.Form

#Region "Lagen- & Bearbeitung"

#Region "Lagen- & Höhendarstellung"

	''' <summary>
	''' Shows the entry at Position_Lagen in _Lagen_aktueller_Punkt. When there are no points, or
	''' the current point has no Lagen, control falls through to the reset block below, which blanks
	''' the fields and sets the coordinates to 0.
	''' </summary>
	Private Sub Lage_anzeigen(Optional ByVal _Neu_Hinweis As Boolean = False)
		Dim _anzeigen_keine_Lage As Boolean = False

		If Punkte.Count > 0 Then

			If _Lagen_aktueller_Punkt.Count > 0 Then

				' Position_Lagen is used as an index without a bounds check here, so callers must
				' keep it within 0..Count-1 before calling.
				Dim _L As Lage = _Lagen_aktueller_Punkt(Position_Lagen)

				cmbLagen_LST.SelectedItem = _L.Lagestatus

				txtLagenALKIS_Description.Text = _L.ALKIS_Description
				txtLagenALKIS_Genauigkeit.Text = _L.ALKIS_Genauigkeitsstufe
				txtLagenALKIS_Koordstatus.Text = _L.ALKIS_Koordinatenstatus

				txtLagen_X.Value = _L.X
				txtLagen_Y.Value = _L.Y

				' The colour marks an old versus a new Lage. Y copies X's colour, so both
				' coordinates always share one colour.
				txtLagen_X.TextForeColor = If(_L.ist_Alt_Lage, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)

				txtLagen_Y.TextForeColor = txtLagen_X.TextForeColor

				' The header is one-based: Position_Lagen 0 with 3 Lagen gives "Lage 1 von 3", and
				' " (N)" is appended when _Neu_Hinweis is True.
				HeaderLagenPosition.Label = "Lage " & Position_Lagen + 1 & " von " & _Lagen_aktueller_Punkt.Count & If(_Neu_Hinweis, " (N)", "")
				HeaderLagenPNR.Label = "zu PNR " & Punkt_aktuell.Punktnummer

			Else

#Region "Keine aktuelle Lage vorhanden"

				_anzeigen_keine_Lage = True

#End Region

			End If

		Else

#Region "Keine Punkte vorhanden"

			_anzeigen_keine_Lage = True

#End Region

		End If

		' Both the no-points case and the no-Lage case end here, so the page never keeps values
		' from a previously shown point.
		If _anzeigen_keine_Lage = True Then

			cmbLagen_LST.SelectedItem = ""

			txtLagenALKIS_Description.Text = ""
			txtLagenALKIS_Genauigkeit.Text = ""
			txtLagenALKIS_Koordstatus.Text = ""

			txtLagen_X.Value = 0
			txtLagen_Y.Value = 0

			txtLagen_X.TextForeColor = Farbe_Koordinaten_ALT

			txtLagen_Y.TextForeColor = txtLagen_X.TextForeColor

			HeaderLagenPosition.Label = "keine Lage vorhanden"
			HeaderLagenPNR.Label = "zu PNR " & Punkt_aktuell.Punktnummer

		End If

	End Sub

	''' <summary>
	''' Works like Lage_anzeigen but for _Höhen_aktueller_Punkt and Position_Höhen, with one status
	''' combobox and a single Z field.
	''' </summary>
	Private Sub Höhe_anzeigen(Optional ByVal _Neu_Hinweis As Boolean = False)
		Dim _anzeigen_keine_Höhe As Boolean = False

		If Punkte.Count > 0 Then

			If _Höhen_aktueller_Punkt.Count > 0 Then

				' A negative position is raised to 0 before indexing. This covers End on an empty
				' list, where Count - 1 gave -1. The upper bound is not checked.
				If Position_Höhen < 0 Then Position_Höhen = 0

				Dim _H As Höhe = _Höhen_aktueller_Punkt(Position_Höhen)

				cmbHöhen_HST.SelectedItem = _H.Höhenstatus
				txtHöhen_Z.Value = _H.cs

				txtHöhen_Z.TextForeColor = If(_H.ist_Alt_Höhe, Farbe_Koordinaten_ALT, Farbe_Koordinaten_NEU)

				HeaderHöhenPosition.Label = "Höhe " & Position_Höhen + 1 & " von " & _Höhen_aktueller_Punkt.Count & If(_Neu_Hinweis, " (N)", "")

				HeaderHöhenPNR.Label = "zu PNR " & Punkt_aktuell.Punktnummer

			Else

#Region "Keine aktuelle Höhe vorhanden"

				_anzeigen_keine_Höhe = True

#End Region

			End If

		Else

#Region "Keine Punkte vorhanden"

			_anzeigen_keine_Höhe = True

#End Region

		End If

		If _anzeigen_keine_Höhe = True Then

			cmbHöhen_HST.SelectedItem = ""
			txtHöhen_Z.Value = 0
			txtHöhen_Z.TextForeColor = Farbe_Koordinaten_ALT

			HeaderHöhenPosition.Label = "keine Höhe vorhanden"
			HeaderHöhenPNR.Label = "zu PNR " & Punkt_aktuell.Punktnummer

		End If

	End Sub

#End Region

#Region "Steuerelemente, Eingabemaske"

#Region "Eigene Ereignisse"

	''' <summary>
	''' On close, drops the cached Lagestati. It also restores the default cursor, but only when a
	''' wait cursor was set when the form was opened.
	''' </summary>
	Private Sub frmPunktbearbeitung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		_Projekt_Lagestati_Cache = Nothing

		' Filtermodus zurücksetzen (außer wenn im Einzelpunktmodus also Aufruf durch PUN_ÜNP_Dialog gefordert)

		If Not _Einzelpunktmodus Then
			Filter_Modus = False
		End If

		If _Waitcursor_beim_Aufruf Then
			Cursor_Default()
			_Waitcursor_beim_Aufruf = False
		End If

	End Sub

	''' <summary>
	''' Character-level handling. Esc, Enter and +/- run first, then the letter shortcuts, then
	''' either the txtPNR key processor or the decimal-point substitution.
	''' </summary>
	Private Sub frmPunktbearbeitung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

		If _Auswahlhilfe_angezeigt Then
			Exit Sub
		End If

		'ESC-Abfrage
		If AscW(e.KeyChar) = 27 Then
			e.Handled = True
			If _Bearbeiten_Modus Then
				ToolbarControl1.ItemEnter(15) ' Esc
			Else
				Me.Close()
			End If
		End If

		' Enter on a combobox whose list is closed leaves the handler without further action. In
		' edit mode, Enter otherwise moves to the next field; after the last field, the focus goes
		' to toolbar item 13.
		If e.KeyChar = ChrW(Keys.Return) AndAlso DetailView1.Focused Then

			If Detailview_Combobox_selektiert(DetailView1) AndAlso Not CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
				Exit Sub
			End If

			If _Bearbeiten_Modus Then
				If Detailview_Focus_NächstesControl(DetailView1, False, True, False) = False Then
					ToolbarControl1.SelectedIndex = 13
					ToolbarControl1.Focus()
				End If
				e.Handled = True
			End If
		End If

		' In edit mode on txtPNR, + and - step the point number by 1 and the key is always marked
		' handled, so the sign is never typed. Conversion errors are swallowed.
		If (e.KeyChar = "+") OrElse (e.KeyChar = "-") Then
			If _Bearbeiten_Modus AndAlso (DetailView1.SelectedItem Is txtPNR) Then
				Try
					' An empty or "0" field takes its base from an existing point. When editing
					' the last position the base is the second-to-last point, otherwise the last
					' point. Example: numbers "100","101" at the last position, '+' gives 101.
					If txtPNR.Text = "" OrElse (txtPNR.Text = "0") Then
						If Punkte.Count > 1 Then
							If Position_Punkt = Punkte.Count - 1 Then
								If IsNumeric(Punkte(Punkte.Count - 2).Punktnummer) Then
									' The '.' is turned into ',' before Convert.ToDecimal, which
									' parses with the current culture, and back to '.' for
									' display. This assumes a comma decimal culture: "12.5" parses
									' as 12,5.
									Dim dk As Decimal = Convert.ToDecimal(Punkte(Punkte.Count - 2).Punktnummer.Replace(".", ","))
									dk = dk + If(e.KeyChar = "+", 1, -1)
									txtPNR.Value = dk.ToString().Replace(",", ".")
								End If
							Else
								If IsNumeric(Punkte(Punkte.Count - 1).Punktnummer) Then ' älterer Punkt in der Liste
									Dim dk As Decimal = Convert.ToDecimal(Punkte(Punkte.Count - 1).Punktnummer.Replace(".", ","))
									dk = dk + If(e.KeyChar = "+", 1, -1)
									txtPNR.Value = dk.ToString().Replace(",", ".")
								End If
							End If
						End If
					Else
						If IsNumeric(txtPNR.Text) Then
							Dim dk As Decimal = Convert.ToDecimal(txtPNR.Text.Replace(".", ","))
							dk = dk + If(e.KeyChar = "+", 1, -1)
							' A typed value is only replaced while the result stays above 0.
							' Example: "12.5" with '-' gives "11.5", but "1" with '-' gives 0 and
							' the field is left unchanged.
							If dk > 0 Then txtPNR.Value = dk.ToString().Replace(",", ".")
						End If
					End If
				Catch ex As Exception
				End Try
				e.Handled = True
			End If
		End If

#Region "Ersatzbelegung Punktbearbeitungsfelder für (Formular)Neuinitialisierung"

		' Runs on every 'x' or 'X' press, independent of mode and page and before the field
		' shortcuts below.
		If Char.ToLower(e.KeyChar) = "x" Then Dialog_Springe_zu_PNR_anzeigen()

		If Char.ToLower(e.KeyChar) = "n" AndAlso DetailView1.CurrentPageIndex = 0 AndAlso cmdSpringe_zu_NeuAlt_Punkt.Visible Then
			' Calls the button's click handler directly, so 'n' acts only when page 0 is shown and
			' the button is visible.
			cmdSpringe_zu_NeuAlt_Punkt_Clicked(cmdSpringe_zu_NeuAlt_Punkt, New Renvaren.Controls.DetailView.ItemEventArgs())
		End If

#End Region

#Region "Bearbeitung der Punkttexteingabe in Punkteigenschaften"

		' Letter shortcuts apply only in edit mode on pages 0 to 2. They apply only while nothing,
		' or one of the listed fields, is selected, so letters typed into other text fields reach
		' those fields.
		If _Bearbeiten_Modus AndAlso DetailView1.CurrentPageIndex >= 0 AndAlso DetailView1.CurrentPageIndex <= 2 Then

			Select Case DetailView1.CurrentPageIndex

				Case 0

#Region "Punkt"

					If Not DetailView1.SelectedItem Is Nothing AndAlso
						Not DetailView1.SelectedItem Is txtPNR AndAlso
						Not DetailView1.SelectedItem Is txtY AndAlso
						Not DetailView1.SelectedItem Is txtX AndAlso
						Not DetailView1.SelectedItem Is txtZ AndAlso
						Not DetailView1.SelectedItem Is cmbLST AndAlso
						Not DetailView1.SelectedItem Is cmbHST Then Exit Select

					Select Case Char.ToLower(e.KeyChar)

						' These letters match an empty case, so they neither move the focus nor
						' get marked handled.
						Case "i", "j", "n", "o", "q", "r", "u", "v", "w" '' Tastaturbelegung der Vortageneingabe

						Case "p"
							txtPNR.SetFocus()
							e.Handled = True

						Case "s"
							txtSY.SetFocus()
							e.Handled = True

						Case "a"
							cmbALKIS_OA.SetFocus()
							e.Handled = True

						Case "m"
							txtALKIS_ABM.SetFocus()
							e.Handled = True

						Case "l"
							' Exit Select leaves only the inner Select, so the key stays unhandled
							' when the combobox is disabled.
							If Not cmbLST.Enabled Then Exit Select
							cmbLST.SetFocus()
							e.Handled = True

						Case "t"
							txtALKIS_Genauigkeit.SetFocus()
							e.Handled = True

						Case "k"
							txtALKIS_Koordstatus.SetFocus()
							e.Handled = True

						Case "d"
							txtALKIS_Description.SetFocus()
							e.Handled = True

						Case "y"
							txtY.SetFocus()
							e.Handled = True

						Case "x"
							txtX.SetFocus()
							e.Handled = True

						Case "h"

							' On page 0, 'h' focuses the status combobox of the Höhe page, guarded
							' by its Enabled state.
							If Not cmbHöhen_HST.Enabled Then Exit Select

							cmbHöhen_HST.SetFocus()
							e.Handled = True

						Case "z"
							txtZ.SetFocus()
							e.Handled = True

					End Select

#End Region

				Case 1

#Region "Lage"

					If Not DetailView1.SelectedItem Is Nothing AndAlso
						Not DetailView1.SelectedItem Is cmbLagen_LST AndAlso
						Not DetailView1.SelectedItem Is txtLagen_Y AndAlso
						Not DetailView1.SelectedItem Is txtLagen_X Then Exit Select

					Select Case Char.ToLower(e.KeyChar)

						Case "l"
							If Not cmbLagen_LST.Enabled Then Exit Select

							cmbLagen_LST.SetFocus()
							e.Handled = True

						Case "y"
							txtLagen_Y.SetFocus()
							e.Handled = True

						Case "x"
							txtLagen_X.SetFocus()
							e.Handled = True

					End Select

#End Region

				Case 2

					If Not DetailView1.SelectedItem Is Nothing AndAlso
						Not DetailView1.SelectedItem Is cmbHöhen_HST AndAlso
						Not DetailView1.SelectedItem Is txtHöhen_Z Then Exit Select

#Region "Höhe"

					Select Case Char.ToLower(e.KeyChar)


						Case "h"
							If Not cmbHöhen_HST.Enabled Then Exit Select
							cmbHöhen_HST.SetFocus()
							e.Handled = True

						Case "z"
							txtHöhen_Z.SetFocus()
							e.Handled = True


					End Select

#End Region

			End Select

		End If

#End Region

#Region "PNR-Textbox"

		If DetailView1.SelectedItem Is txtPNR Then
			' All txtPNR keystrokes go to the shared PNR key processor. The early return keeps the
			' '.' substitution below from applying to this field.
			PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, txtPNR, e.Handled, True, False, False, 1)
			Exit Sub
		Else

#End Region

#Region "Punkt Tastatur-Hack .-Taste"

			' When the current culture's decimal separator is ',', a typed '.' is swallowed and a
			' ',' is sent in its place.
			If e.KeyChar = "." AndAlso
				NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then

				e.Handled = True
				Funktionen.SendKeys(",")

			End If

#End Region

		End If

	End Sub

	''' <summary>
	''' Key-level handling. Each function-key branch returns early, so only the navigation branch
	''' reaches the stopwatch start at the end.
	''' </summary>
	Private Sub frmPunktbearbeitung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		If _Auswahlhilfe_angezeigt Then
			Exit Sub
		End If

#Region "Tab & BackTab einschränken"

		' A key that Bereinige_Keycode maps to Taste_TAB, other than the real Tab key, is replaced
		' by a sent Tab. In SendKeys notation, "+" adds Shift when Shift is held.
		If (Not e.KeyCode = Keys.Tab) AndAlso (Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB) Then

			e.Handled = True
			Funktionen.SendKeys(If(e.Shift = True, "+", "") & "{TAB}")
			Exit Sub

		End If

#End Region

		If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
			e.Handled = True
			Zeige_TelemetrieTachymeter_Menü(Me, False, False)
			Exit Sub
		End If


		If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
			e.Handled = True
			Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
			Exit Sub
		End If

		If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
			e.Handled = True
			Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
			Exit Sub
		End If

		' F10 is marked handled even when cmdOK is hidden or disabled, in which case nothing else
		' happens. All arrow, Tab and End handling sits in the Else branch.
		If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
			e.Handled = True
			If cmdOK.Visible AndAlso cmdOK.Enabled Then
				Toolbar_ok()
				Exit Sub
			End If
		Else

			' Down or Tab inside DetailView1 moves to the next field, unless a combobox list is
			' open and Down should scroll that list. After the last field, toolbar item 13 gets
			' the focus.
			If (e.KeyCode = Keys.Down) OrElse ((e.KeyCode = Keys.Tab) AndAlso (Not e.Shift)) Then

				If DetailView1.Focused Then

					If ((e.KeyCode = Keys.Down) AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown) Then
						Exit Sub
					End If
					e.Handled = True
					If Detailview_Focus_NächstesControl(DetailView1, False, True, False) Then
						Exit Sub
					Else
						ToolbarControl1.SelectedIndex = 13
						ToolbarControl1.Focus()
						Exit Sub
					End If
				End If

				If ToolbarControl1.Focused AndAlso _Bearbeiten_Modus Then
					' In the toolbar, items 13 and 15 form a two-step chain: Down moves from 13 to
					' 15, and Up moves back (see below).
					If ToolbarControl1.SelectedIndex = 13 Then
						ToolbarControl1.SelectedIndex = 15
						Exit Sub
					Else
						Exit Sub
					End If
				End If

			End If

			If (e.KeyCode = Keys.Up) OrElse ((e.KeyCode = Keys.Tab) AndAlso (e.Shift)) Then

				If DetailView1.Focused Then
					If ((e.KeyCode = Keys.Up) AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown) Then
						Exit Sub
					End If
					e.Handled = True
					' The result is ignored: at the first field, Up simply stays in DetailView1.
					Detailview_Focus_NächstesControl(DetailView1, True, True, False)
					Exit Sub
				End If

				If ToolbarControl1.Focused AndAlso _Bearbeiten_Modus Then
					If ToolbarControl1.SelectedIndex = 13 Then
						' Up from toolbar item 13 returns to DetailView1 at txtZ, the field that
						' Down leaves last on the Punkt page.
						DetailView1.Focus()
						DetailView1.SelectedItem = txtZ
						txtZ.SetFocus()

						Exit Sub
					ElseIf ToolbarControl1.SelectedIndex = 15 Then

						ToolbarControl1.SelectedIndex = 13
						Exit Sub
					Else
						Exit Sub
					End If
				End If

			End If


			If e.KeyCode = Keys.End Then
				' End inside an input field is left to the field. Otherwise, in edit mode, it
				' jumps to toolbar item 13.
				If DetailView_Eingabefeld_selektiert(DetailView1) Then
					Exit Sub
				Else
					If _Bearbeiten_Modus Then
						ToolbarControl1.SelectedIndex = 13
						ToolbarControl1.Focus()
						e.Handled = True
					End If
				End If
			End If

			' Started only when not already running, so key repeat does not restart it. KeyUp then
			' reads how long the key was held.
			If Not _StopWatch_KeyDown.IsRunning Then
				_StopWatch_KeyDown.Reset()
				_StopWatch_KeyDown.Start()
			End If

		End If

	End Sub

	''' <summary>
	''' View-mode navigation, F4 in edit mode, and F1 help in both modes. Ends by resetting the
	''' stopwatch that KeyDown started.
	''' </summary>
	Private Sub frmPunktbearbeitung_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

		If _Auswahlhilfe_angezeigt Then
			Exit Sub
		End If

		'Navigiern nur im Betrachtermodus
		'Geht sonst über Tastatureingabe

		If _Bearbeiten_Modus = False Then

			If e.KeyData = Windows.Forms.Keys.Left Then
				' A press no longer than _TastenDruckdauer_Spezialfunktion ms triggers toolbar
				' item 1. A longer press jumps to the first entry of whichever page is current.
				If _StopWatch_KeyDown.ElapsedMilliseconds <= _TastenDruckdauer_Spezialfunktion Then
					ToolbarControl1.ItemEnter(1) ' StartPunkt
				Else
					'Punkt
					If DetailView1.Pages(0).IsCurrent Then
						Position_Punkt = 0
						Punkt_anzeigen(False)
						'Lage
					ElseIf DetailView1.Pages(1).IsCurrent Then
						Position_Lagen = 0
						Lage_anzeigen()
						'Höhe
					ElseIf DetailView1.Pages(2).IsCurrent Then
						Position_Höhen = 0
						Höhe_anzeigen()
					End If
				End If
				e.Handled = True
			End If

			If e.KeyData = Windows.Forms.Keys.Right Then
				If _StopWatch_KeyDown.ElapsedMilliseconds <= _TastenDruckdauer_Spezialfunktion Then
					ToolbarControl1.ItemEnter(3) ' Endpunkt
				Else
					'Punkt
					If DetailView1.Pages(0).IsCurrent Then
						' For an empty list Count - 1 is -1. The display methods check Count
						' first, and Höhe_anzeigen clamps the value, so no list is indexed with
						' -1.
						Position_Punkt = Punkte.Count - 1
						Punkt_anzeigen(False)
						'Lage
					ElseIf DetailView1.Pages(1).IsCurrent Then
						Position_Lagen = _Lagen_aktueller_Punkt.Count - 1
						Lage_anzeigen()
						'Höhe
					ElseIf DetailView1.Pages(2).IsCurrent Then
						Position_Höhen = _Höhen_aktueller_Punkt.Count - 1
						Höhe_anzeigen()
					End If
				End If
				e.Handled = True
			End If


			If e.KeyData = Windows.Forms.Keys.Home Then
				'Punkt
				If DetailView1.Pages(0).IsCurrent Then
					Position_Punkt = 0
					Punkt_anzeigen(False)
					'Lage
				ElseIf DetailView1.Pages(1).IsCurrent Then
					Position_Lagen = 0
					Lage_anzeigen()
					'Höhe
				ElseIf DetailView1.Pages(2).IsCurrent Then
					Position_Höhen = 0
					Höhe_anzeigen()
				End If
				e.Handled = True
			End If

			If e.KeyData = Windows.Forms.Keys.End Then
				'Punkt
				If DetailView1.Pages(0).IsCurrent Then
					Position_Punkt = Punkte.Count - 1
					Punkt_anzeigen(False)
					'Lage
				ElseIf DetailView1.Pages(1).IsCurrent Then
					Position_Lagen = _Lagen_aktueller_Punkt.Count - 1
					Lage_anzeigen()
					'Höhe
				ElseIf DetailView1.Pages(2).IsCurrent Then
					Position_Höhen = _Höhen_aktueller_Punkt.Count - 1
					Höhe_anzeigen()
				End If
				e.Handled = True
			End If
			' The KeyData comparisons here match only presses without modifier keys.
			If e.KeyData = Windows.Forms.Keys.Insert Then
				ToolbarControl1.ItemEnter(5) 'NEU 
				e.Handled = True
			End If
			If e.KeyData = Windows.Forms.Keys.Delete Then
				ToolbarControl1.ItemEnter(7) 'LÖSCHEN
				e.Handled = True
			End If
			If e.KeyData = Windows.Forms.Keys.B Then
				ToolbarControl1.ItemEnter(9) 'Bearbeiten
				e.Handled = True
			End If

			' S only triggers saving while toolbar item 11 is visible.
			If e.KeyData = Windows.Forms.Keys.S AndAlso ToolbarControl1.Items(11).Visible Then
				ToolbarControl1.ItemEnter(11) 'Speichern
				e.Handled = True
			End If

		Else

#Region "Auswahlhilfe aufrufen"

			If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 Then
				e.Handled = True
				If DetailView1.Focused Then
					' F4 opens the selection helper only while DetailView1 has focus.
					' Auswahlhilfe_anzeigen decides whether the selected field has one.
					Auswahlhilfe_anzeigen()
				End If
			End If

#End Region

		End If

		' Opens the help file that matches the current page, in view mode and edit mode alike.
		If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
			e.Handled = True
			If DetailView1.CurrentPageIndex = 0 Then
				RTF_anzeigen("Punktverwaltung_Punkt.rtf", Me, Nothing)
			ElseIf DetailView1.CurrentPageIndex = 1 Then
				RTF_anzeigen("Punktverwaltung_Lage.rtf", Me, Nothing)
			ElseIf DetailView1.CurrentPageIndex = 2 Then
				RTF_anzeigen("Punktverwaltung_Höhe.rtf", Me, Nothing)
			End If

		End If

		' Runs on every KeyUp that passes the helper check, so the next KeyDown starts timing from
		' zero.
		_StopWatch_KeyDown.Stop()
		_StopWatch_KeyDown.Reset()
	End Sub

#End Region

#Region "Auswahlhilfe"

	Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

	''' <summary>
	''' Remembers the selected item and sets the flag that blocks the form's key handlers. The
	''' helper control is created once and then reused.
	''' </summary>
	Private Sub Auswahlhilfe_anzeigen()
		_Auswahlhilfe_Item = DetailView1.SelectedItem
		_Auswahlhilfe_angezeigt = True
		If Auswahlhilfe Is Nothing Then Auswahlhilfe = New ctrlAuswahlhilfe

		If _Auswahlhilfe_Item Is txtALKIS_ABM Then
			' Each supported field passes its own helper type, target control and current value.
			' Fields on the Punkt and Lage pages share the Genauigkeitsstufe, Koordinatenstatus
			' and Herkunft types.
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtALKIS_ABM, Me, -1, txtALKIS_ABM.Value, "Abmarkungsart")
		ElseIf _Auswahlhilfe_Item Is cmbALKIS_OA Then
			' For the Objektart combobox, the start value is converted from its selected index
			' rather than read as a text value.
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbALKIS_OA, Me, -1, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbALKIS_OA.SelectedIndex), "Objektart")
		ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Genauigkeit Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtLagenALKIS_Genauigkeit, Me, -1, txtLagenALKIS_Genauigkeit.Value, "Genauigkeitsstufe")
		ElseIf _Auswahlhilfe_Item Is txtALKIS_Genauigkeit Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtALKIS_Genauigkeit, Me, -1, txtALKIS_Genauigkeit.Value, "Genauigkeitsstufe")
		ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Koordstatus Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtLagenALKIS_Koordstatus, Me, -1, txtLagenALKIS_Koordstatus.Value, "Koordinatenstatus")
		ElseIf _Auswahlhilfe_Item Is txtALKIS_Koordstatus Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtALKIS_Koordstatus, Me, -1, txtALKIS_Koordstatus.Value, "Koordinatenstatus")
		ElseIf _Auswahlhilfe_Item Is txtLagenALKIS_Description Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtLagenALKIS_Description, Me, -1, txtLagenALKIS_Description.Value, "Herkunft")
		ElseIf _Auswahlhilfe_Item Is txtALKIS_Description Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtALKIS_Description, Me, -1, txtALKIS_Description.Value, "Herkunft")
		ElseIf _Auswahlhilfe_Item Is txtSY Then
			Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, -1, txtSY.Value, "Symbolcode")
		Else
			' Unsupported fields clear the flag again, so nothing is shown and key handling
			' continues normally.
			_Auswahlhilfe_angezeigt = False
		End If

		If _Auswahlhilfe_angezeigt Then
			Auswahlhilfe.Show()
			Auswahlhilfe.BringToFront()
		End If
	End Sub

#End Region

#End Region

#End Region

End Class
