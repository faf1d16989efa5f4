Imports NorbeTia.Tachymeter
Imports NorbeTia.Basis.Funktionen

Partial Public Class ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK
    Inherits System.Windows.Forms.UserControl

#Region " Eigenschaften "

#End Region

#Region " Ereignisse durchführen: Einstellungen "

    Private Sub Speichere_aktuelle_Einstellungen()

        Try
            'Prisma speichern
            If cmbPrisma.SelectedItem IsNot Nothing Then
                ' With no selection the previously stored prism stays in the registry.
                RegWrite_MIDEVO("Tachymeter", "Prisma", cmbPrisma.SelectedItem)
            End If

            'Modus speichern
            Dim aktueller_Messmodus_Infrarot As Tachymeter_Basis.eMessmodus_Infrarot = 0
            ' Maps the combobox index to the enum value: index 1 gives 1, index 2 gives 2. Any
            ' other index gives 0, including -1 when nothing is selected.
            If cmbMessmodus.SelectedIndex = 1 Then
                aktueller_Messmodus_Infrarot = 1
            ElseIf cmbMessmodus.SelectedIndex = 2 Then
                aktueller_Messmodus_Infrarot = 2
            End If
            Tachymetertreiber.Messmodus_Infrarot = aktueller_Messmodus_Infrarot

            'Einstellung speichern
            RegWrite_MIDEVO("Tachymeter", "CheckIDMode", cmbCheckIDModus.SelectedIndex)
            'aktuelle Tachymeter-Einstellung aktivieren
            Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()
        Catch ex As Exception
            ' A failure in any step skips the rest; for example, the driver is not reloaded if
            ' writing the mode fails.
            Fehlerdialog(ex, "Fehler beim Speichern der Einstellungen!")
        End Try
    End Sub

#End Region

#Region " Ereignisse durchführen: Menü "

    ''' <summary>
    ''' Closing does not call Speichere_aktuelle_Einstellungen.
    ''' </summary>
    Private Sub cmdSchließen_Click(sender As Object, e As EventArgs) Handles cmdSchließen.Click
        'Klick auf das Schließen-Zeichen

        'Libelle abschalten
        ctrlLibelle_mit_Werten.Aktiv = False
        'Form schließen
        ist_Abgebrochen = True
    End Sub

#End Region

#Region " Lock-Status "

    ''' <summary>
    ''' The header shows the current state (EIN/AUS with colour), and the link shows the opposite
    ''' action. The &amp; marks the keyboard shortcut letter. The other Zeige_ methods follow the
    ''' same pattern.
    ''' </summary>
    Private Sub Zeige_Lockstatus(Lockstatus As Boolean)
        'Lockstatus anzeigen
        If Lockstatus Then
            HeaderLockstatus2.Text = "EIN"
            HeaderLockstatus2.TextBackColor = Drawing.Color.Green
            'Legt den Link im Header fest (EIN/AUS befinden sich im Header der Gruppe, hier: "Lock-Status")
            cmdLockStatus.Text = "auslo&ggen"
        Else
            HeaderLockstatus2.Text = "AUS"
            HeaderLockstatus2.TextBackColor = Drawing.Color.Red
            cmdLockStatus.Text = "einlo&ggen"
        End If
    End Sub

    Private Sub Zeige_automatisch_Einloggen_Status(Status As Boolean)
        'automatisch Einloggen anzeigen
        If Status Then
            HeaderAutoLock2.Text = "EIN"
            HeaderAutoLock2.TextBackColor = Drawing.Color.Green
            cmdAutoLock.Text = "ausschalte&n"
        Else
            HeaderAutoLock2.Text = "AUS"
            HeaderAutoLock2.TextBackColor = Drawing.Color.Red
            cmdAutoLock.Text = "einschalte&n"
        End If
    End Sub

    ''' <summary>
    ''' Sets the state to "off" even if the driver reports an error; only the ATR_Lock_An_Aus result
    ''' is returned. The tracklight is switched off first because it only works while locked.
    ''' </summary>
    Private Function Lock_aufheben() As Integer
        'Lock-Status aufheben (ohne Abfrage)

        'Tracklight ausschalten, da dieses nur beim Locken funktioniert
        Tachymetertreiber.Tracklight_An_Aus(False)

        'schalte Lock aus
        Lock_aufheben = Tachymetertreiber.ATR_Lock_An_Aus(False)
        'Lock anzeigen (Info im Menüpunkt und oben rechts anzeigen)
        Zeige_Lockstatus(False)
        _Lockstatus_ein = False

        'Tracklight anzeigen (Info im Menüpunkt und Option ab-/einschalten)
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

    End Function

    ''' <summary>
    ''' Runs only when the driver supports locking. The pattern is: finish the angle measurement,
    ''' switch, then restart the measurement timer.
    ''' </summary>
    Private Sub cmdLockStatus_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLockStatus.Clicked
        'Klick auf LockStatus-Kommando

        If Tachymetertreiber.unterstützt_Prisma_einloggen Then

            'evtl. laufende Winkelmessung abschließen
            Winkelmessung_auf_Abschluss_warten(False)

            'Status des Locks wechseln
            If _Lockstatus_ein = True Then
                'Lock ausführen
                Ctrl_Enabled(False, "schalte Lock aus...")
                ' The return value is ignored; the display always changes to "AUS".
                Lock_aufheben()
                Ctrl_Enabled(True)
            Else
                'Lock einschalten
                Ctrl_Enabled(False, "schalte Lock ein...")
                Deaktiviere_Joystick()  'damit nicht Motoren und LockSuche gleichzeitig ausgeführt werden

                ' This flag must be set before the blocking call so that Escape in the KeyDown
                ' handler can stop the search. It is cleared again whatever the result.
                _Prismensuche_läuft = True
                ' A result of 0 means locked. On any other result the display and _Lockstatus_ein
                ' stay "off" and no message is shown.
                Dim ret As Integer = Tachymetertreiber.auf_Prisma_einloggen
                _Prismensuche_läuft = False

                If ret = 0 Then
                    'Erfolg!
                    Zeige_Lockstatus(True)
                    _Lockstatus_ein = True
                End If

                Ctrl_Enabled(True)
            End If

            'evtl. laufende Winkelmessung aktualisieren
            Winkelmessung_Timer_starten()
        End If

    End Sub

