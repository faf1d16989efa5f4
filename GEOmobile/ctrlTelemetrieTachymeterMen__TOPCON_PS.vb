' Provides a telemetry menu for a total station: it shows lock, auto-lock, ATR, tracklight,
' laserpointer and battery state, and repeatedly displays the horizontal direction and zenith
' angle from a timer. Each button handler follows the same path: stop the timer and wait for any
' running angle measurement, disable the view with a status text via Ctrl_Enabled, call
' Tachymetertreiber, update the matching private flag and header display, re-enable, then restart
' the timer. The private *_ein flags mirror the device and are loaded by
' Ermittle_Lock_und_Tachymeterstatus, which should run before the user works with the buttons.
' _Winkelmessung_läuft keeps angle measurements from overlapping, because several places pump
' messages with Application.DoEvents. Setting ist_Abgebrochen keeps polling off and stores the
' chosen prism in the registry.
Imports NorbeTia.Tachymeter.Tachymeter_Basis.ePrismensucheModus
Imports NorbeTia.Basis
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Tachymeter.Parameter
Imports System.Threading
Imports NorbeTia.Tachymeter

Public Class ctrlTelemetrieTachymeterMenü_TOPCON_PS

    ''' <summary>
    ''' Last battery value read from the driver; it keeps its previous value whenever the driver
    ''' lacks battery support or the last receive failed, and may hold either a fraction or a
    ''' percentage (see Zeige_Batteriestatus).
    ''' </summary>
    Private _Batteriestatus As Double
    ''' <summary>
    ''' Shows the connection error with the driver's return code and a hint to check the connection
    ''' parameters.
    ''' </summary>
    Private Shared Sub Messagebox_keine_Verbindung(ByVal ret As Integer)
        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Verbindung zum Tachymeter: " & ret & Environment.NewLine & Environment.NewLine & _
                                                "Bitte prüfen Sie ggf. die Verbindungseinstellungen in den Parametern.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
    End Sub
    Public Sub New()
        ' The wait cursor is set and messages are pumped first, so the cursor change is painted
        ' before the designer setup and the driver queries below block the thread.
        Cursor_Waitcursor()
        Application.DoEvents()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Portrait layout: narrows the control and its labels to 240 px, moves the close button 40
        ' px left and gives every button item an 80 px width and a 7 pt font.
        If ist_Hochformat_Bildschirm() Then
            Width = 240
            Label1.Width = 240
            lbStatus.Width = 240
            cmdSchließen.Left -= 40
            cmdLageWechseln.ItemWidth = 80
            cmdLageWechseln.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdLockStatus.ItemWidth = 80
            cmdLockStatus.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdAutoLock.ItemWidth = 80
            cmdAutoLock.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdTracklight.ItemWidth = 80
            cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdATR.ItemWidth = 80
            cmdATR.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdLaserpointer.ItemWidth = 80
            cmdLaserpointer.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdPowersearch_R.ItemWidth = 80
            cmdPowersearch_R.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
        End If

        Skalieren(Me, 0, 0)
        If _ist_abgebrochen = False Then
            ' The battery bar is shown only if the driver reports battery support;
            ' Zeige_Batteriestatus returns early in the other case.
            pbBatterie.Visible = Tachymetertreiber.unterstützt_Batteriestatus
        End If
        ' Index 0 is always the "Tachymetereinstellung" entry, and prism i of _Prismen lands at
        ' combo index i + 1; cmbPrisma_Changed relies on this offset.
        cmbPrisma.Clear()
        cmbPrisma.Add("Tachymetereinstellung")
        _Prismen = Tachymetertreiber.Prismenliste

        If _Prismen.Count > 0 Then
            For i = 0 To _Prismen.Count - 1
                cmbPrisma.Add(_Prismen(i).Bezeichnung)
            Next
            ' Preselects the driver's current prism by name.
            Dim ausgewähltes_Prisma As Prisma_aus_XML
            ausgewähltes_Prisma = Tachymetertreiber.gewähltes_Prisma
            If ausgewähltes_Prisma IsNot Nothing Then
                For i = 0 To cmbPrisma.Items.Length - 1
                    ' Names are compared lower-cased and trimmed, so "Prisma A " matches "prisma
                    ' a"; if no entry matches, no index is set here.
                    If cmbPrisma.Items(i).ToString.ToLower.Trim = ausgewähltes_Prisma.Bezeichnung.ToLower.Trim Then
                        cmbPrisma.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                cmbPrisma.SelectedIndex = 0
            End If
        Else
            cmbPrisma.SelectedIndex = 0
        End If
        Cursor_Default()

    End Sub
    ''' <summary>
    ''' Prism list from the driver, in the same order as combo entries 1..n.
    ''' </summary>
    Private _Prismen As List(Of Prisma_aus_XML)

    ''' <summary>
    ''' Backing field of ist_Abgebrochen; while True, Winkelmessung_Timer_starten keeps the timer
    ''' off.
    ''' </summary>
    Private _ist_abgebrochen As Boolean
    ''' <summary>
    ''' The following flags mirror device states. Lock and ATR flags change only when the driver
    ''' returns 0, while tracklight and laserpointer flags follow the requested state without
    ''' checking the driver result.
    ''' </summary>
    Private _Lockstatus_ein As Boolean
    Private _Tracklight_ein As Boolean
    Private _ATR_ein As Boolean
    Private _Laserpointer_ein As Boolean

    ''' <summary>
    ''' Item that was selected when the view was disabled, so Ctrl_Enabled can restore selection and
    ''' focus afterwards.
    ''' </summary>
    Private _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item

    ''' <summary>
    ''' Set while Winkelmessung talks to the driver. Winkelmessung_auf_Abschluss_warten polls it and
    ''' forces it to False after 2 s; Winkelmessung then drops its late result.
    ''' </summary>
    Private _Winkelmessung_läuft As Boolean = False


    ''' <summary>
    ''' liefert den Lock Status zurück
    ''' </summary>
    Public ReadOnly Property Lockstatus() As Boolean
        Get
            Lockstatus = _Lockstatus_ein
        End Get
    End Property
    ''' <summary>
    ''' liefert den Tracklightstatus
    ''' </summary>
    ReadOnly Property Tracklightstatus As Boolean
        Get
            Tracklightstatus = _Tracklight_ein
        End Get
    End Property
    ''' <summary>
    ''' Reading returns the flag. Setting it also waits for a running measurement without restarting
    ''' the timer, and stores the selected prism name, or "Tachymetereinstellung" for index 0, in
    ''' the registry. This happens for False as well as True.
    ''' </summary>
    Public Property ist_Abgebrochen() As Boolean
        Get
            ist_Abgebrochen = _ist_abgebrochen
        End Get
        Set(ByVal value As Boolean)
            _ist_abgebrochen = value
            ' False here, so the timer is not restarted; every later Winkelmessung_Timer_starten
            ' call reads this property and leaves the timer off while it is True.
            Winkelmessung_auf_Abschluss_warten(False)

            If cmbPrisma.SelectedItem IsNot Nothing Then
                If cmbPrisma.SelectedIndex > 0 Then
                    RegWrite_MIDEVO("Tachymeter", "Prisma", cmbPrisma.SelectedItem)
                Else
                    RegWrite_MIDEVO("Tachymeter", "Prisma", "Tachymetereinstellung")
                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' Button beendet die Tachymetermessung
    ''' </summary>
    Private Sub cmdSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchließen.Click
        ' Goes through the property setter, so polling stops and the prism choice is saved.
        ist_Abgebrochen = True
    End Sub
    ''' <summary>
    ''' Zeigt den uebergebenen Lock Status am Display an
    ''' </summary>
    ''' <param name="Lockstatus">Lockstatus T/F</param>
    Private Sub Zeige_Lockstatus(ByVal Lockstatus As Boolean)

        ' The & in the captions marks the mnemonic letter: "auslo&ggen" gives G and "&Prisma
        ' suchen" gives P, and the KeyPress handler maps both letters to this button.
        If Lockstatus Then
            HeaderLockstatus2.Text = "EIN"
            HeaderLockstatus2.TextBackColor = Color.Green
            cmdLockStatus.Text = "auslo&ggen"
        Else
            HeaderLockstatus2.Text = "AUS"
            HeaderLockstatus2.TextBackColor = Color.Red
            cmdLockStatus.Text = "&Prisma suchen"
        End If

    End Sub


    ''' <summary>
    ''' Same green EIN / red AUS scheme for the auto-lock header; the mnemonic is N, which the
    ''' KeyPress handler uses.
    ''' </summary>
    Private Sub Zeige_automatisch_Einloggen_Status(ByVal Status As Boolean)
        If Status Then
            HeaderAutoLock2.Text = "EIN"
            HeaderAutoLock2.TextBackColor = Color.Green
            cmdAutoLock.Text = "ausschalte&n"
        Else
            HeaderAutoLock2.Text = "AUS"
            HeaderAutoLock2.TextBackColor = Color.Red
            cmdAutoLock.Text = "einschalte&n"
        End If
    End Sub

    ''' <summary>
    ''' Hebt einen kurz zuvor eingerichteten Lock wieder auf
    ''' </summary>
    Private Function Lock_aufheben() As Integer

        Dim tmp As Integer

        ' The tracklight is switched off first, then the ATR lock. Only the ATR lock return code
        ' is passed back, and both displays and flags are set to off whatever that code is.
        Tachymetertreiber.Tracklight_An_Aus(False)
        tmp = Tachymetertreiber.ATR_Lock_An_Aus(False)
        Zeige_Lockstatus(False)
        _Lockstatus_ein = False
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
        Return tmp

    End Function

    ''' <summary>
    ''' button LockStatus wechseln angeklickt
    ''' </summary>
    Private Sub cmdLockStatus_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLockStatus.Clicked
        ' Waits without restarting the timer, because the handler restarts it itself at its end.
        Winkelmessung_auf_Abschluss_warten(False)
        Dim ret As Integer

        ' The branch follows the cached flag, not a fresh query of the device.
        If _Lockstatus_ein Then
            'prisma-lock abschalten
            Ctrl_Enabled(False, "schalte Lock aus...")
            Lock_aufheben()
            Ctrl_Enabled(True)
        Else
            'prisma locken
            Ctrl_Enabled(False, "schalte Lock ein...")
            ' The joystick is stopped before the search; this also clears the tracklight flag and
            ' display.
            Deaktiviere_Joystick()
            ret = Tachymetertreiber.auf_Prisma_einloggen()
            ' 0 means locked; -2 is reported as cancelled by the user (Escape in the KeyDown
            ' handler calls Prismensuche_abbrechen). Any other code is shown as not found. The
            ' lock flag is set only on 0.
            If ret <> 0 Then
                If ret = -2 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Prismensuche durch Benutzer abgebrochen.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & ret & Environment.NewLine & Environment.NewLine & _
                                                            "Bitte prüfen Sie ggf., ob am Tachymeter der korrekte Prismentyp eingestellt ist.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
            Else
                Zeige_Lockstatus(True)
                _Lockstatus_ein = True
            End If
            Ctrl_Enabled(True)
        End If
        Winkelmessung_Timer_starten()
    End Sub


    Private Sub cmdAutoLock_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAutoLock.Clicked
        ' Toggles only the global parameter and its display; no driver command is sent here.
        Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = Not Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen
        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)

    End Sub

    ''' <summary>
    ''' Loads all device states into the flags and displays, then starts polling. ATR, laserpointer,
    ''' tracklight and battery are each queried only if the previous receive succeeded. Example: if
    ''' the ATR query fails, the three later queries are skipped, and those flags keep their old
    ''' values but are still displayed.
    ''' </summary>
    Public Sub Ermittle_Lock_und_Tachymeterstatus()

        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")
        ' Dashes remain until the first timer tick writes real angles.
        ItemRichtung.Text = "-"
        ItemZenit.Text = "-"
        'lockstatus abfragen
        _Lockstatus_ein = Tachymetertreiber.Lockstatus
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            'ATR Status abfragen
            _ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status
        End If
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            'Laserpointer Status abfragen
            _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status
        End If
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            'Tracklight Status abfragen
            _Tracklight_ein = Tachymetertreiber.Tracklight_Status()
        End If
        If Tachymetertreiber.unterstützt_Batteriestatus AndAlso Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            _Batteriestatus = Tachymetertreiber.Batteriestatus
        End If
        Zeige_Batteriestatus(_Batteriestatus)
        Zeige_Lockstatus(_Lockstatus_ein)
        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)
        Zeige_ATR_Status(_ATR_ein)
        Zeige_Tracklight_Status(_Tracklight_ein)
        Zeige_Laserpointer_Status(_Laserpointer_ein)
        ' Starts the timer only if the last receive succeeded, because Winkelmessung_Timer_starten
        ' checks that status.
        Winkelmessung_Timer_starten()
        Ctrl_Enabled(True)
        ' The error box is shown after the view has been re-enabled.
        If Not Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            Messagebox_mit_Standardbuttons_anzeigen("Tachymeterstatus konnte nicht abgefragt werden!" & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie die Verbindung bzw. starten die Geräte neu.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

    End Sub

    ''' <summary>
    ''' fragt ab, ob ein Lock besteht und hebt ihn ggf. auf
    ''' </summary>
    ''' <returns>true, wenn möglich / OK angeklickt</returns>
    Private Function Lock_aufheben_Abfrage() As Boolean
        ' Returns False only when a lock exists and the user does not confirm with OK; otherwise
        ' any lock is lifted and it returns True.
        If _Lockstatus_ein Then
            If Messagebox_mit_Standardbuttons_anzeigen("Prisma ist momentan eingeloggt!" & Environment.NewLine & Environment.NewLine & "Bindung aufheben?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> MsgBoxResult.Ok Then
                Lock_aufheben_Abfrage = False
                Exit Function
            End If
            Lock_aufheben()
            Lock_aufheben_Abfrage = True
        Else
            Lock_aufheben_Abfrage = True
        End If
    End Function


    ''' <summary>
    ''' Green EIN / red AUS for the tracklight; mnemonic T.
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

    Private Function Tracklight_ausschalten() As Integer

        ' Switches the tracklight off and sets display and flag to off without checking a driver
        ' result.
        Tachymetertreiber.Tracklight_An_Aus(False)
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

    End Function

    ''' <summary>
    ''' Toggles the tracklight; the driver result is not checked, so display and flag follow the
    ''' requested state.
    ''' </summary>
    Private Sub cmdTracklight_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked
        Winkelmessung_auf_Abschluss_warten(False)
        'Zustand umschalten
        If _Tracklight_ein Then
            'Tracklight ausschalten
            Ctrl_Enabled(False, "schalte Tracklight aus...")
            Tracklight_ausschalten()
            Ctrl_Enabled(True)
        Else
            'Tracklight einschalten
            Ctrl_Enabled(False, "schalte Tracklight ein...")
            Tachymetertreiber.Tracklight_An_Aus(True)
            Zeige_Tracklight_Status(True)
            _Tracklight_ein = True
            Ctrl_Enabled(True)
        End If
        Winkelmessung_Timer_starten()
    End Sub

    ''' <summary>
    ''' Green EIN / red AUS for ATR; the caption mnemonic is A.
    ''' </summary>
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
    ''' Toggles ATR. Flag and display change only when the driver returns 0; any other code is shown
    ''' and the previous state stays.
    ''' </summary>
    Private Sub cmdATR_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdATR.Clicked
        Dim ret As Integer
        Winkelmessung_auf_Abschluss_warten(False)
        If _ATR_ein = True Then
            Ctrl_Enabled(False, "schalte ATR aus...")
            ret = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)
            If ret <> 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Zeige_ATR_Status(False)
                _ATR_ein = False
            End If
            Ctrl_Enabled(True)
        Else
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
        Winkelmessung_Timer_starten()

    End Sub

    ''' <summary>
    ''' Green EIN / red AUS for the laserpointer; mnemonic E.
    ''' </summary>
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
    ''' zeigt den aktuellen Batteriestatus
    ''' </summary>
    ''' <param name="Status">Wert zwischen 0 und 1</param>
    Private Sub Zeige_Batteriestatus(ByVal Status As Double)
        ' Without driver support the bar stays hidden and unchanged.
        If Tachymetertreiber.unterstützt_Batteriestatus = False Then Exit Sub

        ' Values above 1 are taken as percent. Example: 42 becomes 0.42, shows yellow-to-green and
        ' sets the bar to 42. Negative values are clamped to 0.
        If Status > 1 Then Status = Status / 100
        If Status < 0 Then Status = 0

        ' Above 0.5 the bar is green, from 0.3 to 0.5 yellow to green, and below 0.3 pink to red;
        ' exactly 0.3 therefore counts as yellow.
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

    End Sub

    ''' <summary>
    ''' Toggles the laserpointer; as with the tracklight, the flag follows the request without
    ''' checking the driver.
    ''' </summary>
    Private Sub cmdLaserpointer_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLaserpointer.Clicked
        Winkelmessung_auf_Abschluss_warten(False)

        If _Laserpointer_ein Then
            'Laserpointer abschalten
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(False)
            Zeige_Laserpointer_Status(False)
            _Laserpointer_ein = False
            Ctrl_Enabled(True)
        Else
            'Laserpointer einschalten
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(True)
            Zeige_Laserpointer_Status(True)
            _Laserpointer_ein = True
            Ctrl_Enabled(True)
        End If
        Winkelmessung_Timer_starten()
    End Sub


    ''' <summary>
    ''' In the view, only the prism combo keeps a selection; clicking any other item clears it.
    ''' </summary>
    Private Sub DetailView1_ItemClick(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        If Not e.item Is cmbPrisma Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Same rule on focus, so keyboard navigation onto a button also clears the selection.
    ''' </summary>
    Private Sub DetailView1_ItemGotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        If Not e.item Is cmbPrisma Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Handled for the control and for DetailView1, so the keys work whichever has focus. F10
    ''' (after Bereinige_Keycode) acts as the close button only while it is enabled. Escape cancels
    ''' a running prism search, which makes the search calls return -2.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdSchließen.Enabled Then cmdSchließen_Click(cmdSchließen, New EventArgs)
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            If Tachymetertreiber.Prismensuche_läuft Then
                Tachymetertreiber.Prismensuche_abbrechen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fallback focus target used by Ctrl_Enabled when no usable item was remembered.
    ''' </summary>
    Sub Fokus_LockStatus()
        DetailView1.Focus()
        DetailView1.SelectedItem = cmdLockStatus
        cmdLockStatus.SetFocus()
    End Sub
    ''' <summary>
    ''' Prisma suchen und locken
    ''' </summary>
    Private Sub cmdPowersearch_R_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdPowersearch_R.Clicked
        ' Stops the joystick, lifts any existing lock, then runs a spiral search. On 0 the lock
        ' flag is set; -2 (user cancel) is silent; any other code is shown.
        Dim ret As Integer

        Winkelmessung_auf_Abschluss_warten(False)
        Ctrl_Enabled(False, "suche Prisma...")
        Deaktiviere_Joystick()


        '### Lock aufheben
        Lock_aufheben()
        '###

        ret = Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.SuchModus3_Spiralsuche)
        If ret <> 0 Then
            If ret <> -2 Then
                Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            End If
        Else

            _Lockstatus_ein = True
            Zeige_Lockstatus(True)

        End If
        Ctrl_Enabled(True)
        Winkelmessung_Timer_starten()

    End Sub

    ''' <summary>
    ''' vorsichtshalber Joystick abschalten
    ''' </summary>
    Private Function Deaktiviere_Joystick() As Integer

        Dim ret As Integer

        ' Speed is set to zero before the joystick mode is switched off.
        Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
        ret = Tachymetertreiber.Joystick_An_Aus(False)

        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

        ' Blocks the UI thread for half a second before the caller sends its next driver command.
        ' The return value is the Joystick_An_Aus code.
        Thread.Sleep(500)

        Deaktiviere_Joystick = ret

    End Function

    ''' <summary>
    ''' Disabling remembers the selected item, shows the wait cursor and sets the status text.
    ''' Enabling restores the default cursor, sets the text (default "Bereit") and puts focus back
    ''' on the remembered item if it is still enabled, otherwise on the lock button. DoEvents lets
    ''' the change paint before a blocking driver call.
    ''' </summary>
    Private Sub Ctrl_Enabled(ByVal Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")
        If Enabled = False Then
            Cursor_Waitcursor()
            _zuletzt_selektiertes_Item = DetailView1.SelectedItem
        End If

        DetailView1.Enabled = Enabled
        DetailView1.Refresh()
        lbStatus.Text = Statustext

        Application.DoEvents()

        If Enabled = True Then
            Cursor_Default()

            If Not _zuletzt_selektiertes_Item Is Nothing Then
                If _zuletzt_selektiertes_Item.Enabled Then
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()
                Else
                    Fokus_LockStatus()
                End If
            Else
                Fokus_LockStatus()
            End If

        End If
    End Sub

    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress
        ' Letters are compared lower-cased, so G, P, T, E, N and L work with or without Shift.
        Dim c As Char = Char.ToLower(e.KeyChar)

        If c = Char.ToLower("G"c) OrElse c = Char.ToLower("P"c) Then
            'cmdLockStatus
            e.Handled = True
            ' Acts only on page 0 and only if the target item is enabled. The item is selected
            ' first, so Ctrl_Enabled remembers it and refocuses it after the handler.
            If DetailView1.CurrentPageIndex = 0 AndAlso cmdLockStatus.Enabled Then
                DetailView1.SelectedItem = cmdLockStatus
                cmdLockStatus_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If

        ElseIf c = Char.ToLower("T"c) Then
            'cmdTrackight
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 AndAlso cmdTracklight.Enabled Then
                DetailView1.SelectedItem = cmdTracklight
                cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If

        ElseIf c = Char.ToLower("E"c) Then
            'cmdLaserpointer
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 AndAlso cmdLaserpointer.Enabled Then
                DetailView1.SelectedItem = cmdLaserpointer
                cmdLaserpointer_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If

        ElseIf c = Char.ToLower("N"c) Then
            'cmdAutoLock
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 AndAlso cmdAutoLock.Enabled Then
                DetailView1.SelectedItem = cmdAutoLock
                cmdAutoLock_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If

        ElseIf c = Char.ToLower("L"c) Then
            'cmdLageWechseln
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 AndAlso cmdLageWechseln.Enabled Then
                DetailView1.SelectedItem = cmdLageWechseln
                cmdLageWechseln_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Shows the chosen prism's additive constant in metres. Example: index 2 shows _Prismen(1),
    ''' and index 0 (instrument setting) shows nothing. _Prismen is assigned only after the
    ''' constructor has started filling the combo, so the Nothing check covers any Changed event
    ''' raised before that.
    ''' </summary>
    Private Sub cmbPrisma_Changed(sender As Object, e As ItemEventArgs) Handles cmbPrisma.Changed
        If cmbPrisma.SelectedIndex >= 0 AndAlso Not _Prismen Is Nothing Then
            If cmbPrisma.SelectedIndex > 0 AndAlso _Prismen.Count > 0 Then
                ItemPrismaAdd.Text = _Prismen(cmbPrisma.SelectedIndex - 1).Additionskonstante & "m"
            Else
                ItemPrismaAdd.Text = ""
            End If
        Else
            ItemPrismaAdd.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' wartet auf das Ende einer laufenden Winkelmessung (höchstens 2 Sekunden)
    ''' </summary>
    Private Sub Winkelmessung_auf_Abschluss_warten(Optional ByVal Timer_ggf_neu_starten As Boolean = True)
        ' The timer is stopped first so no new tick starts. If a measurement is running, the view
        ' is disabled and messages are pumped every 100 ms until the flag clears or about 2 s
        ' pass. The timer is restarted only if the argument is True and a wait actually happened;
        ' handlers pass False and restart it themselves.
        tmrWinkel.Enabled = False
        If _Winkelmessung_läuft = True Then


            Ctrl_Enabled(False)
            Dim t As New Stopwatch
            t.Start()
            Do While _Winkelmessung_läuft
                Application.DoEvents()
                Thread.Sleep(100)
                If t.ElapsedMilliseconds >= 2000 Then
                    _Winkelmessung_läuft = False
                End If
            Loop
            Ctrl_Enabled(True)
            If Timer_ggf_neu_starten Then Winkelmessung_Timer_starten()
        End If

    End Sub


    ''' <summary>
    ''' Winkel  messen (Timer)
    ''' </summary>
    Private Sub tmrWinkel_Tick(sender As System.Object, e As System.EventArgs) Handles tmrWinkel.Tick
        ' The timer is off during the driver call so ticks cannot pile up. The restart re-checks
        ' the abort flag and the last receive status, so a failed receive ends polling until a
        ' later successful restart.
        tmrWinkel.Enabled = False
        Winkelmessung()
        Winkelmessung_Timer_starten()

    End Sub

    Private Sub Winkelmessung_Timer_starten()
        tmrWinkel.Enabled = Not ist_Abgebrochen AndAlso Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status
    End Sub

    ''' <summary>
    ''' Skips the call if a measurement is already running. The driver fills Hz and ZW by reference
    ''' and returns True on success. Exceptions are swallowed, with a break only under a debugger.
    ''' The flag is cleared after the Try block in every case.
    ''' </summary>
    Private Sub Winkelmessung()
        Dim Hz As Double, ZW As Double
        If _Winkelmessung_läuft = False Then
            _Winkelmessung_läuft = True
            Try
                If Tachymetertreiber.Richtung_und_Zenitwinkel_messen(Hz, ZW) Then

                    ' If the wait loop forced the flag off after its 2 s limit, the late result is
                    ' discarded instead of being written to the display.
                    If _Winkelmessung_läuft = False Then Exit Try

                    ItemRichtung.Text = fnr(Hz)
                    ItemZenit.Text = fns(ZW)

                End If
            Catch ex As Exception
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
            End Try
            _Winkelmessung_läuft = False
        End If
    End Sub

    ''' <summary>
    ''' Changes the telescope face with the usual disable, call, enable and restart sequence; the
    ''' driver result is not checked.
    ''' </summary>
    Private Sub cmdLageWechseln_Clicked(sender As Object, e As ItemEventArgs) Handles cmdLageWechseln.Clicked
        Winkelmessung_auf_Abschluss_warten(False)
        Ctrl_Enabled(False, "Lagenwechsel...")
        Tachymetertreiber.Lage_wechseln(False)
        Ctrl_Enabled(True)
        Winkelmessung_Timer_starten()
    End Sub

End Class
