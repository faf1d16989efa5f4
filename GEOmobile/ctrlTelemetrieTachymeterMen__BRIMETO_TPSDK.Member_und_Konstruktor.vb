' Builds and runs the telemetry menu for the total station. The constructor fills the prism list
' and restores temperature, air pressure, search sector and joystick settings from the registry.
' It also hides the controls for each feature the driver reports as unsupported. The private
' HzSpeed and VSpeed properties turn each speed change into driver calls: they switch the joystick
' on once, send both speeds together and update the stop, lock and prism buttons. Those setters
' share the flags _Joystick_Aktiv, _Joystick_verbunden and _Joystick_genutzt with ist_Abgebrochen,
' which stops a prism search, saves settings and switches a used joystick off.
Imports NorbeTia

Partial Public Class ctrlTelemetrieTachymeterMenü_BRIMETO_TPSDK
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shown for negative driver return codes, which the joystick setters treat as a connection
    ''' failure rather than a rejected command; the code is appended to the message text.
    ''' </summary>
    Private Shared Sub Messagebox_keine_Verbindung(ByVal ret As Integer)
        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Verbindung zum Tachymeter: " + ret.ToString + Environment.NewLine + Environment.NewLine + "Bitte prüfen Sie ggf. die Verbindungseinstellungen in den Parametern.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
    End Sub


