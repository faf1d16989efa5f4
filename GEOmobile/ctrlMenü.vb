Public Class ctrlMenü
    'Eigenschaften
    Public Event Menüpunkt_gewählt(sender As Object, e As EventArgs)
    Private _Hauptmenüpunkte As New List(Of MenüPunkt)
    Private _Hauptmenüpunkt_Index As Integer = 0    'Welcher Hauptmenüpunkt wird momentan gezeichnet
    Private _Gedrückt_Abfolge As String = String.Empty
    Private _StopWatch_KeyDown As New Stopwatch
    Private _Menüwechsel_weitergesprungen As Boolean
    Private _Menüwechsel_läuft As Boolean
    Private _GrafikMenü As DataGridViewTriState = DataGridViewTriState.NotSet
    Private _Grafikmenü_gewählter_Menüpunkt As Integer = 0

    'Die maximale Anzahl an Menüpunkten pro Seite, die Anzeige wird somit auf ganze Bildschirm genutzt - erst wenn mehr Menüpunkte erscheinen wird geblättert
    Public Shared ReadOnly Property maximal_anzuzeigende_Items() As Integer
        Get
            Dim Adresse As Integer = 0
            ' 16 rows in portrait and 11 in landscape, before the list starts scrolling.
            If Funktionen.ist_Hochformat_Bildschirm Then
                Adresse = 16
            Else
                Adresse = 11
            End If

            Return Adresse
        End Get
    End Property

    Private Sub ctrlMenü_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Menü_LostFocus()
    End Sub

    Private Sub ctrlMenü_Menüpunkt_gewählt() Handles Me.Menüpunkt_gewählt
        Menü_LostFocus()
    End Sub

    '''<summary>Gibt den aktuell gewählten Menüpunkt zurück</summary>
    Public Function Gewählter_Menüpunkt() As MenüPunkt
        Try
            ' In the tile view the selection is the index stored by the last tile click. The list
            ' selection is not used there.
            If GrafikMenü Then
                Return _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte(_Grafikmenü_gewählter_Menüpunkt)

            ElseIf AdvancedList1.SelectedRow IsNot Nothing Then
                Return _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte(AdvancedList1.SelectedRow.Index)

            Else
                'Haut nicht hin, wenn der Mittelstern auf dem Desktop hier immer ausgewählt bleibt...
                Return _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte(0)
            End If


        Catch ex As Exception
            ' Any failure, such as having no main menus, is logged and returns Nothing, so callers
            ' must handle Nothing.
            Funktionen.Fehler_Log_Datei_schreiben(ex, "", False)
            Return Nothing
        End Try
    End Function


    Private Sub AdvancedList1_DoubleClick(sender As Object, e As EventArgs) Handles AdvancedList1.DoubleClick
        RaiseEvent Menüpunkt_gewählt(Nothing, Nothing)
    End Sub

    Public Overrides ReadOnly Property Focused As Boolean
        Get
            ' Counts as focused while the inner list has the focus.
            Return MyBase.Focused OrElse AdvancedList1.Focused
        End Get
    End Property

    Private Sub UiListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles AdvancedList1.KeyDown
        Dim i As Integer

        ' Marked handled so that the form does not switch the menu a second time.
        If e.KeyValue = Keys.Left OrElse e.KeyValue = Keys.Right Then
            'Event beim Rumdarauflatschen nicht nochmal werfen, wird oben in der Form schon abgefangen
            e.Handled = True

            Menü_wechseln(e.KeyValue = Keys.Right)
            Exit Sub
        ElseIf e.KeyValue = Keys.Up Then
            e.Handled = True
            Tastendruck_in_nächste_Zeile_springen(True)
            Exit Sub
        ElseIf e.KeyValue = Keys.Down Then
            e.Handled = True
            Tastendruck_in_nächste_Zeile_springen(False)
            Exit Sub
        ElseIf e.KeyValue = Keys.Enter Then
            e.Handled = True
            RaiseEvent Menüpunkt_gewählt(Nothing, Nothing)
            Exit Sub
        End If

        'Die normalen Buchstaben auf der Tastatur (Nur Zahlen drücken, sonst gibt es Problem mit Menüpunkthierarchien
        If e.KeyValue >= Keys.D0 AndAlso e.KeyValue <= Keys.D9 Then
            ' A digit beyond the row count is marked handled but is still collected.
            If e.KeyValue - Keys.D0 > AdvancedList1.DataRows.Count Then e.Handled = True
            ' The key codes D0 to D9 equal the character codes of '0' to '9', so ChrW gives the
            ' digit itself.
            If IsNumeric(ChrW(e.KeyValue)) Then
                _Gedrückt_Abfolge &= ChrW(e.KeyValue)
                Timer1.Enabled = True
            End If
            _StopWatch_KeyDown.Reset()
            _StopWatch_KeyDown.Start()

            'Die Zahlenblock-Buchste auf Deutsch
        ElseIf e.KeyValue >= Keys.NumPad0 AndAlso e.KeyValue <= Keys.NumPad9 Then
            If e.KeyValue - Keys.NumPad0 > AdvancedList1.DataRows.Count Then e.Handled = True
            i = e.KeyValue - Keys.NumPad0
            If i >= 0 AndAlso i <= 9 Then
                _Gedrückt_Abfolge &= i.ToString
                Timer1.Enabled = True
            End If
            _StopWatch_KeyDown.Reset()
            _StopWatch_KeyDown.Start()
        End If
    End Sub

    Private Sub Tastendruck_in_nächste_Zeile_springen(Rückwärts As Boolean)
        Dim NextIndex As Integer

        ' Without a selected row nothing moves. Movement stops at the first and last row without wrapping.
        If AdvancedList1.SelectedRow Is Nothing Then Exit Sub
        NextIndex = AdvancedList1.SelectedRow.Index + If(Rückwärts, -1, 1)
        If NextIndex >= 0 AndAlso NextIndex <= (AdvancedList1.DataRows.Count - 1) Then
            AdvancedList1.SelectedRow = AdvancedList1.DataRows(NextIndex)

        End If
    End Sub

    Private Sub cmdBlättern_Click(sender As Object, e As EventArgs) Handles cmdBlättern_Rechts.Click
        'Nächstes Hauptmenü aufrufen
        Menü_wechseln(True)
    End Sub

    Private Sub cmdBlättern_links_Click(sender As Object, e As EventArgs) Handles cmdBlättern_links.Click
        'Vorheriges Hauptmenü aufrufen
        Menü_wechseln(False)
    End Sub

    Public Sub Menü_wechseln(weiterspringen As Boolean)
        ' Zeichne_Hauptmenüpunkt calls Application.DoEvents during the slide animation, so more
        ' keys or clicks can arrive while a switch is still running. This flag drops those nested
        ' switch requests.
        If _Menüwechsel_läuft Then Exit Sub
        _Menüwechsel_läuft = True

        _Menüwechsel_weitergesprungen = weiterspringen

        'Zum nächsten oder vorherigen Hauptmenü springen
        _Hauptmenüpunkt_Index += If(Not weiterspringen, -1, 1)
        ' Switching wraps around at both ends of the main menu list.
        If _Hauptmenüpunkt_Index < 0 Then _Hauptmenüpunkt_Index = _Hauptmenüpunkte.Count - 1
        If _Hauptmenüpunkt_Index > _Hauptmenüpunkte.Count - 1 Then _Hauptmenüpunkt_Index = 0

        Zeichne_Hauptmenüpunkt()

        ' Focus goes back to the list so that arrow, digit and Enter keys keep arriving in its
        ' KeyDown handler.
        AdvancedList1.Focus()
        _Menüwechsel_per_Touchscrolling = True
        _Menüwechsel_läuft = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Dim Zähler As Integer
        Dim Wechseln As Boolean

        Wechseln = False
        ' Digits collect in _Gedrückt_Abfolge until this tick ends the sequence. A multi-digit
        ' number that hits a valid entry ends it at once. A single digit keeps the sequence open
        ' until 400 ms have passed since the last key, so a second digit can still follow.
        If _Gedrückt_Abfolge.Length >= 1 AndAlso IsNumeric(_Gedrückt_Abfolge) Then
            Try
                'Falls man 03 eingibt, muss 3 gefunden werden
                Zähler = Convert.ToInt32(_Gedrückt_Abfolge)
                ' Numbers of zero or beyond the entry count select nothing. Those digits then stay
                ' collected until the 400 ms limit clears them.
                If Zähler > 0 AndAlso Zähler <= _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte.Count Then
                    'Spieler ist beim ersten als 1 eingestellt, aber List(1) liefert zweites Item. 
                    'Daher weiteres auswählen und geholten Punkt markieren
                    AdvancedList1.SelectedRow = AdvancedList1.DataRows(Zähler - 1)
                    AdvancedList1.EnsureVisible(Zähler - 1)
                    If _Gedrückt_Abfolge.Length > 1 Then Wechseln = True

                End If

            Catch ex As Exception
            End Try
        End If

        'Die Suche nach kurzer Zeit stoppen
        If _StopWatch_KeyDown.ElapsedMilliseconds > 400 Then
            Wechseln = True
        End If

        If Wechseln Then
            _Gedrückt_Abfolge = String.Empty
            Timer1.Enabled = False
        Else
            'Nur wiederholen, wenn das Stim noch länger geht als die StopWatch
            Timer1.Enabled = True
        End If
    End Sub

    Public Sub Menü_LostFocus()
        ' The timeout stops here and the collected digits are cleared, so the next digit key
        ' starts a new sequence.
        _Gedrückt_Abfolge = String.Empty
        _StopWatch_KeyDown.Stop()
        Timer1.Enabled = False
    End Sub

    Public Sub Zeichne_Hauptmenüpunkt()
        Dim c As String
        Dim Zeile As Renvaren.Controls.AdvancedList.Row

        AdvancedList1.SuspendRedraw()
        If AdvancedList1.DataRows.Count > 0 Then AdvancedList1.DataRows.Clear()
        If _Hauptmenüpunkte.Count > 0 Then
            If _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte.Count > 0 Then
                For Zähler = 0 To _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte.Count - 1
                    c = _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Untermenüpunkte(Zähler).Bezeichnung
                    Zeile = New Renvaren.Controls.AdvancedList.Row(0, 1, {c})
                    AdvancedList1.DataRows.Add(Zeile)
                Next
            End If
            cmdTitel.Text = _Hauptmenüpunkte(_Hauptmenüpunkt_Index).Bezeichnung

            ' Selecting the first row gives Enter and Gewählter_Menüpunkt a row to work with.
            If AdvancedList1.DataRows.Count > 0 Then AdvancedList1.SelectedRow = AdvancedList1.DataRows(0)

            ' The width is 240 in portrait and 320 in landscape, both scaled by
            ' Skalierungsfaktor_X.
            If Not Funktionen.ist_Hochformat_Bildschirm Then
                AdvancedList1.Width = CInt(320 * Globale_Objekte.Skalierungsfaktor_X)
                Me.Width = CInt(320 * Globale_Objekte.Skalierungsfaktor_X)
            Else
                AdvancedList1.Width = CInt(240 * Globale_Objekte.Skalierungsfaktor_X)
                Me.Width = CInt(240 * Globale_Objekte.Skalierungsfaktor_X)

            End If

            'Die höhe neu anpassen
            If ctrlMenü.maximal_anzuzeigende_Items > 0 AndAlso AdvancedList1.DataRows.Count > ctrlMenü.maximal_anzuzeigende_Items Then
                ' The height is capped at maximal_anzuzeigende_Items rows, and any longer list
                ' scrolls. For example, in portrait at scale 1 that is 16 × 17 = 272 plus the
                ' title height.
                Dim Höhe As Integer = ctrlMenü.RowHeight * ctrlMenü.maximal_anzuzeigende_Items
                AdvancedList1.Location = New Point(0, cmdTitel.Height)
                Me.Height = cmdTitel.Height + Höhe
                AdvancedList1.Height = Me.Height - cmdTitel.Height
            Else
                'Vollständige Größe
                Dim Höhe As Integer = ctrlMenü.RowHeight * AdvancedList1.DataRows.Count
                AdvancedList1.Location = New Point(0, cmdTitel.Height)
                Me.Height = cmdTitel.Height + Höhe
                AdvancedList1.Height = Me.Height - cmdTitel.Height
            End If
            Me.Height += 1 'Den Abstand um eins vergrößern


            'die Blätter-Buttons anpassen
            cmdBlättern_Rechts.Height = cmdBlättern_links.Height
            cmdBlättern_Rechts.Width = cmdBlättern_links.Width
            ' The right button is placed after the width is set, and the title fills the space
            ' between the two buttons.
            cmdBlättern_Rechts.Location = New Point(Me.Width - cmdBlättern_Rechts.Width, 0)
            cmdTitel.Height = cmdBlättern_links.Height
            cmdTitel.Width = Me.Width - cmdBlättern_links.Width - cmdBlättern_Rechts.Width
            cmdTitel.Location = New Point(cmdBlättern_links.Width, 0)


        End If
        AdvancedList1.ResumeRedraw()

        If GrafikMenü Then
            AdvancedList1.Visible = False
            Me.Height += 20     'Minimal einlassen, da die rand nicht so schöngehen 6


            ' ******************************************
            ' *** Über FlowLayoutPanels hin und herwechseln
            ' *** Dies soll eine Kachelgrafik darstellen auf der man herumswipen kann
            ' *** Die FlowLayoutPanels enthalten je ein Menü
            ' ******************************************

            Dim PanelNavi As FlowLayoutPanel = Nothing
            ' The tile view has only two panels. Main menu 0 uses FlowLayoutPanel1 and every other
            ' main menu shares FlowLayoutPanel2.
            If _Hauptmenüpunkt_Index = 0 Then PanelNavi = FlowLayoutPanel1 Else PanelNavi = FlowLayoutPanel2

            With PanelNavi
                'Neue Position des FlowLayoutPanels supern
                If .Location <> AdvancedList1.Location Then
                    'Ist noch das "alte" sichtbar, also ziehe das neue vors
                    .Location = AdvancedList1.Location
                    .Size = AdvancedList1.Size
                    .Height += 30

                    'Das Windows-10 FlowLayoutPanel scnapst nicht mehr zurück
                    If PanelNavi.BackgroundImage Is Nothing Then
                        .SuspendLayout()
                        For Each Kontrollobjekt In .Controls
                            DirectCast(Kontrollobjekt, Control).Visible = True
                        Next
                        .ResumeLayout()

                        Dim oBitmap As Bitmap = New Bitmap(.Width, .Height)
                        .DrawToBitmap(oBitmap, New Rectangle(0, 0, oBitmap.Width, oBitmap.Height))
                        .BackgroundImage = oBitmap
                        .BackgroundImageLayout = ImageLayout.Center
                    End If
                End If
            End With

            'Vorziehen, aufgrund der Animation noch sichtbar lassen.
            PanelNavi.BringToFront()


            ' The slide runs only when there are exactly two main menus. The tiles are hidden
            ' first, so only the background snapshot of each panel moves.
            If _Menüwechsel_per_Touchscrolling AndAlso _Hauptmenüpunkte.Count = 2 Then
                FlowLayoutPanel1.SuspendLayout()
                FlowLayoutPanel2.SuspendLayout()
                For Each Kontrollobjekt In FlowLayoutPanel1.Controls
                    DirectCast(Kontrollobjekt, Control).Visible = False
                Next
                For Each Kontrollobjekt In FlowLayoutPanel2.Controls
                    DirectCast(Kontrollobjekt, Control).Visible = False
                Next
                FlowLayoutPanel1.ResumeLayout()
                FlowLayoutPanel2.ResumeLayout()

                'Außer Draggen ist hier gerade irgendwas im Layout nicht konstant, obwohl durch Setzen des Backgroundimages eine identische Bitmap erzeugt wird.
                'Dann kann es zeitweise flackern bzw. Der Hintergrund schimmert durch, wenn das Control beim Autoscrolling nicht sofort vorgezogen wird...
                '... aber nur unter Windows 10 - WinCE hat dieses Problem nicht


                If _Menüwechsel_weitergesprungen Then
                    ' The new panel starts one list width to the right when going forward, or one
                    ' width to the left when going back. It then slides into place.
                    PanelNavi.Left = AdvancedList1.Left + AdvancedList1.Width
                Else
                    PanelNavi.Left = AdvancedList1.Left - AdvancedList1.Width
                End If

                'Jetzt animieren bis zur rechten Position
                Dim Schritte As Integer = 40
                ' Forward moves the panel leftwards, so the step is negative.
                If _Menüwechsel_weitergesprungen Then Schritte = 0 - Schritte

                ' Each pass moves the panel 40 pixels and repaints through Application.DoEvents.
                ' Once the next step would reach or pass the list's left edge, the panel is
                ' snapped exactly onto it. For example, with a list width of 240 going forward,
                ' the panel runs 240, 200, … 40 and then snaps to 0.
                Do
                    PanelNavi.Left += Schritte 'Höheres Inkrement weniger Schritte als Loop durchläufe
                    If (_Menüwechsel_weitergesprungen AndAlso PanelNavi.Left + Schritte <= AdvancedList1.Left) OrElse (Not _Menüwechsel_weitergesprungen AndAlso PanelNavi.Left + Schritte >= AdvancedList1.Left) Then
                        PanelNavi.Left = AdvancedList1.Left
                        Application.DoEvents()
                        Exit Do
                    End If
                    Application.DoEvents()
                Loop
            End If

            'Panel wieder einblenden 
            PanelNavi.SuspendLayout()
            'Die Kontrollobjekte sonst wieder einrendern, da sie sonst als schwarzer Kasten erscheinen
            For Each Kontrollobjekt In PanelNavi.Controls
                DirectCast(Kontrollobjekt, Control).Visible = True
            Next
            PanelNavi.ResumeLayout()

            PanelNavi = Nothing
        End If
    End Sub

    Public Shared ReadOnly Property RowHeight As Integer
        Get
            ' 17 matches the designer height of both row templates, scaled. For example, at a
            ' factor of 2 this gives 34.
            Return CInt(17 * Globale_Objekte.Skalierungsfaktor_Y)
        End Get

    End Property

    Public Sub Neuer_Menüpunkt(Bezeichnung As String, ParamArray Untermenüpunkte() As String)
        Dim neuer_Hauptmenüpunkt As New MenüPunkt

        neuer_Hauptmenüpunkt.Bezeichnung = Bezeichnung
        If Untermenüpunkte.GetLength(0) > 0 Then
            For Zähler = 0 To Untermenüpunkte.GetLength(0) - 1
                If Untermenüpunkte(Zähler) <> String.Empty Then
                    Dim neueMenüZeile = New MenüPunkt
                    ' Empty entries are skipped. The shown number follows the list position, as
                    ' digit input and Gewählter_Menüpunkt do, while Index still counts the
                    ' skipped entries.
                    neueMenüZeile.Bezeichnung = (neuer_Hauptmenüpunkt.Untermenüpunkte.Count + 1) & " - " & Untermenüpunkte(Zähler)
                    neueMenüZeile.Index = Zähler
                    ' The count taken before the Add is the index this new main menu gets.
                    neueMenüZeile.Index_Obermenüpunkt = _Hauptmenüpunkte.Count
                    neuer_Hauptmenüpunkt.Untermenüpunkte.Add(neueMenüZeile)
                End If
            Next
        End If
        _Hauptmenüpunkte.Add(neuer_Hauptmenüpunkt)

        If GrafikMenü Then
            Dim PanelNavi As FlowLayoutPanel = Nothing
            ' Matches the panel choice in Zeichne_Hauptmenüpunkt: the first main menu goes into
            ' FlowLayoutPanel1 and every later one into FlowLayoutPanel2.
            If _Hauptmenüpunkte.Count = 1 Then PanelNavi = FlowLayoutPanel1 Else PanelNavi = FlowLayoutPanel2

            With PanelNavi
                'Größe bzw Rand (Touchscrolling möglich)
                .Padding = New System.Windows.Forms.Padding(0)
                .BackColor = frmMain.DetailView2.GradientBackColor.EndColor
                .BorderStyle = BorderStyle.None

                .SuspendLayout()
                For Unteruzähler = 0 To neuer_Hauptmenüpunkt.Untermenüpunkte.Count - 1
                    Dim neuerMenüpunkt As New ctrlMenüpunkt
                    neuerMenüpunkt.init(neuer_Hauptmenüpunkt.Untermenüpunkte(Unteruzähler).Bezeichnung, Unteruzähler, _Hauptmenüpunkte.Count - 1, False)
                    AddHandler neuerMenüpunkt.Click, AddressOf Menüpunkt_Click

                    .Controls.Add(neuerMenüpunkt)
                Next

                .ResumeLayout()
            End With
            PanelNavi = Nothing
        End If

        Zeichne_Hauptmenüpunkt()
    End Sub
    Public WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Public WithEvents FlowLayoutPanel2 As FlowLayoutPanel


    Private ReadOnly Property GrafikMenü As Boolean
        Get
            ' The INI value is read only on first access and cached in the tri-state field. The
            ' panels exist only when it is "1", so FlowLayoutPanel1 and FlowLayoutPanel2 stay
            ' Nothing in list mode.
            If _GrafikMenü = DataGridViewTriState.NotSet Then
                _GrafikMenü = DataGridViewTriState.False

                If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Hauptmenü_Kacheln) = "1" Then
                    Me.DoubleBuffered = True

                    FlowLayoutPanel1 = New FlowLayoutPanel
                    FlowLayoutPanel2 = New FlowLayoutPanel
                    Me.Controls.Add(FlowLayoutPanel1)
                    Me.Controls.Add(FlowLayoutPanel2)


                    Titelleiste_Button_anpassen(cmdBlättern_links)
                    Titelleiste_Button_anpassen(cmdTitel)
                    Titelleiste_Button_anpassen(cmdBlättern_Rechts)

                    _GrafikMenü = DataGridViewTriState.True
                End If
            End If

            Return _GrafikMenü = DataGridViewTriState.True
        End Get
    End Property

    Private Sub Titelleiste_Button_anpassen(ByRef cmd As MideVo_Controls.ImageButton_MideVo)
        'Statt Outlook soll das gradient verwendet werden
        cmd.ButtonStyle = Renvaren.Controls.OutlookControls.ImageButton.ButtonType.Gradient
        'Gradient Schwarz > Grau, gleichzeitig auch Gradient Farben Focused übertragen
        cmd.GradientColors.FillDirection = Renvaren.Controls.OutlookControls.FillDirection.Horizontal
        cmd.GradientColors.StartColor = Color.Black
        cmd.GradientColors.EndColor = Color.Gray
        ' This assigns the same object, not a copy, so later changes to GradientColors also change
        ' the focused look. For cmdTitel the pressed look shares it too.
        cmd.GradientColorsFocused = cmd.GradientColors 'Verweis keine Kopie

        If cmd Is cmdTitel Then
            'Sonst sind die Farben gleich und als pressed nicht mehr zu sehen
            cmd.GradientColorsPressed = cmd.GradientColors
        Else
            'Farbiger
            cmd.GradientColorsPressed.FillDirection = Renvaren.Controls.OutlookControls.FillDirection.Horizontal
            cmd.GradientColorsPressed.StartColor = Color.DarkOrange
            cmd.GradientColorsPressed.EndColor = Color.Orange
        End If
    End Sub

    Private Sub Menüpunkt_Click(sender As Object, e As EventArgs)
        _Grafikmenü_gewählter_Menüpunkt = 0
        If TypeOf sender Is ctrlMenüpunkt Then
            _Grafikmenü_gewählter_Menüpunkt = DirectCast(sender, ctrlMenüpunkt).MenüpunktIndex
        End If
        RaiseEvent Menüpunkt_gewählt(Nothing, Nothing)
    End Sub
    Public Sub FlowLayoutPanel_OnMouseDown(sender As Object, e As MouseEventArgs)
        FlowLayoutPanel_MouseDown(sender, e)
    End Sub
    Public Sub FlowLayoutPanel_OnMouseUp(sender As Object, e As MouseEventArgs)
        FlowLayoutPanel_MouseUp(sender, e)
    End Sub

    Public ReadOnly Property Scrolling_MinimumCursorDeltaX As Integer
        Get
            ' Needs the tile view with at least one tile in FlowLayoutPanel1. For example, a tile
            ' 100 pixels wide needs a swipe of more than 50 pixels.
            Return CInt(FlowLayoutPanel1.Controls(0).Width / 2)
        End Get
    End Property

    Private _MouseDown_StartLocation As Point = Point.Empty
    Private _Menüwechsel_per_Touchscrolling As Boolean = True

    Private Sub FlowLayoutPanel_MouseDown(sender As Object, e As MouseEventArgs) Handles FlowLayoutPanel1.MouseDown, FlowLayoutPanel2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then _MouseDown_StartLocation = e.Location
    End Sub
    Private Sub FlowLayoutPanel_MouseUp(sender As Object, e As MouseEventArgs) Handles FlowLayoutPanel1.MouseUp, FlowLayoutPanel2.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Verschiebung As Integer = e.Location.X - _MouseDown_StartLocation.X

            'Ca die Hälfte von einem Kontrollobjetk nach links / Rechts wischen
            If Math.Abs(Verschiebung) > Me.Scrolling_MinimumCursorDeltaX Then
                _Menüwechsel_per_Touchscrolling = True 'Immer einschalten
                ' Swiping to the left (negative movement) moves forward to the next main menu.
                Menü_wechseln(Verschiebung < 0)
            End If
        End If
    End Sub

    Public Class MenüPunkt
        Public Bezeichnung As String
        Public Untermenüpunkte As New List(Of MenüPunkt)
        Public Index As Integer
        Public Index_Obermenüpunkt As Integer
    End Class
End Class
