' Handles the keyboard, loading and list filling for a parameter form built around DetailView1 and
' the OK and Cancel buttons. KeyDown and KeyPress first drop a key the DetailView has already
' marked as handled. They then forward keys to whichever GNSS sub-control is showing, and only
' otherwise run the form's own handling. That handling covers remapped Tab and function keys,
' cursor movement between the view items and the buttons, and page help. Load reads the height and
' position status XML in parallel, then calls Laden and applies first-open defaults.
' Projekt_LST_hinzu and Projekt_HST_hinzu resolve a status by name and add it to both the project
' list and its combobox.
Imports NorbeTia.Basis
Imports NorbeTia.GNSS.Internet
Imports NorbeTia.GNSS.RTK
Imports Renvaren.Controls.DetailView

Partial Public Class frmParameter
    Inherits MideVo_Controls.Form

#Region "Eigenschaften"


#End Region


#Region "Ereignisse"


#End Region

#Region "Tastatur"
#End Region

#Region "Sonstige Events"
    Private Sub frmParameter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown
        ' The DetailView sets Key_handled when it has consumed a key itself; the flag is reset
        ' here so the next key is processed again, and this key is not handled twice.
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' While a GNSS sub-control is shown, it receives every key and the form's own handling is
        ' skipped. The flags are checked in this order, so only the first true one gets the key.
        If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then
            _ctrlGNSS_allgemeine_Einstellungen.KeyDown(sender, e)
            Exit Sub
        End If
        If _GNSS_Internetprofil_wird_angezeigt Then
            _ctrlGNSS_Internetzugang.KeyDown(sender, e)
            Exit Sub
        End If
        If _GNSS_RTK_Profil_wird_angezeigt Then
            _ctrlGNSS_RTK_Profil.KeyDown(sender, e)
            Exit Sub
        End If

#Region "TAB-Handling"

        ' A key other than the real Tab that Bereinige_Keycode maps to Taste_TAB is re-sent as a
        ' genuine Tab, with the SendKeys "+" prefix when Shift is held. The Tab branches below
        ' then handle it on the next event. Excluding Keys.Tab keeps the re-sent key from being
        ' re-sent again.
        If e.KeyCode <> Keys.Tab AndAlso
                Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "")) & "{TAB}")
            Exit Sub
        End If
#End Region

#Region "F8_F9_F10-Handling"
        ' F8 and F9 call the same page-switching helper, with False and True respectively.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
            Exit Sub
        End If
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
            Exit Sub
        End If

        ' F10 behaves like a click on OK, but only while OK is enabled.
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Enabled Then cmdOK_Click(cmdOK, New EventArgs())
            Exit Sub
        End If
#End Region

