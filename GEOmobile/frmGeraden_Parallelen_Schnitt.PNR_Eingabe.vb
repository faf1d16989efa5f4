' Handles keyboard input for the point-number pages of this form and moves the selection through
' its DetailView items. The KeyPress handler sends Escape, Enter, "+"/"-" and letter shortcuts to
' different helpers depending on the selected item: PNR_Vervollständigen completes point numbers,
' Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche searches for points nearby, and
' Nächstes_Control and Vorheriges_Control move the selection. The flags _Verarbeite_Tastendruck
' and _PNR_wird_vervollständigt are raised while the code changes values or the selection itself
' and are lowered afterwards. Key_handled and _Wechsle_zu_Neupunkt_Button_geklickt each cause
' exactly one later key press to be dropped. A point-matrix dialog offers another way to fill the
' new-point number.
Imports System.Data.SQLite
Imports NorbeTia.Formeln
Imports NorbeTia.Disto
Imports NorbeTia.Tachymeter
Imports NorbeTia.GNSS


Partial Public Class frmGeraden_Parallelen_Schnitt
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Declared WithEvents so that handlers in the class can attach to its events with a Handles
    ''' clause.
    ''' </summary>
    Private WithEvents Auswahlhilfe As ctrlAuswahlhilfe


    ''' <summary>
    ''' Nimmt alle Tastatureingaben an.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_KeyPress(
ByVal sender As Object,
ByVal e As System.Windows.Forms.KeyPressEventArgs) _
Handles Me.KeyPress

        ' While the selection help is shown, every key press is ignored here and is not marked
        ' handled.
        If _Auswahlhilfe_angezeigt Then Return

        ' Key_handled works as a one-shot flag: it is cleared here, so only the single KeyPress
        ' that follows the already processed KeyDown is skipped.
        If DetailView1.Key_handled Then
            ' Eine Tastatureingabe bereits in MyBase.Formular_KeyDown() bearbeitet. -> Überspringe die weitere Bearbeitung.
            DetailView1.Key_handled = False
            Return
        End If

        ' The same one-shot pattern applies after the page-switch button is clicked: the next key
        ' press is dropped and the flag is cleared.
        If _Wechsle_zu_Neupunkt_Button_geklickt = True Then
            _Wechsle_zu_Neupunkt_Button_geklickt = False
            Return
        End If

        With Me

            ' Outside edit mode, and when no on-screen keyboard is configured, Escape steps back
            ' to txtPNR_1 and closes the form with Cancel only when txtPNR_1 is already selected.
            ' In edit mode, or with an on-screen keyboard, Escape cancels at once. The flag stays
            ' raised during these focus changes.
            If e.KeyChar = Chr(Keys.Escape) Then 'Esc-Abfrage, vor Durchlauf aktiv.
                e.Handled = True
                _Verarbeite_Tastendruck = True
                If Not _Bearbeiten_Modus AndAlso Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine Then
                    If DetailView1.Focused Then
                        If DetailView1.SelectedItem Is .txtPNR_1 OrElse
Globale_Objekte.INI_Werte.Bildschirmtastatur_anzeigen <> Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine AndAlso
DetailView1.SelectedItem Is Nothing Then
                            'geht nicht weiter zurück als PNR1 bzw. DetailView-Auswahl
                            .DialogResult = DialogResult.Cancel
                        Else
                            .txtPNR_1.SetFocus()
                        End If
                    Else
                        .txtPNR_1.SetFocus()
                    End If
                Else
                    .DialogResult = DialogResult.Cancel
                End If
                _Verarbeite_Tastendruck = False
            End If
            ' Enter is only acted on while the DetailView itself has focus.
            If e.KeyChar = Chr(Keys.Enter) Then
                If DetailView1.Focused Then
                    ' When a combobox item is selected and its list is closed, Enter is left
                    ' unhandled and the handler exits.
                    If Detailview_Combobox_selektiert(DetailView1) _
                    AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then
                        'Combobox soll nicht beim Drop-down-schließen die Combobox-Auswahl bestätigen.
                        Exit Sub
                    Else
                        ' Enter on cmdSeiteWechseln is not marked handled; it invokes the button's
                        ' click in the Else branch instead.
                        If DetailView1.SelectedItem IsNot .cmdSeiteWechseln Then
                            e.Handled = True

                            ' AndAlso binds tighter than OrElse, so the new-point-number test
                            ' applies only to cmbNeupunktArt. The attribute fields and cmbOA
                            ' always jump to cmdHinzu. For example, with txtPNR_N holding "0",
                            ' Enter on cmbNeupunktArt falls through to Nächstes_Control.
                            If DetailView1.SelectedItem Is .cmbNeupunktArt AndAlso Not (.txtPNR_N.Text = "0" OrElse .txtPNR_N.Text = "") OrElse
