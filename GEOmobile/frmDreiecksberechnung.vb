' Implements a triangle calculator form with five modes: three sides, two sides with the enclosed
' angle, one side with two adjacent angles, two sides with the opposite angle, and a
' right-triangle check. The mode combo box decides which side and angle fields are editable, and
' Felder_zu_Berechnungstyp applies that choice through ReadOnly, border and colour. cmdOK runs in
' two states: "Berechnen" calls Berechnen, which reads the inputs, solves the triangle, fills the
' computed fields and the projection, height and area outputs, and on success switches the button
' to "OK"; pressing it again runs Leeren. _Berechnung_läuft is shared by Leeren, Berechnen and the
' GotFocus reset, and Berechnen refuses to run while it is set.
Imports GEO_mobile.Globale_Objekte
Imports NorbeTia.Basis.Funktionen

Public Class frmDreiecksberechnung

#Region "Enums"

    ''' <summary>
    ''' The member order must match the combo box entries, because SelectedIndex is compared with
    ''' these members directly and Felder_zu_Berechnungstyp also compares it with the literal 4,
    ''' which is Pythagorasprobe.
    ''' </summary>
    Private Enum Berechnungsmodus
        ''' <summary>
        ''' Value 0: a, b and c are entered, and all three angles are computed.
        ''' </summary>
        drei_Seiten
        zwei_Seiten_und_eingeschlossener_Winkel      'Winkel zwischen den beiden Seiten
        ''' <summary>
        ''' Value 2: side c and angles α and β are entered; a, b and γ are computed.
        ''' </summary>
        eine_Seite_und_zwei_anliegende_Winkel
        ''' <summary>
        ''' Value 3: a, b and α are entered. This case can have no solution, one solution or two,
        ''' and with two the user is asked to choose.
        ''' </summary>
        zwei_Seiten_und_gegenüberliegender_Winkel
        ''' <summary>
        ''' Value 4: two of the three sides are entered and the third comes from the Pythagorean
        ''' relation; angles and outputs are hidden.
        ''' </summary>
        Pythagorasprobe
    End Enum

#End Region

#Region "Membervariablen"

    ''' <summary>
    ''' Set after the OK state clears the form, so that the next KeyPress is ignored once instead of
    ''' going on to Enter, Escape or decimal-point handling.
    ''' </summary>
    Private _cmdOK_geklickt As Boolean = False
    ''' <summary>
    ''' Reentrancy flag. Berechnen returns False at once while it is True, and Leeren and the
    ''' GotFocus reset hold it True while they rewrite field values.
    ''' </summary>
    Private _Berechnung_läuft As Boolean = False

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' Sets the angle labels, and in portrait mode narrows and shrinks the items so the layout
    ''' fits. The starting graphic matches the default mode drei_Seiten.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'ein abweichendes Winkelsymbol anzeigen
        txtWinkelA.Label = "Winkel α:"
        txtWinkelB.Label = "Winkel β:"
        txtWinkelC.Label = "Winkel γ:"

        ' All size, font and position changes below apply only to portrait screens. In other
        ' orientations the designer layout is kept.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            'cmbModus
            cmbModus.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Office2007
            ' One bold 8-point font is created here and then shared by reference by every side and
            ' angle label below, so changing it later changes them all.
            cmbModus.LabelAlignment = HorizontalAlignment.Center

            'txtSeiteA
            txtSeiteA.ItemWidth = 110

            'txtSeiteB
            txtSeiteB.ItemWidth = txtSeiteA.ItemWidth

            'txtSeiteC
            txtSeiteC.ItemWidth = txtSeiteA.ItemWidth

            'txtWinkelA
            txtWinkelA.ItemWidth = -1

            'txtWinkelB
            txtWinkelB.ItemWidth = -1

            'txtWinkelC
            txtWinkelC.ItemWidth = -1

            'txtSeiteA
            txtSeiteA.LabelWidth = 45

            'txtSeiteB
            txtSeiteB.LabelWidth = txtSeiteA.LabelWidth

            'txtSeiteC
            txtSeiteC.LabelWidth = txtSeiteA.LabelWidth

            'txtWinkelA
            txtWinkelA.LabelWidth = 55

            'txtWinkelB
            txtWinkelB.LabelWidth = txtWinkelA.LabelWidth

            'txtWinkelC
            txtWinkelC.LabelWidth = txtWinkelA.LabelWidth

            'txtSeiteA
            txtSeiteA.LabelFont = New System.Drawing.Font(txtSeiteA.LabelFont.Name, 8, System.Drawing.FontStyle.Bold)

            'txtSeiteB
            txtSeiteB.LabelFont = txtSeiteA.LabelFont

            'txtSeiteC
            txtSeiteC.LabelFont = txtSeiteA.LabelFont

            'txtWinkelA
            txtWinkelA.LabelFont = txtSeiteA.LabelFont

            'txtWinkelB
            txtWinkelB.LabelFont = txtSeiteA.LabelFont

            'txtWinkelC
            txtWinkelC.LabelFont = txtSeiteA.LabelFont

            'txtSeiteA
            txtSeiteA.TextFont = New System.Drawing.Font(txtSeiteA.TextFont.Name, 8, System.Drawing.FontStyle.Regular)

            'txtSeiteB
            txtSeiteB.TextFont = txtSeiteA.TextFont

            'txtSeiteC
            txtSeiteC.TextFont = txtSeiteA.TextFont

            'txtWinkelA
            txtWinkelA.TextFont = txtSeiteA.TextFont

            'txtWinkelB
            txtWinkelB.TextFont = txtSeiteA.TextFont

            'txtWinkelC
            txtWinkelC.TextFont = txtSeiteA.TextFont

            ' Reduces the heights of three layout items to make room for the graphic placed below.
            With Item2
                .Height -= 6
            End With
            With Item5
                .Height -= 8
            End With
            With Item7
                .Height -= 6
            End With

            'HeaderP
            HeaderP.LabelWidth = 100

            'HeaderQ
            HeaderQ.LabelWidth = HeaderP.LabelWidth

            'HeaderH
            HeaderH.LabelWidth = HeaderP.LabelWidth

            'HeaderFläche
            HeaderFläche.LabelWidth = HeaderP.LabelWidth

            ' Fixed position of the triangle graphic inside the detail view for the portrait
            ' layout.
            ItemGrafik.XY_Position_auf_Detailview = New Rectangle(25, 234, 190, 86)
        End If

        ' The starting image is set outside the portrait branch so that it shows in every
        ' orientation.
        ItemGrafik.Image = My.Resources.Dreiecksberechnung_1
    End Sub

