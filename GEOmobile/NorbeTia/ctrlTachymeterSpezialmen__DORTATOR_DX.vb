' Provides a menu panel for switching three tachymeter aids (ATR target recognition, tracklight
' and laser pointer), with a level display on a second page. Each toggle first calls
' Ctrl_Enabled(False, text) to lock the view and show a status message. It then calls
' Tachymetertreiber, updates the local on/off field and the header colours, and calls
' Ctrl_Enabled(True) to unlock the view and restore focus. The three Boolean fields mirror the
' device state: Ermittle_Tachymeterstatus fills them and the click handlers change them. Until
' that method runs, all three are False, so the first click on each toggle switches it on.
' Tracklight and laser pointer are kept exclusive, and closing (by button or F10) switches off the
' live level values and sets the abort flag exposed by ist_Abgebrochen.
Imports GEO_mobile
Imports Renvaren.Controls.DetailView
Imports InTheHand.Net.Bluetooth
Imports MideVo_Controls
Imports Renvaren.Controls.OutlookControls
Public Class ctrlTachymeterSpezialmenü_DORTATOR_DX


    ''' <summary>
    ''' Shows the wait cursor and pumps messages so it appears before the designer layout is built,
    ''' then applies the portrait adjustments before Funktionen.Skalieren is run on the whole
    ''' control.
    ''' </summary>
    Public Sub New()

        Funktionen.Cursor_Waitcursor()
        Application.DoEvents()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Portrait layout narrows the control to 240, gives header and button items fixed item
        ' widths and smaller Tahoma fonts so the labels fit, and moves the close button 50 to the
        ' left.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            Me.Width = 240
            Me.Label1.Width = 240
            Me.lbStatus.Width = 240

            With Me.cmdSchließen
                .Left = .Left - 50
            End With
            With Me.HeaderATR1
                .ItemWidth = 100
                .LabelFont = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            With Me.HeaderTracklight1
                .ItemWidth = 100
                .LabelFont = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            With Me.HeaderLaserpointer1
                .ItemWidth = 100
                .LabelFont = New Font("Tahoma", 9, FontStyle.Regular)
            End With
            With Me.HeaderATR2
                .TextFont = New Font("Tahoma", 8, FontStyle.Bold)
            End With

            With Me.HeaderTracklight2
                .TextFont = New Font("Tahoma", 8, FontStyle.Bold)
            End With

            With Me.HeaderLaserpointer2
                .TextFont = New Font("Tahoma", 8, FontStyle.Bold)
            End With
            With Me.cmdATR
                .ItemWidth = 80
                .TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            End With

            With Me.cmdTracklight
                .ItemWidth = 80
                .TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            End With

            With Me.cmdLaserpointer
                .ItemWidth = 80
                .TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            End With

            With Me.cmdPrismaAlsStandard

                .TextFont = New Font("Tahoma", 7, FontStyle.Regular)
            End With

            With Me.ItemPageBreak_NorrarixInt1
                .TextFont = New Font("Tahoma", 9, FontStyle.Regular)
            End With

            With Me.ItemPageBreak_NorrarixInt2
                .TextFont = New Font("Tahoma", 9, FontStyle.Regular)
            End With
        End If
        Funktionen.Skalieren(Me, 0, 0)

        ' The level control is sized from the already scaled control, leaving 5 scaled units on
        ' each side and 75 below the top offset of 20. For example, a width of 240 with
        ' Skalierungsfaktor_X 1 gives a width of 230 at x = 5.
        Me.CtrlLibelle1.Size = New System.Drawing.Size(Me.Width - 10 * Skalierungsfaktor_X, Me.Height - 75 * Skalierungsfaktor_Y)
        Me.CtrlLibelle1.Location = New System.Drawing.Point(5 * Skalierungsfaktor_X, 20 * Skalierungsfaktor_Y)

        ' The second page-break item starts hidden; the rest of this class never shows it again.
        Me.ItemPageBreak_NorrarixInt2.Visible = False

        Funktionen.Cursor_Default()
    End Sub
    ''' <summary>
    ''' These fields mirror the device state for ATR, tracklight and laser pointer, and each click
    ''' handler reads its field to decide whether to switch on or off.
    ''' </summary>
    Private _ATR_ein As Boolean
    Private _Tracklight_ein As Boolean
    Private _Laserpointer_ein As Boolean

    ''' <summary>
    ''' Holds the item that was selected when Ctrl_Enabled last disabled the view, so focus can
    ''' return to it after the driver call.
    ''' </summary>
    Private _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item

#Region "Öffentliche Eigenschaften"
    ''' <summary>
    ''' Returns the local mirror and does not query the device; it is only as current as the last
    ''' Ermittle_Tachymeterstatus or click.
    ''' </summary>
    Public ReadOnly Property Tracklightstatus() As Boolean
        Get
            Tracklightstatus = _Tracklight_ein
        End Get
    End Property

    Public ReadOnly Property ATR_automatisch_Status() As Boolean
        Get
            ATR_automatisch_Status = _ATR_ein
        End Get
    End Property


    Private _ist_abgebrochen As Boolean
    ''' <summary>
    ''' Setting True also deactivates ctrlLibelle_mit_Werten. Setting False leaves it unchanged, so
    ''' the live values stay off until the level page is selected again.
    ''' </summary>
    Public Property ist_Abgebrochen() As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(value As Boolean)
            _ist_abgebrochen = value

            If value Then
                ctrlLibelle_mit_Werten.Aktiv = False
            End If
        End Set
    End Property
#End Region

#Region "Buttons"
    ''' <summary>
    ''' Bypasses the ist_Abgebrochen setter but has the same effect: the live level values go off
    ''' and the abort flag becomes True.
    ''' </summary>
    Private Sub cmdSchließen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSchließen.Click
        ctrlLibelle_mit_Werten.Aktiv = False
        _ist_abgebrochen = True
    End Sub


    ''' <summary>
    ''' Shows the state as EIN on green or AUS on red and labels the button with the opposite
    ''' action; the tracklight and laser pointer display methods follow the same pattern.
    ''' </summary>
    Private Sub Zeige_ATR_Status(Status As Boolean)
        If Status Then
            Me.HeaderATR2.Text = "EIN"
            Me.HeaderATR2.TextBackColor = Color.Green
            Me.cmdATR.Text = "ausschalten"
        Else
            Me.HeaderATR2.Text = "AUS"
            Me.HeaderATR2.TextBackColor = Color.Red
            Me.cmdATR.Text = "einschalten"
        End If
    End Sub

    ''' <summary>
    ''' The driver returns an error code, and only 0 counts as success. On any other value the code
    ''' is shown in a message box, and both the display and _ATR_ein keep the old state. The view is
    ''' re-enabled on both paths.
    ''' </summary>
    Private Sub cmdATR_Clicked(sender As Object, e As ItemEventArgs) Handles cmdATR.Clicked
        Dim Tachymeterfehler As Integer
        If _ATR_ein Then
            Ctrl_Enabled(False, "schalte ATR aus...")
            Tachymeterfehler = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)
            If Tachymeterfehler <> 0 Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & Tachymeterfehler, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Zeige_ATR_Status(False)
                _ATR_ein = False
            End If
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "schalte ATR ein...")
            Tachymeterfehler = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(True)
            If Tachymeterfehler <> 0 Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR ein): " & Tachymeterfehler, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Zeige_ATR_Status(True)
                _ATR_ein = True
            End If
            Ctrl_Enabled(True)
        End If
    End Sub

