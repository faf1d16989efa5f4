Imports Renvaren.Controls.DetailView

Partial Public Class frmPunktmatrix
    Inherits MideVo_Controls.Form

    ''' <summary>A press on a toolbar button held this long counts as its right click.</summary>
    Private Const Haltezeit_Rechtsklick_ms As Integer = 800

#Region "Laden, Tasten"

    Private Sub frmPunktmatrix_Load(sender As Object, e As EventArgs) Handles Me.Load
        KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        myMDIParentform.Tastatur_anzeigen(False)
        cmdLinie_PLUS.Rechtsklick_möglich = True
        cmdLinie_MINUS.Rechtsklick_möglich = True
        cmdPositionAktuell.Rechtsklick_möglich = True
        Einstellungen_anzeigen()
        Toolbar_Buttons_anzeigen(0)
        Maßstab_aktualisieren()
        ' The graphic opens on the middle of the project.
        picGrafik.CtrlPunktmatrix1.Zentriere_Mittelpunkt_der_Grafik()
    End Sub

    Private Sub frmPunktmatrix_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible AndAlso Not PanelEinstellungen.Visible Then picGrafik.Focus()
    End Sub

    ''' <summary>
    ''' Escape closes the settings or the graphic, +/- zoom, Enter takes the picked point, the arrow
    ''' keys scroll by a tenth of the view.
    ''' </summary>
    Private Sub frmPunktmatrix_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If PanelEinstellungen.Visible Then
            If e.KeyCode = Keys.Escape Then e.Handled = True : cmdEinstellungen_Abbrechen_Click(cmdEinstellungen_Abbrechen, EventArgs.Empty)
            Exit Sub
        End If
        Dim tp = picGrafik.Panel1
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                cmdZurück_Click(cmdZurück, EventArgs.Empty)
            Case Keys.Add, Keys.Oemplus
                e.Handled = True
                cmdZoomPlus_Click(cmdZoomPlus, EventArgs.Empty)
            Case Keys.Subtract, Keys.OemMinus
                e.Handled = True
                cmdZoomMinus_Click(cmdZoomMinus, EventArgs.Empty)
            Case Keys.Enter
                If cmdHinzu.Visible AndAlso cmdHinzu.Enabled Then
                    e.Handled = True
                    cmdHinzu_Click(cmdHinzu, EventArgs.Empty)
                End If
            Case Keys.Left, Keys.Right
                e.Handled = True
                tp.Scrolling_X = Math.Max(0, tp.Scrolling_X + If(e.KeyCode = Keys.Left, -1, 1) * picGrafik.Width \ 10)
            Case Keys.Up, Keys.Down
                e.Handled = True
                tp.Scrolling_Y = Math.Max(0, tp.Scrolling_Y + If(e.KeyCode = Keys.Up, -1, 1) * picGrafik.Height \ 10)
        End Select
    End Sub

    ''' <summary>The characters of the keys KeyDown has handled do not reach the controls.</summary>
    Private Sub frmPunktmatrix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If PanelEinstellungen.Visible Then Exit Sub
        If e.KeyChar = "+"c OrElse e.KeyChar = "-"c OrElse e.KeyChar = ChrW(Keys.Escape) OrElse e.KeyChar = ChrW(Keys.Enter) Then e.Handled = True
    End Sub

    Private Sub frmPunktmatrix_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If PanelEinstellungen.Visible Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape, Keys.Add, Keys.Oemplus, Keys.Subtract, Keys.OemMinus, Keys.Left, Keys.Right, Keys.Up, Keys.Down
                e.Handled = True
        End Select
    End Sub

    Private Sub frmPunktmatrix_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If PanelEinstellungen.Visible Then Exit Sub
        If e.Delta > 0 Then
            cmdZoomPlus_Click(cmdZoomPlus, EventArgs.Empty)
        ElseIf e.Delta < 0 Then
            cmdZoomMinus_Click(cmdZoomMinus, EventArgs.Empty)
        End If
    End Sub

#End Region

