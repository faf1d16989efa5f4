' Shows a dialog that averages an old ("alt", index 0) and a new ("neu", index 1) position and
' height for one point number and lets the user keep the old values, the new values or their mean.
' The caller passes both observation lists to Initialisiere_Werte before the form is shown. Load
' then computes the mean again, and each button sets the two ignore flags, recomputes and closes
' with a DialogResult. The caller then reads Mittel_Y/X/Z and the flags. Berechne_Mittel fills
' _Mittelungsdifferenzen, and Aktualisieren reads that list row by row, so the two always run as a
' pair.
Imports NorbeTia.Basis
Imports NorbeTia.Basis.Fehlergrenzen
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter
Public Class frmMittelung

    ''' <summary>
    ''' Index 0 is the old observation and index 1 the new one. _Mittelung_Höhen is indexed in
    ''' parallel with this list and may hold Nothing where an observation has no height.
    ''' </summary>
    Private _Mittelung_Lagen As List(Of Lage)
    Private _Mittelung_Höhen As List(Of Höhe)

    ''' <summary>
    ''' Holds one entry per selected observation, in ascending index order. Aktualisieren depends on
    ''' that order to match entries to grid rows.
    ''' </summary>
    Private _Mittelungsdifferenzen As New List(Of Differenzen)

    Private _Mittel_Y As Double
    Private _Mittel_X As Double
    Private _Mittel_Z As Double
    ''' <summary>
    ''' These two flags set which indices Gewählte_Indizes returns. The buttons never set both to
    ''' True, so at least one observation is always averaged.
    ''' </summary>
    Private _ALT_wurde_ignoriert As Boolean = False
    Private _NEU_wurde_ignoriert As Boolean = False

    Private _Escape_gedrückt As Boolean = False
    Private _WaitCursor As Boolean = False

    ''' <summary>
    ''' Taken from the existing point for the same number and compared with the mean in the Delta
    ''' fields. Any of the three may be Nothing.
    ''' </summary>
    Private _ALT_Punkt As Punkt = Nothing
    Private _ALT_Lage As Lage = Nothing
    Private _ALT_Höhe As Höhe = Nothing

#Region "Eigenschaften"
    Public ReadOnly Property Mittel_Y As Double
        Get
            Return _Mittel_Y
        End Get
    End Property
    Public ReadOnly Property Mittel_X As Double
        Get
            Return _Mittel_X
        End Get
    End Property
    Public ReadOnly Property Mittel_Z As Double
        Get
            ' With no non-null height the division in Berechne_Mittel is 0/0, which gives NaN.
            ' Callers then get 0 instead of NaN.
            If Double.IsInfinity(_Mittel_Z) OrElse Double.IsNaN(_Mittel_Z) Then
                Return 0
            Else
                Return _Mittel_Z
            End If
        End Get
    End Property
    Public ReadOnly Property ALT_wurde_ignoriert As Boolean
        Get
            Return _ALT_wurde_ignoriert
        End Get
    End Property
    Public ReadOnly Property NEU_wurde_ignoriert As Boolean
        Get
            Return _NEU_wurde_ignoriert
        End Get
    End Property
#End Region