#End Region

#Region "Öffentliche Methoden"
    ''' <summary>
    ''' Locks the view, reads the three states from the device, and then refreshes all three
    ''' displays.
    ''' </summary>
    Public Sub Ermittle_Tachymeterstatus()
        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")

        _ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status()
        ' Laser and tracklight are only queried while the last driver receive succeeded. Because
        ' the flag is checked again after the laser query, a failed laser query also skips the
        ' tracklight query. Any skipped field keeps its previous value.
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            _Laserpointer_ein = Tachymetertreiber.Laserpointer_Status()
        End If
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then
            _Tracklight_ein = Tachymetertreiber.Tracklight_Status()
        End If


        ' The displays are refreshed even when queries were skipped, so they then show the
        ' retained field values.
        Zeige_ATR_Status(_ATR_ein)
        Zeige_Tracklight_Status(_Tracklight_ein)
        Zeige_Laserpointer_Status(_Laserpointer_ein)


        Ctrl_Enabled(True)
    End Sub
#End Region

#Region "Tracklight"
    Private Sub Zeige_Tracklight_Status(Status As Boolean)
        If Status Then
            Me.HeaderTracklight2.Text = "EIN"
            Me.HeaderTracklight2.TextBackColor = Color.Green
            Me.cmdTracklight.Text = "ausschalten"
        Else
            Me.HeaderTracklight2.Text = "AUS"
            Me.HeaderTracklight2.TextBackColor = Color.Red
            Me.cmdTracklight.Text = "einschalten"
        End If
    End Sub
    ''' <summary>
    ''' Unlike the ATR toggle, no driver result is checked here, so the display and _Tracklight_ein
    ''' always flip.
    ''' </summary>
    Private Sub cmdTracklight_Clicked(sender As Object, e As ItemEventArgs) Handles cmdTracklight.Clicked
        If _Tracklight_ein Then
            Ctrl_Enabled(False, "schalte Tracklight aus...")
            Tachymetertreiber.Tracklight_An_Aus(False)
            Zeige_Tracklight_Status(False)
            _Tracklight_ein = False
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "schalte Tracklight ein...")
            Tachymetertreiber.Tracklight_An_Aus(True)
            Zeige_Tracklight_Status(True)
            _Tracklight_ein = True
            Ctrl_Enabled(True)
        End If

        ' Switching the tracklight either way marks the laser pointer as off in display and field;
        ' no driver call is made for the laser pointer here.
        Zeige_Laserpointer_Status(False)
        _Laserpointer_ein = False
    End Sub