#Region "Werkzeugleiste"

    ''' <summary>
    ''' The buttons stand in two pages on the right edge: page 0 zoom, pick and back, page 1
    ''' settings, lines, calculation zoom, position and point numbers.
    ''' </summary>
    Private Sub Toolbar_Buttons_anzeigen(ByVal Seite As Integer)
        Dim Seite0 As Boolean = (Seite = 0)
        cmdZoomAusgang.Visible = Seite0
        cmdZoomPlus.Visible = Seite0
        cmdZoomMinus.Visible = Seite0
        cmdZoomBereich.Visible = Seite0
        cmdHinzu.Visible = Seite0 AndAlso _Punktwahl_Modus
        cmdZurück.Visible = Seite0
        cmdToolbar_unten.Visible = Seite0

        cmdEinstellungen.Visible = Not Seite0
        cmdLinie_PLUS.Visible = Not Seite0
        cmdLinie_MINUS.Visible = Not Seite0
        cmdBerechnungszoom.Visible = Not Seite0 AndAlso cmdBerechnungszoom.Enabled
        cmdPositionAktuell.Visible = Not Seite0
        cmdPunktnummern.Visible = Not Seite0
        cmdToolbar_oben.Visible = Not Seite0
    End Sub

    Private Sub cmdToolbar_oben_Click(sender As Object, e As EventArgs) Handles cmdToolbar_oben.Click
        Toolbar_Buttons_anzeigen(0)
    End Sub

    Private Sub cmdToolbar_unten_Click(sender As Object, e As EventArgs) Handles cmdToolbar_unten.Click
        Toolbar_Buttons_anzeigen(1)
    End Sub

    ''' <summary>Shows the ground length of the scale bar, e.g. "25 m" or "1,2 km".</summary>
    Public Sub Maßstab_aktualisieren()
        Dim Meter As Double = picGrafik.CtrlPunktmatrix1.Maßstab_je_Pixel * CtrlMaßstab1.Width
        If Double.IsNaN(Meter) OrElse Double.IsInfinity(Meter) OrElse Meter <= 0 Then
            CtrlMaßstab1.Maßstab_Text = ""
        ElseIf Meter >= 1000 Then
            CtrlMaßstab1.Maßstab_Text = (Meter / 1000).ToString("0.0") & " km"
        ElseIf Meter >= 10 Then
            CtrlMaßstab1.Maßstab_Text = Meter.ToString("0") & " m"
        Else
            CtrlMaßstab1.Maßstab_Text = Meter.ToString("0.00") & " m"
        End If
    End Sub

    Private Sub cmdPunktnummern_Click(sender As Object, e As EventArgs) Handles cmdPunktnummern.Click
        picGrafik.CtrlPunktmatrix1.Punktnummern_anzeigen = Not picGrafik.CtrlPunktmatrix1.Punktnummern_anzeigen
        chkPNR_Anzeigen.Checked = picGrafik.CtrlPunktmatrix1.Punktnummern_anzeigen
        picGrafik.CtrlPunktmatrix1.Invalidate()
    End Sub

    Private Sub cmdBerechnungszoom_CheckStateChanged(sender As Object, e As EventArgs) Handles cmdBerechnungszoom.CheckStateChanged
        If cmdBerechnungszoom.Checked Then
            picGrafik.CtrlPunktmatrix1.Berechnungszoom_durchführen()
        Else
            picGrafik.CtrlPunktmatrix1.Berechnungszoom_Linien_ausblenden()
        End If
        Maßstab_aktualisieren()
        picGrafik.CtrlPunktmatrix1.Invalidate()
    End Sub

    Private Sub cmdZurück_Click(sender As Object, e As EventArgs) Handles cmdZurück.Click
        Close()
    End Sub

#End Region

#Region "Linien und aktuelle Position (kurzer Druck schaltet, langer Druck = Rechtsklick)"

    Private Sub cmdLinie_PLUS_Checked(ByVal Aktiv As Boolean)
        cmdLinie_PLUS.Checked = Aktiv
        picGrafik.CtrlPunktmatrix1.Linienmodus_hinzu = Aktiv
        picGrafik.CtrlPunktmatrix1.Linienart_aktuell_bei_Hinzu = _Linienart_aktuell
        If Aktiv Then cmdLinie_MINUS_Checked(False)
        If Aktiv OrElse Not cmdLinie_MINUS.Checked Then picGrafik.CtrlPunktmatrix1.Punktsuche()
    End Sub

    Private Sub cmdLinie_MINUS_Checked(ByVal Aktiv As Boolean)
        cmdLinie_MINUS.Checked = Aktiv
        picGrafik.CtrlPunktmatrix1.Linienmodus_löschen = Aktiv
        If Aktiv Then
            cmdLinie_PLUS.Checked = False
            picGrafik.CtrlPunktmatrix1.Liniensuche()
        Else
            picGrafik.CtrlPunktmatrix1.Punktsuche()
        End If
    End Sub

    Private Sub cmdLinie_PLUS_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdLinie_PLUS.MouseDown
        s_Linie_PLUS_MouseDown.Restart()
    End Sub

    Private Sub cmdLinie_PLUS_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdLinie_PLUS.MouseUp
        s_Linie_PLUS_MouseDown.Stop()
        If s_Linie_PLUS_MouseDown.ElapsedMilliseconds < Haltezeit_Rechtsklick_ms Then cmdLinie_PLUS_Checked(Not cmdLinie_PLUS.Checked)
    End Sub

    ''' <summary>Chooses the kind of line that the add mode draws.</summary>
    Private Sub cmdLinie_PLUS_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdLinie_PLUS.Rechtsklick
        Dim Linienart As String = Linienart_auswählen("Linienart auswählen", _Linienart_aktuell)
        If Linienart <> String.Empty Then
            _Linienart_aktuell = Linienart
            cmdLinie_PLUS_Checked(True)
        End If
    End Sub

    Private Sub cmdLinie_MINUS_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdLinie_MINUS.MouseDown
        s_Linie_MINUS_MouseDown.Restart()
    End Sub

    Private Sub cmdLinie_MINUS_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdLinie_MINUS.MouseUp
        s_Linie_MINUS_MouseDown.Stop()
        If s_Linie_MINUS_MouseDown.ElapsedMilliseconds < Haltezeit_Rechtsklick_ms Then cmdLinie_MINUS_Checked(Not cmdLinie_MINUS.Checked)
    End Sub

    ''' <summary>Brings back the line deleted last.</summary>
    Private Sub cmdLinie_MINUS_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdLinie_MINUS.Rechtsklick
        picGrafik.CtrlPunktmatrix1.Rückgängig_letzte_gelöschte_Linie()
    End Sub

    Private Sub cmdPositionAktuell_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdPositionAktuell.MouseDown
        s_PositionAktuell_MouseDown.Restart()
    End Sub

    ''' <summary>Shows the current GNSS position while the receiver is connected (or data come from a file).</summary>
    Private Sub cmdPositionAktuell_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdPositionAktuell.MouseUp
        s_PositionAktuell_MouseDown.Stop()
        If s_PositionAktuell_MouseDown.ElapsedMilliseconds >= Haltezeit_Rechtsklick_ms Then Exit Sub
        cmdPositionAktuell.Checked = Not cmdPositionAktuell.Checked
        picGrafik.CtrlPunktmatrix1.aktuelle_Position_anzeigen = cmdPositionAktuell.Checked AndAlso ((GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden) OrElse GPS_Daten_werden_aus_Datei_eingelesen)
    End Sub

    ''' <summary>Switches whether the view follows the current position.</summary>
    Private Sub cmdPositionAktuell_Rechtsklick(sender As MideVo_Controls.ImageButton_MideVo) Handles cmdPositionAktuell.Rechtsklick
        picGrafik.CtrlPunktmatrix1.aktuelle_Position_verfolgen = Not picGrafik.CtrlPunktmatrix1.aktuelle_Position_verfolgen
    End Sub

#End Region

#Region "Punktwahl"

    ''' <summary>Asks for the point at the current position: the add button shows its label (e.g. "M1").</summary>
    Private Sub Punktwahl_Wähle_nächsten_Punkt()
        _zuletzt_gewählter_Punkt = Nothing
        cmdHinzu.Enabled = False
        If _Hinzu_Button_Beschriftungen IsNot Nothing AndAlso _Punktwahl_Aktuelle_Position < _Hinzu_Button_Beschriftungen.Length Then
            cmdHinzu.Text = _Hinzu_Button_Beschriftungen(_Punktwahl_Aktuelle_Position)
        Else
            cmdHinzu.Text = CStr(_Punktwahl_Aktuelle_Position + 1)
        End If
        LabelPNR.Text = ""
    End Sub

    ''' <summary>Adds a point chosen before (by its number) to the picked points, as if it had been tapped.</summary>
    Public Sub Punktwahl_Gewählten_Punkt_hinzufügen(ByVal PNR As String)
        If PNR Is Nothing Then Exit Sub
        For Each P As Punktmatrix.Punkt In picGrafik.CtrlPunktmatrix1.Punkte
            If P.Punktnummer = PNR.Trim Then
                _Punktwahl_Gewählte_Punkte.Add(New Gewählter_Punkt With {.eg = P, .ist_Altpunkt = P.ist_ALT_Punkt AndAlso Not P.ist_NEU_Punkt})
                picGrafik.CtrlPunktmatrix1.Punktwahl_bisher_selektiert_IDs.Add(P.PunktID)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the tapped point at the current position. A point with an old and a new position is
    ''' taken as old or new as "Alt/Neu Vorwahl" says (or as the user answers). When the last point
    ''' is taken the graphic closes.
    ''' </summary>
    Private Sub cmdHinzu_Click(sender As Object, e As EventArgs) Handles cmdHinzu.Click
        If Not _Punktwahl_Modus OrElse _zuletzt_gewählter_Punkt Is Nothing Then Exit Sub
        Dim P As Punktmatrix.Punkt = _zuletzt_gewählter_Punkt
        Dim ist_Alt As Boolean = P.ist_ALT_Punkt AndAlso Not P.ist_NEU_Punkt
        If P.hat_ALT_und_NEU_Lage Then
            Select Case cmbAltNeu_Vorwahl.SelectedIndex
                Case 0 : ist_Alt = True
                Case 1 : ist_Alt = False
                Case Else
                    ist_Alt = (Messagebox_mit_Auswahlliste_anzeigen("Punkt " & P.Punktnummer & ": welche Lage verwenden?", 0, New String() {"alt", "neu"}, 0) = 0)
            End Select
        End If
        Dim Gewählt As New Gewählter_Punkt With {.eg = P, .ist_Altpunkt = ist_Alt}
        If _Punktwahl_Aktuelle_Position < _Punktwahl_Gewählte_Punkte.Count Then
            _Punktwahl_Gewählte_Punkte(_Punktwahl_Aktuelle_Position) = Gewählt
            picGrafik.CtrlPunktmatrix1.Punktwahl_bisher_selektiert_IDs(_Punktwahl_Aktuelle_Position) = P.PunktID
        Else
            _Punktwahl_Gewählte_Punkte.Add(Gewählt)
            picGrafik.CtrlPunktmatrix1.Punktwahl_bisher_selektiert_IDs.Add(P.PunktID)
        End If
        _Punktwahl_Aktuelle_Position += 1
        picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen()
        If _Punktwahl_Aktuelle_Position >= _Punktwahl_Anzahl Then
            DialogResult = DialogResult.OK
            Close()
        Else
            Punktwahl_Wähle_nächsten_Punkt()
        End If
    End Sub

    Private Sub picGrafik_Punkt_gewählt(P As Punktmatrix.Punkt, Punkte_im_Umkreis As List(Of Punktmatrix.Punkt)) Handles picGrafik.Punkt_gewählt
        _zuletzt_gewählter_Punkt = P
        _Punktwahl_Punkte_im_Umkreis = Punkte_im_Umkreis
        LabelPNR.Text = P.Punktnummer & If(Punkte_im_Umkreis IsNot Nothing AndAlso Punkte_im_Umkreis.Count > 0, " (+" & Punkte_im_Umkreis.Count & ")", "")
        If _Punktwahl_Modus Then
            cmdHinzu.Enabled = True
            ' Only the point of the current position stays marked beside the points taken already.
            For Each Q As Punktmatrix.Punkt In picGrafik.CtrlPunktmatrix1.Punkte
                If Q IsNot P AndAlso Q.Markiert_readonly AndAlso Not picGrafik.CtrlPunktmatrix1.Punktwahl_bisher_selektiert_IDs.Contains(Q.PunktID) Then Q.Markiert = False
            Next
        End If
    End Sub

    Private Sub picGrafik_Punkt_abgewählt(P As Punktmatrix.Punkt) Handles picGrafik.Punkt_abgewählt
        If P Is _zuletzt_gewählter_Punkt Then
            _zuletzt_gewählter_Punkt = Nothing
            LabelPNR.Text = ""
            cmdHinzu.Enabled = False
        End If
    End Sub

    Private Sub picGrafik_Linie_gewählt(L As Punktmatrix.Linie) Handles picGrafik.Linie_gewählt
        LabelPNR.Text = L.Punkt_1_Nummer & " - " & L.Punkt_2_Nummer & If(L.Art <> "", " (" & L.Art & ")", "")
    End Sub

    Private Sub picGrafik_Linie_abgewählt(L As Punktmatrix.Linie) Handles picGrafik.Linie_abgewählt
        LabelPNR.Text = ""
    End Sub

    ''' <summary>A tap on the shown number brings that point into view.</summary>
    Private Sub LabelPNR_Click(sender As Object, e As EventArgs) Handles LabelPNR.Click
        If _zuletzt_gewählter_Punkt IsNot Nothing Then picGrafik.CtrlPunktmatrix1.Springe_zu_PNR(_zuletzt_gewählter_Punkt.Punktnummer, False)
    End Sub

#End Region

#Region "Berechnungszoom"

    ''' <summary>The points of the calculation the graphic was opened for; the calculation zoom button appears.</summary>
    Public Sub Berechnungszoom_initialisiere_Punkte(ByVal PNR As List(Of String))
        picGrafik.CtrlPunktmatrix1.Berechnungszoom_initialisiere_Punkte(PNR.ToArray)
        Berechnungszoom_einschalten()
    End Sub

    Public Sub Berechnungszoom_initialisiere_Linien(ByVal Linienliste As List(Of Punktmatrix.Linie), ByVal Berechnungsart As Berechnung.Typdefinitionen, Optional ByVal Berechnungsdaten As List(Of Object) = Nothing)
        picGrafik.CtrlPunktmatrix1.Berechnungszoom_initialisiere_Linien(Linienliste, Berechnungsart, Berechnungsdaten)
        Berechnungszoom_einschalten()
    End Sub

    Public Sub Berechungszoom_initialisiere_Punktcodes(ByVal PNR_und_Punktcode As List(Of PNR_und_Punktcode))
        picGrafik.CtrlPunktmatrix1.Berechungszoom_initialisiere_Punktcodes(PNR_und_Punktcode)
    End Sub

    Private Sub Berechnungszoom_einschalten()
        cmdBerechnungszoom.Enabled = True
        cmdBerechnungszoom.Checked = True
    End Sub