#Region "Standard-Cursortasten-Handhabung"
        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            If DetailView1.Focused Then
                ' With an open combobox dropdown, e.Handled stays False, so Down moves through the
                ' dropdown list instead of to the next item.
                If e.KeyCode = Keys.Down AndAlso
                    Detailview_Combobox_selektiert(DetailView1) AndAlso
                    CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    ' Ist bereits nach unten gescrollt - nichts unternehmen
                Else
                    e.Handled = True
                    ' The helper returns False when there is no further item to move to. Focus
                    ' then leaves the view for OK, or for Cancel if OK is disabled.
                    If Detailview_Focus_NächstesControl(DetailView1, False, True, False) = False Then
                        If cmdOK.Enabled Then
                            cmdOK.Focus()
                        ElseIf cmdAbbrechen.Enabled Then
                            cmdAbbrechen.Focus()
                        End If
                    End If
                End If
                Exit Sub
            ElseIf cmdOK.Focused Then
                ' Forward navigation cycles from OK to Cancel, and from Cancel back into the view.
                ' OK skips straight back into the view when Cancel is disabled.
                If cmdAbbrechen.Enabled Then
                    cmdAbbrechen.Focus()
                Else
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, -1)
                End If
                e.Handled = True
            ElseIf cmdAbbrechen.Focused Then
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, -1)
                e.Handled = True
            End If
        End If

        ' Mirrors the forward case in reverse. Leaving the top of the view goes to Cancel first
        ' and then OK, and from Cancel or OK focus moves back into the view with the third
        ' argument True instead of False.
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            If DetailView1.Focused Then
                If e.KeyCode = Keys.Up AndAlso
                        Detailview_Combobox_selektiert(DetailView1) AndAlso
                        CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    ' Ist bereits nach unten gescrollt - nichts unternehmen
                Else
                    e.Handled = True
                    If Detailview_Focus_NächstesControl(DetailView1, True, True, False) = False Then
                        If cmdAbbrechen.Enabled Then
                            cmdAbbrechen.Focus()
                        ElseIf cmdOK.Enabled Then
                            cmdOK.Focus()
                        End If
                    End If
                End If
                Exit Sub
            ElseIf cmdOK.Focused Then
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, True, -1)
            ElseIf cmdAbbrechen.Focused Then
                If cmdOK.Enabled Then
                    cmdOK.Focus()
                Else
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, True, -1)
                End If
            End If
        End If

        ' Left and Right toggle between OK and Cancel when either has focus. Inside the view they
        ' move sideways along the new, edit and delete rows of the INET and RTK profiles, and from
        ' the two cmdmittl buttons into their text fields.
        If e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right Then
            If cmdOK.Focused OrElse cmdAbbrechen.Focused Then
                If cmdOK.Focused AndAlso cmdAbbrechen.Enabled Then
                    cmdAbbrechen.Focus()
                ElseIf cmdAbbrechen.Focused AndAlso cmdOK.Enabled Then
                    cmdOK.Focus()
                End If
            ElseIf DetailView1.Focused Then
                If DetailView1.SelectedItem Is cmdGNSS_INET_neu Then
                    If e.KeyCode = Keys.Right AndAlso cmdGNSS_INET_bearbeiten.Enabled Then
                        cmdGNSS_INET_bearbeiten.SetFocus()
                        e.Handled = True
                    End If
                ElseIf DetailView1.SelectedItem Is cmdGNSS_INET_bearbeiten Then
                    ' From an edit button, focus moves to new or delete without an Enabled check.
                    ' Moves onto the edit button itself require it to be enabled.
                    If e.KeyCode = Keys.Left Then
                        cmdGNSS_INET_neu.SetFocus()
                    Else
                        cmdGNSS_INET_löschen.SetFocus()
                    End If
                    e.Handled = True
                ElseIf DetailView1.SelectedItem Is cmdGNSS_INET_löschen Then
                    If e.KeyCode = Keys.Left AndAlso cmdGNSS_INET_bearbeiten.Enabled Then
                        cmdGNSS_INET_bearbeiten.SetFocus()
                        e.Handled = True
                    End If
                ElseIf DetailView1.SelectedItem Is cmdGNSS_RTK_neu Then
                    If e.KeyCode = Keys.Right AndAlso cmdGNSS_RTK_bearbeiten.Enabled Then
                        cmdGNSS_RTK_bearbeiten.SetFocus()
                        e.Handled = True
                    End If
                ElseIf DetailView1.SelectedItem Is cmdGNSS_RTK_bearbeiten Then
                    If e.KeyCode = Keys.Left Then
                        cmdGNSS_RTK_neu.SetFocus()
                    Else
                        cmdGNSS_RTK_löschen.SetFocus()
                    End If
                    e.Handled = True
                ElseIf DetailView1.SelectedItem Is cmdGNSS_RTK_löschen Then
                    If e.KeyCode = Keys.Left AndAlso cmdGNSS_RTK_bearbeiten.Enabled Then
                        cmdGNSS_RTK_bearbeiten.SetFocus()
                        e.Handled = True
                    End If
                ElseIf DetailView1.SelectedItem Is cmdmittlRechtswert Then
                    If e.KeyCode = Keys.Right AndAlso txtmittlRechtswert.Enabled Then
                        txtmittlRechtswert.SetFocus()
                        e.Handled = True
                    End If
                ElseIf DetailView1.SelectedItem Is cmdmittlGelHöhe Then
                    If e.KeyCode = Keys.Right AndAlso txtmittlGelHöhe.Enabled Then
                        txtmittlGelHöhe.SetFocus()
                        e.Handled = True
                    End If
                End If
            End If
        End If
#End Region

#Region "Home-End-Handling"

        If e.KeyCode = Keys.[End] Then
            ' In an input field, End is left to the field itself. Everywhere else it jumps to OK,
            ' or to Cancel when OK is disabled.
            If DetailView_Eingabefeld_selektiert(DetailView1) Then
                Exit Sub
            Else
                If cmdOK.Enabled Then
                    cmdOK.Focus()
                Else
                    cmdAbbrechen.Focus()
                End If
                e.Handled = True
            End If

        End If
#End Region

#Region "F12-Handling - Bildschirmtastatur"
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F12 Then
            e.Handled = True
            Dim I As Item = DetailView1.SelectedItem


            ' Only the serial number field opens the on-screen keyboard, and the returned text
            ' replaces the field's text. On any other item F12 is still marked handled and has no
            ' effect.
            If I Is txtGNSS_Seriennummer Then
                I.Text = Bildschirmtastatur_anzeigen(CType(I, ItemTextBox_MideVo).Beschreibung_OnScreen_Tastatur,
                                                     I.Text, False, 0, "{0}", False, False, False, False)
            End If


        End If
