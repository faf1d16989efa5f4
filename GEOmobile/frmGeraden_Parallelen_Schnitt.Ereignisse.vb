' Event handlers for a form in which four existing points (labelled A1, E1, A2, E2) are chosen and
' new points are calculated from them. The point buttons open a shared point-matrix dialog and
' copy its chosen point numbers into the point-number fields; four picks at once also start the
' calculation. The closing handler saves or recalculates pending input and may delete the
' calculation it was editing. KeyDown maps keyboard and function keys to field completion, focus
' moves between the page-2 buttons, page switching and help. The `_Verarbeite_Tastendruck` flag is
' set while the point dialog is shown modally and cleared afterwards.
Option Explicit On

Imports System.ComponentModel
Imports Renvaren.Controls.DetailView
Imports MideVo_Controls

Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form

#Region "MEMBER"

#End Region

#Region "DV-Methoden"
    ''' <summary>
    ''' Lets the user pick up to four points in one dialog pass, starting from the first field, and
    ''' fills the fields in order.
    ''' </summary>
    Private Sub cmdPNR_1_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_1.Clicked
        ' The dialog is created anew only when the reference is Nothing after the dispose helper
        ' has run, so the handler always has an instance before ReInit.
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        _Verarbeite_Tastendruck = True
        ' The dialog is asked for four points at once, labelled A1, E1, A2, E2, with no point
        ' preselected (start index 0).
        myfrmPunktmatrix.ReInit(Punkte, 4, True, True, True, {"A1", "E1", "A2", "E2"}, 0,
                                Berechnung.Typdefinitionen.Geraden_Parallelenschnitt)
        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim punktwahl_gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) =
            myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' An empty result means the dialog was left without a choice. Selection returns to the
        ' first field and nothing is changed.
        If punktwahl_gewählte_Punkte.Count = 0 Then
            DetailView1.SelectedItem = txtPNR_1
            Exit Sub
        End If

        ' The blocks run cumulatively, so each one fills one more field and moves the selection
        ' one field further. For example, two returned points fill fields 1 and 2 and leave the
        ' selection on txtPNR_3, with no calculation.
        If punktwahl_gewählte_Punkte.Count >= 1 Then 'Punktnummer 1
            txtPNR_1.Value = punktwahl_gewählte_Punkte(0).eg.Punktnummer
            txtPNR_1.Tag = punktwahl_gewählte_Punkte(0).ist_Altpunkt
            ' Raising the lost-focus handler by hand runs the field's usual leave processing for a
            ' value set in code.
            txtPNR_1.OnLostFocus(txtPNR_1, New ItemEventArgs)
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_2
        End If
        If punktwahl_gewählte_Punkte.Count >= 2 Then 'Punktnummer 2
            txtPNR_2.Value = punktwahl_gewählte_Punkte(1).eg.Punktnummer
            txtPNR_2.Tag = punktwahl_gewählte_Punkte(1).ist_Altpunkt
            txtPNR_2.OnLostFocus(txtPNR_2, New ItemEventArgs)
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_3
        End If
        If punktwahl_gewählte_Punkte.Count >= 3 Then 'Punktnummer 3
            txtPNR_3.Value = punktwahl_gewählte_Punkte(2).eg.Punktnummer
            txtPNR_3.Tag = punktwahl_gewählte_Punkte(2).ist_Altpunkt
            txtPNR_3.OnLostFocus(txtPNR_3, New ItemEventArgs)
            DetailView1.Focus()
            DetailView1.SelectedItem = txtPNR_4
        End If
        ' Only a complete set of four points moves the selection to the page-switch button and
        ' starts the calculation.
        If punktwahl_gewählte_Punkte.Count >= 4 Then 'Punktnummer 4
            txtPNR_4.Value = punktwahl_gewählte_Punkte(3).eg.Punktnummer
            txtPNR_4.Tag = punktwahl_gewählte_Punkte(3).ist_Altpunkt
            txtPNR_4.OnLostFocus(txtPNR_4, New ItemEventArgs)
            DetailView1.Focus()

            DetailView1.SelectedItem = cmdSeiteWechseln
            Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Handles the pickers for points 2 to 4, which choose a single point. All earlier fields must
    ''' already hold a point before a later one may be picked.
    ''' </summary>
    Private Sub cmdPNR_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_2.Clicked, cmdPNR_3.Clicked, cmdPNR_4.Clicked
        Funktionen.Form_Dispose_x86(myfrmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        _Verarbeite_Tastendruck = True

        Dim wert1 As String = txtPNR_1.Value
        Dim wert2 As String = txtPNR_2.Value
        Dim wert3 As String = txtPNR_3.Value
        Dim wert4 As String = txtPNR_4.Value

        ' A field counts as filled when its value is not Nothing, not empty and not "0".
        Dim wert_vorhanden_1 As Boolean = wert1 IsNot Nothing AndAlso wert1 <> "0" AndAlso wert1 <> String.Empty
        Dim wert_vorhanden_2 As Boolean = wert2 IsNot Nothing AndAlso wert2 <> "0" AndAlso wert2 <> String.Empty
        Dim wert_vorhanden_3 As Boolean = wert3 IsNot Nothing AndAlso wert3 <> "0" AndAlso wert3 <> String.Empty
        Dim wert_vorhanden_4 As Boolean = wert4 IsNot Nothing AndAlso wert4 <> "0" AndAlso wert4 <> String.Empty

        Dim Fehler As Boolean = False
        ' The zero-based index of the field being picked. cmdPNR_2 maps to 1, cmdPNR_3 to 2, and
        ' every other sender (cmdPNR_4) to 3.
        Dim Index_zu_wählender_Punkt As Integer = 0
        If sender Is cmdPNR_2 Then
            Index_zu_wählender_Punkt = 1
            If wert_vorhanden_1 = False Then Fehler = True
        ElseIf sender Is cmdPNR_3 Then
            Index_zu_wählender_Punkt = 2
            If wert_vorhanden_1 = False OrElse wert_vorhanden_2 = False Then Fehler = True
        Else
            Index_zu_wählender_Punkt = 3
            If wert_vorhanden_1 = False OrElse wert_vorhanden_2 = False OrElse wert_vorhanden_3 = False Then _
                Fehler = True
        End If
        ' The flag is cleared here too, because this early exit skips the dialog.
        If Fehler Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen(
                "Bitte legen Sie die Punkte entsprechend der Reihenfolge fest.", MessageBoxButtons.OK,
                MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            _Verarbeite_Tastendruck = False
            Exit Sub
        End If

        ' Unlike the first picker, this opens the dialog for one point. It is positioned at the
        ' field being picked.
        myfrmPunktmatrix.ReInit(Punkte, 1, True, True, False, {"A1", "E1", "A2", "E2"}, Index_zu_wählender_Punkt,
                                Berechnung.Typdefinitionen.Geraden_Parallelenschnitt)

        ' The points already entered are handed to the dialog in field order. This is why the
        ' returned list is later read at the picked field's index: for cmdPNR_3, entries 0 and 1
        ' are the existing points and entry 2 is the new choice.
        If wert_vorhanden_1 Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(wert1)
        If wert_vorhanden_2 Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(wert2)
        If wert_vorhanden_3 Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(wert3)
        If wert_vorhanden_4 Then myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(wert4)

        myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        Dim punktwahl_gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) =
            myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        Dim aktuelles_DV_Item As ItemTextBox_MideVo
        If sender Is cmdPNR_2 Then
            aktuelles_DV_Item = txtPNR_2
        ElseIf sender Is cmdPNR_3 Then
            aktuelles_DV_Item = txtPNR_3
        Else
            aktuelles_DV_Item = txtPNR_4
        End If

        ' On a pick, the field is filled and the selection advances to the next field, or to the
        ' page-switch button after field 4. Without a pick, the selection stays on the field.
        If punktwahl_gewählte_Punkte.Count > 0 Then
            aktuelles_DV_Item.Value = punktwahl_gewählte_Punkte(Index_zu_wählender_Punkt).eg.Punktnummer
            aktuelles_DV_Item.Tag = punktwahl_gewählte_Punkte(Index_zu_wählender_Punkt).ist_Altpunkt
            aktuelles_DV_Item.OnLostFocus(aktuelles_DV_Item, New ItemEventArgs)
            DetailView1.Focus()
            If aktuelles_DV_Item Is txtPNR_2 Then DetailView1.SelectedItem = txtPNR_3
            If aktuelles_DV_Item Is txtPNR_3 Then DetailView1.SelectedItem = txtPNR_4
            If aktuelles_DV_Item Is txtPNR_4 Then DetailView1.SelectedItem = cmdSeiteWechseln
        Else
            DetailView1.Focus()
            DetailView1.SelectedItem = aktuelles_DV_Item
        End If
    End Sub


    ''' <summary>
    ''' Runs on closing. It persists unsaved page-1 input and resets the editing state so the next
    ''' opening starts fresh.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_Closing(sender As Object, e As CancelEventArgs) _
        Handles Me.Closing
        ' Dirty page-1 input is stored first. Points are then recalculated only outside edit mode.
        If _Seite1_dirty Then
            Berechnung_Ausgangswerte_Speichern()
            If _Bearbeiten_Modus = False Then
                Punkte_neu_berechnen()
            End If
        End If
        Angezeigten_Neupunkt_in_Liste_aktualisieren(True, True)
        ' Outside edit mode, the calculation object is deleted when saving is off or when it
        ' produced nothing lasting. Nothing lasting means no new points, or exactly one new point
        ' whose calculation-step ID is still -1. With two or more new points it is kept.
        If _Bearbeiten_Modus = False AndAlso _Berechnung_zum_Bearbeiten IsNot Nothing Then
            Dim berechnung_löschen As Boolean = False
            If Speichern_aktiv Then
                If _Neupunkte.Count = 1 Then
                    If _Neupunkte(Position_aktuell).Berechnungsschritt_ID = -1 Then berechnung_löschen = True
                ElseIf _Neupunkte.Count = 0 Then
                    berechnung_löschen = True
                End If
            Else
                berechnung_löschen = True
            End If
            If berechnung_löschen Then _Berechnung_zum_Bearbeiten.Löschen()
        End If
        ' These references and the edit-mode flag are cleared on every close, whatever the branch
        ' above decided.
        _Berechnung_zum_Bearbeiten = Nothing
        _Berechnung_Ausgangswerte = Nothing
        _Bearbeiten_Modus = False

        Me.DetailView1.BackgroundImage = Nothing
    End Sub

    ''' <summary>
    ''' Central keyboard handler for the form. Each recognised key sets `e.Handled` and usually
    ''' leaves at once, so the order of the checks decides which meaning a key gets.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While the selection help is shown, no key is processed here.
        If _Auswahlhilfe_angezeigt Then Exit Sub

        ' A key already processed by the detail view is skipped once, and the marker is reset for
        ' the next key.
        If DetailView1.Key_handled Then DetailView1.Key_handled = False : Exit Sub

        'Code ganz oben, denn sonst wird Event bei TAB selber ausgelöst
        If CInt(e.KeyCode) <> Keys.Tab AndAlso
           Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
            Exit Sub
        End If

        ' On the second page, Home and End act as shortcuts for the left and right new-point
        ' buttons, but only when no input field is selected. Inside a field the keys keep their
        ' text-editing meaning.
        If DetailView1.CurrentPageIndex = 1 Then 'Eingabe Odinaten und 2. Reiter
            If e.KeyCode = Keys.Home OrElse e.KeyCode = Keys.End Then
                If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
                e.Handled = True
                If e.KeyCode = Keys.Home Then
                    cmdLinksNeu_Click(cmdLinksNeu, New System.EventArgs())
                Else
                    cmdRechtsNeu_Click(cmdRechtsNeu, New System.EventArgs())
                End If
                Exit Sub
            End If
        End If

        ' The function-key checks compare the normalised key code, so keys that the key-mapping
        ' table maps to F6, F8, F9 or F10 behave the same.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Exit Sub
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            ' F8 and F9 both switch the detail-view tab through the same helper. They differ only
            ' in its Boolean argument.
            Funktionen.Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, False)
            Exit Sub
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Funktionen.Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, True)
            Exit Sub
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 triggers the main action of the current page: switching pages on page 0, or
            ' adding on page 1. It does nothing when that button is disabled.
            Select Case DetailView1.CurrentPageIndex
                Case 0
                    If cmdSeiteWechseln.Enabled Then cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs())
                Case 1
                    If cmdHinzu.Enabled Then cmdHinzu_Click(cmdHinzu, New System.EventArgs())
            End Select
            Exit Sub
        ElseIf e.KeyData = Keys.Tab AndAlso DetailView1.Focused Then 'Vervollständigung Punktnummer, wenn anspringender Bereich unterschiedlich zum abspringenden Bereich
            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse
                    DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_4 OrElse
                    DetailView1.SelectedItem Is txtPNR_N Then
                If DetailView1.SelectedItem Is txtPNR_N AndAlso
                       Punktcode_in_Combobox = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                    PNR_Vervollständigen(True, False, True, True)
                Else
                    PNR_Vervollständigen(True, False, True, False)
                End If
            End If
        End If

        ' AndAlso binds tighter than OrElse, so this matches Down, or Tab without Shift.
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Tab AndAlso Not e.Shift Then 'Pfeil runter, Enter, TAB
            If DetailView1.Focused Then
                ' When a combobox item is dropped down, Down is left to the list.
                If e.KeyCode = Keys.Down AndAlso
                        Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso
                        CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub

                e.Handled = True

                ' Moving down from a point-number field first completes the point number, and from
                ' the new-point field it runs that field's check. Any other item simply advances.
                If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse
                           DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_4 Then
                    PNR_Vervollständigen(False, False, True, False)
                ElseIf DetailView1.SelectedItem Is txtPNR_N Then 'Vervollständigung Punktnummer Neupunkt
                    Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()
                Else
                    Nächstes_Control()
                End If
            Else
                ' Outside the detail view, Down/Tab walk the page-2 buttons in the order Hinzu,
                ' Löschen, then the first enabled entry field. The order is LinksNeu, RechtsNeu,
                ' Hinzu.
                If cmdHinzu.Focused Then
                    cmdLöschen.Focus()
                    e.Handled = True
                ElseIf cmdLinksNeu.Focused Then
                    cmdRechtsNeu.Focus()
                    e.Handled = True
                ElseIf cmdLöschen.Focused Then
                    ' From the delete button, focus goes to the new-point type combobox if
                    ' visible, else txtRaute1 if enabled, else the new-point number field.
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
            End If
            ' When no branch handled the key, it falls through to the later checks.
            If e.Handled Then Exit Sub
        End If

        ' Same precedence as above: Up, or Tab with Shift.
        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Tab AndAlso e.Shift Then 'Pfeil oben, Shift + TAB
            If DetailView1.Focused Then
                If e.KeyCode = Keys.Up AndAlso
                        Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso
                        CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then Exit Sub

                e.Handled = True

                ' Moving up from any point-number field completes it before stepping back, with
                ' the same arguments for all five fields.
                If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse
                           DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_4 OrElse
                           DetailView1.SelectedItem Is txtPNR_N Then
                    PNR_Vervollständigen(False, False, False, False)
                    Vorheriges_Control()
                Else
                    Vorheriges_Control()
                End If
            Else
                ' Up/Shift+Tab walk the buttons backwards: Löschen to Hinzu to RechtsNeu to
                ' LinksNeu, and from there to the cmbOA combobox.
                If cmdHinzu.Focused Then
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
            End If
            If e.Handled Then Exit Sub
        End If

        ' Left and Right move focus around the four buttons as a ring, and each move clears the
        ' detail-view selection. Left goes LinksNeu to Löschen to Hinzu to RechtsNeu to LinksNeu.
        If e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Left Then
            If cmdHinzu.Focused OrElse cmdLinksNeu.Focused OrElse cmdRechtsNeu.Focused OrElse cmdLöschen.Focused Then
                e.Handled = True
                If e.KeyCode = Keys.Left Then
                    If cmdLinksNeu.Focused Then
                        cmdLöschen.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdRechtsNeu.Focused Then
                        cmdLinksNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdHinzu.Focused Then
                        cmdRechtsNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdLöschen.Focused Then
                        cmdHinzu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                Else
                    ' Right walks the same ring in the opposite direction.
                    If cmdLöschen.Focused Then
                        cmdLinksNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdHinzu.Focused Then
                        cmdLöschen.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdRechtsNeu.Focused Then
                        cmdHinzu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                    If cmdLinksNeu.Focus Then
                        cmdRechtsNeu.Focus()
                        DetailView1.SelectedItem = Nothing
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' F4 in a point-number field opens that field's picker by raising its button's click. In
        ' the new-point field it starts picking from the graphic, and elsewhere in the detail view
        ' it shows the selection help.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso DetailView1.Focused Then
            If DetailView1.SelectedItem Is txtPNR_1 OrElse DetailView1.SelectedItem Is txtPNR_2 OrElse
                    DetailView1.SelectedItem Is txtPNR_3 OrElse DetailView1.SelectedItem Is txtPNR_4 OrElse
                    DetailView1.SelectedItem Is txtPNR_N Then
                If DetailView1.SelectedItem Is txtPNR_1 Then
                    cmdPNR_1.OnClicked(cmdPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs)
                ElseIf DetailView1.SelectedItem Is txtPNR_2 Then
                    cmdPNR_2.OnClicked(cmdPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs)
                ElseIf DetailView1.SelectedItem Is txtPNR_3 Then
                    cmdPNR_3.OnClicked(cmdPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs)
                ElseIf DetailView1.SelectedItem Is txtPNR_4 Then
                    cmdPNR_4.OnClicked(cmdPNR_4, New Renvaren.Controls.DetailView.ItemEventArgs)
                Else
                    Neupunkt_aus_Grafik_wählen()
                End If
            Else
                Auswahlhilfe_anzeigen()
            End If
        End If

        ' End jumps to the last action of the current page unless an input field is selected. On
        ' page 0 that is the page-switch item, on page 1 the add button.
        If e.KeyCode = Keys.End Then 'Ende-Taste
            If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
            Select Case DetailView1.CurrentPageIndex
                Case 0
                    cmdSeiteWechseln.SetFocus()
                Case 1
                    cmdHinzu.Focus()
            End Select
            e.Handled = True
        End If

        ' Which help document is opened depends on the current page.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then 'Allg. F1-Taste Hilfetext 
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 Then
                Funktionen.RTF_anzeigen("Geradenschnitt_Altpunkte.rtf", Me, Nothing)
            ElseIf DetailView1.CurrentPageIndex = 1 Then
                Funktionen.RTF_anzeigen("Geradenschnitt_Neupunkte.rtf", Me, Nothing)
            End If
            Exit Sub
        End If

    End Sub

#End Region
End Class