#End Region

#Region "Form_Events"

    ''' <summary>
    ''' The key handlers below depend on KeyPreview being True. Hardware keys and the on-screen
    ''' keyboard are set up before the fields are cleared and before the mode is set.
    ''' </summary>
    Private Sub frmDreiecksberechnung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Standardwert initialisieren
        Me.KeyPreview = True

        Funktionen.Skalieren(Me, 0, 0)

        'Send-Tasten bzw. On-Screen-Tastatur initialisieren (vorzeitige Initialisierung ist nötig!)
        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        'Tastaturbelegung
        Funktionen.TABLET_numerische_Tastatur_anzeigen()

        'CMB
        cmbModus.Enabled = True
        ' Leeren runs before the mode is forced. Felder_zu_Berechnungstyp inside it therefore uses
        ' whatever index the combo box has at this moment.
        Leeren()

        ' Writes the index only when it differs, so an already-correct mode is left untouched.
        If cmbModus.SelectedIndex <> Berechnungsmodus.drei_Seiten Then cmbModus.SelectedIndex = Berechnungsmodus.drei_Seiten

        ' Gives the combo box focus but keeps its list closed, so the first Enter or arrow key
        ' moves through the fields instead of the list.
        cmbModus.SetFocus()
        cmbModus.DroppedDown = False
    End Sub

    ''' <summary>
    ''' Anwenderfelder leeren
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Leeren()
        ' Holding the flag makes any Berechnen call made while the fields are emptied return False
        ' at once.
        _Berechnung_läuft = True
        txtSeiteA.Value = Nothing
        txtSeiteB.Value = Nothing
        txtSeiteC.Value = Nothing
        txtWinkelA.Value = Nothing
        txtWinkelB.Value = Nothing
        txtWinkelC.Value = Nothing
        HeaderP.Value = Nothing
        HeaderQ.Value = Nothing
        HeaderH.Value = Nothing
        HeaderFläche.Value = Nothing
        ' Resets the two-state button to its calculate state, so the next click computes instead
        ' of clearing.
        cmdOK.Text = "Berechnen"
        ' Re-applies editability and colours for the current mode after the values are gone.
        Felder_zu_Berechnungstyp()
        _Berechnung_läuft = False
    End Sub

    ''' <summary>
    ''' Two one-shot flags are checked first and each swallows exactly one key press:
    ''' _cmdOK_geklickt after the button's clear step, and Key_handled when the detail view has
    ''' already processed the key.
    ''' </summary>
    Private Sub frmDreiecksberechnung_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If _cmdOK_geklickt Then
            _cmdOK_geklickt = False
            Exit Sub
        End If

        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' Escape closes the form at once when the on-screen keyboard is enabled. Otherwise, from a
        ' field it first returns to the combo box, and from the combo box, or when the combo box
        ' is disabled, it closes the form.
        If e.KeyChar = ChrW(Keys.Escape) Then
            If INI_Werte.Bildschirmtastatur_anzeigen Then Close()

            If DetailView1.Focused Then
                If DetailView1.SelectedItem Is cmbModus OrElse (INI_Werte.Bildschirmtastatur_anzeigen AndAlso DetailView1.SelectedItem Is Nothing) Then
                    Close()
                ElseIf cmbModus.Enabled Then
                    DetailView1.SelectedItem = cmbModus
                Else
                    Close()
                End If
            End If
        End If

        ' Enter moves to the next field. When a combo box is selected but not dropped down, the
        ' method exits and the key is left for the combo box.
        If e.KeyChar = ChrW(Keys.Enter) Then
            If DetailView1.Focused Then
                'falls die Combo nicht ausgeklappt ist
                If Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = False Then Exit Sub
                e.Handled = True
                Nächstes_Control()
            End If
        End If

        'Punkt in Beistrich umwandeln
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            e.Handled = True
            Funktionen.SendKeys(",")
        End If
    End Sub

    ''' <summary>
    ''' Keys pass through Bereinige_Keycode so that device-specific codes match the logical keys.
    ''' The order of the branches matters: a mapped TAB, F6 and F10 are checked before arrows, Tab,
    ''' End and F1.
    ''' </summary>
    Private Sub frmDreiecksberechnung_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If DetailView1.Key_handled Then
            DetailView1.Key_handled = False
            Exit Sub
        End If

        ' A device key that maps to TAB but is not the real Tab key is turned into a real Tab,
        ' with "+" added for Shift, so that the navigation below handles it.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True

            'Ok
            If cmdOK.Enabled Then cmdOK_Clicked(cmdOK, New Renvaren.Controls.DetailView.ItemEventArgs)
        Else
            ' Down or Tab moves forward. When the selected combo box is dropped down, Down is left
            ' to the list so the user can scroll the entries.
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift = True) Then
                If DetailView1.Focused Then
                    'falls die Combo ausgeklappt ist
                    If e.KeyCode = Keys.Down AndAlso Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then Exit Sub
                    e.Handled = True
                    Nächstes_Control()
                    Exit Sub
                End If
            End If

            ' Up or Shift+Tab moves backward, with the same exception for an open combo list.
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift = True) Then
                If DetailView1.Focused Then
                    'falls die Combo ausgeklappt ist
                    If e.KeyCode = Keys.Up AndAlso Funktionen.Detailview_Combobox_selektiert(DetailView1) AndAlso CType(DetailView1.SelectedItem, ItemCombobox_MideVo).DroppedDown = True Then Exit Sub
                    e.Handled = True
                    Vorheriges_Control()
                    Exit Sub
                End If
            End If

            ' End jumps to the button only on the first page and only when no input field is
            ' selected, so End still moves the caret inside a text field.
            If e.KeyCode = Keys.End Then
                'nur wenn kein Text markiert ist
                If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) = True Then Exit Sub
                Dim reiter_index As Integer = DetailView1.CurrentPageIndex

                If reiter_index = 0 Then cmdOK.SetFocus()

                e.Handled = True
            End If

            ' F1 opens the help text for this form.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                Funktionen.RTF_anzeigen("Dreiecksberechnung.rtf", Me, Nothing)
            End If
        End If
    End Sub

