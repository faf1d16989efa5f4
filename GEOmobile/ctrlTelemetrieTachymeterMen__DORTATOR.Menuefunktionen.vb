' Drives the menu of a total-station telemetry control: it reads device state from
' Tachymetertreiber into cached fields, shows that state on the header items and buttons, and
' switches tracklight, ATR, laser pointer, joystick and prism search on operator input. Each
' toggle follows one pattern: Ctrl_Enabled(False, …) disables the controls and remembers the
' focus, then the driver call runs, the indicator and the cached field are updated, and
' Ctrl_Enabled(True, …) restores input and focus. Actions that move or aim the instrument first go
' through Lock_aufheben_Abfrage or Lock_aufheben, so a locked prism is released before the action
' runs. Arrow and Tab keys on page 2 are mapped onto the four joystick buttons.
Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.DetailView
Imports System.Threading
Imports NorbeTia.Tachymeter
Imports NorbeTia.Schnittstellen

Partial Public Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl

#Region "Functions"

    ''' <summary>
    ''' Refreshes every cached status field from the driver and then redraws all indicators. Each
    ''' field is overwritten only when the last driver receive succeeded and the device supports
    ''' that feature. Otherwise the field keeps its previous value, and the Zeige_ calls below still
    ''' redraw it from that value. Ctrl_Enabled is paired False/True around the whole query, and the
    ''' error box is shown only after input is enabled again.
    ''' </summary>
    Public Sub Ermittle_Lock_und_Tachymeterstatus()

        'Lockstatus... bzw. ermitteln (später) verfügbare Funktionen ausblenden
        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")

        'Tachymetername anzeigen:
        Titelzeile_Tachymetername()

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then

            _Lockstatus_ein = Tachymetertreiber.Lockstatus

        End If

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status And Tachymetertreiber.unterstützt_ATR_Automatik Then
            _ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status

        End If

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status And Tachymetertreiber.unterstützt_Laserpointer Then

            _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status

        End If

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status And Tachymetertreiber.unterstützt_Tracklight Then
            _Tracklight_ein = Tachymetertreiber.Tracklight_Status

        End If

        If Tachymetertreiber.unterstützt_Batteriestatus And Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then

            _Batteriestatus = Tachymetertreiber.Batteriestatus

        End If

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            ' Passing True also re-reads temperature and pressure into the input items, not just
            ' the PPM value.
            Call PPM_aktualisieren(True)

        End If

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status And Tachymetertreiber.unterstützt_Libelle Then
            ' The level display is only activated while page 0 is the current page; on any other
            ' page it is set inactive.
            ctrlLibelle_mit_Werten.Aktiv = (DetailView1.CurrentPageIndex = 0)

        End If

        ' These calls run whether the query succeeded or not, so after a failed query the display
        ' shows the last known values.
        Call Zeige_Batteriestatus(_Batteriestatus)

        Call Zeige_Lockstatus(_Lockstatus_ein)
        Call Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)
        Call Zeige_ATR_Status(_ATR_ein)
        Call Zeige_Tracklight_Status(_Tracklight_ein)
        Call Zeige_Laserpointer_Status(_Laserpointer_ein)

        'wieder alles aktivieren (später)
        Ctrl_Enabled(True, "Bereit")

        If Not Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            Messagebox_mit_Standardbuttons_anzeigen("Tachymeterstatus konnte nicht abgefragt werden!" & System.Environment.NewLine & System.Environment.NewLine _
                                                & "Bitte prüfen Sie die Verbindung bzw. starten die Geräte neu.")

        End If

    End Sub

    ''' <summary>
    ''' Writes the driver's PPM value, formatted by fnr, into ItemPPM2. When the flag is set, it
    ''' also fetches temperature and pressure through GetAtmCorr's ByRef arguments. The input items
    ''' are updated only if GetAtmCorr returns True. Nothing happens at all when the last driver
    ''' receive failed.
    ''' </summary>
    Private Sub PPM_aktualisieren(Optional ByVal Temperatur_und_Luftdruck_aktualisieren As Boolean = True)

        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then

            ItemPPM2.Text = NorbeTia.Basis.Funktionen.fnr(Tachymetertreiber.PPM)

            If Temperatur_und_Luftdruck_aktualisieren Then

                Dim Temperatur, Luftdruck As Double
                Dim Schnittstellen_Daten_erhalten As Boolean

                Try

                    Schnittstellen_Daten_erhalten = Tachymetertreiber.GetAtmCorr(Temperatur, Luftdruck)

                    If Schnittstellen_Daten_erhalten Then
                        txtTemperatur.Value = Temperatur
                        txtLuftdruck.Value = Luftdruck

                    End If

                Catch ex As System.Exception
                    ' An exception from the query or from assigning the values to the input items
                    ' ends up here. The message shows whatever Temperatur and Luftdruck held at
                    ' that moment, which is 0 if GetAtmCorr did not fill them.
                    Call Messagebox_mit_Standardbuttons_anzeigen("Die vom Tachymeter abgefragten Werte für die Atmosphärenkorrektur sind nicht plausibel:" & System.Environment.NewLine & System.Environment.NewLine _
                                           & "Temperatur: " & Temperatur & " °C" & System.Environment.NewLine _
                                           & "Luftdruck: " & Luftdruck & " hPa" & System.Environment.NewLine & System.Environment.NewLine _
                                           & "Bitte prüfen bzw. korrigieren Sie diese Werte.")
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on: either no prism is locked, or the operator confirmed
    ''' with OK and the lock has been released. Returns False only when a lock exists and the
    ''' operator did not press OK. In that case the lock stays in place and the callers skip their
    ''' action.
    ''' </summary>
    Private Function Lock_aufheben_Abfrage() As Boolean
        If _Lockstatus_ein Then
            If Messagebox_mit_Standardbuttons_anzeigen("Prisma ist momentan eingeloggt!" & System.Environment.NewLine & _
                          System.Environment.NewLine & _
                          "Bindung aufheben?", _
                          MessageBoxButtons.OKCancel, _
                          MessageBoxDefaultButton.Button1, _
                          MessageBoxIcon.Question) <> MsgBoxResult.Ok Then
                Lock_aufheben_Abfrage = False
            Else
                Call Lock_aufheben()
                Lock_aufheben_Abfrage = True
            End If
        Else
            Lock_aufheben_Abfrage = True
        End If
    End Function

    ''' <summary>
    ''' Only updates the header text and colour and the button caption; the cached field and the
    ''' device are left to the caller. The &amp; in the caption marks the access key.
    ''' </summary>
    Private Sub Zeige_Tracklight_Status(ByVal Status As Boolean)

        If Status Then
            HeaderTracklight2.Text = "EIN"
            HeaderTracklight2.TextBackColor = Color.Green
            cmdTracklight.Text = "ausschal&ten"
        Else
            HeaderTracklight2.Text = "AUS"
            HeaderTracklight2.TextBackColor = Color.Red
            cmdTracklight.Text = "einschal&ten"
        End If
    End Sub

    ''' <summary>
    ''' Switches the tracklight off on the device, then updates the display and the cached flag so
    ''' all three agree. Shared by the click handler and Deaktiviere_Joystick-like paths that need
    ''' the light off.
    ''' </summary>
    Private Function Tracklight_ausschalten() As Integer

        Tachymetertreiber.Tracklight_An_Aus(False)
        Call Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

    End Function

    'Tracklight ein- bzw. ausschalten:
    Private Sub cmdTracklight_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked

        ' The click does nothing on devices without a tracklight. The toggle direction comes from
        ' the cached _Tracklight_ein, not from a fresh device query.
        If Tachymetertreiber.unterstützt_Tracklight Then
            If _Tracklight_ein Then
                Call Ctrl_Enabled(False, "schalte Tracklight aus...")
                Call Tracklight_ausschalten()
                Call Ctrl_Enabled(True, "Bereit")

            Else
                Call Ctrl_Enabled(False, "schalte Tracklight ein...")
                Tachymetertreiber.Tracklight_An_Aus(True)
                Call Zeige_Tracklight_Status(True)
                _Tracklight_ein = True
                Call Ctrl_Enabled(True, "Bereit")

            End If

            ' After either toggle, the laser pointer state is re-read from the driver, so its
            ' indicator follows the device rather than the cached value.
            _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status
            Call Zeige_Laserpointer_Status(_Laserpointer_ein)

        End If

    End Sub

    'ATR ein- bzw. ausschalten:
    Private Sub Zeige_ATR_Status(ByVal Status As Boolean)
        If Status Then
            HeaderATR2.Text = "EIN"
            HeaderATR2.TextBackColor = Color.Green
            cmdATR.Text = "aussch&alten"
        Else
            HeaderATR2.Text = "AUS"
            HeaderATR2.TextBackColor = Color.Red
            cmdATR.Text = "einsch&alten"
        End If
    End Sub

    ''' <summary>
    ''' Unlike the tracklight and laser toggles, this one checks the driver's error code. The
    ''' display and _ATR_ein change only when the code is 0; any other code is shown in a message
    ''' and the cached state stays as it was.
    ''' </summary>
    Private Sub cmdATR_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdATR.Clicked

        If Tachymetertreiber.unterstützt_ATR_Automatik Then
            Dim Fehlernummer As Integer

            If _ATR_ein Then
                Call Ctrl_Enabled(False, "schalte ATR aus...")
                Fehlernummer = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)

                If Fehlernummer <> 0 Then
                    Call Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & Fehlernummer)

                Else
                    Call Zeige_ATR_Status(False)
                    _ATR_ein = False

                End If

                Call Ctrl_Enabled(True, "Bereit")

            Else
                Call Ctrl_Enabled(False, "schalte ATR ein...")
                Fehlernummer = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(True)

                If Fehlernummer <> 0 Then
                    Call Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR ein): " & Fehlernummer)

                Else
                    Call Zeige_ATR_Status(True)
                    _ATR_ein = True

                End If

                Call Ctrl_Enabled(True, "Bereit")

            End If
        End If
    End Sub

    'Laserpointer ein- bzw. ausschalten:
    Private Sub Zeige_Laserpointer_Status(ByVal Status As Boolean)

        If Status Then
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
    ''' Exits without changes when a prism lock exists and the operator declines to release it.
    ''' After the toggle, the tracklight state is re-read from the driver and redrawn, mirroring
    ''' what the tracklight handler does for the laser pointer.
    ''' </summary>
    Private Sub cmdLaserpointer_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLaserpointer.Clicked

        If Tachymetertreiber.unterstützt_Laserpointer Then
            If Not Lock_aufheben_Abfrage() Then Exit Sub

            If _Lockstatus_ein Then
                Call Lock_aufheben()

            End If

            If _Laserpointer_ein Then
                Call Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
                Tachymetertreiber.Laserpointer_An_Aus(False)
                Call Zeige_Laserpointer_Status(False)
                _Laserpointer_ein = False
                Call Ctrl_Enabled(True, "Bereit")
            Else
                Call Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
                Tachymetertreiber.Laserpointer_An_Aus(True)
                Call Zeige_Laserpointer_Status(True)
                _Laserpointer_ein = True
                Call Ctrl_Enabled(True, "Bereit")

            End If

            _Tracklight_ein = Tachymetertreiber.Tracklight_Status
            Call Zeige_Tracklight_Status(_Tracklight_ein)

        End If

    End Sub

    ''' <summary>
    ''' Each press steps the horizontal speed one level to the left. For example, from 1 (moving
    ''' right) it goes to 0 (stop), and a second press gives -1. The speed is only changed if the
    ''' lock query allows it, but the view switches to page 2 in every case.
    ''' </summary>
    Private Sub cmdJoystick_Links_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoystick_Links.Click

        If Lock_aufheben_Abfrage() Then

            _Joystick_Aktiv = True

            If HzSpeed = 1 Then
                HzSpeed = 0

            Else
                HzSpeed = -1

            End If

        End If

        DetailView1.CurrentPageIndex = 2

    End Sub

    ''' <summary>
    ''' Mirror of the left button: from -1 it goes to 0, otherwise to 1. So two presses from a
    ''' leftward motion give a rightward one.
    ''' </summary>
    Private Sub cmdJoystick_Rechts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoystick_Rechts.Click

        If Lock_aufheben_Abfrage() Then

            _Joystick_Aktiv = True

            If HzSpeed = -1 Then
                HzSpeed = 0

            Else
                HzSpeed = 1

            End If

        End If

        DetailView1.CurrentPageIndex = 2

    End Sub

    ''' <summary>
    ''' Vertical counterpart: Down sets VSpeed to 1, or stops it (0) when it was -1.
    ''' </summary>
    Private Sub cmdJoystick_Unten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoystick_Unten.Click

        If Lock_aufheben_Abfrage() Then

            _Joystick_Aktiv = True

            If VSpeed = -1 Then
                VSpeed = 0

            Else
                VSpeed = 1

            End If

        End If

        DetailView1.CurrentPageIndex = 2

    End Sub

    ''' <summary>
    ''' Up sets VSpeed to -1, or stops it (0) when it was 1. The sign convention is the opposite of
    ''' what the button names suggest, and it matches the Down handler.
    ''' </summary>
    Private Sub cmdJoystick_Oben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoystick_Oben.Click

        If Lock_aufheben_Abfrage() Then

            _Joystick_Aktiv = True

            If VSpeed = 1 Then
                VSpeed = 0

            Else
                VSpeed = -1

            End If

        End If

        DetailView1.CurrentPageIndex = 2

    End Sub

    ''' <summary>
    ''' Clicks on combobox items pass through untouched. For the four numeric input items, a single
    ''' letter keystroke is sent and the message queue is pumped, so the key is processed before the
    ''' selection is cleared. Any other non-combobox item is just deselected.
    ''' </summary>
    Private Sub DetailView1_ItemClick(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        If Not TypeOf e.item Is ItemCombobox_MideVo Then
            If e.item Is txtLuftdruck Then
                Call Funktionen.SendKeys("D")
                Call Application.DoEvents()

            ElseIf e.item Is txtTemperatur Then
                Call Funktionen.SendKeys("T")
                Call Application.DoEvents()

            ElseIf e.item Is txtSuchsektor_H Then
                Call Funktionen.SendKeys("H")
                Call Application.DoEvents()

            ElseIf e.item Is txtSuchsektor_V Then
                Call Funktionen.SendKeys("V")
                Call Application.DoEvents()

            End If

            DetailView1.SelectedItem = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Keeps non-combobox items from staying selected when they receive focus. Combobox items
    ''' remain selectable.
    ''' </summary>
    Private Sub DetailView1_ItemGotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        If Not TypeOf e.item Is ItemCombobox_MideVo Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shared key handler for the view, the four joystick buttons and the control itself. F8 and F9
    ''' go through Bereinige_Keycode and switch tabs, with the flag False versus True. F10 triggers
    ''' close only when the close button is enabled.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DetailView1.KeyDown, cmdJoystick_Oben.KeyDown, cmdJoystick_Links.KeyDown, cmdJoystick_Rechts.KeyDown, cmdJoystick_Unten.KeyDown, Me.KeyDown

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F8 Then
            e.Handled = True
            Call Detailview_Reiter_per_F_Taste_wechseln(DetailView1, False)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F9 Then
            e.Handled = True
            Call Detailview_Reiter_per_F_Taste_wechseln(DetailView1, True)

        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True

            If cmdSchließen.Enabled Then
                Call cmdSchließen_Click(cmdSchließen, New System.EventArgs)

            End If

        ElseIf e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            If DetailView1.CurrentPageIndex = 2 Then
                e.Handled = True

                If cmdJoystick_Unten.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Unten.Focus()
                    Call cmdJoystick_Unten_Click(cmdJoystick_Unten, New System.EventArgs)
                End If
            End If

        ElseIf e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            If DetailView1.CurrentPageIndex = 2 Then
                e.Handled = True

                If cmdJoystick_Oben.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Oben.Focus()
                    Call cmdJoystick_Oben_Click(cmdJoystick_Oben, New System.EventArgs)

                End If

            End If

        ElseIf e.KeyCode = Keys.Left Then
            If DetailView1.CurrentPageIndex = 2 Then
                e.Handled = True

                If cmdJoystick_Links.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Links.Focus()
                    Call cmdJoystick_Links_Click(cmdJoystick_Links, New System.EventArgs)

                End If

            End If

        ElseIf e.KeyCode = Keys.Right Then
            If DetailView1.CurrentPageIndex = 2 Then
                e.Handled = True

                If cmdJoystick_Rechts.Enabled Then
                    DetailView1.CurrentPageIndex = 2
                    cmdJoystick_Rechts.Focus()
                    Call cmdJoystick_Rechts_Click(cmdJoystick_Rechts, New System.EventArgs)

                End If

            End If

        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape is swallowed so that it has no further effect here.
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Puts the selection and keyboard focus on the PPM item; the view itself is focused first so
    ''' the item can take focus.
    ''' </summary>
    Public Sub Fokus_LockStatus()

        DetailView1.Focus()
        DetailView1.SelectedItem = ItemPPM2
        ItemPPM2.SetFocus()

    End Sub

    ''' <summary>
    ''' Page 0 is treated as a special case and always lands on the PPM item. Any other index
    ''' selects the first item of that page, through the shared helper.
    ''' </summary>
    Public Sub Fokus_Seite(ByVal SeitenIndex As Integer)
        If SeitenIndex = 0 Then
            Call Fokus_LockStatus()
            Exit Sub
        End If

        DetailView1.Focus()
        Call Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1, False, , SeitenIndex)

    End Sub

