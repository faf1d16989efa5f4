' Loads the polar-point calculation dialog and supplies its selection helper. On Load the form
' sets up keys and the keyboard, reads the local system from the INI file and loads the tachymeter
' driver, which sets the manual-input and capability flags. It then arranges the buttons for the
' layout, and in new mode it resets the form and offers to continue the last stored measurement.
' letzte_Messung_fortsetzen_Prüfung rebuilds _Polarpunkte from the stored steps of that
' measurement and recalculates it. _Bearbeiten_Modus and the automatic-mode flags are switched on
' only around those calls and cleared afterwards. The helper region remembers the selected field
' in _Auswahlhilfe_Item when it opens, so the close handler knows where to write the chosen value
' back.
Imports System.Math
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls
Imports MideVo_Controls.ImageButton_MideVo
Imports MideVo_Controls.dlgBox

Partial Public Class frmPolarpunktberechnung
	Inherits MideVo_Controls.Form

#Region "private Hilfsfunktionen"
	''' <summary>
	''' Reloads the global driver first and then takes the three flags from its result. With a
	''' driver, manual input is off and both capability flags copy the driver. Without one, manual
	''' input is on and both capabilities are False. Aktualisiere_I_Button runs last, so it sees the
	''' new flags.
	''' </summary>
	Private Sub Tachymetertreiber_laden()
		Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()
		If Globale_Objekte.Tachymetertreiber IsNot Nothing Then
			_SRZ_Manuelle_Eingabe = False
			_Tachymeter_unterstützt_Anfahren = Globale_Objekte.Tachymetertreiber.unterstützt_Anfahren
			_Tachymeter_ist_Telemetrietachymeter = Globale_Objekte.Tachymetertreiber.unterstützt_Telemetrie
		Else
			_SRZ_Manuelle_Eingabe = True
			_Tachymeter_unterstützt_Anfahren = False
			_Tachymeter_ist_Telemetrietachymeter = False
		End If
		Aktualisiere_I_Button()
	End Sub

	Private Sub frmPolarpunktberechnung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' The whole initialisation shares one Try, so any failure stops the remaining steps and
		' shows a single error dialog.
		Try
			Me.KeyPreview = True
			Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
			Funktionen.Combobox_optionale_Punktcodes_ergänzen(cmbPunktcode, Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, 1)
			Funktionen.TABLET_numerische_Tastatur_anzeigen()

			_lokaler_LST_laut_INI = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Lokaler_LST)
			LinExzArt_Anzeige_aktualisieren()
			Tachymetertreiber_laden()

			If Not Funktionen.ist_Hochformat_Bildschirm Then
				If Globale_Objekte.Tachymetertreiber IsNot Nothing Then
					If Globale_Objekte.Tachymetertreiber.unterstützt_Trackingmodus Then
						' The 3-unit gap is scaled before it is added. With Left 100, Width 80 and
						' scale 2, the result is 100 + 80 + 6 = 186.
						cmdAbsteckung_I.Left = cmdAbsteckung_R.Left + cmdAbsteckung_R.Width + 3* Globale_Objekte.Skalierungsfaktor_X
					Else
						cmdAbsteckung_I.Left = cmdMessung_R.Left
					End If
				Else
					cmdAbsteckung_I.Left = cmdMessung_R.Left
				End If
			End If
			'Alle Buttons für Rechtsklick Kontextmenü Tachymeter aktivieren
			Dim spezial As Boolean = Funktionen.Tachymetertreiber_unterstützt_Spezialmenü
			' All seven measure and stake-out buttons get the same right-click flag.
			cmdAbsteckung_I.Rechtsklick_möglich = spezial
			cmdAbsteckung_R.Rechtsklick_möglich = spezial
			cmdMessung_E.Rechtsklick_möglich = spezial
			cmdMessung_I.Rechtsklick_möglich = spezial
			cmdMessung_R.Rechtsklick_möglich = spezial
			cmdMessung_W.Rechtsklick_möglich = spezial
			cmdMessung_GW.Rechtsklick_möglich = spezial


			' In edit mode the stored mean orientation is kept. A new calculation starts from 0.
			If Not _Bearbeiten_Modus Then _letzte_mittlere_Orientierung = 0.0

			'Anpassung Default-Koodinatensystem
			If Not _Bearbeiten_Modus Then
				' The default height and location systems are captured from the global parameters
				' only for a new calculation.
				_Default_LST = Globale_Objekte.Parameter.LST
				_Default_HST = Globale_Objekte.Parameter.HST
				'Standard-Formulareinstellungen
				Leeren(True, 0)
				' Page 3 can be paged to only in new mode. The edit branch below disables it.
				DetailView1.Pages(3).PagingItem.Enabled = True
				DetailView1.CurrentPageIndex = 0
				DetailView1.Focus()
				DetailView1.SelectedItem = chkFreieStationierung
				chkFreieStationierung.SetFocus()

				' The axis list is filled only when no axes are loaded yet. The last axis saved
				' under Polar/letzte_Achse is then preselected, and an empty default selects
				' nothing known.
				If _Achsabsteckung_Achsen Is Nothing Then
					cmbAchse.Clear()
					Funktionen.Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
				End If
				Funktionen.Combobox_FindeWert(cmbAchse, Funktionen.RegRead_MIDEVO("Polar", "letzte_Achse", ""))

				' Both SG point fields must be neither empty nor "0". Since this branch runs only
				' outside edit mode, setting both flags back to False afterwards restores their
				' earlier state.
				If txtSG_Punkt_A.Text <> String.Empty AndAlso txtSG_Punkt_A.Text <> "0" AndAlso txtSG_Punkt_E.Text <> String.Empty AndAlso txtSG_Punkt_E.Text <> "0" Then
					'Wenn beide SG-Punkte angegeben sind, dann den Punkt erneut auswerten.
					_Bearbeiten_Modus = True 'Damit der Bearbeitungsmodus nach den Auflösungen weiter besteht
					_Neuauswertung_keine_Meldung_ausgeben = True
					txtPNR_LostFocus(txtSG_Punkt_A, New ItemEventArgs)
					txtPNR_LostFocus(txtSG_Punkt_E, New ItemEventArgs)
					_Bearbeiten_Modus = False
					_Neuauswertung_keine_Meldung_ausgeben = False
				End If

				letzte_Messung_fortsetzen_Prüfung()

				' Focus moves to the continuation checkbox only if the check above enabled it and
				' focus is still on free stationing.
				If chkFortgesetzteMessung.Enabled AndAlso DetailView1.SelectedItem Is chkFreieStationierung Then
					DetailView1.SelectedItem = chkFortgesetzteMessung
					chkFortgesetzteMessung.SetFocus()
				End If

			Else
				DetailView1.Pages(3).PagingItem.Enabled = False 'Seite 2
			End If

			' Re-evaluation needs more than one polar point or a continued measurement. With 1
			' point and the box unchecked, the button stays disabled.
			cmdNeuAuswerten.Enabled = _Polarpunkte.Count > 1 OrElse chkFortgesetzteMessung.Checked
			' The dirty flags are cleared last, so the values filled in during loading start as
			' unmodified.
			_Seite1_dirty = False
			_Seite1_dirty_und_neu_berechnen = False

		Catch ex As Exception
			Fehlerdialog(ex, "Fehler bei der Initialisierung des Dialogs! Bitte alle Änderungen speichern und NorbeTia neu starten.")
		End Try
	End Sub


	''' <summary>
	''' Looks only at the last calculation of the current stack, and only if it is of type
	''' Ziele_erfassen. The first starting-values step supplies the station number. If none is
	''' found, BS_PNR stays empty and the user is not asked.
	''' </summary>
	Private Sub letzte_Messung_fortsetzen_Prüfung()
		Try
			Dim Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
			Dim BS_PNR As String = ""
			Dim BS_AW As Berechnungsschritt = Nothing
			If Berechnungen.Count > 0 Then
				'Prüfen, ob die letzte Berechnung eine alte Messung fortsetzt
				If Berechnungen(Berechnungen.Count - 1).Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
					Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnungen(Berechnungen.Count - 1).ID)
					For i As Integer = 0 To Berechnungsschritte.Count - 1
						If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte Then
							BS_PNR = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
							BS_AW = Berechnungsschritte(i)
							Exit For
						End If
					Next
					If BS_PNR <> String.Empty Then
						' Answer 0 is the first option, "Ja". Any other answer returns focus to
						' the free stationing checkbox.
						Dim Antwort As Integer = Messagebox_mit_Auswahlliste_anzeigen("Standpunkt " & BS_PNR & " fortsetzen?", 0, {"Ja", If(ist_Hochformat_Bildschirm, "Nein, neuer Standpunkt", "Nein, neuen Standpunkt eingeben")}, 1)
						If Antwort = 0 Then
							'Messung fortsetzen:
							'Nach vorherigem Löschen von Berechnungsschritten fortsetzen
							_Polarpunkte.Clear()
							' Clearing and trimming empties the list before the stored targets are
							' added again, so nothing from this session is mixed in.
							_Polarpunkte.TrimExcess()
							Anzahl_Punkte_berechnet = 0
							_letzte_mittlere_Orientierung = 0

							' The starting values are read in edit mode, which is switched off
							' again after the continuation flag is restored. The dirty flags are
							' reset so the values read in do not count as changes.
							_Bearbeiten_Modus = True
							Lese_Berechnungsschritt_Ausgangswerte(BS_AW)
							_Berechnung_zum_Bearbeiten = Berechnungen(Berechnungen.Count - 1)
							_Berechnung_Ausgangswerte = BS_AW
							Fortgesetzte_Messung_möglich_prüfen()
							chkFortgesetzteMessung.Checked = BS_AW.hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Fortgesetzte_Messung)
							_Seite1_dirty = False
							_Seite1_dirty_und_neu_berechnen = False
							_Bearbeiten_Modus = False

							' The same step list is scanned again. Only Ziele_erfassen steps
							' become points, added in stored order. Those with code Anschluss_YXZ,
							' Anschluss_YX or Anschluss_Z are also added to
							' _letzte_Paßpunkte_freie_Stationierung, which this method does not
							' clear first.
							For i As Integer = 0 To Berechnungsschritte.Count - 1
								If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen Then
									Dim BS_Zielpunkt As Polarpunkt = Lese_Berechnungsschritt_Polarpunkt(Berechnungsschritte(i))
									_Polarpunkte.Add(BS_Zielpunkt)

									Select Case BS_Zielpunkt.Punktcode_SelectedIndex
										Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ,
											Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX,
											Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
											_letzte_Paßpunkte_freie_Stationierung.Add(BS_Zielpunkt)
									End Select
								End If
							Next

							' These automatic-mode flags apply only to the recalculation below.
							' They run it without info messages or a mivimextion display, and
							' are reset right after it.
							_Bearbeiten_Automatikmodus = True
							_mittlere_Orientierung_verworfen = False
							_Bearbeiten_Automatik_mit_Info = False
							_Bearbeiten_Automatikmodus_ohne_Trafoanzeige = True
							'Neu berechnen der eingefügten Ziele (nötig wenn Nachmessungen in zeitlicher Abfolge vor Fortsetzenstand liegen)
							If chkFreieStationierung.Checked Then
								Berechnen(False)
							Else
								_Bearbeiten_Modus = True
								Berechne_mittlere_Orientierung()
								_Bearbeiten_Modus = False
							End If

							_Bearbeiten_Automatikmodus = False
							_mittlere_Orientierung_verworfen = False
							_Bearbeiten_Automatikmodus_ohne_Trafoanzeige = False

							' The current position points at the last rebuilt target. With no
							' target steps at all, Count - 1 gives -1.
							Position_aktuell = _Polarpunkte.Count - 1
							Neupunkt_hinzu(-1, True, False, True, False)
						Else
							DetailView1.Focus()
							DetailView1.SelectedItem = chkFreieStationierung
							chkFreieStationierung.SetFocus()
						End If
					End If
				End If
			End If
		Catch ex As Exception
			Fehlerdialog(ex, "Fehler beim Prüfen der Option 'fortgesetzte Messung':")
		End Try
	End Sub
#End Region


#Region "Auswahlhilfe"
    ''' <summary>
    ''' Declared WithEvents so that its Fenster_geschlossen event reaches Auswahlhilfe_geschlossen.
    ''' An instance is created on demand and replaced by a new one after every close.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe

    Private Sub Auswahlhilfe_anzeigen()
        Try
            _Auswahlhilfe_angezeigt = False

            If Auswahlhilfe Is Nothing Then Auswahlhilfe = New ctrlAuswahlhilfe()

            ' Stored before the field is checked, because the close handler reads this same field
            ' to decide which value to write back.
            _Auswahlhilfe_Item = DetailView1.SelectedItem

            _Auswahlhilfe_angezeigt = True
			' Symbol-code lists get 2 when topography mode index 1 is selected, and 1 otherwise.
			' Other lists pass -1, "0" for reflector heights and linear eccentricities, or "1" for
			' lateral eccentricities.
			Dim GeländeRH_oder_Signalhöhe As Integer = If(cmbTopografieModus.SelectedIndex = 1, 2, 1)

            If _Auswahlhilfe_Item Is txtABM Then
                Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, txtABM, Me, -1, txtABM.Value, "Abmarkungsart")
            ElseIf _Auswahlhilfe_Item Is cmbOA Then
                ' The current combobox index is converted to an object-type value before it is
                ' passed. The close handler converts the chosen designation back into an index.
                Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.UnterstuetzeAlkisPunktObjekte, cmbOA, Me, -1, NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(cmbOA.SelectedIndex), "Objektart")
            ElseIf _Auswahlhilfe_Item Is txtSY Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtSY, Me, GeländeRH_oder_Signalhöhe, txtSY.Value, "Symbolcode")
			ElseIf _Auswahlhilfe_Item Is txtAbsteckung_SY Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Symbolcode, txtAbsteckung_SY, Me, GeländeRH_oder_Signalhöhe, txtAbsteckung_SY.Value, "Symbolcode")
			ElseIf _Auswahlhilfe_Item Is txtGST Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe, txtGST, Me, -1, txtGST.Value, "Genauigkeit")
			ElseIf _Auswahlhilfe_Item Is txtKST Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Koordinatenstatus, txtKST, Me, -1, txtKST.Value, "Koord.-Status")
			ElseIf _Auswahlhilfe_Item Is txtDES Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Herkunft, txtDES, Me, -1, txtDES.Value, "Herkunft")
			ElseIf _Auswahlhilfe_Item Is txtReflektorhöhe Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Reflektorhöhen_bzw_Antennenhöhen, txtReflektorhöhe, Me, "0", txtReflektorhöhe.Value, "Reflektorhöhe")
			ElseIf _Auswahlhilfe_Item Is txtAbsteckung_RH Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Reflektorhöhen_bzw_Antennenhöhen, txtAbsteckung_RH, Me, "0", txtAbsteckung_RH.Value, "Reflektorhöhe")
			ElseIf _Auswahlhilfe_Item Is txtBemerkungZielpunkt OrElse _Auswahlhilfe_Item Is txtAbsteckung_Bemerkung Then
				' Both remark fields use a custom list from Bemerkungen_für_Auswahlhilfe_ermitteln
				' instead of a predefined list type.
				Auswahlhilfe.init_eigene_Werteliste(Me, Bemerkungen_für_Auswahlhilfe_ermitteln, CType(_Auswahlhilfe_Item, Item).Value, "Bemerkung", False, Nothing, Nothing, Nothing, "", "", "", "")
			ElseIf _Auswahlhilfe_Item Is txtLEH OrElse _Auswahlhilfe_Item Is txtLEH_Hochformat OrElse _Auswahlhilfe_Item Is txtAbsteckung_LEH OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_LEH Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Exzentren, _Auswahlhilfe_Item, Me, "0", CType(_Auswahlhilfe_Item, Item).Value, "lineares Exzentrum")
			ElseIf _Auswahlhilfe_Item Is txtSE OrElse _Auswahlhilfe_Item Is txtSE_Hochformat OrElse _Auswahlhilfe_Item Is txtAbsteckung_SE OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_SE Then
				Auswahlhilfe.Init(Funktionen_Auswahlhilfe.Typ.Exzentren, _Auswahlhilfe_Item, Me, "1", CType(_Auswahlhilfe_Item, Item).Value, "seitliches Exzentrum")
			Else
				' For any other field the flag is reset, so no helper is shown.
				_Auswahlhilfe_angezeigt = False
			End If
			If _Auswahlhilfe_angezeigt Then
                Auswahlhilfe.Show()
                Auswahlhilfe.BringToFront()
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Anzeige der Auswahlhilfe!")
        End Try
    End Sub

    ''' <summary>
    ''' A value is written back only on DialogResult.OK. The focus restore and the helper
    ''' replacement after the Try run on every close, even after an exception.
    ''' </summary>
    Private Sub Auswahlhilfe_geschlossen() Handles Auswahlhilfe.Fenster_geschlossen
        Try
            If Auswahlhilfe.DialogResult = DialogResult.OK Then

                If _Auswahlhilfe_Item Is txtABM Then
                    txtABM.Value = Auswahlhilfe.Gewählte_Kennung
                ElseIf _Auswahlhilfe_Item Is cmbOA Then
                    cmbOA.SelectedIndex = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Auswahlhilfe.Gewählte_Bezeichnung)
                ElseIf _Auswahlhilfe_Item Is txtSY Then
                    txtSY.Value = Auswahlhilfe.Gewählte_Kennung
                    ' The designation shown in the list is passed on with the symbol code, so the
                    ' symbol code and its paired remark field can be matched. The stake-out branch
                    ' below uses its own pair of fields.
                    Dim Bezeichnung As String = Auswahlhilfe.Gewählte_Bezeichnung_aus_Anzeige(True)
                    Funktionen.Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, True, False, _Polarpunkte, Nothing, Position_aktuell, Bezeichnung)

				ElseIf _Auswahlhilfe_Item Is txtAbsteckung_SY Then
					txtAbsteckung_SY.Value = Auswahlhilfe.Gewählte_Kennung
					Dim Bezeichnung As String = Auswahlhilfe.Gewählte_Bezeichnung_aus_Anzeige(True)
					Funktionen.Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, True, False, _Polarpunkte, Nothing, Position_aktuell, Bezeichnung)
				ElseIf _Auswahlhilfe_Item Is txtGST Then
                    txtGST.Value = Auswahlhilfe.Gewählte_Kennung()
                ElseIf _Auswahlhilfe_Item Is txtKST Then
                    txtKST.Value = Auswahlhilfe.Gewählte_Kennung()
                ElseIf _Auswahlhilfe_Item Is txtDES Then
                    txtDES.Value = Auswahlhilfe.Gewählte_Kennung()
                ElseIf _Auswahlhilfe_Item Is txtBemerkungZielpunkt OrElse _Auswahlhilfe_Item Is txtAbsteckung_Bemerkung Then
					' The remark text first goes through the template check, using the matching
					' symbol-code field, and then through the variable query before it is stored.
					' The symbol/remark link is then updated for the same pair of fields.
					Dim BemText As String = Auswahlhilfe.Gewählte_Kennung
					Dim SY_Feld As ItemTextBox_MideVo = If(_Auswahlhilfe_Item Is txtAbsteckung_Bemerkung, txtAbsteckung_SY, txtSY)
					Funktionen.Bemerkung_AUTOGRAF_Vorlage_prüfen_und_ggf_ausführen(BemText, SY_Feld.Value)
					Funktionen.Eigenschaftsfeld_Variablen_abfragen(BemText)
                    CType(_Auswahlhilfe_Item, Item).Value = BemText
                    If _Auswahlhilfe_Item Is txtBemerkungZielpunkt Then
						Funktionen.Beziehung_SY_Bemerkung(txtSY, txtBemerkungZielpunkt, False, True, _Polarpunkte, Nothing, Position_aktuell, Nothing)
					Else
						Funktionen.Beziehung_SY_Bemerkung(txtAbsteckung_SY, txtAbsteckung_Bemerkung, False, True, _Polarpunkte, Nothing, Position_aktuell, Nothing)
					End If
                ElseIf _Auswahlhilfe_Item Is txtReflektorhöhe OrElse _Auswahlhilfe_Item Is txtAbsteckung_RH Then
                    Dim Index As Integer = Auswahlhilfe.Gewählter_Index()
                    ' The height comes from list 9 at the selected index rather than from
                    ' Gewählte_Kennung. An empty value writes 0. A numeric one is parsed after "."
                    ' is replaced with ",", so "1.60" becomes "1,60", which is 1.6 under a culture
                    ' that uses a comma as decimal separator.
                    Dim Wert As String = Globale_Objekte.Auswahlhilfe.XML_Objekt_Listen(9)(Index).Kennung.Trim
                    If IsNumeric(Wert) OrElse Wert = String.Empty Then
                        If Wert = String.Empty Then
                            CType(_Auswahlhilfe_Item, Item).Value = 0
                        Else
                            CType(_Auswahlhilfe_Item, Item).Value = Convert.ToDouble(Wert.Replace(".", ","))
                        End If

                    Else
                        ' A non-numeric height only shows a message and leaves the field
                        ' unchanged.
                        Messagebox_mit_Standardbuttons_anzeigen("Im Feld 'Reflektorhöhe' sind nur numerische Werte zulässig!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If
                ElseIf _Auswahlhilfe_Item Is txtLEH OrElse _Auswahlhilfe_Item Is txtLEH_Hochformat OrElse _Auswahlhilfe_Item Is txtAbsteckung_LEH OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_LEH OrElse
						_Auswahlhilfe_Item Is txtSE OrElse _Auswahlhilfe_Item Is txtSE_Hochformat OrElse _Auswahlhilfe_Item Is txtAbsteckung_SE OrElse _Auswahlhilfe_Item Is txtAchsabsteckung_SE Then
					' For eccentricities, an empty or non-numeric choice silently writes 0 instead
					' of showing a message.
					Dim Wert As String = Auswahlhilfe.Gewählte_Kennung.Trim
                    If IsNumeric(Wert) AndAlso Wert <> String.Empty Then
                        CType(_Auswahlhilfe_Item, Item).Value = Convert.ToDouble(Wert.Replace(".", ","))
                    Else
                        CType(_Auswahlhilfe_Item, Item).Value = 0
                    End If
                End If

            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler bei der Verarbeitung des ausgewählten Wertes!")
		End Try
		' Focus returns to the field the helper was opened for. It is set on the item only if one
		' was stored.
		DetailView1.SelectedItem = _Auswahlhilfe_Item
		If DetailView1.SelectedItem IsNot Nothing Then DetailView1.SelectedItem.SetFocus()
		DetailView1.Focus()
		_Auswahlhilfe_angezeigt = False
		' The used helper is disposed and a fresh instance is created at once, so the next call
		' reuses a new control instead of the closed one.
		Auswahlhilfe.Dispose()
		Auswahlhilfe = Nothing
		Auswahlhilfe = New ctrlAuswahlhilfe
	End Sub


#End Region

End Class
