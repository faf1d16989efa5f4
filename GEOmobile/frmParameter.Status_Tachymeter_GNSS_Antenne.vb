' Backs the status, tachymeter and GNSS antenna pages of the parameter form, keeping the project's
' height and position status lists in step with what the user edits. Choosing a height status
' fills the undulation table and description, while edits to projection fields are written into
' the matching position status and then trigger Berechnen. The shared flag _anzeige_wird_aufgebaut
' lets the write-back handlers skip the Changed events that fire while values are being loaded.
' Tachymeter type and interface choices switch which radio, Bluetooth and connection controls are
' enabled or visible, and those choices can be saved and reloaded as defaults under
' "Polar_Einstellungen_Default". The GNSS button rebuilds the antenna driver only when the antenna
' type or interface has changed.
Imports NorbeTia.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls
Imports WinRTExtensions

Imports NorbeTia_DA_Server

Partial Public Class frmParameter
	Inherits MideVo_Controls.Form

	''' <summary>
	''' The flag is raised around HST_gewechselt so that setting cmbUndulationstabelle there raises
	''' Changed, yet Aktualisiere_Projekt_Höhenstatus exits at once and does not write the temporary
	''' index 0 back into the project status.
	''' </summary>
	Private Sub cmbHST_LostFocus(sender As Object, e As ItemEventArgs) Handles cmbHST.LostFocus
		_anzeige_wird_aufgebaut = True
		HST_gewechselt()
		_anzeige_wird_aufgebaut = False
	End Sub

	''' <summary>
	''' Takes the first project height status whose HST equals the selected text; with no selection
	''' or no match the page is left untouched.
	''' </summary>
	Private Sub HST_gewechselt()
		If cmbHST.SelectedIndex = -1 Then Exit Sub
		Dim Höhenstatus As Höhenstatus = Nothing
		If _Höhenstaten_Projekt.Count > 0 Then
			For i As Integer = 0 To _Höhenstaten_Projekt.Count - 1
				If _Höhenstaten_Projekt(i).HST = cmbHST.SelectedItem Then
					Höhenstatus = _Höhenstaten_Projekt(i)
					Exit For
				End If
			Next
		End If
		If Not Höhenstatus Is Nothing Then
			' Index 0 is the entry Aktualisiere_Projekt_Höhenstatus stores as an empty table name,
			' so it is set first and only then replaced by the status's own table.
			cmbUndulationstabelle.SelectedIndex = 0
			Call Funktionen.Combobox_FindeWert(cmbUndulationstabelle, Höhenstatus.Undulationstabelle)
			itmHSTBeschreibung.Text = Höhenstatus.Bezeichner
			' A status that is also defined in the XML list keeps its undulation table locked, so
			' only statuses that exist just in the project can have their table changed here.
			cmbUndulationstabelle.Enabled = Not ist_HST_in_XML_definiert(Höhenstatus.HST)
			DetailView1.Update()
			DetailView1.Refresh()
			Application.DoEvents()
		End If
	End Sub

	''' <summary>
	''' Linear search by exact string match; an empty XML list gives False.
	''' </summary>
	Private Function ist_HST_in_XML_definiert(ByVal HST As String) As Boolean
		For i As Integer = 0 To _Höhenstaten_aus_XML.Count - 1
			If _Höhenstaten_aus_XML(i).HST = HST Then Return True
		Next
		Return False
	End Function
	Private Function ist_LST_in_XML_definiert(ByVal LST As String) As Boolean
		For i As Integer = 0 To _Lagestaten_aus_XML.Count - 1
			If _Lagestaten_aus_XML(i).LST = LST Then Return True
		Next
		Return False
	End Function

	''' <summary>
	''' Skipped while the display is being built, so loading values does not write them back.
	''' Otherwise the current field values are copied into the first project position status
	''' matching cmbLST, and Berechnen runs even when no status matched. The earth radius is copied
	''' here too, but its own Changed handler only recalculates, so a radius edit reaches the status
	''' only through one of these four fields.
	''' </summary>
	Private Sub Aktualisiere_Projekt_Lagestatus() Handles cmbFehlergrenze.Changed, txtmittlGelHöhe.Changed, txtmittlRechtswert.Changed, cmbVorschrift.Changed
		If _anzeige_wird_aufgebaut = True Then Exit Sub
		If cmbLST.SelectedIndex >= 0 AndAlso _Lagestaten_Projekt.Count > 0 Then
			For i As Integer = 0 To _Lagestaten_Projekt.Count - 1
				If _Lagestaten_Projekt(i).LST = cmbLST.SelectedItem Then
					' The combo index is stored directly as the projection rule, so the combo's
					' item order must match the values of that field, which
					' GPS_Antenne_initialisieren later compares with Abbildungsvorschriften.UTM.
					_Lagestaten_Projekt(i).Abbildungsvorschrift = cmbVorschrift.SelectedIndex
					_Lagestaten_Projekt(i).Fehlergrenze = cmbFehlergrenze.SelectedItem
					_Lagestaten_Projekt(i).mittlere_Gelände_Höhe = txtmittlGelHöhe.Value
					_Lagestaten_Projekt(i).mittlerer_Rechtswert = txtmittlRechtswert.Value
					_Lagestaten_Projekt(i).Erdradius = txtErdradius.Value
					Exit For
				End If
			Next
		End If
		Call Berechnen()
	End Sub

	''' <summary>
	''' Index 0 is saved as an empty table name and any other index as the selected text; the loop
	''' returns after the first status whose HST matches.
	''' </summary>
	Private Sub Aktualisiere_Projekt_Höhenstatus() Handles cmbUndulationstabelle.Changed
		If _anzeige_wird_aufgebaut = True Then Exit Sub
		If cmbHST.SelectedIndex < 0 Then Exit Sub
		If _Höhenstaten_Projekt.Count = 0 Then Exit Sub
		For i As Integer = 0 To _Höhenstaten_Projekt.Count - 1
			If _Höhenstaten_Projekt(i).HST = cmbHST.SelectedItem Then
				If cmbUndulationstabelle.SelectedIndex > 0 Then
					_Höhenstaten_Projekt(i).Undulationstabelle = cmbUndulationstabelle.SelectedItem
				Else
					_Höhenstaten_Projekt(i).Undulationstabelle = String.Empty
				End If
				Exit Sub
			End If
		Next
	End Sub

	''' <summary>
	''' Index 2 zeroes mean easting and mean height, shows a factor of exactly 1 and locks those
	''' inputs, the earth radius and the factor. Any other index only unlocks them and keeps the
	''' current values.
	''' </summary>
	Private Sub cmbVorschrift_Changed() Handles cmbVorschrift.Changed
		If cmbVorschrift.SelectedIndex = 2 Then
			txtmittlRechtswert.Value = 0
			txtmittlGelHöhe.Value = 0
			headerFakt.Value = "1.0000000"
			' Portrait screens show the factor with its label in the header.
			If ist_Hochformat_Bildschirm() = True Then
				headerFakt.Value = "Faktor: 1.0000000"
			End If
		End If

		txtmittlRechtswert.Enabled = Not (cmbVorschrift.SelectedIndex = 2)
		cmdmittlRechtswert.Enabled = txtmittlRechtswert.Enabled

		txtmittlGelHöhe.Enabled = Not (cmbVorschrift.SelectedIndex = 2)
		cmdmittlGelHöhe.Enabled = txtmittlGelHöhe.Enabled

		txtErdradius.Enabled = Not (cmbVorschrift.SelectedIndex = 2)
		headerFakt.Enabled = Not (cmbVorschrift.SelectedIndex = 2)
	End Sub

	''' <summary>
	''' Offers every project LST as a choice and preselects the ones already listed comma-separated
	''' in txtoptionale_LST. The helper is shown without blocking, so the two fields record that it
	''' is open and which item opened it.
	''' </summary>
	Private Sub cmdAuswahl_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdAuswahl.Clicked
		Dim alle_LST As New List(Of String)
		If _Lagestaten_Projekt.Count > 0 Then
			For i As Integer = 0 To _Lagestaten_Projekt.Count - 1
				alle_LST.Add(_Lagestaten_Projekt(i).LST)
			Next
		End If
		Dim LST As List(Of String) = NorbeTia.Basis.Funktionen.String_zu_Generic_List(txtoptionale_LST.Text, ",")

		_Auswahlhilfe_Item = cmdAuswahl
		_Auswahlhilfe_angezeigt = True
		Auswahlhilfe.init_eigene_Werteliste_Multiselect(Me, alle_LST, LST, "optionale LST")
		Auswahlhilfe.Show()
		Auswahlhilfe.BringToFront()
	End Sub

	Private Sub txtErdradius_Changed(ByVal sender As Object, ByVal e As ItemEventArgs) Handles txtErdradius.Changed
		Call Berechnen()
	End Sub

	''' <summary>
	''' The Atlh8ge type forces the interface to TCP/IP and locks that combo. Every dependent
	''' control is enabled only for SelectedIndex &gt; 0, so the first list entry disables them all.
	''' </summary>
	Private Sub cmbTachymetertyp_Changed(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmbTachymetertyp.Changed
		Dim TachymterSchnittstelleAuswerten As Boolean = False
		If Not cmbTachymetertyp.SelectedItem Is Nothing Then
			If cmbTachymetertyp.SelectedItem.ToString = Tachymeter_Basis.getTachymetername(Tachymeter_Basis.eTachymetertypen.Atlh8ge) Then
				Call Funktionen.Combobox_FindeWert(cmbTachymeterSchnittstelle, Text_TCP_IP)
				TachymterSchnittstelleAuswerten = True
			End If
		End If
		cmbTachymeterSchnittstelle.Enabled = (cmbTachymetertyp.SelectedIndex > 0) AndAlso Not TachymterSchnittstelleAuswerten
		cmbSollwertabsteckung.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		cmbLinExzArt.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		chkVerbindungHalten.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		cmbFunkLinknummer.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		cmbFunkKanal.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		cmbFunkNetzwerkID.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		' The Bluetooth button is only touched while visible; its enabling otherwise follows from
		' cmbTachymeterSchnittstelle_LostFocus.
		If cmdBluetooth.Visible = True Then
			cmdBluetooth.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
		End If
		DetailView1.Refresh()
	End Sub

	''' <summary>
	''' Before the page switch completes, an item on the new page (e.NewPageIndex) is selected so
	''' keyboard focus lands on that page.
	''' </summary>
	Private Sub DetailView1_PageChanging(sender As Object, e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView1.PageChanging
		Call Funktionen.Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, e.NewPageIndex)
	End Sub

	''' <summary>
	''' Alt plus a letter on OK or Cancel changes the tab; the key value is turned into a lowercase
	''' character, and Handled stops the default key processing.
	''' </summary>
	Private Sub cmdOK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdOK.KeyDown, cmdAbbrechen.KeyDown
		If e.Alt Then
			e.Handled = True
			Dim taste As String = Convert.ToChar(e.KeyValue).ToString.ToLower
			Call Funktionen.Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, taste)
		End If
	End Sub

	''' <summary>
	''' The Bluetooth form is created lazily, set to tachymeter mode and shown modally; focus goes
	''' back to the button before the form is disposed.
	''' </summary>
	Private Sub cmdBluetooth_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdBluetooth.Clicked
		If myfrmParameter_Bluetooth Is Nothing Then myfrmParameter_Bluetooth = New frmParameter_Bluetooth
		myfrmParameter_Bluetooth.init_Gerätetyp(frmParameter_Bluetooth.Gerätetyp.Tachymeter)
		myfrmParameter_Bluetooth.ShowDialog()
		DetailView1.SelectedItem = cmdBluetooth
		cmdBluetooth.SetFocus()
		Funktionen.Form_Dispose_x86(myfrmParameter_Bluetooth)

	End Sub

	''' <summary>
	''' Mittlere_Geländehöhe_zu_HST returns the mean and, through the ByRef count, how many heights
	''' went into it; a count of 0 means nothing was found for the selected HST.
	''' </summary>
	Private Sub cmdmittlGelHöhe_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdmittlGelHöhe.Clicked
		Dim Anzahl_mit_berechnet_bis_km As Integer = 0
		Dim Wert As Double = Mittlere_Geländehöhe_zu_HST(cmbHST.SelectedItem, Anzahl_mit_berechnet_bis_km, Nothing)
		If Anzahl_mit_berechnet_bis_km > 0 Then
			' Means below -999 m or above 9999 m are rejected outright instead of being offered
			' for use.
			If Wert < -999 OrElse Wert > 9999 Then
				Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Die berechnete mittlere Geländehöhe ist nicht plausibel!" & System.Environment.NewLine & System.Environment.NewLine & "Ergebnis: " & Wert, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk)
				Exit Sub
			End If
			If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("mittlere Geländehöhe: " & Wert.ToString("0.##") & " m" & System.Environment.NewLine & System.Environment.NewLine & "Übernehmen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
				' Stored rounded to at most two decimals, e.g. 123.456 becomes "123.46" and 120.0
				' becomes "120".
				txtmittlGelHöhe.Value = Wert.ToString("0.##")
			End If
		Else
			Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Höhen zum aktuell gewählten HST gefunden.")
		End If
		Me.DetailView1.Focus()
		Me.txtmittlGelHöhe.SetFocus()
	End Sub

	''' <summary>
	''' The mean easting comes back as ready-formatted text, along with a count of contributing
	''' positions and a digit count that drives the warning.
	''' </summary>
	Private Sub cmdmittlRechtswert_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdmittlRechtswert.Clicked
		Dim Anzahl_mit_berechnet_bis_km As Integer = 0
		Dim Anzahl_Stellen_vor_Komma As Integer = 0
		Dim Wert As String = Mittlerer_Rechtswert_zu_LST(cmbLST.SelectedItem, txtoptionale_LST.Text, Anzahl_mit_berechnet_bis_km, Nothing, Anzahl_Stellen_vor_Komma)
		If Anzahl_mit_berechnet_bis_km > 0 Then
			Dim Warnhinweis As String = ""
			' Above five, e.g. 7, the dialog warns of deviations up to 7 km and asks "Trotzdem
			' übernehmen?" instead of "Übernehmen?".
			If Anzahl_Stellen_vor_Komma > 5 Then
				Warnhinweis = "ACHTUNG: der KM-Wert weicht um bis zu " & Anzahl_Stellen_vor_Komma & " km ab!" & System.Environment.NewLine & System.Environment.NewLine
			End If
			If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("mittlerer Rechtswert: " & Wert & " km" & System.Environment.NewLine & System.Environment.NewLine & Warnhinweis & If(Warnhinweis = "", "Übernehmen?", "Trotzdem übernehmen?"), MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
				txtmittlRechtswert.Value = Wert
			End If
		Else
			Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Lagen zu den aktuell gewählten LSTs gefunden.")
		End If
		Me.DetailView1.Focus()
		Me.txtmittlRechtswert.SetFocus()
	End Sub

	''' <summary>
	''' On a Changed event the visibility logic runs only once the dropdown is closed, so controls
	''' are not rearranged while the user is still browsing the list.
	''' </summary>
	Private Sub cmbTachymeterSchnittstelle_Changed(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmbTachymeterSchnittstelle.Changed, cmbTachymetertyp.Changed
		If TypeOf sender Is ItemCombobox_MideVo Then
			If CType(sender, ItemCombobox_MideVo).DroppedDown = False Then
				cmbTachymeterSchnittstelle_LostFocus(sender, New ItemEventArgs)
			End If
		End If
	End Sub

	''' <summary>
	''' Bluetooth, radio, TCP/IP and USB interfaces check "keep connection"; any other interface
	''' clears it.
	''' </summary>
	Private Sub cmbTachymeterSchnittstelle_LostFocus(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmbTachymeterSchnittstelle.LostFocus, cmbTachymetertyp.LostFocus
		'Prüfen, ob Direktverbindung angezeigt werden soll:
		If Not (cmbTachymeterSchnittstelle.SelectedItem Is Nothing) Then
			If cmbTachymeterSchnittstelle.SelectedItem = Text_Bluetooth OrElse cmbTachymeterSchnittstelle.SelectedItem = Text_Funk OrElse cmbTachymeterSchnittstelle.SelectedItem = Text_TCP_IP OrElse cmbTachymeterSchnittstelle.SelectedItem = Text_USB Then
				chkVerbindungHalten.Checked = True
			Else
				chkVerbindungHalten.Checked = False
			End If
			'Prüfen, wo die Bluetooth-Schaltfläche angezeigt werden soll:
			If cmbTachymeterSchnittstelle.SelectedItem = Text_Bluetooth Then
				ItemcmdBluetooth_Platzhalter.Visible = True
				cmdBluetooth.Visible = True
				cmdBluetooth.Enabled = (cmbTachymetertyp.SelectedIndex > 0)
			Else
				ItemcmdBluetooth_Platzhalter.Visible = True
				cmdBluetooth.Visible = False
			End If
			' The radio link number is shown only for radio on a type whose text starts with
			' "alrinor", and the channel and network ID only for one starting with "brimeto".
			If cmbTachymeterSchnittstelle.SelectedItem = Text_Funk AndAlso cmbTachymetertyp.SelectedIndex > 0 Then
				cmbFunkLinknummer.Visible = cmbTachymetertyp.Text.Trim.ToLower.StartsWith("alrinor")
			Else
				cmbFunkLinknummer.Visible = False
			End If
			If cmbTachymeterSchnittstelle.SelectedItem = Text_Funk AndAlso cmbTachymetertyp.SelectedIndex > 0 Then
				cmbFunkKanal.Visible = cmbTachymetertyp.Text.Trim.ToLower.StartsWith("brimeto")
			Else
				cmbFunkKanal.Visible = False
			End If
			cmbFunkNetzwerkID.Visible = cmbFunkKanal.Visible
			' Overrides the value set above: the placeholder fills the slot only while neither
			' radio field is shown.
			ItemcmdBluetooth_Platzhalter.Visible = Not (cmbFunkKanal.Visible OrElse cmbFunkLinknummer.Visible)
		Else
			' With no interface selected, the channel and network ID keep their previous
			' visibility.
			ItemcmdBluetooth_Platzhalter.Visible = True
			cmdBluetooth.Visible = False
			cmbFunkLinknummer.Visible = False
		End If
	End Sub

	''' <summary>
	''' Saves seven selections under "Polar_Einstellungen_Default";
	''' Polare_Einstellungen_mit_Standardeinstellungen_vorbelegen reads the same value names back,
	''' so the names must stay identical in both methods.
	''' </summary>
	Private Sub cmdPolar_als_Standard_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdPolar_als_Standard.Clicked
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Tachymeter", cmbTachymetertyp.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Schnittstelle", cmbTachymeterSchnittstelle.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Funk_Linknummer", cmbFunkLinknummer.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Funk_Kanal", cmbFunkKanal.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Funk_NetzwerkID", cmbFunkNetzwerkID.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "LinExzArt", cmbLinExzArt.SelectedItem)
		Call RegWrite_MIDEVO("Polar_Einstellungen_Default", "Sollwertabsteckung", cmbSollwertabsteckung.SelectedItem)
		Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Standardwerte für die polaren Einstellungen gespeichert!")
		DetailView1.SelectedItem = Me.cmdPolar_als_Standard
		DetailView1.Focus()
	End Sub

	''' <summary>
	''' Each read falls back to the combo's first item when nothing was saved, and
	''' Combobox_FindeWert then selects the value found.
	''' </summary>
	Private Sub Polare_Einstellungen_mit_Standardeinstellungen_vorbelegen()
		Dim Wert As String

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Tachymeter", cmbTachymetertyp.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbTachymetertyp, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Schnittstelle", cmbTachymeterSchnittstelle.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbTachymeterSchnittstelle, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Funk_Linknummer", cmbFunkLinknummer.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbFunkLinknummer, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Funk_Kanal", cmbFunkKanal.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbFunkKanal, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Funk_NetzwerkID", cmbFunkNetzwerkID.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbFunkNetzwerkID, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "LinExzArt", cmbLinExzArt.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbLinExzArt, Wert)

		Wert = RegRead_MIDEVO("Polar_Einstellungen_Default", "Sollwertabsteckung", cmbSollwertabsteckung.Items(0))
		Call Funktionen.Combobox_FindeWert(cmbSollwertabsteckung, Wert)
	End Sub

	''' <summary>
	''' The form is disabled during the antenna dialog, and DoEvents lets that state paint first.
	''' Errors are caught, so the form is always re-enabled and focus returns to the button.
	''' </summary>
	Private Sub cmdGNSS_Verbindung_Clicked(ByVal sender As Object, ByVal e As ItemEventArgs) Handles cmdGNSS_Verbindung.Clicked
		Me.Enabled = False
		Application.DoEvents()
		Try
			Call GPS_Antenne_initialisieren()
			GPS_Antenne.ParentForm = Me
			GPS_Antenne.Verbindungseinstellungen_anzeigen(Handle)
		Catch ex As Exception
			Call Funktionen.Fehlerdialog(ex, "Fehler bei der Anzeige der Antennen-Einstellungen!")
		End Try

		Me.Enabled = True
		Me.BringToFront()
		Activate()

		DetailView1.SelectedItem = Me.cmdGNSS_Verbindung
		DetailView1.Focus()
		Me.cmdGNSS_Verbindung.SetFocus()
	End Sub

	''' <summary>
	''' Keeps the existing GPS_Antenne unless the antenna type or the interface differs from the
	''' form; with no antenna yet, one is always created.
	''' </summary>
	Private Sub GPS_Antenne_initialisieren()
		Funktionen.Cursor_Waitcursor()
		Application.DoEvents()

		Dim AntennentypGeändert As Boolean
		Dim SchnittstelleGeändert As Boolean

		If Not GPS_Antenne Is Nothing Then
			' If the selected text maps to no antenna, the type counts as unchanged.
			Dim Antenne As GNSS_Antenne_Basis = GNSS_Antenne_Basis.GNSS_Antenne_zu_Antennentyp(cmbGNSS_Antenne.SelectedItem.ToString, True)
			If Not Antenne Is Nothing AndAlso GPS_Antenne.Antennentyp <> Antenne.Antennentyp Then
				AntennentypGeändert = True
			End If
			' An empty selection is treated like Bluetooth. A Bluetooth driver counts as changed
			' only when the address in ParameterGNSS differs from the global GPS address; any
			' other connection type always counts as changed.
			If cmbGNSS_Schnittstelle.SelectedItem Is Nothing OrElse cmbGNSS_Schnittstelle.SelectedItem.ToString = Text_Bluetooth Then
				If GPS_Antenne.Verbindungsart = GNSS_Antenne_Basis.mögliche_Verbindungsarten.Bluetooth Then
					If ParameterGNSS.Verbindung.Bluetooth_DeviceAddress <> Globale_Objekte.Parameter.Bluetooth_DeviceAddress_GPS Then
						SchnittstelleGeändert = True
					End If
				Else
					SchnittstelleGeändert = True
				End If
			Else
				' A serial driver is replaced only when its COM port differs from the selected
				' one; any other connection type is replaced.
				If GPS_Antenne.Verbindungsart = GNSS_Antenne_Basis.mögliche_Verbindungsarten.Seriell Then
					If Not GPS_Antenne.COMPort = cmbGNSS_Schnittstelle.SelectedItem Then
						SchnittstelleGeändert = True
					End If
				Else
					SchnittstelleGeändert = True
				End If
			End If
		Else
			AntennentypGeändert = True
		End If
		If AntennentypGeändert OrElse SchnittstelleGeändert = True Then
			Try
				' Corrections are disconnected before the antenna. A failure is reported, yet a
				' new driver is still created below.
				If Not GPS_Antenne Is Nothing Then
					If GPS_Antenne.Echtzeitkorrekturen_verbunden Then GPS_Antenne.Echtzeitkorrekturen_trennen()
					If GPS_Antenne.Antenne_verbunden Then GPS_Antenne.Antenne_trennen(False)
					GPS_Antenne = Nothing
				End If
			Catch ex As Exception
				Call Funktionen.Fehlerdialog(ex, "Fehler beim Schließen des aktiven GPS-Antennentreibers!")
			End Try
			GPS_Antenne = GPS_Antenne_aktivieren(cmbGNSS_Antenne.SelectedItem.ToString, cmbGNSS_Schnittstelle.SelectedItem)
		End If
		' 6381 is kept unless the global current position status uses UTM, in which case that
		' status's own radius is used. The form's unsaved edits play no part here.
		Dim Erdradius As Integer = 6381		'entspricht dem Erdradius von GK
		If Not Globale_Objekte.Parameter.Lagestatus_aktuell Is Nothing Then
			If Globale_Objekte.Parameter.Lagestatus_aktuell.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.UTM Then
				Erdradius = Globale_Objekte.Parameter.Lagestatus_aktuell.Erdradius
			End If
		End If
		ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.Ellipsoid_GRS80_Erdradius) = Erdradius.ToString
		ParameterGNSS.Spezielle_Einstellung(ParameterGNSS.eSpezielle_Einstellung.Elevationswinkel) = Globale_Objekte.Parameter.GPS_Elevationswinkel

		Funktionen.Cursor_Default()
	End Sub

	''' <summary>
	''' Returns the existing GPS_Antenne when it has the same type as the looked-up antenna, so a
	''' connected driver is reused; otherwise the fresh lookup result is returned, which may be
	''' Nothing.
	''' </summary>
	Private Shared Function GPS_Antenne_zu_Antennentyp(ByVal Antennentyp As String, Optional ByRef Verbindungsart_initialisieren As Boolean = False) As GNSS_Antenne_Basis
		Dim Antenne As GNSS_Antenne_Basis = GNSS_Antenne_Basis.GNSS_Antenne_zu_Antennentyp(Antennentyp, Verbindungsart_initialisieren)
		If Not Antenne Is Nothing AndAlso Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Antennentyp = Antenne.Antennentyp Then
			Return GPS_Antenne
		Else
			Return Antenne
		End If
	End Function


End Class