#End Region

#Region "Laserpointer"

    Private Sub Zeige_Laserpointer_Status(Status As Boolean)
        If Status Then
            Me.HeaderLaserpointer2.Text = "EIN"
            Me.HeaderLaserpointer2.TextBackColor = Color.Green
            Me.cmdLaserpointer.Text = "ausschalten"
        Else
            Me.HeaderLaserpointer2.Text = "AUS"
            Me.HeaderLaserpointer2.TextBackColor = Color.Red
            Me.cmdLaserpointer.Text = "einschalten"
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the tracklight toggle; the status text is identical for both directions.
    ''' </summary>
    Private Sub cmdLaserpointer_Clicked(sender As Object, e As ItemEventArgs) Handles cmdLaserpointer.Clicked
        If _Laserpointer_ein Then
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(False)
            Zeige_Laserpointer_Status(False)
            _Laserpointer_ein = False
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(True)
            Zeige_Laserpointer_Status(True)
            _Laserpointer_ein = True
            Ctrl_Enabled(True)
        End If

        ' Mirrors the tracklight handler: the tracklight is marked off locally without a driver
        ' call.
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False
    End Sub

#End Region

#Region "Eigene Events"

    ''' <summary>
    ''' The same clearing runs on ItemGotFocus below, so both clicking an item and an item receiving
    ''' focus leave DetailView1 without a selected item.
    ''' </summary>
    Private Sub DetailView1_ItemClick(sender As System.Object, e As ItemEventArgs) Handles DetailView1.ItemClick
        ' Selected Item aufheben, damit nicht der Cursor blinkt
        DetailView1.SelectedItem = Nothing
    End Sub
    Private Sub DetailView1_ItemGotFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        ' Selected Item aufheben, damit nicht der Cursor blinkt
        DetailView1.SelectedItem = Nothing
    End Sub


    ''' <summary>
    ''' Handles KeyDown for both the control and DetailView1, so the F10 close shortcut works
    ''' wherever the focus sits.
    ''' </summary>
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown
        ' #################################################################
        ' # Subroutine: ctrlTelemetrieTachymeterMenü_KeyDown              #
        ' #                                                               #
        ' # Kopfdaten:                                                    #
        ' #    Datum:        15.02.2021 16:48:15                          #
        ' #                                                               #
        ' # Parameter:                                                    #
        ' #                ByVal sender As Object, ByVal e As            #
        ' #                System.Windows.Forms.KeyEventArgs             #
        ' #                                                               #
        ' # Sonstiges:                                                    #
        ' #                                                               #
        ' # Aufgabe:                                                      #
        ' #    das Ereignis KeyDown tritt auf, sobald mit einer Tastatur  #
        ' #    eine Taste gedrückt wird...                                #
        ' #                                                               #
        ' # Rückgabewerte:                                                #
        ' #                                                               #
        ' #################################################################

        ' Bereinige Keycode (Großschreibung, AltGr etc.)
        Select Case Tastaturbelegung.Bereinige_Keycode(e.KeyCode)

            ' F10 is always consumed, but it only invokes the close handler when cmdSchließen is
            ' enabled.
            Case Tastaturbelegung.Taste_F10
                e.Handled = True
                If Me.cmdSchließen.Enabled Then cmdSchließen_Click(Me.cmdSchließen, New System.EventArgs())

        End Select
    End Sub
    ''' <summary>
    ''' Ctrl_Enabled also uses this as its fallback when no remembered item can take the focus.
    ''' </summary>
    Public Sub Fokus_ATR()
        ' fokussiert cmdATR, das erste Element
        Me.DetailView1.Focus()
        Me.DetailView1.SelectedItem = Me.cmdATR
        Me.cmdATR.SetFocus()

    End Sub
    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress
        ' #################################################################
        ' # Subroutine: ctrlTelemetrieTachymeterMenü_KeyPress             #
        ' #                                                               #
        ' # Kopfdaten:                                                    #
        ' #    Datum:        01.09.05                                     #
        ' #                                                               #
        ' # Parameter:                                                    #
        ' #                ByVal sender As Object, e As                   #
        ' #                System.Windows.Forms.KeyPressEventArgs         #
        ' #                                                               #
        ' # Sonstiges:                                                    #
        ' #                                                               #
        ' # Aufgabe:                                                      #
        ' #    Für Touchscreen-PCs: Tastatureingaben behandeln            #
        ' #                                                               #
        ' # Rückgabewerte:                                                #
        ' #                                                               #
        ' #   KeyPressEventArgs: Eigenschaft Handled                      #
        ' #                                                               #
        ' #################################################################

        Dim theEvent As KeyPressEventArgs
        theEvent = e

        ' Both sides are lowered, so A/a, T/t and L/l act the same; each of these keys is marked
        ' handled even when its action is skipped.
        Select Case Char.ToLower(theEvent.KeyChar)

            Case Char.ToLower("A"c)
                theEvent.Handled = True

                ' Shortcuts act only on the first page and only when the item is enabled. The item
                ' is selected first so that Ctrl_Enabled(False) inside the handler remembers it
                ' and returns the focus there afterwards.
                If Me.DetailView1.CurrentPageIndex = 0 AndAlso Me.cmdATR.Enabled Then
                    Me.DetailView1.SelectedItem = Me.cmdATR
                    Call cmdATR_Clicked(Nothing, New ItemEventArgs)
                End If

            Case Char.ToLower("T"c)
                theEvent.Handled = True

                If Me.DetailView1.CurrentPageIndex = 0 AndAlso Me.cmdTracklight.Enabled Then
                    Me.DetailView1.SelectedItem = Me.cmdTracklight
                    Call cmdTracklight_Clicked(Nothing, New ItemEventArgs)
                End If
            Case Char.ToLower("L"c)
                theEvent.Handled = True

                If Me.DetailView1.CurrentPageIndex = 0 AndAlso Me.cmdLaserpointer.Enabled Then
                    Me.DetailView1.SelectedItem = Me.cmdLaserpointer
                    Call cmdLaserpointer_Clicked(Nothing, New ItemEventArgs)
                End If

            Case Else
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Locks or unlocks DetailView1 around driver calls and writes Statustext to lbStatus;
    ''' unlocking uses the default "Bereit".
    ''' </summary>
    Private Sub Ctrl_Enabled(Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")
        ' #################################################################
        ' # Subroutine: CtrlEnabled                                       #
        ' #                                                               #
        ' # Kopfdaten:                                                    #
        ' #    Datum:        01.09.05                                     #
        ' #                                                               #
        ' # Parameter:                                                    #
        ' #                Enabled: WahrFalsch-Flag                       #
        ' #                Statustext: Den Statustext des Untermenüs änd  #
        ' #                                                               #
        ' # Sonstiges:                                                    #
        ' #                                                               #
        ' # Aufgabe:                                                      #
        ' #    Das gesamte Ctrl aktivieren / deaktivieren                 #
        ' #                                                               #
        ' # Rückgabewerte:                                                #
        ' #                                                               #
        ' #################################################################

        ' Maussanduhr
        If Enabled = False Then
            ' When locking, the current selection is stored so that the matching unlock can
            ' restore it.
            Funktionen.Cursor_Waitcursor()

            ' Selektiertes Item beim Deaktivieren merken
            _zuletzt_selektiertes_Item = Me.DetailView1.SelectedItem
        End If

        ' detailview aktivieren
        Me.DetailView1.Enabled = Enabled
        Me.DetailView1.Refresh()
        Me.lbStatus.Text = Statustext

        ' Pumps messages so the disabled view, status text and cursor repaint before the driver
        ' call that follows a lock.
        System.Windows.Forms.Application.DoEvents()

        If Enabled Then
            ' Maussanduhr
            Funktionen.Cursor_Default()

            ' On unlock, focus goes back to the remembered item if it is still enabled and
            ' otherwise to ATR. The remembered item is never cleared, so it stays the target until
            ' the next lock overwrites it.
            If Not _zuletzt_selektiertes_Item Is Nothing Then
                ' zuletzt merkierten Eintrag aktivieren
                If _zuletzt_selektiertes_Item.Enabled Then
                    Me.DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    Me.DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()
                Else
                    Call Fokus_ATR()
                End If
            Else
                ' ATR fokussieren
                Call Fokus_ATR()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Page index 1 is the level page: the level control is visible and its live values are active
    ''' only there, and leaving the page switches both off.
    ''' </summary>
    Private Sub DetailView1_PageChanged(sender As System.Object, e As System.EventArgs) Handles DetailView1.PageChanged

        ' Libellen_Control_Anzeigen
        Me.CtrlLibelle1.Visible = DetailView1.CurrentPageIndex = 1

        ctrlLibelle_mit_Werten.Aktiv = DetailView1.CurrentPageIndex = 1
    End Sub

    Private Sub cmdPrismaAlsStandard_Clicked(sender As Object, e As ItemEventArgs) Handles cmdPrismaAlsStandard.Clicked

    End Sub
End Class
