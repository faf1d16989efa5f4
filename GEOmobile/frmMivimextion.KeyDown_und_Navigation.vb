' Handles keyboard input for the form and moves focus between the detail view items, the two grids
' and the standalone buttons on page 2. The KeyDown handler tests keys in a fixed order: it first
' checks for open overlays, a pending Key_handled flag and a remapped Tab, then page-2 Home/End,
' the function keys, arrow keys in the grids, and finally the detail view keys, Escape and F1
' help. Before focus leaves a PNR field or a PNR grid cell, PNR_Vervollständigen completes the
' entry. Nächstes_Control and Vorheriges_Control form a hand-built focus ring and fall back to
' Funktionen.Detailview_Focus_NächstesControl for ordinary detail view items. The flags
' _Validierung_läuft and _Verarbeite_Tastendruck are raised only while a completion or focus jump
' is running.
Option Explicit On
Option Infer Off
Imports System.Runtime.InteropServices
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.SmartGrid

Partial Public Class frmMivimextion
    Inherits MideVo_Controls.Form



#Region "Key-Event für das Formular"
    ''' <summary>
    ''' The order of the checks matters, because most branches end with Exit Sub. A key that one
    ''' branch consumes never reaches the later ones, including the F1 check at the end.
    ''' </summary>
    Private Sub frmMivimextion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


        ' While the distances control or the selection helper is shown, the form ignores every key
        ' and leaves e.Handled False, so the key reaches the overlay untouched.
        If _ctrlStrecken_angezeigt = True OrElse _Auswahlhilfe_angezeigt = True Then
            Exit Sub
        End If

        'fehlendendes Weiterleiten der Tab-Taste an das Detailview-Control unterbinden
        If DetailView1.Key_handled = True Then
            ' Key_handled acts as a one-shot flag. Resetting it here swallows only the single
            ' keystroke that the detail view has already processed, and the next key goes through
            ' normally.
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Bereinige_Keycode maps the key through the configured layout. When some key other than
        ' the physical Tab is assigned to Tab, that key is suppressed and a real Tab (Shift+Tab if
        ' Shift is held) is sent instead, so the rest of the handler only has to deal with
        ' Keys.Tab.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift = True, "+", "") & "{TAB}")
            Exit Sub
        End If

        ' On page 2, Home and End act as the left and right buttons, but only when no input field
        ' is selected. Inside an input field they are left alone for caret movement. Either way
        ' the handler exits, so page-2 Home/End never reaches the later End branch.
        If DetailView1.CurrentPageIndex = 2 Then
            If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End Then
                If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) = False Then
                    e.Handled = True
                    If e.KeyCode = Keys.Home Then
                        cmdLinksNeu_Click(cmdLinksNeu, New System.EventArgs)
                    Else
                        cmdRechtsNeu_Click(cmdRechtsNeu, New System.EventArgs)
                    End If
                End If
                Exit Sub
            End If
        End If


        ' F6, F8, F9, F10 and F1 are compared after Bereinige_Keycode, so keys remapped to them
        ' trigger the same actions.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Exit Sub
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            ' F8 and F9 call the same tab-switching helper, with False and True as the direction
            ' flag.
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
            Exit Sub
        End If
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
            Exit Sub
        End If

        ' The page's toggle button is triggered by calling its click handler directly with fresh
        ' event args, and only if the button is enabled. On a disabled button, or a page index
        ' other than 0 to 2, the key is still consumed and nothing happens.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then 'Umschaltknöpfe betätigen
            e.Handled = True
            Select Case DetailView1.CurrentPageIndex
                Case = 0
                    If cmdSeiteWechseln.Enabled Then cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                Case = 1
                    If cmdMivimextion.Enabled Then cmdMivimextion_Clicked(cmdMivimextion, New Renvaren.Controls.DetailView.ItemEventArgs)
                Case = 2
                    If cmdHinzu.Enabled Then cmdHinzu_Click(cmdHinzu, New System.EventArgs)
            End Select
            Exit Sub
        End If
        ' Arrow keys in the Paßpunkte grid or its editing box move the active cell by hand. At a
        ' grid edge the method exits without setting e.Handled. Keys other than the four arrows
        ' fall through to the Tab and detail view checks below.
        If Grid_Paßpunkte.Focused OrElse Grid_Paßpunkte.EditingTextBox.Focused Then 'Paßpunktegrid
            If e.KeyCode = Keys.Down Then 'runtergehen
                If Grid_Paßpunkte.ActiveRowIndex >= Grid_Paßpunkte.Rows.Count - 1 Then Exit Sub
                ' Editing is ended before completion so the typed text is in the row data that
                ' PNR_Vervollständigen reads. Completion runs before ActivateCell because it works
                ' on the currently active row and column.
                If Grid_Paßpunkte.SelectedCell.IsInEditMode Then SmartGrid_EndEdit(Grid_Paßpunkte)
                PNR_Vervollständigen(False, False, True, False)
                Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex + 1, Grid_Paßpunkte.ActiveColumnIndex)
                Exit Sub

            ElseIf e.KeyCode = Keys.Up Then 'hochgehen
                If Grid_Paßpunkte.ActiveRowIndex <= 0 Then Exit Sub
                If Grid_Paßpunkte.SelectedCell.IsInEditMode Then SmartGrid_EndEdit(Grid_Paßpunkte)
                PNR_Vervollständigen(False, False, True, False)
                Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex - 1, Grid_Paßpunkte.ActiveColumnIndex)

                Exit Sub
            ElseIf e.KeyCode = Keys.Left Then 'nach links
                If Grid_Paßpunkte.ActiveColumnIndex <= 0 Then Exit Sub
                If Grid_Paßpunkte.SelectedCell.IsInEditMode Then
                    ' In edit mode, Left leaves the cell only when the caret is at position 0. For
                    ' example, with "123" and the caret at 2, Left just moves the caret; at 0 it
                    ' commits, completes and activates the cell to the left.
                    If Grid_Paßpunkte.EditingTextBox.SelectionStart <> 0 Then
                        Exit Sub
                    Else
                        SmartGrid_EndEdit(Grid_Paßpunkte)
                        PNR_Vervollständigen(False, False, True, False)
                        Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, Grid_Paßpunkte.ActiveColumnIndex - 1)

                    End If
                Else
                    ' Outside edit mode the cell changes without running completion, because there
                    ' is no pending edit.
                    Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, Grid_Paßpunkte.ActiveColumnIndex - 1)

                End If

                Exit Sub
            ElseIf e.KeyCode = Keys.Right Then 'nach rechts
                If Grid_Paßpunkte.ActiveColumnIndex >= Grid_Paßpunkte.Columns.Count - 1 Then Exit Sub
                If Grid_Paßpunkte.SelectedCell.IsInEditMode Then
                    ' Right mirrors Left: with "123" the cell is left only when SelectionStart
                    ' equals TextLength, which is 3. Any other caret position keeps the key inside
                    ' the text box.
                    If Grid_Paßpunkte.EditingTextBox.SelectionStart <> Grid_Paßpunkte.EditingTextBox.TextLength Then
                        Exit Sub
                    Else
                        SmartGrid_EndEdit(Grid_Paßpunkte)
                        PNR_Vervollständigen(False, False, True, False)
                        Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, Grid_Paßpunkte.ActiveColumnIndex + 1)

                    End If
                Else

                    Grid_Paßpunkte.ActivateCell(Grid_Paßpunkte.ActiveRowIndex, Grid_Paßpunkte.ActiveColumnIndex + 1)

                End If

                Exit Sub
            End If
        ElseIf Grid_Ergebnisse.Focused Then 'Ergebnissegrid
            ' In the results grid only Up and Down are handled, and only the active row changes.
            ' There is no completion and no edit handling, and Left/Right go on to the detail view
            ' checks below.
            If e.KeyCode = Keys.Down Then 'runtergehen
                If Grid_Ergebnisse.ActiveRowIndex >= Grid_Ergebnisse.Rows.Count - 1 Then Exit Sub
                Grid_Ergebnisse.ActiveRowIndex += 1
                Exit Sub
            ElseIf e.KeyCode = Keys.Up Then 'hochgehen
                If Grid_Ergebnisse.ActiveRowIndex <= 0 Then Exit Sub
                Grid_Ergebnisse.ActiveRowIndex -= 1
                Exit Sub
            End If
        End If

        ' KeyData includes the modifier keys, so this matches only an unshifted Tab. When
        ' cmbEinzel_oder_Gruppe has index 0, completion runs with a forced suggestion list.
        ' Execution then continues into the Tab branch below.
        If e.KeyData = Keys.Tab Then
            If DetailView1.Focused Then
                If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                    If cmbEinzel_oder_Gruppe.SelectedIndex = 0 Then
                        ' For the new PNR field with the Neubestimmung point code, the fourth flag
                        ' also lists matching PNRs whose LST does not match.
                        If DetailView1.SelectedItem Is txtPNR_neu AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                            PNR_Vervollständigen(True, False, True, True)
                        Else
                            PNR_Vervollständigen(True, False, True)
                        End If
                    End If
                End If
            End If
        End If

        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then
            ' When a detail view combobox has its dropdown open, Down is left unhandled so it
            ' moves within the list. Tab skips this check and always moves on.
            If DetailView1.Focused AndAlso e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then Exit Sub
            e.Handled = True
            ' On a PNR field, completion with its default arguments (automatisch_Weiterspringen
            ' True) moves the focus itself, so Nächstes_Control is not called.
            If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                PNR_Vervollständigen()
                Exit Sub
            End If
            Nächstes_Control()

        ElseIf e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
            If DetailView1.Focused AndAlso e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then Exit Sub
            e.Handled = True
            If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                ' Passing automatisch_Weiterspringen False keeps the PNR item selected after
                ' completion, so Vorheriges_Control can then step back from it.
                PNR_Vervollständigen(False, False, False)
                Vorheriges_Control()
                Exit Sub
            End If
            Vorheriges_Control()

        ElseIf e.KeyCode = Keys.Left Then
            ' Left and Right cycle through three buttons in the order cmdTrafoSpeichern,
            ' cmdStreckendifferenz, cmdMivimextion, wrapping at both ends. cmdStreckendifferenz is
            ' skipped while it is hidden. On any other item the key stays unhandled.
            If DetailView1.SelectedItem Is cmdStreckendifferenz Then
                DetailView1.SelectedItem = cmdTrafoSpeichern
                e.Handled = True
            ElseIf DetailView1.SelectedItem Is cmdMivimextion Then
                If cmdStreckendifferenz.Visible = True Then
                    DetailView1.SelectedItem = cmdStreckendifferenz
                    e.Handled = True
                Else
                    DetailView1.SelectedItem = cmdTrafoSpeichern
                    e.Handled = True
                End If
            ElseIf DetailView1.SelectedItem Is cmdTrafoSpeichern Then
                DetailView1.SelectedItem = cmdMivimextion
                e.Handled = True
            End If

        ElseIf e.KeyCode = Keys.Right Then
            If DetailView1.SelectedItem Is cmdTrafoSpeichern Then
                If cmdStreckendifferenz.Visible = True Then
                    DetailView1.SelectedItem = cmdStreckendifferenz
                    e.Handled = True
                Else
                    DetailView1.SelectedItem = cmdMivimextion
                    e.Handled = True
                End If
            ElseIf DetailView1.SelectedItem Is cmdMivimextion Then
                DetailView1.SelectedItem = cmdTrafoSpeichern
                e.Handled = True
            ElseIf DetailView1.SelectedItem Is cmdStreckendifferenz Then
                DetailView1.SelectedItem = cmdMivimextion
                e.Handled = True
            End If

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
            ' F4 in the detail view raises the click of the button next to a PNR field. On any
            ' other item it opens the selection helper. This branch is reached only for keys that
            ' are not Down, Up, Tab, Left or Right.
            If DetailView1.SelectedItem Is txtPNR_alt OrElse DetailView1.SelectedItem Is txtPNR_neu Then
                If DetailView1.SelectedItem Is txtPNR_alt Then
                    cmdPNR_alt.OnClicked(cmdPNR_alt, New Renvaren.Controls.DetailView.ItemEventArgs)
                Else
                    cmdPNR_neu.OnClicked(cmdPNR_neu, New Renvaren.Controls.DetailView.ItemEventArgs)
                End If
                Exit Sub
            Else
                Auswahlhilfe_anzeigen()
                Exit Sub
            End If

        ElseIf e.KeyCode = Keys.End Then
            ' End focuses the toggle button of the current page, unless an input field is
            ' selected, where End keeps its text meaning.
            If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) = True Then Exit Sub
            Select Case DetailView1.CurrentPageIndex
                Case = 0
                    cmdSeiteWechseln.SetFocus()
                Case = 1
                    cmdMivimextion.SetFocus()
                Case = 2
                    cmdHinzu.Focus()
            End Select
            e.Handled = True

        ElseIf e.KeyCode = Keys.Escape Then
            ' In manual edit mode Escape closes at once. Otherwise page 0 closes, asking first
            ' only for a polar-point mivimextion in automatic mode. Page 1 does the same for
            ' polar points, and without them calls Paßpunkte_korrigieren instead of closing. Page
            ' 2 always calls Paßpunkte_korrigieren.
            If _Bearbeiten_Modus = True AndAlso _ist_Bearbeitenmodus_Automatik = False Then
                Close()
            Else
                Dim Meldung As String = "Auswertung abbrechen?"
                If DetailView1.CurrentPageIndex = 0 Then
                    If _Polarpunkt_Mivimextion = True AndAlso _ist_Bearbeitenmodus_Automatik = True Then
                        ' The question defaults to No (Button2). Any answer other than Yes returns
                        ' focus to the toggle button and keeps the form open. On Yes,
                        ' Neuauswertung_wurde_abgebrochen is set before Berechnen runs, and the
                        ' form closes afterwards.
                        If Messagebox_mit_Standardbuttons_anzeigen(Meldung, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> MsgBoxResult.Yes Then
                            cmdSeiteWechseln.SetFocus()
                            Exit Sub
                        Else
                            Neuauswertung_wurde_abgebrochen = True
                            Berechnen()
                        End If
                    End If
                    Close()
                ElseIf DetailView1.CurrentPageIndex = 1 Then
                    If _Polarpunkt_Mivimextion = False Then
                        Paßpunkte_korrigieren()
                    Else
                        If _ist_Bearbeitenmodus_Automatik = True Then
                            Dim Antwort As MsgBoxResult
                            Antwort = Messagebox_mit_Standardbuttons_anzeigen(Meldung, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))
                            If Antwort <> MsgBoxResult.Yes Then
                                cmdMivimextion.SetFocus()
                                Exit Sub
                            Else
                                Neuauswertung_wurde_abgebrochen = True
                                Berechnen()
                            End If
                        End If
                        Me.Close()
                    End If

                ElseIf DetailView1.CurrentPageIndex = 2 Then
                    Paßpunkte_korrigieren()
                End If
            End If
        End If

        ' This check sits outside the ElseIf chain, so F1 can also fire after a branch above that
        ' did not exit. The help file shown depends on the current page.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 Then
                RTF_anzeigen("Mivimextion_Paßpunkte.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 1 Then
                RTF_anzeigen("Mivimextion_Ergebnisse.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 2 Then
                RTF_anzeigen("Mivimextion_Mivimextion.rtf", Me, Nothing)
            End If
        End If
    End Sub
#End Region

#Region "Hilfroutinen für die Navigation"


    ''' <summary>
    ''' Vervollständigt die PNR in der Combobox oder im Grid
    ''' </summary>
    ''' <param name="Liste_erzwingen">Falls TRUE, wird die Liste sofort angezeigt, sofern Vorschläge verfügbar sind.</param>
    ''' <param name="Neueingabe_erzwingen">Falls TRUE, wird die Neueingabe bestehender Inhalte erzwungen.</param>
    Private Sub PNR_Vervollständigen(Optional Liste_erzwingen As Boolean = False,
                                     Optional Neueingabe_erzwingen As Boolean = False,
                                     Optional automatisch_Weiterspringen As Boolean = True,
                                     Optional übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)

        ' Page 0 works on the active cell of the Paßpunkte grid. Only columns 1 and 2 are
        ' completed, and any other column returns at once without touching the flags.
        If DetailView1.Pages(0).IsCurrent Then 'wenn es sich um das Paßpunktegrid handelt
            If Grid_Paßpunkte.ActiveColumnIndex <> 1 AndAlso Grid_Paßpunkte.ActiveColumnIndex <> 2 Then
                Exit Sub
            Else
                ' _Validierung_läuft stays True from here until the reset below, even when the
                ' cell is empty or "0" and no lookup happens.
                _Validierung_läuft = True
                Dim Eingegebene_PNR As String
                Eingegebene_PNR = CStr(Grid_Paßpunkte.Rows(Grid_Paßpunkte.ActiveRowIndex)(Grid_Paßpunkte.ActiveColumnIndex))
                If Eingegebene_PNR <> "" AndAlso Eingegebene_PNR <> "0" Then
                    If Neueingabe_erzwingen = False Then
                        Dim Optimalen_Match_als_Altpunkt_erkannt As Boolean = False
                        ' The cell coordinates are saved before the lookup, so the result is
                        ' written to the cell that was active when the lookup started.
                        Dim ActRowIndex_MerkerFürWertZuweisung As Integer = Grid_Paßpunkte.ActiveRowIndex
                        Dim ActColumnIndex_MerkerFürWertZuweisung As Integer = Grid_Paßpunkte.ActiveColumnIndex

                        ' Column 1 is searched with the LST selected in cmbLST_alt, and column 2
                        ' with Parameter.LST. Optimalen_Match_als_Altpunkt_erkannt is passed in as
                        ' a variable and afterwards copied into the row's flag.
                        Dim PNR As String = Funktionen.Ermittle_Ähnliche_PNR(Eingegebene_PNR, Nothing, True, Liste_erzwingen, True,
                                                                             If(Grid_Paßpunkte.ActiveColumnIndex = 1, cmbLST_alt.SelectedItem, Parameter.LST), False, Optimalen_Match_als_Altpunkt_erkannt)

                        Grid_Paßpunkte.Rows(ActRowIndex_MerkerFürWertZuweisung)(ActColumnIndex_MerkerFürWertZuweisung) = PNR
                        Grid_Paßpunkte.EditingTextBox.Text = PNR
                        ' There are two per-row flag arrays, indexed by the active row: column 1
                        ' writes _ist_Altpunkt_Ursprung and column 2 writes _ist_Altpunkt_Ziel.
                        If Grid_Paßpunkte.ActiveColumnIndex = 1 Then
                            _ist_Altpunkt_Ursprung(Grid_Paßpunkte.ActiveRowIndex) = Optimalen_Match_als_Altpunkt_erkannt
                        ElseIf Grid_Paßpunkte.ActiveColumnIndex = 2 Then
                            _ist_Altpunkt_Ziel(Grid_Paßpunkte.ActiveRowIndex) = Optimalen_Match_als_Altpunkt_erkannt
                        End If

                    End If
                    ' An empty lookup result is stored as "0", and the matching flag is reset to
                    ' False, so an empty cell never keeps an old-point mark.
                    If Grid_Paßpunkte.Rows(Grid_Paßpunkte.ActiveRowIndex)(Grid_Paßpunkte.ActiveColumnIndex) = "" Then
                        Grid_Paßpunkte.Rows(Grid_Paßpunkte.ActiveRowIndex)(Grid_Paßpunkte.ActiveColumnIndex) = "0"
                        If Grid_Paßpunkte.ActiveColumnIndex = 1 Then
                            _ist_Altpunkt_Ursprung(Grid_Paßpunkte.ActiveRowIndex) = False
                        ElseIf Grid_Paßpunkte.ActiveColumnIndex = 2 Then
                            _ist_Altpunkt_Ziel(Grid_Paßpunkte.ActiveRowIndex) = False
                        End If
                    End If
                End If
                _Validierung_läuft = False

                ' With Neueingabe_erzwingen True no lookup runs, and focus moves straight on to
                ' the next control.
                If Neueingabe_erzwingen Then Nächstes_Control()

            End If

        ElseIf DetailView1.Pages(2).IsCurrent AndAlso DetailView1.Focused Then   'bei der Neupunktebestimmung
            ' The page-2 branch runs only while the detail view has focus, and it refreshes the
            ' detail view values before reading the selected item.
            Aktualisiere_Detailview_Werte(True)
            Dim itm As Renvaren.Controls.DetailView.Item = DetailView1.SelectedItem
            If itm Is txtPNR_alt OrElse itm Is txtPNR_neu Then

                ' For the new PNR under the Ignorieren point code, the lookup and change events
                ' are skipped. The duplicate marking and the automatic jump below still run.
                If Not (itm Is txtPNR_neu AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Ignorieren) Then
                    _Verarbeite_Tastendruck = True
                    If itm.Text <> "" AndAlso itm.Text <> "0" Then

                        If Neueingabe_erzwingen = False Then
                            If itm Is txtPNR_neu Then
                                ' The two fields look up differently. The new PNR passes no LST
                                ' and the extra matching flag. The old PNR passes cmbLST_alt.Text
                                ' and the item's Tag.
                                itm.Value = Ermittle_Ähnliche_PNR(itm.Value, Nothing, True, Liste_erzwingen, False, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, False)
                            Else
                                itm.Value = Ermittle_Ähnliche_PNR(itm.Value, Nothing, False, Liste_erzwingen, True, cmbLST_alt.Text, False, itm.Tag)
                            End If
                        End If

                        ' Just as in the grid branch, an empty result becomes "0".
                        If itm.Text = "" Then itm.Value = "0"
                    End If
                    _Verarbeite_Tastendruck = False
                    Dim e As New ItemEventArgs
                    itm.OnChanged(itm, e)    'sorgt dafür, dass sie Value der Eigenschaftsfelder besetzt wird
                    ' OnChanged and OnLostFocus are raised by hand with the same fresh args, so
                    ' the handlers see the completed value as if the user had left the field.
                    itm.OnLostFocus(itm, e)
                End If

                If itm Is txtPNR_alt Then 'ggf. Markierung entfernen/setzen bei Doppelbenutzung der Punktnummer
                    PNR_vorhanden_Markierung(cmdPNR_alt, txtPNR_alt.Value)
                ElseIf itm Is txtPNR_neu Then
                    PNR_vorhanden_Markierung(cmdPNR_neu, txtPNR_neu.Value)

                    ' The property fields are prefilled only when the new PNR differs from the
                    ' last one prefilled. Completing "1001" twice in a row prefills once and
                    ' leaves later edits to those fields alone.
                    If _PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not (_PNR_N_zuletzt_in_Vervollständigung = itm.Value) Then
                        _PNR_N_zuletzt_in_Vervollständigung = itm.Value
                        PNR_Eigenschaftsfelder_vorbelegen(itm.Value, itm.Tag, txtNeupunkt_SY, txtNeupunkt_ABM, cmbNeupunkt_OA, txtNeupunkt_GST, txtNeupunkt_KST, txtNeupunkt_DES)
                    End If

                End If

                ' A filled old PNR jumps to the new PNR field, and a filled new PNR jumps to
                ' cmdHinzu. An empty or "0" value reselects the same item. _Verarbeite_Tastendruck
                ' is raised only around the jump itself.
                If automatisch_Weiterspringen = True Then
                    If itm.Text <> "" AndAlso itm.Text <> "0" Then
                        _Verarbeite_Tastendruck = True
                        If itm Is txtPNR_alt Then

                            DetailView1.SelectedItem = txtPNR_neu
                        Else
                            cmdHinzu.Focus()
                        End If
                        _Verarbeite_Tastendruck = False
                        Exit Sub
                    Else
                        DetailView1.SelectedItem = itm
                        Exit Sub
                    End If
                Else
                    DetailView1.SelectedItem = itm
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub Nächstes_Control()

        ' These are special forward hops out of the detail view. cmbLST_alt goes to the Paßpunkte
        ' grid, cmbNeupunkt_OA goes to cmdLinksNeu, and cmbRestklaffenVerteilen goes to the
        ' results grid, but only while that grid is visible.
        If DetailView1.Focused Then
            If DetailView1.SelectedItem Is cmbLST_alt Then
                Grid_Paßpunkte.Focus()
                Exit Sub
            ElseIf DetailView1.SelectedItem Is cmbRestklaffenVerteilen Then 'und Ergebnissgrid zu sehen
                If Grid_Ergebnisse.Visible = True Then
                    Grid_Ergebnisse.Focus()
                    Exit Sub
                End If 'ansonsten untenstehender Befehl
            ElseIf DetailView1.SelectedItem Is cmbNeupunkt_OA Then
                cmdLinksNeu.Focus()
                Exit Sub
            End If
        End If


        ' From a grid, focus returns to a fixed detail view item. The page-2 buttons form a chain
        ' from cmdLinksNeu through cmdRechtsNeu and cmdHinzu to cmdLöschen, which leads back to
        ' cmbEinzel_oder_Gruppe.
        If Grid_Paßpunkte.Focused OrElse Grid_Paßpunkte.EditingTextBox.Focused Then
            DetailView1.Focus()

            DetailView1.SelectedItem = cmdSeiteWechseln
            Exit Sub
        ElseIf Grid_Ergebnisse.Focused OrElse Grid_Ergebnisse.EditingTextBox.Focused Then
            DetailView1.Focus()
            DetailView1.SelectedItem = cmdTrafoSpeichern
            Exit Sub
        ElseIf cmdLinksNeu.Focused Then
            cmdRechtsNeu.Focus()
            Exit Sub
        ElseIf cmdRechtsNeu.Focused Then
            cmdHinzu.Focus()
            Exit Sub
        ElseIf cmdHinzu.Focused Then
            cmdLöschen.Focus()
            Exit Sub
        ElseIf cmdLöschen.Focused Then
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbEinzel_oder_Gruppe
            Exit Sub
        End If
        If DetailView1.Focused Then
            ' Every other detail view item steps forward through the shared helper.
            ' Vorheriges_Control calls the same helper with True as the second argument.
            Funktionen.Detailview_Focus_NächstesControl(DetailView1, False, True, False)
        End If
    End Sub


    ''' <summary>
    ''' Mirrors Nächstes_Control in reverse, so each hop made there can be undone here with Up or
    ''' Shift+Tab.
    ''' </summary>
    Private Sub Vorheriges_Control()

        If DetailView1.Focused Then
            If DetailView1.SelectedItem Is cmbLST_alt Then
                ' cmbLST_alt is the start of the ring. The caller has already set e.Handled, so Up
                ' or Shift+Tab on it does nothing.
                Exit Sub
            ElseIf DetailView1.SelectedItem Is cmdSeiteWechseln Then
                Grid_Paßpunkte.Focus()
                Exit Sub
            ElseIf DetailView1.SelectedItem Is cmdTrafoSpeichern Then 'und Ergebnissgrid zu sehen
                If Grid_Ergebnisse.Visible = True Then
                    Grid_Ergebnisse.Focus()
                    Exit Sub
                End If 'ansonsten untenstehender Befehl
            ElseIf DetailView1.SelectedItem Is cmbEinzel_oder_Gruppe Then
                cmdLöschen.Focus()
                Exit Sub
            End If
        End If

        ' From a grid, focus goes back to the item just before it in the forward ring. The button
        ' chain is walked in reverse, and cmdLinksNeu returns to cmbNeupunkt_OA.
        If Grid_Paßpunkte.Focused OrElse Grid_Paßpunkte.EditingTextBox.Focused Then
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbLST_alt
            Exit Sub
        ElseIf Grid_Ergebnisse.Focused OrElse Grid_Ergebnisse.EditingTextBox.Focused Then
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbRestklaffenVerteilen
            Exit Sub
        ElseIf cmdLinksNeu.Focused Then
            DetailView1.Focus()
            DetailView1.SelectedItem = cmbNeupunkt_OA
            Exit Sub
        ElseIf cmdRechtsNeu.Focused Then
            cmdLinksNeu.Focus()
            Exit Sub
        ElseIf cmdHinzu.Focused Then
            cmdRechtsNeu.Focus()
            Exit Sub
        ElseIf cmdLöschen.Focused Then
            cmdHinzu.Focus()
            Exit Sub
        End If
        If DetailView1.Focused Then
            Funktionen.Detailview_Focus_NächstesControl(DetailView1, True, True, False)
        End If
    End Sub
#End Region
End Class
