' Implements a tachymeter joystick and lock menu as a Windows Forms user control, talking to the
' device through Tachymetertreiber. The constructor fills the prism list, restores values from the
' registry and hides the controls for any feature the driver does not support. It then zeroes both
' speeds before setting _Joystick_Aktiv. From then on, each HzSpeed or VSpeed assignment connects
' the joystick if needed and sends both axes to the driver. Setting ist_Abgebrochen saves the
' settings and, if the joystick was used, stops and disconnects it. The lock buttons switch the
' prism lock through a prism search or through Lock_aufheben.
Imports MideVo_Controls
Imports NorbeTia
Imports NorbeTia.Tachymeter
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.ScrollBar
Partial Public Class ctrlTelemetrieTachymeterMenü_DORTATOR
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Used for negative driver return codes, which the speed setters treat as connection failures
    ''' rather than command errors.
    ''' </summary>
    Private Shared Sub Messagebox_keine_Verbindung(ret As Integer)
        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Verbindung zum Tachymeter: " & ret & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie ggf. die Verbindungseinstellungen in den Parametern.")
    End Sub

    Private _HzSpeed As Double = 0.0R 'Horizontale Speed
    ''' <summary>
    ''' Setter flow: store the value, then, only while _Joystick_Aktiv is set, connect the joystick
    ''' if needed and send the new speed pair. If connecting fails, the old value is restored.
    ''' Button states and the DetailView are updated on every set, even when no command is sent.
    ''' </summary>
    Private Property HzSpeed As Double
        Get
            Return _HzSpeed
        End Get
        Set(value As Double)
            Dim old As Double = _HzSpeed
            _HzSpeed = value
            ' _Joystick_Aktiv is cleared while the command runs so that nothing re-enters this
            ' branch, and it is set again afterwards. It is False until the end of the
            ' constructor, so the initial zero assignments send nothing.
            If _Joystick_Aktiv Then
                _Joystick_genutzt = True
                _Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                Dim ret As Int32
                ' ret starts at 0, so when the joystick is already connected no connect call is
                ' made and the code goes straight to the speed change.
                If Not _Joystick_verbunden Then ret = Tachymetertreiber.Joystick_An_Aus(True)
                If ret < 0 Then
                    Messagebox_keine_Verbindung(ret)
                ElseIf ret <> 0 AndAlso ret <> 1793 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret)
                End If
                ' Example: not connected and Joystick_An_Aus returns -3 gives the connection
                ' message, then the Else branch puts _HzSpeed back to its previous value.
                If ret = 0 OrElse ret = 1793 Then
                    _Joystick_verbunden = True
                    Zeige_Tracklight_Status(True)
                    _Tracklight_ein = True
                    ' The driver always receives the pair, so the vertical axis is resent at its
                    ' current value.
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret)
                    End If
                Else : _HzSpeed = old
                End If
                Ctrl_Enabled(True, "Bereit")
                _Joystick_Aktiv = True
            End If
            ' Stop stays enabled while either axis moves or the joystick is still connected. Lock
            ' and prism selection are only allowed while both axes are at zero.
            cmdJoystick_Stop.Enabled = _HzSpeed <> 0.0R OrElse _VSpeed <> 0.0R OrElse _Joystick_verbunden
            cmdLockStatus.Enabled = _HzSpeed = 0.0R AndAlso _VSpeed = 0.0R
            cmdJoystick_Prisma.Enabled = _HzSpeed = 0.0R AndAlso _VSpeed = 0.0R
            DetailView1.Refresh()
        End Set
    End Property
    Private _VSpeed As Double = 0.0R 'Vertikale Speed
    ''' <summary>
    ''' Mirrors HzSpeed for the vertical axis, with the same guard, success codes and rollback to
    ''' the old value.
    ''' </summary>
    Private Property VSpeed As Double
        Get
            Return _VSpeed
        End Get
        Set(value As Double)
            Dim old As Double = _VSpeed
            _VSpeed = value
            If _Joystick_Aktiv Then
                _Joystick_genutzt = True
                _Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                Dim ret As Int32
                If Not _Joystick_verbunden Then ret = Tachymetertreiber.Joystick_An_Aus(True)
                If ret < 0 Then
                    Messagebox_keine_Verbindung(ret)
                ElseIf ret <> 0 AndAlso ret <> 1793 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret)
                End If
                If ret = 0 OrElse ret = 1793 Then
                    _Joystick_verbunden = True
                    Zeige_Tracklight_Status(True)
                    _Tracklight_ein = True
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, _VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret)
                    End If
                Else : _VSpeed = old
                End If
                Ctrl_Enabled(True, "Bereit")
                _Joystick_Aktiv = True
            End If
            cmdJoystick_Stop.Enabled = _HzSpeed <> 0.0R OrElse _VSpeed <> 0.0R OrElse _Joystick_verbunden
            cmdLockStatus.Enabled = _HzSpeed = 0.0R AndAlso _VSpeed = 0.0R
            cmdJoystick_Prisma.Enabled = _HzSpeed = 0.0R AndAlso _VSpeed = 0.0R
            DetailView1.Refresh()
        End Set
    End Property

    Private Sub Titelzeile_Tachymetername()
        lbTitel.Text = Tachymetertreiber.Tachymetername
    End Sub

    Public Sub New()
        ' DoEvents lets the wait cursor appear before the slow initialisation below.
        Cursor_Waitcursor()
        System.Windows.Forms.Application.DoEvents()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Skalieren(Me, 0, 0)

        ' An empty prism list falls through to the single "unbekannt" entry.
        _Prismen = Tachymetertreiber.Prismenliste
        If _Prismen.Count > 0 Then
            cmbPrisma.Clear()
            For i = 0 To _Prismen.Count - 1
                cmbPrisma.Add(_Prismen(i).Bezeichnung)
            Next
            Dim prisma As Parameter.Prisma_aus_XML = Tachymetertreiber.gewähltes_Prisma
            If prisma IsNot Nothing Then
                ' The match ignores case and surrounding spaces. If no entry matches,
                ' SelectedIndex is left as the combo sets it.
                For i = 0 To cmbPrisma.Items.Length - 1
                    If cmbPrisma.Items(i).ToString.ToLower.Trim = prisma.Bezeichnung.ToLower.Trim Then
                        cmbPrisma.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                cmbPrisma.SelectedIndex = 0
            End If
        Else
            cmbPrisma.Clear()
            cmbPrisma.Add("unbekannt")
            cmbPrisma.SelectedIndex = 0
        End If
        ' Registry values with defaults; for example, a missing temperature shows as 20.
        txtTemperatur.Value = RegRead_MIDEVO("PPM", "Temperatur", "20")
        txtLuftdruck.Value = RegRead_MIDEVO("PPM", "Luftdruck", "1000")
        txtSuchsektor_H.Value = RegRead_MIDEVO("Prismensuche", "Sektor_H", "100")
        txtSuchsektor_V.Value = RegRead_MIDEVO("Prismensuche", "Sektor_V", "100")
        ' A stored speed that cannot be assigned to the scrollbar is ignored, leaving the designer
        ' value.
        Try
            HScrollBar_Joystick_Geschwindigkeit.Value = RegRead_MIDEVO("Tachymeter", "Joystick_Geschwindigkeit_DORTATOR", "8")
        Catch ex As Exception
        End Try
        ' The level control spans the width minus 10 scaled pixels and is centred. Example: Width
        ' 480 with factor 1 gives width 470 and x = 240 − 235 = 5.
        CtrlLibelle1.Size = New Drawing.Size(Me.Width - 10 * Skalierungsfaktor_X, 84 * Skalierungsfaktor_Y)
        CtrlLibelle1.Location = New Drawing.Point(Me.Width / 2 - CtrlLibelle1.Width / 2, 98 * Skalierungsfaktor_Y)

        ' Each unsupported feature hides its button, headers and, where present, its detail item.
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

        ' Without a level display, the direction items are shown in its place.
        If Not Tachymetertreiber.unterstützt_Libelle Then
            CtrlLibelle1.Visible = False
            ItemRichtungH.Visible = True
            ItemRichtungV.Visible = True
        End If

        CtrlLibelle1.cmdLaserlot.Visible = False

        ' Runs while _Joystick_Aktiv is still False, so only the button states are set; enabling
        ' it afterwards arms the setters.
        HzSpeed = 0.0R : VSpeed = 0.0R
        _Joystick_Aktiv = True

        Cursor_Default()

        cmdMessung_R.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdMessung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        cmdJoystick_Links.ImageDefault = My.Resources.Pfeil_links_64
        cmdJoystick_Oben.ImageDefault = My.Resources.Pfeil_hoch_64
        cmdJoystick_Rechts.ImageDefault = My.Resources.Pfeil_rechts_64
        cmdJoystick_Unten.ImageDefault = My.Resources.Pfeil_runter_64

    End Sub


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
    ''' Every set saves the settings, whether the value is True or False. Once the joystick has been
    ''' used, the speed is zeroed and the joystick switched off, which also clears the tracklight
    ''' state.
    ''' </summary>
    Public Property ist_Abgebrochen As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(value As Boolean)
            _ist_abgebrochen = value
            If value Then
                ctrlLibelle_mit_Werten.Aktiv = False
            End If
            Speichere_aktuelle_Einstellungen()
            'Verlassen des Menüs: Tracklight und ATR-Lock abschalten
            If _Joystick_genutzt Then
                Cursor_Waitcursor() : System.Windows.Forms.Application.DoEvents()
                Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0.0R, 0.0R)
                Tachymetertreiber.Joystick_An_Aus(False)
                _Joystick_verbunden = False
                Zeige_Tracklight_Status(False)
                _Tracklight_ein = False
                Cursor_Default()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes the selected prism, applies the ATR state and re-initialises the global driver. Any
    ''' exception from these steps is reported in an error dialog and not rethrown.
    ''' </summary>
    Private Sub Speichere_aktuelle_Einstellungen()
        Try
            If cmbPrisma.SelectedItem IsNot Nothing Then
                RegWrite_MIDEVO("Tachymeter", "Prisma", cmbPrisma.SelectedItem)
            End If
            Tachymetertreiber.ATR_Anzielhilfe_An_Aus(_ATR_ein)
            Funktionen.Tachymeter.Globalen_Tachymetertreiber_laden_und_initialisieren()
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Speichern der Einstellungen!")
        End Try
    End Sub

    ''' <summary>
    ''' Closing counts as an abort, which triggers the save and joystick shutdown in
    ''' ist_Abgebrochen.
    ''' </summary>
    Private Sub cmdSchließen_Click(sender As Object, e As EventArgs) Handles cmdSchließen.Click
        ctrlLibelle_mit_Werten.Aktiv = False
        ist_Abgebrochen = True

    End Sub


    ''' <summary>
    ''' The &amp; in the button text marks the keyboard mnemonic letter.
    ''' </summary>
    Private Sub Zeige_Lockstatus(Lockstatus As Boolean)
        If Lockstatus Then
            HeaderLockstatus2.Text = "EIN"
            HeaderLockstatus2.TextBackColor = Color.Green
            cmdLockStatus.Text = ("auslo&ggen")
        Else
            HeaderLockstatus2.Text = "AUS"
            HeaderLockstatus2.TextBackColor = Color.Red
            cmdLockStatus.Text = ("einlo&ggen")
        End If
    End Sub
    Private Sub Zeige_automatisch_Einloggen_Status(Status As Boolean)
        If Status Then
            HeaderAutoLock2.Text = "EIN"
            HeaderAutoLock2.TextBackColor = Color.Green
            cmdAutoLock.Text = ("ausschalte&n")
        Else
            HeaderAutoLock2.Text = "AUS"
            HeaderAutoLock2.TextBackColor = Color.Red
            cmdAutoLock.Text = ("einschalte&n")
        End If
    End Sub
    ''' <summary>
    ''' Switches off the tracklight and the ATR lock, zeroes the joystick speed and resets both UI
    ''' states. Only the ATR lock call's result is returned; the other driver results are discarded.
    ''' </summary>
    Private Function Lock_aufheben() As Int32
        'Tracklight abschalten
        Tachymetertreiber.Tracklight_An_Aus(False)
        'ATR-Lock abschalten
        'Geschwindigkeit zurücksetzen
        Dim ret = CInt(Tachymetertreiber.ATR_Lock_An_Aus(False))
        Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
        'Roten Button im Ctrl aufbauen
        Zeige_Lockstatus(False)
        _Lockstatus_ein = False
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
        Return ret
    End Function
    ''' <summary>
    ''' Toggles the lock: unlocking goes through Lock_aufheben, and locking runs a standard prism
    ''' search. The control stays disabled while either one runs.
    ''' </summary>
    Private Sub cmdLockStatus_Clicked(sender As Object, e As ItemEventArgs) Handles cmdLockStatus.Clicked
        If Not Tachymetertreiber.unterstützt_Prisma_einloggen Then Exit Sub
        If _Lockstatus_ein Then
            Ctrl_Enabled(False, "schalte Lock aus...")
            Lock_aufheben()
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "schalte Lock ein...")
            ' The joystick is stopped before the search so that it cannot move the instrument
            ' during the lock-on.
            Deaktiviere_Joystick()
            Dim ret As Int32
            ' Automatic lock-in is forced on just for this search, then restored to the user's
            ' setting.
            Dim bak As Boolean = Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen
            If Not bak Then Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = True
            ret = Tachymetertreiber.Prismensuche(Tachymeter_Basis.ePrismensucheModus.Standard)
            Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = bak
            ' Any non-zero result leaves the lock off; -2 produces no message.
            If ret <> 0 Then '-2 not fed 0 richtig
                If ret <> -2 Then Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & ret)
            Else
                Zeige_Lockstatus(True)
                _Lockstatus_ein = True
            End If
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub
    ''' <summary>
    ''' Flips the global automatic lock-in parameter and shows the new state; no driver call is made
    ''' here.
    ''' </summary>
    Private Sub cmdAutoLock_Clicked(sender As Object, e As ItemEventArgs) Handles cmdAutoLock.Clicked
        Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = Not Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen
        Zeige_automatisch_Einloggen_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)
    End Sub

End Class