#Region "Batteriestatus"

    ''' <summary>
    ''' Accepts either a fraction or a percentage. Values above 1 are divided by 100, and negative
    ''' values are clamped to 0. For example, 45 becomes 0.45: yellow bar, value 45. A value of 80
    ''' gives 0.8 and a green bar, and -5 gives 0 and a red bar. Exactly 1 is taken as a fraction
    ''' and means full. Nothing is shown when the device does not report battery state.
    ''' </summary>
    Private Sub Zeige_Batteriestatus(ByVal Status As Double)

        If Tachymetertreiber.unterstützt_Batteriestatus Then
            If Status > 1 Then

                Status = Status / 100

            ElseIf Status < 0 Then
                Status = 0

            End If

            ' Thresholds: above 0.5 is green, from 0.3 to 0.5 inclusive is yellow, and below 0.3
            ' is red.
            If Status > 0.5 Then
                pbBatterie.BarGradientColor.StartColor = Color.LimeGreen
                pbBatterie.BarGradientColor.EndColor = Color.DarkGreen
            ElseIf Status >= 0.3 Then
                pbBatterie.BarGradientColor.StartColor = Color.Yellow
                pbBatterie.BarGradientColor.EndColor = Color.DarkGreen
            Else
                pbBatterie.BarGradientColor.StartColor = Color.LightPink
                pbBatterie.BarGradientColor.EndColor = Color.DarkRed
            End If

            pbBatterie.Value = CInt(Status * 100)
            pbBatterie.Visible = True

        End If

    End Sub

