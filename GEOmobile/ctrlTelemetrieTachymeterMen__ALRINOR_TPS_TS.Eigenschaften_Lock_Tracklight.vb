' Panel for a total station that switches lock, tracklight, ATR, auto-lock and joystick driving
' through Tachymetertreiber. It keeps local flags (_Lockstatus_ein, _Tracklight_ein, _ATR_ein,
' _Joystick_verbunden) in step with the EIN/AUS header labels. The HzSpeed and VSpeed setters
' switch joystick mode on at first use and send both axis speeds. They then redraw the split
' progress bars and the enabled state of the dependent buttons. Button handlers follow one
' pattern: disable the control with a status text, call the driver, update flags and labels, then
' re-enable with "Bereit". Assigning ist_Abgebrochen stops the joystick and resets photo, prism
' and temperature settings.
Imports System.Windows.Forms
Imports System.Drawing
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.AdvancedTreeView
Imports Renvaren.Controls.AdvancedList
Imports System.Threading
Imports MideVo_Controls.MessageBox_MideVo

Partial Public Class ctrlTelemetrieTachymeterMenü_ALRINOR_TPS_TS
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reports a failed connection with the driver's return code; the speed setters call it when
    ''' joystick activation returns a negative value.
    ''' </summary>
    Private Shared Sub Messagebox_keine_Verbindung(ret As Integer)
        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Verbindung zum Tachymeter: " & ret & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie ggf. die Verbindungseinstellungen in den Parametern.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
    End Sub


    Public Sub New()
        'Die Cursor_Waitcursor von Funktionen zeigt einen WartecursorI
        Funktionen.Cursor_Waitcursor()
        ' Lets the wait cursor appear before the slow InitializeComponent call.
        Application.DoEvents()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Portrait screens get a 240-pixel base layout with narrower buttons and smaller fonts.
        ' This happens before Funktionen.Skalieren, so scaling starts from the reduced sizes.
        If Funktionen.ist_Hochformat_Bildschirm Then
            Me.Width = 240
            Me.Label1.Width = 240
            Me.lbStatus.Width = 240

            cmdSchließen.Left -= 40
            Me.cmdLockStatus.ItemWidth = 80
            Me.cmdLockStatus.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdAutoLock.ItemWidth = 80
            Me.cmdAutoLock.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdTracklight.ItemWidth = 80
            Me.cmdTracklight.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdATR.ItemWidth = 80
            Me.cmdATR.TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            Me.cmdLaserpointer.ItemWidth = 80
            Me.cmdLaserpointer.TextFont = New Font("Tahoma", 7, FontStyle.Regular)

            Me.cmdPowersearch_L.ItemWidth = 47
            Me.cmdPowersearch_R.ItemWidth = 47
            Me.cmdPowersearch_H.ItemWidth = -1

            Me.HeaderJoystick_Status_H.LabelWidth -= 20
            Me.HeaderJoystick_Status_H.ItemWidth -= 20

            Me.cmdJoystick_Prisma.LabelWidth = 25
            Me.cmdJoystick_Prisma.TextFont = New Font("Tahoma", 7, FontStyle.Bold)

            picKamera.Left = 40
        End If

        'Kontrollelemente an Auflösung anpassen
        Funktionen.Skalieren(Me, 0, 0)

        Me.ItemPageBreak_MideVo5.Visible = False  'Kamera ist noch nicht in DetailView

        'Libelle anpassen
        CtrlLibelle1.Size = New Size(CInt(Me.Width - 10 * Skalierungsfaktor_X), CInt(Me.Height - 70 * Skalierungsfaktor_Y))
        ' Centres the level horizontally; e.g. with a scale of 1, a width of 240 gives a level 230
        ' wide placed at left 240/2 - 230/2 = 5.
        CtrlLibelle1.Location = New Point(CInt(Me.Width / 2 - CtrlLibelle1.Width / 2), CInt(20 * Skalierungsfaktor_Y))

        ' Goes through the property setters so the progress bars and the Stop, lock and prism
        ' buttons get their initial state.
        Me.HzSpeed = 0 'Aktiviert die Joystickfunktion
        Me.VSpeed = 0 'Aktiviert die Joystickfunktion
        ' Set only after the two initial zero speeds, so later setter calls take the driver
        ' branch.
        _Joystick_Aktiv = True

        Me.cmdJoystick_Links.ImageDefault = My.Resources.Pfeil_links_64
        Me.cmdJoystick_Oben.ImageDefault = My.Resources.Pfeil_hoch_64
        Me.cmdJoystick_Rechts.ImageDefault = My.Resources.Pfeil_rechts_64
        Me.cmdJoystick_Unten.ImageDefault = My.Resources.Pfeil_runter_64
        Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Speed per axis from -0.5 to +0.5, sign giving direction; the setter ignores values beyond
    ''' that range but still runs.
    ''' </summary>
    Private _HzSpeed As Double = 0 'Wert zwischen +-0.5; 0 = Stop
    Private _VSpeed As Double = 0
    Private Property HzSpeed As Double
        Get
            Return Me._HzSpeed
        End Get
        Set(value As Double)
            ' Remembered so the speed can be rolled back if joystick activation fails.
            Dim HzOld As Double = Me._HzSpeed
            ' E.g. 0.7 leaves the stored speed as it was, yet the driver branch below still
            ' resends the current speeds.
            If Math.Abs(value) <= 0.5 Then Me._HzSpeed = value  'bei Wert > 0.5 nicht ändern (default)

            ' Cleared while talking to the driver, so any setter call made meanwhile only updates
            ' the GUI and sends nothing.
            If Me._Joystick_Aktiv Then
                Me._Joystick_genutzt = True
                Me._Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                Dim ret As Integer
                ' Joystick mode is switched on only once; after that ret keeps its default 0 and
                ' the code goes straight to sending speeds.
                If Not Me._Joystick_verbunden Then
                    ret = Tachymetertreiber.Joystick_An_Aus(True)
                End If
                If ret < 0 Then 'Communicationerror
                    Messagebox_keine_Verbindung(ret)
                ElseIf ret <> 0 AndAlso ret <> 1793 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
                If ret = 0 OrElse ret = 1793 Then
                    Me._Joystick_verbunden = True
                    'GUI aktualisieren
                    Me.Zeige_Tracklight_Status(True)
                    ' The GUI and flag show the tracklight as on once joystick mode is active.
                    Me._Tracklight_ein = True

                    'Neue Geschwindigkeit senden
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If
                Else
                    Me._HzSpeed = HzOld 'Alten Wert zurücksetzen bei Fehler
                End If
                Ctrl_Enabled(True, "Bereit")
                Me._Joystick_Aktiv = True
            End If
            'GUI anpassen
            If Me._HzSpeed > 0.0 Then
                Me.pgb_H.Value = 0
                Me.pgb_H2.Value = (Me._HzSpeed * 100)
            Else
                Me.pgb_H.Value = Math.Abs(Me._HzSpeed * 100)
                Me.pgb_H2.Value = 0
            End If
            Me.HeaderJoystick_Status_H.Text = String.Empty
            ' Stop stays enabled at zero speed while joystick mode is connected, so the mode can
            ' still be ended.
            Me.cmdJoystick_Stop.Enabled = (Me._HzSpeed <> 0 OrElse Me._VSpeed <> 0 OrElse Me._Joystick_verbunden)
            Me.cmdLockStatus.Enabled = (Me._HzSpeed = 0 AndAlso Me._VSpeed = 0) 'Lock ein-/auszuschalten ist nur ohne Joystick möglich
            ' The prism choice, like the lock button, is only offered while both axes are stopped.
            Me.cmdJoystick_Prisma.Enabled = (Me._HzSpeed = 0 AndAlso Me._VSpeed = 0)
            Me.DetailView1.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Same handling as HzSpeed, but it changes and displays the vertical axis on pgb_V/pgb_V2.
    ''' </summary>
    Private Property VSpeed As Double
        Get
            Return Me._VSpeed
        End Get
        Set(value As Double)
            Dim VOld As Double = Me._VSpeed
            If Math.Abs(value) <= 0.5 Then Me._VSpeed = value  'bei Wert > 0.5 nicht ändern (default)

            If Me._Joystick_Aktiv Then
                Me._Joystick_genutzt = True
                Me._Joystick_Aktiv = False
                Ctrl_Enabled(False, "führe Joystickbefehl aus...")
                Dim ret As Integer
                If Not Me._Joystick_verbunden Then
                    ret = Tachymetertreiber.Joystick_An_Aus(True)
                End If
                If ret < 0 Then 'Communicationerror
                    Messagebox_keine_Verbindung(ret)
                ElseIf ret <> 0 AndAlso ret <> 1793 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Aktivierung der Joystickfunktion: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
                If ret = 0 OrElse ret = 1793 Then
                    Me._Joystick_verbunden = True
                    'GUI aktualisieren
                    Me.Zeige_Tracklight_Status(True)
                    Me._Tracklight_ein = True
                    'Neue Geschwindigkeit senden
                    ret = Tachymetertreiber.Joystick_Geschwindigkeit_ändern(HzSpeed, VSpeed)
                    If ret <> 0 Then
                        Messagebox_mit_Standardbuttons_anzeigen("Fehler bei der Änderung der Joystickgeschwindigkeit: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If
                Else
                    Me._VSpeed = VOld 'Alten Wert zurücksetzen bei Fehler
                End If
                Ctrl_Enabled(True, "Bereit")
                Me._Joystick_Aktiv = True
            End If
            'GUI anpassen
            If Me._VSpeed > 0.0 Then
                pgb_V.Value = 0
                Me.pgb_V2.Value = (Me._VSpeed * 100)
            Else
                pgb_V.Value = Math.Abs(Me._VSpeed * 100)
                pgb_V2.Value = 0
            End If
            Me.HeaderJoystick_Status_V.Text = String.Empty
            Me.cmdJoystick_Stop.Enabled = (Me._HzSpeed <> 0 OrElse Me._VSpeed <> 0 OrElse Me._Joystick_verbunden)
            Me.cmdLockStatus.Enabled = (Me._HzSpeed = 0 AndAlso Me._VSpeed = 0) 'Lock ein-/auszuschalten ist nur ohne Joystick möglich
            Me.cmdJoystick_Prisma.Enabled = (Me._HzSpeed = 0 AndAlso Me._VSpeed = 0)
            Me.DetailView1.Refresh()
        End Set
    End Property

    Private _Winkelmessung_Punkte As Integer = 3

    Private _Winkelmessung_läuft As Boolean = False

#Region "Properties"
    ''' <summary>
    ''' The public status properties return the last locally recorded state; they do not query the
    ''' instrument.
    ''' </summary>
    Public ReadOnly Property Lockstatus() As Boolean
        Get
            Return Me._Lockstatus_ein
        End Get
    End Property

    Public ReadOnly Property Tracklightstatus() As Boolean
        Get
            Return Me._Tracklight_ein
        End Get
    End Property

    Public ReadOnly Property ATR_automatisch_Status() As Boolean
        Get
            Return Me._ATR_ein
        End Get
    End Property

    Public ReadOnly Property Joystick_Geschwindigkeit_H() As Double
        Get
            Return Me._HzSpeed
        End Get
    End Property

    Public ReadOnly Property Joystick_Geschwindigkeit_V() As Double
        Get
            Return Me._VSpeed
        End Get
    End Property

    ''' <summary>
    ''' Everything after the If runs on every assignment, True or False. Only True deactivates the
    ''' level control.
    ''' </summary>
    Public Property ist_Abgebrochen As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(value As Boolean)
            _ist_abgebrochen = value
            If value Then
                'ist_Abgebrochen True setzen
                ctrlLibelle_mit_Werten.Aktiv = False 'CtrlLibelle aktuallisiert von sich aus _ist_abgebrochen
            End If
            Funktionen.Cursor_Waitcursor()
            Application.DoEvents()
            'Tachymetertreiber auf Lock zurücksetzen
            If Me._Joystick_genutzt Then
                Tachymetertreiber.Joystick_Geschwindigkeit_ändern(0, 0)
                Tachymetertreiber.Joystick_An_Aus(False)
                Me._Joystick_verbunden = False
                Me.Zeige_Tracklight_Status(False)
                Me._Tracklight_ein = False
            End If

            'Fotos schließen
            If _Kamerafoto IsNot Nothing Then
                ' The image is detached from the PictureBox before disposal, so the box never
                ' paints a disposed bitmap.
                picKamera.Visible = False
                picKamera.Image = Nothing
                _Kamerafoto.Dispose()
            End If

            'Prisma zurücksetzen
            Prisma_setzen()
            'Temperatur und Luftdruck zurücksetzen
            Temperatur_und_Luftdruck_setzen(False)
            Funktionen.Cursor_Default()
        End Set
    End Property
#End Region

#Region "Schließen"
    Private Sub cmdSchließen_Click(sender As Object, e As System.EventArgs) Handles cmdSchließen.Click
        ' The level is stopped first; the ist_Abgebrochen setter then does the driver and GUI
        ' cleanup.
        ctrlLibelle_mit_Werten.Aktiv = False
        Me.ist_Abgebrochen = True 'Libelle & Laserlot, Tracklight & Laser aus
    End Sub
#End Region

#Region "Steuerung"
#Region "Lockstatus"
    ''' <summary>
    ''' Only changes labels and button text ("&amp;" marks the access key). Callers must set
    ''' _Lockstatus_ein themselves.
    ''' </summary>
    Private Sub Zeige_Lockstatus(ByVal Lockstatus As Boolean)
        If Lockstatus Then
            Me.HeaderLockstatus2.Text = "EIN"
            Me.HeaderLockstatus2.TextBackColor = Color.Green
            Me.cmdLockStatus.Text = "auslo&ggen"
        Else
            Me.HeaderLockstatus2.Text = "AUS"
            Me.HeaderLockstatus2.TextBackColor = Color.Red
            Me.cmdLockStatus.Text = "einlo&ggen"
        End If
    End Sub

    Private Sub Zeige_automatisch_Einloggen_Status(ByVal Status As Boolean)
        If Status Then
            Me.HeaderAutoLock2.Text = "EIN"
            Me.HeaderAutoLock2.TextBackColor = Color.Green
            Me.cmdAutoLock.Text = "ausschalte&n"
        Else
            Me.HeaderAutoLock2.Text = "AUS"
            Me.HeaderAutoLock2.TextBackColor = Color.Red
            Me.cmdAutoLock.Text = "einschalte&n"
        End If
    End Sub

    ''' <summary>
    ''' Returns the result of ATR_Lock_An_Aus as an Integer. Lock and tracklight flags are cleared
    ''' whatever that result is.
    ''' </summary>
    Private Function Lock_aufheben() As Integer

        'Tracklight ausschalten setzt Lock auf 0! Lock vorher ausschalten...
        'ATR_Lock_An_Aus(False) schaltet Tracklight & ATR aus, warten auf Antwort (Pollen)
        Tachymetertreiber.Tracklight_An_Aus(False)
        Lock_aufheben = CInt(Tachymetertreiber.ATR_Lock_An_Aus(False))
        Me.Zeige_Lockstatus(False)
        Me._Lockstatus_ein = False

        Me.Zeige_Tracklight_Status(False)
        Me._Tracklight_ein = False

        'Status ATR abfragen (Preset)
        Me._ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status
        Me.Zeige_ATR_Status(Me._ATR_ein) 'Preset
    End Function

    ''' <summary>
    ''' Toggles the lock based on the local flag rather than a fresh status query.
    ''' </summary>
    Private Sub cmdLockStatus_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLockStatus.Clicked
        If Me._Lockstatus_ein Then
            'Lock aus
            Ctrl_Enabled(False, "schalte Lock aus...")
            Lock_aufheben()
            Ctrl_Enabled(True, "Bereit")
        Else
            'Lock ein (Ziellaser aus, D/E-Messung aus, TrackLight ein, ATR lock ein
            Ctrl_Enabled(False, "schalte Lock ein...")
            ' The joystick is switched off first, since the lock is only offered while the
            ' joystick is stopped.
            Deaktiviere_Joystick()

            Dim ret As Integer = Tachymetertreiber.auf_Prisma_einloggen()
            ' Any non-zero result counts as failure: a message is shown and the lock flag stays
            ' False.
            If ret <> 0 Then 'Fehlermeldung
                Messagebox_mit_Standardbuttons_anzeigen("Prisma nicht gefunden / Fehler: " & ret, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Me.Zeige_Lockstatus(True)
                Me._Lockstatus_ein = True
            End If
            'Status ATR abfragen
            Me._ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status
            Me.Zeige_ATR_Status(Me._ATR_ein)
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub
#End Region

#Region "AutoLock"
    Private Sub cmdAutoLock_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAutoLock.Clicked
        ' Only flips the stored parameter and its display; no driver command is sent here.
        Parameter.Tachymeter_automatisch_Einloggen = Not Parameter.Tachymeter_automatisch_Einloggen
        Me.Zeige_automatisch_Einloggen_Status(Parameter.Tachymeter_automatisch_Einloggen)
    End Sub
#End Region

    ''' <summary>
    ''' Returns False only when the user cancels. It returns True when no lock is active, or after
    ''' the lock has been released.
    ''' </summary>
    Private Function Lock_aufheben_Abfrage() As Boolean
        If Me._Lockstatus_ein Then
            'Lock Aufheben ?!
            If Messagebox_mit_Standardbuttons_anzeigen("Prisma ist momentan eingeloggt!" & Environment.NewLine & Environment.NewLine & _
                "Bindung aufheben?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) <> Global.Microsoft.VisualBasic.MsgBoxResult.Ok Then
                Return False
            Else
                Me.Lock_aufheben()
            End If
        End If
        Return True
    End Function

#Region "Tracklight"
    Private Sub Zeige_Tracklight_Status(ByVal Status As Boolean)
        If Status Then
            Me.HeaderTracklight2.Text = "EIN"
            Me.HeaderTracklight2.TextBackColor = Color.Green
            Me.cmdTracklight.Text = "ausschal&ten"
        Else
            Me.HeaderTracklight2.Text = "AUS"
            Me.HeaderTracklight2.TextBackColor = Color.Red
            Me.cmdTracklight.Text = "einschal&ten"
        End If
    End Sub

    ''' <summary>
    ''' The driver result is not examined; flag and label are set to off unconditionally.
    ''' </summary>
    Private Function Tracklight_ausschalten() As Integer
        Tachymetertreiber.Tracklight_An_Aus(False)
        Me.Zeige_Tracklight_Status(False)
        Me._Tracklight_ein = False
    End Function

    Private Sub cmdTracklight_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked
        If Me._Tracklight_ein Then
            Ctrl_Enabled(False, "schalte Tracklight aus...")
            Tracklight_ausschalten()
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "schalte Tracklight ein...")
            ' The driver result is not checked; the GUI and flag are set to on regardless.
            Tachymetertreiber.Tracklight_An_Aus(True)
            Me.Zeige_Tracklight_Status(True)
            Me._Tracklight_ein = True
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub
#End Region

#Region "ATR"
    ''' <summary>
    ''' ATR mode from the INI overrides the passed status. "0" forces AUS and "1" forces EIN, and
    ''' both mark ATR as automatic with the fixed button text. Any other value shows Status
    ''' unchanged.
    ''' </summary>
    Private Sub Zeige_ATR_Status(ByVal Status As Boolean)
        Dim ATR_automatisch As Boolean = False
        Dim ATR_Modus As String = INI_Wert_lesen(INIWert.ALRINOR_ATR_Modus)
        Select Case ATR_Modus
            Case "0"
                Status = False
                ATR_automatisch = True
            Case "1"
                Status = True
                ATR_automatisch = True
        End Select
        If Status Then
            Me.HeaderATR2.Text = "EIN"
            Me.HeaderATR2.TextBackColor = Color.Green
            Me.cmdATR.Text = If(ATR_automatisch, Text_ATR_fest, "aussch&alten")
        Else
            Me.HeaderATR2.Text = "AUS"
            Me.HeaderATR2.TextBackColor = Color.Red
            Me.cmdATR.Text = If(ATR_automatisch, Text_ATR_fest, "einsch&alten")
        End If
        If ATR_automatisch Then
            ' This only disables the button; nothing here re-enables it when the mode is not
            ' automatic.
            Me.cmdATR.Enabled = False 'automatischer ATR kein Button zum einschalten
        End If
    End Sub
#End Region
#End Region

End Class