#End Region

#Region " AutoLock "

    ''' <summary>
    ''' Changes only the stored parameter; no command is sent to the instrument here.
    ''' </summary>
    Private Sub cmdAutoLock_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAutoLock.Clicked
        'Status des Autolocks wechseln
        Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = Not Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen
        'Anzeige bzgl. automatischen Einloggen wechseln
        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)

    End Sub

#End Region

    ''' <summary>
    ''' Each status is read only if the last receive succeeded. Otherwise the fields keep their
    ''' previous values, and those values are still displayed below.
    ''' </summary>
    Public Sub Ermittle_Lock_und_Tachymeterstatus()
        'Lockstatus ermitteln

        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")

        'Tachymetername in die Titelzeile des Form's einfügen
        Titelzeile_Tachymetername()

        'Lockstatus ermitteln
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            _Lockstatus_ein = Tachymetertreiber.Lockstatus
        End If

        'ATR-Status ermitteln
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso Tachymetertreiber.unterstützt_ATR_Automatik Then
            _ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status
        End If

        'Laserpointer-Status ermitteln
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso Tachymetertreiber.unterstützt_Laserpointer Then
            _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status
        End If

        'Tracklight-Status ermitteln
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso Tachymetertreiber.unterstützt_Tracklight Then
            _Tracklight_ein = Tachymetertreiber.Tracklight_Status
        End If

        'Batterie-Status ermitteln
        'Batteriestatus nur bei Unterstützung abfragen, sonst dauert die Abfrage bis zu 10s
        If Tachymetertreiber.unterstützt_Batteriestatus Then
            If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
                _Batteriestatus = Tachymetertreiber.Batteriestatus
            End If
        End If

        'Libelle anzeigen
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status AndAlso Tachymetertreiber.unterstützt_Libelle Then
            ctrlLibelle_mit_Werten.Aktiv = True
        End If

        ' The display is refreshed even after a failed query, and the warning comes only after the
        ' controls are enabled again.
        Zeige_Batteriestatus(_Batteriestatus)
        Zeige_Lockstatus(_Lockstatus_ein)

        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)
        Zeige_ATR_Status(_ATR_ein)
        Zeige_Tracklight_Status(_Tracklight_ein)
        Zeige_Laserpointer_Status(_Laserpointer_ein)
        PPM_aktualisieren()

        Ctrl_Enabled(True)

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status = False Then
            ' Shown after the controls are re-enabled, so the cursor is back to normal.
            Messagebox_mit_Standardbuttons_anzeigen("Tachymeterstatus konnte nicht abgefragt werden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Verbindung bzw. starten die Geräte neu.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If
    End Sub

    Private Sub PPM_aktualisieren()
        'ppm berechnen
        'PPM_empfänger od. UMTS-Treiber: _PPM = 0 oder -999999
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            ' Needs numbers in txtTemperatur and txtLuftdruck; CDbl throws on empty or non-numeric
            ' text. The cast also requires the global driver to be a Brimeto_TPSDK_Tachymeter.
            ItemPPM2.Text = fnr(CType(Tachymetertreiber, Brimeto_TPSDK_Tachymeter).PPM_berechnen(CDbl(txtTemperatur.Text), CDbl(txtLuftdruck.Text)))
        End If
    End Sub

    ''' <summary>
    ''' Returns True when there is no lock or the user confirmed the release. It returns False on
    ''' Cancel and leaves the lock in place.
    ''' </summary>
    Private Function Lock_aufheben_Abfrage() As Boolean
        'Lock aufheben (mit Abfrage). Liefert , ob getrennt wurde
        If _Lockstatus_ein Then
            If Messagebox_mit_Standardbuttons_anzeigen("Prisma ist momentan eingeloggt!" & Environment.NewLine & Environment.NewLine & "Bindung aufheben?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> MsgBoxResult.Ok Then
                Lock_aufheben_Abfrage = False
            Else
                'Lock ausführen
                Lock_aufheben()
                Lock_aufheben_Abfrage = True
            End If
        Else
            Lock_aufheben_Abfrage = True
        End If
    End Function

#Region " Tracklight "

    Private Sub Zeige_Tracklight_Status(Status As Boolean)
        'Tracklight anzeigen
        If Status Then
            HeaderTracklight2.Text = "EIN"
            HeaderTracklight2.TextBackColor = Drawing.Color.Green
            cmdTracklight.Text = "ausschal&ten"
        Else
            HeaderTracklight2.Text = "AUS"
            HeaderTracklight2.TextBackColor = Drawing.Color.Red
            cmdTracklight.Text = "einschal&ten"
        End If
    End Sub

    Private Function Tracklight_ausschalten() As Integer
        'Tracklight ausschalten

        'schalte Tracklight aus
        Tachymetertreiber.Tracklight_An_Aus(False)
        'Tracklight anzeigen (Anzeige und Kommando)
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
    End Function

    Private Sub cmdTracklight_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked
        'Klick auf Tracklight-Kommando
        If Tachymetertreiber.unterstützt_Tracklight Then
            'evtl. laufende Winkelmessung abschließen
            Winkelmessung_auf_Abschluss_warten(False)

            'Status des Tracklights wechseln
            If _Tracklight_ein Then
                'Tracklight ausführen
                Ctrl_Enabled(False, "schalte Tracklight aus...")
                Tracklight_ausschalten()
                Ctrl_Enabled(True)
            Else
                'Tracklight einschalten
                Ctrl_Enabled(False, "schalte Tracklight ein...")
                Tachymetertreiber.Tracklight_An_Aus(True)
                'Tracklight anzeigen (Anzeige und Kommando)
                Zeige_Tracklight_Status(True)
                _Tracklight_ein = True
                Ctrl_Enabled(True)
            End If

            'evtl. laufende Winkelmessung aktualisieren
            Winkelmessung_Timer_starten()
        End If
    End Sub

#End Region

#Region " ATR "

    Private Sub Zeige_ATR_Status(Status As Boolean)
        'automatische Zielerfassung anzeigen
        If Status Then
            HeaderATR2.Text = "EIN"
            HeaderATR2.TextBackColor = Drawing.Color.Green
            cmdATR.Text = "aussch&alten"
        Else
            HeaderATR2.Text = "AUS"
            HeaderATR2.TextBackColor = Drawing.Color.Red
            cmdATR.Text = "einsch&alten"
        End If
    End Sub

    Private Sub cmdATR_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdATR.Clicked
        'evtl. laufende Winkelmessung abschließen
        Winkelmessung_auf_Abschluss_warten(False)

        If Tachymetertreiber.unterstützt_ATR_Automatik Then
            Dim ret As Integer

            If _ATR_ein = True Then
                '-------------------------------------------------------------------------
                'ATR ausschalten
                '-------------------------------------------------------------------------
                Ctrl_Enabled(False, "schalte ATR aus...")

                ' A nonzero code is shown to the user, and the ATR state and display stay
                ' unchanged.
                ret = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)
                If ret <> 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    Zeige_ATR_Status(False)
                    _ATR_ein = False
                End If

                Ctrl_Enabled(True)
            Else

                '-------------------------------------------------------------------------
                'ATR einschalten
                '-------------------------------------------------------------------------
                Ctrl_Enabled(False, "schalte ATR ein...")

                ret = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(True)
                If ret <> 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR ein): " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    Zeige_ATR_Status(True)
                    _ATR_ein = True
                End If

                Ctrl_Enabled(True)
            End If

            'evtl. laufende Winkelmessung aktualisieren
            Winkelmessung_Timer_starten()
        End If
    End Sub

#End Region

#Region " Laserpointer "

    Private Sub Zeige_Laserpointer_Status(Status As Boolean)
        'Laserpointer anzeigen
        If Status Then
            HeaderLaserpointer2.Text = "EIN"
            HeaderLaserpointer2.TextBackColor = Drawing.Color.Green
            cmdLaserpointer.Text = "ausschalt&en"
        Else
            HeaderLaserpointer2.Text = "AUS"
            HeaderLaserpointer2.TextBackColor = Drawing.Color.Red
            cmdLaserpointer.Text = "einschalt&en"
        End If
    End Sub

    ''' <summary>
    ''' The driver result is not checked, so the state always follows the requested value.
    ''' </summary>
    Private Sub cmdLaserpointer_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLaserpointer.Clicked
        If Tachymetertreiber.unterstützt_Laserpointer Then
            'evtl. laufende Winkelmessung abschließen
            Winkelmessung_auf_Abschluss_warten(False)

            If _Laserpointer_ein Then
                'Status des Laserpointers ausschalten
                Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")

                Tachymetertreiber.Laserpointer_An_Aus(False)
                Zeige_Laserpointer_Status(False)
                _Laserpointer_ein = False

                Ctrl_Enabled(True)
            Else
                'Status des Laserpointers einschalten
                Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")

                Tachymetertreiber.Laserpointer_An_Aus(True)
                Zeige_Laserpointer_Status(True)
                _Laserpointer_ein = True

                Ctrl_Enabled(True)
            End If

            'evtl. laufende Winkelmessung aktualisieren
            Winkelmessung_Timer_starten()
        End If
    End Sub

