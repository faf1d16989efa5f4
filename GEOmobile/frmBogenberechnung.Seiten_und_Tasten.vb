' Ties the form's two-page DetailView to its input flow, its save indicator and its keyboard
' control. Page 0 collects three point numbers, and page 1 stays open only when all three are set,
' distinct and the calculation is not flagged Radientoleranz_überschritten. Point numbers come
' either from typing or from the frmPunktmatrix dialog shared through Globale_Objekte; its
' selection is written back into txtPNR_1 to txtPNR_3, and once all three are chosen Berechnen
' runs. KeyDown and KeyPress map function keys, arrows, Tab, Enter, Esc and letter shortcuts onto
' the same handlers, and both return early while the selection help is shown or when
' DetailView1.Key_handled is set. On Closing, calculations whose IDs were collected are deleted
' from the database unless saving is active.
Imports System.ComponentModel
Imports NorbeTia.Formeln


Partial Public Class frmBogenberechnung
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Setting this redraws the two title-bar icon pairs: the disk images are always reset, and the
    ''' second image of each pair shows yes or no. It beeps only on a later assignment while the
    ''' form is visible.
    ''' </summary>
    Private Property Speichern_aktiv() As Boolean
        'Speichern-Button in Titelleiste
        Get
            Return _Speichern_aktiv
        End Get
        Set(ByVal value As Boolean)
            _Speichern_aktiv = value
            ItemPicture_Speichern1.Image = Image_Speichern_Titelleiste_Disk
            ItemPicture_Speichern11.Image = Image_Speichern_Titelleiste_Disk
            If _Speichern_aktiv Then
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Ja
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Ja
            Else
                ItemPicture_Speichern2.Image = Image_Speichern_Titelleiste_Nein
                ItemPicture_Speichern12.Image = Image_Speichern_Titelleiste_Nein
            End If
            ' The first assignment only marks the status as initialised, so setting the initial
            ' value stays silent and only later changes beep.
            If Me.Visible = True And _Speichern_Status_initialisiert = True Then
                Beep()
            End If
            _Speichern_Status_initialisiert = True
            ' Refreshes the DetailView so the changed title-bar images are drawn straight away.
            Me.DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' OK and Cancel are hidden on page 0. Entering page 1 is checked, and any failure returns to
    ''' page 0 with a message and selects the field to correct.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        'Buttons für Speichern und Abbrechen auf der ersten Seite unsichtbar machen
        Dim Buttons_anzeigen As Boolean = Not Me.DetailView1.Pages(0).IsCurrent
        Me.cmdAbbrechen.Visible = Buttons_anzeigen
        Me.cmdOK.Visible = Buttons_anzeigen

        If Me.DetailView1.Pages(1).IsCurrent = True Then
            'Abfrage, ob alle drei Punkte festgelegt sind
            If _Punkt(0) Is Nothing OrElse _Punkt(1) Is Nothing OrElse _Punkt(2) Is Nothing Then
                Me.DetailView1.Pages(0).Show()
                Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie erst die Ausgangspunkte fest.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                ' Selects the first missing point field; for example, with point 0 set and point 1
                ' missing, txtPNR_2 is selected even if point 2 is also missing.
                If _Punkt(0) Is Nothing Then
                    Me.DetailView1.SelectedItem = Me.txtPNR_1
                ElseIf _Punkt(1) Is Nothing Then
                    Me.DetailView1.SelectedItem = Me.txtPNR_2
                Else
                    Me.DetailView1.SelectedItem = Me.txtPNR_3
                End If
            ElseIf _Punkt(0).Punktnummer = _Punkt(1).Punktnummer OrElse
                   _Punkt(0).Punktnummer = _Punkt(2).Punktnummer OrElse
                   _Punkt(1).Punktnummer = _Punkt(2).Punktnummer Then
                ' Any equal pair sends the user back; for example, 17, 20, 17 matches the
                ' first-and-third test, and txtPNR_1 is selected whichever pair matched.
                Me.DetailView1.Pages(0).Show()
                Messagebox_mit_Standardbuttons_anzeigen("Punktnummer mehrfach angegeben - bitte überprüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                Me.DetailView1.SelectedItem = Me.txtPNR_1
            ElseIf _Berechnung IsNot Nothing AndAlso _Berechnung.Status = Formeln.ZwischenPunktberechnung.StatusCodes.Radientoleranz_überschritten Then
                Me.DetailView1.Pages(0).Show()
                Messagebox_mit_Standardbuttons_anzeigen("Radientoleranz überschritten - bitte die Ausgangspunkte überprüfen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                Me.DetailView1.SelectedItem = Me.txtPNR_1
            Else
                ' Clears the remembered control so that work on page 1 starts fresh at the
                ' new-point type combobox.
                _Zuletzt_Selektiertes_Control = Nothing
                Me.DetailView1.SelectedItem = Me.cmbNeupunktArt
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the shared point dialog for the first field and fills as many of the three fields as
    ''' the dialog returns, moving the selection past each filled field.
    ''' </summary>
    Private Sub cmdPNR_1_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_1.Clicked
        'frmPunktmatrix aufrufen
        _Verarbeite_Tastendruck = True
        ' If the shared reference is Nothing after disposal, a new dialog instance is created
        ' before ReInit.
        Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)
        If Globale_Objekte.myfrmPunktmatrix Is Nothing Then
            Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If
        Globale_Objekte.myfrmPunktmatrix.ReInit(Globale_Objekte.Punkte, 3, True, False, True, New String() {"BA", "M", "BE"}, 0, Berechnung.Typdefinitionen.Dateibeginn)
        Globale_Objekte.myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        'Punktnummern anzeigen
        Dim PNR As List(Of frmPunktmatrix.Gewählter_Punkt) = Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        ' With no points chosen, the selection returns to the first point field and the other
        ' fields are left as they are.
        If PNR.Count = 0 Then
            'wenn nichts gewählt, dann zurück auf die erste PNR
            Me.DetailView1.SelectedItem = Me.txtPNR_1
        ElseIf PNR.Count >= 1 Then
            Me.txtPNR_1.Value = PNR(0).eg.Punktnummer
            ' Tag keeps the ist_Altpunkt flag of the chosen point alongside its number.
            Me.txtPNR_1.Tag = PNR(0).ist_Altpunkt
            ' OnLostFocus is raised by hand so the field runs its usual leave processing for a
            ' value set in code. DetailView1 then takes focus before the selection moves on.
            Me.txtPNR_1.OnLostFocus(txtPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs())
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR_2
        End If
        If PNR.Count >= 2 Then
            Me.txtPNR_2.Value = PNR(1).eg.Punktnummer
            Me.txtPNR_2.Tag = PNR(1).ist_Altpunkt
            Me.txtPNR_2.OnLostFocus(txtPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs())
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR_3
        End If
        If PNR.Count >= 3 Then
            Me.txtPNR_3.Value = PNR(2).eg.Punktnummer
            Me.txtPNR_3.Tag = PNR(2).ist_Altpunkt
            Me.txtPNR_3.OnLostFocus(txtPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs())
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = cmdSeiteWechseln

            ' The calculation runs only once the dialog returned three points; with one or two,
            ' the selection waits on the next empty field.
            Berechnen()
        End If

    End Sub

    ''' <summary>
    ''' Shared handler for the second and third point buttons. It enforces the order of entry and
    ''' then lets the dialog pick the one point for the clicked button.
    ''' </summary>
    Private Sub cmdPNR_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPNR_2.Clicked, cmdPNR_3.Clicked
        'frmPunktmatrix aufrufen
        _Verarbeite_Tastendruck = True

        Form_Dispose_x86(Globale_Objekte.myfrmPunktmatrix)
        If Globale_Objekte.myfrmPunktmatrix Is Nothing Then
            Globale_Objekte.myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        End If

        Dim PNR1 As String = CType(Me.txtPNR_1.Value, String)
        Dim PNR2 As String = CType(Me.txtPNR_2.Value, String)
        Dim PNR3 As String = CType(Me.txtPNR_3.Value, String)

        ' A field counts as set only if its value is not Nothing, not empty and not "0"; for
        ' example, "0" in field 1 blocks both later buttons.
        Dim PNR1_gesetzt As Boolean = PNR1 IsNot Nothing AndAlso PNR1 <> "0" AndAlso PNR1 <> String.Empty
        Dim PNR2_gesetzt As Boolean = PNR2 IsNot Nothing AndAlso PNR2 <> "0" AndAlso PNR2 <> String.Empty
        Dim PNR3_gesetzt As Boolean = PNR3 IsNot Nothing AndAlso PNR3 <> "0" AndAlso PNR3 <> String.Empty

        'Vorhergehende Punktnummer sicherstellen
        Dim Ohne_Punkt_1 As Boolean = False
        ' The index is 1 for the second button and 2 for the third. It goes to ReInit and later
        ' picks the matching entry from the returned list.
        Dim Punktwahl_Index As Integer = 0
        If sender Is cmdPNR_2 Then
            Punktwahl_Index = 1
            If PNR1_gesetzt = False Then
                Ohne_Punkt_1 = True
            End If
        ElseIf sender Is cmdPNR_3 Then
            'Überprüfung, ob schon Punkt 1 und 2 gesetzt sind und damit Punkt Drei wählbar
            Punktwahl_Index = 2
            If PNR1_gesetzt = False OrElse PNR2_gesetzt = False Then
                Ohne_Punkt_1 = True
            End If
        End If
        ' The flag covers a missing point 2 as well, for the third button. _Verarbeite_Tastendruck
        ' is reset here because the early exit skips the reset further down.
        If Ohne_Punkt_1 = True Then
            Messagebox_mit_Standardbuttons_anzeigen("Bitte legen Sie die Punkte entsprechend der Reihenfolge fest.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            _Verarbeite_Tastendruck = False
            Exit Sub
        End If

        Globale_Objekte.myfrmPunktmatrix.ReInit(Globale_Objekte.Punkte, 1, True, False, False, New String() {"BA", "M", "BE"}, Punktwahl_Index, Berechnung.Typdefinitionen.Dateibeginn)


        ' The numbers already set are added in field order, so the returned list lines up with the
        ' fields and the clicked field's entry is read at Punktwahl_Index.
        If PNR1_gesetzt = True Then
            Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(PNR1)
        End If
        If PNR2_gesetzt = True Then
            Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(PNR2)
        End If
        If PNR3_gesetzt = True Then
            Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählten_Punkt_hinzufügen(PNR3)
        End If

        Globale_Objekte.myfrmPunktmatrix.ShowDialog()
        _Verarbeite_Tastendruck = False

        'Punktnummer anzeigen
        Dim PNR As List(Of frmPunktmatrix.Gewählter_Punkt) = Globale_Objekte.myfrmPunktmatrix.Punktwahl_Gewählte_Punkte
        Dim txtPNR As Renvaren.Controls.DetailView.Item

        If sender Is cmdPNR_2 Then
            txtPNR = txtPNR_2
        Else
            txtPNR = txtPNR_3
        End If

        ' If any point came back, the entry at the button's index fills its field, and the
        ' selection moves to txtPNR_3 or to the page-switch button. Otherwise focus returns to the
        ' same field.
        If PNR.Count > 0 Then
            txtPNR.Value = PNR(Punktwahl_Index).eg.Punktnummer
            txtPNR.Tag = PNR(Punktwahl_Index).ist_Altpunkt
            txtPNR.OnLostFocus(txtPNR, New Renvaren.Controls.DetailView.ItemEventArgs())
            Me.DetailView1.Focus()

            If txtPNR Is txtPNR_2 Then
                Me.DetailView1.SelectedItem = txtPNR_3
            Else
                Me.DetailView1.SelectedItem = cmdSeiteWechseln
            End If
        Else
            Me.DetailView1.Focus()
            Me.DetailView1.SelectedItem = txtPNR
        End If
    End Sub

    ''' <summary>
    ''' While saving is inactive, each calculation whose ID was collected is deleted, so two stored
    ''' IDs lead to two deleteBerechnung calls. The list and the edit state are always cleared,
    ''' whether or not anything was deleted.
    ''' </summary>
    Private Sub frmBogenberechnung_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If Not Speichern_aktiv AndAlso _Gespeicherte_Berechnungen_IDs.Count > 0 Then
            'Noch nicht gespeicherte Berechnungen aus DB löschen
            For i As Integer = 0 To _Gespeicherte_Berechnungen_IDs.Count - 1
                Globale_Objekte.SQL_Datenbankzugriff.deleteBerechnung(_Gespeicherte_Berechnungen_IDs(i))
            Next
        End If
        _Gespeicherte_Berechnungen_IDs.Clear()
        _Bearbeiten_Modus = False
        _Berechnung_zum_Bearbeiten = Nothing

        ' Drops the DetailView background image when the form closes.
        Me.DetailView1.BackgroundImage = Nothing
    End Sub

    Private Sub frmBogenberechnung_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Funktionstasten belegen

        If _Auswahlhilfe_angezeigt Then
            ' While the selection help is open, the form ignores keys here.
            Exit Sub
        End If

        ' Key_handled means the DetailView already processed this key. It is reset so the next key
        ' is handled normally.
        If Me.DetailView1.Key_handled = True Then
            Me.DetailView1.Key_handled = False
            Exit Sub
        End If

        ' A key that Bereinige_Keycode maps to Tab but that is not the real Tab key is sent again
        ' as Tab via SendKeys, with + for Shift, so it takes the normal Tab path below.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift, "+", "") & "{TAB}"))

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            'Mit der Status-Page verbundenes Verhalten der F-Tasten anpassen
            e.Handled = True
            ' F8 and F9 switch the DetailView page, differing only in the direction flag passed.
            Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(Me.DetailView1, True)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 acts as the page's forward button, the page switch on page 0 and OK on page 1,
            ' and only when that button is enabled.
            Select Case Me.DetailView1.CurrentPageIndex
                Case 0
                    If Me.cmdSeiteWechseln.Enabled Then
                        cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                Case 1
                    If Me.cmdOK.Enabled Then
                        cmdOK_Click(cmdOK, New EventArgs())
                    End If
            End Select

        Else
            ' Tab on a point field first completes the number with the first flag True. Execution
            ' then falls through to the Down/Tab block, which completes it again.
            If e.KeyData = Keys.Tab AndAlso Me.DetailView1.Focused = True Then
                'Behandlung um Steuerung Fokus von Punktnummern und Tffs zu steuern
                If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                   Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                   Me.DetailView1.SelectedItem Is txtPNR_3 Then
                    PNR_Vervollständigen(True, False, True)
                End If
            End If

            ' Down and unshifted Tab move forward, but an open combobox keeps Down for its own
            ' list. Outside the DetailView, focus cycles from OK to Cancel to the new-point type
            ' combobox.
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then
                'Steuerung Detailview-Item-Fokus
                If Me.DetailView1.Focused = True Then
                    If e.KeyCode = Keys.Down AndAlso Detailview_Combobox_selektiert(Me.DetailView1) AndAlso
                       (CType(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True) Then
                        '--> Durchschalten in Combobox
                    Else
                        e.Handled = True
                        'PNR vervollständigen. und zusätzlich zur Auswahl der zuküztchstegenden Punkte auch Koordinaten nachladen
                        If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                           Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                           Me.DetailView1.SelectedItem Is txtPNR_3 Then
                            ' Point fields move on through PNR_Vervollständigen rather than
                            ' Nächstes_Control, with the last flag True.
                            PNR_Vervollständigen(False, False, True)
                        Else
                            'e.handled auf true setzen kann vom Faktor Fingerbedienung übergangen werden.
                            'Daher auch hier explizit NExtfocus aufrufen.
                            Nächstes_Control()
                        End If

                    End If
                    Exit Sub
                ElseIf Me.cmdOK.Focused Then
                    e.Handled = True
                    Me.cmdAbbrechen.Focus()
                    Exit Sub
                ElseIf Me.cmdAbbrechen.Focused Then
                    e.Handled = True
                    Me.cmbNeupunktArt.SetFocus()
                    Exit Sub
                End If
            End If

            ' Up and Shift+Tab move backward. A point field is completed with the last flag False
            ' before Vorheriges_Control, and focus goes from Cancel to OK to txtKST.
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
                'Steuerung Detailview-Item-Focus
                If Me.DetailView1.Focused = True Then
                    If e.KeyCode = Keys.Up AndAlso Detailview_Combobox_selektiert(Me.DetailView1) AndAlso
                       (CType(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True) Then
                        '--> Durchschalten in Combobox
                    Else
                        e.Handled = True
                        If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                           Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                           Me.DetailView1.SelectedItem Is txtPNR_3 Then
                            'PNR vervollständigen. und zusätzlich zur Auswahl der zuküztchstegenden Punkte auch Koordinaten nachladen
                            PNR_Vervollständigen(False, False, False)
                            Vorheriges_Control()
                        Else
                            Vorheriges_Control()
                        End If
                    End If
                    Exit Sub
                ElseIf Me.cmdOK.Focused Then
                    e.Handled = True
                    Me.txtKST.SetFocus()
                    Exit Sub
                ElseIf Me.cmdAbbrechen.Focused Then
                    e.Handled = True
                    Me.cmdOK.Focus()
                    Exit Sub
                End If
            End If

            ' On a point field, F4 raises the matching button's Clicked event, and on txtPNR_N it
            ' selects a new point from the graphic. Any other item opens the selection help.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F4 AndAlso
               Me.DetailView1.Focused = True Then 'Nur, wenn der Fokus auf der Detailview liegt, ist F4 verfügbar
                If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                   Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                   Me.DetailView1.SelectedItem Is txtPNR_3 OrElse
                   Me.DetailView1.SelectedItem Is txtPNR_N Then
                    If Me.DetailView1.SelectedItem Is txtPNR_1 Then
                        cmdPNR_1.OnClicked(cmdPNR_1, New Renvaren.Controls.DetailView.ItemEventArgs())
                    ElseIf Me.DetailView1.SelectedItem Is txtPNR_2 Then
                        cmdPNR_2.OnClicked(cmdPNR_2, New Renvaren.Controls.DetailView.ItemEventArgs())
                    ElseIf Me.DetailView1.SelectedItem Is txtPNR_3 Then
                        cmdPNR_3.OnClicked(cmdPNR_3, New Renvaren.Controls.DetailView.ItemEventArgs())
                    Else
                        Neupunkt_aus_Grafik_wählen()
                    End If

                Else
                    Auswahlhilfe_anzeigen()
                End If
            End If

            ' End jumps to the page's forward button, except while an input field is selected,
            ' where the key is left alone.
            If e.KeyCode = Keys.End Then
                If DetailView_Eingabefeld_selektiert(DetailView1) Then
                    Exit Sub
                End If
                Select Case Me.DetailView1.CurrentPageIndex
                    Case 0
                        cmdSeiteWechseln.SetFocus()
                    Case 1
                        cmdOK.Focus()
                End Select
                e.Handled = True
            End If

            ' F1 shows the help text that matches the current page.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                If Me.DetailView1.CurrentPageIndex = 0 Then
                    RTF_anzeigen("Kreisbogenberechnung_Altpunkte.rtf", Me, Nothing)
                ElseIf Me.DetailView1.CurrentPageIndex = 1 Then
                    RTF_anzeigen("Kreisbogenberechnung_Neupunkte.rtf", Me, Nothing)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Character-level handling: Esc, Enter, the n and z shortcuts, typing into point fields, and
    ''' decimal-point conversion.
    ''' </summary>
    Private Sub frmGeraden_Parallelen_Schnitt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If _Auswahlhilfe_angezeigt Then
            Exit Sub
        End If

        If Me.DetailView1.Key_handled = True Then
            Me.DetailView1.Key_handled = False
            Exit Sub
        End If

        ' When this flag is set, the next KeyPress is consumed only to clear it.
        If Me._Wechsle_zu_Neupunkt_Button_geklickt Then
            Me._Wechsle_zu_Neupunkt_Button_geklickt = False
            Exit Sub
        End If

        ' Without edit mode and with no on-screen keyboard, Esc cancels only when DetailView1 is
        ' focused on txtPNR_1, and otherwise it moves focus back to txtPNR_1. In edit mode or with
        ' the on-screen keyboard on, Esc cancels straight away.
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            _Verarbeite_Tastendruck = True
            'ESC im ersten Altpunkt-Feld aktiviert cmdAbbrechen_Click, wenn die Bildschirmtastatur aus ist
            If Not Me._Bearbeiten_Modus AndAlso
               INI_Werte.Bildschirmtastatur_anzeigen = Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine Then
                If Me.DetailView1.Focused AndAlso
                  (Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                    INI_Werte.Bildschirmtastatur_anzeigen <> Globale_Objekte.INI_Werte_Klasse.enum_Bildschirmtastatur_anzeigen.keine AndAlso
                     Me.DetailView1.SelectedItem Is Nothing) Then
                    cmdAbbrechen_Click(cmdAbbrechen, New EventArgs())
                Else
                    'alles andere aufs Altpunkte-Feld des ersten Reiters zurück
                    Me.txtPNR_1.SetFocus()
                End If
            Else
                cmdAbbrechen_Click(cmdAbbrechen, New EventArgs())
            End If
            _Verarbeite_Tastendruck = False
        End If

        ' Enter on a closed combobox exits the whole handler, so the combobox gets the key.
        ' Otherwise point fields are completed, other items move to the next control, and on the
        ' page-switch button Enter raises its Clicked event and then clears the switch flag.
        If e.KeyChar = ControlChars.Cr AndAlso Me.DetailView1.Focused = True Then
            If Detailview_Combobox_selektiert(Me.DetailView1) = True AndAlso 'Enter in Combobox zulassen
                (CType(Me.DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False) Then
                '--> Durchschalten in Combobox
                Exit Sub
            Else
                If Me.DetailView1.SelectedItem IsNot Me.cmdSeiteWechseln Then
                    e.Handled = True
                    If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                       Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                       Me.DetailView1.SelectedItem Is txtPNR_3 Then
                        PNR_Vervollständigen(False, False, True)
                    Else
                        'e.handled auf true setzen kann vom Faktor Fingerbedienung übergangen werden.
                        'Daher auch hier explizit NExtfocus aufrufen.
                        Nächstes_Control()
                    End If
                Else
                    cmdSeiteWechseln.OnClicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs)
                    _Wechsle_zu_Neupunkt_Button_geklickt = False
                End If
            End If
        End If

        ' Either case of n on a point field, txtPNR_N included, is consumed and runs the
        ' completion with the second flag True.
        If Char.ToLower(e.KeyChar) = "n" Then
            If (Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
                Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
                Me.DetailView1.SelectedItem Is txtPNR_3 OrElse
                Me.DetailView1.SelectedItem Is txtPNR_N) Then
                e.Handled = True
                PNR_Vervollständigen(False, True, True)
            End If
        End If

        ' On page 0, z or Z switches page from any item and exits before the point-field
        ' processing, so the letter never reaches a point field.
        If Me.DetailView1.Pages(0).IsCurrent AndAlso
         Char.ToLower(e.KeyChar) = Char.ToLower(CChar("Z")) Then
            cmdSeiteWechseln_Clicked(cmdSeiteWechseln, New Renvaren.Controls.DetailView.ItemEventArgs())
            e.Handled = True
            Exit Sub
        End If

        ' generische Verarbeitung
        If Me.DetailView1.SelectedItem Is txtPNR_1 OrElse
            Me.DetailView1.SelectedItem Is txtPNR_2 OrElse
            Me.DetailView1.SelectedItem Is txtPNR_3 Then
            ' Other characters in the three point fields go to the shared input routine, which
            ' gets the key, the field and e.Handled.
            PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView1.SelectedItem, e.Handled, True, False, False, 1)

        ElseIf e.KeyChar = "." AndAlso
            Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            ' Under a culture whose decimal separator is a comma, a typed point is swallowed and a
            ' comma is sent instead, so typing 1.5 yields 1,5.
            e.Handled = True
            Funktionen.SendKeys(",")
        End If
    End Sub
End Class
