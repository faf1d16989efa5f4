''' <summary>
''' Builds a settings panel that reads and switches three instrument functions (ATR, Tracklight and
''' Laserpointer) through Tachymetertreiber, and shows their on/off state as green or red headers
''' with a matching toggle button. Ermittle_Tachymeterstatus must be called to load the real state,
''' because the three Boolean fields start as False. Each toggle, whether from a click or the A, T
''' or L key, wraps the driver call between Ctrl_Enabled(False, text) and Ctrl_Enabled(True). That
''' pair locks the view, shows progress in lbStatus and restores the selection afterwards. A second
''' page shows CtrlLibelle1, and closing or cancelling turns ctrlLibelle_mit_Werten off.
''' </summary>
Public Class ctrlTachymeterSpezialmenü_ALRINOR_TPS_1200
    '============================================================================================================================================================================
    '============================================================================================================================================================================
    ' Globale Variablen
    Const Text_ATR_fest As String = "laut INI"
    ''' <summary>
    ''' Set by the close button or the F10 key. Callers poll it through ist_Abgebrochen to learn
    ''' that the panel should be dismissed.
    ''' </summary>
    Private _ist_abgebrochen As Boolean
    ''' <summary>
    ''' Cached state as last read or switched here. It is updated only after the driver reports
    ''' success, so after a failed switch it still matches the instrument.
    ''' </summary>
    Private _ATR_ein As Boolean
    ''' <summary>
    ''' Cached Tracklight state. The toggle handler flips it without checking the driver result.
    ''' </summary>
    Private _Tracklight_ein As Boolean
    Private _Laserpointer_ein As Boolean
    ''' <summary>
    ''' Selection saved when the view is locked, so Ctrl_Enabled can restore it when the view is
    ''' unlocked again.
    ''' </summary>
    Private _zuletzt_selektiertes_Item As Renvaren.Controls.DetailView.Item
    '============================================================================================================================================================================
    '============================================================================================================================================================================
    Public Sub New()
        MyBase.New()
        ' Aufruf bei Create Instance
        Funktionen.Cursor_Waitcursor()
        Application.DoEvents()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            ' Portrait layout uses fixed widths and smaller fonts before scaling, so Skalieren
            ' works from these reduced sizes.
            Me.Width = 240
            Label1.Width = 240
            lbStatus.Width = 240
            cmdSchließen.Left = cmdSchließen.Left - 50
            HeaderATR1.ItemWidth = 100
            HeaderATR1.LabelFont = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
            HeaderTracklight1.ItemWidth = 100
            HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
            HeaderLaserpointer1.ItemWidth = 100
            HeaderLaserpointer1.LabelFont = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
            HeaderATR2.TextFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            HeaderTracklight2.TextFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            HeaderLaserpointer2.TextFont = New System.Drawing.Font("Tahoma", 8, FontStyle.Bold)
            cmdATR.ItemWidth = 80
            cmdATR.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdTracklight.ItemWidth = 80
            cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            cmdLaserpointer.ItemWidth = 80
            cmdLaserpointer.TextFont = New System.Drawing.Font("Tahoma", 7, FontStyle.Regular)
            ItemPageBreak_MideVo1.TextFont = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
            ItemPageBreak_MideVo2.TextFont = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
        End If
        Funktionen.Skalieren(Me, 0, 0)
        ' Sizes the level control from the scaled panel size. With Width 480 and
        ' Skalierungsfaktor_X 2, it is 460 wide at x 10, leaving 10 on each side. Vertically it
        ' starts at 20·Y and leaves 55·Y free below it for the status line and buttons.
        CtrlLibelle1.Size = New System.Drawing.Size(CInt(Me.Width - 10 * Skalierungsfaktor_X), CInt(Me.Height - 75 * Skalierungsfaktor_Y))
        CtrlLibelle1.Location = New System.Drawing.Point(CInt(5 * Skalierungsfaktor_X), CInt(20 * Skalierungsfaktor_Y))

        Funktionen.Cursor_Default()
    End Sub
    '============================================================================================================================================================================
    Public ReadOnly Property Tracklightstatus() As Boolean
        Get
            ' Reports the cached field only. No driver query happens here.
            Tracklightstatus = _Tracklight_ein
        End Get
    End Property
    '============================================================================================================================================================================
    Public ReadOnly Property ATR_automatisch_Status() As Boolean
        Get
            ' Returns the driver value, not the INI override. If the INI fixes ATR on while the
            ' instrument reported off, this is False even though the header shows EIN.
            ATR_automatisch_Status = _ATR_ein
        End Get
    End Property
    '============================================================================================================================================================================
    Public Property ist_Abgebrochen() As Boolean
        Get
            ist_Abgebrochen = _ist_abgebrochen
        End Get
        Set(ByVal value As Boolean)
            ' Only True has a side effect. Setting False does not reactivate
            ' ctrlLibelle_mit_Werten.
            _ist_abgebrochen = value
            If value = True Then
                ctrlLibelle_mit_Werten.Aktiv = False
            End If
        End Set
    End Property
    '============================================================================================================================================================================
    Private Sub cmdSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchließen.Click
        ' Writes the field directly instead of using the property, so the level deactivation is
        ' done here explicitly.
        ctrlLibelle_mit_Werten.Aktiv = False
        _ist_abgebrochen = True
    End Sub
    '============================================================================================================================================================================
    Private Sub Zeige_ATR_Status(ByVal Status As Boolean)
        ' macht 3 Sachen: Setzen des TextBackColors (rot oder grün), setzen der Text_ATR_Ein, Abfrage, ob ATR_fest eingestellt
        Dim ATR_fest As Boolean = False
        ' INI value "0" forces the display to off and "1" to on. Any other value, including an
        ' empty one, keeps the passed Status and leaves the button's enabled state as it is.
        Select Case MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.ALRINOR_ATR_Modus)
            Case "0"
                Status = False
                ATR_fest = True
            Case "1"
                Status = True
                ATR_fest = True
        End Select

        If Status = True Then
            Me.HeaderATR2.Text = "EIN"
            Me.HeaderATR2.TextBackColor = Drawing.Color.Green
            ' Example: INI "1" and driver reports False. The result is header EIN on green and
            ' button text "laut INI", and the button is disabled below.
            Me.cmdATR.Text = If(ATR_fest = True, Text_ATR_fest, "ausschalten")
        Else
            Me.HeaderATR2.Text = "AUS"
            Me.HeaderATR2.TextBackColor = Drawing.Color.Red
            Me.cmdATR.Text = If(ATR_fest = True, Text_ATR_fest, "einschalten")
        End If
        If ATR_fest = True Then
            ' With the button disabled, the A key path, which checks Enabled, cannot toggle ATR.
            ' Nothing in this class enables it again.
            Me.cmdATR.Enabled = False
        End If
    End Sub
    '============================================================================================================================================================================
    Private Sub cmdATR_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdATR.Clicked
        ' The branch follows the cached field, not a fresh query, so the cache must be correct
        ' from Ermittle_Tachymeterstatus.
        If Me._ATR_ein Then
            Ctrl_Enabled(False, "schalte ATR aus...")
            Dim z As Integer = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(False)
            ' A nonzero driver result is shown as an error code, and both the display and _ATR_ein
            ' stay unchanged.
            If Not z = 0 Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR aus): " & z, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Zeige_ATR_Status(False)
                Me._ATR_ein = False
            End If
            ' Unlocks the view in both outcomes and resets the status text to the default
            ' "Bereit".
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "schalte ATR ein...")
            Dim z As Integer = Tachymetertreiber.ATR_Anzielhilfe_An_Aus(True)
            If Not z = 0 Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (ATR ein): " & z, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Else
                Zeige_ATR_Status(True)
                Me._ATR_ein = True
            End If
            Ctrl_Enabled(True)
        End If
    End Sub
    '============================================================================================================================================================================
    Public Sub Ermittle_Tachymeterstatus()
        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")
        ' The ATR query always runs. The next two queries depend on whether the previous receive
        ' succeeded.
        Me._ATR_ein = Tachymetertreiber.ATR_Anzielhilfe_Status()
        ' If the last receive failed, the Laserpointer query is skipped and its field keeps its
        ' previous value.
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status = True Then
            Me._Laserpointer_ein = Tachymetertreiber.Laserpointer_Status()
        End If
        ' This checks the status left by the Laserpointer query, or by the ATR query if that one
        ' was skipped. A failure at either step skips the Tracklight query.
        If Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status = True Then
            Me._Tracklight_ein = Tachymetertreiber.Tracklight_Status()
        End If
        ' All three displays are refreshed even when queries were skipped, and those show the
        ' stale cached values.
        Zeige_ATR_Status(Me._ATR_ein)
        Zeige_Tracklight_Status(Me._Tracklight_ein)
        Zeige_Laserpointer_Status(Me._Laserpointer_ein)
        Ctrl_Enabled(True)
    End Sub
    '============================================================================================================================================================================
    Private Sub Zeige_Tracklight_Status(ByVal Status As Boolean)
        If Status = True Then
            Me.HeaderTracklight2.Text = "EIN"
            Me.HeaderTracklight2.TextBackColor = Drawing.Color.Green
            Me.cmdTracklight.Text = "ausschalten"
        Else
            Me.HeaderTracklight2.Text = "AUS"
            Me.HeaderTracklight2.TextBackColor = Drawing.Color.Red
            Me.cmdTracklight.Text = "einschalten"
        End If
    End Sub
    '============================================================================================================================================================================
    Private Sub cmdTracklight_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked
        ' Unlike ATR, the driver call's result is not inspected here, so the display and cache
        ' always flip.
        If Me._Tracklight_ein Then
            Ctrl_Enabled(False, "schalte Tracklight aus...")
            Tachymetertreiber.Tracklight_An_Aus(False)
            Zeige_Tracklight_Status(False)
            Me._Tracklight_ein = False
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "schalte Tracklight ein...")
            Tachymetertreiber.Tracklight_An_Aus(True)
            Zeige_Tracklight_Status(True)
            Me._Tracklight_ein = True
            Ctrl_Enabled(True)
        End If
    End Sub
    '============================================================================================================================================================================
    Private Sub Zeige_Laserpointer_Status(ByVal Status As Boolean)
        If Status = True Then
            Me.HeaderLaserpointer2.Text = "EIN"
            Me.HeaderLaserpointer2.TextBackColor = Drawing.Color.Green
            Me.cmdLaserpointer.Text = "ausschalten"
        Else
            Me.HeaderLaserpointer2.Text = "AUS"
            Me.HeaderLaserpointer2.TextBackColor = Drawing.Color.Red
            Me.cmdLaserpointer.Text = "einschalten"
        End If
    End Sub
    '============================================================================================================================================================================
    Private Sub cmdLaserpointer_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLaserpointer.Clicked
        ' Both branches show the same status text, because the message covers activating and
        ' deactivating alike.
        If Me._Laserpointer_ein Then
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(False)
            Zeige_Laserpointer_Status(False)
            Me._Laserpointer_ein = False
            Ctrl_Enabled(True)
        Else
            Ctrl_Enabled(False, "(de-)aktiviere Laserpointer...")
            Tachymetertreiber.Laserpointer_An_Aus(True)
            Zeige_Laserpointer_Status(True)
            Me._Laserpointer_ein = True
            Ctrl_Enabled(True)
        End If
    End Sub
    '============================================================================================================================================================================
    ''' Selektor auf Nothing stellen, wenn auf ein ItemClick gefeuert wird und deaktiviert oder nicht sichtbar
    Private Sub DetailView1_ItemClick(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        DetailView1.SelectedItem = Nothing
    End Sub
    '============================================================================================================================================================================
    ''' Selektor auf Nothing stellen, wenn ein Item den Fokus erhält und deaktiviert oder nicht sichtbar
    Private Sub DetailView1_ItemGotFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        DetailView1.SelectedItem = Nothing
    End Sub
    '============================================================================================================================================================================
    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown
        ' The raw key code is mapped through Tastaturbelegung before comparison, so the F10 match
        ' does not depend on how the device reports the key.
        Select Case Tastaturbelegung.Bereinige_Keycode(e.KeyCode)
            Case Tastaturbelegung.Taste_F10
                e.Handled = True
                ' Closing goes through the click handler only while the button is enabled. This
                ' keeps F10 in line with the mouse.
                If Me.cmdSchließen.Enabled = True Then
                    cmdSchließen_Click(Me.cmdSchließen, New System.EventArgs)
                End If
        End Select
    End Sub
    '============================================================================================================================================================================
    Public Sub Fokus_ATR()
        ' The view gets focus before the item is selected and focused. Ctrl_Enabled uses this as
        ' the fallback target when no usable previous selection exists.
        DetailView1.Focus()
        DetailView1.SelectedItem = Me.cmdATR
        Me.cmdATR.SetFocus()
    End Sub
    '============================================================================================================================================================================
    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress
        ' Compares lowercase characters, so a and A both trigger the same toggle.
        Dim ckar As Char = Char.ToLower(e.KeyChar)
        If ckar = Char.ToLower("A"c) Then 'A für ATR toggle
            ' The key is marked handled even when nothing is toggled, for example on page 1 or
            ' with a disabled button, so the letter never reaches the view.
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 Then
                If cmdATR.Enabled Then
                    DetailView1.SelectedItem = Me.cmdATR
                    ' Calls the handler directly with a blank event argument. The handlers ignore
                    ' sender and e.
                    Me.cmdATR_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    ' Exit Sub stops after one toggle, so a single key press never triggers a
                    ' second check.
                    Exit Sub
                End If
            End If
        End If

        If ckar = Char.ToLower("T"c) Then 'T für Tracklight toggle
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 Then
                If cmdTracklight.Enabled Then
                    DetailView1.SelectedItem = Me.cmdTracklight
                    Me.cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    Exit Sub
                End If
            End If
        End If

        If ckar = Char.ToLower("L"c) Then 'L für Laserpointer toggle
            e.Handled = True
            If DetailView1.CurrentPageIndex = 0 Then
                If cmdLaserpointer.Enabled Then
                    DetailView1.SelectedItem = Me.cmdLaserpointer
                    Me.cmdLaserpointer_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    Exit Sub
                End If
            End If
        End If

    End Sub
    '============================================================================================================================================================================
    Private Sub Ctrl_Enabled(ByVal Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")
        ' The selection is saved only when locking. Unlocking reuses it, so each lock must be
        ' paired with an unlock.
        If Enabled = False Then
            Funktionen.Cursor_Waitcursor()
            _zuletzt_selektiertes_Item = DetailView1.SelectedItem
        End If
        DetailView1.Enabled = Enabled
        ' Refresh and DoEvents repaint the disabled view and the status text before the blocking
        ' driver call that follows in the callers.
        DetailView1.Refresh()
        Me.lbStatus.Text = Statustext
        Application.DoEvents()
        If Enabled = True Then
            Funktionen.Cursor_Default()
            ' The saved item is restored only if it is still enabled. This covers a button that
            ' became disabled meanwhile, such as ATR fixed by the INI. Otherwise focus falls back
            ' to the ATR button.
            If _zuletzt_selektiertes_Item IsNot Nothing Then
                If _zuletzt_selektiertes_Item.Enabled = True Then
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    Me.DetailView1.Focus()
                    _zuletzt_selektiertes_Item.SetFocus()
                Else
                    Fokus_ATR()
                End If
            Else
                Fokus_ATR()
            End If
        End If
    End Sub
    '============================================================================================================================================================================
    Private Sub DetailView1_PageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailView1.PageChanged
        ' The page at index 1 shows the level and activates the live values. Switching to any
        ' other page turns both off again.
        Me.CtrlLibelle1.Visible = DetailView1.CurrentPageIndex = 1
        ctrlLibelle_mit_Werten.Aktiv = DetailView1.CurrentPageIndex = 1
    End Sub
End Class