#End Region

#Region " Joystick "

    ''' <summary>
    ''' Each press changes the speed by one step, and presses add up. Three presses to the right
    ''' from 0 give HzSpeed 3. Left and Up decrease the value, Right and Down increase it. The
    ''' joystick page (index 2) is shown even when the user keeps the lock.
    ''' </summary>
    Private Sub cmdJoystick_Links_Click(sender As Object, e As EventArgs) Handles cmdJoystick_Links.Click
        'Joystick nach links bewegen
        'Lock aufheben? Wenn nicht, wird der Wert oberhalb für den Tachymetertimer nicht gesetzt
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            HzSpeed = HzSpeed - 1
        End If
        DetailView1.CurrentPageIndex = 2
    End Sub

    Private Sub cmdJoystick_Rechts_Click(sender As Object, e As EventArgs) Handles cmdJoystick_Rechts.Click
        'Joystick nach rechts bewegen
        'Lock aufheben? Wenn nicht, wird der Wert oberhalb für den Tachymetertimer nicht gesetzt

        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            HzSpeed = HzSpeed + 1
        End If
        DetailView1.CurrentPageIndex = 2
    End Sub

    Private Sub cmdJoystick_Unten_Click(sender As Object, e As EventArgs) Handles cmdJoystick_Unten.Click
        'Joystick unten

        'Lock aufheben? Wenn nicht, wird der Wert oberhalb für den Tachymetertimer nicht gesetzt
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            VSpeed = VSpeed + 1
        End If
        DetailView1.CurrentPageIndex = 2
    End Sub

    Private Sub cmdJoystick_Oben_Click(sender As Object, e As EventArgs) Handles cmdJoystick_Oben.Click
        'Joystick oben

        'Lock aufheben? Wenn nicht, wird der Wert oberhalb für den Tachymetertimer nicht gesetzt
        If Lock_aufheben_Abfrage() Then
            _Joystick_Aktiv = True
            VSpeed = VSpeed - 1
        End If
        DetailView1.CurrentPageIndex = 2
    End Sub

#End Region

#Region " Detailview "

    'nach einem Klick wird das Item markiert!
    Private Sub DetailView1_ItemClick(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        ' Combobox items keep their selection so they can open. Every other item is deselected
        ' after the click.
        If TypeOf e.item Is ItemCombobox_MideVo = False Then
            'ein Klick auf ein Texteingabe-Item soll die Texteingabe starten
            If e.item Is txtLuftdruck Then
                Funktionen.SendKeys("D")
                ' Lets the keystroke be processed before the selection is cleared below. Each
                ' numeric item gets its own key.
                System.Windows.Forms.Application.DoEvents()
            ElseIf e.item Is txtTemperatur Then
                Funktionen.SendKeys("T")
                System.Windows.Forms.Application.DoEvents()
            ElseIf e.item Is txtSuchsektor_H Then
                Funktionen.SendKeys("H")
                System.Windows.Forms.Application.DoEvents()
            ElseIf e.item Is txtSuchsektor_V Then
                Funktionen.SendKeys("V")
                System.Windows.Forms.Application.DoEvents()
            End If

            'Selektierung aufheben
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    Private Sub DetailView1_ItemGotFocus(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        'Bereinigen der selektierten Zeile WENN nicht aktuelle Messbedingungen
        If TypeOf e.item Is ItemCombobox_MideVo = False Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' F-keys are compared after Bereinige_Keycode, but arrows and Tab are compared raw. Arrows and
    ''' Tab are taken over only on the joystick page (index 2). Escape is always marked handled.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown, cmdJoystick_Oben.KeyDown, cmdJoystick_Links.KeyDown, cmdJoystick_Rechts.KeyDown, cmdJoystick_Unten.KeyDown
        'eine gedrückte Taste detektieren

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            'Gruppe vorspringen
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            'Gruppe zurückspringen
            Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 closes the panel only while the close button itself is enabled.
            If cmdSchließen.Enabled Then
                'Schließen
                cmdSchließen_Click(cmdSchließen, New System.EventArgs)
            End If
            '------------------------------------------------------------------------------------------------------------------------------------------
            'Pfeile oben und unten und links und rechts bewegen auf dem Joystick-Reiter den Joystick
            '------------------------------------------------------------------------------------------------------------------------------------------
        ElseIf e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            'Pfeil nach unten bzw. TAB
            If DetailView1.CurrentPageIndex = 2 Then
                'Joystick
                e.Handled = True
                If cmdJoystick_Unten.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Unten.Focus()
                    cmdJoystick_Unten_Click(cmdJoystick_Unten, New System.EventArgs)
                End If
            End If
        ElseIf e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            'Pfeil nach oben bzw. SHIFT+TAB
            If DetailView1.CurrentPageIndex = 2 Then
                'Joystick
                e.Handled = True
                If cmdJoystick_Oben.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Oben.Focus()
                    cmdJoystick_Oben_Click(cmdJoystick_Oben, New System.EventArgs)
                End If
            End If
        ElseIf e.KeyCode = Keys.Left AndAlso DetailView1.CurrentPageIndex = 2 Then
            'Pfeil nach links
            e.Handled = True
            If cmdJoystick_Links.Enabled Then
                DetailView1.CurrentPageIndex = 2
                cmdJoystick_Links.Focus()
                cmdJoystick_Links_Click(cmdJoystick_Links, New System.EventArgs)
            End If
        ElseIf e.KeyCode = Keys.Right AndAlso DetailView1.CurrentPageIndex = 2 Then
            'Pfeil nach rechts
            e.Handled = True
            If cmdJoystick_Rechts.Enabled Then
                DetailView1.CurrentPageIndex = 2
                cmdJoystick_Rechts.Focus()
                cmdJoystick_Rechts_Click(cmdJoystick_Rechts, New System.EventArgs)
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            'Abbruch
            e.Handled = True
            If _Prismensuche_läuft Then
                ' Sent only while _Prismensuche_läuft marks a search in progress. The search runs
                ' inside a blocking driver call, so this key handler is the one way to stop it.
                Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.prism_suche_an_aus)
                _Prismensuche_läuft = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this focuses the PPM line. Fokus_Seite uses it for page 0.
    ''' </summary>
    Public Sub Fokus_LockStatus()
        'Fokus auf die PPM-Zeile legen
        DetailView1.Focus()
        DetailView1.SelectedItem = ItemPPM2
        ItemPPM2.SetFocus()
    End Sub

    ''' <summary>
    ''' Page 0 goes to the PPM line; other pages go to their first item.
    ''' </summary>
    Public Sub Fokus_Seite(SeitenIndex As Integer)
        'Fokus auf die erste Zeile der genannten Seite legen
        If SeitenIndex = 0 Then
            Fokus_LockStatus()
            Exit Sub
        End If

        DetailView1.Focus()
        Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, SeitenIndex)
    End Sub

