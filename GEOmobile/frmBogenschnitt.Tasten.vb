' Routes keyboard input for the frmBogenschnitt form: the KeyDown handler handles function keys,
' Home/End, arrow and Tab navigation, and the KeyPress handler handles Escape, Enter, PNR editing
' keys and letter shortcuts. Both handlers do nothing while _Auswahlhilfe_angezeigt is set, and
' both consume DetailView1.Key_handled so a key is not handled twice. Behaviour depends on
' DetailView1.CurrentPageIndex and on whether focus is inside DetailView1 or on one of the four
' buttons cmdLinksNeu, cmdRechtsNeu, cmdHinzu and cmdLöschen, which form their own focus ring.
' Keys that finish a PNR field end in PNR_Vervollständigen or in
' Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche, which handles an empty txtPNR_N with a
' radius search.
Imports MideVo_Controls
Imports System.Globalization

Partial Public Class frmBogenschnitt
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Works as one long if/else chain, so the function keys F6, F8, F9 and F10 rule each other out
    ''' and the navigation handling after them runs only when none of them matched.
    ''' </summary>
    Private Sub frmBogenschnitt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the selection aid is shown, the form ignores every key and leaves it to that aid.
        If _Auswahlhilfe_angezeigt = False Then
            ' DetailView1 sets this flag when it has already acted on a key; the flag is reset
            ' here, so exactly one following KeyDown is skipped.
            If DetailView1.Key_handled Then
                DetailView1.Key_handled = False
                Exit Sub
            End If
            ' A real Tab skips this step. A key that Tastaturbelegung maps to TAB is swallowed and
            ' sent again as a real Tab, or as Shift+Tab when Shift is held. The new event then has
            ' KeyCode Tab and reaches the Tab navigation below.
            If e.KeyCode <> Keys.Tab Then
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then 'TAB-Taste
                    e.Handled = True
                    Funktionen.SendKeys(IIf(e.Shift, "+", "") & "{TAB}")
                    Exit Sub
                End If
            End If
            ' On page 1, Home and End run the cmdLinksNeu or cmdRechtsNeu click handler, but only
            ' when no input field is selected. Otherwise the handler exits without setting
            ' Handled, so the field keeps Home/End for moving the caret.
            If DetailView1.CurrentPageIndex = 1 Then
                If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End Then
                    If DetailView_Eingabefeld_selektiert(DetailView1) = False Then
                        e.Handled = True
                        If e.KeyCode = Keys.Home Then
                            cmdLinksNeu_Click(cmdLinksNeu, New EventArgs)
                        Else
                            cmdRechtsNeu_Click(cmdRechtsNeu, New EventArgs)
                        End If
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' F6 opens the telemetry tachymeter menu, and F8 and F9 switch the DetailView1 tab,
            ' differing only in the Boolean passed.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then 'F6-Taste
                e.Handled = True
                Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Else
                If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then 'F8-Taste
                    e.Handled = True
                    Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
                Else
                    If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then 'F9-Taste
                        e.Handled = True
                        Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
                    Else
                        ' F10 acts as the default button of the current page, and only when that
                        ' button is enabled: cmdSeiteWechseln on page 0, cmdHinzu on page 1.
                        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then 'F10-Taste
                            e.Handled = True
                            Select Case DetailView1.CurrentPageIndex
                                Case 0
                                    If cmdSeiteWechseln.Enabled Then
                                        cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                                    End If
                                Case 1
                                    If cmdHinzu.Enabled Then
                                        cmdHinzu_Click(cmdHinzu, New System.EventArgs)
                                    End If
                            End Select
                        Else
                            ' KeyData includes modifiers, so this block runs only for plain Tab.
                            ' The last argument is True only for txtPNR_N while the combobox point
                            ' code is Neubestimmung. After this, the same Tab also reaches the
                            ' Down/Tab block below.
                            If e.KeyData = Keys.Tab Then
                                If DetailView1.Focused Then
                                    If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_N Then
                                        If DetailView1.SelectedItem Is txtPNR_N AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                                            PNR_Vervollständigen(True, False, True, True)
                                        Else
                                            PNR_Vervollständigen(True, False, True, False)
                                        End If
                                    End If
                                End If
                            End If
                            ' Down and plain Tab move forward. Inside DetailView1, PNR fields are
                            ' completed before leaving them, and txtPNR_N goes through the
                            ' radius-search helper. Outside it, focus cycles cmdLinksNeu →
                            ' cmdRechtsNeu → cmdHinzu → cmdLöschen and then back into DetailView1.
                            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then
                                If DetailView1.Focused Then
                                    ' With a combobox open, Down must reach the drop-down list to
                                    ' move the highlighted entry, so the form does not take the
                                    ' key.
                                    If (e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(DetailView1)) Then
                                        If DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                                            Exit Sub
                                        End If
                                    End If
                                    e.Handled = True
                                    If (DetailView1.SelectedItem Is txtPNR_1) OrElse (DetailView1.SelectedItem Is txtPNR_2) Then
                                        PNR_Vervollständigen(False, False, True, False)
                                    Else
                                        If (DetailView1.SelectedItem Is txtPNR_N) Then
                                            Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                                        Else
                                            Nächstes_Control()
                                        End If
                                    End If
                                Else
                                    If (cmdHinzu.Focused = True) Then
                                        cmdLöschen.Focus()
                                        e.Handled = True
                                    Else
                                        If (cmdLinksNeu.Focused = True) Then
                                            cmdRechtsNeu.Focus()
                                            e.Handled = True
                                        Else
                                            If (cmdLöschen.Focused = True) Then
                                                ' The way back into DetailView1 from cmdLöschen
                                                ' picks the first usable field. That is
                                                ' cmbNeupunktArt when it is visible, else txtRadius1
                                                ' when it is enabled, else txtPNR_N.
                                                If cmbNeupunktArt.Visible Then
                                                    cmbNeupunktArt.SetFocus()
                                                ElseIf txtRadius1.Enabled Then
                                                    txtRadius1.SetFocus()
                                                Else
                                                    txtPNR_N.SetFocus()
                                                End If
                                                e.Handled = True
                                            Else
                                                If (cmdRechtsNeu.Focused = True) Then
                                                    cmdHinzu.Focus()
                                                    e.Handled = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' The Up block and the later checks must not see a key this block
                                ' already consumed.
                                If e.Handled = True Then Exit Sub
                            End If
                            ' Up and Shift+Tab run the forward ring in reverse (cmdLöschen →
                            ' cmdHinzu → cmdRechtsNeu → cmdLinksNeu → cmbOA). Inside DetailView1,
                            ' a PNR field is completed with all flags False before focus moves
                            ' back.
                            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
                                If DetailView1.Focused Then
                                    ' An open combobox keeps Up for its own list, just as it keeps
                                    ' Down above.
                                    If (e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(DetailView1)) Then
                                        If DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then
                                            Exit Sub
                                        End If
                                    End If
                                    e.Handled = True
                                    If (DetailView1.SelectedItem Is txtPNR_1) OrElse (DetailView1.SelectedItem Is txtPNR_2) OrElse (DetailView1.SelectedItem Is txtPNR_N) Then
                                        PNR_Vervollständigen(False, False, False, False)
                                        Vorheriges_Control()
                                    Else
                                        Vorheriges_Control()
                                    End If
                                Else
                                    If (cmdHinzu.Focused = True) Then
                                        cmdRechtsNeu.Focus()
                                        e.Handled = True
                                    Else
                                        If (cmdLinksNeu.Focused = True) Then
                                            cmbOA.SetFocus()
                                            e.Handled = True
                                        Else
                                            If (cmdLöschen.Focused = True) Then
                                                cmdHinzu.Focus()
                                                e.Handled = True
                                            Else
                                                If (cmdRechtsNeu.Focused = True) Then
                                                    cmdLinksNeu.Focus()
                                                    e.Handled = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                If e.Handled = True Then Exit Sub
                            End If
                            ' Left and Right act only when one of the four buttons has focus and
                            ' move along the ring cmdLinksNeu, cmdRechtsNeu, cmdHinzu, cmdLöschen
                            ' with wrap-around. For example, Left on cmdLinksNeu goes to
                            ' cmdLöschen. SelectedItem is cleared each time so DetailView1 shows
                            ' no selected field while a button has focus.
                            If e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Left Then
                                If cmdHinzu.Focused = True OrElse cmdLinksNeu.Focused = True OrElse cmdRechtsNeu.Focused = True OrElse cmdLöschen.Focused = True Then
                                    e.Handled = True
                                    If (e.KeyCode = Keys.Left) Then
                                        If (cmdLinksNeu.Focused = True) Then
                                            cmdLöschen.Focus()
                                            DetailView1.SelectedItem = Nothing
                                            Exit Sub
                                        Else
                                            If (cmdRechtsNeu.Focused = True) Then
                                                cmdLinksNeu.Focus()
                                                DetailView1.SelectedItem = Nothing
                                                Exit Sub
                                            Else
                                                If (cmdHinzu.Focused = True) Then
                                                    cmdRechtsNeu.Focus()
                                                    DetailView1.SelectedItem = Nothing
                                                    Exit Sub
                                                Else
                                                    If (cmdLöschen.Focused = True) Then
                                                        cmdHinzu.Focus()
                                                        DetailView1.SelectedItem = Nothing
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Else
                                        If (cmdLöschen.Focused = True) Then
                                            cmdLinksNeu.Focus()
                                            DetailView1.SelectedItem = Nothing
                                            Exit Sub
                                        Else
                                            If (cmdHinzu.Focused = True) Then
                                                cmdLöschen.Focus()
                                                DetailView1.SelectedItem = Nothing
                                                Exit Sub
                                            Else
                                                If (cmdRechtsNeu.Focused = True) Then
                                                    cmdHinzu.Focus()
                                                    DetailView1.SelectedItem = Nothing
                                                    Exit Sub
                                                Else
                                                    If (cmdLinksNeu.Focus()) Then
                                                        cmdRechtsNeu.Focus()
                                                        DetailView1.SelectedItem = Nothing
                                                        Exit Sub
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' F4 inside DetailView1 opens a picker that fits the selected field.
                            ' The fixed-point fields trigger their cmdPNR_1/cmdPNR_2 item,
                            ' txtPNR_N picks from the graphic, and any other field shows the
                            ' selection aid.
                            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
                                If (DetailView1.SelectedItem Is txtPNR_1) OrElse (DetailView1.SelectedItem Is txtPNR_2) OrElse (DetailView1.SelectedItem Is txtPNR_N) Then
                                    If (DetailView1.SelectedItem Is txtPNR_1) Then
                                        cmdPNR_1.OnClicked(cmdPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                                    Else
                                        If (DetailView1.SelectedItem Is txtPNR_2) Then
                                            cmdPNR_2.OnClicked(cmdPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                                        Else
                                            Neupunkt_aus_Grafik_wählen()
                                        End If
                                    End If
                                Else
                                    Auswahlhilfe_anzeigen()
                                End If
                            End If
                            ' On page 1, End never reaches this point, because the Home/End block
                            ' above always exits there. When no input field is selected, End jumps
                            ' to the page's main button. Inside an input field, the key is left to
                            ' the field.
                            If e.KeyCode = Keys.End Then
                                If DetailView_Eingabefeld_selektiert(DetailView1) = False Then
                                    Select Case DetailView1.CurrentPageIndex
                                        Case 0
                                            cmdSeiteWechseln.SetFocus()
                                        Case 1
                                            cmdHinzu.Focus()
                                    End Select
                                    e.Handled = True
                                Else
                                    Exit Sub
                                End If
                            End If
                            ' F1 shows the help text for the current page: one RTF for page 0 and
                            ' another for page 1.
                            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                                e.Handled = True
                                If DetailView1.CurrentPageIndex = 0 Then
                                    RTF_anzeigen("Bogenschnitt_Altpunkte.rtf", Me, Nothing)
                                Else
                                    If DetailView1.CurrentPageIndex = 1 Then
                                        RTF_anzeigen("Bogenschnitt_Neupunkte.rtf", Me, Nothing)
                                    End If
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Character-level handling. Escape and Enter are handled first, then the PNR editing keys, the
    ''' page switch with Z, and the letter shortcuts that are active only while a button has focus.
    ''' </summary>
    Private Sub frmBogenschnitt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The same gating as in KeyDown: nothing happens while the selection aid is open, and a
        ' key DetailView1 already handled is skipped once.
        If _Auswahlhilfe_angezeigt = False Then
            If DetailView1.Key_handled Then
                DetailView1.Key_handled = False
                Exit Sub
            End If
            ' This one-shot flag swallows a single key press and then resets itself.
            If _Wechsle_zu_Neupunkt_Button_geklickt = True Then
                _Wechsle_zu_Neupunkt_Button_geklickt = False
                Exit Sub
            End If
            ' _Verarbeite_Tastendruck is True only while the Escape branch runs. With no edit mode
            ' and the on-screen keyboard setting at 0, Escape first jumps back to txtPNR_1 and
            ' closes the form only from txtPNR_1. For example, Escape in txtABM goes to txtPNR_1,
            ' and a second Escape cancels. In edit mode, or with the on-screen keyboard on, the
            ' first Escape cancels at once.
            If e.KeyChar = Chr(27) Then
                e.Handled = True
                _Verarbeite_Tastendruck = True
                If _Bearbeiten_Modus = False AndAlso CInt(INI_Werte.Bildschirmtastatur_anzeigen) = 0 Then
                    If DetailView1.Focused Then
                        If DetailView1.SelectedItem Is txtPNR_1 OrElse (CInt(INI_Werte.Bildschirmtastatur_anzeigen) <> 0 AndAlso DetailView1.SelectedItem Is Nothing) Then
                            'Festpunkt 1 oder Focus auf Hauptform
                            DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Else
                            'Anderes Control
                            txtPNR_1.SetFocus()
                        End If
                    Else
                        txtPNR_1.SetFocus()
                    End If
                Else
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If
                _Verarbeite_Tastendruck = False
            End If
            ' Enter on a closed combobox is left to the combobox. Enter on an open one, or on any
            ' other item except cmdSeiteWechseln, is consumed and moves on.
            If e.KeyChar = Chr(13) Then
                If DetailView1.Focused Then
                    If Detailview_Combobox_selektiert(DetailView1) = True Then
                        If DirectCast(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then Exit Sub
                    End If
                    If (DetailView1.SelectedItem Is cmdSeiteWechseln) = False Then
                        e.Handled = True
                        ' Enter in a property field, or in cmbNeupunktArt once txtPNR_N holds a
                        ' number other than "0", clears the selection and focuses cmdHinzu. This
                        ' lets the entry be added next.
                        If (DetailView1.SelectedItem Is cmbNeupunktArt AndAlso txtPNR_N.Text <> "0" AndAlso txtPNR_N.Text <> "") OrElse (DetailView1.SelectedItem Is txtABM) OrElse (DetailView1.SelectedItem Is txtDES) OrElse (DetailView1.SelectedItem Is txtGST) OrElse (DetailView1.SelectedItem Is txtKST) OrElse (DetailView1.SelectedItem Is txtSY) OrElse (DetailView1.SelectedItem Is cmbOA) Then
                            DetailView1.SelectedItem = Nothing
                            cmdHinzu.Focus()
                        Else
                            ' Enter in a PNR field completes the number the same way Down and Tab
                            ' do. Other fields just advance to the next control.
                            If (DetailView1.SelectedItem Is txtPNR_1) OrElse (DetailView1.SelectedItem Is txtPNR_2) Then
                                PNR_Vervollständigen(False, False, True, False)
                            Else
                                If (DetailView1.SelectedItem Is txtPNR_N) Then
                                    Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                                Else
                                    Nächstes_Control()
                                End If
                            End If
                        End If
                    Else
                        ' Enter on cmdSeiteWechseln clicks it. The flag is cleared after the
                        ' click, so whatever the click does to it, the next key press is not
                        ' skipped by the check at the top.
                        cmdSeiteWechseln.OnClicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                        _Wechsle_zu_Neupunkt_Button_geklickt = False
                    End If
                End If
            End If
            ' In txtPNR_N, + and - replace the text with the PNR_Inkrement result, using the
            ' second argument to choose the direction. The base is the PNR of the entry before
            ' _Position_aktuell, or 0 at position 0. The whole text is selected so typing
            ' overwrites it. An exception leaves the text as it was, and the key is still
            ' consumed.
            If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
                If DetailView1.SelectedItem Is txtPNR_N Then
                    Try
                        If _Position_aktuell = 0 Then
                            txtPNR_N.Text = PNR_Inkrement(0, e.KeyChar = "-", 0D)
                        Else
                            txtPNR_N.Text = PNR_Inkrement(_Neupunkte(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0D)
                        End If
                        txtPNR_N.SelectionStart = 0
                        txtPNR_N.SelectionLength = 255
                    Catch ex As Exception
                    End Try
                    e.Handled = True
                End If
            End If
            ' N in a PNR field calls PNR_Vervollständigen with the second flag True. The key is
            ' marked handled but not returned, so it still reaches
            ' PNR_Eingabefeld_verarbeite_Tastendruck below.
            If Char.ToLower(e.KeyChar) = "n" Then
                If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse DetailView1.SelectedItem Is txtPNR_N Then
                    e.Handled = True
                    PNR_Vervollständigen(False, True, True, False)
                End If
            End If
            ' Z on page 0 switches the page from any field. This check comes before the PNR
            ' routing, so typing z in a PNR field on page 0 switches the page and the character is
            ' never inserted.
            If (DetailView1.Pages(0).IsCurrent) AndAlso (Char.ToLower(e.KeyChar) = Char.ToLower("Z")) Then
                cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                e.Handled = True
                Exit Sub
            End If
            ' Every other character in a PNR field goes to PNR_Eingabefeld_verarbeite_Tastendruck.
            ' The handler then exits, so the decimal-point conversion and letter shortcuts below
            ' never apply to PNR fields.
            If (DetailView1.SelectedItem Is txtPNR_1) OrElse (DetailView1.SelectedItem Is txtPNR_2) OrElse (DetailView1.SelectedItem Is txtPNR_N) Then
                PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
                Exit Sub
            End If
            ' When the current culture uses a comma as decimal separator, a typed period is
            ' swallowed and sent again as a comma. The new comma key press matches none of the
            ' branches here and passes through unchanged.
            If e.KeyChar = "." Then
                If NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    e.Handled = True
                    Funktionen.SendKeys(",")
                End If
            End If

            '######### Für Neupunkte
            If DetailView1.Focused = False Then
                ' The letter shortcuts work only while one of the four buttons has focus, and they
                ' compare in lower case, so either case works. They select a property field in
                ' DetailView1, and for text fields they also select the whole content so the next
                ' input replaces it. C does nothing while cmbNeupunktArt is hidden.
                If cmdHinzu.Focused = True OrElse cmdLinksNeu.Focused = True OrElse cmdRechtsNeu.Focused = True OrElse cmdLöschen.Focused = True Then
                    Select Case Char.ToLower(e.KeyChar)
                        Case Char.ToLower("C")
                            If cmbNeupunktArt.Visible Then
                                DetailView1.SelectedItem = cmbNeupunktArt
                            End If
                        Case Char.ToLower("Y")
                            DetailView1.SelectedItem = txtSY
                            If txtSY.Text IsNot Nothing Then
                                If txtSY.Text.Length > 0 Then
                                    txtSY.SelectionStart = 0
                                    txtSY.SelectionLength = txtSY.Text.Length
                                End If
                            End If
                        Case Char.ToLower("M")
                            DetailView1.SelectedItem = txtABM
                            If txtABM.Text IsNot Nothing Then
                                If txtABM.Text.Length > 0 Then
                                    txtABM.SelectionStart = 0
                                    txtABM.SelectionLength = txtABM.Text.Length
                                End If
                            End If
                        Case Char.ToLower("T")
                            DetailView1.SelectedItem = txtGST
                            If txtGST.Text IsNot Nothing Then
                                If txtGST.Text.Length > 0 Then
                                    txtGST.SelectionStart = 0
                                    txtGST.SelectionLength = txtGST.Text.Length
                                End If
                            End If
                        Case Char.ToLower("K")
                            DetailView1.SelectedItem = txtKST
                            If txtKST.Text IsNot Nothing Then
                                If txtKST.Text.Length > 0 Then
                                    txtKST.SelectionStart = 0
                                    txtKST.SelectionLength = txtKST.Text.Length
                                End If
                            End If
                        Case Char.ToLower("D")
                            DetailView1.SelectedItem = txtDES
                            If txtDES.Text IsNot Nothing Then
                                If txtDES.Text.Length > 0 Then
                                    txtDES.SelectionStart = 0
                                    txtDES.SelectionLength = txtDES.Text.Length
                                End If
                            End If
                        Case Char.ToLower("A")
                            DetailView1.SelectedItem = cmbOA
                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finishes input in txtPNR_N. A filled field goes through the normal PNR completion. An empty
    ''' field or "0" triggers a radius search around the current entry's coordinates, and the number
    ''' found, if any, is taken along with its prefilled properties.
    ''' </summary>
    Private Sub Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
        ' The DetailView1 values are copied first, so the list entry updated next and its Y/X
        ' coordinates match what is on screen.
        Aktualisiere_Detailview_Werte(True)
        If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
            'Focus auf PNR-Feld, Eigenschaften ermitteln und übernehmen
            Angezeigten_Neupunkt_in_Liste_aktualisieren(False, False)
            ' An empty result means the search found or chose nothing, and focus then returns to
            ' txtPNR_N for manual input.
            Dim PNR_neu As String = PNR_im_Umkreis_suchen_mit_Auswahldialog(_Neupunkte(Position_aktuell).Y, _Neupunkte(Position_aktuell).X, 0)
            If PNR_neu <> "" Then
                If PNR_neu.StartsWith("N") OrElse PNR_neu.StartsWith("A") Then 'Präfix N/A entfernen (bei automatischer Nachvollsständigung mit Punktcode wird der Bediener per Fenster gefragt.
                    ' Tag records whether the prefix was A. Without a prefix Tag is left unchanged
                    ' and keeps its earlier value. If Tag was never set, Nothing converts to False
                    ' when read below.
                    txtPNR_N.Tag = PNR_neu.StartsWith("A")
                    PNR_neu = PNR_neu.Substring(1).Trim
                End If
                txtPNR_N.Value = PNR_neu
                ' The number is read back from the field after assignment, so the prefill uses
                ' exactly what txtPNR_N holds, and not the raw search result.
                Dim Nummer As String = txtPNR_N.Value
                Dim PNR_ist_Aufgabe As Boolean = txtPNR_N.Tag
                ' The SY, ABM, OA, GST, KST and DES fields are filled for this number before focus
                ' goes to cmdHinzu. This lets Enter add the point straight away.
                PNR_Eigenschaftsfelder_vorbelegen(Nummer, PNR_ist_Aufgabe, txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                cmdHinzu.Focus()
            Else
                txtPNR_N.SetFocus()
            End If
        Else
            ' A number is already present, so the same completion as for the fixed-point fields
            ' applies, without any radius search.
            PNR_Vervollständigen(False, False, True, False)
        End If

    End Sub

End Class