DetailView1.SelectedItem Is .txtABM OrElse
DetailView1.SelectedItem Is .txtDES OrElse
DetailView1.SelectedItem Is .txtGST OrElse
DetailView1.SelectedItem Is .txtKST OrElse
DetailView1.SelectedItem Is .txtSY OrElse
DetailView1.SelectedItem Is .cmbOA Then
                                DetailView1.SelectedItem = Nothing 'wichtig bei Drop-down-Listen mit nachfolgendem KeyPress
                                .cmdHinzu.Focus()

                            ElseIf DetailView1.SelectedItem Is .txtPNR_1 _
                            OrElse DetailView1.SelectedItem Is .txtPNR_2 _
                            OrElse DetailView1.SelectedItem Is .txtPNR_3 _
                            OrElse DetailView1.SelectedItem Is .txtPNR_4 Then
                                ' Enter in one of the four input point fields completes the
                                ' entered number and advances along the fields.
                                PNR_Vervollständigen()

                            ElseIf DetailView1.SelectedItem Is .txtPNR_N Then
                                ' Enter in the new-point field either runs the radius search (when
                                ' the field is empty or "0") or runs the normal completion.
                                Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()

                            Else
                                Nächstes_Control()
                            End If
                        Else
                            ' Clearing the flag after the direct click call keeps the check at the
                            ' top of this handler from swallowing the next key press.
                            .cmdSeiteWechseln.OnClicked(.cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                            _Wechsle_zu_Neupunkt_Button_geklickt = False
                        End If
                    End If
                End If
            End If
            ' In the new-point field, "+" counts the number up and "-" counts it down. The base is
            ' the previous new point's number, or 0 when no earlier point exists.
            If e.KeyChar = "+" OrElse e.KeyChar = "-" Then
                If DetailView1.SelectedItem Is .txtPNR_N Then
                    Try
                        If _Position_aktuell = 0 Then
                            'Erste Eingabe
                            .txtPNR_N.Text = PNR_Inkrement(0, e.KeyChar = "-", 0D)
                        Else
                            ' _Position_aktuell - 1 addresses the entry just before the current
                            ' one, so each new point continues from its predecessor.
                            .txtPNR_N.Text = PNR_Inkrement(_Neupunkte(_Position_aktuell - 1).PNR, e.KeyChar = "-", 0D)
                        End If
                        .txtPNR_N.SelectionStart = 0
                        ' Selecting the whole text means the next typed key replaces the
                        ' incremented number instead of being appended to it.
                        .txtPNR_N.SelectionLength = 255 'Dient dazu, dass ab nun alle Tasten als Ersatz für die erste Eingabe gewertet werden
                    Catch ex As Exception
                        ' Alle Eingaben zulassen
                    End Try
                    ' The key is consumed even when the increment throws, so "+" and "-" never end
                    ' up as text in the field.
                    e.Handled = True
                End If
            End If

            ' "n" calls the completion with Neueingabe_erzwingen set, which skips the
            ' similar-number search. The field is still filled with "0" when empty, its events are
            ' raised, and the selection advances.
            If Char.ToLower(e.KeyChar) = "n" Then
                'Nächst möglichen Punkt anzeigen mit auswählbaren LST.
                If DetailView1.SelectedItem Is .txtPNR_1 OrElse
DetailView1.SelectedItem Is .txtPNR_2 OrElse
DetailView1.SelectedItem Is .txtPNR_3 OrElse
DetailView1.SelectedItem Is .txtPNR_4 OrElse
DetailView1.SelectedItem Is .txtPNR_N Then
                    e.Handled = True
                    PNR_Vervollständigen(False, True)
                End If
            End If

            ' "p" on either Raute field asks for the number of a point through which a parallel
            ' should run. A non-blank answer is stored on the current new point and Berechnen
            ' recomputes. The Raute item is reselected afterwards because the input dialog can
            ' move the selection.
            If Char.ToLower(e.KeyChar) = "p" AndAlso DetailView1.Focused Then
                If DetailView1.SelectedItem Is .txtRaute1 OrElse DetailView1.SelectedItem Is .txtRaute2 Then
                    Dim Itm As ItemNumeric_MideVo = DetailView1.SelectedItem
                    Dim Eingabetext As String = Funktionen.Inputbox("Parallele durch einen Punkt (PNR):", True, "", "", False, Nothing, 0, True)
                    If Eingabetext.Trim <> "" Then
                        If Itm Is .txtRaute1 Then
                            _Neupunkte(Position_aktuell).Parallelpunkt1_PNR = Eingabetext.Trim
                        Else
                            _Neupunkte(Position_aktuell).Parallelpunkt2_PNR = Eingabetext.Trim
                        End If
                        Berechnen()
                    End If
                    DetailView1.SelectedItem = Itm
                End If
            End If

            ' On the first page, "z" switches the page. The handler returns early so that no later
            ' check sees the key.
            If DetailView1.Pages(0).IsCurrent() AndAlso Char.ToLower(e.KeyChar) = Char.ToLower("Z"c) Then
                cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                e.Handled = True
                Exit Sub
            End If

            ' Any other key typed into a point-number field is passed to the shared field handler,
            ' and processing stops here.
            If DetailView1.SelectedItem Is .txtPNR_1 OrElse
DetailView1.SelectedItem Is .txtPNR_2 OrElse
DetailView1.SelectedItem Is .txtPNR_3 OrElse
DetailView1.SelectedItem Is .txtPNR_4 OrElse
DetailView1.SelectedItem Is .txtPNR_N Then
                PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
                Exit Sub

            ElseIf e.KeyChar = "." AndAlso
System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                'Manche Geräte benutzen Komma als Dezimaltrennzeichen, liefern aber bei der Punkt-Taste einen Punkt.
                'Deswegen hier durch ein Komma ersetzen:
                e.Handled = True
                ' The key is marked handled and a comma is sent in its place, so the field
                ' receives the separator the current culture expects.
                Funktionen.SendKeys(",")
            End If


            ' Letter shortcuts work only when focus sits on one of the four buttons outside the
            ' DetailView.
            If Not Me.DetailView1.Focused Then
                If .cmdHinzu.Focused OrElse .cmdLinksNeu.Focused OrElse .cmdRechtsNeu.Focused OrElse .cmdLöschen.Focused Then
                    'Wenn Lösch- oder Hinzufuegen-Button fokussiert ist, sollen Buchstaben auf ihren
                    '  Schnellzugriffsbuchstaben reagieren.
                    Select Case Char.ToLower(e.KeyChar)
                        Case Char.ToLower("C"c)
                            'Neupunkt-Art
                            If .cmbNeupunktArt.Visible Then
                                ' Neupunkt-Art can only be selected while its combobox is visible.
                                DetailView1.SelectedItem = .cmbNeupunktArt
                            End If
                        Case Char.ToLower("Y"c)
                            'Neupunkt Symbol
                            Me.DetailView1.SelectedItem = .txtSY
                            ' The existing text is selected so that typing replaces it; the null
                            ' and length checks avoid setting a selection on empty text.
                            If .txtSY.Text IsNot Nothing AndAlso 0 < .txtSY.Text.Length Then
                                txtSY.SelectionStart = 0
                                txtSY.SelectionLength = .txtSY.Text.Length
                            End If
                        Case Char.ToLower("M"c)
                            'Neupunkt Abmarkung
                            Me.DetailView1.SelectedItem = .txtABM
                            If txtABM.Text IsNot Nothing AndAlso 0 < txtABM.Text.Length Then
                                txtABM.SelectionStart = 0
                                txtABM.SelectionLength = txtABM.Text.Length
                            End If
                        ' "T" selects the GST field and highlights its text in the same way.
                        Case Char.ToLower("T"c)
                            Me.DetailView1.SelectedItem = .txtGST
                            If txtGST.Text IsNot Nothing AndAlso 0 < txtGST.Text.Length Then
                                txtGST.SelectionStart = 0
                                txtGST.SelectionLength = txtGST.Text.Length
                            End If
                        ' "K" selects the KST field and highlights its text.
                        Case Char.ToLower("K"c)
                            Me.DetailView1.SelectedItem = .txtKST
                            If .txtKST.Text IsNot Nothing AndAlso 0 < .txtKST.Text.Length Then
                                .txtKST.SelectionStart = 0
                                .txtKST.SelectionLength = .txtKST.Text.Length
                            End If
                        ' "D" selects the DES field and highlights its text.
                        Case Char.ToLower("D"c)
                            Me.DetailView1.SelectedItem = .txtDES
                            If .txtDES.Text IsNot Nothing AndAlso 0 < .txtDES.Text.Length Then
                                .txtDES.SelectionStart = 0
                                .txtDES.SelectionLength = .txtDES.Text.Length
                            End If
                        ' "A" only selects the cmbOA combobox; no text selection is set on it.
                        Case Char.ToLower("A"c)
                            Me.DetailView1.SelectedItem = .cmbOA
                    End Select
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' First writes pending DetailView edits to the items. If the new-point field is empty or "0",
    ''' the point currently shown is written to the list, and a dialog looks for an existing point
    ''' around its Y/X. A returned number may start with "N" or "A". That prefix is stripped, and
    ''' Tag becomes True only for "A": for example, "A 17" gives Value "17" and Tag True. The
    ''' attribute fields are then prefilled and focus moves to cmdHinzu. An empty result leaves
    ''' focus in the field. A real number goes through PNR_Vervollständigen.
    ''' </summary>
    Private Sub Neupunktfeld_prüfe_Vervollständigen_und_Umkreissuche()

        Aktualisiere_Detailview_Werte()

        If txtPNR_N.Text.Trim = "" OrElse txtPNR_N.Text.Trim = "0" Then
            Angezeigten_Neupunkt_in_Liste_aktualisieren(False, False)
            Dim Bestimmungspunkt_PNR As String = Funktionen.PNR_im_Umkreis_suchen_mit_Auswahldialog(_Neupunkte(Position_aktuell).Y, _Neupunkte(Position_aktuell).X, 0)
            If Bestimmungspunkt_PNR <> "" Then
                If Bestimmungspunkt_PNR.StartsWith("N") OrElse Bestimmungspunkt_PNR.StartsWith("A") Then
                    txtPNR_N.Tag = Bestimmungspunkt_PNR.StartsWith("A")
                    Bestimmungspunkt_PNR = Bestimmungspunkt_PNR.Substring(1).Trim
                End If
                txtPNR_N.Value = Bestimmungspunkt_PNR
                PNR_Eigenschaftsfelder_vorbelegen(txtPNR_N.Value, txtPNR_N.Tag, txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                Me.cmdHinzu.Focus()
            Else
                txtPNR_N.SetFocus()
            End If
        Else
            PNR_Vervollständigen()
        End If

    End Sub

    ''' <summary>
    ''' Completes the selected point-number item, raises its Changed and LostFocus handlers,
    ''' prefills the new-point attributes and moves the selection on. Liste_erzwingen is passed to
    ''' the similar-number search. Neueingabe_erzwingen skips that search.
    ''' automatisch_Weiterspringen=False keeps the item selected. The last flag lets the new-point
    ''' field list matches even without a fitting LST, and it also overrides the Neubestimmung skip.
    ''' </summary>
    Private Sub PNR_Vervollständigen(
Optional ByVal Liste_erzwingen As Boolean = False,
Optional ByVal Neueingabe_erzwingen As Boolean = False,
Optional ByVal automatisch_Weiterspringen As Boolean = True,
Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)

        ' The flag is raised for the whole run. The reset after the Try also covers the error
        ' path.
        _PNR_wird_vervollständigt = True

        Try
            ' Nothing happens unless the DetailView has focus, so combobox input never triggers
            ' completion.
            If DetailView1.Focused Then ' Nur wenn Focus auf Detailview liegt, nicht bei Comboboxeinträgen.
                Aktualisiere_Detailview_Werte()
                Dim _Itm As Renvaren.Controls.DetailView.Item
                _Itm = DetailView1.SelectedItem
                If _Itm Is txtPNR_1 _
                OrElse _Itm Is txtPNR_2 _
                OrElse _Itm Is txtPNR_3 _
                OrElse _Itm Is txtPNR_4 _
                OrElse _Itm Is txtPNR_N Then
                    ' For the new-point field, the increment/OA automatic runs first, based on the
                    ' previous point's number, or 0 for the first point. If it reports completion,
                    ' the search is skipped, but prefilling and advancing still run.
                    If _Itm Is txtPNR_N Then
                        If Position_aktuell > 0 Then
                            If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, _Neupunkte(Position_aktuell - 1).PNR) Then
                                ' Inkrement ist fertig.
                                GoTo _PNR_Vervollständigen_unterdrückt
                            End If
                        Else
                            If PNR_Eingabefeld_Inkrement_und_OA_Automatik(txtPNR_N, cmbOA, 0) Then
                                ' Inkrement ist fertig.
                                GoTo _PNR_Vervollständigen_unterdrückt
                            End If
                        End If
                    End If
                    If _Itm Is txtPNR_N Then
                        ' The point code chosen in the combobox decides what happens next.
                        ' Ignorieren always skips completion, and Neubestimmung skips it unless
                        ' listing without a matching LST was requested. Kontrollpunkt and any
                        ' other code go on to complete.
                        Select Case Me.Punktcode_in_Combobox
                            Case Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                                If übereinstimmende_PNR_auch_ohne_passenden_LST_listen = False Then GoTo _PNR_Vervollständigen_unterdrückt
                            Case Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                                GoTo _PNR_Vervollständigen_unterdrückt
                            Case Berechnungsschritt.mögliche_Punktcodes.Kontrollpunkt
                                GoTo _PNR_Vervollständigen
                        End Select
                    End If

_PNR_Vervollständigen:
                    _Verarbeite_Tastendruck = True
                    If _Itm.Text <> "" AndAlso _Itm.Text <> "0" Then 'Zwei Vergleiche, um nicht versehentlich Buchstabeneingaben abzufragen.
                        'PNR wurde eingegeben
                        If Not Neueingabe_erzwingen Then
                            'nach ähnlichen PNR suchen
                            If _Itm Is txtPNR_N Then

                                ' The new-point field passes the LST override to the
                                ' similar-number search. The input fields below pass their Tag
                                ' instead, together with different fixed options.
                                _Itm.Value = Funktionen.Ermittle_Ähnliche_PNR(_Itm.Value, Nothing, True, Liste_erzwingen, False, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, False)
                            Else
                                _Itm.Value = Funktionen.Ermittle_Ähnliche_PNR(_Itm.Value, Nothing, True, Liste_erzwingen, True, "", False, _Itm.Tag)
                            End If
                        End If
                        If _Itm.Text = "" Then
                            _Itm.Value = "0" 'Ermöglicht ENTER-Aufruf-Abfrage.
                        End If
                    End If

                    _Verarbeite_Tastendruck = False
                    _PNR_wird_vervollständigt = False

                    ' Changed and LostFocus are raised by hand because the value was set in code.
                    ' Both jump targets above bypass this step.
                    Dim myE As New Renvaren.Controls.DetailView.ItemEventArgs
                    _Itm.OnChanged(_Itm, myE)
                    _Itm.OnLostFocus(_Itm, myE)

_PNR_Vervollständigen_unterdrückt:
                    If _Itm Is txtPNR_N Then
                        ' Prefilling happens only when the value differs from the last one
                        ' prefilled, so pressing Enter again does not overwrite attribute edits
                        ' made in the meantime.
                        If _PNR_N_zuletzt_in_Vervollständigung Is Nothing OrElse Not (_PNR_N_zuletzt_in_Vervollständigung = _Itm.Value) Then
                            _PNR_N_zuletzt_in_Vervollständigung = _Itm.Value
                            PNR_Eigenschaftsfelder_vorbelegen(CType(_Itm.Value, String), CType(_Itm.Tag, Boolean) _
                                                              , txtSY, txtABM, cmbOA, txtGST, txtKST, txtDES)
                        End If
                    End If

                    ' The selection advances in this order: txtPNR_1, txtPNR_2, txtPNR_3,
                    ' txtPNR_4, cmdSeiteWechseln. The new-point field hands focus to cmdHinzu. An
                    ' empty or "0" value keeps the item selected.
                    If automatisch_Weiterspringen Then
                        'Beim Anklicken von PNR:Label soll kein Weiterspringen stattfinden!
                        If _Itm.Text <> "" AndAlso _Itm.Text <> "0" Then
                            _Verarbeite_Tastendruck = True
                            If _Itm Is txtPNR_1 Then
                                DetailView1.SelectedItem = txtPNR_2
                            ElseIf _Itm Is txtPNR_2 Then
                                DetailView1.SelectedItem = txtPNR_3
                            ElseIf _Itm Is txtPNR_3 Then
                                DetailView1.SelectedItem = txtPNR_4
                            ElseIf _Itm Is txtPNR_4 Then
                                DetailView1.SelectedItem = cmdSeiteWechseln
                            ElseIf _Itm Is txtPNR_N Then
                                cmdHinzu.Focus() ' Neupunkelfelder verlassen.
                            End If
                            _Verarbeite_Tastendruck = False
                        Else
                            DetailView1.SelectedItem = _Itm
                        End If
                    Else
                        DetailView1.SelectedItem = _Itm
                        ' Es wurde eine vorgegebene PNR vervollständigt.
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception is shown in an error dialog. The flag reset below still runs
            ' afterwards.
            Funktionen.Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try

        _PNR_wird_vervollständigt = False

    End Sub

    ''' <summary>
    ''' Calls UpdateControl so the DetailView writes its edits into the items, then restores the
    ''' previously selected item. By default, the key-processing flag is raised during the update.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
        If Events_ignorieren Then _Verarbeite_Tastendruck = True
        Dim _Itm As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = _Itm
        If Events_ignorieren Then _Verarbeite_Tastendruck = False
    End Sub

    ''' <summary>
    ''' Moves to the next item only if no point-number field is left empty or "0". AndAlso binds
    ''' tighter than OrElse, so each test blocks only when that field is selected and empty. The
    ''' first test also blocks when txtPNR_1 was the last selected control. After moving, an empty
    ''' field recorded in _Zuletzt_Selektiertes_Control is selected again, and the record is cleared
    ''' only when nothing sends the selection back.
    ''' </summary>
    Private Sub Nächstes_Control()
        Aktualisiere_Detailview_Werte()
        If DetailView1.SelectedItem IsNot txtPNR_1 AndAlso Not _Zuletzt_Selektiertes_Control Is txtPNR_1 OrElse
txtPNR_1.Text.Trim <> "0" AndAlso txtPNR_1.Text.Trim <> "" Then
            If DetailView1.SelectedItem IsNot txtPNR_2 OrElse
txtPNR_2.Text.Trim <> "0" AndAlso txtPNR_2.Text.Trim <> "" Then
                If DetailView1.SelectedItem IsNot txtPNR_3 OrElse
txtPNR_3.Text.Trim <> "0" AndAlso txtPNR_3.Text.Trim <> "" Then
                    If DetailView1.SelectedItem IsNot txtPNR_4 OrElse
txtPNR_4.Text.Trim <> "0" AndAlso txtPNR_4.Text.Trim <> "" Then
                        If DetailView1.SelectedItem IsNot txtPNR_N OrElse
txtPNR_N.Text.Trim <> "0" AndAlso txtPNR_N.Text.Trim <> "" Then
                            ' cmbOA is the last attribute field, so focus leaves the DetailView
                            ' for cmdHinzu.
                            If DetailView1.SelectedItem Is Me.cmbOA Then
                                'ENTER-Wechsel passiert nur auf Detailview und nicht auf Comboboxen, z.B. cmbOA (=> nicht mehr notwendig).
                                Me.cmdHinzu.Focus()
                            Else
                                Detailview_Focus_NächstesControl(DetailView1, False, True, False)

                                'Schrittweises Weiterleiten
                                If _Zuletzt_Selektiertes_Control Is txtPNR_1 Then
                                    If txtPNR_1.Text.Trim = "0" OrElse
txtPNR_1.Text.Trim = "" Then
                                        DetailView1.SelectedItem = txtPNR_1
                                        Exit Sub
                                    End If
                                End If
                                If _Zuletzt_Selektiertes_Control Is txtPNR_2 Then
                                    If txtPNR_2.Text.Trim = "0" OrElse
txtPNR_2.Text.Trim = "" Then
                                        DetailView1.SelectedItem = txtPNR_2
                                        Exit Sub
                                    End If
                                End If
                                If _Zuletzt_Selektiertes_Control Is txtPNR_3 Then
                                    If txtPNR_3.Text.Trim = "0" OrElse
txtPNR_3.Text.Trim = "" Then
                                        DetailView1.SelectedItem = txtPNR_3
                                        Exit Sub
                                    End If
                                End If
                                If _Zuletzt_Selektiertes_Control Is txtPNR_4 Then
                                    If txtPNR_4.Text.Trim = "0" OrElse
txtPNR_4.Text.Trim = "" Then
                                        DetailView1.SelectedItem = txtPNR_4
                                        Exit Sub
                                    End If
                                End If
                                If _Zuletzt_Selektiertes_Control Is txtPNR_N Then
                                    If txtPNR_N.Text.Trim = "0" OrElse
txtPNR_N.Text.Trim = "" Then
                                        DetailView1.SelectedItem = txtPNR_N
                                        Exit Sub
                                    End If
                                End If
                                _Zuletzt_Selektiertes_Control = Nothing
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves one item backwards (first argument True) and forgets the last selected control, so
    ''' Nächstes_Control does not send the selection back afterwards.
    ''' </summary>
    Private Sub Vorheriges_Control()
        Detailview_Focus_NächstesControl(DetailView1, True, True, False)
        _Zuletzt_Selektiertes_Control = Nothing
    End Sub


#Region "Tachymeter und GNSS"


    ''' <summary>
    ''' Disposes any existing point-matrix form and creates a fresh one if the reference is Nothing.
    ''' It then shows the form modally over all points, with the key-processing flag raised while
    ''' the dialog is open.
    ''' </summary>
    Private Sub Neupunkt_aus_Grafik_wählen()

        'Neuen Dialog oder Dialog "Neupunkt_aus_Grafik_wählen" offen lassen?
        Form_Dispose_x86(myfrmPunktmatrix)

        If myfrmPunktmatrix Is Nothing Then
            Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        With Globale_Objekte.myfrmPunktmatrix

            _Verarbeite_Tastendruck = True

            .ReInit(Globale_Objekte.Punkte, 1, True, False, False, Nothing, 0, Berechnung.Typdefinitionen.Dateibeginn)
            Berechnungszoom_initialisieren()
            'Bricht bei Verschieben.BackColor ab, wenn mit "eigenem Dialog" gearbeitet wird. sollte aber weiter verschoben werden können.
            .ShowDialog()

            _Verarbeite_Tastendruck = False

        End With

        ' The chosen points are read after the modal dialog has closed.
        Dim Punkt As List(Of frmPunktmatrix.Gewählter_Punkt) = Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' Only a choice of exactly one point is taken over. Tag records whether it is an existing
        ' point, and the new-point field is reselected whatever was chosen.
        If Punkt.Count = 1 Then
            txtPNR_N.Value = Punkt(0).eg.Punktnummer
            txtPNR_N.Tag = Punkt(0).ist_Altpunkt
        End If

        DetailView1.SelectedItem = txtPNR_N
    End Sub

#End Region

End Class