#End Region

#Region " Batteriestatusanzeige "

    ''' <summary>
    ''' Brings the reading into 0..1 before drawing. Values above 1 are divided by 100 (75 becomes
    ''' 0.75), and negative values become 0. Does nothing when the driver reports no battery
    ''' support.
    ''' </summary>
    Private Sub Zeige_Batteriestatus(ByVal Status As Double)
        'gibt den aktuellen Batteriestatus aus
        If Tachymetertreiber.unterstützt_Batteriestatus Then
            'Anzeige des Ladezustandes als Balken: unter 30%, 30-50% und über 50%
            'Status ist 0..1 (1=100%)

            '   beim Batteriestatus kann, je nach Tachymeter folgendes zurückgegeben werden:
            '       * Spektra (Topcon, Brimeto) : 1000..4000 (= 0..3 Stufen)
            '       * TPS-SDK (Brimeto GLS)     : 0.00 .. 1.00
            'deshalb erstmal alles maßstäblich angleichen

            If Status > 1 Then
                'Spektra oder Brimeto TCPS
                Status = Status / 100
            ElseIf Status < 0 Then
                'status errechnet sich auch negativ (-0,01), d.h. bei Verbindungsabbruch auch negativ
                Status = 0
            End If

            'Anzeige Balkengröße (von 0 .. 0% bis 1,00 .. 100%)
            If Status > 0.5 Then
                'Richtung grün
                pbBatterie.BarGradientColor.StartColor = Drawing.Color.LimeGreen
                ' The thresholds are exclusive at 0.5 and inclusive at 0.3. So exactly 0.5 shows
                ' yellow and 0.29 shows red.
                pbBatterie.BarGradientColor.EndColor = Drawing.Color.DarkGreen
            ElseIf Status >= 0.3 Then
                'bis gelb
                pbBatterie.BarGradientColor.StartColor = Drawing.Color.Yellow
                pbBatterie.BarGradientColor.EndColor = Drawing.Color.DarkGreen
            Else
                'bis rot
                pbBatterie.BarGradientColor.StartColor = Drawing.Color.LightPink
                pbBatterie.BarGradientColor.EndColor = Drawing.Color.DarkRed
            End If
            ' Status is in 0..1 at this point. For example, 0.875 gives 87.5, and CInt rounds that
            ' half to the even value 88.
            pbBatterie.Value = CInt(Status * 100)
            pbBatterie.Visible = True
        End If
    End Sub

#End Region

#Region " Prismensuche "

    ''' <summary>
    ''' Order before the search: read the sector widths, stop the joystick, release the lock, then
    ''' save settings. Saving reloads the global driver, so the search runs with the new prism and
    ''' mode.
    ''' </summary>
    Private Sub cmdPrismensuche_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPrismensuche.Clicked
        'Klick auf Prismensuche

        If Tachymetertreiber.unterstützt_Powersearch Then

            'evtl. laufende Winkelmessung abschließen
            Winkelmessung_auf_Abschluss_warten(False)

            Ctrl_Enabled(False, "Prisma wird gesucht...")

            _Prismensuche_läuft = True

            'Sektorenbreite übergeben
            Global.NorbeTia.Tachymeter.Parameter.Spezielle_Einstellung(Global.NorbeTia.Tachymeter.Parameter.eSpezielle_Einstellung.Suchsektor_H) = RegRead_MIDEVO("Prismensuche", "Sektor_H", "100")
            ' Registry values are passed as strings; "100" is used when no value is stored.
            Global.NorbeTia.Tachymeter.Parameter.Spezielle_Einstellung(Global.NorbeTia.Tachymeter.Parameter.eSpezielle_Einstellung.Suchsektor_V) = RegRead_MIDEVO("Prismensuche", "Sektor_V", "100")

            'Joystick ausschalten - notwendig, damit Motoren während Locksuche aus sind
            Deaktiviere_Joystick()
            'evtl. Bindung zum Prisma aufheben
            Lock_aufheben()
            'aktuelle Parameter der Prismensuche speichern
            Speichere_aktuelle_Einstellungen()

            ' A result of 0 means a prism was found.
            Dim Result As Integer = Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.prism_suche_ein)

            'wenn etwas gefunden wurde, dann Lockeinstellung übernehmen
            If Result = 0 Then
                'Prisma automatisch eingeloggt, z.B. wenn ein AutoLock-Empfänger mitkommuniziert
                _Lockstatus_ein = True
                Zeige_Lockstatus(True)

                ' Shown for 3000 ms. "und eingeloggt" is added only when the driver supports
                ' locking onto the prism.
                Hinweis_mit_Timeout_anzeigen("Prisma gefunden" & If(Tachymetertreiber.unterstützt_Prisma_einloggen, " und eingeloggt.", ""), 3000, ctrlHinweis_mit_Timeout.Icon.Info, True, False)
                'Schliessen
                ist_Abgebrochen = True
                ' On success this returns before the timer is restarted. The panel is closed
                ' through ist_Abgebrochen instead.
                _Prismensuche_läuft = False
                Ctrl_Enabled(True)
                Exit Sub
            End If

            _Prismensuche_läuft = False
            Ctrl_Enabled(True)

            'evtl. laufende Winkelmessung aktualisieren
            Winkelmessung_Timer_starten()
        End If

    End Sub

