''' <summary>
''' Lets the user pick, add, rename or delete measurement stacks of the current project, and writes
''' the changes to the database only when OK is confirmed. Loading fills parallel lists from the
''' database, and each grid row's position is the index into those lists, so every add or delete
''' must change the lists and the grid rows together. Added and deleted stack numbers are only
''' collected while the dialog is open. The OK handler deletes, creates, renames, then stores the
''' selected stack in MeßstapelIndex. Cancel throws the collected changes away, asking first if
''' stacks were added or deleted.
''' </summary>
Public Class frmMeßstapel
    Inherits MideVo_Controls.Form


    ''' <summary>
    ''' Projektdialog:
    ''' eindeutiger, fortlaufender Index der Meßstapel des gewählten Projekts (beginnend bei 1)
    ''' </summary>
    Private _Projektdialog_Vorhandene_Meßstapel_Indizes As New List(Of String)

    ''' <summary>
    ''' Projektdialog: Übersicht aller je Meßstapel vorhandenen GEO8-Berechnungen im aktuell gewählten Projekt
    ''' </summary>
    Private _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen As New List(Of Integer)

    ''' <summary>
    ''' Projektdialog:
    ''' Datum_Zeit der letzten Berechnung vorhandener Meßstapel nach dem aktuell gewählten Projekt
    ''' </summary>
    Private _Projektdialog_Vorhandene_Meßstapel_letzte_Bearbeitung As New List(Of Date)

    ''' <summary>
    ''' Projektdialog:
    ''' Name der vorhandenen Meßstapel zum aktuell gewählten Projekt
    ''' </summary>
    Private _Projektdialog_Vorhandene_Meßstapel_Namen As New List(Of String)

    ''' <summary>
    ''' Projektdialog:
    ''' Übertragungsdatum der als abgeschlossen markierten Meßstapel
    ''' </summary>
    Private _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum As New List(Of Date)

    ''' <summary>
    ''' Projektdialog
    ''' Indizes der während des aktuellen Dialogs hinzugefügten (noch nicht bestätigten) Meßstapel
    ''' </summary>
    Private _Projektdialog_Neue_Meßstapel As New List(Of Integer)

    ''' <summary>
    ''' Projektdialog
    ''' Indizes der während des aktuellen Dialogs gelöschten (noch nicht bestätigten) Meßstapel
    ''' </summary>
    Private _Projektdialog_gelöschte_Meßstapel As New List(Of Integer)

    ''' <summary>
    ''' Set by Init; when True, Load tries to preselect the stored MeßstapelIndex row and gives the
    ''' Cancel button the focus instead of OK.
    ''' </summary>
    Private _Abbrechen_vorwählen As Boolean

    Public Sub New()
        InitializeComponent()
        ' The portrait layout moves and shrinks the grid and the button row so they fit a narrow
        ' screen, and it shortens the name column header.
        If ist_Hochformat_Bildschirm() Then
            HeaderTitel1.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2.LabelAlignment = HorizontalAlignment.Center
            GridBerechnungsdateien.Size = New Size(230, 180)
            GridBerechnungsdateien.Location = New Point(5, 40)
            cmdStapelHinzu.Size = New Size(50, 29)
            cmdStapelHinzu.Location = New Point(5, 225)
            cmdStapelUmbenennen.Size = New Size(50, 29)
            cmdStapelUmbenennen.Location = New Point(65, 225)
            cmdStapelLöschen.Size = New Size(50, 29)
            cmdStapelLöschen.Location = New Point(125, 225)
            cmdStapelInfo.Size = New Size(50, 29)
            cmdStapelInfo.Location = New Point(185, 225)
            cmdAuftragsnr_OK.Size = New Size(110, 29)
            cmdAuftragsnr_OK.Location = New Point(5, 288)
            cmdAuftragsnr_Abbrechen.Size = New Size(110, 29)
            cmdAuftragsnr_Abbrechen.Location = New Point(125, 288)
            cmdAuftragsnr_Abbrechen.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.VCenterHCenter
            Column2.MinimumWidth = 45
            Column2.HeaderText = "Bez."
        End If
    End Sub

