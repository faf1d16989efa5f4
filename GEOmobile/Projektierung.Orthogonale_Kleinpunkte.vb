' Keyboard handling for a dialog built on a three-page DetailView, where page 0 is the line page,
' page 1 lists the new points, and page 2 is the staking page, together with a panel of buttons.
' KeyDown deals with key codes: focus movement between fields and buttons, function keys for
' menus, tab switching, help and lookup, and the forward action of each page. KeyPress deals with
' characters: Escape, Enter, plus and minus stepping, letter shortcuts and point number input.
' Both handlers return early while the selection aid is shown. Both also share
' DetailView1.Key_handled, which the first of them to see a key clears while ignoring that key.
' Two property setters keep the position button caption and the save indicator images in step with
' their backing fields.
Imports System.ComponentModel
Imports System.Globalization

Partial Public Class frmOrthogonale_Kleinpunkte
    Inherits MideVo_Controls.Form

#Region " Deklarationen "
#Region " Designer "
#End Region

    ''' <summary>
    ''' Zero-based index into _Neupunkte. The setter also refreshes the caption of the position
    ''' button, so assign through the property rather than the field whenever the caption must
    ''' follow.
    ''' </summary>
    Private Property Position_aktuell As Integer
        Get
            Return _Position_aktuell
        End Get
        Set(value As Integer)
            _Position_aktuell = value
            ' The caption gets a one-based position and the list size, so value 2 with five new
            ' points calls Neupunktposition_Buttontext(3, 5).
            cmdNeupunktposition.Text = Funktionen.Neupunktposition_Buttontext(value + 1, _Neupunkte.Count)
        End Set
    End Property

    ''' <summary>
    ''' Switches the save indicator images on all three title bar variants: the disk image is always
    ''' set, and the second image shows yes or no depending on the value.
    ''' </summary>
    Private Property Speichern_aktiv As Boolean
        Get
            Return _Speichern_aktiv
        End Get
        Set(value As Boolean)
            _Speichern_aktiv = value

            ItemPicture_Speichern1.Image = Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern11.Image = Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern21.Image = Image_Speichern_Titelleiste_Disk

            If _Speichern_aktiv = True Then
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern22.Image = Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern22.Image = Image_Speichern_Titelleiste_Nein
            End If

            ' The first assignment only marks the status as initialised, so setting up the initial
            ' state is silent, and later changes beep only while the form is visible.
            If Visible = True AndAlso _Speichern_Status_initialisiert = True Then
                Call Beep()
            End If
            _Speichern_Status_initialisiert = True

            ' Repaints the DetailView so the swapped indicator images appear at once.
            DetailView1.Refresh()

        End Set
    End Property

    ''' <summary>
    ''' Tests run in a fixed order and most branches end with Exit Sub, so a key that an earlier
    ''' branch handles never reaches the later ones; placing a new key test above or below an
    ''' existing one changes which one wins.
    ''' </summary>
    Public Sub frmOrthogonale_Kleinpunkte_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the selection aid is open, keys belong to it and the form ignores them.
        If Me._Auswahlhilfe_angezeigt = True Then Exit Sub

        ' The DetailView sets this flag when it has already consumed the key; clearing it here
        ' means it suppresses exactly one event.
        If DetailView1.Key_handled = True Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Parsed as (e.KeyCode = Keys.Tab) = False, so only keys that are not the real Tab but
        ' that Bereinige_Keycode maps to Taste_TAB get here.
        If e.KeyCode = Keys.Tab = False Then
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                ' Suppresses the mapped key and sends a real Tab, with a plus prefix for Shift, so
                ' the Tab branches further down process it as an ordinary key press.
                Funktionen.SendKeys((If(e.Shift = True, "+", "")) & "{TAB}")
                Exit Sub
            End If
        End If

        ' On the new point page, Home and End step through the new point positions, unless an
        ' input field is selected, where they must keep moving the text cursor; both paths exit
        ' before the End handler further down.
        If Me.DetailView1.CurrentPageIndex = 1 Then
            If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.[End] Then
                ' Vor: Pfeil nach links taste
                ' Zurück: Pfeil nach rechts taste
                If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) = True Then Exit Sub
                e.Handled = True
                If e.KeyCode = Keys.Home Then
                    cmdLinksNeu_Click(cmdLinksNeu, New EventArgs())
                Else
                    cmdRechtsNeu_Click(cmdRechtsNeu, New EventArgs())
                End If
                Exit Sub
            End If
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then  ' Telemetriemenü ein-/ausschalten
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Exit Sub
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then '  Vorheriges Reiterblatt aktivieren
            e.Handled = True

            Funktionen.Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, False)

            Exit Sub
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then '  Nächstes Reiterblatt aktivieren
            e.Handled = True

            Funktionen.Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, True)

            Exit Sub
        End If

        ' F10 acts as the forward button of the current page and does nothing when that page's
        ' button is disabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then '  Vorwärts-Knopf auf jeder Seite drücken
            e.Handled = True
            Select Case Me.DetailView1.CurrentPageIndex
                Case 0
                    If Me.cmdNeupunktseite.Enabled = True Then cmdNeupunktseite_Clicked(cmdNeupunktseite, New Renvaren.Controls.DetailView.ItemEventArgs)
                Case 1
                    If Me.cmdHinzu.Enabled = True Then cmdHinzu_Click(cmdHinzu, New EventArgs())
                Case 2
                    If Me.cmdAbsteckung_Übernehmen.Enabled = True Then cmdAbsteckung_Übernehmen_Click(cmdAbsteckung_Übernehmen, New EventArgs())
            End Select
            Exit Sub
        End If

        ' KeyData equals Keys.Tab only without modifiers, so Shift+Tab skips this block. From the
        ' two measure fields the offset fields are enabled first, because a disabled item cannot
        ' take the selection.
        If e.KeyData = Keys.Tab AndAlso DetailView1.Focused = True Then
            If DetailView1.SelectedItem Is txtMass_A Then
                ' Von A
                txtMass_A_seitl.Enabled = True
                DetailView1.SelectedItem = txtMass_A_seitl
                txtMass_A_seitl.SetFocus()
                e.Handled = True
                Exit Sub
            ElseIf DetailView1.SelectedItem Is txtMass_E Then
                ' Nach E
                txtMass_E_seitl.Enabled = True
                DetailView1.SelectedItem = txtMass_E_seitl
                txtMass_E_seitl.SetFocus()
                e.Handled = True
                Exit Sub
            ElseIf DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E OrElse DetailView1.SelectedItem Is txtPNR_N Then
                ' Auf einem Punktnummernfeld
                ' Versuche den Punkt zu vervollständigen.
                If DetailView1.SelectedItem Is txtPNR_N AndAlso Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Absteckung Then
                    ' The fourth argument is True only for the new point field while the point
                    ' code combobox is on staking. This block does not exit, so the same Tab also
                    ' reaches the Down/Tab block below, which runs its own completion call for
                    ' these fields.
                    PNR_Vervollständigen(True, False, True, True)
                Else
                    PNR_Vervollständigen(True, False, True, False)
                End If
            End If
        End If

        ' Down and unshifted Tab share one path: inside the DetailView they move to the next
        ' input, and on the button panel they move focus downwards.
        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then
            If DetailView1.Focused Then
                If e.KeyCode = Keys.Down Then
                    ' Down on an open combobox is left to the list so the user can scroll through
                    ' its entries.
                    If Funktionen.Detailview_Combobox_selektiert(DetailView1) = True Then
                        If CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then Exit Sub
                    End If
                End If
                e.Handled = True
                ' In der DetailView
                ' Springt nach unten zum nächsten eingabefaehigen Control
                If DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E Then
                    ' Point number fields are completed before leaving, and the new point field
                    ' also runs its check and radius search instead of a plain move.
                    PNR_Vervollständigen(False, False, True, False)
                ElseIf DetailView1.SelectedItem Is txtPNR_N Then
                    Call Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                Else
                    Call Nächstes_Control()
                End If
                Exit Sub
            Else
                ' Auf dem Bedienfeld mit den Hinzu, Neu links, Neu rechts, Löschen-Schaltflächen
                If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                    ' Downward cycle on the panel: Hinzu to Löschen, Links to Rechts, Rechts to
                    ' Hinzu, and Löschen back into the DetailView at the first visible or enabled
                    ' field among point type, line and new point number.
                    If cmdHinzu.Focused Then
                        ' Hinzu nach unten links
                        Me.cmdLöschen.Focus()
                        e.Handled = True
                    ElseIf cmdLinksNeu.Focused Then
                        ' Vor nach unten rechts
                        Me.cmdRechtsNeu.Focus()
                        e.Handled = True
                    ElseIf cmdLöschen.Focused Then
                        ' Löschen nach unten
                        If cmbNeupunktArt.Visible = True Then
                            cmbNeupunktArt.SetFocus()
                        ElseIf txtLinie.Enabled = True Then
                            txtLinie.SetFocus()
                        Else
                            txtPNR_N.SetFocus()
                        End If
                        e.Handled = True
                    ElseIf cmdRechtsNeu.Focused Then
                        ' Zurück nach unten links
                        Me.cmdHinzu.Focus()
                        e.Handled = True
                    End If
                    If e.Handled = True Then Exit Sub
                Else
                    ' auf dem Bedienfeld mit dem Übernehmen, Verwerfen - Schaltflächen
                    If cmdAbsteckung_Übernehmen.Focused Then
                        ' On the staking panel Down cycles Übernehmen, Abbrechen, then the staking
                        ' point field; this part neither marks the key handled nor exits.
                        Me.cmdAbsteckung_Abbrechen.Focus()
                    ElseIf cmdAbsteckung_Abbrechen.Focused Then
                        Me.txtPNR_Absteckung.SetFocus()
                    End If
                End If
            End If
        End If

        ' Mirror of the Down block for Up and Shift+Tab.
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
            If DetailView1.Focused Then
                ' Eine Seite auf der DetailView
                ' Springt nach oben zum nächsten eingabefaehigen Control
                If e.KeyCode = Keys.Up Then
                    If Funktionen.Detailview_Combobox_selektiert(DetailView1) = True Then
                        Dim x As ItemCombobox_MideVo
                        x = DetailView1.SelectedItem
                        If x.DroppedDown = True Then Exit Sub
                    End If
                End If
                e.Handled = True

                ' Point type, or the line field when point type is hidden, is the top field of the
                ' page, so Up leaves the DetailView to Löschen, matching the Down move out of
                ' Löschen.
                If DetailView1.SelectedItem Is cmbNeupunktArt OrElse (DetailView1.SelectedItem Is txtLinie AndAlso cmbNeupunktArt.Visible = False) Then
                    Me.cmdLöschen.Focus()
                    Exit Sub
                End If

                ' All flags False: the point number is completed without the options used on
                ' forward moves before focus moves up.
                If DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E OrElse DetailView1.SelectedItem Is txtPNR_N Then
                    PNR_Vervollständigen(False, False, False, False)
                End If

                Vorheriges_Control()
                Exit Sub
            Else
                ' Auf dem Bedienfeld mit den Hinzu, Neu links, Neu rechts, Löschen-Schaltflächen
                If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                    ' Upward cycle: Hinzu to Rechts, Rechts to Links, Löschen to Hinzu, and Links
                    ' back into the DetailView at the surface type combobox, or at the new point
                    ' number when staking is selected, because the surface type field is not used
                    ' for staking.
                    If cmdHinzu.Focused Then
                        ' Hinzu nach oben rechts
                        Me.cmdRechtsNeu.Focus()
                        e.Handled = True
                    ElseIf cmdLinksNeu.Focused Then
                        ' Vor nach oben links
                        If Punktcode_in_Combobox <> Berechnungsschritt.mögliche_Punktcodes.Absteckung Then
                            cmbOA.SetFocus()
                        Else
                            txtPNR_N.SetFocus()
                        End If
                        e.Handled = True
                    ElseIf cmdLöschen.Focused Then
                        ' Löschen nach oben
                        Me.cmdHinzu.Focus()
                        e.Handled = True
                    ElseIf cmdRechtsNeu.Focused Then
                        ' Zurück nach oben rechts
                        Me.cmdLinksNeu.Focus()
                        e.Handled = True
                    End If
                    If e.Handled = True Then Exit Sub
                Else
                    ' auf dem Bedienfeld mit dem Übernehmen, Verwerfen - Schaltflächen
                    If cmdAbsteckung_Übernehmen.Focused Then
                        Me.txtPNR_Absteckung.SetFocus()
                    ElseIf cmdAbsteckung_Abbrechen.Focused Then
                        Me.cmdAbsteckung_Übernehmen.Focus()
                    End If
                End If
            End If
        End If

        If e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Left Then
            If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                ' Im linken Bedienfeld
                e.Handled = True
                ' Left cycles Links, Löschen, Hinzu, Rechts and back to Links, and Right runs the
                ' other way round. Each move clears the DetailView selection so no field stays
                ' highlighted while a button has focus.
                If e.KeyCode = Keys.Left Then
                    If cmdLinksNeu.Focused Then
                        ' Vor nach Löschen
                        Me.cmdLöschen.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdRechtsNeu.Focused Then
                        ' Zurück nach Vor
                        Me.cmdLinksNeu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdHinzu.Focused Then
                        ' Hinzu nach Zurück
                        Me.cmdRechtsNeu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdLöschen.Focused Then
                        ' Löschen nach Hinzu
                        Me.cmdHinzu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                Else
                    If cmdLöschen.Focused Then
                        ' Löschen nach Vor
                        Me.cmdLinksNeu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdHinzu.Focused Then
                        ' Hinzu nach Löschen
                        Me.cmdLöschen.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdRechtsNeu.Focused Then
                        ' Zurück nach Hinzu
                        Me.cmdHinzu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    ElseIf cmdLinksNeu.Focus Then
                        ' Vor nach Zurück
                        Me.cmdRechtsNeu.Focus()
                        Me.DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                End If
            ElseIf cmdAbsteckung_Übernehmen.Focused OrElse cmdAbsteckung_Abbrechen.Focused Then
                ' Im rechtem Bedienfeld
                If cmdAbsteckung_Übernehmen.Focused Then
                    ' Übernehmen zu Verwerfen
                    Me.cmdAbsteckung_Abbrechen.Focus()
                Else
                    ' Verwerfen zu Übernehmen
                    Me.cmdAbsteckung_Übernehmen.Focus()
                End If
            End If
        End If

        ' F4 on a point number field opens the lookup that belongs to that field; on any other
        ' field it opens the general selection aid instead.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
            If DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E _
              OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then  ' Gilt nur für Punktnummernfelder

                If DetailView1.SelectedItem Is txtPNR_A Then
                    cmdPNR_A_Clicked(cmdPNR_A, Nothing)
                ElseIf DetailView1.SelectedItem Is txtPNR_E Then
                    cmdPNR_E_Clicked(cmdPNR_E, Nothing)
                ElseIf DetailView1.SelectedItem Is txtPNR_N Then
                    cmdPNR_N_Clicked(cmdPNR_N, Nothing)
                Else
                    ' The staking point field reuses the new point lookup handler, passing the
                    ' staking button as sender so the handler can tell which field asked.
                    cmdPNR_N_Clicked(cmdPNR_Absteckung, Nothing)
                End If
            Else
                Call Auswahlhilfe_anzeigen()
            End If
        End If

        ' End focuses the forward button of the current page, but only when no input field is
        ' selected, so End inside a text field still moves the cursor.
        If e.KeyCode = Keys.[End] Then  ' Focusieren des Weiter-Buttons
            If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) = True Then Exit Sub
            Select Case DetailView1.CurrentPageIndex
                Case 0
                    If cmdNeupunktseite.Enabled = True Then cmdNeupunktseite.SetFocus()
                Case 1
                    cmdHinzu.Focus()
                Case 2
                    cmdAbsteckung_Übernehmen.Focus()
            End Select

            e.Handled = True
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            ' F1 Taste zeigt eine Hilfedatei an
            e.Handled = True
            ' Each page has its own help file, so F1 on page 0 opens the line help and on page 2
            ' the staking help.
            If DetailView1.CurrentPageIndex = 0 Then
                Funktionen.RTF_anzeigen("Orthogonale_Kleinpunkte_Linie.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 1 Then
                Funktionen.RTF_anzeigen("Orthogonale_Kleinpunkte_Neupunkte.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 2 Then
                Funktionen.RTF_anzeigen("Orthogonale_Kleinpunkte_Absteckung.rtf", Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Character-level handler. It runs after KeyDown for the same key, so keys that KeyDown marked
    ''' handled do not arrive here.
    ''' </summary>
    Private Sub frmOrthogonale_Kleinpunkte_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Me._Auswahlhilfe_angezeigt = True Then Exit Sub

        If DetailView1.Key_handled = True Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Escape arrives as character 27, which equals the numeric value of Keys.Escape.
        If AscW(e.KeyChar) = Keys.Escape Then
            e.Handled = True
            Me._Verarbeite_Tastendruck = True
            ' _Verarbeite_Tastendruck is True for the whole Escape processing, so code reached
            ' through the calls below can tell that the action comes from a key. Edit mode and the
            ' on-screen keyboard skip the stepwise behaviour and close the dialog at once.
            If Me._Bearbeiten_Modus = False AndAlso INI_Werte.Bildschirmtastatur_anzeigen = False Then
                If Me.DetailView1.CurrentPageIndex <> 2 Then

                    ' Escape works in two steps: from any other position it returns to the start
                    ' point field, and only when that field is already selected does it close with
                    ' Cancel.
                    If DetailView1.Focused Then
                        If DetailView1.SelectedItem Is txtPNR_A OrElse (INI_Werte.Bildschirmtastatur_anzeigen <> False AndAlso DetailView1.SelectedItem Is Nothing) Then
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        Else
                            Me.txtPNR_A.SetFocus()
                        End If
                    Else
                        Me.txtPNR_A.SetFocus()
                    End If
                Else
                    ' On the staking page Escape behaves like its cancel button instead of closing
                    ' the form.
                    cmdAbsteckung_Abbrechen_Click(cmdAbsteckung_Abbrechen, New EventArgs())
                End If

            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Me._Verarbeite_Tastendruck = False
        End If

        ' Enter is character 13.
        If e.KeyChar = Chr(13) Then
            ' Enter Taste gedrückt
            If DetailView1.Focused = True Then
                ' With a closed combobox Enter is left unhandled, while with an open list it is
                ' handled here so the choice is confirmed and focus moves on.
                If Funktionen.Detailview_Combobox_selektiert(DetailView1) = True AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then Exit Sub
                e.Handled = True
                ' Point type sends focus to Hinzu only once a new point number is entered, that
                ' is, not empty and not "0"; with no number, Enter on point type falls through to
                ' the next control instead.
                If (DetailView1.SelectedItem Is cmbNeupunktArt AndAlso (Not txtPNR_N.Text = "0") AndAlso (Not txtPNR_N.Text = "")) _
                    OrElse DetailView1.SelectedItem Is txtABM OrElse DetailView1.SelectedItem Is txtDES OrElse DetailView1.SelectedItem Is txtGST OrElse DetailView1.SelectedItem Is txtKST OrElse DetailView1.SelectedItem Is txtSY OrElse DetailView1.SelectedItem Is cmbOA Then
                    ' Wenn in den Feldern Punktart, Abrundungsmaß, GST-Satz, Kleinpunktsatz, KST-Satz, Schichtenzuschlag oder Oberflächenart gedrückt wird
                    ' wird der Fokus auf die Hinzu-Schaltfläche gesetzt.
                    DetailView1.SelectedItem = Nothing
                    Me.cmdHinzu.Focus()
                ElseIf DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then
                    ' Unlike the Down key, Enter also completes the staking point field.
                    PNR_Vervollständigen(False, False, True, False)
                ElseIf DetailView1.SelectedItem Is txtPNR_N Then
                    Call Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                Else
                    ' Spring zum nächsten Eingabefeld
                    Call Nächstes_Control()
                End If
            End If
        End If

        ' Plus or minus on the new point field derives the next number from the point before the
        ' current position. At position 0 there is none, so stepping starts from 0.
        If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
            ' Neupunktnummer z.Bsp. von 20 auf 21 inkrementieren bzw. von 20 auf 19 dekrementieren
            If (DetailView1.SelectedItem Is txtPNR_N) Then
                ' Any exception here, for example from an index outside _Neupunkte, is swallowed
                ' and the field keeps its text; the key is still marked handled so the sign is not
                ' typed.
                Try
                    If _Position_aktuell = 0 Then
                        txtPNR_N.Text = Funktionen.PNR_Inkrement(0, e.KeyChar = "-", 0D)
                    Else
                        txtPNR_N.Text = Funktionen.PNR_Inkrement(_Neupunkte.Item(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0D)
                    End If
                    ' Selects from the start of the field so the computed number appears
                    ' highlighted and the next digit typed replaces it.
                    txtPNR_N.SelectionStart = 0
                    txtPNR_N.SelectionLength = 255
                Catch ex As Exception
                End Try
                e.Handled = True
            End If
        End If

        If Char.ToLower(e.KeyChar) = "n" Then
            ' On a point number field, n or N triggers completion with the second flag set and is
            ' not typed into the field.
            If DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then
                e.Handled = True
                PNR_Vervollständigen(False, True, True, False)
            End If
        End If

        ' On page 0 a z or Z triggers the new point page button from any field, before point
        ' number input is processed, so the letter never reaches a field there; unlike F10, the
        ' button's Enabled state is not checked.
        If DetailView1.Pages(0).IsCurrent AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("Z"c) Then
            cmdNeupunktseite_Clicked(cmdNeupunktseite, New Renvaren.Controls.DetailView.ItemEventArgs)
            e.Handled = True
            Exit Sub
        End If

        ' Remaining characters on point number fields go to the shared input filter, and the early
        ' exit keeps the decimal and letter shortcut handling below away from these fields.
        If DetailView1.SelectedItem Is txtPNR_A OrElse DetailView1.SelectedItem Is txtPNR_E OrElse DetailView1.SelectedItem Is txtPNR_N OrElse DetailView1.SelectedItem Is txtPNR_Absteckung Then
            Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
            Exit Sub
        End If

        ' When the current culture uses a comma as decimal separator, a typed dot is dropped and a
        ' comma sent instead, so the keypad dot enters 1,5 rather than 1.5.
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")
        End If

        ' Letter shortcuts apply only while one of the four panel buttons has focus, so the same
        ' letters typed into a DetailView field are ordinary input.
        If DetailView1.Focused = False Then
            ' Im Bedienfeld mit den Hinzufügen, Löschen, Vor, etc Tasten.

            If cmdHinzu.Focused = True OrElse cmdLinksNeu.Focused = True OrElse cmdRechtsNeu.Focused = True OrElse _
              cmdLöschen.Focused = True Then

                ' Each letter selects its field and highlights any existing text so typing
                ' replaces the old value; C does nothing while point type is hidden, and A selects
                ' the surface type combobox without a text selection.
                Select Case Char.ToLower(e.KeyChar)
                    Case Char.ToLower("C"c)  ' Punktart
                        If cmbNeupunktArt.Visible = True Then
                            DetailView1.SelectedItem = cmbNeupunktArt
                            Exit Sub
                        End If
                    Case Char.ToLower("Y"c)  ' Schichtenzuschlag
                        DetailView1.SelectedItem = txtSY
                        If Not txtSY.Text Is Nothing AndAlso txtSY.Text.Length > 0 Then
                            Me.txtSY.SelectionStart = 0
                            Me.txtSY.SelectionLength = txtSY.Text.Length
                            Exit Sub
                        End If
                    Case Char.ToLower("M"c)  ' Abrundungsmaß
                        DetailView1.SelectedItem = txtABM
                        If Not txtABM.Text Is Nothing AndAlso txtABM.Text.Length > 0 Then
                            Me.txtABM.SelectionStart = 0
                            Me.txtABM.SelectionLength = txtABM.Text.Length
                            Exit Sub
                        End If
                    Case Char.ToLower("T"c)  ' GST-Satz (Tangentenwinkel übergang)
                        DetailView1.SelectedItem = txtGST
                        If Not txtGST.Text Is Nothing AndAlso txtGST.Text.Length > 0 Then
                            Me.txtGST.SelectionStart = 0
                            Me.txtGST.SelectionLength = txtGST.Text.Length
                            Exit Sub
                        End If
                    Case Char.ToLower("K"c)  ' KST-Satz (Tangentenwinkel Kurve)
                        DetailView1.SelectedItem = txtKST
                        If Not txtKST.Text Is Nothing AndAlso txtKST.Text.Length > 0 Then
                            Me.txtKST.SelectionStart = 0
                            Me.txtKST.SelectionLength = txtKST.Text.Length
                            Exit Sub
                        End If
                    Case Char.ToLower("D"c)  ' Kleinpunktsatz
                        DetailView1.SelectedItem = txtDES
                        If Not txtDES.Text Is Nothing AndAlso txtDES.Text.Length > 0 Then
                            Me.txtDES.SelectionStart = 0
                            Me.txtDES.SelectionLength = txtDES.Text.Length
                            Exit Sub
                        End If
                    Case Char.ToLower("A"c)  ' Oberflächenart
                        DetailView1.SelectedItem = cmbOA
                        Exit Sub
                End Select
            End If
        End If

    End Sub

#End Region

End Class