#End Region

#Region "Events_Items"

    ''' <summary>
    ''' Changing mode discards all values first, then shows the graphic for the new mode. The index
    ''' must also lie within the number of ImageList1 images, otherwise the graphic is removed.
    ''' </summary>
    Private Sub cmbModus_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbModus.Changed
        Leeren()

        If cmbModus.SelectedIndex >= 0 AndAlso cmbModus.SelectedIndex <= ImageList1.Images.Count - 1 Then
            'kein Resource-Item und dafür einzelnes Zeichnen, da sonst irgendwann ein solches Event fälschlicherweise aufgerufen wird
            Select Case cmbModus.SelectedIndex
                Case Berechnungsmodus.drei_Seiten
                    ItemGrafik.Image = My.Resources.Dreiecksberechnung_1
                Case Berechnungsmodus.zwei_Seiten_und_eingeschlossener_Winkel
                    ItemGrafik.Image = My.Resources.Dreiecksberechnung_2
                Case Berechnungsmodus.eine_Seite_und_zwei_anliegende_Winkel
                    ItemGrafik.Image = My.Resources.Dreiecksberechnung_3
                Case Berechnungsmodus.zwei_Seiten_und_gegenüberliegender_Winkel
                    ItemGrafik.Image = My.Resources.Dreiecksberechnung_4
                Case Berechnungsmodus.Pythagorasprobe
                    ItemGrafik.Image = My.Resources.Dreiecksberechnung_5_ab
            End Select
        Else
            ' Out of range, for example -1 when nothing is selected, leaves no graphic at all.
            ItemGrafik.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Maps each mode to its inputs. Editable fields are inputs, and read-only fields receive
    ''' computed results. An index that matches no case, such as -1, leaves the ReadOnly flags as
    ''' they were. Redraw is suspended so that the many property changes repaint only once.
    ''' </summary>
    Private Sub Felder_zu_Berechnungstyp()
        DetailView1.SuspendRedraw()

        Select Case CType(cmbModus.SelectedIndex, Berechnungsmodus)
            Case Berechnungsmodus.drei_Seiten
                ' Three sides are the inputs; all angles are computed.
                txtSeiteA.ReadOnly = False
                txtSeiteB.ReadOnly = False
                txtSeiteC.ReadOnly = False
                txtWinkelA.ReadOnly = True
                txtWinkelB.ReadOnly = True
                txtWinkelC.ReadOnly = True
            Case Berechnungsmodus.zwei_Seiten_und_eingeschlossener_Winkel
                ' Inputs are b, c and the enclosed angle α, from which a, β and γ are computed.
                txtSeiteA.ReadOnly = True
                txtSeiteB.ReadOnly = False
                txtSeiteC.ReadOnly = False
                txtWinkelA.ReadOnly = False
                txtWinkelB.ReadOnly = True
                txtWinkelC.ReadOnly = True
            Case Berechnungsmodus.eine_Seite_und_zwei_anliegende_Winkel
                ' Inputs are side c and its two adjacent angles α and β.
                txtSeiteA.ReadOnly = True
                txtSeiteB.ReadOnly = True
                txtSeiteC.ReadOnly = False
                txtWinkelA.ReadOnly = False
                txtWinkelB.ReadOnly = False
                txtWinkelC.ReadOnly = True
            Case Berechnungsmodus.zwei_Seiten_und_gegenüberliegender_Winkel
                ' Inputs are a, b and α, the angle opposite a.
                txtSeiteA.ReadOnly = False
                txtSeiteB.ReadOnly = False
                txtSeiteC.ReadOnly = True
                txtWinkelA.ReadOnly = False
                txtWinkelB.ReadOnly = True
                txtWinkelC.ReadOnly = True
            Case Berechnungsmodus.Pythagorasprobe
                ' All three sides are editable. Berechnen fills whichever one is missing and
                ' colours it red itself.
                txtSeiteA.ReadOnly = False
                txtSeiteB.ReadOnly = False
                txtSeiteC.ReadOnly = False
                txtWinkelA.ReadOnly = True
                txtWinkelB.ReadOnly = True
                txtWinkelC.ReadOnly = True
        End Select

        'Rahmenlinien zeichnen bzw. entfernen
        Dim rahmen As Renvaren.Controls.DetailView.ItemBorder = Renvaren.Controls.DetailView.ItemBorder.Underline
        ' Only editable fields get an underline. Computed fields have no border, so the user can
        ' tell inputs from results.
        txtSeiteA.ItemBorder = If(txtSeiteA.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)
        txtSeiteB.ItemBorder = If(txtSeiteB.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)
        txtSeiteC.ItemBorder = If(txtSeiteC.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)
        txtWinkelA.ItemBorder = If(txtWinkelA.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)
        txtWinkelB.ItemBorder = If(txtWinkelB.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)
        txtWinkelC.ItemBorder = If(txtWinkelC.ReadOnly = False, rahmen, Renvaren.Controls.DetailView.ItemBorder.None)

        'Winkelanzeige
        txtWinkelA.Visible = Not cmbModus.SelectedIndex = 4
        ' Index 4 is Pythagorasprobe. In that mode angles play no part, so they are hidden.
        txtWinkelB.Visible = Not cmbModus.SelectedIndex = 4
        txtWinkelC.Visible = Not cmbModus.SelectedIndex = 4

        'xyh-Anzeige
        HeaderP.Visible = Not cmbModus.SelectedIndex = 4
        ' Projection, height and area outputs are also hidden in Pythagoras mode, since Berechnen
        ' does not compute them there.
        HeaderQ.Visible = Not cmbModus.SelectedIndex = 4
        HeaderH.Visible = Not cmbModus.SelectedIndex = 4
        HeaderFläche.Visible = Not cmbModus.SelectedIndex = 4

        'Beschriftungsfarbe
        txtSeiteA.LabelForeColor = If(txtSeiteA.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)
        ' Inputs are drawn in black and computed fields in red, both for the label and, below, for
        ' the text.
        txtSeiteB.LabelForeColor = If(txtSeiteB.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)
        txtSeiteC.LabelForeColor = If(txtSeiteC.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)
        txtWinkelA.LabelForeColor = If(txtWinkelA.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)
        txtWinkelB.LabelForeColor = If(txtWinkelB.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)
        txtWinkelC.LabelForeColor = If(txtWinkelC.ReadOnly = False, System.Drawing.Color.Black, System.Drawing.Color.Red)

        txtSeiteA.TextForeColor = txtSeiteA.LabelForeColor
        txtSeiteB.TextForeColor = txtSeiteB.LabelForeColor
        txtSeiteC.TextForeColor = txtSeiteC.LabelForeColor
        txtWinkelA.TextForeColor = txtWinkelA.LabelForeColor
        txtWinkelB.TextForeColor = txtWinkelB.LabelForeColor
        txtWinkelC.TextForeColor = txtWinkelC.LabelForeColor

        ' Must pair with SuspendRedraw above, or the detail view would stay frozen.
        DetailView1.ResumeRedraw()
    End Sub

#End Region

#Region "Useraktionen_für_berechnung"

    ''' <summary>
    ''' Forward navigation that stays on an empty or zero field until it is filled. In Pythagoras
    ''' mode, once a and b are both set, leaving b jumps straight to the button, since c is then
    ''' computed.
    ''' </summary>
    Private Sub Nächstes_Control()
        'aktuellen Detaiview-Wert übernehmen, da z.B. bei Gerätedaten übernehmen und anschließendem Focus-Aufruf die Eingabe des Users wieder gelöscht wird
        Aktualisiere_Detailview_Werte()

        ' In every mode except Pythagoras, each of the six fields is checked. Text that is "0" or
        ' blank after trimming keeps the selection on that same field.
        If cmbModus.SelectedIndex <> Berechnungsmodus.Pythagorasprobe Then
            If DetailView1.SelectedItem Is txtSeiteA Then
                If txtSeiteA.Text.Trim = "0" OrElse txtSeiteA.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtSeiteA
                    Exit Sub
                End If
            End If

            If DetailView1.SelectedItem Is txtSeiteB Then
                If txtSeiteB.Text.Trim = "0" OrElse txtSeiteB.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtSeiteB
                    Exit Sub
                End If
            End If

            If DetailView1.SelectedItem Is txtSeiteC Then
                If txtSeiteC.Text.Trim = "0" OrElse txtSeiteC.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtSeiteC
                    Exit Sub
                End If
            End If

            If DetailView1.SelectedItem Is txtWinkelA Then
                If txtWinkelA.Text.Trim = "0" OrElse txtWinkelA.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtWinkelA
                    Exit Sub
                End If
            End If

            If DetailView1.SelectedItem Is txtWinkelB Then
                If txtWinkelB.Text.Trim = "0" OrElse txtWinkelB.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtWinkelB
                    Exit Sub
                End If
            End If

            If DetailView1.SelectedItem Is txtWinkelC Then
                If txtWinkelC.Text.Trim = "0" OrElse txtWinkelC.Text.Trim = "" Then
                    DetailView1.SelectedItem = txtWinkelC
                    Exit Sub
                End If
            End If
        Else
            ' Only applies when b is being left. With a = 3 and b = 4 focus goes to cmdOK, while
            ' with a empty the generic step below runs.
            If DetailView1.SelectedItem Is txtSeiteB AndAlso txtSeiteA.Text.Trim <> "0" AndAlso txtSeiteA.Text.Trim <> "" AndAlso txtSeiteB.Text.Trim <> "0" AndAlso txtSeiteB.Text.Trim <> "" Then
                DetailView1.SelectedItem = cmdOK
                cmdOK.SetFocus()
                Exit Sub
            End If
        End If

        'falls alle gefüllt sind oder erstes freies
        Funktionen.Detailview_Focus_NächstesControl(DetailView1, False, True, True)
    End Sub

    ''' <summary>
    ''' Backward navigation through the same helper, with its first flag reversing the direction.
    ''' </summary>
    Private Sub Vorheriges_Control()
        Funktionen.Detailview_Focus_NächstesControl(DetailView1, True, True, True)
    End Sub

    ''' <summary>
    ''' Detailviewwerte aktualisieren, um z.B. den Detailviewkontrollen die zugehörige Anwender-Property zuzuweisen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Aktualisiere_Detailview_Werte()
        ' Commits the pending edit through UpdateControl and then restores the previously selected
        ' item, so the field checks in Nächstes_Control still see the item the user was on.
        Dim akt_selektierter_Eintrag As Object = DetailView1.SelectedItem
        DetailView1.UpdateControl()
        DetailView1.SelectedItem = akt_selektierter_Eintrag
    End Sub

    ''' <summary>
    ''' "OK" means a result is on screen, so the click clears everything and returns to the mode
    ''' box. Any other text means compute, and the button switches to "OK" only when Berechnen
    ''' reports success.
    ''' </summary>
    Private Sub cmdOK_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdOK.Clicked
        If Not cmdOK.Text = "OK" Then
            If Berechnen() = True Then cmdOK.Text = "OK"
        Else
            Leeren()
            cmbModus.SetFocus()
            ' Swallows the next KeyPress so that it is not handled again by the form's key handler
            ' after the reset.
            _cmdOK_geklickt = True
        End If
    End Sub

    ''' <summary>
    ''' Solves the triangle for the current mode and writes the results back to the fields. Returns
    ''' True only on success. Failures show a message and, in the cases that check the result, clear
    ''' only the computed fields. Exceptions are reported and also return False. The reentrancy flag
    ''' is released on every path.
    ''' </summary>
    Private Function Berechnen() As Boolean
        If _Berechnung_läuft Then Return False
        _Berechnung_läuft = True
        ' Becomes False on any failed construction check or exception, and is the function's
        ' return value.
        Dim berechnung_funktioniert_einwandfrei As Boolean = True

        'Fehlerbehandlung abfangen
        Try
            Dim Seite_a As Double
            Dim Seite_b As Double
            Dim Seite_c As Double
            Dim Winkel_A As Double
            Dim Winkel_B As Double
            Dim Winkel_C As Double
            ' bx and by hold the two parts of side c split by the foot of the height, cx holds the
            ' height and cy the area. They stay 0 in Pythagoras mode.
            Dim bx As Double, by As Double
            Dim cx As Double, cy As Double

            'Werte auslesen
            If txtSeiteA.Value IsNot Nothing Then Seite_a = CType(If(IsNumeric(txtSeiteA.Value), txtSeiteA.Value, 0), Double)
            ' Empty fields leave the variable at 0, and a non-numeric value is also read as 0.
            If txtSeiteB.Value IsNot Nothing Then Seite_b = CType(If(IsNumeric(txtSeiteB.Value), txtSeiteB.Value, 0), Double)
            If txtSeiteC.Value IsNot Nothing Then Seite_c = CType(If(IsNumeric(txtSeiteC.Value), txtSeiteC.Value, 0), Double)
            If txtWinkelA.Value IsNot Nothing Then
                Winkel_A = CType(If(IsNumeric(txtWinkelA.Value), txtWinkelA.Value, 0), Double)
                ' Converted so that the Math.Sin, Math.Cos and Math.Atan calls below, which work
                ' in radians, can use the angle directly.
                Winkel_A = Gradmaß_zu_Bogenmaß(Winkel_A)
            End If
            If txtWinkelB.Value IsNot Nothing Then
                Winkel_B = CType(If(IsNumeric(txtWinkelB.Value), txtWinkelB.Value, 0), Double)
                Winkel_B = Gradmaß_zu_Bogenmaß(Winkel_B)
            End If
            If txtWinkelC.Value IsNot Nothing Then
                Winkel_C = CType(If(IsNumeric(txtWinkelC.Value), txtWinkelC.Value, 0), Double)
                Winkel_C = Gradmaß_zu_Bogenmaß(Winkel_C)
            End If

            'ohne Inputs keine Berechnung ausführen
            If Seite_a = 0 AndAlso Seite_b = 0 AndAlso Seite_c = 0 AndAlso Winkel_A = 0 AndAlso Winkel_B = 0 AndAlso Winkel_C = 0 Then
                _Berechnung_läuft = False
                Return False
            End If

            'Variablencheck
            Select Case DirectCast(cmbModus.SelectedIndex, Berechnungsmodus)
                ' Only a + b > c is tested directly. A violation of the other inequalities makes a
                ' cosine fall outside [-1, 1], its square root NaN, and that is caught below. For
                ' example a = 10, b = 1, c = 2 passes the first test, but cos α = -23.75 gives
                ' NaN.
                Case Berechnungsmodus.drei_Seiten
                    Dim dreiecksverhältnis_stimmt As Boolean = True

                    'Dreieckskonstruktion testen
                    If (Seite_a + Seite_b) > Seite_c Then

                        ' Law of cosines: cos α = (b² + c² − a²) / (2bc). For a = 3, b = 4, c = 5
                        ' this gives (16 + 25 − 9) / 40 = 0.8.
                        Winkel_A = (-(Seite_a ^ 2) + (Seite_b ^ 2) + (Seite_c ^ 2)) / (2 * Seite_b * Seite_c)
                        ' Arccosine built from Atan: acos(x) = atan(x / −√(1 − x²)) + π/2, where
                        ' 2·atan(1) = π/2. For x = 0.8 this gives α ≈ 36.87°. At x = 1 the
                        ' division by −0 gives −∞, and atan(−∞) + π/2 = 0.
                        Winkel_A = Math.Atan(Winkel_A / (-Math.Sqrt(-Winkel_A ^ 2 + 1))) + (2 * Math.Atan(1))

                        ' Same steps for β: (9 + 25 − 16) / 30 = 0.6, so β ≈ 53.13°.
                        Winkel_B = (-(Seite_b ^ 2) + (Seite_a ^ 2) + (Seite_c ^ 2)) / (2 * Seite_a * Seite_c)
                        Winkel_B = Math.Atan(Winkel_B / (-Math.Sqrt(-Winkel_B ^ 2 + 1))) + (2 * Math.Atan(1))
                        ' γ = π − α − β, with 4·atan(1) = π. For 3-4-5 this gives γ = 90°.
                        Winkel_C = (4 * Math.Atan(1)) - Winkel_A - Winkel_B

                        ' Any infinite, NaN or negative angle marks the construction as
                        ' impossible.
                        If Double.IsInfinity(Winkel_A) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Winkel_A) Then dreiecksverhältnis_stimmt = False
                        If Winkel_A < 0 Then dreiecksverhältnis_stimmt = False

                        If Double.IsInfinity(Winkel_B) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Winkel_B) Then dreiecksverhältnis_stimmt = False
                        If Winkel_B < 0 Then dreiecksverhältnis_stimmt = False

                        If Double.IsInfinity(Winkel_C) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Winkel_C) Then dreiecksverhältnis_stimmt = False
                        If Winkel_C < 0 Then dreiecksverhältnis_stimmt = False
                    Else
                        dreiecksverhältnis_stimmt = False
                    End If

                    ' The message and a return of focus to the first input are shared by every
                    ' failure in this mode.
                    If Not dreiecksverhältnis_stimmt Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                        txtSeiteA.SetFocus()
                        berechnung_funktioniert_einwandfrei = False
                    End If
                Case Berechnungsmodus.zwei_Seiten_und_eingeschlossener_Winkel
                    Dim dreiecksverhältnis_stimmt As Boolean = True

                    ' Law of cosines for the side opposite the enclosed angle. For b = 4, c = 5
                    ' and α = 90° the cosine term is 0, so a = √41 ≈ 6.403.
                    Seite_a = Math.Sqrt(Seite_b ^ 2 + Seite_c ^ 2 - 2 * Seite_b * Seite_c * Math.Cos(Winkel_A))

                    ' β is then found from the three sides with the same arccosine steps as in the
                    ' first mode.
                    Winkel_B = (-(Seite_b ^ 2) + (Seite_a ^ 2) + (Seite_c ^ 2)) / (2 * Seite_a * Seite_c)
                    Winkel_B = Math.Atan(Winkel_B / (-Math.Sqrt(-Winkel_B ^ 2 + 1))) + (2 * Math.Atan(1))
                    ' γ is the remainder to π. If α is 180° or more, γ becomes negative and is
                    ' rejected below.
                    Winkel_C = (4 * Math.Atan(1)) - Winkel_A - Winkel_B

                    ' A NaN side, for example from an empty field giving α = 0 together with b = c
                    ' = 0, is caught here.
                    If Double.IsInfinity(Seite_a) OrElse Double.IsNaN(Seite_a) OrElse Seite_a < 0 Then dreiecksverhältnis_stimmt = False

                    If Double.IsInfinity(Winkel_B) Then dreiecksverhältnis_stimmt = False
                    If Double.IsNaN(Winkel_B) Then dreiecksverhältnis_stimmt = False
                    If Winkel_B < 0 Then dreiecksverhältnis_stimmt = False

                    If Double.IsInfinity(Winkel_C) Then dreiecksverhältnis_stimmt = False
                    If Double.IsNaN(Winkel_C) Then dreiecksverhältnis_stimmt = False
                    If Winkel_C < 0 Then dreiecksverhältnis_stimmt = False

                    If Not dreiecksverhältnis_stimmt Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                        txtWinkelA.SetFocus()
                        berechnung_funktioniert_einwandfrei = False
                    End If
                Case Berechnungsmodus.eine_Seite_und_zwei_anliegende_Winkel
                    Dim dreiecksverhältnis_stimmt As Boolean = True

                    ' Law of sines with γ = π − α − β, so sin γ = sin(α + β). When α + β reaches π
                    ' the divisor is at or near 0, which gives an infinite or huge side, or a
                    ' negative γ, and fails the checks below.
                    Seite_a = Math.Sin(Winkel_A) * Seite_c / Math.Sin(Winkel_A + Winkel_B)
                    Seite_b = Math.Sin(Winkel_B) * Seite_c / Math.Sin(Winkel_A + Winkel_B)
                    ' For example c = 10, α = β = 60° gives γ = 60° and a = b = 10.
                    Winkel_C = (4 * Math.Atan(1)) - Winkel_A - Winkel_B

                    ' All three computed values must be finite, non-NaN and not negative.
                    If Double.IsInfinity(Seite_a) OrElse Double.IsNaN(Seite_a) OrElse Seite_a < 0 Then dreiecksverhältnis_stimmt = False
                    If Double.IsInfinity(Seite_b) OrElse Double.IsNaN(Seite_b) OrElse Seite_b < 0 Then dreiecksverhältnis_stimmt = False
                    If Double.IsInfinity(Winkel_C) OrElse Double.IsNaN(Winkel_C) OrElse Winkel_C < 0 Then dreiecksverhältnis_stimmt = False

                    If Not dreiecksverhältnis_stimmt Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                        txtWinkelA.SetFocus()
                        berechnung_funktioniert_einwandfrei = False
                    End If
                Case Berechnungsmodus.zwei_Seiten_und_gegenüberliegender_Winkel
                    Dim dreiecksverhältnis_stimmt As Boolean = True

                    'falls die Seite a größer ist, dann gibt es nur eine Lösung
                    If Seite_a >= Seite_b Then
                        ' Case a ≥ b has exactly one solution: sin β = b·sin α / a. For a = 5, b =
                        ' 4 and α = 90°, sin β = 0.8.
                        Winkel_B = (Seite_b * Math.Sin(Winkel_A)) / (Seite_a)
                        ' Arcsine built from Atan: asin(x) = atan(x / √(1 − x²)). This gives β ≈
                        ' 53.13° for x = 0.8.
                        Winkel_B = Math.Atan(Winkel_B / Math.Sqrt(-Winkel_B ^ 2 + 1))
                        ' Then γ = π − (α + β) ≈ 36.87°.
                        Winkel_C = 4 * Math.Atan(1) - (Winkel_A + Winkel_B)
                        ' Law of sines for c. In the example, c = 5 · sin(36.87°) / 1 = 3.
                        Seite_c = (Seite_a * Math.Sin(Winkel_C)) / Math.Sin(Winkel_A)
                    Else 'falls die Seite a kleiner ist, dann gibt es unter Umständen 2 Lösungen

                        'falls keine Lösung möglich ist
                        If (Seite_b * Math.Sin(Winkel_A)) > Seite_a Then
                            ' In this branch the message is shown, but the flag is the only thing
                            ' set. β, γ and c stay at 0, which passes the checks below, so no
                            ' second message follows.
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                            berechnung_funktioniert_einwandfrei = False
                        ElseIf fns(Seite_b * Math.Sin(Winkel_A)) = fns(Seite_a) Then 'falls eine Lösung möglich ist
                            ' β is set to exactly 90° instead of being computed, since the arcsine
                            ' formula would divide by zero at x = 1.
                            Winkel_B = Math.PI / 2                                      'Extremlösung

                            Winkel_C = 4 * Math.Atan(1) - (Winkel_A + Winkel_B)
                            Seite_c = (Seite_a * Math.Sin(Winkel_C)) / Math.Sin(Winkel_A)
                        Else 'falls 2 Lösungen möglich sind
                            ' Two triangles fit. The acute β comes first from the arcsine; for b =
                            ' 10, a = 6 and α = 30°, sin β = 10 · 0.5 / 6 ≈ 0.833, so β ≈ 56.44°.
                            Winkel_B = (Seite_b * Math.Sin(Winkel_A)) / (Seite_a)
                            Winkel_B = Math.Atan(Winkel_B / Math.Sqrt(-Winkel_B ^ 2 + 1))

                            ' Answering "No" selects the obtuse solution π − β. In the example
                            ' that is ≈ 123.56°, which then gives a smaller γ and a shorter c.
                            If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckslösung zweideutig!" & Environment.NewLine & Environment.NewLine & "Winkel β spitz?",
                                MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then Winkel_B = (Math.PI) - Winkel_B

                            ' γ and c follow from the chosen β exactly as in the single-solution
                            ' branch.
                            Winkel_C = 4 * Math.Atan(1) - (Winkel_A + Winkel_B)
                            Seite_c = (Seite_a * Math.Sin(Winkel_C)) / Math.Sin(Winkel_A)
                        End If
                    End If

                    ' The result checks are shared by all three branches. They catch NaN from
                    ' values outside the arcsine's range and negative γ when α + β exceeds π.
                    If Double.IsInfinity(Winkel_B) Then dreiecksverhältnis_stimmt = False
                    If Double.IsNaN(Winkel_B) Then dreiecksverhältnis_stimmt = False
                    If Winkel_B < 0 Then dreiecksverhältnis_stimmt = False

                    If Double.IsInfinity(Winkel_C) Then dreiecksverhältnis_stimmt = False
                    If Double.IsNaN(Winkel_C) Then dreiecksverhältnis_stimmt = False
                    If Winkel_C < 0 Then dreiecksverhältnis_stimmt = False

                    If Double.IsInfinity(Seite_c) Then dreiecksverhältnis_stimmt = False
                    If Double.IsNaN(Seite_c) Then dreiecksverhältnis_stimmt = False
                    If Seite_c < 0 Then dreiecksverhältnis_stimmt = False

                    If Not dreiecksverhältnis_stimmt Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                        txtSeiteA.SetFocus()
                        berechnung_funktioniert_einwandfrei = False
                    End If
                Case Berechnungsmodus.Pythagorasprobe
                    Dim dreiecksverhältnis_stimmt As Boolean = True

                    ' Which pair of sides is filled decides what is computed, in this order: a and
                    ' b give c, then a and c give b, then b and c give a. If all three are filled,
                    ' a and b win and c is overwritten. For a = 3 and b = 4, c = fns(5).
                    If Seite_a > 0 AndAlso Seite_b > 0 Then
                        'Pythagorasprobe
                        Seite_c = fns(Math.Sqrt(Seite_a ^ 2 + Seite_b ^ 2))

                        ' The computed c is checked for infinity, NaN and negative values. Only a
                        ' finite, non-negative result is coloured red as the computed field.
                        If Double.IsInfinity(Seite_c) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Seite_c) Then dreiecksverhältnis_stimmt = False
                        If Seite_c < 0 Then dreiecksverhältnis_stimmt = False

                        ' Editable fields are black after Felder_zu_Berechnungstyp, so the red
                        ' colour here marks the side that was filled in.
                        If dreiecksverhältnis_stimmt Then
                            txtSeiteC.LabelForeColor = System.Drawing.Color.Red
                            txtSeiteC.TextForeColor = System.Drawing.Color.Red
                        End If

                        ' The graphic also changes to show which pair of sides was given.
                        ItemGrafik.Image = My.Resources.Dreiecksberechnung_5_ab
                    ElseIf Seite_a > 0 AndAlso Seite_c > 0 Then
                        'Pythagorasprobe
                        Seite_b = fns(Math.Sqrt((Seite_c ^ 2) - (Seite_a ^ 2)))

                        ' If c is smaller than a, c² − a² is negative and the square root gives
                        ' NaN, which is rejected here.
                        If Double.IsInfinity(Seite_b) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Seite_b) Then dreiecksverhältnis_stimmt = False
                        If Seite_b < 0 Then dreiecksverhältnis_stimmt = False

                        If dreiecksverhältnis_stimmt Then
                            txtSeiteB.LabelForeColor = System.Drawing.Color.Red
                            txtSeiteB.TextForeColor = System.Drawing.Color.Red
                        End If

                        ItemGrafik.Image = My.Resources.Dreiecksberechnung_5_ac
                    ElseIf Seite_b > 0 AndAlso Seite_c > 0 Then
                        'Pythagorasprobe
                        Seite_a = fns(Math.Sqrt((Seite_c ^ 2) - (Seite_b ^ 2)))

                        ' The same check for c smaller than b when a is computed.
                        If Double.IsInfinity(Seite_a) Then dreiecksverhältnis_stimmt = False
                        If Double.IsNaN(Seite_a) Then dreiecksverhältnis_stimmt = False
                        If Seite_a < 0 Then dreiecksverhältnis_stimmt = False

                        If dreiecksverhältnis_stimmt Then
                            txtSeiteA.LabelForeColor = System.Drawing.Color.Red
                            txtSeiteA.TextForeColor = System.Drawing.Color.Red
                        End If

                        ItemGrafik.Image = My.Resources.Dreiecksberechnung_5_bc
                    Else
                        ' Fewer than two positive sides means there is nothing to compute.
                        dreiecksverhältnis_stimmt = False
                    End If

                    ' In Pythagoras mode, focus goes back to side a after a failure.
                    If Not dreiecksverhältnis_stimmt Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Dreieckskonstruktion nicht möglich!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                        txtSeiteA.SetFocus()
                        berechnung_funktioniert_einwandfrei = False
                    End If
            End Select

            ' On success the results are written out. On failure only computed fields are emptied,
            ' and the user's inputs stay.
            If berechnung_funktioniert_einwandfrei = True Then
                'xy-Berechnung
                If cmbModus.SelectedIndex <> Berechnungsmodus.Pythagorasprobe Then
                    ' Projection of b onto c, measured from the vertex of α. For 3-4-5, by = 4 ·
                    ' 0.8 = 3.2.
                    by = Seite_b * Math.Cos(Winkel_A)
                    ' The rest of c: 5 − 3.2 = 1.8.
                    bx = Seite_c - by
                    ' Height on c by Pythagoras: √(16 − 10.24) = 2.4.
                    cx = Math.Sqrt(Seite_b ^ 2 - by ^ 2)
                    ' Area as half of base times height: 5 · 2.4 / 2 = 6.
                    cy = (Seite_c * cx) / 2
                End If

                'eingeben
                txtSeiteA.Value = Seite_a.ToString("0.000")
                ' Sides are written with three decimals, and inputs are rewritten in this same
                ' format.
                txtSeiteB.Value = Seite_b.ToString("0.000")
                txtSeiteC.Value = Seite_c.ToString("0.000")
                ' Angles are converted back with Bogenmaß_zu_Gradmaß and formatted with four
                ' decimals.
                Dim winkel_A_in_Grad As String = Bogenmaß_zu_Gradmaß(Winkel_A).ToString("0.0000")
                Dim winkel_B_in_Grad As String = Bogenmaß_zu_Gradmaß(Winkel_B).ToString("0.0000")
                Dim winkel_C_in_Grad As String = Bogenmaß_zu_Gradmaß(Winkel_C).ToString("0.0000")
                ' Angles of 0 or less are shown blank instead of as "0,0000". This is why the
                ' angle fields stay empty in Pythagoras mode, where the angles are 0.
                If IsNumeric(winkel_A_in_Grad) Then txtWinkelA.Value = If(Convert.ToDouble(winkel_A_in_Grad) > 0, winkel_A_in_Grad, Nothing) Else txtWinkelA.Value = Nothing
                If IsNumeric(winkel_B_in_Grad) Then txtWinkelB.Value = If(Convert.ToDouble(winkel_B_in_Grad) > 0, winkel_B_in_Grad, Nothing) Else txtWinkelB.Value = Nothing
                If IsNumeric(winkel_C_in_Grad) Then txtWinkelC.Value = If(Convert.ToDouble(winkel_C_in_Grad) > 0, winkel_C_in_Grad, Nothing) Else txtWinkelC.Value = Nothing

                'xyh-Ausgabe
                HeaderP.Value = by.ToString("0.000")
                ' The outputs are filled even in Pythagoras mode, where they are 0, but there they
                ' are hidden.
                HeaderQ.Value = bx.ToString("0.000")
                HeaderH.Value = cx.ToString("0.000")
                ' The area gets a "qm" suffix.
                HeaderFläche.Value = cy.ToString("0.000") & " qm"

                'Focus auf Button
                cmdOK.SetFocus()
            Else
                ' Only read-only, computed fields are cleared, so the user can correct the inputs
                ' and try again.
                If txtSeiteA.ReadOnly = True Then txtSeiteA.Value = Nothing
                If txtSeiteB.ReadOnly = True Then txtSeiteB.Value = Nothing
                If txtSeiteC.ReadOnly = True Then txtSeiteC.Value = Nothing
                If txtWinkelA.ReadOnly = True Then txtWinkelA.Value = Nothing
                If txtWinkelB.ReadOnly = True Then txtWinkelB.Value = Nothing
                If txtWinkelC.ReadOnly = True Then txtWinkelC.Value = Nothing
                HeaderP.Value = Nothing
                HeaderQ.Value = Nothing
                HeaderH.Value = Nothing
                HeaderFläche.Value = Nothing
            End If
        Catch ex As Exception
            ' Any exception in the calculation is shown in a dialog instead of leaving the form,
            ' and the method returns False.
            Funktionen.Fehlerdialog(ex, "Fehler bei der Dreiecksberechung!")
            cmdOK.SetFocus()
            berechnung_funktioniert_einwandfrei = False
        End Try

        ' Released after the Try block, so the flag is cleared on both success and failure. Only
        ' the early return for empty input releases it on its own.
        _Berechnung_läuft = False
        Return berechnung_funktioniert_einwandfrei
    End Function