#End Region

#Region " Motorisierung "

    ''' <summary>
    ''' Order matters: speed goes to 0 first, then the joystick is switched off. The result of
    ''' Joystick_An_Aus is returned, and negative values mean no connection. The tracklight is only
    ''' shown as off here; no tracklight command is sent.
    ''' </summary>
    Private Function Deaktiviere_Joystick() As Integer
        'deaktiviert den Joystick

        'evtl. laufende Winkelmessung abschließen
        Winkelmessung_auf_Abschluss_warten(False)

        'Geschwindigkeit auf "Null" setzen
        Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)

        'Joystickgeschwindigkeit für erneutes Aktivieren zurücksetzen
        _Joystick_Aktiv = False
        HzSpeed = 0
        VSpeed = 0
        ' The flag ends up True even though the motors are stopped, so the next joystick press
        ' starts from speed 0.
        _Joystick_Aktiv = True 'erlaubt die motorisierte Änderung des Sichtfeldes

        Deaktiviere_Joystick = Tachymetertreiber.Joystick_An_Aus(False)
        _Joystick_verbunden = False

        'Tracklight anzeigen (Anzeige und Kommando)
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

        'Tachymeter benötigt hier Pause, um Befehl verarbeiten zu können
        Threading.Thread.Sleep(100)

        'evtl. laufende Winkelmessung aktualisieren
        Winkelmessung_Timer_starten()
    End Function

    Private Sub cmdJoystick_Stop_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Stop.Clicked
        'Klick auf Joystick Stop-Kommando

        'Joystick deaktivieren
        Ctrl_Enabled(False, "deaktiviere Joystick...")

        'Joystick deaktivieren
        Dim Result As Integer = Deaktiviere_Joystick()
        ' Negative values mean there is no connection to the instrument.
        If Result < 0 Then
            'keine Verbindung
            Messagebox_keine_Verbindung(Result)
        Else
            Select Case Result
                ' Both 0 and 1793 count as success here. Negative results were already handled
                ' above as "no connection".
                Case 0, 1793
                    'kein Fehler
                Case Else
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Deaktivierung der Joystickfunktion: " & Result, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            End Select
        End If

        'im Fehlerfall auch wieder aktivieren
        Ctrl_Enabled(True)
        'Fokus auf Joystick legen
        DetailView1.CurrentPageIndex = 2
    End Sub

    ''' <summary>
    ''' Reuses the prism search handler with no sender.
    ''' </summary>
    Private Sub cmdJoystick_Prisma_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Prisma.Clicked
        'Klick auf Joystick Link zu Menüpunkt Prisma
        cmdPrismensuche_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
    End Sub

