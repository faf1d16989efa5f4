''' <summary>
''' MDI parent window that hosts the child forms, a docked on-screen keyboard and the LAN
''' data-exchange server. The constructor styles the three keyboard layouts, picks the docking side
''' from an INI value, paints a gradient background, starts the server and subscribes to shared
''' events. The keyboard is positioned only on the first VisibleChanged, because that step reads
''' myfrmMain.Top. Keyboard presses become SendKeys calls, and a dummy key toggles letter case.
''' Distances from the Disto event are written into the focused field and confirmed with Enter. A
''' user close is routed through myfrmMain unless Schließen set the flag, and the server is shut
''' down only when the close goes ahead.
''' </summary>
Public Class MDIParentform

    ''' <summary>
    ''' Fixed at True here, and it gates server start, server shutdown and the broadcast timer
    ''' together.
    ''' </summary>
    Private _LAN_Datenaustausch As Boolean = True
    ''' <summary>
    ''' Set only by Schließen, so that FormClosing skips its user-close handling.
    ''' </summary>
    Private _darf_Schließen As Boolean = False

    ' tasten prüfung
    Public Const WM_NCLBUTTONDBLCLK As Integer = &HA3
    ''' <summary>
    ''' WndProc drops both messages, so the title bar cannot be dragged and a title-bar double-click
    ''' cannot change the window state.
    ''' </summary>
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        lbVersion.Text = "Version " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() + If(Global.NorbeTia.Basis.Funktionen.ist_64Bit(), " (64-Bit)", " (32-Bit)")
        Me.Text = "NorbeTia"
        CustomKeyboard1.Visible = False ' erst vor Aufruf anzeigen, nachdem die Tastatur richtig positioniert wurde

        ' Makes a maximized window cover the full screen bounds, not just the working area.
        MaximizedBounds = My.Computer.Screen.Bounds


        ' ###################################################################################################
        '                  einstellungen Tastatur 
        ' ###################################################################################################

        '--------------- breite skalieren und Font
        For al As Integer = 0 To CustomKeyboard1.KeyboardLayouts.Count - 1
            For bl As Integer = 0 To CustomKeyboard1.KeyboardLayouts(al).KeyDescriptors.Count - 1
                With CustomKeyboard1.KeyboardLayouts(al).KeyDescriptors(bl)
                    ' Every Arial key in every layout gets Font_x86 at the same size and style;
                    ' keys using other fonts are left as designed.
                    If .Font.Name = "Arial" Then
                        .Font = New Font(Font_x86, .Font.Size, .Font.Style)
                    End If
                End With
            Next
        Next

        '------------- globals ----------------
        Dim Border_Color As Color = Color.White
        Dim Border_Color_SelectedBackColor As Color = Color.DarkOrange
        Dim Border_Color_SelectedForeColor As Color = Color.Black

        '--------------- standardfarben der tastatur
        Dim Standard_Tasten_Backcolor As Color = Color.Black
        Dim Standard_Tasten_ForeColor As Color = Color.White

        '######################################  Layout 0  #####################################################
        For bl As Integer = 0 To CustomKeyboard1.KeyboardLayouts(0).KeyDescriptors.Count - 1
            With CustomKeyboard1.KeyboardLayouts(0).KeyDescriptors(bl)
                If bl < 26 Or bl = 33 Then .Font = CustomKeyboard1.KeyboardLayouts(0).KeyDescriptors(0).Font ' Vorgabe Font Arial, wird aber oben abgeändert
                ' Indices 30 to 32 keep their designer colours; for example, bl = 31 is neither
                ' below 30 nor at least 33, so it is skipped.
                If bl < 30 OrElse bl >= 33 Then
                    .BackColor = Standard_Tasten_Backcolor
                    .ForeColor = Standard_Tasten_ForeColor
                End If

                .BorderColor = Border_Color
                .SelectedBackColor = Border_Color_SelectedBackColor
                .SelectedForeColor = Border_Color_SelectedForeColor

                ' These codes matter in the KeyUp handler, which recognises Return by e.Key.Keys,
                ' so only index 28 of this layout takes the Enter path.
                Select Case bl
                    Case 27 : .Keys = Keys.Back
                    Case 28 : .Keys = Keys.Return
                    Case 29 : .Keys = Keys.Shift
                    Case 33 : .Keys = Keys.Escape
                End Select
            End With
        Next

        '######################################  Layout 1  #####################################################
        For bl As Integer = 0 To CustomKeyboard1.KeyboardLayouts(1).KeyDescriptors.Count - 1
            With CustomKeyboard1.KeyboardLayouts(1).KeyDescriptors(bl)
                .BorderColor = Border_Color
                .SelectedBackColor = Border_Color_SelectedBackColor
                .SelectedForeColor = Border_Color_SelectedForeColor
                Dim key_string As String = .Text
                ' Keys labelled ABC, 123 or spez. switch layouts and keep their own colours; all
                ' other keys become white on black.
                If key_string <> "ABC" AndAlso key_string <> "123" AndAlso key_string <> "spez." Then
                    .BackColor = Standard_Tasten_Backcolor
                    .ForeColor = Standard_Tasten_ForeColor
                End If

                ' Back and Return sit at different positions in each layout, so these indices must
                ' follow any rearrangement of keys in the designer.
                Select Case bl
                    Case 4 : .Keys = Keys.Back
                    Case 18 : .Keys = Keys.Return
                End Select
            End With
        Next

        '######################################  Layout 2  #####################################################
        For bl As Integer = 0 To CustomKeyboard1.KeyboardLayouts(2).KeyDescriptors.Count - 1
            With CustomKeyboard1.KeyboardLayouts(2).KeyDescriptors(bl)
                .BorderColor = Border_Color
                .SelectedBackColor = Border_Color_SelectedBackColor
                .SelectedForeColor = Border_Color_SelectedForeColor
                Dim key_string As String = .Text
                If key_string <> "ABC" AndAlso key_string <> "123" AndAlso key_string <> "spez." Then
                    .BackColor = Standard_Tasten_Backcolor
                    .ForeColor = Standard_Tasten_ForeColor
                End If

                Select Case bl
                    Case 12 : .Keys = Keys.Back
                    Case 14 : .Keys = Keys.Return
                End Select
            End With
        Next

        ' ----------------- dockingposition ------------------
        If CType(INI_Wert_lesen(INIWert.Tastatur_links), Boolean) = True Then
            CustomKeyboard1.Dock = DockStyle.Left
            Tastatur_links_angedockt_x86 = True
        End If

        '----------------------- hintergrund --------------------
        Dim verlauf As New Bitmap(Bildschirm_width, Bildschirm_height)
        Using gverlauf As Graphics = Graphics.FromImage(verlauf)
            Graphics_HighQuality_Einstellungen_setzen(gverlauf, False)
            ' The brush rectangle spans the full width but only one pixel in height, with
            ' horizontal mode, so every row of the screen-sized bitmap runs from dark grey on the
            ' left to Gainsboro on the right.
            Using B As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, Funktionen.Bildschirm_width, 1), Color.FromArgb(255, 120, 120, 120), Color.Gainsboro, Drawing2D.LinearGradientMode.Horizontal)
                gverlauf.FillRectangle(B, New Rectangle(0, 0, Bildschirm_width, Bildschirm_height))
            End Using

            Me.DoubleBuffered = True
            ' The bitmap is kept as the background image, so only the Graphics object is disposed
            ' by the Using block.
            Me.BackgroundImage = verlauf
            Me.BackgroundImageLayout = ImageLayout.Stretch
        End Using


        '---------------------------- LAN - Server -----------------------------------------
        If _LAN_Datenaustausch Then
            ' The server starts before the event handlers below are attached.
            NorbeTia_DA_Server.Funktionen.Server_initialisieren()
        End If

        ' These are shared events, so the handlers can run whenever other code raises them, not
        ' only while this form is active.
        AddHandler Globale_Objekte.Geo8_Datenaustauschprüfung_aktiv_Changed, AddressOf Geo8_Datenaustauschprüfungen_aktivieren
        AddHandler Globale_Objekte.Projekt_gewechselt, AddressOf Projekt_gewechselt

        AddHandler Global.NorbeTia.Disto.Disto_Basis.Messwert_erhalten, AddressOf Disto_Messwert_erhalten

    End Sub

    ''' <summary>
    ''' sonstige Beendigung des Programms (z.B. aus myfrmMain)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Schließen()
        ' The flag must be set before Close, because FormClosing reads it synchronously.
        _darf_Schließen = True
        Me.Close()
    End Sub

    Private Sub MDIParentform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A user close when the exchange timer is running closes myfrmMain first, and it is
        ' cancelled if myfrmMain stays visible. With no timer running, the close is always
        ' cancelled and an ESC key is sent instead.
        If Not _darf_Schließen Then
            If e.CloseReason = CloseReason.UserClosing Then
                If myfrmMain.tmrGeo8_Austausch.Enabled Then
                    myfrmMain.Close()
                    If myfrmMain.Visible = True Then
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                    Funktionen.SendKeys("{ESC}")
                End If
            End If
        End If

        ' LAN-Server schließen
        If Not e.Cancel Then
            If _LAN_Datenaustausch Then
                NorbeTia_DA_Server.Funktionen.Server_deinitialisieren()
            End If
        End If

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' The two empty cases swallow the message, so the base window procedure never sees it.
        Select Case m.Msg
            Case WM_NCLBUTTONDOWN
            Case WM_NCLBUTTONDBLCLK
            Case Else : MyBase.WndProc(m)
        End Select

    End Sub

    ' --------------------- Tastaturanzeige ----------------------------

    Dim _Tastatur_initialisiert As Boolean

    ''' <summary>
    ''' VisibleChanged fires on every show and hide; _Tastatur_initialisiert limits this setup to
    ''' one run, and Tastatur_anzeigen sets it when the keyboard is switched off.
    ''' </summary>
    Private Sub MDIParentform_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not _Tastatur_initialisiert Then
            Skalieren(CustomKeyboard1, 0, 0)
            CustomKeyboard1.Width = CInt(136 * Skalierungsfaktor_X)
            ' Every key in all layouts is shifted down by this margin, so the keys start level
            ' with myfrmMain. For example, a Top of 40 moves every key down 38 pixels.
            Dim margin_top As Integer = myfrmMain.Top - 2
            ' ----------------- anzeige korrigieren ------------
            With CustomKeyboard1
                For kbl As Integer = 0 To .KeyboardLayouts.Count - 1
                    For kdl As Integer = 0 To .KeyboardLayouts(kbl).KeyDescriptors.Count - 1
                        With .KeyboardLayouts(kbl).KeyDescriptors(kdl)
                            .Bounds = New System.Drawing.Rectangle(.Bounds.X, .Bounds.Y + margin_top, .Bounds.Width, .Bounds.Height)
                        End With
                    Next
                Next
            End With
            CustomKeyboard1.Visible = True
            _Tastatur_initialisiert = True
        End If
    End Sub

    Private Const VK_CAPITAL As Integer = 20
    Private Const KEYEVENTF_EXTENDEDKEY As Integer = 1
    Private Const KEYEVENTF_KEYUP As Integer = 2

    ''' <summary>
    ''' Toggled by KeyDescriptor30; it decides whether the letter keys of layout 0 show upper or
    ''' lower case.
    ''' </summary>
    Private _Umschalttaste_aktiv As Boolean = False

    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' Runs on key release. It plays the key tone if the INI says "1", forces Caps Lock off,
    ''' handles the case toggle, then switches layouts or turns the key into a SendKeys call.
    ''' </summary>
    Private Sub CustomKeyboard1_KeyboardKeyUp(ByVal sender As Object, ByVal e As Renvaren.Controls.Keyboard.KeyPressedEventArgs) Handles CustomKeyboard1.KeyboardKeyUp

        If INI_Wert_lesen(INIWert.Tastenton_ausgeben) = "1" Then
            Sound_abspielen(Midevo_Sound.Tastenton)
        End If

        Try
            ' A synthetic press and release of the Caps Lock key turns it off again, so letter
            ' case comes only from the on-screen toggle; any failure is ignored.
            If My.Computer.Keyboard.CapsLock Then ' wenn capslock an dann setzt es das immer gleich zurück
                keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY, 0)
                keybd_event(VK_CAPITAL, &H45, KEYEVENTF_EXTENDEDKEY Or KEYEVENTF_KEYUP, 0)
            End If
        Catch ex As Exception
        End Try

        If DirectCast(e.Key, Object) Is KeyDescriptor30 Then ' key 30 ist einfach ein zusätzlicher bildschirmtasten dummy, da es GPI nicht unterstützt, ich schau ob diese gedrückt wird um upper bzw kleinschreibung umzuschalten
            _Umschalttaste_aktiv = (_Umschalttaste_aktiv = False)
            e.Handled = True
            If _Umschalttaste_aktiv Then
                KeyDescriptor30.Text = "ß" ' wenn Umschalten string auf ß senden, damit key30 GROß ist
            Else
                KeyDescriptor30.Text = "Ý" ' wenn nicht Umschalten string auf Ý setzen damit key30 Klein ist
            End If

            ' The keyboard is hidden while the labels are rewritten and shown again afterwards, so
            ' it is redrawn once.
            CustomKeyboard1.Visible = False
            For kdl As Integer = 0 To CustomKeyboard1.KeyboardLayouts(0).KeyDescriptors.Count - 1
                If kdl < 26 Then ' nur kleinschreibung bei Umschalten soll umwandeln werden
                    With CustomKeyboard1.KeyboardLayouts(0).KeyDescriptors(kdl)
                        If _Umschalttaste_aktiv Then
                            .Text = .Text.ToUpper()
                        Else
                            .Text = .Text.ToLower()
                        End If
                        ' KeyText is kept equal to Text, so the character sent matches the new
                        ' label.
                        .KeyText = .Text
                    End With
                End If
            Next
            CustomKeyboard1.Visible = True
            ' Leaving here keeps the toggle key away from the layout and SendKeys branches below.
            Exit Sub
        End If

        ' wenn die Pressed Taste mit ABC, 123 oder spez ( in Layout 1,2,3 zB: Zahlenfeld ) beschriftet ist, dann Layouts wechseln
        If e.Key.Text = "ABC" Then
            CustomKeyboard1.ActiveLayoutIndex = 0
            ' --------------------------------------------------------------------------------

        ElseIf e.Key.Text = "123" Then
            CustomKeyboard1.ActiveLayoutIndex = 1
            ' --------------------------------------------------------------------------------

        ElseIf e.Key.Text = "spez." Then
            CustomKeyboard1.ActiveLayoutIndex = 2
            ' --------------------------------------------------------------------------------
        ElseIf e.Key.Text = "Escape" Then
            Funktionen.SendKeys("{ESC}")

        ElseIf e.Key.Text = "&" Then
            ' The ampersand key is sent as the sequence Shift+6 rather than as the character
            ' itself.
            Funktionen.SendKeys("+6")

        ElseIf e.Key.Keys = System.Windows.Forms.Keys.Return Then
            e.Handled = True
            Funktionen.SendKeys("{ENTER}")
            CustomKeyboard1.ForceRefresh()

            ' alle sonstigen tasten schicken falls nötig als zusätzliche Tasten mit aufrufen von SendKeys - Funktion mit { TASTE: STRING } -> zB: SendKeys("{TAB}")
            ' ----------------- alle weiteren tasten ----------------------
        Else
            Dim key_string As String = e.Key.KeyText.Trim
            ' These characters have special meaning in SendKeys syntax and are sent wrapped in
            ' braces; "+" becomes "{+}". Any other key stays unhandled and is left to the keyboard
            ' control.
            If key_string = "+" OrElse key_string = "-" OrElse key_string = "%" OrElse _
                key_string = "(" OrElse key_string = ")" Then
                e.Handled = True
                Funktionen.SendKeys("{" + e.Key.KeyText.Trim + "}")
                CustomKeyboard1.ForceRefresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the keyboard is switched off globally, it stays hidden whatever is passed, and marking
    ''' it initialised stops VisibleChanged from showing it later.
    ''' </summary>
    Public Sub Tastatur_anzeigen(ByVal anzeigen As Boolean)
        If Tastatur_anzeigen_x86 = False Then
            CustomKeyboard1.Visible = False
            _Tastatur_initialisiert = True
        Else
            ' ----------------- visibility der tastatur setzen ------------
            CustomKeyboard1.Visible = anzeigen
        End If

    End Sub

    ''' <summary>
    ''' Only the keys of the active layout change, and the Escape key stays enabled. Layouts
    ''' switched to later keep whatever state they had before.
    ''' </summary>
    Public Sub Tastatur_disablen(ByVal disabled As Boolean)
        If Tastatur_anzeigen_x86 = True Then
            CustomKeyboard1.Visible = False
            With CustomKeyboard1
                For tl As Integer = 0 To .KeyboardLayouts(.ActiveLayoutIndex).KeyDescriptors.Count - 1
                    With .KeyboardLayouts(.ActiveLayoutIndex).KeyDescriptors(tl)
                        If .Text <> "Escape" Then
                            .Enabled = Not disabled
                        End If
                    End With
                Next
            End With
            CustomKeyboard1.Visible = True
        End If
    End Sub

    Public Sub Tastatur_Layout_wechseln(ByVal LayoutIndex As Integer)
        ' Indices outside 0 to 2 are ignored, matching the three configured layouts.
        If LayoutIndex >= 0 AndAlso LayoutIndex <= 2 Then
            CustomKeyboard1.ActiveLayoutIndex = LayoutIndex
        End If
    End Sub

    Public Sub Aktiviere_MDI_Child(ByVal frm As Form)
        Me.ActivateMdiChild(frm)
    End Sub

    ''' <summary>
    ''' Called when the shared check flag changes; when it turns on, one broadcast goes out at once
    ''' and the timer repeats it.
    ''' </summary>
    Private Sub Geo8_Datenaustauschprüfungen_aktivieren()
        If _LAN_Datenaustausch Then
            tmrBroadcast.Enabled = Geo8_Datenaustauschprüfung_aktiv
            If tmrBroadcast.Enabled Then
                NorbeTia_DA_Server.Funktionen.Broadcast_senden()
            End If
        End If

        ' Redraws the keyboard after the check state changes.
        CustomKeyboard1.Refresh()

    End Sub

    Private Sub tmrBroadcast_Tick(sender As Object, e As EventArgs) Handles tmrBroadcast.Tick
        ' The timer stays off during each tick and restarts only while the flag is still set, so
        ' clearing the flag ends the broadcasts. Each broadcast runs on a background thread to
        ' keep the UI thread free.
        tmrBroadcast.Enabled = False
        If Geo8_Datenaustauschprüfung_aktiv Then
            Dim oThread As New Threading.Thread(New Threading.ThreadStart(Sub() NorbeTia_DA_Server.Funktionen.Broadcast_senden()))
            oThread.IsBackground = True ' aktiviert dass sich das thread mit exit application beendet
            oThread.Start()
            tmrBroadcast.Enabled = True
        End If
    End Sub

    Private Sub Projekt_gewechselt(ByVal Projektname As String)
        ' With no project open, only "NorbeTia" appears as the title.
        If Projektname = String.Empty Then
            OfficeFormAdorner1.DocumentName = "NorbeTia"
            OfficeFormAdorner1.ApplicationName = String.Empty
        Else
            ' With a project open, the adorner shows the project name as the document and
            ' "NorbeTia" as the application.
            OfficeFormAdorner1.DocumentName = Projektname
            OfficeFormAdorner1.ApplicationName = "NorbeTia"
        End If
    End Sub

    Private Delegate Sub Disto_Invoker(ByVal Strecke As Double)
    ''' <summary>
    ''' The event can arrive on another thread; Invoke reruns this method on the UI thread and waits
    ''' for it.
    ''' </summary>
    Private Sub Disto_Messwert_erhalten(ByVal Strecke As Double)
        Try
            If InvokeRequired Then
                Invoke(Sub() Disto_Messwert_erhalten(Strecke))
            Else
                Dim aktuelles_Control As Control = Me.ActiveControl
                ' The parent's active control is expected to be the active child form; the helper
                ' then finds the focused control or DetailView item inside it.
                If TypeOf aktuelles_Control Is Form Then
                    Dim control As System.Windows.Forms.Control = Nothing
                    Dim detail As Renvaren.Controls.DetailView.Item = Nothing
                    ActiveControl_mit_DetailviewItem_Prüfung(aktuelles_Control, control, detail)

                    Dim erfolgt As Boolean = False
                    ' A DetailView item takes precedence over a plain control; only item types
                    ' with Disto_unterstützt set accept the value.
                    If Not detail Is Nothing AndAlso detail.Enabled Then
                        Dim disto_unterstützung As Boolean = False
                        If TypeOf detail Is ItemTextBox_MideVo Then
                            disto_unterstützung = CType(detail, ItemTextBox_MideVo).Disto_unterstützt
                        ElseIf TypeOf detail Is ItemNumeric_MideVo Then
                            disto_unterstützung = CType(detail, ItemNumeric_MideVo).Disto_unterstützt
                        End If
                        If disto_unterstützung Then
                            ' A null EditValue is first set to 0 before the distance is assigned.
                            If detail.EditValue Is Nothing Then
                                detail.EditValue = 0
                            End If
                            detail.EditValue = Strecke
                            erfolgt = True
                        End If
                    ElseIf Not control Is Nothing AndAlso control.Enabled AndAlso TypeOf control Is MideVo_Controls.Textbox_MideVo Then
                        Dim txt As MideVo_Controls.Textbox_MideVo = CType(control, MideVo_Controls.Textbox_MideVo)
                        If txt.Disto_unterstützt Then
                            txt.Text = String.Empty
                            ' The text is cleared first, and any point is replaced by a comma, so
                            ' 12.345 is written as "12,345".
                            txt.Text = Strecke.ToString.Replace(".", ",")
                            erfolgt = True
                        End If
                    End If
                    ' DoEvents lets the new value be processed before Enter confirms the field;
                    ' nothing is sent when no field took the value.
                    If erfolgt Then
                        Application.DoEvents()
                        Funktionen.SendKeys("{ENTER}")
                    End If
                Else
                    ' Without an active child form, no value is written; execution only breaks
                    ' when a debugger is attached.
                    If Debugger.IsAttached Then Debugger.Break()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