#End Region 'Batteriestatus

    'Prismensuche
    Private Sub cmdPrismensuche_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPrismensuche.Clicked
        Dim Fehlernummer As Integer

        ' Order matters here: the search sectors are loaded from the registry (default "100"
        ' each), the joystick is stopped and any lock is released, and the current settings are
        ' saved. Only then is the blocking search started, so the device is idle and unlocked when
        ' the search begins.
        Call Ctrl_Enabled(False, "Prisma wird gesucht...")

        NorbeTia.Tachymeter.Parameter.Spezielle_Einstellung(NorbeTia.Tachymeter.Parameter.eSpezielle_Einstellung.SuchsektorH) = RegRead_MIDEVO("Prismensuche", "Sektor_H", "100")
        NorbeTia.Tachymeter.Parameter.Spezielle_Einstellung(NorbeTia.Tachymeter.Parameter.eSpezielle_Einstellung.SuchsektorV) = RegRead_MIDEVO("Prismensuche", "Sektor_V", "100")
        'Falls Joystick aktiv: Abschalten
        Call Deaktiviere_Joystick()
        'Falls ein Lock eingestellt ist: Aussperren
        Call Lock_aufheben()
        'aktuelle Einstellungen für den Wiederaufruf / Anzeige in die Registry werfen:
        Call Speichere_aktuelle_Einstellungen()
        Fehlernummer = Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.Standard)

        ' Error code 0 means a prism was found, so the lock indicator is switched on. Code 4 is
        ' reported as cancelled by the operator, and every other code as "not found".
        If Fehlernummer = 0 Then
            _Lockstatus_ein = True
            Call Zeige_Lockstatus(True)
            ist_Abgebrochen = True

        Else
            If Fehlernummer = 4 Then
                Call Messagebox_mit_Standardbuttons_anzeigen("Prismensuche durch Benutzer abgebrochen.")

            Else
                Call Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & Fehlernummer)

            End If

        End If

        Call Ctrl_Enabled(True, "Bereit")

    End Sub

    'Joystick
    Private Function Deaktiviere_Joystick() As Integer
        ' Sets the speed to 0,0 before turning the joystick off, so the instrument stops moving
        ' first. Returns the driver's error code from Joystick_An_Aus. The tracklight display and
        ' flag are also set off here without a driver call. The 100 ms pause gives the device time
        ' before the next command.
        Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
        _Joystick_Aktiv = False
        HzSpeed = 0
        VSpeed = 0
        _Joystick_Aktiv = True
        Deaktiviere_Joystick = Tachymetertreiber.Joystick_An_Aus(False)
        _Joystick_verbunden = False
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
        Thread.Sleep(100)

    End Function

    Private Sub cmdJoystick_Stop_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Stop.Clicked
        Dim Fehlernummer As Integer
        Call Ctrl_Enabled(False, "deaktiviere Joystick...")

        'Joystick inkl. Tracklight aus
        Fehlernummer = Deaktiviere_Joystick()

        ' Negative codes are treated as connection failures. Codes 0 and 1793 produce no message,
        ' and any other code is reported as a deactivation error.
        If Fehlernummer < 0 Then
            Call Messagebox_keine_Verbindung(Fehlernummer)

        ElseIf Fehlernummer <> 0 AndAlso Fehlernummer <> 1793 Then
            Call Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Deaktivierung der Joystickfunktion: " & Fehlernummer)

        End If

        Call Ctrl_Enabled(True, "Bereit")
        ' Returns to page 2 so the joystick buttons are visible again after the stop.
        DetailView1.CurrentPageIndex = 2

    End Sub

    Private Sub cmdJoystick_Prisma_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdJoystick_Prisma.Clicked
        ' Reuses the prism-search handler; that handler reads neither sender nor e, so passing
        ' Nothing and an empty event args is sufficient.
        Call cmdPrismensuche_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
    End Sub

    'fürs Aktivieren/Deaktivieren der Controls und Fehlereingrenzung:
    Private Sub Ctrl_Enabled(ByVal Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")

        If Enabled = False Then
            Call Cursor_Waitcursor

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

        ' Only the view, the speed scrollbar and the four joystick buttons are toggled; other
        ' controls stay enabled.
        DetailView1.Enabled = Enabled
        DetailView1.Refresh()
        HScrollBar_Joystick_Geschwindigkeit.Enabled = Enabled
        cmdJoystick_Links.Enabled = Enabled
        cmdJoystick_Oben.Enabled = Enabled
        cmdJoystick_Rechts.Enabled = Enabled
        cmdJoystick_Unten.Enabled = Enabled

        lbStatus.Text = Statustext
        ' Pumps messages so the status text and the disabled state are drawn before the caller
        ' blocks on the driver.
        Call Application.DoEvents()

        If Enabled Then
            Call Cursor_Default()

            ' A remembered item is restored only if it is still enabled. Otherwise, or when
            ' nothing was remembered, the first item of the current page is selected instead.
            If _zuletzt_selektiertes_Item IsNot Nothing Then
                If _zuletzt_selektiertes_Item.Enabled Then
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()

                Else
                    Call Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1)

                End If

            ElseIf _zuletzt_selektierter_Button IsNot Nothing Then
                ' A remembered joystick button lives on page 2, so that page is shown before the
                ' button is given focus.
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
                Call Detailview_Selektiere_erstes_oder_letztes_Item_auf_aktuellem_Reiter(DetailView1)

            End If

            Call Application.DoEvents()

        End If

    End Sub

#End Region 'Functions

End Class