#Region "Member"

    ''' <summary>
    ''' Backing fields for the joystick speeds; the setters accept only values from -1 to 1, so both
    ''' stay in that range, and 0 means that axis is still.
    ''' </summary>
    Private _HzSpeed As Double = 0, _VSpeed As Double = 0

    ''' <summary>
    ''' A new horizontal speed is sent to the driver together with the current vertical speed.
    ''' Example: with the joystick not yet connected, setting 0.5 switches it on. A return of 0 or
    ''' &amp;H701 counts as success and sends (0.5, VSpeed). A negative return shows the connection
    ''' message and restores the old value. A value such as 1.5 is ignored, but the current speeds
    ''' are still resent.
    ''' </summary>
    Private Property HzSpeed As Double
        Get
            Return _HzSpeed
        End Get
        Set(ByVal value As Double)
            Dim alterWert = _HzSpeed
            Dim ret As Integer
            ' Any running angle measurement is finished first so the driver does not get a second
            ' command meanwhile; the timer is restarted near the end.
            Winkelmessung_auf_Abschluss_warten(False)
            If Math.Abs(value) <= 1 Then
                _HzSpeed = value
            End If
            ' _Joystick_Aktiv acts as a guard: it is cleared while the command runs, so a nested
            ' speed change only updates the field and buttons. It is also False until the end of
            ' the constructor, so the initial zero assignments never reach the driver.
            If _Joystick_Aktiv Then
                _Joystick_genutzt = True
                _Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                'Joystick einschalten
                If Not _Joystick_verbunden Then
                    ret = Tachymetertreiber.Joystick_An_Aus(True)
                End If
                ' If the joystick was already connected, ret still holds its default 0 here, so no
                ' message appears and only the speed is sent.
                If ret < 0 Then
                    Messagebox_keine_Verbindung(ret)
                Else
                    Select Case ret
                        Case 0, &H701 'wurde bereits eingeschaltet?
                        Case Else
                            Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret.ToString, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End Select
                End If
                ' &H701 from switching on is handled exactly like 0, so the joystick is marked
                ' connected and the tracklight is shown as on.
                If ret = 0 OrElse ret = &H701 Then
                    _Joystick_verbunden = True
                    Zeige_Tracklight_Status(True)
                    _Tracklight_ein = True
                    'Joystickgeschwindigkeit
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret.ToString, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If
                Else
                    ' A failed switch-on puts the stored speed back, so a rejected change does not
                    ' stay visible in the buttons or the accessor properties.
                    _HzSpeed = alterWert
                End If
                Ctrl_Enabled(True, "Bereit")
                _Joystick_Aktiv = True
            End If
            Winkelmessung_Timer_starten()
            ' Stop stays usable while either axis moves or the joystick is connected; lock and
            ' prism buttons are allowed only while both speeds are 0.
            cmdJoystick_Stop.Enabled = _HzSpeed <> 0 OrElse _VSpeed <> 0 OrElse _Joystick_verbunden
            cmdLockStatus.Enabled = _HzSpeed = 0 AndAlso _VSpeed = 0
            cmdJoystick_Prisma.Enabled = _HzSpeed = 0 AndAlso _VSpeed = 0
            DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Mirrors HzSpeed for the vertical axis; it sends the current horizontal speed with the new
    ''' vertical one, so the driver always receives both axes.
    ''' </summary>
    Private Property VSpeed As Double
        Get
            Return _VSpeed
        End Get
        Set(ByVal value As Double)
            Dim alterWert = _VSpeed
            Dim ret As Integer
            Winkelmessung_auf_Abschluss_warten(False)
            If Math.Abs(value) <= 1 Then
                _VSpeed = value
            End If
            If _Joystick_Aktiv Then
                _Joystick_genutzt = True
                _Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                'Joystick einschalten
                If Not _Joystick_verbunden Then
                    ret = Tachymetertreiber.Joystick_An_Aus(True)
                End If
                If ret < 0 Then
                    Messagebox_keine_Verbindung(ret)
                Else
                    Select Case ret
                        Case 0, &H701 'wurde bereits eingeschaltet?
                        Case Else
                            Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret.ToString, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End Select
                End If
                If ret = 0 OrElse ret = &H701 Then
                    _Joystick_verbunden = True
                    Zeige_Tracklight_Status(True)
                    _Tracklight_ein = True
                    'Joystickgeschwindigkeit
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, _VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret.ToString, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If
                Else
                    _VSpeed = alterWert
                End If
                Ctrl_Enabled(True, "Bereit")
                _Joystick_Aktiv = True
            End If
            Winkelmessung_Timer_starten()
            cmdJoystick_Stop.Enabled = _HzSpeed <> 0 OrElse _VSpeed <> 0 OrElse _Joystick_verbunden
            cmdLockStatus.Enabled = _HzSpeed = 0 AndAlso _VSpeed = 0
            cmdJoystick_Prisma.Enabled = _HzSpeed = 0 AndAlso _VSpeed = 0
            DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The sensor name is fetched on the first call, and again whenever the driver's last receive
    ''' status is True. Until then, and for an empty name, the title shows the fallback text.
    ''' </summary>
    Private Sub Titelzeile_Tachymetername()
        lbTitel.Text = "Brimeto"
        If Not _Tachymetername_bestimmt OrElse Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            ' DirectCast throws if the driver is not a Brimeto_TPSDK_Tachymeter.
            Dim name As String = DirectCast(CObj(Tachymetertreiber), Tachymeter.Brimeto_TPSDK_Tachymeter).SensorName()
            ' An empty name keeps the fallback title "Brimeto".
            If name <> String.Empty Then
                lbTitel.Text = name
            End If
            _Tachymetername_bestimmt = True
        End If
    End Sub

#End Region

#Region "Konstruktoren"

    Sub New()
        Funktionen.Cursor_Waitcursor()
        System.Windows.Forms.Application.DoEvents()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()
        ' Scaling runs before the level control below is sized from Me.Width.
        Skalieren(Me, 0, 0)


        _Prismen = Tachymetertreiber.Prismenliste
        ' Prism names are added in driver order, so combo index i matches _Prismen(i).
        If _Prismen.Count > 0 Then
            Me.cmbPrisma.Clear()
            For i = 0 To _Prismen.Count - 1
                cmbPrisma.Add(_Prismen(i).Bezeichnung)
            Next
            Dim gewähltesPrisma As Tachymeter.Parameter.Prisma_aus_XML = Tachymetertreiber.gewähltes_Prisma
            If Not gewähltesPrisma Is Nothing Then
                'Bereits gewähltes Prisma anzeigen
                For i As Integer = 0 To cmbPrisma.Items.Length - 1
                    ' Names are compared trimmed and case-insensitively; if no entry matches, the
                    ' loop leaves SelectedIndex unchanged.
                    If cmbPrisma.Items(i).ToString.ToLower.Trim = gewähltesPrisma.Bezeichnung.ToLower.Trim Then
                        cmbPrisma.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                'Erste Prisma aus Liste anzeigen
                cmbPrisma.SelectedIndex = 0
            End If
        Else
            ' Without prisms, a single placeholder entry keeps SelectedIndex 0 valid.
            cmbPrisma.Clear()
            cmbPrisma.Add("unbekannt")
            cmbPrisma.SelectedIndex = 0
        End If
        ' Registry defaults apply when no value is stored: 20 for temperature, 1000 for air
        ' pressure and 100 for both search sectors.
        txtTemperatur.Value = Funktionen.RegRead_MIDEVO("PPM", "Temperatur", "20")
        txtLuftdruck.Value = Funktionen.RegRead_MIDEVO("PPM", "Luftdruck", "1000")
        txtSuchsektor_H.Value = Funktionen.RegRead_MIDEVO("Prismensuche", "Sektor_H", "100")
        txtSuchsektor_V.Value = Funktionen.RegRead_MIDEVO("Prismensuche", "Sektor_V", "100")
        Try
            ' A stored value that is not an integer, or lies outside the scroll bar's range,
            ' throws, and the designer value is kept.
            HScrollBar_Joystick_Geschwindigkeit.Value = CInt(Funktionen.RegRead_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit", "25"))
        Catch ex As Exception

        End Try
        ' The level control is 10 scaled pixels narrower than this control and centred
        ' horizontally; e.g. Width 480 with factor 1 gives width 470 and left 5.
        CtrlLibelle1.Size = New Size(CInt(Me.Width - 10 * Globale_Objekte.Skalierungsfaktor_X), CInt(84 * Globale_Objekte.Skalierungsfaktor_Y))
        CtrlLibelle1.Location = New Point(CInt(Me.Width / 2 - CtrlLibelle1.Width / 2), CInt(98 * Globale_Objekte.Skalierungsfaktor_Y))

        ' Each unsupported feature hides its button and header rows, so the menu offers only what
        ' the driver reports.
        If Not Tachymetertreiber.unterstützt_Prisma_einloggen Then
            HeaderLockstatus1.Visible = False
            HeaderLockstatus2.Visible = False
            cmdLockStatus.Enabled = False
            cmdLockStatus.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_Auto_einloggen Then
            cmdAutoLock.Enabled = False
            cmdAutoLock.Visible = False
            HeaderAutoLock1.Visible = False
            HeaderAutoLock2.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_ATR_Automatik Then
            cmdATR.Enabled = False
            cmdATR.Visible = False
            HeaderATR1.Visible = False
            HeaderATR2.Visible = False
            Item6.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_Laserpointer Then
            cmdLaserpointer.Enabled = False
            cmdLaserpointer.Visible = False
            HeaderLaserpointer1.Visible = False
            HeaderLaserpointer2.Visible = False
            Item5.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_Tracklight Then
            cmdTracklight.Enabled = False
            cmdTracklight.Visible = False
            HeaderTracklight1.Visible = False
            HeaderTracklight2.Visible = False
            Item2.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_Powersearch Then
            cmdPrismensuche.Enabled = False
            cmdPrismensuche.Visible = False
            HeaderPowersearch.Visible = False
            Item7.Visible = False
        End If
        If Not Tachymetertreiber.unterstützt_Anfahren Then
            ItemPageBreak_MideVo2.Visible = False
        End If
        ' Without a level display, the horizontal and vertical direction items are shown in its
        ' place.
        If Not Tachymetertreiber.unterstützt_Libelle Then
            CtrlLibelle1.Visible = False
            ItemRichtungH.Visible = True
            ItemRichtungV.Visible = True
        End If
        If Tachymetertreiber.unterstützt_Trackingmodus Then
            cmbMessmodus.Add("Tracking")
        End If
        If Tachymetertreiber.Tachymetertyp = Tachymeter.Tachymeter_Basis.eTachymetertypen.BRIMETO_Mock Then
            ItemMessungTesten.Visible = True
            ItemMessungTesten.Height = CInt(30 * Globale_Objekte.Skalierungsfaktor_Y)
            ' Both test measurement buttons sit 20 scaled pixels below the top of their item.
            cmdMessung_R.Top = CInt(DetailView1.GetItemBounds(ItemMessungTesten).Top + 20 * Globale_Objekte.Skalierungsfaktor_Y)
            cmdMessung_I.Top = CInt(DetailView1.GetItemBounds(ItemMessungTesten).Top + 20 * Globale_Objekte.Skalierungsfaktor_Y)
        End If
        ' The measuring mode index follows the item order: 1 for ATR_Automatik, 2 for Tracking,
        ' otherwise 0.
        Select Case Tachymetertreiber.Messmodus_Infrarot
            Case Tachymeter.Tachymeter_Basis.eMessmodus_Infrarot.ATR_Automatik
                cmbMessmodus.SelectedIndex = 1
            Case Tachymeter.Tachymeter_Basis.eMessmodus_Infrarot.Tracking
                cmbMessmodus.SelectedIndex = 2
            Case Else
                cmbMessmodus.SelectedIndex = 0
        End Select
        Try
            ' A missing or non-numeric CheckIDMode falls back to the first entry.
            cmbCheckIDModus.SelectedIndex = CInt(Funktionen.RegRead_MIDEVO("Tachymeter", "CheckIDMode", "0"))
        Catch ex As Exception
            cmbCheckIDModus.SelectedIndex = 0
        End Try
        CtrlLibelle1.cmdLaserlot.Visible = False
        ' Both speeds are set before _Joystick_Aktiv becomes True, so these assignments only set
        ' the button states and send no driver commands.
        HzSpeed = 0
        VSpeed = 0
        _Joystick_Aktiv = True

        Funktionen.Cursor_Default()

        cmdMessung_R.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdMessung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128

        cmdJoystick_Links.ImageDefault = My.Resources.Pfeil_links_64
        cmdJoystick_Oben.ImageDefault = My.Resources.Pfeil_hoch_64
        cmdJoystick_Rechts.ImageDefault = My.Resources.Pfeil_rechts_64
        cmdJoystick_Unten.ImageDefault = My.Resources.Pfeil_runter_64
    End Sub

#End Region

    Public ReadOnly Property Lockstatus As Boolean
        Get
            Return _Lockstatus_ein
        End Get
    End Property

    Public ReadOnly Property Tracklightstatus As Boolean
        Get
            Return _Tracklight_ein
        End Get
    End Property

    ''' <summary>
    ''' Returns the backing field directly, so reading it never runs the private setter's driver
    ''' calls.
    ''' </summary>
    Public ReadOnly Property Joystick_Geschwindigkeit_H As Double
        Get
            Return _HzSpeed
        End Get
    End Property

    Public ReadOnly Property Joystick_Geschwindigkeit_V As Double
        Get
            Return _VSpeed
        End Get
    End Property

    ''' <summary>
    ''' Any assignment, True or False, stops a running prism search, waits for the angle measurement
    ''' and saves the settings; only True switches off the level display.
    ''' </summary>
    Public Property ist_Abgebrochen As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(ByVal value As Boolean)
            _ist_abgebrochen = value
            If _Prismensuche_läuft Then
                Tachymetertreiber.Prismensuche(Tachymeter.Tachymeter_Basis.ePrismensucheModus.ABBRUCH)
            End If
            _Prismensuche_läuft = False
            If value Then
                ctrlLibelle_mit_Werten.Aktiv = False
            End If
            Winkelmessung_auf_Abschluss_warten(False)
            Speichere_aktuelle_Einstellungen()
            If _Joystick_genutzt Then
                Funktionen.Cursor_Waitcursor()
                System.Windows.Forms.Application.DoEvents()
                Dim fehler As Integer
                ' Speeds are zeroed before the joystick is switched off. Both return codes are
                ' taken but not checked, and the connected and tracklight flags are cleared either
                ' way.
                fehler = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
                fehler = Tachymetertreiber.Joystick_An_Aus(False)
                _Joystick_verbunden = False
                Zeige_Tracklight_Status(False)
                _Tracklight_ein = False
                Funktionen.Cursor_Default()
            End If
        End Set
    End Property

End Class