#End Region

#Region "Events_Items_für_Berechnung"

    ''' <summary>
    ''' Zurücksetzen, wenn es eine Berechnungsvariable ist
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeiteWinkel_GotFocus(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtSeiteA.GotFocus, txtSeiteB.GotFocus, _
                                                    txtSeiteC.GotFocus, txtWinkelC.GotFocus, txtWinkelB.GotFocus, txtWinkelA.GotFocus
        ' Runs only while a result is shown. Focusing an editable field again discards the
        ' computed values and the outputs but keeps the inputs, and the button goes back to
        ' "Berechnen". Focusing a read-only field, or any field in Pythagoras mode, sends focus on
        ' to the button instead.
        If cmdOK.Text = "OK" Then
            'immer gleich weiterwandern
            If cmbModus.SelectedIndex = Berechnungsmodus.Pythagorasprobe Then
                ' In Pythagoras mode every field is editable, so this rule sends focus to the
                ' button even from an input field.
                cmdOK.SetFocus()
                Exit Sub
            End If

            'zum Button springen
            If TypeOf sender Is ItemNumeric_MideVo AndAlso CType(sender, ItemNumeric_MideVo).ReadOnly = True Then
                ' Computed fields are not meant to be edited, so focus skips past them to the
                ' button.
                cmdOK.SetFocus()
                Exit Sub
            End If

            ' The flag blocks Berechnen while these values are changed, just as in Leeren.
            _Berechnung_läuft = True
            If txtSeiteA.ReadOnly = True Then txtSeiteA.Value = Nothing
            If txtSeiteB.ReadOnly = True Then txtSeiteB.Value = Nothing
            If txtSeiteC.ReadOnly = True Then txtSeiteC.Value = Nothing
            If txtWinkelA.ReadOnly = True Then txtWinkelA.Value = Nothing
            If txtWinkelB.ReadOnly = True Then txtWinkelB.Value = Nothing
            If txtWinkelC.ReadOnly = True Then txtWinkelC.Value = Nothing
            HeaderP.Value = Nothing
            HeaderQ.Value = Nothing
            HeaderH.Value = Nothing
            HeaderFläche.Value = Nothing
            ' The button returns to its calculate state, so the next press computes again with the
            ' edited inputs.
            cmdOK.Text = "Berechnen"
            Felder_zu_Berechnungstyp()
            _Berechnung_läuft = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' After the form is shown, the detail view must hold focus before the combo box can be
    ''' selected and focused, and the list is kept closed so that keys first navigate the fields.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        DetailView1.Focus()
        DetailView1.SelectedItem = cmbModus
        cmbModus.SetFocus()
        cmbModus.DroppedDown = False
    End Sub

End Class
