Imports Renvaren.Controls.OutlookControls
Imports Renvaren.Controls.CommonControls
Imports GEO_mobile.Funktionen
Imports NorbeTia.Basis
Public Class ctrlProgrammInfo

    ''' <summary>
    ''' Stays False while InitializeComponent and the constructor set slider values, so ValueChanged
    ''' neither swaps grip images from the unscaled list nor beeps during setup.
    ''' </summary>
    Private _ImageList_Initialisiert As Boolean
    ''' <summary>
    ''' Set by the OK and help buttons and returned by ist_Abgebrochen; no code here resets it.
    ''' </summary>
    Private _ist_Abgebrochen As Boolean = False
    Private _Hilfe_anzeigen As Boolean = False
    ''' <summary>
    ''' Set by Escape in KeyDown while the license overview is shown; the wait loop in
    ''' cmdLizenzInfo_Click polls it and hides the overview.
    ''' </summary>
    Private _Lizenzübersicht_schließen As Boolean = False
    ''' <summary>
    ''' True only while cmdLizenzInfo_Click is running; in that state KeyDown sends F10 on as Enter,
    ''' and Escape closes the overview instead of moving focus.
    ''' </summary>
    Private _LizenzInfo_wird_angezeigt As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        'Layout um schieben
        HScrollBar_Lautstärke.Location = New Point(50, 75 + 13)
        ' These positions are base coordinates taken before Skalieren runs: volume slider at y=88,
        ' license button 34 below at 122, OK at 156.
        HScrollBar_Lautstärke.Size = New Size(HScrollBar_Lautstärke.Width, 28)
        cmdLizenzInfo.Location = New Point(50, 75 + 13 + 34)
        cmdOK.Location = New Point(50, 75 + 13 + 34 + 34)
        ' Because the brightness slider is hidden, the keyboard focus cycle skips it wherever it
        ' checks Visible.
        HScrollBar_Helligkeit.Visible = False

        'korrektur im Hochformat
        If Funktionen.ist_Hochformat_Bildschirm Then
            'Korrektur für hochformat
            Me.Width -= 40
            ' In portrait mode the control becomes 40 narrower; the two icon buttons move 36 left
            ' and shrink to 24x24, and the other controls move 20 left.
            cmdHilfe.Left = cmdHilfe.Left - 36
            cmdHilfe.Size = New Size(24, 24)
            cmdVerbindung_trennen.Left = cmdVerbindung_trennen.Left - 36
            cmdVerbindung_trennen.Size = New Size(24, 24)
            ImageButton_IXRITRA.Left = ImageButton_IXRITRA.Left - 20
            HScrollBar_Helligkeit.Left = HScrollBar_Helligkeit.Left - 20
            HScrollBar_Lautstärke.Left = HScrollBar_Lautstärke.Left - 20
            cmdLizenzInfo.Left = cmdLizenzInfo.Left - 20
            cmdOK.Left = cmdOK.Left - 20
            itmVersion.LabelWidth = itmVersion.LabelWidth - 20
        End If

        'Skalieren sehr wichtig !!!!! sonst alles am text falsch
        Skalieren(Me, 0, 0)
        ' The image list is replaced by a scaled copy before _ImageList_Initialisiert becomes
        ' True, so ValueChanged only ever uses scaled grip images.
        ImageList1 = Skaliere_ImageList(ImageList1, 0, 0)

        'Daten der Klasse in die View übertragen
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim assemName As System.Reflection.AssemblyName = assem.GetName()
        Dim ver As System.Version = assemName.Version
        itmVersion.Text = ver.ToString()
        itmVersion.LineAlign = Renvaren.Controls.DetailView.VerticalAlignment.Middle
        ' Skalieren has already run, so this 15-pixel reduction is multiplied by the X scale
        ' factor by hand.
        itmVersion.LabelWidth -= 15 * Skalierungsfaktor_X

        'Programmmversion im 32 oder 64-Bit
        itmVersion.Text &= " (" & If(NorbeTia.Basis.Funktionen.ist_64Bit(), "64-Bit", "32-Bit") & ")"

        ' If the memory query throws or returns False, the same fallback text is shown.
        Try
            Dim Speicher As New MemoryInfo.MEMORYSTATUS
            If MemoryInfo.GetMemoryStatus(Speicher) = True Then
                ' dwAvailPhys is the free physical memory in bytes, formatted as a size string by
                ' the helper.
                itmSpeicher.Text = "Arbeitsspeicher: " & NorbeTia.Basis.Funktionen.Dateigröße_String_anhand_Bytes(Speicher.dwAvailPhys) & " frei"
            Else
                itmSpeicher.Text = "virtueller Speicher: unbekannt"
            End If
        Catch ex As Exception
            itmSpeicher.Text = "virtueller Speicher: unbekannt"
        End Try

        ' The last two digits of the year come from the major version number; the portrait layout
        ' drops the year to save width.
        itmIXRITRA.Text = "© IXRITRA Vermessungssysteme GmbH 20" & ver.Major.ToString
        If Funktionen.ist_Hochformat_Bildschirm Then
            itmIXRITRA.Text = "© IXRITRA Vermessungssysteme GmbH"
        End If
        ' From here on, value changes of the volume slider swap its grip image and beep.
        _ImageList_Initialisiert = True

        'Lautstärkeregler
        HScrollBar_Lautstärke.Visible = False

        'skalierung des Thumbs......
        ScrollBarThumb_Helligkeit.GripImage = Funktionen.Skaliere_Image(ScrollBarThumb_Helligkeit.GripImage, 0, 0)

        'ggf. Trennen button sichtbar machen (einziger zugriff auf den Tachymetertreiber)
        If Not Tachymetertreiber Is Nothing Then
            ' The only place that decides on the disconnect button: it shows for the Brimeto TPSDK
            ' driver or when the last receive status was false.
            If Tachymetertreiber.ist_Brimeto_TPSDK_Treiber OrElse Not Tachymetertreiber.SchnittstellenManager_empfange_Daten_letzter_Status Then cmdVerbindung_trennen.Visible = True
        End If

        'icons übergeben
        ImageButton_IXRITRA.ImageDefault = My.Resources.Ixritra_Logo
        cmdHilfe.ImageDefault = My.Resources.Fragezeichen_128
        cmdVerbindung_trennen.ImageDefault = My.Resources.bluetooth_trennen_128
    End Sub

    ''' <summary>
    ''' The host polls this flag. It is True after OK, F10 or help.
    ''' </summary>
    Public ReadOnly Property ist_Abgebrochen As Boolean
        Get
            Return _ist_Abgebrochen
        End Get
    End Property
    ''' <summary>
    ''' True only after the help button; because help also sets ist_Abgebrochen, the host must check
    ''' this flag before treating the state as a plain close.
    ''' </summary>
    Public ReadOnly Property Hilfe_anzeigen As Boolean
        Get
            Return _Hilfe_anzeigen
        End Get
    End Property

    ''' <summary>
    ''' OK does not hide or dispose the control. F10 in KeyDown is routed here too.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        _ist_Abgebrochen = True
    End Sub

    ''' <summary>
    ''' Handles keys for this control. F10 presses OK, or sends Enter while the license overview is
    ''' shown. Escape closes the overview. Device keys that map to Tab are re-sent as Tab. Up, Down
    ''' and Tab move focus through the fixed cycle. Left and Right change the focused slider.
    ''' </summary>
    Public Sub ctrlProgrammInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Abfrage auf Taste F10
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            ' While the license overview is open, F10 is sent as Enter to the focused control,
            ' which cmdLizenzInfo_Click set to the overview's OK button. If OK is disabled, the
            ' key is marked handled and nothing else happens.
            If Not _LizenzInfo_wird_angezeigt Then
                If cmdOK.Enabled Then
                    cmdOK_Click(cmdOK, New System.EventArgs())
                    Exit Sub
                End If
            Else
                SendKeys("{ENTER}")
                Exit Sub
            End If
        Else
            'Abfrage auf Taste Escape
            If _LizenzInfo_wird_angezeigt AndAlso e.KeyCode = System.Windows.Forms.Keys.Escape Then
                e.Handled = True
                _Lizenzübersicht_schließen = True
            End If

            If Not _LizenzInfo_wird_angezeigt Then
                ' A key that maps to Taste_TAB but is not the real Tab key is sent again as Tab,
                ' with the SendKeys Shift prefix "+" when Shift is held. The new event has KeyCode
                ' Tab, so it goes to the branches below and does not come back here.
                If Not e.KeyCode = System.Windows.Forms.Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
                    e.Handled = True
                    SendKeys(If(e.Shift, "+", "") & "{TAB}")
                    Exit Sub
                End If

                'TAB-Taste gegen Funktion der Pfeiltasten tauschen

                If e.KeyCode = System.Windows.Forms.Keys.Down OrElse (e.KeyCode = System.Windows.Forms.Keys.Tab AndAlso Not e.Shift) Then
                    If cmdOK.Focused Then
                        HScrollBar_Lautstärke.Focus()
                    ElseIf HScrollBar_Lautstärke.Focused Then
                        If HScrollBar_Helligkeit.Visible Then
                            HScrollBar_Helligkeit.Focus()
                        Else
                            cmdLizenzInfo.Focus()
                        End If
                    ElseIf HScrollBar_Helligkeit.Focused Then
                        cmdLizenzInfo.Focus()
                    ElseIf cmdLizenzInfo.Focused Then
                        cmdOK.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                End If

                ' Up and Shift+Tab go through the same cycle in reverse order.
                If e.KeyCode = System.Windows.Forms.Keys.Up OrElse (e.KeyCode = System.Windows.Forms.Keys.Tab AndAlso e.Shift) Then
                    If cmdOK.Focused Then
                        cmdLizenzInfo.Focus()
                    ElseIf cmdLizenzInfo.Focused Then
                        If HScrollBar_Helligkeit.Visible Then
                            HScrollBar_Helligkeit.Focus()
                        Else
                            HScrollBar_Lautstärke.Focus()
                        End If
                    ElseIf HScrollBar_Helligkeit.Focused Then
                        HScrollBar_Lautstärke.Focus()
                    ElseIf HScrollBar_Lautstärke.Focused Then
                        cmdOK.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                End If

                ' Volume moves in steps of 1 and stays within 0..Maximum. Brightness moves by
                ' SmallChange and is clamped. For example, Value 3 with SmallChange 5 gives -2 on
                ' Left, which is not above 0, so Value is set to 0.
                If e.KeyCode = System.Windows.Forms.Keys.Left OrElse e.KeyCode = System.Windows.Forms.Keys.Right Then
                    If HScrollBar_Lautstärke.Focused Then
                        If e.KeyCode = System.Windows.Forms.Keys.Left Then
                            If HScrollBar_Lautstärke.Value > 0 Then HScrollBar_Lautstärke.Value -= 1
                        Else
                            If HScrollBar_Lautstärke.Value < HScrollBar_Lautstärke.Maximum Then HScrollBar_Lautstärke.Value += 1
                        End If
                    ElseIf HScrollBar_Helligkeit.Focused Then
                        If e.KeyCode = System.Windows.Forms.Keys.Left Then
                            If HScrollBar_Helligkeit.Value - HScrollBar_Helligkeit.SmallChange > 0 Then
                                HScrollBar_Helligkeit.Value -= HScrollBar_Helligkeit.SmallChange
                            Else
                                HScrollBar_Helligkeit.Value = 0
                            End If
                        Else
                            If HScrollBar_Helligkeit.Value + HScrollBar_Helligkeit.SmallChange < HScrollBar_Helligkeit.Maximum Then
                                HScrollBar_Helligkeit.Value += HScrollBar_Helligkeit.SmallChange
                            Else
                                HScrollBar_Helligkeit.Value = HScrollBar_Helligkeit.Maximum
                            End If
                        End If
                    End If
                    e.Handled = True
                End If
            End If
        End If

    End Sub
    Public ReadOnly Property LizenzInfo_wird_angezeigt As Boolean
        Get
            Return _LizenzInfo_wird_angezeigt
        End Get
    End Property

    ''' <summary>
    ''' Disables this control and shows the overview centred in the same parent. It then pumps
    ''' messages every 20 ms until the overview becomes invisible, either on its own or through the
    ''' Escape flag. The Using block disposes the overview afterwards.
    ''' </summary>
    Private Sub cmdLizenzInfo_Click(sender As Object, e As EventArgs) Handles cmdLizenzInfo.Click
        _LizenzInfo_wird_angezeigt = True
        ' Cleared so that an Escape from an earlier viewing does not hide the new overview at
        ' once.
        _Lizenzübersicht_schließen = False

        Me.Enabled = False
        Try
            Using ctrl As New ctrlLizenzübersicht
                ctrl.Location = zentrierte_Location_für_Control(ctrl, Nothing)
                ctrl.Parent = Me.Parent
                ctrl.Show()
                ctrl.BringToFront()
                ctrl.cmdOK.Focus()
                Do While ctrl.Visible
                    Threading.Thread.Sleep(20)
                    Application.DoEvents()
                    If _Lizenzübersicht_schließen = True Then
                        ctrl.Hide()
                    End If
                Loop
            End Using
        Catch ex As Exception
            Fehlerdialog(ex, "Fehler in der Lizenzübersicht!")
        End Try
        ' Runs after a normal close and after a caught error alike, so the control is always
        ' re-enabled and leaves license mode.
        Me.Enabled = True
        _LizenzInfo_wird_angezeigt = False

        ' Forces the sliders and this control to repaint where the overview covered them; the
        ' DoEvents calls before and after let queued paint messages run.
        Application.DoEvents()
        HScrollBar_Lautstärke.Update()
        HScrollBar_Lautstärke.Refresh()
        HScrollBar_Helligkeit.Update()
        HScrollBar_Helligkeit.Refresh()
        Me.Update()
        Me.Refresh()
        Application.DoEvents()

        ' Focus returns to the license button so the keyboard cycle continues from there.
        cmdLizenzInfo.Focus()
    End Sub

    ''' <summary>
    ''' A focused slider shows the focused button gradient on its thumb; LostFocus restores the
    ''' normal gradient.
    ''' </summary>
    Private Sub HScrollBar_Lautstärke_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar_Lautstärke.GotFocus
        ScrollBarThumb_Lautstärke.GradientColor.StartColor = Button_GradientStandard_Focused.StartColor
        ScrollBarThumb_Lautstärke.GradientColor.EndColor = Button_GradientStandard_Focused.EndColor
    End Sub

    Private Sub HScrollBar_Lautstärke_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar_Lautstärke.LostFocus
        ScrollBarThumb_Lautstärke.GradientColor.StartColor = Button_GradientStandard_Normal.StartColor
        ScrollBarThumb_Lautstärke.GradientColor.EndColor = Button_GradientStandard_Normal.EndColor
    End Sub

    ''' <summary>
    ''' Values 0 to 5 map to the volume levels; any other value leaves Lautstärke_WAV unchanged.
    ''' Grip image 0 marks mute and image 1 marks any other level, and each change after setup beeps
    ''' at the new volume.
    ''' </summary>
    Private Sub HScrollBar_Lautstärke_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar_Lautstärke.ValueChanged
        'Lautstärke_WAV einstellen
        Select Case HScrollBar_Lautstärke.Value
            Case 5
                Lautstärke_WAV = Lautstärke_Stufen.Sehr_Laut
            Case 4
                Lautstärke_WAV = Lautstärke_Stufen.Laut
            Case 3
                Lautstärke_WAV = Lautstärke_Stufen.Standard
            Case 2
                Lautstärke_WAV = Lautstärke_Stufen.Leise
            Case 1
                Lautstärke_WAV = Lautstärke_Stufen.Sehr_Leise
            Case 0
                Lautstärke_WAV = Lautstärke_Stufen.Aus
        End Select

        'Image von dem aktuellen Stand abhängig machen
        If _ImageList_Initialisiert Then
            If HScrollBar_Lautstärke.Value = 0 Then
                ScrollBarThumb_Lautstärke.GripImage = ImageList1.Images(0)
            Else
                ScrollBarThumb_Lautstärke.GripImage = ImageList1.Images(1)
            End If

            'Beep, damit man die aktuell eingestellte Lautstärke hört
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same focus colouring as the volume slider, applied to the brightness slider's thumb.
    ''' </summary>
    Private Sub HScrollBar1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar_Helligkeit.GotFocus
        ScrollBarThumb_Helligkeit.GradientColor.StartColor = Button_GradientStandard_Focused.StartColor
        ScrollBarThumb_Helligkeit.GradientColor.EndColor = Button_GradientStandard_Focused.EndColor
    End Sub

    Private Sub HScrollBar1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar_Helligkeit.LostFocus
        ScrollBarThumb_Helligkeit.GradientColor.StartColor = Button_GradientStandard_Normal.StartColor
        ScrollBarThumb_Helligkeit.GradientColor.EndColor = Button_GradientStandard_Normal.EndColor
    End Sub

    ''' <summary>
    ''' Help sets both flags, so the host sees a close request together with the request to show
    ''' help.
    ''' </summary>
    Private Sub cmdHilfe_Click(sender As Object, e As EventArgs) Handles cmdHilfe.Click
        _Hilfe_anzeigen = True
        _ist_Abgebrochen = True
    End Sub

    ''' <summary>
    ''' Disables the control while the driver's interface manager is closed, and ignores any
    ''' exception from that call. The global driver reference is cleared and the button hidden even
    ''' when no driver was set.
    ''' </summary>
    Private Sub cmdVerbindung_trennen_Click(sender As Object, e As EventArgs) Handles cmdVerbindung_trennen.Click

        'Tachymetertreiber trennen
        If Not Tachymetertreiber Is Nothing Then
            Me.Enabled = False
            Try
                Tachymetertreiber.SchnittstellenManager_schließen()
            Catch ex As Exception

            End Try
            Me.Enabled = True
        End If
        Tachymetertreiber = Nothing
        cmdVerbindung_trennen.Visible = False
    End Sub
End Class
