''' <summary>
''' A panel for choosing how the stake-out direction is determined: north, sun, sun plus 180 or an
''' arbitrary axis. The combobox index is the mode value. For the arbitrary axis, two GPS positions
''' are fetched through the owning frmGPS_Messung, and Berechne_Richtung turns them into the
''' direction shown and returned. The host must forward its key events to KeyPress and KeyDown,
''' which walk a fixed focus ring via nächstes_Control and vorheriges_Control. The result is read
''' from the DialogResult field together with Gewählter_Modus and Gewählte_Richtung.
''' </summary>
Public Class ctrlGPS_Absteckmodus_konfigurieren


    ''' <summary>
    ''' Stays None until cmdOK_Click or cmdAbbrechen_Click sets it, and nothing here resets it
    ''' afterwards.
    ''' </summary>
    Public DialogResult As DialogResult = System.Windows.Forms.DialogResult.None

    ''' <summary>
    ''' Start point of the axis; Nothing until a measurement succeeds, and set back to Nothing when
    ''' one fails.
    ''' </summary>
    Private _P1 As frmGPS_Messung.PNR_gemittelte_Koordinaten
    Private _P2 As frmGPS_Messung.PNR_gemittelte_Koordinaten
    Private _GPS_Form As frmGPS_Messung

#Region "Eigenschaften"
    ''' <summary>
    ''' Starts as the direction passed to the constructor and is replaced only when both points have
    ''' been measured.
    ''' </summary>
    Private _gewählte_Richtung As Double


#End Region


#Region "Eigenschaften"
    Public ReadOnly Property Gewählte_Richtung As Double
        Get
            Return _gewählte_Richtung
        End Get
    End Property

    Public ReadOnly Property Gewählter_Modus As frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten
        Get
            ' The index is converted straight to the enum, so the combobox item order must match
            ' the enum values (0 north, 1 sun, 2 sun plus 180, 3 arbitrary axis).
            Return cmbAbsteckmodus.SelectedIndex
        End Get
    End Property