#End Region

#Region " Controlstatus "

    ''' <summary>
    ''' Disabling remembers which joystick button or DetailView item had focus. Enabling restores
    ''' it, falling back to the first enabled item of the current page. The stored focus is not
    ''' cleared on enable, so a later enable without a disable restores the same target.
    ''' </summary>
    Private Sub Ctrl_Enabled(Enabled As Boolean, Optional Statustext As String = "Bereit")
        'Steuert die Kontrollelemente, während die Tachymetertätigkeit läuft
        If Enabled = False Then
            Cursor_Waitcursor()

            'aktuellen Fokus übernehmen
            If cmdJoystick_Links.Focused OrElse cmdJoystick_Rechts.Focused OrElse cmdJoystick_Oben.Focused OrElse cmdJoystick_Unten.Focused Then
                'ein Button
                If cmdJoystick_Links.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Links
                ElseIf cmdJoystick_Oben.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Oben
                ElseIf cmdJoystick_Rechts.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Rechts
                ElseIf cmdJoystick_Unten.Focused Then
                    _zuletzt_selektierter_Button = cmdJoystick_Unten
                End If
                ' At most one of the two remembered targets is set; a focused joystick button
                ' takes priority.
                _zuletzt_selektiertes_Item = Nothing
            Else
                'ein Control
                _zuletzt_selektierter_Button = Nothing
                _zuletzt_selektiertes_Item = DetailView1.SelectedItem
            End If

        End If

        DetailView1.Enabled = Enabled

        Me.DetailView1.Refresh()
        Me.HScrollBar_Joystick_Geschwindigkeit.Enabled = Enabled
        cmdJoystick_Links.Enabled = Enabled
        cmdJoystick_Oben.Enabled = Enabled
        cmdJoystick_Rechts.Enabled = Enabled
        cmdJoystick_Unten.Enabled = Enabled
        lbStatus.Text = Statustext

        ' Lets the status text and wait cursor paint before the following blocking driver call.
        Application.DoEvents()

        If Enabled = True Then
            'Focus wiederherstellen
            Cursor_Default()

            If _zuletzt_selektiertes_Item IsNot Nothing Then
                'zuletzt gewähltes Item verwenden (Joystick-Link o. Trackbar-Link)
                If _zuletzt_selektiertes_Item.Enabled = True Then
                    'zuletzt gewähltes Item selektieren und Focus darauf legen
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()
                Else
                    'die erste aktive Zeile finden und Focus darauf legen
                    Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, -1)
                End If
            ElseIf _zuletzt_selektierter_Button IsNot Nothing Then
                'Focus auf den zuletzt gewählten Button legen
                DetailView1.CurrentPageIndex = 2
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
                'die erste aktive Zeile des aktuellen Reiters finden und Focus darauf legen
                Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, False, -1)
            End If
            Application.DoEvents()
        End If
    End Sub

#End Region

End Class