#Region "Keydown"
    Private Sub frmMeßstapel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The Down and Up keys move focus in a ring: Hinzu, Umbenennen, Löschen, OK, Abbrechen,
        ' grid. The grid's own KeyDown closes the ring at its first and last rows. The info button
        ' is not part of the ring.
        Dim keyCode As Keys = e.KeyCode
        If keyCode = Keys.Down Then
            If cmdStapelHinzu.Focused Then
                cmdStapelUmbenennen.Focus()
                e.Handled = True
            ElseIf cmdStapelUmbenennen.Focused Then
                cmdStapelLöschen.Focus()
                e.Handled = True
            ElseIf cmdStapelLöschen.Focused Then
                cmdAuftragsnr_OK.Focus()
                e.Handled = True
            ElseIf cmdAuftragsnr_OK.Focused Then
                cmdAuftragsnr_Abbrechen.Focus()
                e.Handled = True
            ElseIf cmdAuftragsnr_Abbrechen.Focused Then
                GridBerechnungsdateien.Focus()
                e.Handled = True
            End If
        ElseIf keyCode = Keys.Up Then
            If cmdStapelHinzu.Focused Then
                GridBerechnungsdateien.Focus()
                e.Handled = True
            ElseIf cmdStapelUmbenennen.Focused Then
                cmdStapelHinzu.Focus()
                e.Handled = True
            ElseIf cmdStapelLöschen.Focused Then
                cmdStapelUmbenennen.Focus()
                e.Handled = True
            ElseIf cmdAuftragsnr_OK.Focused Then
                cmdStapelLöschen.Focus()
                e.Handled = True
            ElseIf cmdAuftragsnr_Abbrechen.Focused Then
                cmdAuftragsnr_OK.Focus()
                e.Handled = True
            End If
        End If
        ' Delete and Insert act as shortcuts from any control, because KeyPreview sends every key
        ' to this form handler first.
        If keyCode = Keys.Delete Then
            e.Handled = True
            cmdStapelLöschen_Click(cmdStapelLöschen, New System.EventArgs)
        ElseIf keyCode = Keys.Insert Then
            e.Handled = True
            cmdStapelHinzu_Click(cmdStapelHinzu, New System.EventArgs)
        End If

        ' The key code is passed through Bereinige_Keycode before it is compared with F10, so any
        ' key that maps to F10 confirms. It only confirms while OK is visible and enabled.
        If Tastaturbelegung.Bereinige_Keycode(keyCode) = Tastaturbelegung.Taste_F10 Then
            e.Handled = True
            If cmdAuftragsnr_OK.Visible AndAlso cmdAuftragsnr_OK.Enabled Then cmdAuftragsnr_OK_Click(cmdAuftragsnr_OK, New System.EventArgs)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Must be called before the form is shown, because Load reads the flag only once.
    ''' </summary>
    Public Sub Init(ByVal Abbrechen_vorwählen As Boolean)
        _Abbrechen_vorwählen = Abbrechen_vorwählen
    End Sub

    Private Sub frmMeßstapel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form-level KeyDown and KeyPress handlers see keys before the focused
        ' control does.
        Me.KeyPreview = True
        Skalieren(Me, 0, 0)
        Form_initialisiere_HardwareKeys_und_OnScreenTastatur(Me)

        ' Skalieren has just scaled every control, so dividing by Skalierungsfaktor_X returns this
        ' one column to its designer width.
        Column4.Width = CInt(Column4.Width / Skalierungsfaktor_X)
        HeaderTitel2.Label = "Projekt: """ & Projektname & """"
        Berechnungsdateien_in_gewähltem_Projekt_auflisten()

        If GridBerechnungsdateien.Rows.Count > 0 Then
            ' Preselection only happens when a stack number was stored earlier and Init asked for
            ' Cancel preselection. Otherwise the last (newest) stack is activated.
            If MeßstapelIndex > 0 AndAlso _Abbrechen_vorwählen Then
                Try
                    For i As Integer = 0 To _Projektdialog_Vorhandene_Meßstapel_Indizes.Count - 1
                        ' Exit Try leaves the loop at the first match. If no row matches, no cell
                        ' is activated here. If an index string cannot be converted to a number,
                        ' the Catch falls back to the last row.
                        If CDbl(_Projektdialog_Vorhandene_Meßstapel_Indizes(i)) = MeßstapelIndex Then
                            GridBerechnungsdateien.ActivateCell(i, 0)
                            Exit Try
                        End If
                    Next
                Catch ex As Exception
                    GridBerechnungsdateien.ActivateCell(GridBerechnungsdateien.Rows.Count - 1, 0)
                End Try
            Else
                GridBerechnungsdateien.ActivateCell(GridBerechnungsdateien.Rows.Count - 1, 0)
            End If
        End If

        ' The grid is focused first and the button afterwards, so the button ends up holding the
        ' focus. The choice of button depends on the Init flag.
        If _Abbrechen_vorwählen Then
            GridBerechnungsdateien.Focus()
            cmdAuftragsnr_Abbrechen.Focus()
        Else
            GridBerechnungsdateien.Focus()
            cmdAuftragsnr_OK.Focus()
        End If

    End Sub


#Region "Formateinstellungen und ESC-Ausstieg"

    Private Sub frmMeßstapel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape goes through the same path as the Cancel button, including the discard prompt. A
        ' Nothing EventArgs is enough because that handler ignores it.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            cmdAuftragsnr_Abbrechen_Click(cmdAuftragsnr_Abbrechen, Nothing)

        ElseIf e.KeyChar = System.Convert.ToChar(Keys.Enter) AndAlso GridBerechnungsdateien.Focused Then
            e.Handled = True 'Windows-Enter-Piepston abstellen
            cmdAuftragsnr_OK_Click(cmdAuftragsnr_OK, New System.EventArgs)
        End If
    End Sub

#End Region

#Region "Projektdialog"

    ''' <summary>
    ''' Rebuilds every list and every grid row from the database. Each stack number costs four
    ''' separate queries, for its count, latest date, name and transfer date. Any pending additions
    ''' or deletions are dropped.
    ''' </summary>
    Private Sub Berechnungsdateien_in_gewähltem_Projekt_auflisten()
        ' The cursor is reset after the Try block, so it returns to default both on success and
        ' after the error dialog.
        Cursor_Waitcursor()
        Try
            _Projektdialog_Vorhandene_Meßstapel_Indizes.Clear()
            _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.Clear()
            _Projektdialog_Vorhandene_Meßstapel_letzte_Bearbeitung.Clear()
            _Projektdialog_Vorhandene_Meßstapel_Namen.Clear()
            _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum.Clear()
            _Projektdialog_Neue_Meßstapel.Clear()
            _Projektdialog_gelöschte_Meßstapel.Clear()

            GridBerechnungsdateien.Rows.Clear()

            ' Assigning the returned list replaces the list object that was cleared above. Its
            ' order fixes the row order for all of the other lists.
            _Projektdialog_Vorhandene_Meßstapel_Indizes = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes()
            For i As Integer = 0 To _Projektdialog_Vorhandene_Meßstapel_Indizes.Count - 1
                _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.Add(Globale_Objekte.SQL_Datenbankzugriff.getBerechnungenAnzahl(_Projektdialog_Vorhandene_Meßstapel_Indizes(i)))
                _Projektdialog_Vorhandene_Meßstapel_letzte_Bearbeitung.Add(Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdatei_jüngstes_Datum(_Projektdialog_Vorhandene_Meßstapel_Indizes(i)))
                _Projektdialog_Vorhandene_Meßstapel_Namen.Add(Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiname(_Projektdialog_Vorhandene_Meßstapel_Indizes(i)))
                _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum.Add(Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdatei_Übertragungsdatum(_Projektdialog_Vorhandene_Meßstapel_Indizes(i)))

                ' The label is ".M" plus the stack number padded to two digits. For example, "7"
                ' becomes ".M07" and "12" stays ".M12".
                GridBerechnungsdateien_Zeile_hinzu(".M" & _Projektdialog_Vorhandene_Meßstapel_Indizes(i).ToString().PadLeft(2, "0"c),
                                                   _Projektdialog_Vorhandene_Meßstapel_Namen(i),
                                                   CStr(_Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen(i)),
                                                   CStr(_Projektdialog_Vorhandene_Meßstapel_letzte_Bearbeitung(i)))
            Next
        Catch ex As Exception
            ' If a query fails partway, the lists and the grid keep only the rows added before the
            ' error.
            Fehlerdialog(ex, "Fehler beim Ermitteln der Meßstapel!")
        End Try
        Cursor_Default()
    End Sub

    ''' <summary>
    ''' Builds one grid row from four strings, in the column order stack, name, count, date.
    ''' </summary>
    Private Sub GridBerechnungsdateien_Zeile_hinzu(ByVal Stapel As String, ByVal Name As String, ByVal Anzahl_Berechnungen As String, ByVal Letztes_Bearbeitungsdatum As String)

        ' Only text that parses as a date is shortened to day.month.year. Placeholders such as
        ' "NEU" for a new stack pass through unchanged.
        If IsDate(Letztes_Bearbeitungsdatum) Then Letztes_Bearbeitungsdatum = Convert.ToDateTime(Letztes_Bearbeitungsdatum).ToString("dd.MM.yyyy")

        Dim Row_Liste As New List(Of String)
        Row_Liste.Add(Stapel)
        Row_Liste.Add(Name)
        Row_Liste.Add(Anzahl_Berechnungen)
        Row_Liste.Add(Letztes_Bearbeitungsdatum)

        Dim Row As New Renvaren.Controls.SmartGrid.Row(Row_Liste)

        GridBerechnungsdateien.Rows.Add(Row)

    End Sub

    ''' <summary>
    ''' Rows whose stack has a transfer date get Style2, and all others get Style1. A Date compared
    ''' with Nothing means its default value, so Style2 means any real date was read.
    ''' </summary>
    Private Sub GridBerechnungsdateien_CustomizeCell(sender As Object, e As Renvaren.Controls.SmartGrid.CustomizeCellEventArgs) Handles GridBerechnungsdateien.CustomizeCell
        If e.Cell IsNot Nothing AndAlso e.Cell.RowIndex >= 0 Then
            ' The Count check guards against rows for which the transfer-date list has no entry
            ' yet.
            If _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum.Count > e.Cell.RowIndex AndAlso _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum(e.Cell.RowIndex) <> Nothing Then
                e.Cell.Style = Style2
            Else
                e.Cell.Style = Style1
            End If
        End If
    End Sub

    Private Sub GridBerechnungsdateien_DoubleClick(sender As Object, e As System.EventArgs) Handles GridBerechnungsdateien.DoubleClick
        If cmdAuftragsnr_OK.Enabled Then cmdAuftragsnr_OK_Click(cmdAuftragsnr_OK, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Only the edge rows hand focus out of the grid: Down on the last row goes to Hinzu, and Up on
    ''' the first row goes to Abbrechen. Inside the grid the keys move the row as usual.
    ''' </summary>
    Private Sub GridBerechnungsdateien_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GridBerechnungsdateien.KeyDown
        If e.KeyCode = Keys.Down Then
            If GridBerechnungsdateien.ActiveRowIndex = GridBerechnungsdateien.Rows.Count - 1 Then
                e.Handled = True
                cmdStapelHinzu.Focus()
            End If
        ElseIf e.KeyCode = Keys.Up Then
            If GridBerechnungsdateien.ActiveRowIndex = 0 Then
                e.Handled = True
                cmdAuftragsnr_Abbrechen.Focus()
            End If
        End If

    End Sub

    Private Sub GridBerechnungsdateien_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles GridBerechnungsdateien.KeyPress
        If e.KeyChar = System.Convert.ToChar(Keys.Enter) AndAlso cmdAuftragsnr_OK.Enabled Then cmdAuftragsnr_OK_Click(cmdAuftragsnr_OK, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' A dark selection while focused and a pale one after losing focus show the user whether arrow
    ''' keys currently move inside the grid.
    ''' </summary>
    Private Sub GridBerechnungsdateien_GotFocus(sender As Object, e As System.EventArgs) Handles GridBerechnungsdateien.GotFocus
        If TypeOf sender Is Renvaren.Controls.SmartGrid.SmartGrid Then
            Dim Grid As Renvaren.Controls.SmartGrid.SmartGrid = DirectCast(sender, Renvaren.Controls.SmartGrid.SmartGrid)
            Grid.SelectionBackColor = Color.DarkBlue
            Grid.SelectionForeColor = Color.White
        End If
    End Sub
    Private Sub GridBerechnungsdateien_LostFocus(sender As Object, e As System.EventArgs) Handles GridBerechnungsdateien.LostFocus
        If TypeOf sender Is Renvaren.Controls.SmartGrid.SmartGrid Then
            Dim Grid As Renvaren.Controls.SmartGrid.SmartGrid = DirectCast(sender, Renvaren.Controls.SmartGrid.SmartGrid)
            Grid.SelectionBackColor = Color.LightSteelBlue
            Grid.SelectionForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Adds a stack only in memory. The database row is created later by the OK handler, as a
    ''' Berechnung with type Dateibeginn.
    ''' </summary>
    Private Sub cmdStapelHinzu_Click(sender As Object, e As System.EventArgs) Handles cmdStapelHinzu.Click
        ' A new stack is refused while the last stack has zero calculations, so at most one empty
        ' stack sits at the end of the list.
        If _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.Count > 0 AndAlso _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen(_Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.Count - 1) <= 0 Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Im aktuellen Meßstapel sind noch keine Berechnungen vorhanden!" & Environment.NewLine & Environment.NewLine & "Bitte nutzen Sie zunächst diesen, bevor Sie einen weiteren hinzufügen.",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxDefaultButton.Button1,
                                                    MessageBoxIcon.None,
                                                    CType(-1, MessageBoxDefaultButton))
            Return
        End If
        ' The cap is checked with =, against the number of rows currently in the list.
        If _Projektdialog_Vorhandene_Meßstapel_Indizes.Count = 99 Then
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Die maximale Anzahl von 99 Meßstapeln je Projekt wurde erreicht!",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxDefaultButton.Button1,
                                                    MessageBoxIcon.None,
                                                    CType(-1, MessageBoxDefaultButton))
            Return
        End If
        Dim Name As String = String.Empty


        ' The new number is the row count plus one, and it is recorded as a new stack under the
        ' same value. For example, with three stacks this adds "4" to the indices and 4 to the new
        ' list. This assumes the existing numbers run 1..n without gaps.
        _Projektdialog_Vorhandene_Meßstapel_Indizes.Add(CStr(_Projektdialog_Vorhandene_Meßstapel_Indizes.Count + 1))
        _Projektdialog_Neue_Meßstapel.Add(_Projektdialog_Vorhandene_Meßstapel_Indizes.Count)
        _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.Add(0)

        _Projektdialog_Vorhandene_Meßstapel_Namen.Add(Name)
        ' Nothing as a Date is its default value, which the rest of the form reads as "not
        ' transferred": normal style and a disabled info button.
        _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum.Add(Nothing)

        ' "-" stands in for the calculation count and "NEU" for the date, which stays as text
        ' because it is not a date.
        GridBerechnungsdateien_Zeile_hinzu(".M" & _Projektdialog_Vorhandene_Meßstapel_Indizes.Count.ToString().PadLeft(2, "0"c), Name, "-", "NEU")

        ' The new last row is activated, and focus goes to OK so that Enter confirms the new stack
        ' at once.
        GridBerechnungsdateien.ActivateCell(GridBerechnungsdateien.Rows.Count - 1, 0)
        GridBerechnungsdateien.Focus()
        cmdAuftragsnr_OK.Focus()
    End Sub

    ''' <summary>
    ''' Only the last row may be deleted, only while more than one row exists, and only if its stack
    ''' has no calculations. Deletion is recorded and performed in the database only on OK.
    ''' </summary>
    Private Sub cmdStapelLöschen_Click(sender As Object, e As System.EventArgs) Handles cmdStapelLöschen.Click
        If GridBerechnungsdateien.SelectedCell Is Nothing Then
            Beep()
            Return
        End If
        If GridBerechnungsdateien.Rows.Count > 1 AndAlso GridBerechnungsdateien.SelectedCell.RowIndex >= 0 Then
            If GridBerechnungsdateien.SelectedCell.RowIndex <> GridBerechnungsdateien.Rows.Count - 1 Then
                Beep()
                Messagebox_mit_Standardbuttons_anzeigen("Löschen nicht möglich:" & Environment.NewLine & Environment.NewLine & "Nur der jeweils letzte Meßstapel darf gelöscht werden!",
                                                        MessageBoxButtons.OK,
                                                        MessageBoxDefaultButton.Button1,
                                                        MessageBoxIcon.None,
                                                        CType(-1, MessageBoxDefaultButton))
                Return
            End If
            ' The form is disabled while the lists and the grid are changed, so no key or click
            ' can act on a half-updated row.
            Me.Enabled = False
            ' The row position plus one equals the stack number under the 1..n numbering used when
            ' adding. For example, deleting row index 3 targets stack 4.
            Dim neueZeile_Index As Integer = GridBerechnungsdateien.SelectedCell.RowIndex + 1
            If _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen(GridBerechnungsdateien.SelectedCell.RowIndex) < 1 Then
                ' The stack number is recorded for database deletion even if it was only added in
                ' this dialog. In that case it is also removed from the new list below.
                _Projektdialog_gelöschte_Meßstapel.Add(CInt(_Projektdialog_Vorhandene_Meßstapel_Indizes(GridBerechnungsdateien.SelectedCell.RowIndex)))

                ' The lists are removed at the selected row before the grid row itself, while
                ' SelectedCell still points at that row.
                _Projektdialog_Vorhandene_Meßstapel_Anzahl_Berechnungen.RemoveAt(GridBerechnungsdateien.SelectedCell.RowIndex)
                _Projektdialog_Vorhandene_Meßstapel_Indizes.RemoveAt(GridBerechnungsdateien.SelectedCell.RowIndex)
                _Projektdialog_Vorhandene_Meßstapel_Namen.RemoveAt(GridBerechnungsdateien.SelectedCell.RowIndex)
                _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum.RemoveAt(GridBerechnungsdateien.SelectedCell.RowIndex)
                ' Removing it from the new list keeps the OK handler from creating a stack that
                ' the user has already deleted again.
                If _Projektdialog_Neue_Meßstapel.Contains(CInt(neueZeile_Index.ToString)) Then
                    _Projektdialog_Neue_Meßstapel.Remove(CInt(neueZeile_Index.ToString))
                End If
                GridBerechnungsdateien.Rows.RemoveAt(GridBerechnungsdateien.SelectedCell.RowIndex)
                Me.Enabled = True
                If GridBerechnungsdateien.Rows.Count > 0 Then
                    GridBerechnungsdateien.ActivateCell(GridBerechnungsdateien.Rows.Count - 1, 0)
                    GridBerechnungsdateien.Focus()
                Else
                    cmdStapelHinzu.Focus()
                End If
            Else
                Beep()
                Me.Enabled = True
                Messagebox_mit_Standardbuttons_anzeigen("Löschen nicht möglich:" & Environment.NewLine &
                                                        Environment.NewLine & "Der gewählte Meßstapel enthält bereits gespeicherte Berechnungen.",
                                                        MessageBoxButtons.OK,
                                                        MessageBoxDefaultButton.Button1,
                                                        MessageBoxIcon.None,
                                                        CType(-1, MessageBoxDefaultButton))
            End If

        Else
            Beep()
            Messagebox_mit_Standardbuttons_anzeigen("Löschen nicht möglich:" & Environment.NewLine & Environment.NewLine & "Mindestens eine Berechnungsdatei muss vorhanden sein!",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxDefaultButton.Button1,
                                                    MessageBoxIcon.None,
                                                    CType(-1, MessageBoxDefaultButton))
        End If
    End Sub

    ''' <summary>
    ''' Changes only the name, in the list and in the grid cell. It reaches the database in the OK
    ''' handler's rename loop.
    ''' </summary>
    Private Sub cmdStapelUmbenennen_Click(sender As Object, e As System.EventArgs) Handles cmdStapelUmbenennen.Click
        If GridBerechnungsdateien.SelectedCell Is Nothing Then
            Beep()
            Return
        End If
        ' Names stored in Meßstapel.xml in the parameter folder are offered to the input box as
        ' known names. If the file is missing, empty or unreadable, Nothing is passed and no
        ' suggestions appear.
        Dim bekannteBezeichnungen As List(Of String) = Nothing
        Try
            Dim Pfad_Meßstapelliste As String = IO.Path.Combine(ParameterPfad, "Meßstapel.xml")
            Dim Meßstapelliste As List(Of Meßstapel)
            If IO.File.Exists(Pfad_Meßstapelliste) Then
                Meßstapelliste = CType(Global.NorbeTia.Basis.Funktionen.DeSerialisiereObjekt_XML(GetType(List(Of Meßstapel)), Pfad_Meßstapelliste, True, Nothing), List(Of Meßstapel))
                If Meßstapelliste.Count > 0 Then
                    bekannteBezeichnungen = New List(Of String)
                    For Each eintrag As Meßstapel In Meßstapelliste
                        bekannteBezeichnungen.Add(eintrag.Name)
                    Next
                End If
            End If
        Catch ex As Exception
            ' A read error is only logged, and renaming continues without the suggestion list.
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Lesen der 'Meßstapel.xml'!", False)
            bekannteBezeichnungen = Nothing
        End Try

        Dim Abbruch As Boolean = False
        ' The input box is prefilled with the current text of the name column. It reports
        ' cancellation through Abbruch. An empty name is accepted because the label is optional.
        Dim Name As String = Inputbox("Meßstapelbezeichnung (optional)",
                                           False,
                                           CStr(GridBerechnungsdateien.Cells(GridBerechnungsdateien.SelectedCell.RowIndex, 1).Data),
                                           "",
                                           Abbruch,
                                           bekannteBezeichnungen,
                                           0,
                                           False)
        If Abbruch = False Then
            _Projektdialog_Vorhandene_Meßstapel_Namen(GridBerechnungsdateien.SelectedCell.RowIndex) = Name
            GridBerechnungsdateien.Cells(GridBerechnungsdateien.SelectedCell.RowIndex, 1).Data = Name
        End If
    End Sub

    ''' <summary>
    ''' Gives the transfer date of the selected row. With no selection, or an index outside the
    ''' list, it falls back to the Date default value, which callers read as "not transferred".
    ''' </summary>
    Private ReadOnly Property aktuelleZeile_Übertragungsdatum As Date
        Get
            Try
                If GridBerechnungsdateien.SelectedCell IsNot Nothing AndAlso GridBerechnungsdateien.SelectedCell.RowIndex >= 0 Then
                    Return _Projektdialog_Vorhandene_Meßstapel_Übertragungsdatum(GridBerechnungsdateien.SelectedCell.RowIndex)
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Get
    End Property

    Private Sub GridBerechnungsdateien_SelectionChanged(sender As Object, e As System.EventArgs) Handles GridBerechnungsdateien.SelectionChanged
        ' The info button is only enabled for transferred stacks, so its click handler can expect
        ' a real date.
        cmdStapelInfo.Enabled = aktuelleZeile_Übertragungsdatum <> Nothing
    End Sub

    Private Sub cmdStapelInfo_Click(sender As Object, e As System.EventArgs) Handles cmdStapelInfo.Click
        ' Shows the stack label and the transfer date and time of the selected row. For example,
        ' stack "3" is shown as ".M03".
        Messagebox_mit_Standardbuttons_anzeigen("Der Meßstapel ." & "M" & _Projektdialog_Vorhandene_Meßstapel_Indizes(GridBerechnungsdateien.SelectedCell.RowIndex).ToString().PadLeft(2, "0"c) & " wurde bereits" & Environment.NewLine & Environment.NewLine &
                                                "am " & aktuelleZeile_Übertragungsdatum.ToString("dd.MM.yyyy") & " um " & aktuelleZeile_Übertragungsdatum.ToString("HH:mm") & " Uhr zu GEO8 übertragen.",
                                                MessageBoxButtons.OK,
                                                MessageBoxDefaultButton.Button1,
                                                MessageBoxIcon.None,
                                                CType(-1, MessageBoxDefaultButton))
    End Sub

    ''' <summary>
    ''' Applies the collected changes in a fixed order: deletions, then creations, then names for
    ''' every row. If the last empty stack is deleted and then added again, both lists hold the same
    ''' number. Deleting first lets the fresh stack survive.
    ''' </summary>
    Private Sub cmdAuftragsnr_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuftragsnr_OK.Click
        For Each Meßstapelindex As Integer In _Projektdialog_gelöschte_Meßstapel
            Globale_Objekte.SQL_Datenbankzugriff.deleteMeßstapelindex(Meßstapelindex)
        Next

        For Each Meßstapelindex As Integer In _Projektdialog_Neue_Meßstapel
            ' Each new stack is stored by saving a Berechnung of type Dateibeginn under its
            ' number, which is why an added stack starts with no calculations.
            Dim neue_Berechnungsdatei As New Berechnung(CStr(Meßstapelindex), Berechnung.Typdefinitionen.Dateibeginn)
            neue_Berechnungsdatei.Speichern()
        Next

        ' Every row's name is written, not only the renamed ones, so the index and name lists must
        ' still be aligned row by row.
        For i As Integer = 0 To _Projektdialog_Vorhandene_Meßstapel_Indizes.Count - 1
            Globale_Objekte.SQL_Datenbankzugriff.setBerechnungsdateiname(_Projektdialog_Vorhandene_Meßstapel_Indizes(i), _Projektdialog_Vorhandene_Meßstapel_Namen(i))
        Next

        ' The query date parameter is only updated when a stack was added in this dialog.
        If _Projektdialog_Neue_Meßstapel.Count > 0 Then Globale_Objekte.SQL_Datenbankzugriff.setParameter("Datum_Messstapelabfrage", Now.ToString("dd.MM.yyyy"))

        Try
            ' The selected stack becomes the global MeßstapelIndex. If there is no selection, the
            ' exception falls back to the last stack.
            MeßstapelIndex = CInt(_Projektdialog_Vorhandene_Meßstapel_Indizes(GridBerechnungsdateien.SelectedCell.RowIndex))
        Catch ex As Exception
            MeßstapelIndex = CInt(_Projektdialog_Vorhandene_Meßstapel_Indizes(_Projektdialog_Vorhandene_Meßstapel_Indizes.Count - 1))
        End Try

        ' Setting DialogResult closes the modal form and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAuftragsnr_Abbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuftragsnr_Abbrechen.Click
        ' Only additions and deletions trigger the prompt. A rename alone is dropped without
        ' asking, because names are only written by OK.
        If _Projektdialog_gelöschte_Meßstapel.Count > 0 OrElse _Projektdialog_Neue_Meßstapel.Count > 0 Then
            If Messagebox_mit_Standardbuttons_anzeigen("Änderungen an den Meßstapeln verwerfen?",
                                                       MessageBoxButtons.OKCancel,
                                                       MessageBoxDefaultButton.Button1,
                                                       MessageBoxIcon.Question,
                                                       MessageBoxDefaultButton.Button2) = MsgBoxResult.Cancel Then
                ' Choosing Cancel in the prompt keeps the dialog open with focus back on
                ' Abbrechen.
                cmdAuftragsnr_Abbrechen.Focus()
                Exit Sub
            End If
        End If
        ' Nothing has been written to the database, so closing with Cancel discards all pending
        ' changes.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

    ''' <summary>
    ''' Shape of each entry in Meßstapel.xml, which the rename dialog deserializes as a list. Only
    ''' Name is read, to build the suggestions.
    ''' </summary>
    Public Class Meßstapel

        Public Property Name As String = String.Empty

    End Class

End Class