#End Region

    Sub New(ByVal Modus As frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten, ByVal Richtung As Double, ByVal GPS_Form As frmGPS_Messung)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        Call Funktionen.Skalieren(Me, 0, 0)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _GPS_Form = GPS_Form

        _gewählte_Richtung = Richtung
        cmbAbsteckmodus.SelectedIndex = Modus

        Call Update_Image_zu_Absteckungsmodus()
        ' Shows the initial direction; a value of 0 is displayed as "-".
        Call Update_Richtungsanzeige_beliebige_Achse(Richtung)
    End Sub

    Public Sub Start()
        cmbAbsteckmodus.SetFocus()
    End Sub

    ''' <summary>
    ''' e is ByRef so that Handled reaches the caller: Esc (27) cancels, and Enter (13) advances
    ''' focus unless a combobox item with a closed list is selected, which keeps the key.
    ''' </summary>
    Public Sub KeyPress(ByVal sender As Object, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(27) Then
            e.Handled = True
            Call cmdAbbrechen_Click(Nothing, Nothing)
        End If

        If e.KeyChar = Chr(13) Then      'Enter abfangen
            If DetailView1.Focused Then
                If Not (Funktionen.Detailview_Combobox_selektiert(DetailView1)) OrElse CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    e.Handled = True
                    Call nächstes_Control()
                End If
            End If
        End If
    End Sub

    Public Sub KeyDown(ByVal sender As Object, ByRef e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode <> System.Windows.Forms.Keys.Tab Then
            ' A key mapped to Tab in the keyboard layout is resent as a real Tab (with Shift if
            ' held); the real Tab is excluded above, and Exit Sub stops it from being handled a
            ' second time below.
            If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_TAB Then
                e.Handled = True
                If e.Shift Then
                    Funktionen.SendKeys("+{TAB}")
                Else
                    Funktionen.SendKeys("{TAB}")
                End If
                Exit Sub
            End If
        End If

        If Globale_Objekte.Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Globale_Objekte.Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' F10 confirms only while OK is enabled.
            If cmdOK.Enabled Then Call cmdOK_Click(cmdOK, New EventArgs)
        Else
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then

                ' With an open combobox list, Down stays in the list instead of moving focus.
                If DetailView1.Focused AndAlso e.KeyCode = Keys.Down AndAlso Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    ' Liste ist offen dann drauf lassen
                Else
                    Call nächstes_Control()
                    e.Handled = True
                End If
            End If


            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                If DetailView1.Focused AndAlso e.KeyCode = Keys.Up AndAlso Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                    'Liste ist offen dann drauf lassen
                Else
                    Call vorheriges_Control()
                    e.Handled = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Ring order is combobox, P1, P2, OK, Cancel, then back to the combobox; when the measure
    ''' buttons are disabled (any mode but 3), the combobox jumps straight to OK. Combobox focus is
    ''' detected through DetailView1.SelectedItem, not Focused.
    ''' </summary>
    Private Sub nächstes_Control()
        If cmdOK.Focused Then
            cmdAbbrechen.Focus()
        ElseIf cmdAbbrechen.Focused Then
            cmbAbsteckmodus.SetFocus()
        ElseIf DetailView1.SelectedItem Is cmbAbsteckmodus Then
            If cmd_Messen_P1.Enabled = True Then
                cmd_Messen_P1.Focus()
            Else
                cmdOK.Focus()
            End If
        ElseIf cmd_Messen_P1.Focused Then
            cmd_Messen_P2.Focus()
        ElseIf cmd_Messen_P2.Focused Then
            cmdOK.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Reverse of nächstes_Control; OK skips back to the combobox when P2 is disabled.
    ''' </summary>
    Private Sub vorheriges_Control()
        If cmdOK.Focused Then
            If cmd_Messen_P2.Enabled Then
                cmd_Messen_P2.Focus()
            Else
                cmbAbsteckmodus.SetFocus()
            End If
        ElseIf cmdAbbrechen.Focused Then
            cmdOK.Focus()
        ElseIf DetailView1.SelectedItem Is cmbAbsteckmodus Then
            cmdAbbrechen.Focus()
        ElseIf cmd_Messen_P1.Focused Then
            cmbAbsteckmodus.SetFocus()
        ElseIf cmd_Messen_P2.Focused Then
            cmd_Messen_P1.Focus()
        End If
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmd_Messen_P1_Click(sender As Object, e As EventArgs) Handles cmd_Messen_P1.Click
        Funktionen.Cursor_Waitcursor()
        _P1 = _GPS_Form.ermittle_Koordinaten_zu_aktueller_Position(0)
        Funktionen.Cursor_Default()

        ' X = 0.0 is treated as no fix, and the point is cleared so Berechne_Richtung counts it as
        ' unmeasured.
        If _P1 Is Nothing OrElse _P1.X = 0.0 Then
            Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine aktuelle Koordinate empfangen!" & System.Environment.NewLine & System.Environment.NewLine & "Bitte prüfen Sie die Verbindung zur Antenne.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            _P1 = Nothing
        Else
            Call Berechne_Richtung()
            cmd_Messen_P2.Focus()
        End If
    End Sub

    Private Sub cmd_Messen_P2_Click(sender As Object, e As EventArgs) Handles cmd_Messen_P2.Click
        Funktionen.Cursor_Waitcursor()
        _P2 = _GPS_Form.ermittle_Koordinaten_zu_aktueller_Position(0)
        Funktionen.Cursor_Default()

        If _P2 Is Nothing OrElse _P2.X = 0.0 Then
            Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine aktuelle Koordinate empfangen!" & System.Environment.NewLine & System.Environment.NewLine & "Bitte prüfen Sie die Verbindung zur Antenne.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            _P2 = Nothing
        Else
            Call Berechne_Richtung()
            ' If the start point is still missing, focus goes to P1 so it can be measured next.
            If _P1 Is Nothing Then
                cmd_Messen_P1.Focus()
            Else
                cmdOK.Focus()
            End If
        End If
    End Sub

    Private Sub Berechne_Richtung()
        Dim strf As Double
        Dim Richtung As Double

        ' With neither point measured, nothing changes and the previous direction and text remain.
        If (Not _P1 Is Nothing) OrElse Not _P2 Is Nothing Then
            If (Not _P1 Is Nothing AndAlso Not _P2 Is Nothing) Then
                ' Passes Y before X for P1 then P2, giving the direction from start to end; strf
                ' is not used afterwards.
                Funktionen.Richtungswinkel(strf, Richtung, _P1.Y, _P1.X, _P2.Y, _P2.X, False, Double.MaxValue)
                _gewählte_Richtung = Global.NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Richtung)

                Call Update_Richtungsanzeige_beliebige_Achse(_gewählte_Richtung)
            Else
                ' With only one point, the display asks for the missing one and _gewählte_Richtung
                ' keeps its old value.
                If _P1 Is Nothing Then
                    Call Update_Richtungsanzeige_beliebige_Achse(0, "bitte Start messen")
                Else
                    Call Update_Richtungsanzeige_beliebige_Achse(0, "bitte Ende messen")
                End If

            End If
        End If
    End Sub


    Private Sub cmbAbsteckmodus_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbAbsteckmodus.Changed
        ' Only index 3 (arbitrary axis) enables the description, the direction line and both
        ' measure buttons.
        itmBeschreibung.Enabled = (cmbAbsteckmodus.SelectedIndex = 3)
        itmRichtung_berechnet.Enabled = (cmbAbsteckmodus.SelectedIndex = 3)
        cmd_Messen_P1.Enabled = (cmbAbsteckmodus.SelectedIndex = 3)
        cmd_Messen_P2.Enabled = (cmbAbsteckmodus.SelectedIndex = 3)
        itmRichtung_berechnet.LabelForeColor = If(itmRichtung_berechnet.Enabled, Color.Black, DetailView1.DisabledForeColor)

        Call Update_Image_zu_Absteckungsmodus()
        DetailView1.Refresh()
    End Sub

#Region "Routinen"
    Private Sub Update_Image_zu_Absteckungsmodus()
        ' Errors while loading the image are swallowed so the dialog keeps working; an index
        ' outside 0–3 leaves the previous image.
        Try
            Select Case cmbAbsteckmodus.SelectedIndex
                Case 0 ' Norden
                    Me.picAbsteckmodus.Image = My.Resources.Resources.icon_GPS_Abst_Nord_128
                Case 1 ' Sonne
                    Me.picAbsteckmodus.Image = My.Resources.Resources.icon_GPS_Abst_Sonne_128
                Case 2 ' Sonne + 180
                    Me.picAbsteckmodus.Image = My.Resources.Resources.icon_GPS_Abst_Sonne180_128
                Case 3 ' beliebige Achse
                    Me.picAbsteckmodus.Image = My.Resources.Resources.icon_GPS_Abst_Achse_128
            End Select
            Me.picAbsteckmodus.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A non-empty Hinweis replaces the number. Otherwise 123.456 displays as "Richtung berechnet:
    ''' 123.5 gon", while exactly 0 shows "-", just like an unset direction.
    ''' </summary>
    Private Sub Update_Richtungsanzeige_beliebige_Achse(ByVal Richtung As Double, Optional ByVal Hinweis As String = "")
        itmRichtung_berechnet.Text = "Richtung berechnet: "
        If (Hinweis = "") Then
            If Richtung = 0 Then
                itmRichtung_berechnet.Text &= "-"
            Else
                itmRichtung_berechnet.Text &= Richtung.ToString("0.0") & " gon"
            End If

        Else
            itmRichtung_berechnet.Text &= Hinweis

        End If
    End Sub

#End Region

End Class
