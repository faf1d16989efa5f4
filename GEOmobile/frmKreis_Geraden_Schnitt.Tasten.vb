' Translates keystrokes on a two-page detail view form into focus moves, point-number completion,
' page switches, menus and help. KeyDown handles navigation and function keys, comparing function
' keys only after Tastaturbelegung.Bereinige_Keycode so that remapped keys match. It also cycles
' focus among the four buttons cmdHinzu, cmdLöschen, cmdLinksNeu and cmdRechtsNeu. KeyPress
' handles Escape, Enter and typed characters, and both handlers do nothing while
' _Auswahlhilfe_angezeigt is set. Both also honour the one-shot DetailView1.Key_handled flag, and
' the flags _Wechsle_zu_Neupunkt_Button_geklickt and _Verarbeite_Tastendruck are shared with the
' rest of the class. Down, Tab and Enter on txtPNR_N all confirm that field through
' Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche.
Imports GNSSPositionsfindung, GNSSPositionsfindung.Berechnungsschritt

Partial Public Class frmKreis_Geraden_Schnitt
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' The checks run in a fixed order and most branches exit early, so a key consumed by an
    ''' earlier block never reaches the later ones.
    ''' </summary>
    Private Sub frmKreis_Geraden_Schnitt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If _Auswahlhilfe_angezeigt Then Exit Sub

        ' Key_handled marks a key the detail view has already processed; it is reset here so that
        ' only that one key is skipped and the next is handled normally.
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' A key that the layout maps to Tab but that is not the real Tab key is replaced by a
        ' genuine Tab via SendKeys, with Shift kept as "+"; the resent key arrives as Keys.Tab, so
        ' it does not take this branch a second time.
        If e.KeyCode <> Keys.Tab _
                AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            Exit Sub
        End If

        ' On page 1, Home and End act like the cmdLinksNeu and cmdRechtsNeu buttons, except while
        ' an input field is selected, where they keep their text-editing meaning.
        If DetailView1.CurrentPageIndex = 1 _
                AndAlso (e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End) Then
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

        ' F8 and F9 call the same tab switch, passing False and True respectively.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 fires a page's button only when that button is enabled, so the key cannot get
            ' around a disabled button.
            Select Case DetailView1.CurrentPageIndex
                Case 0 ' Altpunkte
                    If cmdSeiteWechseln.Enabled Then cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                Case 1 ' Neupunkte
                    If cmdHinzu.Enabled Then cmdHinzu_Click(cmdHinzu, New System.EventArgs)
            End Select
        Else
            ' An unmodified Tab on a point field first runs completion with the first argument
            ' True, and txtPNR_N passes True as the fourth argument only when the code is
            ' Neubestimmung. The same key then also matches the forward block below.
            If e.KeyData = Keys.Tab Then
                If DetailView1.Focused AndAlso (DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_N) Then
                    If DetailView1.SelectedItem Is txtPNR_N AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                        PNR_Vervollständigen(True, False, True, True)
                    Else
                        PNR_Vervollständigen(True, False, True, False)
                    End If
                End If
            End If

            ' Down and unshifted Tab move forward, through the detail view items or through the
            ' button cycle.
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                If DetailView1.Focused Then
                    ' When a combobox list is dropped down, Down is left to the list so the user
                    ' can pick an entry.
                    If e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                        Exit Sub
                    End If
                    e.Handled = True

                    ' Leaving a reference point field forward completes its number, while txtPNR_N
                    ' goes through the check-and-search path. Every other item simply advances.
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 Then
                        PNR_Vervollständigen(False, False, True, False)
                    ElseIf DetailView1.SelectedItem Is txtPNR_N Then
                        Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                    Else
                        Nächstes_Control()
                    End If

                ElseIf cmdHinzu.Focused Then
                    ' Forward button order is Hinzu → Löschen → back into the detail view, then
                    ' LinksNeu → RechtsNeu → Hinzu. From Löschen, focus goes to cmbNeupunktArt if
                    ' it is visible, else to txtRaute1 if it is enabled, else to txtPNR_N.
                    cmdLöschen.Focus()
                    e.Handled = True
                ElseIf cmdLinksNeu.Focused Then
                    cmdRechtsNeu.Focus()
                    e.Handled = True
                ElseIf cmdLöschen.Focused Then
                    If cmbNeupunktArt.Visible Then
                        cmbNeupunktArt.SetFocus()
                    ElseIf txtRaute1.Enabled Then
                        txtRaute1.SetFocus()
                    Else
                        txtPNR_N.SetFocus()
                    End If
                    e.Handled = True
                ElseIf cmdRechtsNeu.Focused Then
                    cmdHinzu.Focus()
                    e.Handled = True
                End If

                ' A consumed key stops here; if no branch matched, for example because focus is
                ' elsewhere, processing continues to the later blocks.
                If e.Handled Then Exit Sub

            End If

            ' Up and Shift+Tab move backward, and a point field is completed with all arguments
            ' False before stepping back. The backward button order is Löschen → Hinzu → RechtsNeu
            ' → LinksNeu → cmbOA.
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                If DetailView1.Focused Then
                    If e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub
                    e.Handled = True
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_N Then
                        PNR_Vervollständigen(False, False, False, False)
                        Vorheriges_Control()
                    Else
                        Vorheriges_Control()
                    End If
                ElseIf cmdHinzu.Focused Then
                    cmdRechtsNeu.Focus()
                    e.Handled = True
                ElseIf cmdLinksNeu.Focused Then
                    cmbOA.SetFocus()
                    e.Handled = True
                ElseIf cmdLöschen.Focused Then
                    cmdHinzu.Focus()
                    e.Handled = True
                ElseIf cmdRechtsNeu.Focused Then
                    cmdLinksNeu.Focus()
                    e.Handled = True

                End If
                If e.Handled Then Exit Sub

            End If

            ' Left cycles Löschen → Hinzu → RechtsNeu → LinksNeu → Löschen, and Right cycles the
            ' same ring the other way. Each move clears DetailView1.SelectedItem so that no detail
            ' view item remains selected while a button has focus.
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
                        ElseIf cmdLinksNeu.Focus() Then
                            cmdRechtsNeu.Focus()
                            DetailView1.SelectedItem = Nothing
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' With the detail view focused, F4 on a reference point field clicks that field's
            ' picker button, and on txtPNR_N it opens the graphical choice. Anywhere else it shows
            ' the selection help.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
                If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_N Then
                    If DetailView1.SelectedItem Is txtPNR_1 Then
                        cmdPNR_1.OnClicked(cmdPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                    ElseIf DetailView1.SelectedItem Is txtPNR_2 Then
                        cmdPNR_2.OnClicked(cmdPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                    ElseIf DetailView1.SelectedItem Is txtPNR_3 Then
                        cmdPNR_3.OnClicked(cmdPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs)
                    Else
                        Neupunkt_aus_Grafik_wählen()
                    End If
                Else
                    Auswahlhilfe_anzeigen()
                End If
            End If

            ' End jumps to the current page's final button unless an input field is selected, in
            ' which case the key stays with the field.
            If e.KeyCode = Keys.End Then
                If DetailView_Eingabefeld_selektiert(DetailView1) Then
                    Exit Sub
                End If
                Select Case DetailView1.CurrentPageIndex
                    Case 0  ' Altpunkte
                        cmdSeiteWechseln.SetFocus()
                    Case 1  ' Neupunkte
                        cmdHinzu.Focus()
                End Select
                e.Handled = True
            End If

            ' F1 opens the help file that belongs to the current page.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then ' Altpunkte
                    RTF_anzeigen("KreisGeradenschnitt_Altpunkte.rtf", Me, Nothing)
                ElseIf DetailView1.CurrentPageIndex = 1 Then ' Neupunkte
                    RTF_anzeigen("KreisGeradenschnitt_Neupunkte.rtf", Me, Nothing)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same early exits as KeyDown, plus one more: after the page switch button has been
    ''' clicked, exactly one key press is swallowed and the flag is reset.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If _Auswahlhilfe_angezeigt Then Exit Sub

        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        If _Wechsle_zu_Neupunkt_Button_geklickt Then
            _Wechsle_zu_Neupunkt_Button_geklickt = False
            Exit Sub
        End If

        ' _Verarbeite_Tastendruck is True only while Escape is processed. With edit mode off and
        ' the on-screen keyboard setting at 0, the first Escape moves focus to txtPNR_1 and a
        ' second Escape there cancels the dialog. Otherwise Escape cancels at once.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            _Verarbeite_Tastendruck = True
            If Not (_Bearbeiten_Modus) AndAlso INI_Werte.Bildschirmtastatur_anzeigen = 0 Then
                If DetailView1.Focused Then
                    If DetailView1.SelectedItem Is txtPNR_1 OrElse (INI_Werte.Bildschirmtastatur_anzeigen AndAlso DetailView1.SelectedItem Is Nothing) Then
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Else
                        txtPNR_1.SetFocus()
                    End If
                Else
                    txtPNR_1.SetFocus()
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            _Verarbeite_Tastendruck = False
        End If

        If e.KeyChar = Chr(Keys.Enter) Then
            If DetailView1.Focused Then
                ' The empty branch leaves Enter unhandled on a closed combobox, so the control can
                ' process it itself.
                If Detailview_Combobox_selektiert(DetailView1) AndAlso Not CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                ElseIf DetailView1.SelectedItem Is cmdSeiteWechseln Then
                    cmdSeiteWechseln.OnClicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                    _Wechsle_zu_Neupunkt_Button_geklickt = False
                Else
                    e.Handled = True
                    ' Enter on an attribute field goes straight to cmdHinzu. The same happens on
                    ' cmbNeupunktArt, but only when txtPNR_N holds something other than "" or "0".
                    ' For example, "0" in txtPNR_N makes Enter on cmbNeupunktArt fall through to
                    ' Nächstes_Control instead.
                    If (DetailView1.SelectedItem Is cmbNeupunktArt AndAlso txtPNR_N.Text <> "0" AndAlso txtPNR_N.Text <> "") OrElse
                    (DetailView1.SelectedItem Is txtABM OrElse DetailView1.SelectedItem Is txtDES OrElse
                    DetailView1.SelectedItem Is txtGST OrElse DetailView1.SelectedItem Is txtKST OrElse
                    DetailView1.SelectedItem Is txtSY OrElse DetailView1.SelectedItem Is cmbOA) Then
                        DetailView1.SelectedItem = Nothing
                        cmdHinzu.Focus()
                    ElseIf DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 Then
                        PNR_Vervollständigen(False, False, True, False)
                    ElseIf DetailView1.SelectedItem Is txtPNR_N Then
                        Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                    Else
                        Nächstes_Control()
                    End If

                End If
            End If
        End If


        ' "+" and "-" in txtPNR_N step from the PNR of the previous new point, at index
        ' _Position_aktuell - 1, or from 0 at position 0; "-" passes True. The whole text is then
        ' selected so the next digit replaces it. Any exception is swallowed and leaves the field
        ' as it was, while the key is still marked handled.
        If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
            If DetailView1.SelectedItem Is txtPNR_N Then
                Try
                    If _Position_aktuell = 0 Then
                        txtPNR_N.Text = PNR_Inkrement(0, e.KeyChar = "-", 0)
                    Else
                        txtPNR_N.Text = PNR_Inkrement(_Neupunkte.Item(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0)
                    End If
                    txtPNR_N.SelectionStart = 0
                    txtPNR_N.SelectionLength = 255
                Catch ex As Exception
                End Try
                e.Handled = True
            End If
        End If

        ' "n" or "N" in any point field runs completion with the second argument True, and the
        ' letter itself is suppressed.
        If LCase(e.KeyChar) = "n" Then
            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_N Then
                e.Handled = True
                PNR_Vervollständigen(False, True, True, False)
            End If
        End If

        ' "p" on txtRaute1 asks for a point number. A non-blank answer is trimmed, stored as
        ' Parallelpunkt1_PNR of the current new point and followed by a recalculation. Selection
        ' returns to txtRaute1 whether or not an answer was given.
        If LCase(e.KeyChar) = "p" Then
            If DetailView1.Focused AndAlso DetailView1.SelectedItem Is txtRaute1 Then

                Dim Parallelpunkt As String = Inputbox("Parallele durch einen Punkt (PNR):", True, "", "", False, Nothing, 0, True)
                If Parallelpunkt.Trim <> "" Then
                    _Neupunkte(Position_aktuell).Parallelpunkt1_PNR = Parallelpunkt.Trim
                    Berechnen()
                End If
                DetailView1.SelectedItem = txtRaute1
            End If
        End If


        ' "z" or "Z" on page 0 switches pages from any item.
        If DetailView1.Pages(0).IsCurrent AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("Z"c) Then
            cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
            e.Handled = True
            Exit Sub
        End If

        ' Any other key in a point field goes to the shared point-field handler, and the method
        ' exits so that the decimal and shortcut handling below never applies to point fields.
        If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_N Then
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
            Exit Sub
        End If


        ' Punkt wurde in Komma gewandelt
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")
            Exit Sub
        End If

        ' These letter shortcuts work only while one of the four buttons has focus. Each jumps to
        ' a field and preselects its text so that typing overwrites it; "c" acts only when
        ' cmbNeupunktArt is visible.
        If Not DetailView1.Focused AndAlso (cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused) Then
            Select Case Char.ToLower(e.KeyChar)
                Case Char.ToLower("C"c)
                    If cmbNeupunktArt.Visible Then DetailView1.SelectedItem = cmbNeupunktArt
                Case Char.ToLower("Y"c)
                    DetailView1.SelectedItem = txtSY
                    If txtSY.Text IsNot Nothing AndAlso txtSY.Text.Length > 0 Then
                        txtSY.SelectionStart = 0
                        txtSY.SelectionLength = txtSY.Text.Length
                    End If
                Case Char.ToLower("M"c)
                    DetailView1.SelectedItem = txtABM
                    If txtABM.Text IsNot Nothing AndAlso txtABM.Text.Length > 0 Then
                        txtABM.SelectionStart = 0
                        txtABM.SelectionLength = txtABM.Text.Length
                    End If
                Case Char.ToLower("T"c)
                    DetailView1.SelectedItem = txtGST
                    If txtGST.Text IsNot Nothing AndAlso txtGST.Text.Length > 0 Then
                        txtGST.SelectionStart = 0
                        txtGST.SelectionLength = txtGST.Text.Length
                    End If
                Case Char.ToLower("K"c)
                    DetailView1.SelectedItem = txtKST
                    If txtKST.Text IsNot Nothing AndAlso txtKST.Text.Length > 0 Then
                        txtKST.SelectionStart = 0
                        txtKST.SelectionLength = txtKST.Text.Length
                    End If
                Case Char.ToLower("D"c)
                    DetailView1.SelectedItem = txtDES
                    If txtDES.Text IsNot Nothing AndAlso txtDES.Text.Length > 0 Then
                        txtDES.SelectionStart = 0
                        txtDES.SelectionLength = txtDES.Text.Length
                    End If
                Case Char.ToLower("A"c)
                    DetailView1.SelectedItem = cmbOA
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Confirms the new point field. A blank or "0" number first stores the displayed point, then
    ''' searches around that point's Y and X for an existing number. Any other number is completed
    ''' normally.
    ''' </summary>
    Private Sub Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
        Aktualisiere_Detailview_Werte(True)

        If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(False, False)
            Dim Gefundene_PNR As String = PNR_im_Umkreis_suchen_mit_Auswahldialog(_Neupunkte.Item(Position_aktuell).Y, _Neupunkte.Item(Position_aktuell).X, 0)
            If Gefundene_PNR <> "" Then
                ' A leading "N" or "A" is stripped, and Tag records whether it was "A". For
                ' example, "A 1234" gives Tag True and Value "1234", which is then used to prefill
                ' the property fields.
                If Gefundene_PNR.StartsWith("N") OrElse Gefundene_PNR.StartsWith("A") Then
                    txtPNR_N.Tag = Gefundene_PNR.StartsWith("A")
                    Gefundene_PNR = Gefundene_PNR.Substring(1).Trim
                End If
                txtPNR_N.Value = Gefundene_PNR
                PNR_Eigenschaftsfelder_vorbelegen(txtPNR_N.Value, txtPNR_N.Tag, txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                cmdHinzu.Focus()
            Else
                ' An empty search result keeps the user in the field instead of moving on to
                ' cmdHinzu.
                txtPNR_N.SetFocus()
            End If
        Else
            PNR_Vervollständigen(False, False, True, False)
        End If

    End Sub

End Class