#Region "Form-Ereignisse"

    Private Sub frmGPS_Messung_Mittelung_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _WaitCursor Then Cursor_Waitcursor()
    End Sub

    Private Sub frmGPS_Messung_Mittelung_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Hardware keys are remapped through Tastaturbelegung. A key mapped to TAB is turned into
        ' a real TAB keystroke, and Shift is kept as "+".
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then          ' TAB-Taste, wenn diese zugewiesen wurde
            e.Handled = True
            Funktionen.SendKeys((If(e.Shift = True, "+", "")) + "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then      ' F6 Telemetrie und Tachymeter anzeigen
            e.Handled = True
            Zeige_TelemetrieTachymeter_Menü(Me, False, False)
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdMittelung.Enabled Then cmdMittelung_Click(cmdMittelung, New EventArgs)
        Else
            ' Down/Right/Tab cycle the focus Alt → Neu → Mittelung → Alt, and focus moves from the
            ' grid to Alt. The Up/Left block below walks the same ring backwards.
            If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Right OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                ' In portrait mode Left and Right are left unhandled, so the control that has
                ' focus gets them.
                If ist_Hochformat_Bildschirm AndAlso e.KeyCode = Keys.Right Then Exit Sub
                If cmdMittelung.Focused Then
                    cmdAlt.Focus()
                ElseIf cmdNeu.Focused Then
                    cmdMittelung.Focus()
                ElseIf cmdAlt.Focused Then
                    cmdNeu.Focus()
                ElseIf Grid_Punkte.Focused Then
                    cmdAlt.Focus()
                End If
                e.Handled = True
            End If
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Left OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                If ist_Hochformat_Bildschirm AndAlso e.KeyCode = Keys.Left Then Exit Sub
                If cmdMittelung.Focused Then
                    cmdNeu.Focus()
                ElseIf cmdNeu.Focused Then
                    cmdAlt.Focus()
                ElseIf cmdAlt.Focused Then
                    cmdMittelung.Focus()
                ElseIf Grid_Punkte.Focused Then
                    cmdMittelung.Focus()
                End If
                e.Handled = True
            End If
            If e.KeyCode = Keys.End Then
                If DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub                 ' keine Cursorbewegung im Textfeld
                Select Case DetailView1.CurrentPageIndex                                        ' FOCUS auf letztes Element der Ansicht
                    Case 0
                        cmdMittelung.Focus()
                End Select
                e.Handled = True
            End If
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                RTF_anzeigen("Mittelung.rtf", Me, Nothing)
            End If
        End If
    End Sub

    Private Sub frmGPS_Messung_Mittelung_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape works like the "alt" button: the new observation is ignored and the dialog closes
        ' with OK. _Escape_gedrückt only changes the result of cmdMittelung_Click.
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            _Escape_gedrückt = True
            cmdAlt_Click(Me.cmdAlt, New EventArgs)
        End If
    End Sub

    Private Sub frmGPS_Messung_Mittelung_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        ' Saved after the constructor has already applied the portrait widths. The
        ' Koordinaten_anzeigen setter restores these values when it switches back to the
        ' difference columns.
        dY_MinimumWidth = dY.MinimumWidth
        dX_MinimumWidth = dX.MinimumWidth
        dZ_MinimumWidth = dZ.MinimumWidth

        ' A wait cursor left by the caller is cleared while the dialog is open, and the Closing
        ' handler sets it again.
        If System.Windows.Forms.Cursor.Current Is System.Windows.Forms.Cursors.WaitCursor Then
            _WaitCursor = True
            Cursor_Default()
        Else : _WaitCursor = False
        End If

        _Escape_gedrückt = False
        Me.KeyPreview = True

        cmdMittelung.Focus()

        ' Initialisiere_Werte must have run before Load, otherwise _Mittelung_Lagen is Nothing
        ' here.
        Berechne_Mittel()

    End Sub
#End Region

   
    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Hinweis: `InitializeComponent()` ist für den Windows Form-Designer erforderlich.
        If ist_Hochformat_Bildschirm() Then
            itmPNR.TextAlign = HorizontalAlignment.Center
            itmMittel_Z.NewLine = True
            itmMittel_X.ItemWidth = 120
            itmMittel_Y.ItemWidth = 120
            itmMittel_Z.ItemWidth = 120

            'Maße im Gitter anpassen
            dY.MinimumWidth = 60
            dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
            dX.MinimumWidth = 60
            dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
            dZ.MinimumWidth = 60
            dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
            cmdKoordinaten_oder_Differenzen.Text &= " anzeigen"

            Grid_Punkte.Top = Grid_Punkte.Top - 2
            Grid_Punkte.Width = 240
            Grid_Punkte.Height = Grid_Punkte.Height + 12

            Grid_Punkte.ScrollBars = ScrollBars.Both

            Item5.Height += 8
            Item1.Height -= 6

            HeaderGrößteAbweichung.LabelAlignment = HorizontalAlignment.Right
            HeaderGrößteAbweichung.LabelWidth = 112
            itmAltpunkt.TextAlign = HorizontalAlignment.Center
            itmDelta_S.NewLine = True
            itmDelta_S.ItemWidth = 120
            itmDelta_X.ItemWidth = 120
            itmDelta_Y.ItemWidth = 120
            itmDelta_Z.ItemWidth = 120

            cmdMittelung.Size = New System.Drawing.Size(200, 24)
            cmdMittelung.Location = New System.Drawing.Point(20, 295)
            cmdNeu.Size = New System.Drawing.Size(200, 24)
            cmdNeu.Location = New System.Drawing.Point(20, 265)
            cmdAlt.Size = New System.Drawing.Size(200, 24)
            cmdAlt.Location = New System.Drawing.Point(20, 235)
            cmdKoordinaten_oder_Differenzen.Size = New System.Drawing.Size(200, 24)
            cmdKoordinaten_oder_Differenzen.Location = New System.Drawing.Point(20, 205)
        End If
    End Sub

#Region "Werteübergabe und Anzeige"
    ''' <summary>
    ''' Resets both ignore flags, so a reused form starts again with "both averaged".
    ''' Mittelung_Höhen needs at least as many entries as Mittelung_Lagen.
    ''' </summary>
    Public Sub Initialisiere_Werte(ByVal PNR As String, ByVal Mittelung_Lagen As List(Of Lage), ByVal Mittelung_Höhen As List(Of Höhe))
        _Mittelung_Lagen = Mittelung_Lagen
        _Mittelung_Höhen = Mittelung_Höhen

        _ALT_wurde_ignoriert = False
        _NEU_wurde_ignoriert = False

        itmPNR.Text = "gemittelte Koordinaten zu Punkt " & PNR & ":"
        If ist_Hochformat_Bildschirm Then itmPNR.Text = "gem. Koordinaten zu Punkt " & PNR & ":"
        HeaderTitel.Label = "Mittelung zu PNR " & PNR

        _ALT_Punkt = Ermittle_Punkt_zu_PNR(PNR, -1)
        ' _ALT_Lage and _ALT_Höhe are read afterwards as the position and height of the existing
        ' point. Aktualisieren shows "-" for any of them that is Nothing.
        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_ALT_Punkt, _ALT_Lage, _ALT_Höhe, "", "", False, True, True)

        Liste_aufbauen()

        Berechne_Mittel()
    End Sub
    ''' <summary>
    ''' Creates one 8-column row per observation: label, a "True" flag, ΔY/ΔX/ΔZ in columns 2–4 and
    ''' Y/X/Z in columns 5–7. Aktualisieren reads Rows(i) for every index, so the row count must
    ''' match _Mittelung_Lagen.
    ''' </summary>
    Public Sub Liste_aufbauen()

        Grid_Punkte.BeginInit()
        Grid_Punkte.SuspendLayout()
        Grid_Punkte.Rows.Clear()

        For i = 0 To _Mittelung_Lagen.Count - 1
            Dim Zeile As New Renvaren.Controls.SmartGrid.Row(8)
            ' Only index 0 is labelled "alt". Every later row is labelled "neu", but
            ' Gewählte_Indizes never returns an index above 1.
            Zeile(0) = If(i = 0, "alt", "neu")
            Zeile(1) = "True"
            Zeile(2) = "-"
            Zeile(3) = "-"
            Zeile(4) = "-"
            Zeile(5) = "-"
            Zeile(6) = "-"
            Zeile(7) = "-"
            Grid_Punkte.Rows.Add(Zeile)
        Next

        Grid_Punkte.EndInit()
        Grid_Punkte.ResumeLayout()

    End Sub
#End Region

#Region "Steuerelemente -Ereignisse"
    Private Sub cmdAlt_Click(sender As Object, e As EventArgs) Handles cmdAlt.Click
        _ALT_wurde_ignoriert = False
        _NEU_wurde_ignoriert = True
        Berechne_Mittel()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdNeu_Click(sender As Object, e As EventArgs) Handles cmdNeu.Click
        _ALT_wurde_ignoriert = True
        _NEU_wurde_ignoriert = False
        Berechne_Mittel()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' This is the only button whose result depends on _Escape_gedrückt. It returns Cancel only if
    ''' Escape was pressed earlier.
    ''' </summary>
    Private Sub cmdMittelung_Click(sender As Object, e As EventArgs) Handles cmdMittelung.Click
        _ALT_wurde_ignoriert = False
        _NEU_wurde_ignoriert = False
        Berechne_Mittel()
        If Not _Escape_gedrückt Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Returns {0, 1} when both observations are kept, {0} for "alt" only and {1} for "neu" only.
    ''' </summary>
    Private Function Gewählte_Indizes() As List(Of Integer)
        Dim Liste As New List(Of Integer)
        If Not _ALT_wurde_ignoriert Then Liste.Add(0)
        If Not _NEU_wurde_ignoriert Then Liste.Add(1)
        Return Liste
    End Function

    ''' <summary>
    ''' Positions are averaged over all selected observations. Heights are averaged only over those
    ''' whose height is not Nothing, so a missing height does not pull Z toward 0. Example: Y
    ''' 100.000 and 100.010 give the mean 100.005 and the differences −0.005 and +0.005.
    ''' </summary>
    Private Sub Berechne_Mittel()
        _Mittelungsdifferenzen.Clear()
        _Mittel_Y = 0
        _Mittel_X = 0
        _Mittel_Z = 0

        Dim Gewählte_Indizes As List(Of Integer) = Me.Gewählte_Indizes()
        If Gewählte_Indizes.Count > 0 Then
            ' Counts only the heights that are present. If it stays 0, _Mittel_Z becomes NaN, and
            ' both the Mittel_Z property and Aktualisieren handle that case.
            Dim höhe_gemittelt As Integer
            For i = 0 To _Mittelung_Lagen.Count - 1
                If Gewählte_Indizes.Contains(i) Then
                    _Mittel_Y += _Mittelung_Lagen(i).Y
                    _Mittel_X += _Mittelung_Lagen(i).X
                    If Not _Mittelung_Höhen(i) Is Nothing Then
                        _Mittel_Z += _Mittelung_Höhen(i).cs
                        höhe_gemittelt += 1
                    End If
                End If
            Next
            _Mittel_Y /= Gewählte_Indizes.Count
            _Mittel_Y = fns(_Mittel_Y)
            _Mittel_X /= Gewählte_Indizes.Count
            _Mittel_X = fns(_Mittel_X)
            _Mittel_Z /= höhe_gemittelt
            _Mittel_Z = fns(_Mittel_Z)
        End If
        ' This loop also runs when nothing is selected, but then it adds no entries. The means
        ' stay 0.
        For i = 0 To _Mittelung_Lagen.Count - 1
            If Gewählte_Indizes.Contains(i) Then
                Dim Differenz As New Differenzen
                Differenz.dY = fns(_Mittelung_Lagen(i).Y - _Mittel_Y)
                Differenz.dX = fns(_Mittelung_Lagen(i).X - _Mittel_X)
                ' dS is handed to Funktionen.Richtungswinkel together with the observation and the
                ' mean coordinates. Its value afterwards is used as this observation's distance
                ' from the mean.
                Funktionen.Richtungswinkel(Differenz.dS, 0, _Mittelung_Lagen(i).Y, _Mittelung_Lagen(i).X, _Mittel_Y, _Mittel_X, True, Double.MaxValue)

                If Not _Mittelung_Höhen(i) Is Nothing Then
                    Differenz.dZ = fns(_Mittelung_Höhen(i).cs - _Mittel_Z)
                Else
                    ' An observation without a height gets ΔZ 0 and is left out of the Z mean.
                    Differenz.dZ = 0
                End If
                Differenz.L = _Mittelung_Lagen(i)
                Differenz.H = _Mittelung_Höhen(i)
                _Mittelungsdifferenzen.Add(Differenz)
            End If
        Next
        Aktualisieren()
    End Sub

    Private Sub Aktualisieren()
        Dim Gewählte_Indizes As List(Of Integer) = Me.Gewählte_Indizes()

        Grid_Punkte.SuspendLayout()
        Dim max_dS As Double
        Dim pos_Differenzen As Integer
        ' pos_Differenzen only moves forward on selected rows, so it stays in step with
        ' _Mittelungsdifferenzen. That list holds entries for selected indices only.
        For i = 0 To _Mittelung_Lagen.Count - 1
            Dim Zeile As Renvaren.Controls.SmartGrid.Row = Grid_Punkte.Rows(i)
            If Gewählte_Indizes.Contains(i) Then
                Zeile(2) = _Mittelungsdifferenzen(pos_Differenzen).dY.ToString("0.000")
                Zeile(3) = _Mittelungsdifferenzen(pos_Differenzen).dX.ToString("0.000")
                Zeile(4) = _Mittelungsdifferenzen(pos_Differenzen).dZ.ToString("0.000")
                Zeile(5) = " " & _Mittelungsdifferenzen(pos_Differenzen).L.Y.ToString("0.000") & " "
                Zeile(6) = " " & _Mittelungsdifferenzen(pos_Differenzen).L.X.ToString("0.000") & " "
                If Not _Mittelungsdifferenzen(pos_Differenzen).H Is Nothing Then
                    Zeile(7) = " " & _Mittelungsdifferenzen(pos_Differenzen).H.cs.ToString("0.000") & " "
                Else
                    Zeile(7) = "-"
                End If
                If _Mittelungsdifferenzen(pos_Differenzen).dS > max_dS Then
                    max_dS = _Mittelungsdifferenzen(pos_Differenzen).dS
                End If
                pos_Differenzen += 1
            Else
                Zeile(2) = "-"
                Zeile(3) = "-"
                Zeile(4) = "-"
                Zeile(5) = "-"
                Zeile(6) = "-"
                Zeile(7) = "-"
            End If
        Next
        ' Z shows "-" when no height was available (NaN), while the Mittel_Z property returns 0
        ' for the same case.
        If Gewählte_Indizes.Count > 0 Then
            itmMittel_Y.Text = _Mittel_Y.ToString("0.000")
            itmMittel_X.Text = _Mittel_X.ToString("0.000")
            itmMittel_Z.Text = If(Double.IsInfinity(_Mittel_Z) OrElse Double.IsNaN(_Mittel_Z), "-", _Mittel_Z.ToString("0.000"))
        Else
            itmMittel_Y.Text = "-"
            itmMittel_X.Text = "-"
            itmMittel_Z.Text = "-"
        End If
        Grid_Punkte.ResumeLayout()
        Grid_Punkte.AutoResizeColumns()

        ' The largest deviation is only shown when two observations are averaged. It is compared
        ' with the allowed limit for the current Lagestatus and turns dark red when it exceeds
        ' that limit.
        If Gewählte_Indizes.Count > 1 Then
            Dim Fehlergrenze As Double = ermittle_Fehlergrenze(0, mögliche_Formelkennungen.Mittelungsschranke, Globale_Objekte.Parameter.Lagestatus_aktuell.Fehlergrenze)
            HeaderGrößteAbweichung.Text = max_dS.ToString("0.000") & " (erl. " & Fehlergrenze.ToString("0.000") & ")"
            If max_dS > Fehlergrenze Then
                HeaderGrößteAbweichung.TextForeColor = System.Drawing.Color.DarkRed
            Else
                HeaderGrößteAbweichung.TextForeColor = System.Drawing.Color.Black
            End If
            HeaderGrößteAbweichung.Visible = True
        Else
            HeaderGrößteAbweichung.Visible = False
        End If

        ' Compares the mean with the existing point. With only "alt" selected, these deltas are
        ' whatever remains between the mean of index 0 and the stored old point.
        If Gewählte_Indizes.Count > 0 AndAlso Not _ALT_Punkt Is Nothing Then
            Dim dS As Double
            If Not _ALT_Lage Is Nothing Then                                        ' ALT-Lage vorhanden
                itmDelta_X.Text = (_ALT_Lage.X - _Mittel_X).ToString("0.000")
                itmDelta_Y.Text = (_ALT_Lage.Y - _Mittel_Y).ToString("0.000")
                Funktionen.Richtungswinkel(dS, 0, _Mittel_Y, _Mittel_X, _ALT_Lage.Y, _ALT_Lage.X, True, Double.MaxValue)
                itmDelta_S.Text = dS.ToString("0.000")
            Else
                itmDelta_X.Text = "-"
                itmDelta_Y.Text = "-"
                itmDelta_S.Text = "-"
            End If
            If Not _ALT_Höhe Is Nothing Then                                        ' Alt-Höhe vorhanden
                ' A mean height of exactly 0 counts as "no height", like NaN and Infinity, so ΔZ
                ' is not shown for it.
                If Not Double.IsInfinity(_Mittel_Z) AndAlso Not Double.IsNaN(_Mittel_Z) AndAlso _Mittel_Z <> 0 Then
                    itmDelta_Z.Text = (_ALT_Höhe.cs - _Mittel_Z).ToString("0.000")
                Else
                    itmDelta_Z.Text = "-"
                End If
            Else
                itmDelta_Z.Text = "-"
            End If
        Else
            itmDelta_X.Text = "-"
            itmDelta_Y.Text = "-"
            itmDelta_S.Text = "-"
            itmDelta_Z.Text = "-"
        End If
        Grid_Punkte.Refresh()
    End Sub

#Region "Grid - Aktiv"

    Private Sub GridBerechnungsdateien_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Punkte.GotFocus
        Grid_Punkte.SelectionBackColor = Color.DarkBlue
        Grid_Punkte.SelectionForeColor = Color.White
    End Sub

    Private Sub GridBerechnungsdateien_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Punkte.LostFocus
        Grid_Punkte.SelectionBackColor = Color.LightSteelBlue
        Grid_Punkte.SelectionForeColor = Color.Black
        ' Called with (-1, -1) when the grid loses focus, so no cell stays active while the
        ' buttons have focus.
        Grid_Punkte.ActivateCell(-1, -1)
    End Sub

#End Region

#Region "Koordinate -Differenzen"

    ''' <summary>
    ''' One record per selected observation: the differences from the mean, its distance dS from the
    ''' mean, and the original position and height objects. Aktualisieren uses L and H for the
    ''' coordinate columns.
    ''' </summary>
    Private Class Differenzen
        Public dY As Double
        Public dX As Double
        Public dZ As Double
        Public dS As Double
        Public L As Lage = Nothing
        Public H As Höhe = Nothing
    End Class

    Private _Koordinaten_anzeigen As Boolean = False
    ''' <summary>
    ''' Switches the grid between the difference columns and the coordinate columns. The hidden
    ''' group gets width 0 and no auto-sizing. The button caption always names the view that the
    ''' next click will show.
    ''' </summary>
    Private Property Koordinaten_anzeigen As Boolean
        Get
            Return _Koordinaten_anzeigen
        End Get
        Set(value As Boolean)
            _Koordinaten_anzeigen = value
            If Not Koordinaten_anzeigen Then                                ' DIFFERENZEN anzeigen
                ' Restores the widths saved in Load, so portrait and landscape keep their own
                ' minimum widths.
                dY.MinimumWidth = dY_MinimumWidth
                dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
                dX.MinimumWidth = dX_MinimumWidth
                dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
                dZ.MinimumWidth = dZ_MinimumWidth
                dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional

                Y.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                Y.MinimumWidth = 0
                Y.Width = 0
                X.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                X.MinimumWidth = 0
                X.Width = 0
                Z.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                Z.MinimumWidth = 0
                Z.Width = 0
                Grid_Punkte.AutoResizeColumns()

                cmdKoordinaten_oder_Differenzen.Text = "Y / X / Z"
            Else                                                            ' KOORDINATEN anzeigen
                dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dY.MinimumWidth = 0
                dY.Width = 0
                dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dX.MinimumWidth = 0
                dX.Width = 0
                dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dZ.MinimumWidth = 0
                dZ.Width = 0

                Y.MinimumWidth = 60
                Y.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
                X.MinimumWidth = 60
                X.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
                Z.MinimumWidth = 60
                Z.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Proportional
                Grid_Punkte.AutoResizeColumns()

                cmdKoordinaten_oder_Differenzen.Text = "ΔY / ΔX / ΔZ"
            End If
            If ist_Hochformat_Bildschirm() Then
                cmdKoordinaten_oder_Differenzen.Text &= " anzeigen"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each click toggles the view. Changing the view does not change the cell values, because
    ''' Aktualisieren always fills both column groups.
    ''' </summary>
    Private Sub cmdKoordinaten_oder_Differenzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKoordinaten_oder_Differenzen.Click
        Koordinaten_anzeigen = Not Koordinaten_anzeigen
    End Sub

    ''' <summary>
    ''' Filled in Load from the designer or portrait widths of the difference columns. The view
    ''' setter uses them only after Load has run.
    ''' </summary>
    Private dY_MinimumWidth As Integer
    Private dX_MinimumWidth As Integer
    Private dZ_MinimumWidth As Integer

#End Region

#End Region

End Class
