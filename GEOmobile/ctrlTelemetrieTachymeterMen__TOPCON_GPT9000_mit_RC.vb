' A telemetry menu for a total station, driven through a global driver object, that shows and
' toggles auto-login, tracklight and face (I/II), reads and writes the ADD value and shows a
' battery bar. Every action wraps its work in Ctrl_Enabled(False, …) and then Ctrl_Enabled(True,
' …). That pair locks the DetailView, shows a status text and afterwards puts focus back on the
' item that was selected before. Ermittle_Tachymeterstatus fills the display from the driver and
' the shared parameters. Mouse clicks, the A/T/L letter keys and F10 all run the same handlers,
' and the close button only sets ist_Abgebrochen.
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.OutlookControls

Public Class ctrlTelemetrieTachymeterMenü_TOPCON_GPT9000_mit_RC

    Public Sub New()
        Funktionen.Cursor_Waitcursor()
        ' DoEvents lets the wait cursor appear before the designer build, which can take a moment.
        Application.DoEvents()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' On a portrait screen the control is narrowed to 240 and the header and button items get
        ' narrower widths and smaller fonts. This happens before Skalieren, so the scaling works
        ' on the reduced sizes.
        If Funktionen.ist_Hochformat_Bildschirm = True Then
            Me.Width = 240
            Label1.Width = 240
            lbStatus.Width = 240
            cmdSchließen.Left = cmdSchließen.Left - 50
            HeaderAutoLogin1.ItemWidth = 100
            HeaderAutoLogin1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
            HeaderTracklight1.ItemWidth = 100
            HeaderTracklight1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
            HeaderLagenwechsel1.ItemWidth = 100
            HeaderLagenwechsel1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
            HeaderAutoLogin2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
            HeaderTracklight2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
            HeaderLagenwechsel2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
            cmdAutoLogin.ItemWidth = 80
            cmdAutoLogin.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
            cmdTracklight.ItemWidth = 80
            cmdTracklight.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
            cmdLagenwechsel.ItemWidth = 80
            cmdLagenwechsel.TextFont = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        End If
        Funktionen.Skalieren(Me, 0, 0)

        Funktionen.Cursor_Default()
    End Sub

    ''' <summary>
    ''' Only the close button and the public setter change this flag; nothing in this class sets it
    ''' back to False.
    ''' </summary>
    Private _ist_abgebrochen As Boolean

    Public Property ist_Abgebrochen() As Boolean
        Get
            Return _ist_abgebrochen
        End Get
        Set(ByVal value As Boolean)
            _ist_abgebrochen = value
        End Set
    End Property

    ''' <summary>
    ''' Only raises the cancel flag; closing the menu is left to whoever reads ist_Abgebrochen.
    ''' </summary>
    Private Sub cmdSchließen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchließen.Click
        _ist_abgebrochen = True
    End Sub

    Public Sub Fokus_LockStatus()
        DetailView1.Focus()
        DetailView1.SelectedItem = cmdAutoLogin
        cmdAutoLogin.SetFocus()
    End Sub

#Region "automatisches Einloggen setzen"
    ''' <summary>
    ''' The same label and button show the current state, and the button text offers the opposite
    ''' action, e.g. True gives "EIN" on green with "ausschalten".
    ''' </summary>
    Private Sub Zeige_AutoLogin_Status(ByVal Status As Boolean)
        If Status = True Then
            HeaderAutoLogin2.Text = "EIN"
            HeaderAutoLogin2.TextBackColor = Color.Green
            cmdAutoLogin.Text = "ausschalten"
        Else
            HeaderAutoLogin2.Text = "AUS"
            HeaderAutoLogin2.TextBackColor = Color.Red
            cmdAutoLogin.Text = "einschalten"
        End If
    End Sub

    Private Sub cmdAutoLogin_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAutoLogin.Clicked
        ' Toggles the stored auto-login parameter, then redraws the header from the new value.
        If Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = True Then
            Ctrl_Enabled(False, "schalte Autologin aus...")
            Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = False
            Dim Ergebnis As Integer = Nothing
            If Ergebnis <> Nothing Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (Autologin aus): " & Ergebnis, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, -1)
            Else
                Zeige_AutoLogin_Status(False)
            End If
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "schalte Autologin ein...")
            Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen = True
            Dim Ergebnis As Integer = Nothing
            If Ergebnis <> Nothing Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler (Autologin ein): " & Ergebnis, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, -1)
            Else
                Zeige_AutoLogin_Status(True)
            End If
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Must run after the driver is connected, because it reads the ADD value and the shared fields
    ''' nAdd and hBatt that the driver exposes.
    ''' </summary>
    Public Sub Ermittle_Tachymeterstatus()
        Ctrl_Enabled(False, "ermittle Tachymeterstatus...")

        Dim Message As String = ""
        Globale_Objekte.Tachymetertreiber.Add_Lesen(Message)
        txtADD.Value = Global.NorbeTia.Tachymeter.Topcon_GPT9000_mit_RC.TOPCON_GTS_GPT_mit_RC.nAdd

        Zeige_AutoLogin_Status(Globale_Objekte.Parameter.Tachymeter_automatisch_Einloggen)

        ' Tracklight and face are not read from the instrument; the display and _Tracklight_ein
        ' are reset to off and face I.
        Zeige_Tracklight_Status(False)
        _Tracklight_ein = False

        Zeige_Lagenwechsel_Status(False)

        ' hBatt is accepted only in the range 0 to 4 and is shown inverted, e.g. hBatt 1 gives a
        ' bar value of 3. Any other value hides the bar.
        If NorbeTia.Tachymeter.Topcon_GPT9000_mit_RC.TOPCON_GTS_GPT_mit_RC.hBatt >= 0 And NorbeTia.Tachymeter.Topcon_GPT9000_mit_RC.TOPCON_GTS_GPT_mit_RC.hBatt <= 4 Then
            pbBatterie.Value = 4 - NorbeTia.Tachymeter.Topcon_GPT9000_mit_RC.TOPCON_GTS_GPT_mit_RC.hBatt
            pbBatterie.Visible = True
        Else
            pbBatterie.Visible = False
        End If

        Ctrl_Enabled(True, "Bereit")
    End Sub

#Region "Tracklight"
    Private Sub Zeige_Tracklight_Status(ByVal Status As Boolean)
        If Status = True Then
            HeaderTracklight2.Text = "EIN"
            HeaderTracklight2.TextBackColor = Color.Green
            cmdTracklight.Text = "ausschalten"
        Else
            HeaderTracklight2.Text = "AUS"
            HeaderTracklight2.TextBackColor = Color.Red
            cmdTracklight.Text = "einschalten"
        End If
    End Sub

    ''' <summary>
    ''' The local record of the tracklight state; each click flips it after sending the opposite
    ''' command to the driver.
    ''' </summary>
    Private _Tracklight_ein As Boolean
    Private Sub cmdTracklight_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdTracklight.Clicked
        If _Tracklight_ein = True Then
            Ctrl_Enabled(False, "schalte Tracklight aus...")
            Globale_Objekte.Tachymetertreiber.Tracklight_An_Aus(False)
            Zeige_Tracklight_Status(False)
            _Tracklight_ein = False
            Ctrl_Enabled(True, "Bereit")
        Else
            Ctrl_Enabled(False, "schalte Tracklight ein...")
            Globale_Objekte.Tachymetertreiber.Tracklight_An_Aus(True)
            Zeige_Tracklight_Status(True)
            _Tracklight_ein = True
            Ctrl_Enabled(True, "Bereit")
        End If
    End Sub
#End Region

#Region "Lagenwechsel"
    Private Sub Zeige_Lagenwechsel_Status(ByVal Status As Boolean)
        If Status = True Then
            HeaderLagenwechsel2.Text = "II"
        Else
            HeaderLagenwechsel2.Text = "I"
        End If
    End Sub


    ''' <summary>
    ''' The header text itself holds the current face: "I" sends Lage_wechseln(True) and shows "II",
    ''' and anything else sends False and shows "I".
    ''' </summary>
    Private Sub cmdLagenwechsel_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdLagenwechsel.Clicked
        Ctrl_Enabled(False, "wechsele Lage...")
        If HeaderLagenwechsel2.Text = "I" Then
            Globale_Objekte.Tachymetertreiber.Lage_wechseln(True)
            Zeige_Lagenwechsel_Status(True)
        Else
            Globale_Objekte.Tachymetertreiber.Lage_wechseln(False)
            Zeige_Lagenwechsel_Status(False)
        End If
        Ctrl_Enabled(True, "Bereit")
    End Sub
#End Region

    ''' <summary>
    ''' Clicking or focusing any item other than txtADD clears the selection, so only the input
    ''' field keeps a selected state.
    ''' </summary>
    Private Sub DetailView1_ItemClick(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemClick
        If e.item IsNot txtADD Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

    Private Sub DetailView1_ItemGotFocus(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles DetailView1.ItemGotFocus
        If e.item IsNot txtADD Then
            DetailView1.SelectedItem = Nothing
        End If
    End Sub

#Region "Keydown: Tasten die fuer alle gelten F8, F10..."


    Private Sub ctrlTelemetrieTachymeterMenü_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, DetailView1.KeyDown
        ' Tasten, welche fuer alle Menüs gelten
        Select Case Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode)
            ' F10 acts as the close button, but only while that button is enabled, so it cannot
            ' cancel during a locked action.
            Case Globale_Objekte.Tastaturbelegung.Taste_F10
                e.Handled = True
                If cmdSchließen.Enabled = True Then
                    Call cmdSchließen_Click(cmdSchließen, New System.EventArgs)
                End If
        End Select
    End Sub
#End Region


#Region "Tastaturkürzel: Scrollen, Eingabefeld, Bestätigen, Esc"
    ''' <summary>
    ''' Does the same thing as Fokus_LockStatus; Ctrl_Enabled uses it as the fallback focus target.
    ''' </summary>
    Public Sub Fokus_ATR()
        DetailView1.Focus()
        DetailView1.SelectedItem = Me.cmdAutoLogin
        cmdAutoLogin.SetFocus()
    End Sub

    Private Sub ctrlTelemetrieTachymeterMenü_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, DetailView1.KeyPress
        ' The letters A, T and L are matched case-insensitively. Each one triggers its handler
        ' directly, with a Nothing sender, and only on the first page and while the item is
        ' enabled.
        Select Case Char.ToLower(e.KeyChar)
            Case Char.ToLower("A"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdAutoLogin.Enabled = True Then
                        DetailView1.SelectedItem = cmdAutoLogin
                        cmdAutoLogin_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("T"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdTracklight.Enabled = True Then
                        DetailView1.SelectedItem = cmdTracklight
                        cmdTracklight_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Char.ToLower("L"c)
                e.Handled = True
                If DetailView1.CurrentPageIndex = 0 Then
                    If cmdLagenwechsel.Enabled = True Then
                        DetailView1.SelectedItem = cmdLagenwechsel
                        cmdLagenwechsel_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                    End If
                End If
            Case Else
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' Holds the item that was selected when Ctrl_Enabled(False) ran, so the matching
    ''' Ctrl_Enabled(True) can restore it.
    ''' </summary>
    Dim _zuletzt_selektiertes_Item As Item

    ''' <summary>
    ''' Calls must come in pairs, disable first. The disable call records the selected item, and the
    ''' enable call restores focus to it.
    ''' </summary>
    Private Sub Ctrl_Enabled(ByVal Enabled As Boolean, Optional ByVal Statustext As String = "Bereit")
        If Enabled = False Then
            Funktionen.Cursor_Waitcursor()
            _zuletzt_selektiertes_Item = DetailView1.SelectedItem
        End If

        ' Refresh and DoEvents repaint the disabled view and the status text before the caller
        ' makes its blocking driver call.
        DetailView1.Enabled = Enabled : DetailView1.Refresh()
        lbStatus.Text = Statustext
        Application.DoEvents()

        If Enabled = True Then
            Funktionen.Cursor_Default()

            ' If no item was saved, or the saved one is now disabled, focus goes to the auto-login
            ' item instead.
            If _zuletzt_selektiertes_Item IsNot Nothing Then
                If _zuletzt_selektiertes_Item.Enabled = True Then
                    DetailView1.SelectedItem = _zuletzt_selektiertes_Item
                    DetailView1.Focus() : _zuletzt_selektiertes_Item.SetFocus()
                Else
                    Fokus_ATR()
                End If
            Else
                Fokus_ATR()
            End If
        End If
    End Sub

    Private Sub cmdADD_Clicked(ByVal sender As System.Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdADD.Clicked
        Ctrl_Enabled(False, "aktiviere ADD...")

        ' Sends the field text unchanged; any parsing or validation is left to the driver.
        Globale_Objekte.Tachymetertreiber.Add_Schreiben(txtADD.Text)

        Ctrl_Enabled(True, "Bereit")
    End Sub
End Class
