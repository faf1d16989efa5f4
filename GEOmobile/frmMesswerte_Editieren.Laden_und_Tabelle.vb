' Runs the form that lists the stored calculations of one chosen measurement stack and lets the
' user browse them, activate or deactivate them, and delete the newest one. On load,
' Meßstapel_ermitteln fills the stack combo box. Selecting an entry there triggers
' Tabelle_aufbauen, which reads the calculations and their steps from the database and builds one
' list row per calculation, with a summarised point-number range. The form-level key handlers
' define a fixed focus cycle over combo box, DetailView items, list and OK button. The list
' handlers share _zuletzt_selektierte_DataRow, _PageUpDown_Scroll and a stopwatch that keeps a
' double click from repeating a button click.
Imports Softlock
Imports MideVo_Controls
Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

    ''' <summary>
    ''' Runs before the focused control sees the key because Load sets KeyPreview. A key that
    ''' Tastaturbelegung maps to TAB, but which is not the real Tab key, is swallowed and re-sent as
    ''' Tab (Shift+Tab if Shift is held) so hardware keys behave like Tab.
    ''' </summary>
    Private Sub frmMesswerte_Editieren_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode <> Keys.Tab AndAlso Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            e.Handled = True
            Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
        ElseIf Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdOK.Visible AndAlso cmdOK.Enabled Then cmdOK_Click(cmdOK, New EventArgs)
        Else
            ' Down or Tab moves forward through the cycle: combo box, cmdNeuAuswerten_DV,
            ' chkAusgabe, chkMittelung_Punktcodes, list, then from the last row to OK, and from OK
            ' back to the combo box.
            If e.KeyCode = Keys.Down OrElse (e.KeyCode = Keys.Tab AndAlso Not e.Shift) Then
                If cmbMessstapel.Focused Then
                    ' A DetailView item can only get focus after it is the DetailView's
                    ' SelectedItem and the DetailView itself is focused, so all three steps are
                    ' needed in this order.
                    DetailView1.SelectedItem = cmdNeuAuswerten_DV
                    DetailView1.Focus()
                    cmdNeuAuswerten_DV.SetFocus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is cmdNeuAuswerten_DV Then
                    chkAusgabe.SetFocus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is chkAusgabe Then
                    chkMittelung_Punktcodes.SetFocus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is chkMittelung_Punktcodes Then
                    advancedList1.Focus()
                    e.Handled = True
                ElseIf cmdOK.Focused Then
                    cmbMessstapel.Focus()
                    e.Handled = True
                ElseIf advancedList1.Focused AndAlso advancedList1.SelectedRow IsNot Nothing Then
                    ' Focus leaves the list only from its last row, and the key is not marked
                    ' handled there; on other rows the list's own KeyDown moves the active row.
                    If advancedList1.SelectedRow.Index = advancedList1.DataRows.Count - 1 Then
                        cmdOK.Focus()
                    End If
                End If
            End If
            ' Up or Shift+Tab walks the same cycle backwards; the list hands focus back to
            ' chkMittelung_Punktcodes only from its first row.
            If e.KeyCode = Keys.Up OrElse (e.KeyCode = Keys.Tab AndAlso e.Shift) Then
                If cmbMessstapel.Focused Then
                    cmdOK.Focus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is cmdNeuAuswerten_DV Then
                    cmbMessstapel.Focus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is chkAusgabe Then
                    DetailView1.SelectedItem = cmdNeuAuswerten_DV
                    DetailView1.Focus()
                    cmdNeuAuswerten_DV.SetFocus()
                    e.Handled = True
                ElseIf DetailView1.Focused AndAlso DetailView1.SelectedItem Is chkMittelung_Punktcodes Then
                    chkAusgabe.SetFocus()
                    e.Handled = True
                ElseIf cmdOK.Focused Then
                    advancedList1.Focus()
                    e.Handled = True
                ElseIf advancedList1.Focused AndAlso advancedList1.SelectedRow IsNot Nothing Then
                    If advancedList1.SelectedRow.Index = 0 Then
                        chkMittelung_Punktcodes.SetFocus()
                        e.Handled = True
                    End If
                End If
            End If
            ' F6 opens the telemetry/tachymeter menu and stops all further key handling for this
            ' event.
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F6 Then
                e.Handled = True
                Funktionen.Zeige_TelemetrieTachymeter_Menü(Me, False, False)
                Exit Sub
            End If
            If e.KeyCode = Keys.End Then
                ' If an input field in the DetailView is selected, End is left to that field and
                ' not marked handled, so the caret can still move to the field's end.
                If Funktionen.DetailView_Eingabefeld_selektiert(DetailView1) Then Exit Sub
                Select Case DetailView1.CurrentPageIndex
                    Case 0
                        cmdOK.Focus()
                End Select
                e.Handled = True
            End If
            If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F1 Then
                e.Handled = True
                Funktionen.RTF_anzeigen("Messwerte_editieren.rtf", Me, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs in this order: scaling, images, sizes taken from Parameter, then the stack list, which
    ''' loads the table through the combo box's selection event, and finally the initial focus.
    ''' </summary>
    Private Sub frmMesswerte_Editieren_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True

        Funktionen.Skalieren(Me, 0, 0)
        Funktionen.Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)
        ' Images zu Buttons zuordnen, die sich vom Standard unterscheiden
        cmdGrafik.ImageDefault = My.Resources.Berechnungszoom_128

        ' Above double scaling the three images are replaced by 64×64 versions, added in the same
        ' order so their indices 0 to 2 stay the same; rows use image index 1.
        If Skalierungsfaktor_X > 1 Then
            If Skalierungsfaktor_X > 2 Then
                ImageList2.ImageSize = New Size(64, 64)
                ImageList2.Images.Clear()
                ImageList2.Images.Add(My.Resources.information_64)
                ImageList2.Images.Add(My.Resources.richtig_64)
                ImageList2.Images.Add(My.Resources.löschen_64)
            End If
            Nummer_mit_Checkbox.ImageList = ImageList2
            Nummer_mit_Checkbox2.ImageList = ImageList2
            Nummer_mit_Checkbox3.ImageList = ImageList2
            Nummer_mit_Checkbox4.ImageList = ImageList2
        End If

        ' Rows per page for PageUp/PageDown: visible height divided by row template height,
        ' rounded by CInt. For example, 300 / 40 = 7.5 gives 8.
        _PageUpDown_Scroll = CInt(advancedList1.Height / advancedList1.Templates(0).Height)
        ' Keeps the current Parameter values of LST, HST and the optional LSTs as defaults in form
        ' fields.
        _Default_LST = Parameter.LST
        _Default_HST = Parameter.HST
        _Default_optionale_LSTs = Parameter.optionale_LSTs_als_Liste

        ' Punktcodes - Mittelungbeachtung immer aus Default_einstellungen übernehmen:
        chkMittelung_Punktcodes.Checked = Parameter.Vorwahl_Auswertung_MittelungPunktcodes_interpretiert

        ' Resets the remembered row so the first GotFocus of the list selects row 0.
        _zuletzt_selektierte_DataRow = 0

        ' Emptied before Meßstapel_ermitteln, because setting the combo box index there fills the
        ' table through cmbMessstapel_SelectedIndexChanged.
        advancedList1.DataRows.Clear()

        Meßstapel_ermitteln()

        If advancedList1.DataRows IsNot Nothing AndAlso advancedList1.DataRows.Count >= 1 Then
            advancedList1.Focus()
        Else
            cmdOK.Focus()
        End If

        ' When the form is opened to jump to re-evaluation, focus goes to cmdNeuAuswerten_DV,
        ' overriding the focus chosen just above.
        If Springe_zu_Neuauswertung Then
            DetailView1.SelectedItem = cmdNeuAuswerten_DV
            DetailView1.Focus()
            cmdNeuAuswerten_DV.SetFocus()
        End If

        ' The stopwatch stays stopped at zero until the first list button click, so
        ' advancedList1_DoubleClick is not blocked before that.
        _Stopwatch_Zeit_seit_letztem_ButtonKlick.Stop()
    End Sub

    ''' <summary>
    ''' Because KeyPreview is on, these letters act as shortcuts from any focused control. Escape
    ''' closes through cmdOK_Click, n re-evaluates if allowed, e and m toggle their check boxes, all
    ''' regardless of case.
    ''' </summary>
    Private Sub frmMesswerte_Editieren_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then cmdOK_Click(cmdOK, New System.EventArgs())
        If Char.ToLower(e.KeyChar) = Char.ToLower("n"c) Then
            If cmdNeuAuswerten_DV.Enabled = True Then
                Call cmdNeuAuswerten_DV_Clicked(cmdNeuAuswerten_DV, New Renvaren.Controls.DetailView.ItemEventArgs)
            End If
        End If
        If Char.ToLower(e.KeyChar) = Char.ToLower("e"c) Then chkAusgabe.Checked = Not chkAusgabe.Checked
        If Char.ToLower(e.KeyChar) = Char.ToLower("m"c) Then chkMittelung_Punktcodes.Checked = Not chkMittelung_Punktcodes.Checked
    End Sub

    ''' <summary>
    ''' Fills the combo box with one file name per stack index from the database and selects the
    ''' entry matching MeßstapelIndex. If no entry matches, the last one is chosen; if
    ''' MeßstapelIndex is not positive, the first one is chosen.
    ''' </summary>
    Private Sub Meßstapel_ermitteln()
        Dim meßstapel As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes()

        cmbMessstapel.Items.Clear()
        For Each MessstapelString As String In meßstapel
            cmbMessstapel.Items.Add(Funktionen.Meßstapelindex_aktuellen_Dateinamen_ermitteln(CInt(MessstapelString), False))
        Next
        If cmbMessstapel.Items.Count > 0 Then
            If MeßstapelIndex > 0 Then
                Dim lMessstapel_gefunden As Boolean = False
                For lIndex As Integer = 0 To meßstapel.Count - 1
                    ' Combo box items were added in the same order as meßstapel, so lIndex is also
                    ' the combo box index of the match.
                    If CDbl(meßstapel(lIndex)) = MeßstapelIndex Then
                        lMessstapel_gefunden = True
                        cmbMessstapel.SelectedIndex = lIndex
                        Exit For
                    End If
                Next
                If lMessstapel_gefunden = False Then
                    cmbMessstapel.SelectedIndex = cmbMessstapel.Items.Count - 1
                End If
            Else
                cmbMessstapel.SelectedIndex = 0
            End If
            cmbMessstapel.Enabled = True
        Else
            cmbMessstapel.Enabled = False
        End If
        ' Called directly because Enabled may already have the new value, in which case
        ' EnabledChanged would not fire and cmdNeuAuswerten_DV would keep a stale state.
        Call cmbMessstapel_EnabledChanged(cmbMessstapel, New EventArgs())

    End Sub

    ''' <summary>
    ''' With no argument, rebuilds the whole list from the database for the selected stack. With
    ''' EinzelUpdate_RowIndex r ≥ 0, only calculation r+1 is rebuilt and its row r is replaced,
    ''' since list row r always shows _Berechnungen(r+1). For example, r = 3 processes Index 4,
    ''' deletes row 3 and inserts the new row at 3.
    ''' </summary>
    Private Sub Tabelle_aufbauen(Optional EinzelUpdate_RowIndex As Integer = -1)
        Dim ursprünglicher_Cursor As Cursor = Cursors.Default
        If Geräteinformationen.unterstützt_WaitCursor Then
            ursprünglicher_Cursor = Cursor.Current
            Cursor_Waitcursor()
        End If
        advancedList1.SuspendLayout()
        advancedList1.SuspendRedraw()
        ' The stack index is derived back from the file name shown in the combo box.
        _Berechnungen = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(Meßstapelindex_aus_Dateiname_ermitteln(cmbMessstapel.Text))
        If EinzelUpdate_RowIndex < 0 Then advancedList1.DataRows.Clear()
        If _Berechnungen.Count > 0 Then
            ' The flag marks this as a programmatic change while chkAusgabe takes Info_Ausgeben
            ' from the first calculation of the stack.
            _chkAusgabe_automatisch_gesetzt = True
            chkAusgabe.Checked = _Berechnungen(0).Info_Ausgeben
            _chkAusgabe_automatisch_gesetzt = False

            For Index As Integer = 0 To _Berechnungen.Count - 1
                ' Entries of type Dateibeginn get no row, which is why rows sit at Index - 1.
                If _Berechnungen(Index).Typ = Berechnung.Typdefinitionen.Dateibeginn Then Continue For
                If EinzelUpdate_RowIndex >= 0 AndAlso Index <> EinzelUpdate_RowIndex + 1 Then Continue For

                Dim tempPunktnummer As String = "-"
                Dim tempPunktnummerListe As New List(Of Decimal)
                ' Min starts at Decimal.MaxValue and max at Decimal.MinValue, so the first point
                ' number compared replaces both.
                Dim tempMindestPunktnummer As Decimal = New Decimal(-1, -1, -1, False, 0)
                Dim tempMaximalPunktnummer As Decimal = New Decimal(-1, -1, -1, True, 0)
                Dim lgf_Ausgangswertcheck As Boolean = False

                Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritt_Ausgangswerte(_Berechnungen.Item(Index).ID)
                If Berechnungsschritte.Count > 0 Then
                    For Indexschritt As Integer = 0 To Berechnungsschritte.Count - 1
                        ' Each step type contributes a fixed number of point numbers, PNR1 up to
                        ' PNR4. Most types also set lgf_Ausgangswertcheck; Flächenberechnung and
                        ' GPS_erfassen do not, so their numbers are only evaluated at the last
                        ' step.
                        Select Case Berechnungsschritte(Indexschritt).Typ
                            Case Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 2)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Flächenberechnung
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 1)
                            Case Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 4)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 3)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 3)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.orthogonale_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 2)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Richtungswinkel_und_Entfernung
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 2)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen_Ausgangswerte
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 1)
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte
                                ' Mivimextion stores its source points as one comma-separated
                                ' text. Dots are turned into commas before CDec, which parses
                                ' using the current culture.
                                Dim tempList As List(Of String) = Global.NorbeTia.Basis.Funktionen.String_zu_Generic_List(Berechnungsschritte(Indexschritt).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste), ",")
                                If tempList.Count > 0 Then
                                    For index2 As Integer = 0 To tempList.Count - 1
                                        tempPunktnummerListe.Add(CDec(tempList.Item(index2).Replace(".", ",")))
                                    Next
                                End If
                                lgf_Ausgangswertcheck = True
                            Case Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen
                                PNR_aus_Berechnungsschritt_ermitteln(tempPunktnummerListe, Berechnungsschritte(Indexschritt), 1)
                        End Select
                        ' Evaluates min and max once a flagged step was seen or the last step is
                        ' reached. An empty list ends the step loop and leaves "-"; equal min and
                        ' max show one number, otherwise a range is shown.
                        If Indexschritt = Berechnungsschritte.Count - 1 OrElse lgf_Ausgangswertcheck Then
                            If tempPunktnummerListe.Count > 0 Then
                                For x As Integer = 0 To tempPunktnummerListe.Count - 1
                                    Dim tempDecimal As Decimal = tempPunktnummerListe.Item(x)
                                    If tempDecimal < tempMindestPunktnummer Then tempMindestPunktnummer = tempDecimal
                                    If tempDecimal > tempMaximalPunktnummer Then tempMaximalPunktnummer = tempDecimal
                                Next
                            End If
                            If tempPunktnummerListe.Count = 0 Then
                                Exit For
                            ElseIf tempMindestPunktnummer = tempMaximalPunktnummer Then
                                tempPunktnummer = tempMindestPunktnummer
                            Else
                                ' Long ranges are shortened to fit the cell: a number longer than
                                ' 8 characters keeps only its last 6. For example, 1234567890 and
                                ' 1234567999 (20 characters together) become "...567890 -
                                ' ...567999", while 100 and 250 stay "100 - 250".
                                If tempMindestPunktnummer.ToString.Length + tempMaximalPunktnummer.ToString.Length >= 16 Then
                                    If tempMindestPunktnummer.ToString.Length > 8 AndAlso tempMaximalPunktnummer.ToString.Length > 8 Then
                                        tempPunktnummer = "..." & tempMindestPunktnummer.ToString.Substring(tempMindestPunktnummer.ToString.Length - 6) & " - ..." & tempMaximalPunktnummer.ToString.Substring(tempMaximalPunktnummer.ToString.Length - 6)
                                    ElseIf tempMindestPunktnummer.ToString.Length > 8 Then
                                        tempPunktnummer = "..." & tempMindestPunktnummer.ToString.Substring(tempMindestPunktnummer.ToString.Length - 6) & " - " & tempMaximalPunktnummer
                                    Else
                                        tempPunktnummer = tempMindestPunktnummer & " - ..." & tempMaximalPunktnummer.ToString.Substring(tempMaximalPunktnummer.ToString.Length - 6)
                                    End If
                                Else
                                    tempPunktnummer = tempMindestPunktnummer & " - " & tempMaximalPunktnummer
                                End If
                            End If
                        End If
                        ' Decimal separators are shown as dots, and the first step that produced a
                        ' display value ends the search.
                        If Not tempPunktnummer = "-" Then
                            tempPunktnummer = tempPunktnummer.Replace(",", ".")
                            Exit For
                        End If
                    Next
                End If

                ' Cell values in template order; the numbers in the comments are the positions the
                ' row template expects.
                Dim zeile As New List(Of Object)
                zeile.Add(Index)                                    '(2) RowIndex
                zeile.Add(Berechnungstyp_zu_String(_Berechnungen(Index).Typ))          '(3) Berechnungstyp
                zeile.Add(tempPunktnummer)                           '(4) Punktnummer
                zeile.Add(_Berechnungen(Index).Datum.ToString("dd.MM.yy")) '(5) Datum
                zeile.Add(1)                                        '(6) Bildindex
                Select Case _Berechnungen(Index).Typ
                    Case Berechnung.Typdefinitionen.Ziele_erfassen
                        zeile.Add("StPkt:")                         '(7) Punktbezeichnung
                    Case Else
                        zeile.Add("Punkte:")                        '(7) Punktbezeichnung
                End Select
                Dim tempRow As New Renvaren.Controls.AdvancedList.Row(0, 1, zeile)
                ' The row's Tag holds the active flag. Inactive calculations use templates 2 and 3
                ' instead of the defaults, so they look different when normal and when selected.
                tempRow.Tag = _Berechnungen(Index).Aktiv
                If _Berechnungen(Index).Aktiv = False Then
                    tempRow.TemplateIndex = 2
                    tempRow.SelectedTemplateIndex = 3
                End If
                If EinzelUpdate_RowIndex <> -1 Then
                    ' For a single-row update, the old row is removed first so the inserted row
                    ' takes its place rather than adding a second one.
                    advancedList1.DataRows(Index - 1).Delete()
                End If
                advancedList1.InsertRow(tempRow, Index - 1)
            Next
        End If

        ' After a rebuild the first row is active, and the RowSelect handler is called directly so
        ' the dependent display follows.
        If advancedList1.DataRows.Count > 0 Then
            advancedList1.ActiveRowIndex = 0
            advancedList1.Focus()
            advancedList1_RowSelect(advancedList1, Nothing)
        End If

        advancedList1.ResumeLayout()
        advancedList1.ResumeRedraw()
        ' The cursor is restored only where it was replaced.
        If Geräteinformationen.unterstützt_WaitCursor Then Cursor.Current = ursprünglicher_Cursor
    End Sub

    ''' <summary>
    ''' Appends the step's first Anzahl_PNR point numbers, in order and converted to Decimal, to
    ''' Punkteliste; callers pass 1 to 4.
    ''' </summary>
    Private Shared Sub PNR_aus_Berechnungsschritt_ermitteln(ByRef Punkteliste As List(Of Decimal), Berechnungsschritt As Berechnungsschritt, Anzahl_PNR As Integer)
        If Anzahl_PNR >= 1 Then Punkteliste.Add(CDec(Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.PNR1)))
        If Anzahl_PNR >= 2 Then Punkteliste.Add(CDec(Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.PNR2)))
        If Anzahl_PNR >= 3 Then Punkteliste.Add(CDec(Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.PNR3)))
        If Anzahl_PNR = 4 Then Punkteliste.Add(CDec(Berechnungsschritt.hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.PNR4)))
    End Sub

    ''' <summary>
    ''' Re-evaluation is possible only when there is a stack to choose. If none exists, focus moves
    ''' to OK so the user can still leave the form.
    ''' </summary>
    Private Sub cmbMessstapel_EnabledChanged(sender As Object, e As System.EventArgs) Handles cmbMessstapel.EnabledChanged
        cmdNeuAuswerten_DV.Enabled = cmbMessstapel.Enabled
        If cmbMessstapel.Enabled = False Then
            cmdOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tabelle_aufbauen moves focus to the list when there are rows, so focus is put back on the
    ''' combo box afterwards.
    ''' </summary>
    Private Sub cmbMessstapel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMessstapel.SelectedIndexChanged
        Tabelle_aufbauen()
        cmbMessstapel.Focus()
    End Sub

    ''' <summary>
    ''' Acts on the active row. Rows other than the last only toggle chkAktiv. The last row, if
    ''' active, offers deactivate, delete or cancel; if inactive, it is reactivated. Deleting asks
    ''' for confirmation, writes a project log entry with type, file, number of points and date,
    ''' then rebuilds the table.
    ''' </summary>
    Private Sub Berechnung_Aktivieren_bzw_Deaktivieren()
        If Selektierte_Berechnung() Is Nothing Then Exit Sub

        Dim tempAktion As String

        If advancedList1.ActiveRowIndex = advancedList1.DataRows.Count - 1 Then
            'letzten Meßstapeleintrag löschen
            If chkAktiv.Checked Then
                'Sicherheitsabfrage
                tempAktion = If(chkAktiv.Checked, "Deaktivieren", "Aktivieren")
                Dim Antwort As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie diese Berechnung " & tempAktion.ToLower & " oder löschen?", 0, New String(2) {tempAktion, "Löschen", "Abbrechen"}, 2)
                ' Answer 0 is the first choice, the toggle; 1 is deletion; 2 (cancel) does
                ' nothing.
                If Antwort = 0 Then
                    chkAktiv.Checked = Not chkAktiv.Checked
                    Exit Sub
                ElseIf Antwort = 1 Then
                    Dim S0 As MsgBoxResult
                    S0 = Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Berechnung wirklich löschen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))
                    If S0 = MsgBoxResult.Ok Then
                        ' The point count is read before Löschen so the log entry can still report
                        ' it.
                        Dim tempAnzahlPunkte As Integer = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritteAnzahl(Selektierte_Berechnung().ID, Selektierte_Berechnung().Typ)
                        Projekt_Logdatei_Eintrag("Berechnung vom Typ '" & Berechnungstyp_zu_String(Selektierte_Berechnung().Typ) & "' durch Benutzer gelöscht (" & Funktionen.Meßstapelindex_aktuellen_Dateinamen_ermitteln(CInt(Selektierte_Berechnung().Datei), True) & " / " & tempAnzahlPunkte & " enthaltene Punkte / Bearbeitungsdatum: " & Selektierte_Berechnung().Datum.ToString("dd.MM.yyyy HH:mm") & ")")
                        Selektierte_Berechnung().Löschen()

                        Tabelle_aufbauen()
                        Exit Sub
                    End If
                End If
            Else
                chkAktiv.Checked = True
            End If
        Else
            'Berechnung in der Datenbank aktvieren/deaktivieren
            chkAktiv.Checked = Not chkAktiv.Checked
        End If
    End Sub

    ''' <summary>
    ''' The graphics button needs an existing row to work on.
    ''' </summary>
    Private Sub advancedList1_ActiveRowChanged(sender As Object, e As EventArgs) Handles advancedList1.ActiveRowChanged
        If advancedList1.SelectedRow Is Nothing OrElse advancedList1.SelectedRow.Index < 0 Then
            cmdGrafik.Enabled = False
        Else
            cmdGrafik.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A click on a row's button makes that row active before the toggle/delete logic runs. The
    ''' stopwatch then restarts so the double click that the same clicks may raise can be ignored.
    ''' </summary>
    Private Sub advancedList1_ButtonClick(sender As Object, e As Renvaren.Controls.AdvancedList.CellEventArgs) Handles advancedList1.ButtonClick
        If e.RowIndex >= 0 AndAlso e.RowIndex <= advancedList1.DataRows.Count - 1 Then
            advancedList1.ActiveRowIndex = e.RowIndex

            Call Berechnung_Aktivieren_bzw_Deaktivieren()
        End If
        _Stopwatch_Zeit_seit_letztem_ButtonKlick.Reset() : _Stopwatch_Zeit_seit_letztem_ButtonKlick.Start()

    End Sub

    Private Sub advancedList1_DoubleClick(sender As Object, e As EventArgs) Handles advancedList1.DoubleClick
        ' Nicht doppelt ausführen, wenn AdvancedList1.ButtonClick_Sub bereits ausgeführt wurde
        If _Stopwatch_Zeit_seit_letztem_ButtonKlick.ElapsedMilliseconds = Nothing OrElse _Stopwatch_Zeit_seit_letztem_ButtonKlick.ElapsedMilliseconds > 500 Then
            cmdBearbeiten_Click(cmdBearbeiten, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Restores the selection saved by LostFocus, but only if that row still exists after a
    ''' possible rebuild.
    ''' </summary>
    Private Sub advancedList1_GotFocus(sender As Object, e As EventArgs) Handles advancedList1.GotFocus
        If _zuletzt_selektierte_DataRow >= 0 AndAlso advancedList1.DataRows.Count - 1 >= _zuletzt_selektierte_DataRow Then
            advancedList1.DataRows(_zuletzt_selektierte_DataRow).Selected = True
            advancedList1.EnsureVisible(_zuletzt_selektierte_DataRow)
        End If
    End Sub

    ''' <summary>
    ''' Remembers the first selected row when focus leaves, so GotFocus can reselect it.
    ''' </summary>
    Private Sub advancedList1_LostFocus(sender As Object, e As EventArgs) Handles advancedList1.LostFocus
        If advancedList1.DataRows.Count >= 1 Then
            For x As Integer = 0 To advancedList1.DataRows.Count - 1
                If advancedList1.DataRows(x).Selected Then
                    _zuletzt_selektierte_DataRow = x
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves the active row and clamps it to the list. For example, with 20 rows and 8 rows per
    ''' page, PageDown from row 2 goes to 10 and from row 15 to 19; PageUp from row 5 goes to 0.
    ''' </summary>
    Private Sub advancedList1_KeyDown(sender As Object, e As KeyEventArgs) Handles advancedList1.KeyDown
        If e.KeyCode = Keys.Down AndAlso Me.advancedList1.Focused Then
            If advancedList1.ActiveRowIndex < advancedList1.DataRows.Count - 1 Then advancedList1.ActiveRowIndex += 1
            e.Handled = True
        End If
        If e.KeyCode = Keys.PageDown Then
            If advancedList1.ActiveRowIndex + _PageUpDown_Scroll < advancedList1.DataRows.Count - 1 Then
                advancedList1.ActiveRowIndex += _PageUpDown_Scroll
            Else
                advancedList1.ActiveRowIndex = advancedList1.DataRows.Count - 1
            End If
            e.Handled = True
        End If
        If e.KeyCode = Keys.End Then
            advancedList1.ActiveRowIndex = advancedList1.DataRows.Count - 1
            e.Handled = True
        End If
        If e.KeyCode = Keys.Up Then
            If advancedList1.ActiveRowIndex > 0 Then advancedList1.ActiveRowIndex -= 1
            e.Handled = True
        End If
        If e.KeyCode = Keys.PageUp Then
            If advancedList1.ActiveRowIndex - _PageUpDown_Scroll > 0 Then
                advancedList1.ActiveRowIndex -= _PageUpDown_Scroll
            Else
                advancedList1.ActiveRowIndex = 0
            End If
            e.Handled = True
        End If
        If e.KeyCode = Keys.Home Then
            advancedList1.ActiveRowIndex = 0
            e.Handled = True
        End If
        ' Enter opens the selected calculation for editing.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            cmdBearbeiten_Click(cmdBearbeiten, Nothing)
        End If
        ' Space and Delete use the same toggle/delete logic as the row button.
        If e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Delete Then
            e.Handled = True
            Call Berechnung_Aktivieren_bzw_Deaktivieren()
        End If
    End Sub

End Class
