' Handles every key press on the polar point calculation form in one KeyDown handler that runs
' through a fixed order of checks. It first drops keys while a selection aid is shown and skips a
' key that DetailView1 has already processed. Then it moves focus around the axis-staking
' measured-values panel, reacts to Alt, turns a key remapped to TAB into a real Tab, and handles
' page-specific Home/End, F6 and F10. While pnlAchsabsteckung_Messwerte is visible, processing
' stops after F10. Otherwise F8/F9 page switching, F12 on-screen keyboard, arrow/Tab focus rings
' over the four DetailView1 pages, F4 lookup, End and F1 help follow, and most branches set
' e.Handled and leave at once, so the order decides which branch gets a key.
Imports MideVo_Controls
Imports MideVo_Images
Imports Planung
Imports Punktdateien
Imports Tachymeter
Imports Tools

Partial Public Class frmPolarpunktberechnung

    ''' <summary>
    ''' Function keys are never compared with Keys.Fn directly: each is passed through
    ''' Globale_Objekte.Tastaturbelegung.Bereinige_Keycode and compared with the matching Taste_*
    ''' value, so a remapped key layout takes effect in every branch below.
    ''' </summary>
    Private Sub frmPolarpunktberechnung_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' This branch neither sets e.Handled nor calls anything, so the key is ignored by this
        ' handler only and is not marked handled for the rest of the form.
        If _Auswahlhilfe_angezeigt Then
            'Ist eine Auswahlhilfe auf dem Bildschirm sichtbar, blocken wir jede Tasteneingabe

        Else

            If DetailView1.Key_handled Then 'Wurde die KeyDown Funktion des Detailview bereits ausgeführt, verhindern wir hier die doppelte Ausführung
                ' The flag is reset before returning so that only this one repeated KeyDown is
                ' skipped; if it stayed True, every later key press would be dropped here.
                DetailView1.Key_handled = False
                Return
            End If


            '********Cursortaste in der Achsabsteckung Messwerte Tab ********
            If pnlAchsabsteckung_Messwerte.Visible Then

                ' Down walks the measured-values panel in a ring: txtAchsabsteckung_LEH,
                ' txtAchsabsteckung_SE, cmdAchsabsteckung_O if visible, cmdAchsabsteckung_I,
                ' cmdAchsabsteckung_T if visible, OK, Abbrechen, and back to
                ' txtAchsabsteckung_LEH.
                If e.KeyCode = Keys.Down Then
                    If DetailView2.Focused Then

                        ' Inside DetailView2 only txtAchsabsteckung_LEH steps to the next field;
                        ' from any other item Down leaves the view. Example: from
                        ' txtAchsabsteckung_SE with cmdAchsabsteckung_O hidden, focus goes
                        ' straight to the OK button.
                        If DetailView2.SelectedItem Is txtAchsabsteckung_LEH Then
                            txtAchsabsteckung_SE.SetFocus()
                        Else
                            If cmdAchsabsteckung_O.Visible Then
                                cmdAchsabsteckung_O.Focus()
                            Else
                                cmdAchsabsteckung_Meßwerte_OK.Focus()
                            End If
                        End If
                    ElseIf cmdAchsabsteckung_O.Focused Then
                        cmdAchsabsteckung_I.Focus()
                    ElseIf cmdAchsabsteckung_I.Focused Then
                        If cmdAchsabsteckung_T.Visible Then
                            cmdAchsabsteckung_T.Focus()
                        Else
                            cmdAchsabsteckung_Meßwerte_OK.Focus()
                        End If
                    ElseIf cmdAchsabsteckung_T.Focused Then
                        cmdAchsabsteckung_Meßwerte_OK.Focus()
                    ElseIf cmdAchsabsteckung_Meßwerte_OK.Focused Then
                        cmdAchsabsteckung_Meßwerte_Abbrechen.Focus()
                    ElseIf cmdAchsabsteckung_Meßwerte_Abbrechen.Focused Then
                        txtAchsabsteckung_LEH.SetFocus()
                    End If

                    ' Down is marked handled even when no branch above matched, so the panel's
                    ' controls never see it. The handler keeps running, and the non-F10 exit
                    ' further down ends it while the panel is visible.
                    e.Handled = True
                ElseIf e.KeyCode = Keys.Up Then
                    ' Up runs the same ring backwards. From the OK button, hidden buttons are
                    ' skipped: cmdAchsabsteckung_T, then cmdAchsabsteckung_I, and finally
                    ' txtAchsabsteckung_SE.
                    If DetailView2.Focused Then
                        If DetailView2.SelectedItem Is txtAchsabsteckung_LEH Then
                            cmdAchsabsteckung_Meßwerte_Abbrechen.Focus()
                        Else
                            txtAchsabsteckung_LEH.SetFocus()
                        End If
                    ElseIf cmdAchsabsteckung_O.Focused Then
                        txtAchsabsteckung_SE.SetFocus()
                    ElseIf cmdAchsabsteckung_I.Focused Then
                        cmdAchsabsteckung_O.Focus()
                    ElseIf cmdAchsabsteckung_T.Focused Then
                        cmdAchsabsteckung_I.Focus()
                    ElseIf cmdAchsabsteckung_Meßwerte_OK.Focused Then
                        If cmdAchsabsteckung_T.Visible Then
                            cmdAchsabsteckung_T.Focus()
                        ElseIf cmdAchsabsteckung_I.Visible Then
                            cmdAchsabsteckung_I.Focus()
                        Else
                            txtAchsabsteckung_SE.SetFocus()
                        End If
                    ElseIf cmdAchsabsteckung_Meßwerte_Abbrechen.Focused Then
                        cmdAchsabsteckung_Meßwerte_OK.Focus()
                    End If

                    e.Handled = True

                End If

            End If

            _KeyDown_ALT_gedrückt = e.Alt 'Denn ohne Alt + Key Down fehlt uns sonst die Info, welche Funktion angezeigt werden soll

            ' Messbuttons_ALT_Funktion_anzeigen is called with True on every key press made while
            ' Alt is held, not just on the Alt key itself.
            If _KeyDown_ALT_gedrückt Then
                Messbuttons_ALT_Funktion_anzeigen(True)
            End If

            ' Alt+Return on cmdAbsteckung_I or cmdAbsteckung_R runs cmdMessung_MouseUp with
            ' Nothing for both sender and event arguments, so that handler must not depend on
            ' them. The key is not marked handled and processing continues.
            If e.Alt AndAlso e.KeyCode = Keys.Return Then
                If cmdAbsteckung_I.Focused OrElse cmdAbsteckung_R.Focused Then
                    cmdMessung_MouseUp(Nothing, Nothing)
                End If

            End If

            ' Everything from here on is guarded, and any exception ends in the error dialog at
            ' the bottom. The checks above this point are not covered.
            Try

                '------Muss vor den F Tasten kommen
                If e.KeyCode <> Keys.Tab AndAlso Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
                    ' A key remapped to TAB is swallowed and replaced by a real Tab sent through
                    ' Funktionen.SendKeys, with the "+" prefix when Shift is held. The e.KeyCode
                    ' <> Keys.Tab test keeps the sent Tab from being remapped again when it comes
                    ' back through this handler. It runs first because a remapped F-key would
                    ' otherwise be claimed by the F-key branches below.
                    e.Handled = True
                    Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
                    Exit Sub
                End If

                ' On page 1, Home and End act like clicks on cmdLinksNeu and cmdRechtsNeu. The
                ' click handlers are called directly with a new EventArgs. In an input field both
                ' keys are left alone so they can move the text cursor.
                If DetailView1.CurrentPageIndex = 1 Then
                    If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End Then
                        ' Returning here without setting e.Handled lets the field receive
                        ' Home/End. The later End branch also returns for input fields, so End
                        ' does nothing else on this page.
                        If DetailView_Eingabefeld_selektiert(DetailView1) Then
                            Exit Sub
                        End If
                        e.Handled = True

                        If e.KeyCode = Keys.Home Then
                            cmdLinksNeu_Click(cmdLinksNeu, New System.EventArgs)
                        Else
                            cmdRechtsNeu_Click(cmdRechtsNeu, New System.EventArgs)
                        End If

                        Exit Sub
                    End If
                End If


                If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F6 Then
                    'Wird im Messmodus F6 betätigt, soll kein Übergang in das Telemetrie-Menü stattfinden, da ansonsten die Telemetrie-Messung unterbrochen wird. Bei der Reflektorlos-Messung mit Bluetooth Handgeräte soll ebenfalls kein Übergang in das F6 Menü durchgeführt werden
                    If Not Messung_läuft Then
                        e.Handled = True
                        ' Showing the telemetry menu takes focus away from the form. The selected
                        ' DetailView1 item is saved first and restored afterwards: select it,
                        ' focus the view, then focus the item. Aktualisiere_I_Button refreshes the
                        ' button state after the menu closes.
                        Dim ausgewähltes_Control As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                        Zeige_TelemetrieTachymeter_Menü(Me, False, False)
                        Aktualisiere_I_Button()
                        If Not ausgewähltes_Control Is Nothing Then
                            DetailView1.SelectedItem = ausgewähltes_Control
                            DetailView1.Focus()
                            ausgewähltes_Control.SetFocus()
                        End If
                        Exit Sub
                    Else
                        ' During a measurement F6 only beeps. e.Handled stays False and the key
                        ' goes on through the remaining checks.
                        Beep()
                    End If

                End If


                '------Wurde die F10 Taste gedrückt----
                If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
                    ' F10 acts as the confirm key and is always marked handled. While the
                    ' measured-values panel is open it confirms that panel. Otherwise it confirms
                    ' the current DetailView1 page.
                    e.Handled = True

                    If pnlAchsabsteckung_Messwerte.Visible Then
                        If cmdAchsabsteckung_Meßwerte_OK.Enabled Then
                            cmdAchsabsteckung_Meßwerte_OK_Click(cmdAchsabsteckung_Meßwerte_OK, New System.EventArgs)
                        End If

                    Else

                        ' Page index to confirm button: 0 cmdSeiteWechseln, 1 cmdHinzu, 2
                        ' cmdAbsteckung_Übernehmen, 3 cmdSG_OK. Each handler is called directly,
                        ' and only when its button is enabled. With a disabled button F10 is
                        ' swallowed and nothing happens.
                        Select Case DetailView1.CurrentPageIndex
                            Case 0
                                If cmdSeiteWechseln.Enabled Then cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                            Case 1
                                If cmdHinzu.Enabled Then cmdHinzu_Click(cmdHinzu, New System.EventArgs)
                            Case 2
                                If cmdAbsteckung_Übernehmen.Enabled Then cmdAbsteckung_Übernehmen_Click(cmdAbsteckung_Übernehmen, New System.EventArgs)
                            Case 3
                                If cmdSG_OK.Enabled Then cmdSG_OK_Click(cmdSG_OK, New System.EventArgs)
                        End Select

                    End If


                    'Wird einer der Messbuttons im unteren Bereich betätigt, wird der Übergang zu einer anderen Seite verhindert, da ansonsten die Messung automatisch abgebrochen wird
                ElseIf pnlAchsabsteckung_Messwerte.Visible Then
                    ' Every key not already dealt with ends here while the panel is visible, so
                    ' none of the page navigation, F-key or help branches below run.
                    Exit Sub

                Else

                    If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F8 Then
                        e.Handled = True
                        ' F8 and F9 share one page-switch routine and differ only in the Boolean
                        ' argument: False for F8, True for F9.
                        Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
                        Exit Sub
                    End If

                    If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F9 Then
                        e.Handled = True
                        Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
                        Exit Sub
                    End If

                    ' F12 opens the on-screen keyboard only for the two remark fields and the
                    ' observer field. The result replaces the field text. The cast expects these
                    ' three items to be ItemTextBox_MideVo. On any other item, F12 is not
                    ' handled here.
                    If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F12 Then
                        ' e.Handled is set before the item check. F12 is therefore marked handled
                        ' on every item, and on items other than the three listed the handler
                        ' simply continues with the checks below.
                        e.Handled = True
                        Dim ausgewähltes_Control As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
                        If ausgewähltes_Control Is txtBemerkungStandpunkt OrElse ausgewähltes_Control Is txtBeobachter OrElse ausgewähltes_Control Is txtBemerkungZielpunkt Then

                            ausgewähltes_Control.Text = Bildschirmtastatur_anzeigen(CType(ausgewähltes_Control, ItemTextBox_MideVo).Beschreibung_OnScreen_Tastatur, ausgewähltes_Control.Text, False, 0, "{0}", False, False, False, False)
                            Exit Sub
                        End If
                    End If

                    ' Comparing KeyData rather than KeyCode matches only a plain Tab, because
                    ' Shift+Tab carries the Shift modifier in KeyData. In the five point-number
                    ' fields a plain Tab completes the number and stops here, so the Down/Tab
                    ' branch below never sees it for those fields.
                    If e.KeyData = Keys.Tab AndAlso DetailView1.Focused Then

                        If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then

                            ' Only txtPNR_N, combined with the Neubestimmung point code, passes
                            ' True as the fourth argument of PNR_Vervollständigen. Every other
                            ' point field gets False there; the first three arguments are the same
                            ' in both calls.
                            If DetailView1.SelectedItem Is txtPNR_N AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then 'Als nächstes zur Eingabe der Punktcodes im N Feld springen
                                PNR_Vervollständigen(True, False, True, True)
                            Else
                                PNR_Vervollständigen(True, False, True, False)
                            End If
                            e.Handled = True
                            Exit Sub
                        End If
                    End If

                    ' Down or a forward Tab moves focus forward. Inside DetailView1 it works on
                    ' the view's items. Outside the view, each page's buttons form their own ring.
                    If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then

                        If DetailView1.Focused Then
                            ' When the selected combobox's list is open, Down is left unhandled so
                            ' the open list can move its selection.
                            If e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1) Then
                                If (CType(DetailView1.SelectedItem, ItemCombobox_MideVo)).DroppedDown Then Exit Sub
                            End If
                            e.Handled = True

                            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then
                                If DetailView1.SelectedItem Is txtPNR_N Then
                                    ' In txtPNR_N, Down on an empty field or one holding only "0"
                                    ' starts a measurement instead of completing a number,
                                    ' provided PNR_Suchmessung_möglich(False) allows it. Example:
                                    ' " 0 " trims to "0" and triggers Messung_auslösen.
                                    If PNR_Suchmessung_möglich(False) Then
                                        If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
                                            Messung_auslösen()
                                            Exit Sub
                                        End If
                                    End If
                                End If

                                ' Down in a point field completes the number with arguments
                                ' (False, False, True, False). The completion routine handles
                                ' moving on; Nächstes_Control is not called for these fields.
                                PNR_Vervollständigen(False, False, True, False)
                            Else
                                Nächstes_Control()
                                e.Handled = True
                            End If

                            Exit Sub
                        End If

                        ' Page 1 buttons in forward order: cmdLinksNeu, cmdRechtsNeu, cmdHinzu,
                        ' cmdLöschen, then into the view at cmbPunktcode. The Up branch for
                        ' cmbPunktcode leads back to cmdLöschen.
                        If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                            If cmdHinzu.Focused Then
                                cmdLöschen.Focus()
                                e.Handled = True
                            ElseIf cmdLinksNeu.Focused Then
                                cmdRechtsNeu.Focus()
                                e.Handled = True
                            ElseIf cmdLöschen.Focused Then
                                cmbPunktcode.SetFocus()
                                e.Handled = True
                            ElseIf cmdRechtsNeu.Focused Then
                                cmdHinzu.Focus()
                                e.Handled = True
                            End If
                            If e.Handled Then Exit Sub
                        ElseIf cmdAbsteckung_Übernehmen.Focused OrElse cmdAbsteckung_Abbrechen.Focused OrElse cmdAbsteckung_I.Focused OrElse cmdAbsteckung_R.Focused OrElse cmdAbsteckung_T.Focused Then
                            If cmdAbsteckung_R.Focused Then
                                cmdAbsteckung_I.Focus()
                                e.Handled = True
                            ElseIf cmdAbsteckung_I.Focused Then
                                e.Handled = True
                                If cmdAbsteckung_T.Visible Then
                                    cmdAbsteckung_T.Focus()
                                    e.Handled = True
                                Else
                                    DetailView1.SelectedItem = txtAbsteckung_RH
                                    DetailView1.Focus()
                                    txtAbsteckung_RH.SetFocus()
                                End If
                            ElseIf cmdAbsteckung_T.Focused Then
                                e.Handled = True
                                ' From cmdAbsteckung_T the move into the view only happens while
                                ' DetailView1 is enabled. Otherwise the key is swallowed and focus
                                ' stays on the button.
                                If DetailView1.Enabled Then
                                    DetailView1.SelectedItem = txtAbsteckung_RH
                                    DetailView1.Focus()
                                    txtAbsteckung_RH.SetFocus()
                                End If
                            ElseIf cmdAbsteckung_Übernehmen.Focused Then
                                cmdAbsteckung_Abbrechen.Focus()
                                e.Handled = True
                            ElseIf cmdAbsteckung_Abbrechen.Focused Then
                                DetailView1.SelectedItem = txtPNR_Absteckung
                                DetailView1.Focus()
                                txtPNR_Absteckung.SetFocus()
                                e.Handled = True
                            End If
                        ElseIf cmdSG_OK.Focused OrElse cmdSG_Abbrechen.Focused OrElse cmdAchse_Hinzu.Focused OrElse cmdAchse_Löschen.Focused OrElse cmdAchse_Maße.Focused Then
                            If cmdSG_OK.Focused Then
                                cmdSG_Abbrechen.Focus()
                                e.Handled = True
                            ElseIf cmdSG_Abbrechen.Focused Then
                                cmbAchse.SetFocus()
                                e.Handled = True
                            ElseIf cmdAchse_Hinzu.Focused Then
                                cmdAchse_Löschen.Focus()
                                e.Handled = True
                            ElseIf cmdAchse_Löschen.Focused Then
                                cmdAchse_Maße.Focus()
                                e.Handled = True
                            ElseIf cmdAchse_Maße.Focused Then
                                txtSG_Punkt_A.SetFocus()
                                e.Handled = True
                            End If
                        Else

                            ' The topography buttons run forward in the order cmdAGLinienfunktion,
                            ' cmdAGBogenfunktion, cmdAGLinienarten, cmdAGDialog, then cmdLinksNeu,
                            ' skipping any disabled button. Example: with cmdAGBogenfunktion
                            ' disabled, cmdAGLinienfunktion moves straight to cmdAGLinienarten.
                            If cmdAGLinienarten.Focused Then
                                If cmdAGDialog.Enabled Then
                                    cmdAGDialog.Focus()
                                Else
                                    cmdLinksNeu.Focus()
                                End If
                                e.Handled = True
                                Exit Sub

                            ElseIf cmdAGLinienfunktion.Focused Then
                                If cmdAGBogenfunktion.Enabled Then
                                    cmdAGBogenfunktion.Focus()
                                ElseIf cmdAGLinienarten.Enabled Then
                                    cmdAGLinienarten.Focus()
                                ElseIf cmdAGDialog.Enabled Then
                                    cmdAGDialog.Focus()
                                Else
                                    cmdLinksNeu.Focus()
                                End If
                                e.Handled = True
                                Exit Sub

                            ElseIf cmdAGBogenfunktion.Focused Then
                                If cmdAGLinienarten.Enabled Then
                                    cmdAGLinienarten.Focus()
                                ElseIf cmdAGDialog.Enabled Then
                                    cmdAGDialog.Focus()
                                Else
                                    cmdLinksNeu.Focus()
                                End If
                                e.Handled = True
                                Exit Sub

                            ElseIf cmdAGDialog.Focused Then
                                ' From cmdAGDialog the target depends on screen orientation. In
                                ' portrait it enters the view at txtSE_Hochformat; otherwise focus
                                ' goes to cmdLinksNeu.
                                If ist_Hochformat_Bildschirm() Then
                                    DetailView1.SelectedItem = txtSE_Hochformat
                                    DetailView1.Focus()
                                    txtSE_Hochformat.SetFocus()
                                    e.Handled = True
                                Else
                                    cmdLinksNeu.Focus()

                                End If

                            End If
                        End If

                    End If

                    ' Up or Shift+Tab moves focus backward, mirroring the forward rings above.
                    If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                        If DetailView1.Focused Then
                            ' As with Down, an open combobox list keeps Up for itself, so the
                            ' handler returns without marking the key handled.
                            If e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1) Then
                                If (CType(DetailView1.SelectedItem, ItemCombobox_MideVo)).DroppedDown Then Exit Sub
                            End If

                            If DetailView1.SelectedItem Is cmbPunktcode Then
                                cmdLöschen.Focus()
                                e.Handled = True
                                Exit Sub
                            End If
                            e.Handled = True

                            ' Four point fields complete their number with all flags False before
                            ' stepping back. txtPNR_Absteckung is not in this list, so it steps
                            ' back without completion.
                            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E Then
                                PNR_Vervollständigen(False, False, False, False)
                                Vorheriges_Control()
                            Else
                                Vorheriges_Control()
                            End If

                            Exit Sub
                        ElseIf cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdLöschen.Focused OrElse cmdRechtsNeu.Focused Then
                            ' Page 1 backward: cmdHinzu goes to cmdRechtsNeu, cmdLöschen to
                            ' cmdHinzu, cmdRechtsNeu to cmdLinksNeu, each only when the target is
                            ' visible. An invisible target leaves the key unhandled.
                            If cmdHinzu.Focused Then
                                If cmdRechtsNeu.Visible Then
                                    cmdRechtsNeu.Focus()
                                    e.Handled = True
                                End If
                            ElseIf cmdLinksNeu.Focused Then
                                ' From cmdLinksNeu the target depends on cmbTopografieModus. At
                                ' index 1 focus goes to the last enabled topography button,
                                ' checked from cmdAGDialog down to cmdAGLinienfunktion. At any
                                ' other index it goes to cmbOA in the view. When there is no
                                ' target it beeps, and the key is handled in every case.
                                If cmbTopografieModus.SelectedIndex = 1 Then
                                    If cmdAGDialog.Enabled Then
                                        cmdAGDialog.Focus()
                                    ElseIf cmdAGLinienarten.Enabled Then
                                        cmdAGLinienarten.Focus()
                                    ElseIf cmdAGBogenfunktion.Enabled Then
                                        cmdAGBogenfunktion.Focus()
                                    ElseIf cmdAGLinienfunktion.Enabled Then
                                        cmdAGLinienfunktion.Focus()
                                    Else
                                        Beep()
                                    End If
                                Else
                                    If cmbOA.Enabled Then
                                        DetailView1.Focus()
                                        DetailView1.SelectedItem = cmbOA
                                    Else
                                        Beep()
                                    End If
                                End If
                                e.Handled = True
                            ElseIf cmdLöschen.Focused Then
                                If cmdHinzu.Visible Then
                                    cmdHinzu.Focus()
                                    e.Handled = True
                                End If
                            ElseIf cmdRechtsNeu.Focused Then
                                If cmdLinksNeu.Visible Then
                                    cmdLinksNeu.Focus()
                                    e.Handled = True
                                End If
                            End If
                            If e.Handled Then Exit Sub
                        ElseIf cmdAbsteckung_Übernehmen.Focused OrElse cmdAbsteckung_Abbrechen.Focused OrElse cmdAbsteckung_I.Focused OrElse cmdAbsteckung_R.Focused OrElse cmdAbsteckung_T.Focused Then
                            ' Page 2 backward: cmdAbsteckung_R enters the view at
                            ' cmdAbsteckung_Anfahren, cmdAbsteckung_I goes to R, T goes to I.
                            ' cmdAbsteckung_Übernehmen goes to txtAbsteckung_Bemerkung. Abbrechen
                            ' goes to Übernehmen when that is enabled, otherwise to
                            ' txtAbsteckung_Bemerkung.
                            If cmdAbsteckung_R.Focused Then
                                DetailView1.SelectedItem = cmdAbsteckung_Anfahren
                                DetailView1.Focus()
                                cmdAbsteckung_Anfahren.SetFocus()
                                e.Handled = True
                            ElseIf cmdAbsteckung_I.Focused Then
                                cmdAbsteckung_R.Focus()
                                e.Handled = True
                            ElseIf cmdAbsteckung_T.Focused Then
                                cmdAbsteckung_I.Focus()
                                e.Handled = True
                            ElseIf cmdAbsteckung_Übernehmen.Focused Then
                                e.Handled = True
                                DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                                DetailView1.Focus()
                                txtAbsteckung_Bemerkung.SetFocus()
                            ElseIf cmdAbsteckung_Abbrechen.Focused Then
                                e.Handled = True
                                If cmdAbsteckung_Übernehmen.Enabled Then
                                    cmdAbsteckung_Übernehmen.Focus()
                                Else
                                    DetailView1.SelectedItem = txtAbsteckung_Bemerkung
                                    DetailView1.Focus()
                                    txtAbsteckung_Bemerkung.SetFocus()
                                End If
                            End If
                            If e.Handled Then Exit Sub
                        ElseIf cmdSG_OK.Focused OrElse cmdSG_Abbrechen.Focused OrElse cmdAchse_Hinzu.Focused OrElse cmdAchse_Löschen.Focused OrElse cmdAchse_Maße.Focused Then
                            ' Page 3 backward: cmdSG_OK goes to txtSG_Sollwert_Z, cmdSG_Abbrechen
                            ' to cmdSG_OK, cmdAchse_Hinzu to cmbAchse. cmdAchse_Löschen goes to
                            ' Hinzu, and cmdAchse_Maße to Löschen.
                            If cmdSG_OK.Focused Then
                                txtSG_Sollwert_Z.SetFocus()
                                e.Handled = True
                            ElseIf cmdSG_Abbrechen.Focused Then
                                cmdSG_OK.Focus()
                                e.Handled = True
                            ElseIf cmdAchse_Hinzu.Focused Then
                                cmbAchse.SetFocus()
                                e.Handled = True
                            ElseIf cmdAchse_Löschen.Focused Then
                                cmdAchse_Hinzu.Focus()
                                e.Handled = True
                            ElseIf cmdAchse_Maße.Focused Then
                                cmdAchse_Löschen.Focus()
                                e.Handled = True
                            End If
                        ElseIf cmdAGLinienarten.Focused Then
                            ' Topography buttons backward: cmdAGLinienarten goes to
                            ' cmdAGBogenfunktion or cmdAGLinienfunktion, whichever is enabled
                            ' first. cmdAGBogenfunktion goes to cmdAGLinienfunktion.
                            If cmdAGBogenfunktion.Enabled Then
                                cmdAGBogenfunktion.Focus()
                            ElseIf cmdAGLinienfunktion.Enabled Then
                                cmdAGLinienfunktion.Focus()
                            End If
                            e.Handled = True

                        ElseIf cmdAGBogenfunktion.Focused Then
                            cmdAGLinienfunktion.Focus()
                            e.Handled = True

                        ElseIf cmdAGLinienfunktion.Focused Then
                            DetailView1.Focus()
                            ' The visibility of txtLEH_Hochformat selects the layout. When it is
                            ' visible the view is entered at txtSY, otherwise at txtLEH.
                            If txtLEH_Hochformat.Visible Then
                                DetailView1.SelectedItem = txtSY
                                e.Handled = True
                            Else
                                DetailView1.SelectedItem = txtLEH
                                e.Handled = True
                            End If

                        ElseIf cmdAGDialog.Focused Then
                            ' From cmdAGDialog, Up picks the first enabled of cmdAGLinienarten,
                            ' cmdAGBogenfunktion and cmdAGLinienfunktion. If none is enabled it
                            ' enters the view the same way cmdAGLinienfunktion does.
                            If cmdAGLinienarten.Enabled Then
                                cmdAGLinienarten.Focus()
                            ElseIf cmdAGBogenfunktion.Enabled Then
                                cmdAGBogenfunktion.Focus()
                            ElseIf cmdAGLinienfunktion.Enabled Then
                                cmdAGLinienfunktion.Focus()
                            Else
                                DetailView1.Focus()
                                If txtLEH_Hochformat.Visible Then
                                    DetailView1.SelectedItem = txtSY
                                    e.Handled = True
                                Else
                                    DetailView1.SelectedItem = txtLEH
                                    e.Handled = True
                                End If
                            End If
                            e.Handled = True
                        End If
                    End If

                    ' Left and Right cycle the page 1 buttons in a closed ring, cmdLinksNeu,
                    ' cmdRechtsNeu, cmdHinzu, cmdLöschen and back. Right moves forward and Left
                    ' backward, and DetailView1.SelectedItem is cleared after each move.
                    If e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Left Then
                        If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                            e.Handled = True
                            If e.KeyCode = Keys.Left Then
                                If cmdLinksNeu.Focused Then
                                    cmdLöschen.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdRechtsNeu.Focused Then
                                    cmdLinksNeu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdHinzu.Focused Then
                                    cmdRechtsNeu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdLöschen.Focused Then
                                    cmdHinzu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                End If
                            Else
                                If cmdLöschen.Focused Then
                                    cmdLinksNeu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdHinzu.Focused Then
                                    cmdLöschen.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdRechtsNeu.Focused Then
                                    cmdHinzu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdLinksNeu.Focus Then
                                    cmdRechtsNeu.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                End If
                            End If
                        ElseIf cmdAbsteckung_I.Focused OrElse cmdAbsteckung_R.Focused OrElse cmdAbsteckung_T.Focused Then
                            e.Handled = True
                            If e.KeyCode = Keys.Left Then
                                If cmdAbsteckung_R.Focused Then
                                    If cmdAbsteckung_T.Visible Then
                                        cmdAbsteckung_T.Focus()
                                        DetailView1.SelectedItem = Nothing
                                        Exit Sub
                                    Else
                                        cmdAbsteckung_I.Focus()
                                        DetailView1.SelectedItem = Nothing
                                        Exit Sub
                                    End If

                                ElseIf cmdAbsteckung_I.Focused Then
                                    cmdAbsteckung_R.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                End If
                            Else
                                If cmdAbsteckung_R.Focused Then
                                    cmdAbsteckung_I.Focus()
                                    DetailView1.SelectedItem = Nothing
                                    Exit Sub
                                ElseIf cmdAbsteckung_I.Focused Then
                                    If cmdAbsteckung_T.Visible Then
                                        cmdAbsteckung_T.Focus()
                                        DetailView1.SelectedItem = Nothing
                                        Exit Sub
                                    Else
                                        cmdAbsteckung_R.Focus()
                                        DetailView1.SelectedItem = Nothing
                                        Exit Sub
                                    End If
                                End If

                            End If
                        End If
                    End If

                    ' F4 only acts while DetailView1 has focus. In a point-number field it calls
                    ' cmdPNR_Clicked with that field's own button as sender, just like clicking
                    ' the button. On any other item it opens the selection aid, and both paths end
                    ' the handler without setting e.Handled.
                    If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
                        If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtSG_Punkt_A OrElse DetailView1.SelectedItem Is txtSG_Punkt_E OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then
                            If DetailView1.SelectedItem Is txtPNR_1 Then
                                cmdPNR_Clicked(cmdPNR_1, Nothing)
                            ElseIf DetailView1.SelectedItem Is txtPNR_N Then

                                cmdPNR_Clicked(cmdPNR_N, Nothing)
                            ElseIf DetailView1.SelectedItem Is txtSG_Punkt_A Then
                                cmdPNR_Clicked(cmdSG_Punkt_A, Nothing)
                            ElseIf DetailView1.SelectedItem Is txtSG_Punkt_E Then
                                cmdPNR_Clicked(cmdSG_Punkt_E, Nothing)
                            ElseIf DetailView1.SelectedItem Is txtPNR_Absteckung Then
                                cmdPNR_Clicked(cmdPNR_Absteckung, Nothing)
                            End If
                        Else
                            Auswahlhilfe_anzeigen()
                        End If

                        Exit Sub
                    End If

                    ' End jumps to the page's confirm button, or to its cancel button when confirm
                    ' is disabled. In an input field End is left for the text cursor. Page 3 uses
                    ' the axis page's own buttons.
                    If e.KeyCode = Keys.End Then
                        ' The same input-field test as on page 1 runs first, so End still reaches
                        ' the text cursor inside a field.
                        If DetailView_Eingabefeld_selektiert(DetailView1) Then
                            Exit Sub
                        End If
                        Select Case DetailView1.CurrentPageIndex
                            Case 0
                                cmdSeiteWechseln.SetFocus()
                            Case 1
                                cmdHinzu.Focus()
                            Case 2
                                If cmdAbsteckung_Übernehmen.Enabled Then
                                    cmdAbsteckung_Übernehmen.Focus()
                                Else
                                    cmdAbsteckung_Abbrechen.Focus()
                                End If
                            Case 3
                                If cmdSG_OK.Enabled Then
                                    cmdSG_OK.Focus()
                                Else
                                    cmdSG_Abbrechen.Focus()
                                End If
                        End Select
                        e.Handled = True
                        Exit Sub
                    End If

                    '----Reaktionen auf die Tastatureingabe----
                    If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F1 Then
                        e.Handled = True
                        If DetailView1.CurrentPageIndex = 0 Then
                            RTF_anzeigen("Polarpunktberechnung_Standpunkt.rtf", Me, Nothing)
                        ElseIf DetailView1.CurrentPageIndex = 1 Then
                            RTF_anzeigen("Polarpunktberechnung_Zielpunkte.rtf", Me, Nothing)
                        ElseIf DetailView1.CurrentPageIndex = 2 Then
                            RTF_anzeigen("Polarpunktberechnung_Absteckung.rtf", Me, Nothing)
                        ElseIf DetailView1.CurrentPageIndex = 3 Then
                            RTF_anzeigen("Polarpunktberechnung_Achsabsteckung.rtf", Me, Nothing)
                        End If
                    End If

                End If

            Catch ex As Exception
                ' The message includes the key's enum name, for example "(Keycode: F10)", so the
                ' report shows which key was being processed when the failure occurred.
                Fehlerdialog(ex, "Fehler bei der Verarbeitung des Tastendrucks! (Keycode: " & e.KeyCode.ToString & ")")
            End Try
        End If

    End Sub
End Class
