''' <summary>
''' Lets the user choose which of several GPS measurements of one point enter an averaged
''' coordinate. It shows the mean, each measurement's deviation from it, the largest horizontal
''' spread between two chosen measurements and the offset from an existing point with the same PNR.
''' The caller first calls Initialisiere_Werte, which stores the measurement list and the indices of
''' this point's measurements, builds one grid row per index and runs Berechne_Mittel. Column 1 of
''' each row holds "True" or "False", and every toggle goes through Grid_Punkte_CheckBoxEdit, which
''' recalculates through Berechne_Mittel, Berechne_größte_Abweichung and Aktualisieren. After an OK
''' result the caller reads Mittel_Y/X/Z and GPS_Punkte_nach_Mittelungsdialog, which writes the
''' selection back into the measurements' point codes.
''' </summary>
Public Class frmGPS_Messung_Mittelung

    'Mittelung_Differenzen
    Private Class Differenzen
        ''' <summary>
        ''' Deviation of one chosen measurement from the mean, per axis; Berechne_Mittel adds one
        ''' instance per chosen measurement.
        ''' </summary>
        Public dY As Double
        Public dX As Double
        Public dZ As Double
    End Class
    ''' <summary>
    ''' One ordered pair of chosen measurements and their horizontal distance; Messung1_Nr and
    ''' Messung2_Nr are 1-based measurement numbers, so the grid row index is Nr - 1.
    ''' </summary>
    Public Class Abweichung
        Public Messung1_Nr As Integer
        Public Messung2_Nr As Integer
        Public Strecke As Double
    End Class

    ''' <summary>
    ''' Holds the list passed to Initialisiere_Werte; GPS_Punkte_nach_Mittelungsdialog changes its
    ''' entries and returns this same list.
    ''' </summary>
    Private _GPS_Punkte As List(Of GPS_Punkt)
    ''' <summary>
    ''' Positions in _GPS_Punkte that belong to this point; entry i corresponds to grid row i, which
    ''' Gewählte_Indizes and Aktualisieren rely on.
    ''' </summary>
    Private _Punkt_Indizes As List(Of Integer)

    ''' <summary>
    ''' Filled by Berechne_Mittel in ascending _GPS_Punkte index order, one entry per chosen
    ''' measurement; Aktualisieren consumes the entries one after another for the chosen rows.
    ''' </summary>
    Private _Mittelungsdifferenzen As New List(Of Differenzen)
    ''' <summary>
    ''' Mean coordinates of the chosen measurements; reset to 0 in Berechne_Mittel and left at 0
    ''' when nothing is chosen.
    ''' </summary>
    Private _Mittel_Y As Double
    Private _Mittel_X As Double
    Private _Mittel_Z As Double

    'Nach der Mittelung (Aufruf über Formular-Ergebnis = OK)
    '--> Eigenschaft der Klasse GPS_Punkt auswerten!
    'GPS_Punkt.Punktcode_SelectedIndex = mögliche_Punktcodes.Neubestimmung für die gewählten Punktindizes
    '                                  =  mögliche_Punktcodes.Ignorieren sonst

    Public ReadOnly Property GPS_Punkte_nach_Mittelungsdialog As List(Of GPS_Punkt)
        Get
            ' Points outside _Punkt_Indizes keep their code. Among this point's measurements the
            ' chosen ones get Neubestimmung and the rest Ignorieren, e.g. indices {2,5,7} with
            ' rows 1 and 3 checked set 2 and 7 to Neubestimmung and 5 to Ignorieren.
            Dim ausgewählte_Indizes As List(Of Integer) = Gewählte_Indizes()
            For index = 0 To _GPS_Punkte.Count - 1
                If _Punkt_Indizes.Contains(index) Then
                    If ausgewählte_Indizes.Contains(index) Then
                        _GPS_Punkte(index).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung
                    Else
                        _GPS_Punkte(index).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Ignorieren
                    End If
                End If
            Next
            Return _GPS_Punkte
        End Get
    End Property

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
            Return _Mittel_Z
        End Get
    End Property


    ''' <summary>
    ''' _Escape_gedrückt lets cmdOK_Click tell Escape from a real OK; _WaitCursor records that a
    ''' wait cursor was active on opening so Closing can restore it.
    ''' </summary>
    Private _Escape_gedrückt As Boolean = False
    Private _WaitCursor As Boolean = False

    ''' <summary>
    ''' Existing point with the same PNR and its standard position and height, loaded in
    ''' Initialisiere_Werte; Aktualisieren compares the mean against them and shows dashes when they
    ''' are Nothing.
    ''' </summary>
    Private _ALT_Punkt As Punkt = Nothing
    Private _ALT_Lage As Lage = Nothing
    Private _ALT_Höhe As Höhe = Nothing

    ''' <summary>
    ''' Text of the largest pair distance, e.g. "0.042 (Messung 1 &lt;-&gt; 3)"; an empty text hides
    ''' itmGrößteAbweichung.
    ''' </summary>
    Private _Text_größte_Abweichung As String = ""

    Private Sub frmGPS_Messung_Mittelung_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Restores the wait cursor that Load replaced by the default cursor.
        If _WaitCursor Then Funktionen.Cursor_Waitcursor()
    End Sub

    Private Sub frmGPS_Messung_Mittelung_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' A hardware key mapped to TAB that is not the real Tab key is replaced by a synthetic
        ' Tab, with Shift kept through the "+" prefix, so the navigation branches below handle it
        ' as Keys.Tab.
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
            Exit Sub
        End If

        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
            'Taste F6
            e.Handled = True
            Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
            Exit Sub
        End If
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            'Taste F10
            e.Handled = True
            ' F10 acts like the OK button only while the button is enabled.
            If cmdOK.Enabled Then
                cmdOK_Click(cmdOK, New System.EventArgs)
            End If
            Exit Sub
        End If

        ' Focus cycles from cmdOK to the first grid row, then row by row, and from the last row
        ' back to cmdOK. The key is marked handled even if neither control had focus.
        If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
            'Im Regelfall: Zum nächsten Control springen
            If cmdOK.Focused Then
                Grid_Punkte.Focus()
                Grid_Punkte.ActivateCell(0, 0)
            ElseIf Grid_Punkte.Focused Then
                If Grid_Punkte.ActiveRowIndex < Grid_Punkte.Rows.Count - 1 Then
                    Grid_Punkte.ActivateCell(Grid_Punkte.ActiveRowIndex + 1, Grid_Punkte.ActiveColumnIndex)
                Else
                    cmdOK.Focus()
                End If
            End If
            e.Handled = True
        End If

        ' Reverse cycle: from cmdOK to the last grid row, upward row by row, and from the first
        ' row back to cmdOK.
        If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
            'Im Regelfall: Zum vorherigen Control springen
            If cmdOK.Focused Then
                Grid_Punkte.Focus()
                Grid_Punkte.ActivateCell(Grid_Punkte.Rows.Count - 1, 0)
            ElseIf Grid_Punkte.Focused Then
                If Grid_Punkte.ActiveRowIndex > 0 Then
                    Grid_Punkte.ActivateCell(Grid_Punkte.ActiveRowIndex - 1, Grid_Punkte.ActiveColumnIndex)
                Else
                    cmdOK.Focus()
                End If
            End If
            e.Handled = True
        End If

        If e.KeyCode = Keys.End Then
            ' End jumps to cmdOK on the first DetailView page, but is left to the input field
            ' while one is being edited.
            If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
            'Ende-Taste (außer bei Eingabe)
            Dim seite As Integer = DetailView1.CurrentPageIndex
            If seite = 0 Then
                cmdOK.Focus()
            End If
            e.Handled = True
        End If

        'Hilfe: Taste F1
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
            'Taste F1
            e.Handled = True
            Funktionen.RTF_anzeigen("GPS_Mittelung.rtf", Me, Nothing)
        End If

    End Sub

    Private Sub frmGPS_Messung_Mittelung_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape runs the same path as OK but with _Escape_gedrückt set, so cmdOK_Click sets
        ' Cancel; if no measurement is chosen the hint message appears instead and the flag is
        ' reset.
        If e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            _Escape_gedrückt = True
            cmdOK_Click(cmdOK, New System.EventArgs)
        End If
        If e.KeyChar = " "c Then
            ' Space toggles the active row like a checkbox click, but only when a row is active.
            If Grid_Punkte.Focused AndAlso Grid_Punkte.ActiveRowIndex >= 0 Then
                e.Handled = True
                Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
                Grid_Punkte.Refresh()
            End If

        End If
    End Sub

    Private Sub frmGPS_Messung_Mittelung_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Funktionen.Skalieren(Me, 0, 0)

        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Saves the column minimum widths so the Koordinaten_anzeigen setter can restore them; New
        ' runs before Load, so on portrait screens these are the values set there (36 and 48).
        dY_MinimumWidth = dY.MinimumWidth
        dX_MinimumWidth = dX.MinimumWidth
        dZ_MinimumWidth = dZ.MinimumWidth
        Messung_MinimumWidth = Messung.MinimumWidth

        ' If the caller opened the dialog under a wait cursor, switch to the default cursor for
        ' user input and remember to restore it in Closing.
        If System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor Then
            _WaitCursor = True
            Funktionen.Cursor_Default()
        Else
            _WaitCursor = False
        End If
        _Escape_gedrückt = False

        ' KeyPreview lets the form-level KeyDown and KeyPress handlers see keys before the focused
        ' control does.
        Me.KeyPreview = True

        cmdOK.Focus()

    End Sub

    ''' <summary>
    ''' Must be called before the dialog is shown, since it sets the lists every other method reads.
    ''' PNR, titles and the existing point come from the first entry of Punkt_Indizes; with an empty
    ''' list they are skipped and _ALT_Punkt stays Nothing.
    ''' </summary>
    Public Sub Initialisiere_Werte(ByVal GPS_Punkte As List(Of GPS_Punkt), ByVal Punkt_Indizes As List(Of Integer))
        _GPS_Punkte = GPS_Punkte
        _Punkt_Indizes = Punkt_Indizes

        If GPS_Punkte.Count > 0 AndAlso _Punkt_Indizes.Count > 0 Then
            itmPNR.Text = "gemittelte Koordinaten zu Punkt " & _GPS_Punkte(_Punkt_Indizes.Item(0)).PNR & ":"

            HeaderTitel.Label = "Mittelung zu PNR " & _GPS_Punkte(_Punkt_Indizes.Item(0)).PNR

            _ALT_Punkt = Funktionen.Ermittle_Punkt_zu_PNR(_GPS_Punkte(_Punkt_Indizes.Item(0)).PNR, -1)

            Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(_ALT_Punkt, _ALT_Lage, _ALT_Höhe, "", "", False, True, True)

        End If

        ' The grid rows must exist before Berechne_Mittel, because the selection is read from
        ' column 1 of the rows.
        Liste_aufbauen()
        Berechne_Mittel()
    End Sub

    ''' <summary>
    ''' Rebuilds one row per entry of _Punkt_Indizes in that order: column 0 takes the "!" marker, 1
    ''' the selection flag, 2-4 the deltas, 5 the label and 6-8 the coordinates, with dashes until
    ''' Aktualisieren fills them.
    ''' </summary>
    Public Sub Liste_aufbauen()

        'Liste aufbauen
        Grid_Punkte.BeginInit()
        Grid_Punkte.SuspendLayout()
        Grid_Punkte.Rows.Clear()

        For index = 0 To _Punkt_Indizes.Count - 1
            Dim Zeile As New Renvaren.Controls.SmartGrid.Row(9)

            Zeile(0) = ""
            ' Pre-checked unless the measurement's code is Ignorieren, so a previous selection
            ' carries over into the dialog.
            Zeile(1) = If(_GPS_Punkte(_Punkt_Indizes.Item(index)).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Ignorieren, "False", "True")
            Zeile(2) = "-"
            Zeile(3) = "-"
            Zeile(4) = "-"
            ' Label is the 1-based row number with the measurement time, e.g. "2 (14:05 Uhr)";
            ' Berechne_größte_Abweichung numbers measurements the same way.
            Zeile(5) = CStr(index + 1) & " (" & _GPS_Punkte(_Punkt_Indizes.Item(index)).Datum.ToString("HH:mm") & " Uhr)"
            Zeile(6) = "-"
            Zeile(7) = "-"
            Zeile(8) = "-"

            Grid_Punkte.Rows.Add(Zeile)
        Next

        Grid_Punkte.EndInit()
        Grid_Punkte.ResumeLayout()

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' At least one measurement must be chosen for both OK and Escape; otherwise a message is
        ' shown, the dialog stays open and the Escape flag is cleared so a later OK is not taken
        ' as cancel.
        If Gewählte_Indizes.Count < 1 Then
            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie mindestens eine Messung für die Mittelung aus!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            _Escape_gedrückt = False
            Exit Sub
        End If

        If Not _Escape_gedrückt Then
            ' Setting DialogResult closes a modally shown form with that result.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    ''' <summary>
    ''' Maps checked rows back to _GPS_Punkte positions: a checked row i adds _Punkt_Indizes(i), so
    ''' the result follows row order.
    ''' </summary>
    Private Function Gewählte_Indizes() As List(Of Integer)
        Dim Liste As New List(Of Integer)
        For index = 0 To _Punkt_Indizes.Count - 1
            If Grid_Punkte.Rows(index).Item(1) = "True" Then
                Liste.Add(_Punkt_Indizes.Item(index))
            End If
        Next
        Return Liste
    End Function

    ''' <summary>
    ''' Arithmetic mean of the chosen measurements per axis, each passed through fns after the
    ''' division. Example: chosen Y values 100.010, 100.020 and 100.030 sum to 300.060, mean
    ''' 100.020, giving dY of -0.010, 0.000 and +0.010.
    ''' </summary>
    Private Sub Berechne_Mittel()
        _Mittelungsdifferenzen.Clear()
        _Mittel_Y = 0
        _Mittel_X = 0
        _Mittel_Z = 0
        Dim ausgewählte_Indizes As List(Of Integer) = Gewählte_Indizes()
        ' Guards the division; with nothing chosen the means stay 0 and no differences are added.
        If ausgewählte_Indizes.Count > 0 Then
            'Mittelung möglich
            For index = 0 To _GPS_Punkte.Count - 1
                If ausgewählte_Indizes.Contains(index) Then
                    _Mittel_Y += _GPS_Punkte(index).Y_Koordinate
                    _Mittel_X += _GPS_Punkte(index).X_Koordinate
                    _Mittel_Z += _GPS_Punkte(index).Z_Koordinate
                End If
            Next
            _Mittel_Y /= ausgewählte_Indizes.Count
            _Mittel_Y = NorbeTia.Basis.Funktionen.fns(_Mittel_Y)
            _Mittel_X /= ausgewählte_Indizes.Count
            _Mittel_X = NorbeTia.Basis.Funktionen.fns(_Mittel_X)
            _Mittel_Z /= ausgewählte_Indizes.Count
            _Mittel_Z = NorbeTia.Basis.Funktionen.fns(_Mittel_Z)
        End If
        ' Differences follow ascending _GPS_Punkte index order, matching the loop above.
        For index = 0 To _GPS_Punkte.Count - 1
            If ausgewählte_Indizes.Contains(index) Then
                Dim Differenz As New Differenzen
                Differenz.dY = NorbeTia.Basis.Funktionen.fns(_GPS_Punkte(index).Y_Koordinate - _Mittel_Y)
                Differenz.dX = NorbeTia.Basis.Funktionen.fns(_GPS_Punkte(index).X_Koordinate - _Mittel_X)
                Differenz.dZ = NorbeTia.Basis.Funktionen.fns(_GPS_Punkte(index).Z_Koordinate - _Mittel_Z)
                _Mittelungsdifferenzen.Add(Differenz)
            End If
        Next

        ' Both run after the means and differences are set, since Aktualisieren displays
        ' _Text_größte_Abweichung and the new differences.
        Berechne_größte_Abweichung()

        Aktualisieren()
    End Sub

    ''' <summary>
    ''' Finds the largest horizontal distance between any two chosen measurements, marks their rows
    ''' with "!" and colours column 0 by a 0.03 threshold. Heights are not used.
    ''' </summary>
    Private Sub Berechne_größte_Abweichung()

        _Text_größte_Abweichung = ""

        Dim Liste As New List(Of Abweichung)

        ' Clears old markers first, so with fewer than two chosen measurements no row keeps a
        ' stale "!".
        For index = 0 To Grid_Punkte.Rows.Count - 1
            Grid_Punkte.Rows(index).Item(0) = ""
        Next

        Try
            Dim ausgewählte_Indizes As List(Of Integer) = Gewählte_Indizes()
            If ausgewählte_Indizes.Count > 0 Then

                Dim index_Messung1 As Integer
                Dim index_Messung2 As Integer
                Dim x1, y1, x2, y2, strecke, dr As Double
                ' index_Messung1 is a running count of _Punkt_Indizes members up to and including
                ' index and serves as the measurement number; unchosen members are counted too, so
                ' the numbers stay tied to rows, not to the selection.
                For index = 0 To _GPS_Punkte.Count - 1
                    If _Punkt_Indizes.Contains(index) Then
                        index_Messung1 += 1
                    End If
                    If ausgewählte_Indizes.Contains(index) Then
                        x1 = _GPS_Punkte(index).X_Koordinate
                        y1 = _GPS_Punkte(index).Y_Koordinate
                        index_Messung2 = 0
                        ' Every ordered pair of distinct chosen measurements is added, so each
                        ' distance appears twice (1->3 and 3->1); the text below puts the smaller
                        ' number first, so the duplicate makes no visible difference.
                        For index2 = 0 To _GPS_Punkte.Count - 1
                            If _Punkt_Indizes.Contains(index2) Then
                                index_Messung2 += 1
                            End If
                            If index <> index2 AndAlso ausgewählte_Indizes.Contains(index2) Then
                                x2 = _GPS_Punkte(index2).X_Koordinate
                                y2 = _GPS_Punkte(index2).Y_Koordinate
                                ' The two positions are passed as Y/X pairs and strecke is read
                                ' back afterwards as their distance; dr is not used here.
                                Funktionen.Richtungswinkel(strecke, dr, y1, x1, y2, x2, True, Double.MaxValue)
                                Dim abw As New Abweichung
                                abw.Messung1_Nr = index_Messung1
                                abw.Messung2_Nr = index_Messung2
                                abw.Strecke = strecke
                                Liste.Add(abw)
                            End If
                        Next
                    End If
                Next

                If Liste.Count > 0 Then
                    ' Ascending sort by distance, so the last entry is the largest; among equal
                    ' distances the sort does not fix which one is picked.
                    Liste.Sort(Function(a1 As Abweichung, a2 As Abweichung) a1.Strecke.CompareTo(a2.Strecke))
                    Dim abw As Abweichung = Liste(Liste.Count - 1)
                    _Text_größte_Abweichung = abw.Strecke.ToString("0.000")
                    ' Smaller number first, e.g. the pair (3,1) prints as "Messung 1 <-> 3".
                    _Text_größte_Abweichung &= " (Messung " & CStr(If(abw.Messung1_Nr < abw.Messung2_Nr, abw.Messung1_Nr, abw.Messung2_Nr)) & " <-> " & CStr(If(abw.Messung1_Nr < abw.Messung2_Nr, abw.Messung2_Nr, abw.Messung1_Nr)) & ")"
                    ' Above 0.03 column 0 gets StyleHinweis, otherwise StyleHinweisOK; e.g. 0.042
                    ' warns and 0.025 does not.
                    Dim warnhinweis_ab As Double = 0.03
                    Grid_Punkte.Columns(0).AlternatingStyle = If(abw.Strecke > warnhinweis_ab, StyleHinweis.Name, StyleHinweisOK.Name)
                    Grid_Punkte.Columns(0).SelectionStyle = If(abw.Strecke > warnhinweis_ab, StyleHinweis.Name, StyleHinweisOK.Name)
                    Grid_Punkte.Columns(0).Style = If(abw.Strecke > warnhinweis_ab, StyleHinweis.Name, StyleHinweisOK.Name)
                    For index = 0 To Grid_Punkte.Rows.Count - 1
                        ' Nr - 1 converts the 1-based measurement numbers to row indices, so both
                        ' rows of the pair get "!".
                        If index = abw.Messung1_Nr - 1 OrElse index = abw.Messung2_Nr - 1 Then
                            Grid_Punkte.Rows(index).Item(0) = "!"
                        End If
                    Next
                    abw = Nothing
                End If
            End If
        Catch ex As Exception
            ' Errors are reported in a dialog and the recalculation continues with whatever text
            ' was set so far.
            Funktionen.Fehlerdialog(ex, "Fehler bei der Ermittlung der größten Abweichung!")
        End Try

        ' Hidden when no pair was found, e.g. with fewer than two chosen measurements.
        itmGrößteAbweichung.Visible = _Text_größte_Abweichung <> ""

        Liste.Clear()

    End Sub

    ''' <summary>
    ''' Writes the computed values into the grid and the detail fields, sets the button caption and
    ''' the hint text; it reads the state set by Berechne_Mittel and Berechne_größte_Abweichung.
    ''' </summary>
    Private Sub Aktualisieren()
        Dim ausgewählte_Indizes As List(Of Integer) = Gewählte_Indizes()
        Grid_Punkte.SuspendLayout()
        Dim index_Differenz As Integer
        ' index_Differenz takes the next _Mittelungsdifferenzen entry for each chosen row, so the
        ' list must hold one entry per chosen row in row order.
        For index = 0 To _Punkt_Indizes.Count - 1
            Dim Zeile As Renvaren.Controls.SmartGrid.Row = Grid_Punkte.Rows(index)
            If ausgewählte_Indizes.Contains(_Punkt_Indizes.Item(index)) Then
                Zeile.Item(2) = _Mittelungsdifferenzen(index_Differenz).dY.ToString("0.000")
                Zeile.Item(3) = _Mittelungsdifferenzen(index_Differenz).dX.ToString("0.000")
                Zeile.Item(4) = _Mittelungsdifferenzen(index_Differenz).dZ.ToString("0.000")
                ' The grid shows the *_GPS values for Y and X, while the mean is built from
                ' Y_Koordinate and X_Koordinate.
                Zeile.Item(6) = _GPS_Punkte(_Punkt_Indizes.Item(index)).Y_Koordinate_GPS.ToString("0.000")
                Zeile.Item(7) = _GPS_Punkte(_Punkt_Indizes.Item(index)).X_Koordinate_GPS.ToString("0.000")
                Zeile.Item(8) = _GPS_Punkte(_Punkt_Indizes.Item(index)).Z_Koordinate.ToString("0.000")
                index_Differenz += 1
            Else
                Zeile.Item(2) = "-"
                Zeile.Item(3) = "-"
                Zeile.Item(4) = "-"
                Zeile.Item(6) = "-"
                Zeile.Item(7) = "-"
                Zeile.Item(8) = "-"
            End If
        Next
        If ausgewählte_Indizes.Count > 0 Then
            itmMittel_Y.Text = _Mittel_Y.ToString("0.000")
            itmMittel_X.Text = _Mittel_X.ToString("0.000")
            itmMittel_Z.Text = _Mittel_Z.ToString("0.000")
        Else
            itmMittel_Y.Text = "-"
            itmMittel_X.Text = "-"
            itmMittel_Z.Text = "-"
        End If
        Grid_Punkte.ResumeLayout()

        ' With one chosen measurement there is nothing to average, hence the different button
        ' caption.
        If ausgewählte_Indizes.Count > 1 Then
            cmdOK.Text = "Mittel bilden"
        Else
            cmdOK.Text = "Punkt einführen"
        End If

        itmGrößteAbweichung.Text = _Text_größte_Abweichung

        'Hinweistext erzeugen
        itmWarnhinweis.Text = String.Empty
        Try
            If ausgewählte_Indizes.Count > 1 Then
                ' datum1 starts at MaxValue and datum2 at MinValue so the first chosen measurement
                ' sets both; < keeps the first of equal earliest times, >= the last of equal
                ' latest times.
                Dim datum1 As DateTime = DateTime.MaxValue
                Dim VRS1 As String = String.Empty
                Dim index1 As Integer = 0
                Dim datum2 As DateTime = DateTime.MinValue
                Dim VRS2 As String = String.Empty
                Dim index2 As Integer = 0
                For index = 0 To _Punkt_Indizes.Count - 1
                    If ausgewählte_Indizes.Contains(_Punkt_Indizes.Item(index)) Then
                        Dim gps As GPS_Punkt = _GPS_Punkte(_Punkt_Indizes.Item(index))
                        'Hinweis im Hinblick auf Zeit und VRS-Nummer ermitteln
                        If gps.Datum < datum1 Then
                            datum1 = gps.Datum
                            VRS1 = gps.VRS
                            index1 = _Punkt_Indizes.Item(index)
                        End If
                        If gps.Datum >= datum2 Then
                            datum2 = gps.Datum
                            VRS2 = gps.VRS
                            index2 = _Punkt_Indizes.Item(index)
                        End If
                        gps = Nothing
                    End If
                Next
                'Kontrolle
                If index1 <> index2 Then
                    Dim Hinweistexte As New List(Of String)
                    'Zeitdifferenz
                    If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Mittelung_Zeit_prüfen) = "1" Then
                        ' Ticks-based TimeSpans give the same result as datum2 - datum1. Example:
                        ' 10:00 and 10:20 with a limit of 30 gives 20 < 30 and adds
                        ' "Zeitunterschreitung".
                        Dim zeit1 As TimeSpan = New TimeSpan(datum1.Ticks)
                        Dim zeit2 As TimeSpan = New TimeSpan(datum2.Ticks)
                        Dim diff_min As Double = zeit2.Subtract(zeit1).TotalMinutes
                        ' CInt throws on a non-numeric INI value; the Catch below logs it and the
                        ' hint stays empty.
                        Dim grenze As Integer = CInt(MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Mittelung_Zeit_prüfen_Minuten))
                        If diff_min < grenze Then
                            Hinweistexte.Add("Zeitunterschreitung")
                        End If
                    End If
                    If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Mittelung_VRS_prüfen) = "1" Then
                        'VRS gleich?
                        If VRS1 = VRS2 Then
                            'Diese Prüfung gilt hier ausschließlich als Hinweis und führt nicht zu einer obligatorischen Prüfung!
                            Hinweistexte.Add("gleiche VRS")
                        End If
                    End If
                    If Hinweistexte.Count > 0 Then
                        Dim txt As String = "ACHTUNG:"
                        ' On a portrait screen with two hints the "ACHTUNG:" prefix is dropped,
                        ' giving " Zeitunterschreitung + gleiche VRS!" instead of "ACHTUNG:
                        ' Zeitunterschreitung + gleiche VRS!".
                        If Funktionen.ist_Hochformat_Bildschirm And Hinweistexte.Count > 1 Then
                            'wenn nicht alles auf eine Zeile passt, in mehere Zeilen aufteilen:
                            txt = String.Empty
                        End If
                        For index = 0 To Hinweistexte.Count - 1
                            txt &= If(index = 0, " ", " + ") & Hinweistexte(index)
                        Next
                        txt &= "!"
                        itmWarnhinweis.Text = txt
                    End If
                End If
            End If
        Catch ex As Exception
            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der optionalen Prüfung der Zeit/VRS!", False)
        End Try
        itmWarnhinweis.Visible = Not String.IsNullOrEmpty(itmWarnhinweis.Text)

        Dim Abweichung_gegenüber_Altpunkt_Strecke As Double
        ' Offsets are existing point minus mean; Delta_S is the horizontal distance between the
        ' two from Richtungswinkel. Position and height fall back to "-" separately when missing.
        If ausgewählte_Indizes.Count > 0 AndAlso _ALT_Punkt IsNot Nothing Then
            If _ALT_Lage IsNot Nothing Then
                itmDelta_X.Text = (_ALT_Lage.X - _Mittel_X).ToString("0.000")
                itmDelta_Y.Text = (_ALT_Lage.Y - _Mittel_Y).ToString("0.000")
                Funktionen.Richtungswinkel(Abweichung_gegenüber_Altpunkt_Strecke, 0, _Mittel_Y, _Mittel_X, _ALT_Lage.Y, _ALT_Lage.X, True, Double.MaxValue)
                itmDelta_S.Text = Abweichung_gegenüber_Altpunkt_Strecke.ToString("0.000")
            Else
                itmDelta_X.Text = "-"
                itmDelta_Y.Text = "-"
                itmDelta_S.Text = "-"
            End If
            If _ALT_Höhe IsNot Nothing Then
                ' The existing height's cs value is compared with the mean height.
                itmDelta_Z.Text = (_ALT_Höhe.cs - _Mittel_Z).ToString("0.000")
            Else
                itmDelta_Z.Text = "-"
            End If
        Else
            itmDelta_X.Text = "-"
            itmDelta_Y.Text = "-"
            itmDelta_S.Text = "-"
            itmDelta_Z.Text = "-"
        End If

    End Sub

    ''' <summary>
    ''' Toggles the active row's flag itself instead of using the event arguments, so Click and
    ''' KeyPress can call it with Nothing; every toggle triggers a full recalculation.
    ''' </summary>
    Private Sub Grid_Punkte_CheckBoxEdit(ByVal sender As Object, ByVal e As Renvaren.Controls.SmartGrid.CheckBoxEditEventArgs) Handles Grid_Punkte.CheckBoxEdit

        Dim Verwendung_gesetzt As Boolean = Grid_Punkte.Rows(Grid_Punkte.ActiveRowIndex).Item(1) = "True"
        Grid_Punkte.Rows(Grid_Punkte.ActiveRowIndex).Item(1) = If(Verwendung_gesetzt, "False", "True")

        Berechne_Mittel()

    End Sub

    Private Sub Grid_Punkte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Punkte.Click
        If Grid_Punkte.ActiveRowIndex >= 0 Then
            ' Clicks in column 1 are already toggled by the CheckBoxEdit event, so toggling here
            ' as well would undo them.
            If Grid_Punkte.ActiveColumnIndex <> 1 Then
                'Verwendung mit Klick auf Zeile umschalten, falls nicht bereits über Checkboxklick umgeschaltet wurde
                Grid_Punkte_CheckBoxEdit(Nothing, Nothing)
                Grid_Punkte.Refresh()
            End If
        End If
    End Sub

    Private Sub GridBerechnungsdateien_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Punkte.GotFocus
        Grid_Punkte.SelectionBackColor = Color.DarkBlue
        Grid_Punkte.SelectionForeColor = Color.White
    End Sub

    Private Sub GridBerechnungsdateien_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Punkte.LostFocus
        Grid_Punkte.SelectionBackColor = Color.LightSteelBlue
        Grid_Punkte.SelectionForeColor = Color.Black
        Grid_Punkte.ActivateCell(-1, -1)
    End Sub

    ''' <summary>
    ''' Adjusts fonts, column widths and positions for portrait screens; Load then stores these
    ''' widths as the minimum widths to restore.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Änderungen auf schmalem Bildschirm:
        '-----------------------------------
        If Funktionen.ist_Hochformat_Bildschirm Then


            itmPNR.TextAlign = HorizontalAlignment.Center

            itmMittel_Z.NewLine = True

            itmMittel_X.ItemWidth = 120
            itmMittel_Y.ItemWidth = 120
            itmMittel_Z.ItemWidth = 120

            StyleHinweis.Font = New Font("Tahoma", 9.0!, FontStyle.Bold)
            StyleText.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
            StyleTitel.Font = New Font("Tahoma", 8.0!, FontStyle.Bold)

            dY.MinimumWidth = 36
            dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
            dX.MinimumWidth = 36
            dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
            dZ.MinimumWidth = 36
            dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells

            Messung.MinimumWidth = 48
            Messung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells


            ' The grid moves down by the height of itmMittel_Z, which starts a new line on
            ' portrait screens.
            Grid_Punkte.Top += itmMittel_Z.Height
            Grid_Punkte.Width = 240
            Grid_Punkte.Height += 10

            Grid_Punkte.ScrollBars = ScrollBars.Both

            Item5.Height += 20

            itmGrößteAbweichung.Style = Renvaren.Controls.DetailView.RenvarenItemStyle.Custom
            itmGrößteAbweichung.LabelFont = New Font("Tahoma", itmGrößteAbweichung.LabelFont.Size, FontStyle.Bold Or FontStyle.Underline)
            itmGrößteAbweichung.LabelAlignment = HorizontalAlignment.Center
            itmGrößteAbweichung.TextAlign = HorizontalAlignment.Center
            itmGrößteAbweichung.ItemWidth = -1

            itmAltpunkt.TextAlign = HorizontalAlignment.Center

            itmDelta_S.NewLine = True
            itmDelta_S.ItemWidth = 120
            itmDelta_X.ItemWidth = 120
            itmDelta_Y.ItemWidth = 120
            itmDelta_Z.ItemWidth = 120


            cmdOK.Size = New Size(140, 29)
            cmdOK.Location = New Point(95, 288)
            cmdKoordinaten_oder_Differenzen.Size = New Size(85, 29)
            cmdKoordinaten_oder_Differenzen.Location = New Point(5, 288)

        End If

    End Sub

    Private _Koordinaten_anzeigen As Boolean = False
    Private dY_MinimumWidth As Integer
    Private dX_MinimumWidth As Integer
    Private dZ_MinimumWidth As Integer
    Private Messung_MinimumWidth As Integer

    ''' <summary>
    ''' Switches the grid between the difference columns (dY/dX/dZ with Messung) and the coordinate
    ''' columns (Y/X/Z) by giving the hidden set zero width and no autosize. The button caption
    ''' names the view the next click switches to.
    ''' </summary>
    Private Property Koordinaten_anzeigen As Boolean
        Get
            Return _Koordinaten_anzeigen
        End Get
        Set(value As Boolean)
            _Koordinaten_anzeigen = value
            If Not Koordinaten_anzeigen Then
                'Differenzen
                Aktiv.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
                ' Restores the widths saved in Load, since the coordinate view set them to 0.
                dY.MinimumWidth = dY_MinimumWidth
                dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
                dX.MinimumWidth = dX_MinimumWidth
                dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
                dZ.MinimumWidth = dZ_MinimumWidth
                dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
                Messung.MinimumWidth = Messung_MinimumWidth
                If Funktionen.ist_Hochformat_Bildschirm Then
                    Messung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells
                Else
                    Messung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill
                End If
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
            Else
                'Koordinaten
                dY.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dY.MinimumWidth = 0
                dY.Width = 0
                dX.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dX.MinimumWidth = 0
                dX.Width = 0
                dZ.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                dZ.MinimumWidth = 0
                dZ.Width = 0
                Messung.AutoSizeColumnMode = Renvaren.Controls.SmartGrid.AutoSizeColumnMode.None
                Messung.MinimumWidth = 0
                Messung.Width = 0
                Y.MinimumWidth = 60
                Y.AutoSizeColumnMode = If(Funktionen.ist_Hochformat_Bildschirm, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill)
                X.MinimumWidth = 60
                X.AutoSizeColumnMode = If(Funktionen.ist_Hochformat_Bildschirm, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill)
                Z.MinimumWidth = 60
                Z.AutoSizeColumnMode = If(Funktionen.ist_Hochformat_Bildschirm, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.AllCells, Renvaren.Controls.SmartGrid.AutoSizeColumnMode.Fill)
                Grid_Punkte.AutoResizeColumns()

                cmdKoordinaten_oder_Differenzen.Text = "ΔY / ΔX / ΔZ"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each click switches the view; the field starts False, so the first click shows the
    ''' coordinates.
    ''' </summary>
    Private Sub cmdKoordinaten_oder_Differenzen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKoordinaten_oder_Differenzen.Click
        Koordinaten_anzeigen = Not Koordinaten_anzeigen
    End Sub

    Private Sub Grid_Punkte_Paint(sender As Object, e As PaintEventArgs) Handles Grid_Punkte.Paint
        ' Draws column 1 as an enlarged checkbox.
        Funktionen.SmartGrid_Paint_LargeCheckbox(sender, 1, e)
    End Sub
End Class