#End Region

#Region "F1-Handling - Hilfe"
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            e.Handled = True
            ' The help file is chosen by page index 0 to 4. Any other index shows nothing, but the
            ' key is still consumed.
            If DetailView1.CurrentPageIndex = 0 Then RTF_anzeigen("Parameter_Grundeinstellungen.rtf",
                                                                  Me, Nothing)
            If DetailView1.CurrentPageIndex = 1 Then RTF_anzeigen("Parameter_GNSS.rtf", Me, Nothing)
            If DetailView1.CurrentPageIndex = 2 Then RTF_anzeigen("Parameter_Polar.rtf", Me, Nothing)
            If DetailView1.CurrentPageIndex = 3 Then RTF_anzeigen("Parameter_Lagesysteme.rtf",
                                                                  Me, Nothing)
            If DetailView1.CurrentPageIndex = 4 Then RTF_anzeigen("Parameter_Höhensysteme.rtf",
                                                                  Me, Nothing)
            Exit Sub
        End If
#End Region
    End Sub

    Private Sub frmParameter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' While the selection aid is shown, KeyPress returns before any other check.
        If _Auswahlhilfe_angezeigt Then Exit Sub

        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        If _GNSS_allgemeine_Einstellungen_werden_angezeigt Then
            _ctrlGNSS_allgemeine_Einstellungen.KeyPress(sender, e)
            Exit Sub
        End If
        If _GNSS_Internetprofil_wird_angezeigt Then
            _ctrlGNSS_Internetzugang.KeyPress(sender, e)
            Exit Sub
        End If
        If _GNSS_RTK_Profil_wird_angezeigt Then
            _ctrlGNSS_RTK_Profil.KeyPress(sender, e)
            Exit Sub
        End If


        ' Escape acts as a Cancel click when Cancel is enabled. There is no Exit Sub, so the
        ' checks below still run for this key character.
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            If cmdAbbrechen.Enabled Then cmdAbbrechen_Click(cmdAbbrechen, Nothing)
        End If

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If DetailView1.Focused Then
                ' On a combobox, a closed dropdown keeps Enter for itself. An open dropdown on
                ' cmbLST or cmbHST sends focus to OK. Other open dropdowns fall through and
                ' advance to the next item.
                If Detailview_Combobox_selektiert(DetailView1) Then
                    If CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                        If DetailView1.SelectedItem Is cmbLST OrElse
                                DetailView1.SelectedItem Is cmbHST Then
                            e.Handled = True
                            cmdOK.Focus()
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
                ' Link items are left alone so they can react to Enter themselves. Every other
                ' item advances to the next control, or to OK at the end.
                If DetailView1.SelectedItem IsNot Nothing AndAlso
                        ((TypeOf DetailView1.SelectedItem Is ItemLink_MideVo) OrElse
                        (TypeOf DetailView1.SelectedItem Is ItemLink)) Then
                Else
                    ' If either tachymeter combobox is dropped down, the shared LostFocus handler
                    ' is called directly before the selection moves on.
                    If (DetailView1.SelectedItem Is cmbTachymeterSchnittstelle AndAlso cmbTachymeterSchnittstelle.DroppedDown) OrElse
                            (DetailView1.SelectedItem Is cmbTachymetertyp AndAlso cmbTachymetertyp.DroppedDown) Then
                        cmbTachymeterSchnittstelle_LostFocus(DetailView1.SelectedItem, New ItemEventArgs())
                    End If
                    If Detailview_Focus_NächstesControl(DetailView1, False, True, False) = False Then cmdOK.Focus()
                    e.Handled = True
                End If
            End If

        End If
        If DetailView1.SelectedItem Is txtPNR_als_nächstes Then
            PNR_Eingabefeld_verarbeite_Tastendruck(
                e.KeyChar, DetailView1.SelectedItem, e.Handled, True, False, False, 1)
        Else
            ' When the current culture uses a comma as decimal separator, a typed "." is swallowed
            ' and replaced by ",". For example, "1.5" typed under such a culture arrives as "1,5".
            If e.KeyChar = "." Then
                If Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                    e.Handled = True
                    Funktionen.SendKeys(",")
                Else
                End If
            End If
        End If
    End Sub


