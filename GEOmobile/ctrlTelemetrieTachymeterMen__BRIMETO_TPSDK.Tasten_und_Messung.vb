' Turns single key presses on the tachymeter menu control into actions on the page DetailView1 is
' showing, and keeps a repeating angle readout on screen. A key either makes the matching button
' the selected item and calls its Clicked handler directly, or asks for a number that goes into a
' field and is saved with RegWrite_MIDEVO. tmrWinkel fires once per start: each tick switches it
' off, runs Winkelmessung, and Winkelmessung_Timer_starten then decides whether to switch it back
' on. The flag _Winkelmessung_läuft is shared by these methods. Page changes and full measurements
' first call Winkelmessung_auf_Abschluss_warten, so a running angle read is cancelled before the
' driver is used again.
Imports NorbeTia.Tachymeter.Parameter
Imports NorbeTia.Basis.Funktionen
Imports MideVo_Controls
Partial Public Class ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK
    Inherits System.Windows.Forms.UserControl

#Region "Private Felder"
#End Region

    ''' <summary>
    ''' The handler is attached to the control, to DetailView1 and to the four joystick buttons, so
    ''' the shortcuts work whichever of them has focus. Both sides are lowercased, so 'P' and 'p'
    ''' act the same. Each recognised key sets e.Handled before the page check, so the character is
    ''' consumed even on a page where it does nothing.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress, cmdJoystick_Oben.KeyPress, cmdJoystick_Rechts.KeyPress, cmdJoystick_Unten.KeyPress, cmdJoystick_Links.KeyPress

        Select Case Char.ToLower(e.KeyChar)

            Case Char.ToLower("P"c) 'P: Prisma wechseln

                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then

                    If cmbPrisma.Items.Length > 0 Then

                        cmbPrisma.SetFocus(False)

                        ' Steps forward through the prisms and wraps around. With three items,
                        ' index 2 goes back to 0.
                        If cmbPrisma.SelectedIndex < cmbPrisma.Items.Length - 1 Then
                            cmbPrisma.SelectedIndex += 1
                        Else
                            cmbPrisma.SelectedIndex = 0
                        End If

                        ' Refreshes the view so that it shows the newly selected prism.
                        DetailView1.UpdateControl()
                        DetailView1.SelectedItem = Nothing  'dadurch wird das 'E' nicht mehr angezeigt
                    End If

                ElseIf DetailView1.CurrentPageIndex = 2 Then

                    If cmdJoystick_Prisma.Enabled Then

                        DetailView1.SelectedItem = cmdJoystick_Prisma

                        ' The Clicked handler is called with a Nothing sender and empty args, so
                        ' those handlers must not depend on either.
                        cmdJoystick_Prisma_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If
                End If

            Case Char.ToLower("T"c) 'T: Temperatur ändern

                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then

                    ' The prompt is prefilled with the field's current text. An empty reply or a
                    ' non-numeric reply leaves the value and the registry unchanged.
                    Dim Eingabe As String = Inputbox("Temperatur in °C", False, txtTemperatur.Text, "", False, Nothing, 0, True)
                    ' A Nothing reply would throw on Trim, and CInt overflows on very large
                    ' numbers; both are swallowed here, so nothing is stored. CInt rounds, so
                    ' "21.7" is stored as 22.
                    Try
                        If Eingabe.Trim <> String.Empty Then
                            If IsNumeric(Eingabe) Then
                                txtTemperatur.Value = CInt(Eingabe)
                                ' Writes the field's Text after Value has been set, so the
                                ' registry gets the field's own formatting rather than the raw
                                ' input.
                                RegWrite_MIDEVO("PPM", "Temperatur", txtTemperatur.Text)
                                PPM_aktualisieren()
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                End If


            Case Char.ToLower("D"c) 'D: Druck ändern

                e.Handled = True

                If DetailView1.CurrentPageIndex = 0 Then

                    Dim Eingabe As String = Inputbox("Luftdruck in hPa", False, txtLuftdruck.Text, "", False, Nothing, 0, True)
                    Try
                        If Eingabe.Trim <> String.Empty Then
                            If IsNumeric(Eingabe) Then
                                txtLuftdruck.Value = CInt(Eingabe)
                                RegWrite_MIDEVO("PPM", "Luftdruck", txtLuftdruck.Text)
                                PPM_aktualisieren()
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                End If

            Case Char.ToLower("G"c) 'G: Zielerfassung

                e.Handled = True

                If DetailView1.CurrentPageIndex = 1 Then

                    If cmdLockStatus.Enabled Then

                        DetailView1.SelectedItem = cmdLockStatus

                        cmdLockStatus_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If
                End If

            ' Char.ToLower(vbCrLf) converts the string to its first character, the carriage
            ' return, so Enter shares this branch with S.
            Case Char.ToLower("S"c), Char.ToLower(vbCrLf)

                e.Handled = True

                ' On page 2 both S and Enter stop the joystick movement.
                If DetailView1.CurrentPageIndex = 2 Then

                    If cmdJoystick_Stop.Enabled Then

                        DetailView1.SelectedItem = cmdJoystick_Stop

                        cmdJoystick_Stop_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If

                Else

                    If DetailView1.CurrentPageIndex = 1 Then

                        ' On page 1 only the letter S starts the tracklight action. Enter is still
                        ' consumed but does nothing.
                        If Char.ToLower(e.KeyChar) = Char.ToLower("S"c) Then 'S: Alignment

                            If cmdTracklight.Enabled Then

                                DetailView1.SelectedItem = cmdTracklight

                                cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                            End If
                        End If

                    End If

                End If

            Case Char.ToLower("R"c) 'R: Prismensuche

                e.Handled = True

                If DetailView1.CurrentPageIndex = 1 Then

                    If cmdPrismensuche.Enabled Then

                        DetailView1.SelectedItem = cmdPrismensuche

                        cmdPrismensuche_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If

                End If

            Case Char.ToLower("A"c) 'A: ATR

                e.Handled = True

                If DetailView1.CurrentPageIndex = 1 Then

                    If cmdATR.Enabled Then

                        DetailView1.SelectedItem = cmdATR

                        cmdATR_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If

                End If

            Case Char.ToLower("E"c) 'E: Laserpointer

                e.Handled = True

                If DetailView1.CurrentPageIndex = 1 Then

                    If cmdLaserpointer.Enabled Then

                        DetailView1.SelectedItem = cmdLaserpointer

                        cmdLaserpointer_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If

                End If

            Case Char.ToLower("N"c) 'N: Autotracking

                e.Handled = True

                If DetailView1.CurrentPageIndex = 1 Then

                    If cmdAutoLock.Enabled Then

                        DetailView1.SelectedItem = cmdAutoLock

                        cmdAutoLock_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)

                    End If

                End If

            Case Char.ToLower("H"c) 'H: horizontalen Suchsektor ändern

                e.Handled = True

                If DetailView1.CurrentPageIndex = 2 Then

                    ' Same input pattern as temperature and pressure, but the sector is only
                    ' saved; PPM_aktualisieren is not called.
                    Dim Eingabe As String = Inputbox("Suchsektor horizontal (in Gon)", False, txtSuchsektor_H.Text, "", False, Nothing, 0, True)
                    Try
                        If Eingabe.Trim <> String.Empty Then
                            If IsNumeric(Eingabe) Then
                                txtSuchsektor_H.Value = CInt(Eingabe)
                                RegWrite_MIDEVO("Prismensuche", "Sektor_H", txtSuchsektor_H.Text)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                End If


            Case Char.ToLower("V"c) 'V: vertikalen Suchsektor ändern

                e.Handled = True

                If DetailView1.CurrentPageIndex = 2 Then

                    Dim Eingabe As String = Inputbox("Suchsektor vertikal (in Gon)", False, txtSuchsektor_V.Text, "", False, Nothing, 0, True)
                    Try
                        If Eingabe.Trim <> String.Empty Then
                            If IsNumeric(Eingabe) Then
                                txtSuchsektor_V.Value = CInt(Eingabe)
                                RegWrite_MIDEVO("Prismensuche", "Sektor_V", txtSuchsektor_V.Text)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                End If

            ' ESC turns off the values of the level (Libelle) control and sets the cancel flag.
            ' The timer is not stopped here.
            Case Char.ToLower(ChrW(27)) ' ESC
                e.Handled = True
                ctrlLibelle_mit_Werten.Aktiv = False

                _ist_abgebrochen = True

        End Select

    End Sub


    ''' <summary>
    ''' Page 0 shows the Libelle and telemetry, page 1 the target and measurement functions, page 2
    ''' the joystick. Each visibility follows from the new CurrentPageIndex.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        ' The Libelle is shown and active only on page 0, and only if the driver supports it.
        If Tachymetertreiber.unterstützt_Libelle Then
            CtrlLibelle1.Visible = (DetailView1.CurrentPageIndex = 0)
            ctrlLibelle_mit_Werten.Aktiv = (DetailView1.CurrentPageIndex = 0)
        End If

        'Seite für Jystick
        cmdJoystick_Links.Visible = (DetailView1.CurrentPageIndex = 2)
        cmdJoystick_Oben.Visible = (DetailView1.CurrentPageIndex = 2)
        cmdJoystick_Rechts.Visible = (DetailView1.CurrentPageIndex = 2)
        cmdJoystick_Unten.Visible = (DetailView1.CurrentPageIndex = 2)
        HScrollBar_Joystick_Geschwindigkeit.Visible = (DetailView1.CurrentPageIndex = 2)
        lbTrenner1.Visible = (DetailView1.CurrentPageIndex = 0)
        lbTrenner2.Visible = (DetailView1.CurrentPageIndex = 0)
        ' The two test-measurement buttons need page 1 and also a visible ItemMessungTesten.
        cmdMessung_I.Visible = DetailView1.CurrentPageIndex = 1 AndAlso ItemMessungTesten.Visible
        cmdMessung_R.Visible = DetailView1.CurrentPageIndex = 1 AndAlso ItemMessungTesten.Visible

        'Seite für Telemetrie
        If DetailView1.CurrentPageIndex = 0 Then Titelzeile_Tachymetername()

        ' The status is refreshed and the timer restarted for the new page. PageChanging has left
        ' the timer off until now.
        Aktualisiere_Status()
        Winkelmessung_Timer_starten()
    End Sub
    Private Sub Aktualisiere_Status()

        ' The laser pointer state is read only when the driver reports that it receives data, page
        ' 1 is shown and a laser pointer is supported. The value is cached in _Laserpointer_ein.
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso DetailView1.CurrentPageIndex = 1 AndAlso Tachymetertreiber.unterstützt_Laserpointer Then

            Me._Laserpointer_ein = Tachymetertreiber.Laserpointer_Status
            Zeige_Laserpointer_Status(Me._Laserpointer_ein)
        End If
    End Sub

    Private Sub tmrWinkel_Tick(sender As Object, e As EventArgs) Handles tmrWinkel.Tick
        ' Switching the timer off first keeps a slow measurement from overlapping the next tick.
        ' Winkelmessung_Timer_starten re-arms it afterwards.
        tmrWinkel.Enabled = False

        Winkelmessung()
        Winkelmessung_Timer_starten()
    End Sub


    Private Sub DetailView1_PageChanging(sender As Object, e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView1.PageChanging
        ' Passes False so the timer is not restarted for the old page. PageChanged restarts it
        ' later under the new page's rules.
        Winkelmessung_auf_Abschluss_warten(False)

    End Sub
    ''' <summary>
    ''' Cancels a running angle measurement and waits at most about 2.5 s for _Winkelmessung_läuft
    ''' to clear. The controls stay disabled while it waits.
    ''' </summary>
    Private Sub Winkelmessung_auf_Abschluss_warten(Optional ByVal Timer_ggf_neu_starten As Boolean = True)

        'Wichig: damit es zu keinen Verzögerungen kommt, ist tmrWinkel.Enabled auf False zu setzen!
        If _Winkelmessung_läuft Then
            Me.tmrWinkel.Enabled = False
            Ctrl_Enabled(False, "Bereit")
            Tachymetertreiber.Messung_abbrechen()
            Dim sw As New Stopwatch
            sw.Start()
            Do While _Winkelmessung_läuft
                ' DoEvents lets pending events run during the wait, so the measurement in progress
                ' can finish and clear the flag.
                Application.DoEvents()
                Threading.Thread.Sleep(100)
                ' After the timeout the flag is forced off. Winkelmessung checks it once its
                ' driver call returns and then discards the late result.
                If sw.ElapsedMilliseconds >= 2500 Then
                    _Winkelmessung_läuft = False
                End If
            Loop
            Ctrl_Enabled(True, "Bereit")
            If Timer_ggf_neu_starten Then Winkelmessung_Timer_starten()
        End If
    End Sub
    Private Sub Winkelmessung_Timer_starten()
        ' The timer runs on pages 1 and 2, and also on page 0 when there is no Libelle. It also
        ' needs the control not to be cancelled and the driver to be receiving data.
        tmrWinkel.Enabled = (DetailView1.CurrentPageIndex > 0 OrElse Not Tachymetertreiber.unterstützt_Libelle) AndAlso Not Me.ist_Abgebrochen AndAlso Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status
    End Sub

    Private Sub Winkelmessung()

        ' Skips the tick while an earlier measurement is still in progress.
        If Not _Winkelmessung_läuft Then

            _Winkelmessung_läuft = True

            Try

                ' Angles are only measured while both joystick speeds are zero. While the
                ' instrument is being driven, the title shows the instrument name and the angle
                ' fields show "-".
                If _HzSpeed = 0 AndAlso _VSpeed = 0 Then

                    Dim Richtungswinkel As Double
                    Dim Neigungswinkel As Double

                    If Tachymetertreiber.Richtung_und_Zenitwinkel_messen(Richtungswinkel, Neigungswinkel) Then

                        ' False here means Winkelmessung_auf_Abschluss_warten timed out meanwhile.
                        ' Exit Sub drops the result and skips the copy below; the flag is already
                        ' off.
                        If Me._Winkelmessung_läuft Then

                            Me.ItemRichtung.Text = fnr(Richtungswinkel)
                            Me.ItemZenit.Text = fns(Neigungswinkel)

                            If Me.DetailView1.CurrentPageIndex > 0 Then
                                ' On pages 1 and 2 the title line also shows both angles with four
                                ' decimals.
                                Me.lbTitel.Text = "Hz: " & fnr(Richtungswinkel).ToString("0.0000") & " / V: " & fnr(Neigungswinkel).ToString("0.0000")
                            End If
                        Else
                            Exit Sub
                        End If

                    End If

                Else
                    Titelzeile_Tachymetername()
                    Me.ItemRichtung.Text = "-"
                    Me.ItemZenit.Text = "-"

                End If
            Catch ex As Exception
            End Try

            ' The joystick page's copies are updated after either branch. After a failed or thrown
            ' measurement they keep the previous texts.
            Me.ItemRichtungH.Text = Me.ItemRichtung.Text
            Me.ItemRichtungV.Text = Me.ItemZenit.Text
            _Winkelmessung_läuft = False
        End If

    End Sub

    Private Sub cmbPrisma_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbPrisma.Changed

        ' _Prismen is indexed in parallel with the combo items. With no selection or no list, both
        ' info lines are cleared.
        If cmbPrisma.SelectedIndex >= 0 AndAlso _Prismen IsNot Nothing Then

            If _Prismen.Count > 0 Then

                Me.ItemPrismaADD.Text = "Additionskonstante: " & _Prismen(cmbPrisma.SelectedIndex).Additionskonstante & "m"

                Dim ID As String = String.Empty

                ' A prism without an ID gets an empty ID line rather than "ID: ".
                If Not String.IsNullOrEmpty(_Prismen(cmbPrisma.SelectedIndex).ID) Then
                    ID = _Prismen(cmbPrisma.SelectedIndex).ID
                End If

                If ID <> String.Empty Then
                    Me.ItemPrismaID.Text = "ID: " & ID
                Else
                    Me.ItemPrismaID.Text = ""
                End If

            Else
                Me.ItemPrismaADD.Text = ""
                Me.ItemPrismaID.Text = ""
            End If


        Else
            Me.ItemPrismaADD.Text = ""
            Me.ItemPrismaID.Text = ""
        End If

    End Sub
    Private Sub cmdMessung_Click(sender As Object, e As EventArgs) Handles cmdMessung_I.Click, cmdMessung_R.Click

        ' Controls are disabled before the wait and again after it, because the wait ends with
        ' Ctrl_Enabled(True, "Bereit").
        Ctrl_Enabled(False, "Messung wird ausgeführt...")

        Me.tmrWinkel.Enabled = False
        Winkelmessung_auf_Abschluss_warten(False)

        Ctrl_Enabled(False, "Messung wird ausgeführt...")

        Dim Strecke As Double
        Dim Richtungswinkel As Double
        Dim Neigungswinkel As Double

        Dim ok As Boolean

        Try

            If sender Is cmdMessung_I Then
                Speichere_aktuelle_Einstellungen()
                ok = Tachymetertreiber.Messen(Messmodus.Messung_mit_anschliessender_Instrumentenpunkteinweisung, Richtungswinkel, Strecke, Neigungswinkel)

            Else
                ok = Tachymetertreiber.Messen(Messmodus.Messung_mit_anschliessender_Rückmessung, Richtungswinkel, Strecke, Neigungswinkel)

            End If

        Catch ex As Exception
            ' Stops in the debugger only when one is attached. Otherwise the error is shown and
            ' treated as a failed measurement.
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

            ok = False
            Fehlerdialog(ex, "Messung nicht erfolgreich!")

        End Try

        ' Runs after success and failure alike, so the laser status and the controls are always
        ' brought back.
        Aktualisiere_Status()
        Ctrl_Enabled(True, "Bereit")

        If ok Then

            Messagebox_mit_Standardbuttons_anzeigen("Strecke: " & fns(Strecke) & Environment.NewLine & Environment.NewLine & _
                                                    "Richtung: " & fnr(Richtungswinkel) & Environment.NewLine & Environment.NewLine & _
                                                    "Zenit: " & fnr(Neigungswinkel), MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

        End If
        ' The timer stayed off during the measurement and the result box; it is re-armed here.
        Winkelmessung_Timer_starten()

    End Sub

    Private Sub HScrollBar_Joystick_Geschwindigkeit_MouseUp(sender As Object, e As MouseEventArgs) Handles HScrollBar_Joystick_Geschwindigkeit.MouseUp

        ' Runs on mouse up, so the speed is saved and sent to the driver once per drag rather than
        ' at every scroll step.
        RegWrite_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit", Me.HScrollBar_Joystick_Geschwindigkeit.Value)
        Tachymetertreiber.set_Spezielle_Einstellung(eSpezielle_Einstellung.JoystickSpeed, Me.HScrollBar_Joystick_Geschwindigkeit.Value)

        ' If a joystick movement is active, HzSpeed is assigned its own value so that its setter
        ' runs again after the new speed setting was sent.
        If Me.HzSpeed <> 0 OrElse Me.VSpeed <> 0 Then
            Me.HzSpeed = Me.HzSpeed
        End If


    End Sub

End Class