#End Region

#Region "Einstellungen und Punktsuche"

    ''' <summary>Puts the graphic's current settings into the settings page.</summary>
    Private Sub Einstellungen_anzeigen()
        With picGrafik.CtrlPunktmatrix1
            chkPNR_Anzeigen.Checked = .Punktnummern_anzeigen
            chkPNR_Kürzen.Checked = .Punktnummern_Anzahl_Stellen > 0
            txtPNR_Anzahl_Stellen.Value = If(.Punktnummern_Anzahl_Stellen > 0, .Punktnummern_Anzahl_Stellen, 4)
            txtPNR_Anzahl_Stellen.Enabled = chkPNR_Kürzen.Checked
            chkLinien_Anzeigen.Checked = .Linien_anzeigen
            chkBeschriftungen_Anzeigen.Checked = .Beschriftungen_anzeigen
            chkFlächen_Anzeigen.Checked = .Flächen_anzeigen
            chkKMQGitter.Checked = .Gitter_anzeigen
            chkAnzeigen_Alt.Checked = .Altpunkte_anzeigen
            chkAnzeigen_Neu.Checked = .Neupunkte_anzeigen
            cmbAltbestand.SelectedIndex = CInt(.AltbestandAnzeige)
            chkAlternative_LSTs.Checked = .auch_alternative_LSTs_verwenden
            chkBerechnungspunkteMarkieren.Checked = .Berechnungspunkte_markieren
        End With
        If cmbAltNeu_Vorwahl.SelectedIndex < 0 Then cmbAltNeu_Vorwahl.SelectedIndex = 0
    End Sub

    Private Sub cmdEinstellungen_Click(sender As Object, e As EventArgs) Handles cmdEinstellungen.Click
        Einstellungen_anzeigen()
        PanelEinstellungen.Visible = True
        PanelEinstellungen.BringToFront()
    End Sub

    Private Sub PanelEinstellungen_VisibleChanged(sender As Object, e As EventArgs) Handles PanelEinstellungen.VisibleChanged
        ' While the settings are open the graphic's buttons rest.
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is MideVo_Controls.ImageButton_MideVo Then ctrl.Enabled = Not PanelEinstellungen.Visible
        Next
        If PanelEinstellungen.Visible Then
            DetailView1.Focus()
        Else
            cmdHinzu.Enabled = _zuletzt_gewählter_Punkt IsNot Nothing
            picGrafik.Focus()
        End If
    End Sub

    Private Sub cmdEinstellungen_Abbrechen_Click(sender As Object, e As EventArgs) Handles cmdEinstellungen_Abbrechen.Click
        PanelEinstellungen.Visible = False
    End Sub

    ''' <summary>
    ''' Applies the settings and rebuilds the graphic; a point chosen in the search list is brought
    ''' into view and marked.
    ''' </summary>
    Private Sub cmdEinstellungen_OK_Click(sender As Object, e As EventArgs) Handles cmdEinstellungen_OK.Click
        With picGrafik.CtrlPunktmatrix1
            Dim LSTs_geändert As Boolean = (.auch_alternative_LSTs_verwenden <> chkAlternative_LSTs.Checked)
            .Punktnummern_anzeigen = chkPNR_Anzeigen.Checked
            .Punktnummern_Anzahl_Stellen = If(chkPNR_Kürzen.Checked, CInt(txtPNR_Anzahl_Stellen.Value), 0)
            .Linien_anzeigen = chkLinien_Anzeigen.Checked
            .Beschriftungen_anzeigen = chkBeschriftungen_Anzeigen.Checked
            .Flächen_anzeigen = chkFlächen_Anzeigen.Checked
            .Gitter_anzeigen = chkKMQGitter.Checked
            .Altpunkte_anzeigen = chkAnzeigen_Alt.Checked
            .Neupunkte_anzeigen = chkAnzeigen_Neu.Checked
            .AltbestandAnzeige = CType(Math.Max(0, cmbAltbestand.SelectedIndex), ctrlPunktmatrix_Basis.eAltbestandAnzeige)
            .auch_alternative_LSTs_verwenden = chkAlternative_LSTs.Checked
            .Berechnungspunkte_markieren = chkBerechnungspunkteMarkieren.Checked
            If LSTs_geändert Then .Punkte_aus_Punktspeicher_ermitteln = True
            .Anzeige_neu_aufbauen(True)
        End With
        ' The search list is asked while the settings still show (hidden with them, it is never visible).
        If lvPNR_Suche.Visible AndAlso lvPNR_Suche.SelectedItems.Count > 0 Then
            picGrafik.CtrlPunktmatrix1.Springe_zu_PNR(lvPNR_Suche.SelectedItems(0).Text, True)
        End If
        PanelEinstellungen.Visible = False
        Maßstab_aktualisieren()
    End Sub

    Private Sub chkPNR_Kürzen_Changed(sender As Object, e As ItemEventArgs) Handles chkPNR_Kürzen.Changed
        txtPNR_Anzahl_Stellen.Enabled = chkPNR_Kürzen.Checked
    End Sub

    ''' <summary>The search list shows on the search page only.</summary>
    Private Sub DetailView1_PageChanged(sender As Object, e As EventArgs) Handles DetailView1.PageChanged
        lvPNR_Suche.Visible = (DetailView1.CurrentPageIndex = DetailView1.Pages.Count - 1) AndAlso lvPNR_Suche.Enabled
        If lvPNR_Suche.Visible Then lvPNR_Suche.BringToFront()
    End Sub

    Private Sub lvPNR_Suche_EnabledChanged(sender As Object, e As EventArgs) Handles lvPNR_Suche.EnabledChanged
        lvPNR_Suche.Visible = lvPNR_Suche.Enabled AndAlso DetailView1.CurrentPageIndex = DetailView1.Pages.Count - 1
        If lvPNR_Suche.Enabled AndAlso lvPNR_Suche.Items.Count > 0 Then lvPNR_Suche.Items(0).Selected = True
    End Sub

    ''' <summary>Lists the graphic's points whose number begins with the text typed (at most 200).</summary>
    Private Sub txtPNR_Suche_Changed(sender As Object, e As ItemEventArgs) Handles txtPNR_Suche.Changed
        Dim Suchtext As String = If(txtPNR_Suche.Text, "").Trim
        lvPNR_Suche.BeginUpdate()
        lvPNR_Suche.Items.Clear()
        If Suchtext <> "" Then
            For Each P As Punktmatrix.Punkt In picGrafik.CtrlPunktmatrix1.Punkte
                If P.Punktnummer IsNot Nothing AndAlso P.Punktnummer.StartsWith(Suchtext, StringComparison.OrdinalIgnoreCase) Then
                    lvPNR_Suche.Items.Add(New ListViewItem(New String() {P.Punktnummer, P.LST}))
                    If lvPNR_Suche.Items.Count >= 200 Then Exit For
                End If
            Next
        End If
        lvPNR_Suche.EndUpdate()
        lvPNR_Suche.Enabled = lvPNR_Suche.Items.Count > 0
        lvPNR_Suche_EnabledChanged(lvPNR_Suche, EventArgs.Empty)
    End Sub

#End Region

End Class