#End Region

    Private Sub frmParameter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Skalieren(Me, 0, 0)
        ' Parallel.For over 0 and 1 runs both XML reads concurrently and returns only after both
        ' have finished, so Laden and everything after it run with both reads complete.
        Parallel.For(0, 2, Sub(iThread As Integer)
                               Select Case iThread
                                   Case 0
                                       Höhenstati_XML_einlesen()
                                   Case 1
                                       Lagestaten_XML_einlesen()
                               End Select
                           End Sub)


        Laden()
        ' KeyPreview lets the form's key handlers see keys before the focused child control does.
        Me.KeyPreview = True


        ' The default values are applied only on the project's first opening, and after Laden has
        ' run.
        If Parameter.Projekt_erstmalig_in_GEO_geöffnet = True Then
            'Dann die Vorgabe-Werte laden.

            Polare_Einstellungen_mit_Standardeinstellungen_vorbelegen()
            GNSS_Einstellungen_mit_Standardeinstellungen_vorbelegen()
            Disto_Einstellungen_mit_Standardeinstellungen_vorbelegen()
        Else
        End If
        prüfe_ob_optionale_LSTs_möglich()

        DetailView1.SelectedItem = cmbLST
    End Sub

    Private Sub prüfe_ob_optionale_LSTs_möglich()
        ' The selection button is enabled only when cmbLST holds more than one entry. With exactly
        ' one entry it is disabled.
        If cmbLST.Items.Length > 1 Then
            cmdAuswahl.Enabled = True
        Else
            cmdAuswahl.Enabled = False
        End If
    End Sub


    Private Sub Projekt_LST_hinzu(LST_Bezeichnung As String)

        ' A name already in cmbLST is ignored, compared with surrounding spaces trimmed on both
        ' sides. This prevents duplicate entries in the list and the combobox.
        If cmbLST.Items.Length > 0 Then
            For i As Integer = 0 To cmbLST.Items.Length - 1
                If cmbLST.Items(i).ToString.Trim = LST_Bezeichnung.Trim Then
                    Exit Sub
                End If
            Next
        End If
        Dim ls As Lagestatus = Nothing
        If _Lagestaten_aus_XML.Count > 0 Then
            For i As Integer = 0 To _Lagestaten_aus_XML.Count - 1
                If _Lagestaten_aus_XML(i).LST.Trim = LST_Bezeichnung.Trim Then
                    ls = _Lagestaten_aus_XML(i)
                    Exit For
                End If
            Next
        End If

        ' The loop runs even after an XML match, so an entry from Parameter.Lagestati with the
        ' same name replaces the XML one.
        For Each l In Parameter.Lagestati
            If l.LST.Trim = LST_Bezeichnung.Trim Then
                ls = l
                Exit For
            End If
        Next
        ' With no match anywhere, a new status is created. It uses the lokal mapping rule, zero
        ' for mittlere_Gelände_Höhe and mittlerer_Rechtswert, and the Fehlergrenze of the first
        ' XML entry when the XML list is not empty.
        If ls Is Nothing Then
            ls = New Lagestatus
            ls.LST = LST_Bezeichnung
            ls.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal
            ls.mittlere_Gelände_Höhe = 0
            ls.mittlerer_Rechtswert = 0
            If _Lagestaten_aus_XML.Count > 0 Then
                ls.Fehlergrenze = _Lagestaten_aus_XML(0).Fehlergrenze
            Else
            End If
        Else
        End If

        ' The resolved status and its name are added in the same call, so the project list and
        ' cmbLST grow together.
        _Lagestaten_Projekt.Add(ls)
        cmbLST.Add(ls.LST)
    End Sub


    Private Sub Projekt_HST_hinzu(HST_Bezeichnung As String)

        ' As with LST, an existing combobox entry with the same trimmed name stops the method
        ' before anything is added.
        If cmbHST.Items.Length > 0 Then
            For i As Integer = 0 To cmbHST.Items.Length - 1
                If cmbHST.Items(i).ToString.Trim = HST_Bezeichnung.Trim Then
                    Exit Sub
                End If
            Next
        End If
        Dim hs As Höhenstatus = Nothing
        If _Höhenstaten_aus_XML.Count > 0 Then
            For i As Integer = 0 To _Höhenstaten_aus_XML.Count - 1
                If _Höhenstaten_aus_XML(i).HST.Trim = HST_Bezeichnung.Trim Then
                    hs = _Höhenstaten_aus_XML(i)
                    Exit For
                End If
            Next
        Else
        End If

        ' Unlike the LST lookup, Parameter.Höhenstati is consulted only when the XML list has no
        ' match, so an XML entry takes precedence here.
        If hs Is Nothing Then
            For Each h In Parameter.Höhenstati
                If h.HST.Trim = HST_Bezeichnung.Trim Then
                    hs = h
                    Exit For
                End If
            Next
            If hs Is Nothing Then
                ' A status found nowhere gets the given name as both HST and Bezeichner.
                hs = New Höhenstatus
                hs.HST = HST_Bezeichnung
                hs.Bezeichner = HST_Bezeichnung
            End If
        End If

        _Höhenstaten_Projekt.Add(hs)
        cmbHST.Add(hs.HST)
    End Sub
End Class
