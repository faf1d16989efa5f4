' Shows the total station's telemetry menu or special menu, and a save-file chooser, as borderless
' overlay windows, and also offers open/folder dialogs and helpers for point-number fields. Each
' overlay is shown without blocking. A polling loop then sleeps UserControls_Update_Intervall_ms
' and pumps messages with Application.DoEvents. The loop ends when the hosted control's
' ist_Abgebrochen turns true or when the shared cancel field turns true, which for the two menus
' the form's Escape KeyPress handler sets. The menu methods load the global driver first, remember
' which control had focus, and afterwards reload the driver and restore that focus. The overlay
' forms, cancel flags, running flag and last shown page live in shared fields, so they persist
' across calls.
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports MideVo_Controls
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Sharp
Imports NorbeTia.Tachymeter
Imports Renvaren.Controls.DetailView

Partial Public NotInheritable Class Funktionen

	''' <summary>
	''' Picks one telemetry control for the loaded driver, shows it and blocks in a polling loop
	''' until it is cancelled. When Prismensuche_durchführen is True, Alrinor controls run a prism
	''' search once and close at once on success. Drivers that cannot use telemetry get the special
	''' menu or a message instead. Whatever path is taken, the driver is reloaded and the caller's
	''' focus restored at the end.
	''' </summary>
	Public Shared Sub Zeige_TelemetrieTachymeter_Menü(ByVal FormCaller As System.Windows.Forms.Form,
													  Optional Prismensuche_durchführen As Boolean = False,
													  Optional ByRef Prisma_wurde_gefunden As Boolean = False)

		' Application.DoEvents inside the loop lets input run while the menu is open, so a second
		' call could arrive; the running flag makes such a call return at once.
		If _TelemetrieTachymeter_Menü_läuft = True Then Exit Sub

		_TelemetrieTachymeter_Menü_läuft = True
		Cursor_Waitcursor()
		Application.DoEvents()


		Dim ActiveCtrl As System.Windows.Forms.Control = Nothing
		Dim ActiveDVI As Renvaren.Controls.DetailView.Item = Nothing

		' Captures the focused control and, if any, its DetailView item, so focus can be given
		' back once the menu is gone.
		ActiveControl_mit_DetailviewItem_Prüfung(FormCaller, ActiveCtrl, ActiveDVI)

		Dim TelemetrieMenü_anzeigen As Boolean = True

		' Loads the driver before anything else, so that Tachymetertyp and the capability flags
		' read below are current.
		Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()

		If Globale_Objekte.Tachymetertreiber IsNot Nothing Then
			' Drivers without telemetry and without TPSDK either get the special menu instead, or,
			' for Alrinor_TPS_1200_Telemetrie, fall through to the telemetry menu after all.
			If (Globale_Objekte.Tachymetertreiber.unterstützt_Telemetrie = False) AndAlso (Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = False) Then

				' For example, a non-telemetry driver of type Alrinor_TPS_1200_Serie opens the
				' special menu here and then skips the telemetry part, because this flag stays
				' False.
				TelemetrieMenü_anzeigen = False


				'Hat der Tachymetertreiber trotzdem noch die Möglichkeit, ein Spezialmenü anzuzeigen? Dann soll das Tachymeter-Spezialmenü angezeigt werden.
				Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie,
						 Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX


						Zeige_Tachymeter_Spezialmenü(FormCaller, Globale_Objekte.Tachymetertreiber.Tachymetertyp)

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_TS_extFunk
						TelemetrieMenü_anzeigen = True

					Case Else
						' Every other non-telemetry type only gets this message; no overlay is
						' shown.
						Messagebox_mit_Standardbuttons_anzeigen("Fehler: Der eingestellte Tachymetertreiber ist nicht Telemetrie-fähig!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

				End Select

			End If

		Else
			' With no driver loaded, the flag is cleared. That keeps every later access to the
			' driver inside this method behind TelemetrieMenü_anzeigen.
			Messagebox_mit_Standardbuttons_anzeigen(
				"Der Tachymetertreiber konnte nicht geladen werden!" & System.Environment.NewLine & System.Environment.NewLine &
						 "Bitte prüfen Sie in den Projekteinstellungen, ob der korrekte Tachymetertreiber ausgewählt ist.",
				MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
			TelemetrieMenü_anzeigen = False

		End If


		Dim myTelemetrieTachymeter_Menü_UserControl As System.Windows.Forms.UserControl = Nothing
		Dim FensterAbgebrochen As Boolean = False

		If TelemetrieMenü_anzeigen = True Then

			' A Brimeto TPSDK driver always gets its own control, whatever its Tachymetertyp is.
			If Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = False Then

				' A telemetry-capable type without its own control lands in Case Else. It shows
				' nothing and gives no message.
				Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_TS_extFunk,
						 Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1000,
						 Tachymeter_Basis.eTachymetertypen.Alrinor_TS_1100_2
						myTelemetrieTachymeter_Menü_UserControl = New ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS

					Case Tachymeter_Basis.eTachymetertypen.Topcon_PS

						myTelemetrieTachymeter_Menü_UserControl = New ctrlTelemetrieTachymeterMenü_TOPCON_PS

					Case Tachymeter_Basis.eTachymetertypen.Topcon_GPT9000

						myTelemetrieTachymeter_Menü_UserControl = New ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC

					Case Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik,
						 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik_mit_RC

						myTelemetrieTachymeter_Menü_UserControl = New ctrlTelemetrieTachymeterMenü_DORTATOR()

					Case Else
						TelemetrieMenü_anzeigen = False
				End Select

			Else
				myTelemetrieTachymeter_Menü_UserControl = New ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK

			End If

		End If

		If TelemetrieMenü_anzeigen = True Then

			' A new overlay form is made for each call. KeyPreview lets the form's KeyPress
			' handler see Escape before the hosted control does. The shared cancel flag is reset
			' because it may still be True from the last run.
			_TelemetrieTachymeter_Menü_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
			_TelemetrieTachymeter_Menü_OverlayForm.KeyPreview = True
			_TelemetrieTachymeter_Menü_OverlayForm_abgebrochen = False

			myTelemetrieTachymeter_Menü_UserControl.Location = zentrierte_Location_für_Control(myTelemetrieTachymeter_Menü_UserControl, Nothing)
			_TelemetrieTachymeter_Menü_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
			_TelemetrieTachymeter_Menü_OverlayForm.Controls.Add(myTelemetrieTachymeter_Menü_UserControl)

			' Show is not modal, so this method keeps running and drives the control through the
			' loop below.
			_TelemetrieTachymeter_Menü_OverlayForm.Show()

			Cursor_Default()
			Application.DoEvents()

			Dim FensterInitialisiert As Boolean = False

			' The first pass runs the one-time setup for the chosen control. Every pass then syncs
			' the cancel state both ways, sleeps and pumps messages. The Escape flag is read only
			' after the exit test, so one more pass runs after Escape: it pushes the cancel into
			' the control and, for Dortator and Brimeto, saves the page.
			Do

				If Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = False Then

					Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp

						Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_TS_extFunk,
							Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1000,
							Tachymeter_Basis.eTachymetertypen.Alrinor_TS_1100_2
							If FensterInitialisiert = False Then
								' Focus goes to the lock status first, then the lock and
								' instrument status is fetched once, before the main window is
								' activated.
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).Fokus_LockStatus()
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).Ermittle_Lock_und_Tachymeterstatus()
								Aktiviere_MDI_Hauptfenster_x86()
								FensterInitialisiert = True

								' Only the Alrinor controls run a prism search. When a prism is
								' found, the menu closes at once through FensterAbgebrochen. For
								' every other type Prisma_wurde_gefunden keeps the value the
								' caller passed in.
								If Prismensuche_durchführen = True Then
									If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).Prismensuche() = True Then
										Prisma_wurde_gefunden = True
										FensterAbgebrochen = True
									End If
								End If
							End If

							' A cancel coming from outside the control, such as Escape or a found
							' prism, is written into the control so that it knows it is closing.
							If (FensterAbgebrochen = True) AndAlso (DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).ist_Abgebrochen = False) Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).ist_Abgebrochen = True
							End If

							' The control's own cancel, for example its close button, ends the
							' loop too.
							If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).ist_Abgebrochen = True Then FensterAbgebrochen = True


						Case Tachymeter_Basis.eTachymetertypen.Topcon_PS
							If FensterInitialisiert = False Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_PS).Fokus_LockStatus()
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_PS).Ermittle_Lock_und_Tachymeterstatus()
								Aktiviere_MDI_Hauptfenster_x86()
								FensterInitialisiert = True
							End If

							If (FensterAbgebrochen = True) AndAlso (DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_PS).ist_Abgebrochen = False) Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_PS).ist_Abgebrochen = True
							End If

							If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_PS).ist_Abgebrochen = True Then FensterAbgebrochen = True


						Case Tachymeter_Basis.eTachymetertypen.Topcon_GPT9000
							If FensterInitialisiert = False Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC).Fokus_LockStatus()
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC).Ermittle_Tachymeterstatus()
								Aktiviere_MDI_Hauptfenster_x86()
								FensterInitialisiert = True
							End If

							If (FensterAbgebrochen = True) AndAlso (DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC).ist_Abgebrochen = False) Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC).ist_Abgebrochen = True
							End If

							If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC).ist_Abgebrochen = True Then FensterAbgebrochen = True


						Case Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik,
							 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik_mit_RC

							If FensterInitialisiert = False Then

								' Dortator and Brimeto reopen on the page that was shown last. That
								' page is stored at 217 and 237 when the menu closes. The value is
								' shared by both control types.
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).Fokus_Seite(_TelemetrieTachymeter_Menü_zuletzt_angezeigte_Seite)
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).Ermittle_Lock_und_Tachymeterstatus()
								Aktiviere_MDI_Hauptfenster_x86()
								FensterInitialisiert = True
							End If

							If (FensterAbgebrochen = True) AndAlso (DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).ist_Abgebrochen = False) Then
								DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).ist_Abgebrochen = True
							End If

							If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).ist_Abgebrochen = True Then FensterAbgebrochen = True

							If FensterAbgebrochen = True Then
								' The page index is saved only on the pass that closes the menu,
								' so the next call reopens on that page.
								_TelemetrieTachymeter_Menü_zuletzt_angezeigte_Seite = DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_DORTATOR).DetailView1.CurrentPageIndex
							End If

					End Select

				Else
					' Brimeto TPSDK drivers follow the Dortator pattern: they restore the last
					' page and save it when the menu closes.
					If FensterInitialisiert = False Then
						DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).Fokus_Seite(_TelemetrieTachymeter_Menü_zuletzt_angezeigte_Seite)
						DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).Ermittle_Lock_und_Tachymeterstatus()
						Aktiviere_MDI_Hauptfenster_x86()
						FensterInitialisiert = True
					End If

					If (FensterAbgebrochen = True) AndAlso (DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).ist_Abgebrochen = False) Then
						DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).ist_Abgebrochen = True
					End If

					If DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).ist_Abgebrochen = True Then FensterAbgebrochen = True

					If FensterAbgebrochen = True Then
						_TelemetrieTachymeter_Menü_zuletzt_angezeigte_Seite = DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK).DetailView1.CurrentPageIndex
					End If

				End If

				' Sleep blocks the UI thread for the update interval. DoEvents then handles the
				' queued input, including the Escape KeyPress handler.
				Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
				Application.DoEvents()

				If FensterAbgebrochen = True Then Exit Do

				' Set after the exit test, so the loop exits on the next pass, not this one.
				If _TelemetrieTachymeter_Menü_OverlayForm_abgebrochen = True Then FensterAbgebrochen = True


			Loop

			Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp

				Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_TS_extFunk,
					Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1000,
					Tachymeter_Basis.eTachymetertypen.Alrinor_TS_1100_2
					' Only the Alrinor controls hand their automatic-ATR choice back to the driver.
					' This happens before the driver is loaded again at 282.
					Globale_Objekte.Tachymetertreiber.ATR_automatisch_einschalten = DirectCast(myTelemetrieTachymeter_Menü_UserControl, ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS).ATR_automatisch_Status

			End Select

			' The form is closed and disposed, then the user control is disposed as well.
			_TelemetrieTachymeter_Menü_OverlayForm.Close()
			_TelemetrieTachymeter_Menü_OverlayForm.Dispose()

			myTelemetrieTachymeter_Menü_UserControl.Dispose()

		End If


		'Brimeto Treiber: Ein bereits standardmäßig eingeschalteter Laserpointer soll durch die Nutzung des
		'Telemetrie-Menüs dokumentiert werden, damit dieser vom Messmodus weiter unterstützt werden kann.
		If TelemetrieMenü_anzeigen = True AndAlso
		   Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = True AndAlso
		   Globale_Objekte.Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso
		   Globale_Objekte.Tachymetertreiber.Laserpointer_Status() Then

			' Only takes effect when the polar point form exists. The mode change is made only
			' when a Brimeto driver reported on its last receive and its laser pointer is on.
			If Globale_Objekte.myfrmPolarPunktBerechnung IsNot Nothing Then
				Globale_Objekte.myfrmPolarPunktBerechnung.Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Verlängerung_mit_PNR
			End If
		End If


		' The driver is loaded and initialized again, whether or not the menu was shown.
		Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()

		' The DetailView item is preferred over its host control, so the cursor returns to the
		' same field and not just to the DetailView.
		If ActiveCtrl IsNot Nothing Then
			If ActiveDVI IsNot Nothing Then
				ActiveDVI.SetFocus()
			Else
				ActiveCtrl.Focus()
			End If
		End If

		Cursor_Default()
		Application.DoEvents()

		' Clearing the running flag here lets later calls open the menu again.
		_TelemetrieTachymeter_Menü_läuft = False


	End Sub

	''' <summary>
	''' While a prism search runs, the first Escape only stops the search and the menu stays open.
	''' Only an Escape pressed when no search is running sets the flag that closes the menu.
	''' </summary>
	Private Shared Sub TelemetrieTachymeter_Menü_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _TelemetrieTachymeter_Menü_OverlayForm.KeyPress

		If e.KeyChar = ChrW(Keys.Escape) Then
			'Verhindere Sound, wenn Escape-Taste gedrückt wurde (Ton tritt beim Drücken der Ecs-Taste bei Items auf, die den Tastendruck leiten)
			e.Handled = True

			If Globale_Objekte.Tachymetertreiber.Prismensuche_läuft = True Then
				Globale_Objekte.Tachymetertreiber.Prismensuche_abbrechen()
			Else
				_TelemetrieTachymeter_Menü_OverlayForm_abgebrochen = True
			End If

		End If

	End Sub

	''' <summary>
	''' Shows the special menu for Alrinor_TPS_1200_Serie and the three Dortator types in the same
	''' overlay-and-poll way as the telemetry menu, using its own shared form and flag. Any other
	''' type only resets the cursor and returns, with no driver reload and no focus restore.
	''' Afterwards the control's automatic-ATR choice is handed back to the driver.
	''' </summary>
	Public Shared Sub Zeige_Tachymeter_Spezialmenü(ByVal FormCaller As System.Windows.Forms.Form, ByVal Tachymetertyp As Tachymeter_Basis.eTachymetertypen)

		Cursor_Waitcursor()
		Application.DoEvents()

		Dim myTachymeter_Spezialmenü_UserControl As System.Windows.Forms.UserControl
		Dim FensterAbgebrochen As Boolean

		Select Case Tachymetertyp

			Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie
				myTachymeter_Spezialmenü_UserControl = New ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200
				' The cancel state is read right after construction. If the control already
				' reports itself cancelled, no overlay is shown, but the control is still disposed
				' and the driver reloaded.
				FensterAbgebrochen = DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200).ist_Abgebrochen

			Case Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX,
				 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik,
				 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik_mit_RC

				myTachymeter_Spezialmenü_UserControl = New ctrlTachymeterSpezialmenü_DORTATOR_DX
				FensterAbgebrochen = DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_DORTATOR_DX).ist_Abgebrochen

			Case Else
				Cursor_Default()

				Exit Sub

		End Select


		Dim ActiveCtrl As System.Windows.Forms.Control = Nothing
		Dim ActiveDVI As Renvaren.Controls.DetailView.Item = Nothing

		ActiveControl_mit_DetailviewItem_Prüfung(FormCaller, ActiveCtrl, ActiveDVI)

		If FensterAbgebrochen = False Then
			_Tachymeter_Spezialmenü_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
			_Tachymeter_Spezialmenü_OverlayForm.KeyPreview = True
			_Tachymeter_Spezialmenü_OverlayForm_abgebrochen = False

			myTachymeter_Spezialmenü_UserControl.Location = zentrierte_Location_für_Control(myTachymeter_Spezialmenü_UserControl, Nothing)
			_Tachymeter_Spezialmenü_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
			_Tachymeter_Spezialmenü_OverlayForm.Controls.Add(myTachymeter_Spezialmenü_UserControl)

			_Tachymeter_Spezialmenü_OverlayForm.Show()

			Cursor_Default()
			Application.DoEvents()

			Dim FensterInitialisiert As Boolean = False

			' Unlike the telemetry loop, the Escape flag is checked at the end of each pass, so
			' the loop ends on the same pass. The flag is not pushed into the control.
			Do

				Select Case Tachymetertyp

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie
						If FensterInitialisiert = False Then
							DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200).Ermittle_Tachymeterstatus()
							Aktiviere_MDI_Hauptfenster_x86()
							FensterInitialisiert = True
						End If

						If DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200).ist_Abgebrochen = True Then FensterAbgebrochen = True


					Case Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX,
						 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik,
						 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik_mit_RC

						If FensterInitialisiert = False Then
							DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_DORTATOR_DX).Ermittle_Tachymeterstatus()
							Aktiviere_MDI_Hauptfenster_x86()
							FensterInitialisiert = True
						End If

						If DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_DORTATOR_DX).ist_Abgebrochen = True Then FensterAbgebrochen = True


				End Select

				Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
				Application.DoEvents()


				If _Tachymeter_Spezialmenü_OverlayForm_abgebrochen = True Then FensterAbgebrochen = True

			Loop Until FensterAbgebrochen = True

			' The ATR choice is written back only when a driver is loaded. The control's status is
			' used for both the Alrinor and the Dortator special menus.
			If Globale_Objekte.Tachymetertreiber IsNot Nothing Then

				Select Case Tachymetertyp

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie
						Globale_Objekte.Tachymetertreiber.ATR_automatisch_einschalten = DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200).ATR_automatisch_Status


					Case Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX,
						 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik,
						 Tachymeter_Basis.eTachymetertypen.Dortator_IX_Robotik_mit_RC

						Globale_Objekte.Tachymetertreiber.ATR_automatisch_einschalten = DirectCast(myTachymeter_Spezialmenü_UserControl, ctrlTachymeterSpezialmenü_DORTATOR_DX).ATR_automatisch_Status

				End Select

			End If

			_Tachymeter_Spezialmenü_OverlayForm.Close()
			_Tachymeter_Spezialmenü_OverlayForm.Dispose()

		End If

		' Disposed on both paths, whether or not the overlay was shown.
		myTachymeter_Spezialmenü_UserControl.Dispose()


		' When called from the telemetry menu, the outer method reloads the driver once more after
		' this call returns.
		Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()

		If ActiveCtrl IsNot Nothing Then
			If ActiveDVI IsNot Nothing Then
				ActiveDVI.SetFocus()
			Else
				ActiveCtrl.Focus()
			End If
		End If

		Application.DoEvents()

	End Sub

	''' <summary>
	''' Escape sets only the close flag; the polling loop above notices it at the end of its current
	''' pass.
	''' </summary>
	Private Shared Sub _Tachymeter_Spezialmenü_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _Tachymeter_Spezialmenü_OverlayForm.KeyPress

		If e.KeyChar = ChrW(Keys.Escape) Then
			'Verhindere Sound, wenn Escape-Taste gedrückt wurde (Ton tritt beim Drücken der Ecs-Taste bei Items auf, die den Tastendruck leiten)
			e.Handled = True

			_Tachymeter_Spezialmenü_OverlayForm_abgebrochen = True
		End If

	End Sub

	''' <summary>
	''' Returns True when a driver is loaded that either supports telemetry, is a Brimeto TPSDK
	''' driver, or is one of the three listed types. Returns False when no driver is loaded. For
	''' example, a non-telemetry Dortator_IX_Robotik driver returns False here.
	''' </summary>
	Public Shared Function Tachymetertreiber_unterstützt_Spezialmenü() As Boolean

		If Globale_Objekte.Tachymetertreiber IsNot Nothing Then
			If (Globale_Objekte.Tachymetertreiber.unterstützt_Telemetrie = True) OrElse
			   (Globale_Objekte.Tachymetertreiber.ist_Brimeto_TPSDK_Treiber = True) Then
				'Telemetrie-Treiber haben kein Spezialmenü, lösen aber auch automatisch das Spezialmenü aus

				Return True

			Else

				Select Case Globale_Objekte.Tachymetertreiber.Tachymetertyp

					Case Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_1200_Serie,
						 Tachymeter_Basis.eTachymetertypen.Alrinor_TPS_TS_extFunk,
						 Tachymeter_Basis.eTachymetertypen.Dortator_DX_IX_SRX

						Return True

				End Select

			End If

		End If

		Return False

	End Function

	''' <summary>
	''' The open case shows the standard OpenFileDialog owned by the MDI main window. It returns the
	''' chosen path, or String.Empty on cancel. The save case hosts ctrlFileDialog in an overlay and
	''' polls it. Verzeichnis_wählbar is passed on only in the save case.
	''' </summary>
	Public Shared Function OpenSave_FileDialog(ByVal als_Datei_Speichern_Dialog As Boolean, Optional ByVal StartPfad As String = "", Optional ByVal DateiFilter As String = "", Optional ByVal Verzeichnis_wählbar As Boolean = True) As String

		If als_Datei_Speichern_Dialog = False Then

			Using MyDialog As New System.Windows.Forms.OpenFileDialog()

				MyDialog.AddExtension = True
				MyDialog.InitialDirectory = StartPfad
				MyDialog.Filter = DateiFilter

				' Show the dialog and get result. 
				If MyDialog.ShowDialog(Globale_Objekte.myMDIParentform) = Windows.Forms.DialogResult.OK Then
					Return MyDialog.FileName
				Else
					Return String.Empty
				End If

			End Using

		Else

			Dim DateiName As String = String.Empty

			Cursor_Waitcursor()
			Application.DoEvents()
			' The Using block disposes the file control after the overlay form has been closed.
			Using My_FileDialogControl = New ctrlFileDialog(StartPfad, DateiFilter, Verzeichnis_wählbar)

				_OpenSave_FileDialog_OverlayForm = New MideVo_Controls.NorbeTia_OverlayForm()
				_OpenSave_FileDialog_OverlayForm.KeyPreview = True
				' The shared cancel flag is reset so that a leftover True from an earlier dialog
				' cannot end this loop at once.
				_OpenSave_FileDialog_OverlayForm_abgebrochen = False

				If als_Datei_Speichern_Dialog = True Then
					My_FileDialogControl.Init_Speichern()
				Else
					My_FileDialogControl.Init_Öffnen()
				End If

				My_FileDialogControl.Location = zentrierte_Location_für_Control(My_FileDialogControl, Nothing)
				_OpenSave_FileDialog_OverlayForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
				_OpenSave_FileDialog_OverlayForm.Controls.Add(My_FileDialogControl)

				_OpenSave_FileDialog_OverlayForm.Show()

				Cursor_Default()
				Application.DoEvents()

				' If anything in the loop throws, the error dialog is shown and DateiName stays
				' empty. The overlay is still closed afterwards.
				Try

					Dim VerzeichnisseAufgelistet As Boolean = False

					' The folder list is filled on the first pass, after the form is visible. The
					' loop ends on the shared cancel flag or on the control's own cancel.
					Do

						If VerzeichnisseAufgelistet = False Then
							My_FileDialogControl.Liste_Verzeichnisse()
							VerzeichnisseAufgelistet = True

						End If

						Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
						Application.DoEvents()

					Loop Until _OpenSave_FileDialog_OverlayForm_abgebrochen = True OrElse My_FileDialogControl.ist_Abgebrochen = True

					' Gewählter_Dateiname is read whichever way the loop ended, so the caller gets
					' whatever name the control holds at that point.
					DateiName = My_FileDialogControl.Gewählter_Dateiname

				Catch ex As Exception
					Fehlerdialog(ex, "Fehler im Dateiauswahldialog aufgetreten!")
				End Try


				_OpenSave_FileDialog_OverlayForm.Close()
				_OpenSave_FileDialog_OverlayForm.Dispose()

			End Using

			Application.DoEvents()

			Return DateiName

		End If

	End Function

	''' <summary>
	''' StartPfad is preselected. Returns the chosen folder, or String.Empty when the dialog is not
	''' confirmed with OK.
	''' </summary>
	Public Shared Function FolderBrowseDialog(Optional ByVal StartPfad As String = "") As String

		' Open FolderBrowserDialog 
		Using MyDialog As New System.Windows.Forms.FolderBrowserDialog

			MyDialog.SelectedPath = StartPfad

			' Show the dialog and get result. 
			If MyDialog.ShowDialog(Globale_Objekte.myMDIParentform) = Windows.Forms.DialogResult.OK Then
				Return MyDialog.SelectedPath
			Else
				Return String.Empty
			End If

		End Using

	End Function

	''' <summary>
	''' Counts the characters of each point's Y coordinate after rounding it to 0 decimals, and
	''' returns the largest count. For example, Y = 32512345.678 rounds to 32512346, which gives 8.
	''' A minus sign counts as a character. Längste_Y_Koordinate changes only on a strictly larger
	''' count, so the first point with the top count wins. With no point having a position, the
	''' result is 0 and the ByRef value keeps what the caller passed.
	''' </summary>
	Public Shared Function Ermittle_größte_Anzahl_Y_Vorkommastellen_im_Projekt(Optional ByVal LST As String = "", Optional ByRef Längste_Y_Koordinate As Double = 0) As Integer

		Dim MaximalAnzahl As Integer
		Dim StandardLage As Lage = Nothing
		Dim StandardHöhe As Höhe = Nothing


		For i As Integer = 0 To Globale_Objekte.Punkte.Count - 1

			' LST is passed straight through to select which standard position and height are used
			' for each point.
			Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Globale_Objekte.Punkte.Item(i), StandardLage, StandardHöhe, LST, "", False, True, False)

			If StandardLage Is Nothing = False Then
				'Die absolut größte Zahl der Stellen <vor dem Komma> soll ermittelt werden
				Dim AnzahlStellen As Integer = NorbeTia.Basis.Funktionen.Runden(StandardLage.Y, 0).ToString.Length
				If AnzahlStellen > MaximalAnzahl Then
					MaximalAnzahl = AnzahlStellen
					Längste_Y_Koordinate = StandardLage.Y

				End If

			End If
		Next


		Return MaximalAnzahl

	End Function

	''' <summary>
	''' Filters one key press for a point-number field; setting Handled to True suppresses the key.
	''' Digits, the dot and Backspace can pass. A comma is turned into a dot, and every other
	''' character is blocked. Digits after the dot are capped at Anzahl_mögliche_Nachkommastellen.
	''' </summary>
	Public Shared Sub PNR_Eingabefeld_verarbeite_Tastendruck(ByVal KeyChar As Char, ByVal DV_Item As Renvaren.Controls.DetailView.Item, ByRef Handled As Boolean, Optional ByVal Punkt_erlaubt As Boolean = True, Optional ByVal mehrere_Punkte_erlaubt As Boolean = False, Optional ByVal Punkt_nur_zulässig_wenn_Zahl_vorangestellt As Boolean = False, Optional ByVal Anzahl_mögliche_Nachkommastellen As Integer = 1)
		' Zugelassene Zeichen für eine Punktnummer in der Eingabemaske
		' List der zulässigen Zeichen
		Dim Gesamter_Text_markiert As Boolean = False
		' Stays at Integer.MaxValue for item types other than the two MideVo items. The decimal
		' cap then treats the cursor as if it stood at the end of the text.
		Dim Cursorposition As Integer = Integer.MaxValue

		If TypeOf (DV_Item) Is ItemTextBox_MideVo Then
			If (DirectCast(DV_Item, ItemTextBox_MideVo).SelectionLength = DV_Item.Text.Length) Then
				Gesamter_Text_markiert = True
			End If
			Cursorposition = DirectCast(DV_Item, ItemTextBox_MideVo).SelectionStart

		ElseIf TypeOf (DV_Item) Is ItemNumeric_MideVo Then
			If (DirectCast(DV_Item, ItemNumeric_MideVo).SelectionLength = DV_Item.Text.Length) Then
				Gesamter_Text_markiert = True
			End If
			Cursorposition = DirectCast(DV_Item, ItemNumeric_MideVo).SelectionStart

		End If

		Select Case Char.ToLower(KeyChar)

			Case "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c
				'Sofern der eingegebene Wert eine Zahl ist, soll dieser Tastendruck zugelassen werden.

				' Zulässige Anzahl von Nachkommastellen: Grundsätzlich werden überflüssige Nachkommastellen beim Tastendruck verhindert
				' Ausnahmen: Anzahl_mögliche_Nachkommastellen = int.MaxValue oder Punkt_erlaubt = False --> alle eingaben möglich, Textfeld wird älter als der Bildschirm, aber das macht ja auch nichts
				If Gesamter_Text_markiert = True OrElse
				   Punkt_erlaubt = False OrElse
				   mehrere_Punkte_erlaubt = True OrElse
				   Anzahl_mögliche_Nachkommastellen = Integer.MaxValue OrElse
				   DV_Item.Value Is Nothing OrElse
				   Not DV_Item.Text.Contains(".") Then
					' Skipping the cap in these cases means that, for example, a fully selected
					' text is replaced and may take any digit.
					Exit Select
				End If

				' For example, with text "12.3", a cap of 1 and the cursor at 4: PosPunkt = 2 and
				' 4 - 1 - 2 = 1 >= 1, so the digit is blocked. With the cursor at 1 it is allowed.
				Dim PosPunkt As Integer = DV_Item.Text.IndexOf(".")

				' A digit typed in front of the dot goes into the integer part and is not limited.
				If Cursorposition <= PosPunkt Then Exit Select

				'Die Anzahl der vorhandenen Stellen hinter dem Komma wird geprüft
				'Anzahl Zulässige < Anzahl gefunden: Fehler
				If (DV_Item.Text.Length - 1 - PosPunkt) >= Anzahl_mögliche_Nachkommastellen Then
					Handled = True
					Exit Sub
				End If

			' A dot is always allowed over a fully selected text. It is blocked when a dot already
			' exists and multiple dots are not allowed. When the field is empty or has no value,
			' it is blocked only if a leading number is required.
			Case "."c
				If Punkt_erlaubt = True Then
					If Gesamter_Text_markiert = True Then
						'Falls der gesamte Text markiert ist, dann verliert der bisherige Inhalt des Textfeldes seine Gültigkeit und es darf in jedem Fall ein Punkt eingegeben werden.
					ElseIf DV_Item.Value IsNot Nothing Then
						If DV_Item.Text.Length > 0 Then
							If DV_Item.Text.IndexOf(".") >= 0 Then
								'Falls ein Punkt bereits vorhanden ist, dann darf kein zweiter eingegeben werden (Nur bei defaultmäßig fehlender Möglichkeit mehrere Punkte eingeben zu können).
								If mehrere_Punkte_erlaubt = False Then
									Handled = True
									Exit Sub
								End If

							End If

						Else
							If Punkt_nur_zulässig_wenn_Zahl_vorangestellt = True Then
								Handled = True
								Exit Sub
							End If

						End If

					ElseIf Punkt_nur_zulässig_wenn_Zahl_vorangestellt = True Then
						Handled = True
						Exit Sub

					End If

				Else
					'Falls Punkte nicht erlaubt sind (z.B. Größenfeld), dann sollen diese in jedem Fall verhindert werden (default).
					Handled = True
					Exit Sub

				End If

			' The comma is swallowed and a "." is passed to SendKeys instead, so a comma key is
			' used to enter a dot.
			Case ","c
				Handled = True
				SendKeys(".")

			' Minus and slash are blocked, so negative or slashed point numbers cannot be typed.
			Case "-"c, "/"c
				Handled = True

			' Backspace is left unhandled so that it can delete as usual.
			Case ControlChars.Back

			Case Else
				Handled = True

		End Select

	End Sub

	''' <summary>
	''' Returns "0" for null or blank input. It adds or subtracts fester_Inkrement_Wert, or
	''' PN_Inkrement when that value is 0. Dots are swapped for commas before CDec parses the
	''' number, which reads them under the current culture. For example, "12.5" decremented by 0.5
	''' gives the Decimal 12.0, returned as "12.0". A point number that isn't numeric makes CDec
	''' throw.
	''' </summary>
	Public Shared Function PNR_Inkrement(ByVal PNR_Ausgang As String, Optional Dekrement As Boolean = False, Optional fester_Inkrement_Wert As Decimal = 0D) As String

		If PNR_Ausgang Is Nothing OrElse
		   PNR_Ausgang.Trim = String.Empty Then
			Return "0"
		End If

		Dim Inkrement As Decimal = CDec(PNR_Ausgang.Replace(".", ",")) + CDec(If(Dekrement = True, -1, 1)) * If(fester_Inkrement_Wert <> 0D, fester_Inkrement_Wert, CDec(Globale_Objekte.Parameter.PN_Inkrement.Replace(".", ",")))

		Dim Rückgabewert As String = Inkrement.ToString().Replace(",", ".").Trim()

		' Results below zero are clamped to "0". For example, "0" decremented by 1 gives -1, so
		' "0" is returned.
		If Rückgabewert.StartsWith("-") Then Return "0"
		Return Rückgabewert

	End Function


End Class
