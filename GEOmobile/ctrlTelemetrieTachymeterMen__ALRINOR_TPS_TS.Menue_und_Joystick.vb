' Turns the buttons, keys and pages of a total-station telemetry control into calls on the shared
' driver Globale_Objekte.Tachymetertreiber: ATR, laser pointer, prism search, lock-on, joystick
' turning and angle display. Every driver action is wrapped in Ctrl_Enabled(False, …) …
' Ctrl_Enabled(True, …), which greys out the view, shows a status text and afterwards restores
' focus to the item or arrow button used last. Keyboard input goes through the KeyDown and
' KeyPress handlers, which check the current page and then call the same click handlers the mouse
' uses. The state flags _ATR_ein, _Laserpointer_ein, _Lockstatus_ein and _Joystick_Aktiv, and the
' speeds HzSpeed and VSpeed, are shared by these handlers. Angle readings go through Winkelmessung
' and the _Winkelmessung_läuft flag, so page changes and joystick actions wait for a running
' reading to finish first.
Imports Renvaren.Controls.DetailView
Imports Renvaren.Drawing
Imports NorbeTia.Tachymeter

Partial Public Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
    Inherits System.Windows.Forms.UserControl

#Region "Menü / Funktionen"


    ''' <summary>
    ''' Toggles the automatic target recognition. _ATR_ein and the status display change only when
    ''' the driver returns 0. Any other code is shown to the user, and the old state is kept.
    ''' </summary>
    Private Sub cmdATR_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdATR.Clicked
        Dim iret As Integer
        If _ATR_ein = True Then
            'ATR deaktivieren
            Ctrl_Enabled(False, "schalte ATR aus...")
            iret = Globale_Objekte.Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)
            If iret <> 0 Then
                ' iret is the driver's error code. It is shown as a number together with the
                ' direction of the switch.
                Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & iret)
            Else
                Zeige_ATR_Status(False)
                _ATR_ein = False
            End If
            ' Both branches re-enable the control, so the view never stays locked after an error.
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "schalte ATR ein...")
            ' An active lock is released before ATR is switched on.
            If Globale_Objekte.Tachymetertreiber.Lockstatus = True Then Lock_aufheben()
            iret = Globale_Objekte.Tachymetertreiber.ATR_Anzielhilfe_An_Aus(True)
            If iret <> 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR ein): " & iret)
            Else
                Zeige_ATR_Status(True)
                _ATR_ein = True
            End If
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub

    ''' <summary>
    ''' Pure display step. It sets the header badge to EIN/green or AUS/red and makes the button
    ''' caption offer the opposite action.
    ''' </summary>
    Private Sub Zeige_Laserpointer_Status(ByVal Status As Boolean)
        If Status = True Then
            HeaderLaserpointer2.Text = "EIN"
            HeaderLaserpointer2.TextBackColor = Color.Green
            cmdLaserpointer.Text = "ausschalt&en"
        Else
            HeaderLaserpointer2.Text = "AUS"
            HeaderLaserpointer2.TextBackColor = Color.Red
            cmdLaserpointer.Text = "einschalt&en"
        End If
    End Sub

    ''' <summary>
    ''' Unlike ATR, the return value of Laserpointer_An_Aus is not checked. The flag and the display
    ''' flip on every press, whatever the driver does.
    ''' </summary>
    Private Sub cmdLaserpointer_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLaserpointer.Clicked
        If _Laserpointer_ein = True Then
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Globale_Objekte.Tachymetertreiber.Laserpointer_An_Aus(False)
            Zeige_Laserpointer_Status(False)
            _Laserpointer_ein = False
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Globale_Objekte.Tachymetertreiber.Laserpointer_An_Aus(True)
            Zeige_Laserpointer_Status(True)
            _Laserpointer_ein = True
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub

    ''' <summary>
    ''' Accepts a fraction from 0 to 1 or a percentage. Values above 1 are divided by 100 and
    ''' negatives are clamped to 0. Example: 75 becomes 0.75 (green, bar 75), and 0.4 stays 0.4
    ''' (yellow, bar 40).
    ''' </summary>
    Private Sub Zeige_Batteriestatus(ByVal Status As Double)
        If Status > 1 Then
            Status = Status / 100
        ElseIf Status < 0 Then
            Status = 0
        End If
        ' Green is used above 50 %, yellow from 30 % to 50 % inclusive, and red below 30 %.
        If Status > 0.5 Then 'Grün
            pbBatterie.BarGradientColor.StartColor = Color.LimeGreen
            pbBatterie.BarGradientColor.EndColor = Color.DarkGreen
        ElseIf Status >= 0.3 Then 'Gelb
            pbBatterie.BarGradientColor.StartColor = Color.Yellow 'RGB(255, 255, 0)
            pbBatterie.BarGradientColor.EndColor = Color.DarkGreen
        Else 'Rot
            pbBatterie.BarGradientColor.StartColor = Color.LightPink
            pbBatterie.BarGradientColor.EndColor = Color.DarkRed
        End If
        ' The progress bar takes an integer percent, so the fraction is scaled back by 100.
        pbBatterie.Value = CInt(Status * 100)
        pbBatterie.Visible = True
    End Sub

#End Region

#Region "Drehen"
    ''' <summary>
    ''' Each press moves HzSpeed by one step of _Hz_V_Speed, so presses add up. With a step of 10,
    ''' two presses to the right from 0 give 20, and one press to the left then gives 10. The speed
    ''' changes only if Lock_aufheben_Abfrage returns True, but the view switches to the joystick
    ''' page (index 3) either way.
    ''' </summary>
    Private Sub cmdJoystick_Links_Click(sender As Object, e As System.EventArgs) Handles cmdJoystick_Links.Click
        ' The timer starts the dot animation in the angle fields while the instrument turns.
        ' Winkelmessung switches it off again.
        tmrWinkel.Enabled = True
        ' Waits for any angle reading still in progress before the speed is changed.
        Winkelmessung_auf_Abschluss_warten()
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            HzSpeed = HzSpeed - _Hz_V_Speed
        End If
        DetailView1.CurrentPageIndex = 3
    End Sub

    Private Sub cmdJoystick_Rechts_Click(sender As Object, e As System.EventArgs) Handles cmdJoystick_Rechts.Click
        tmrWinkel.Enabled = True
        Winkelmessung_auf_Abschluss_warten()
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            HzSpeed = HzSpeed + _Hz_V_Speed
        End If
        DetailView1.CurrentPageIndex = 3
    End Sub

    ''' <summary>
    ''' Moves along the vertical axis: the down button adds _Hz_V_Speed to VSpeed and the up button
    ''' subtracts it. The same rules on accumulation and the lock query apply as for the horizontal
    ''' buttons.
    ''' </summary>
    Private Sub cmdJoystick_Unten_Click(sender As Object, e As System.EventArgs) Handles cmdJoystick_Unten.Click
        tmrWinkel.Enabled = True
        Winkelmessung_auf_Abschluss_warten()
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            VSpeed = VSpeed + _Hz_V_Speed
        End If
        DetailView1.CurrentPageIndex = 3
    End Sub

    Private Sub cmdJoystick_Oben_Click(sender As Object, e As System.EventArgs) Handles cmdJoystick_Oben.Click
        tmrWinkel.Enabled = True
        Winkelmessung_auf_Abschluss_warten()
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            VSpeed = VSpeed - _Hz_V_Speed
        End If
        DetailView1.CurrentPageIndex = 3
    End Sub


    ''' <summary>
    ''' Clicking the pressure or temperature item sends the letter as a key press. The KeyPress
    ''' handler lower-cases it and, on page 1, opens the matching input box, so the mouse and
    ''' keyboard share one input path.
    ''' </summary>
    Private Sub DetailView1_ItemClick(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        If Not TypeOf e.item Is ItemCombobox_MideVo Then
            If e.item Is txtLuftdruck Then
                Funktionen.SendKeys("L")
                ' DoEvents lets the sent key be processed before the selection is cleared.
                Application.DoEvents()
            ElseIf e.item Is txtTemperatur Then
                Funktionen.SendKeys("T")
                Application.DoEvents()
            End If

            ' Items other than combo boxes are never left selected after a click.
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Keeps the selection on combo boxes only. Other items lose the selection as soon as they get
    ''' focus.
    ''' </summary>
    Private Sub DetailView1_ItemGotFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        If Not TypeOf e.item Is ItemCombobox_MideVo Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Attached to the control, the view and all four arrow buttons, so the keys work wherever the
    ''' focus is. Function keys are compared after Bereinige_Keycode has normalised them; arrow keys
    ''' and Tab are compared raw.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown, cmdJoystick_Links.KeyDown, cmdJoystick_Rechts.KeyDown, cmdJoystick_Unten.KeyDown, cmdJoystick_Oben.KeyDown
        'Reiter vorwärts
        If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)
        ElseIf Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)
        ElseIf Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            'Schließen
            If cmdSchließen.Enabled = True Then cmdSchließen_Click(cmdSchließen, New EventArgs)
        ElseIf e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = False) Then 'Neigen nach oben
            ' On page 1 arrow keys and Tab are not marked handled, so they keep their normal
            ' navigation there. On every other page they switch to page 3 and act like a press of
            ' the matching joystick button.
            If DetailView1.CurrentPageIndex <> 1 Then
                e.Handled = True
                If cmdJoystick_Unten.Enabled = True Then
                    DetailView1.CurrentPageIndex = 3
                    cmdJoystick_Unten.Focus()
                    cmdJoystick_Unten_Click(cmdJoystick_Unten, New EventArgs)
                End If
            End If
        ElseIf e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then 'Neigen nach unten
            If DetailView1.CurrentPageIndex <> 1 Then
                e.Handled = True
                If cmdJoystick_Oben.Enabled = True Then
                    DetailView1.CurrentPageIndex = 3
                    cmdJoystick_Oben.Focus()
                    cmdJoystick_Oben_Click(cmdJoystick_Oben, New EventArgs)
                End If
            End If
        ElseIf e.KeyCode = Keys.Left Then 'Drehen nach links
            If DetailView1.CurrentPageIndex <> 1 Then
                e.Handled = True
                If cmdJoystick_Links.Enabled = True Then
                    DetailView1.CurrentPageIndex = 3
                    cmdJoystick_Links.Focus()
                    cmdJoystick_Links_Click(cmdJoystick_Links, New EventArgs)
                End If
            End If
        ElseIf e.KeyCode = Keys.Right Then 'Drehen nach rechts
            If DetailView1.CurrentPageIndex <> 1 Then
                e.Handled = True
                If cmdJoystick_Rechts.Enabled = True Then
                    DetailView1.CurrentPageIndex = 3
                    cmdJoystick_Rechts.Focus()
                    cmdJoystick_Rechts_Click(cmdJoystick_Rechts, New EventArgs)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The view is focused before the item, so SetFocus acts on a control that already has the
    ''' keyboard focus. Ctrl_Enabled also uses this as the fallback focus target.
    ''' </summary>
    Public Sub Fokus_LockStatus()
        DetailView1.Focus()
        DetailView1.SelectedItem = cmdLockStatus
        cmdLockStatus.SetFocus()
    End Sub

    ''' <summary>
    ''' Runs the L search through its click handler and returns _Lockstatus_ein. The handler sets
    ''' that flag to True only on success, so on failure the result is whatever Lock_aufheben left
    ''' it as.
    ''' </summary>
    Public Function Prismensuche() As Boolean
        cmdPowersearch_L_Clicked(cmdPowersearch_L, New Renvaren.Controls.DetailView.ItemEventArgs)
        Return _Lockstatus_ein
    End Function

    ''' <summary>
    ''' The three search handlers differ only in the search mode passed (LS, RH or RS) and in the
    ''' status text. Each one stops the joystick and releases the lock before searching.
    ''' </summary>
    Private Sub cmdPowersearch_L_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPowersearch_L.Clicked
        Dim iErg As Integer
        Ctrl_Enabled(False, "führe Powersearch (L) durch...")
        Deaktiviere_Joystick()
        Lock_aufheben()
        iErg = Globale_Objekte.Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.LS)
        If iErg <> 0 Then
            ' iErg is the driver's return code. Any value other than 0 counts as "not found or
            ' error", and the lock flag is not set.
            Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & iErg)
        Else
            _Lockstatus_ein = True
            Zeige_Lockstatus(True)
        End If
        Ctrl_Enabled(True, "Bereit")
    End Sub

    Private Sub cmdPowersearch_H_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPowersearch_H.Clicked
        Dim iErg As Integer
        Ctrl_Enabled(False, "führe Powersearch (H) durch...")
        Deaktiviere_Joystick()
        Lock_aufheben()
        iErg = Globale_Objekte.Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.RH)
        If iErg <> 0 Then
            Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & iErg)
        Else
            _Lockstatus_ein = True
            Zeige_Lockstatus(True)
        End If
        Ctrl_Enabled(True, "Bereit")
    End Sub

    Private Sub cmdPowersearch_R_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPowersearch_R.Clicked
        Dim iErg As Integer
        Ctrl_Enabled(False, "führe Powersearch (R) durch...")
        Deaktiviere_Joystick()
        Lock_aufheben()
        iErg = Globale_Objekte.Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.RS)
        If iErg <> 0 Then
            Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & iErg)
        Else
            _Lockstatus_ein = True
            Zeige_Lockstatus(True)
        End If
        Ctrl_Enabled(True, "Bereit")
    End Sub

    ''' <summary>
    ''' Stops the motors by setting both speeds to 0 in the driver, resets the local speeds, then
    ''' switches joystick mode off and marks tracklight and joystick as off. Only the result of
    ''' Joystick_An_Aus is returned; the result of the speed call is ignored.
    ''' </summary>
    Private Function Deaktiviere_Joystick() As Integer
        Dim iErg As Integer
        Globale_Objekte.Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
        _Joystick_Aktiv = False
        HzSpeed = 0
        VSpeed = 0
        _Joystick_Aktiv = True
        iErg = Globale_Objekte.Tachymetertreiber.Joystick_An_Aus(False)
        _Joystick_verbunden = False
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
        ' Blocks the UI thread for 200 ms after switching off, before the caller issues its next
        ' driver command.
        System.Threading.Thread.Sleep(200)
        Return iErg
    End Function

    ''' <summary>
    ''' Negative codes are shown as a connection problem. 0 and 1793 count as success, and any other
    ''' code is shown as a deactivation error.
    ''' </summary>
    Private Sub cmdJoystick_Stop_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Stop.Clicked
        Dim iErg As Integer
        tmrWinkel.Enabled = True
        Winkelmessung_auf_Abschluss_warten()
        Ctrl_Enabled(False, "deaktiviere Joystick...")
        iErg = Deaktiviere_Joystick()
        If iErg < 0 Then
            Messagebox_keine_Verbindung(iErg)
            ' Both error paths skip the new angle reading, but still re-enable the control and
            ' return to page 3 through Beenden.
            GoTo Beenden
        End If
        Select Case iErg
            Case 0, 1793
            Case Else
                Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Deaktivierung der Joystickfunktion: " & iErg)
                GoTo Beenden
        End Select
        ' A fresh angle reading is taken once the instrument has stopped, because Winkelmessung
        ' only measures while both speeds are 0.
        Winkelmessung()
Beenden:
        Ctrl_Enabled(True, "Bereit")
        DetailView1.CurrentPageIndex = 3
    End Sub

    ''' <summary>
    ''' Stops the joystick and then locks onto the prism. If the lock query returns False nothing
    ''' happens at all, and Ctrl_Enabled is never called with False.
    ''' </summary>
    Private Sub cmdJoystick_Prisma_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Prisma.Clicked
        Dim iErg As Integer
        tmrWinkel.Enabled = True
        Winkelmessung_auf_Abschluss_warten()
        If Lock_aufheben_Abfrage() Then
            Ctrl_Enabled(False, "deaktiviere Joystick...")
            iErg = Deaktiviere_Joystick()
            If iErg < 0 Then
                Messagebox_keine_Verbindung(iErg)
            Else
                Select Case iErg
                    Case 0, 1793
                        'OK, weiter im Text
                    Case Else
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Deaktivierung der Joystickfunktion: " & iErg)
                End Select
            End If
            ' Lock-on is attempted only after a successful stop (0 or 1793). After a negative or
            ' other error it is skipped, but the angle reading and re-enabling below still run.
            If iErg = 0 OrElse iErg = 1793 Then
                Ctrl_Enabled(False, "suche Prisma...")
                iErg = Globale_Objekte.Tachymetertreiber.auf_Prisma_einloggen()
                If iErg <> 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & iErg)
                    ' On failure the view goes back to the joystick page so the user can steer by
                    ' hand.
                    DetailView1.CurrentPageIndex = 3
                Else
                    _Lockstatus_ein = True
                    Zeige_Lockstatus(True)
                End If
            End If
            Winkelmessung()
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub


    ''' <summary>
    ''' When disabling, it records either the focused arrow button or the selected view item. When
    ''' enabling, it restores that focus. Callers must pair a False call with a True call, or the
    ''' view stays disabled.
    ''' </summary>
    Private Sub Ctrl_Enabled(ByVal Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")
        If Enabled = False Then
            Cursor_Waitcursor()
            ' Arrow buttons sit outside the view, so they are remembered separately and the saved
            ' item is cleared. Only one of the two is ever restored.
            If cmdJoystick_Links.Focused OrElse cmdJoystick_Rechts.Focused OrElse cmdJoystick_Oben.Focused OrElse cmdJoystick_Unten.Focused Then
                If cmdJoystick_Links.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Links
                ElseIf cmdJoystick_Oben.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Oben
                ElseIf cmdJoystick_Rechts.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Rechts
                ElseIf cmdJoystick_Unten.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Unten
                End If
                _zuletzt_selektiertes_Item = Nothing
            Else
                _zuletzt_selektierter_Button = Nothing
                _zuletzt_selektiertes_Item = DetailView1.SelectedItem
            End If
        End If
        DetailView1.Enabled = Enabled
        ' Refresh and DoEvents make the disabled state and the status text appear before the
        ' blocking driver call that follows.
        DetailView1.Refresh()
        cmdJoystick_Links.Enabled = Enabled
        cmdJoystick_Oben.Enabled = Enabled
        cmdJoystick_Rechts.Enabled = Enabled
        cmdJoystick_Unten.Enabled = Enabled
        lbStatus.Text = Statustext
        ' Pumping messages here lets other handlers run while the control is disabled.
        Application.DoEvents()
        If Enabled = True Then
            Cursor_Default()
            ' A remembered item that has since been disabled cannot take focus, so the lock-status
            ' item is used instead.
            If Not _zuletzt_selektiertes_Item Is Nothing Then
                If _zuletzt_selektiertes_Item.Enabled = True Then
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()
                Else
                    Fokus_LockStatus()
                End If
            ElseIf Not _zuletzt_selektierter_Button Is Nothing Then
                ' Arrow buttons are only visible on page 3, so that page is selected before
                ' focusing.
                DetailView1.CurrentPageIndex = 3
                If _zuletzt_selektierter_Button Is cmdJoystick_Links Then
                    cmdJoystick_Links.Focus()
                ElseIf _zuletzt_selektierter_Button Is cmdJoystick_Oben Then
                    cmdJoystick_Oben.Focus()
                ElseIf _zuletzt_selektierter_Button Is cmdJoystick_Rechts Then
                    cmdJoystick_Rechts.Focus()
                ElseIf _zuletzt_selektierter_Button Is cmdJoystick_Unten Then
                    cmdJoystick_Unten.Focus()
                End If
            Else
                ' With nothing remembered, pages 3 and 4 focus the view itself, and all other
                ' pages focus the lock-status item.
                If DetailView1.CurrentPageIndex = 3 OrElse DetailView1.CurrentPageIndex = 4 Then
                    DetailView1.Focus()
                Else
                    Fokus_LockStatus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Letter shortcuts are compared in lower case, so upper and lower case both work. Each
    ''' shortcut runs only on its page and only when the target item is enabled. It selects that
    ''' item first and then calls its click handler with an empty event argument.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DetailView1.KeyPress, Me.KeyPress, cmdJoystick_Links.KeyPress, cmdJoystick_Unten.KeyPress, cmdJoystick_Rechts.KeyPress, cmdJoystick_Oben.KeyPress
        Dim strToDO As String
        Select Case Char.ToLower(e.KeyChar)
            Case Char.ToLower("g"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 AndAlso cmdLockStatus.Enabled = True Then
                    DetailView1.SelectedItem = cmdLockStatus
                    cmdLockStatus_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                End If
            ' Enter works like "s" and stops the joystick on page 3.
            Case Char.ToLower("s"c), Char.ToLower(ChrW(Keys.Enter))
                e.Handled = True
                If DetailView1.CurrentPageIndex = 3 AndAlso cmdJoystick_Stop.Enabled = True Then
                    DetailView1.SelectedItem = cmdJoystick_Stop
                    cmdJoystick_Stop_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                End If
            Case Char.ToLower("p"c) 'Prisma
                e.Handled = True
                If DetailView1.CurrentPageIndex = 3 Then
                    If cmdJoystick_Prisma.Enabled = True Then
                        DetailView1.SelectedItem = cmdJoystick_Prisma
                        cmdJoystick_Prisma_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                ElseIf DetailView1.CurrentPageIndex = 1 Then
                    ' On page 1, "p" steps to the next prism in the list and wraps round. With 3
                    ' entries, index 2 goes to 0. An empty list is ignored.
                    If cmbPrisma.Items.Length > 0 Then
                        cmbPrisma.SetFocus(False)
                        If cmbPrisma.SelectedIndex < cmbPrisma.Items.Length - 1 Then
                            cmbPrisma.SelectedIndex += 1
                        Else
                            cmbPrisma.SelectedIndex = 0
                        End If
                        ' The view is redrawn so the new selection is visible, and the selection
                        ' is cleared as with other items.
                        DetailView1.UpdateControl()
                        DetailView1.SelectedItem = Nothing
                    End If
                End If
            Case Char.ToLower("l"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdPowersearch_L.Enabled = True Then
                        DetailView1.SelectedItem = cmdPowersearch_L
                        cmdPowersearch_L_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                ElseIf DetailView1.CurrentPageIndex = 1 Then
                    ' CInt rounds fractional input, so "1013.6" becomes 1014. Input outside the
                    ' Integer range throws and is ignored by the Catch, and the old value stays.
                    strToDO = Inputbox("Luftdruck in hPa", False, txtLuftdruck.Text)
                    Try
                        If strToDO.Trim <> String.Empty AndAlso IsNumeric(strToDO) Then
                            txtLuftdruck.Value = CInt(strToDO)
                            ' The new value is passed on to the instrument together with the
                            ' current temperature.
                            Temperatur_und_Luftdruck_setzen(True)
                        End If
                    Catch ex As Exception
                        'nix tun...
                    End Try
                End If
            Case Char.ToLower("r"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdPowersearch_R.Enabled = True Then
                        DetailView1.SelectedItem = cmdPowersearch_R
                        cmdPowersearch_R_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("h"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdPowersearch_H.Enabled = True Then
                        DetailView1.SelectedItem = cmdPowersearch_H
                        cmdPowersearch_H_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("t"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdTracklight.Enabled = True Then
                        DetailView1.SelectedItem = cmdTracklight
                        cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                ElseIf DetailView1.CurrentPageIndex = 1 Then
                    ' Follows the same rules as pressure input: non-numeric or empty input changes
                    ' nothing, and rounding and the range check come from CInt.
                    strToDO = Inputbox("Temperatur in °C", False, txtTemperatur.Text)
                    Try
                        If strToDO.Trim <> String.Empty AndAlso IsNumeric(strToDO) Then
                            txtTemperatur.Value = CInt(strToDO)
                            Temperatur_und_Luftdruck_setzen(True)
                        End If
                    Catch ex As Exception
                        'nix tun...
                    End Try
                End If
            Case Char.ToLower("a"c) 'ATR
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdATR.Enabled = True Then
                        DetailView1.SelectedItem = cmdATR
                        cmdATR_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("e"c) 'Einweisung lasEr
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdLaserpointer.Enabled = True Then
                        DetailView1.SelectedItem = cmdLaserpointer
                        cmdLaserpointer_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("n"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdAutoLock.Enabled = True Then
                        DetailView1.SelectedItem = cmdAutoLock
                        cmdAutoLock_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If


            ' Escape switches the live level display off and sets _ist_abgebrochen.
            Case Char.ToLower(ChrW(Keys.Escape))
                e.Handled = True
                ctrlLibelle_mit_Werten.Aktiv = False
                _ist_abgebrochen = True

        End Select
    End Sub


#End Region

    ''' <summary>
    ''' Shows each page's extra controls only on that page: the level on 2, the arrows and speed
    ''' bars on 3, the camera image on 4.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        CtrlLibelle1.Visible = (DetailView1.CurrentPageIndex = 2)
        ctrlLibelle_mit_Werten.Aktiv = (DetailView1.CurrentPageIndex = 2)
        cmdJoystick_Links.Visible = (DetailView1.CurrentPageIndex = 3)
        cmdJoystick_Oben.Visible = (DetailView1.CurrentPageIndex = 3)
        cmdJoystick_Rechts.Visible = (DetailView1.CurrentPageIndex = 3)
        cmdJoystick_Unten.Visible = (DetailView1.CurrentPageIndex = 3)
        pgb_H.Visible = (DetailView1.CurrentPageIndex = 3)
        pgb_H2.Visible = (DetailView1.CurrentPageIndex = 3)
        pgb_V.Visible = (DetailView1.CurrentPageIndex = 3)
        pgb_V2.Visible = (DetailView1.CurrentPageIndex = 3)
        picKamera.Visible = (DetailView1.CurrentPageIndex = 4)
        ' The dot animation is stopped on every page change. Only page 3 takes a real angle
        ' reading, and page 4 refreshes the camera image.
        tmrWinkel.Enabled = False
        If DetailView1.CurrentPageIndex = 3 Then
            Winkelmessung()
        End If
        If DetailView1.CurrentPageIndex = 4 Then
            Kamera_Foto_aktualisieren()
        End If
    End Sub


    ''' <summary>
    ''' Advances a counter that runs 1, 2, 3, 1 … and builds the placeholder text from "." and the
    ''' counter before updating it. When the counter is 3, the text is built from 3 and the counter
    ''' resets, so the next tick uses 1. The timer is paused while the text is set.
    ''' </summary>
    Private Sub tmrWinkel_Tick(sender As Object, e As EventArgs) Handles tmrWinkel.Tick
        tmrWinkel.Enabled = False
        Dim s As String = NorbeTia.Basis.Funktionen.String_anhand_Zeichen_und_Anzahl(".", _Winkelmessung_Punkte)
        If _Winkelmessung_Punkte = 3 Then
            _Winkelmessung_Punkte = 0
        End If
        _Winkelmessung_Punkte += 1
        ItemRichtung.Text = s
        ItemZenit.Text = s
        tmrWinkel.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs before the page changes, so a reading never writes into fields of a page being left.
    ''' </summary>
    Private Sub DetailView1_PageChanging(sender As Object, e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView1.PageChanging
        Winkelmessung_auf_Abschluss_warten()
    End Sub

    ''' <summary>
    ''' Busy-waits on the UI thread in 50 ms steps while other events are pumped, until
    ''' Winkelmessung clears _Winkelmessung_läuft. It returns at once if no reading is running.
    ''' </summary>
    Private Sub Winkelmessung_auf_Abschluss_warten()
        Do While _Winkelmessung_läuft = True
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Reads the direction and zenith angles from the driver and formats them into the two fields.
    ''' While either speed is not 0, or the driver returns False, both fields show "?".
    ''' </summary>
    Private Sub Winkelmessung()
        tmrWinkel.Enabled = False
        ' The flag is set before the driver call and cleared on every path at the end, including
        ' after an exception, so waiting callers are released.
        _Winkelmessung_läuft = True
        Dim bTextOK As Boolean = False
        Try
            Dim dblRichtungswinkel As Double
            Dim dblZenitwinkel As Double

            If (_HzSpeed = 0 AndAlso _VSpeed = 0) AndAlso Globale_Objekte.Tachymetertreiber.Richtung_und_Zenitwinkel_messen(dblRichtungswinkel, dblZenitwinkel) Then
                ItemRichtung.Text = NorbeTia.Basis.Funktionen.fnr(dblRichtungswinkel)
                ItemZenit.Text = NorbeTia.Basis.Funktionen.fns(dblZenitwinkel)
                bTextOK = True
            End If

        Catch ex As Exception
            ' Exceptions are swallowed. They only break into an attached debugger, and the display
            ' falls back to "?".
            If Debugger.IsAttached Then Debugger.Break()
        End Try
        If bTextOK = False Then
            ItemRichtung.Text = "?"
            ItemZenit.Text = "?"
        End If
        _Winkelmessung_läuft = False
    End Sub

End Class
