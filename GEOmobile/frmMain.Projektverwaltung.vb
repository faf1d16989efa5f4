' Handles the project management panel of the main form: listing, creating, opening and inspecting
' project databases, plus a timer that polls for data exchange files. Key presses, double-clicks
' and the new-project dialog all lead to cmdProjekt_öffnen_Click, which checks the backup setting
' and then calls Projekt_ausgewählt. The tick handler imports .s/.pkt file pairs from ImportPfad,
' refreshes the project list and answers export request files. GridProjekte is the shared state:
' column 0 holds the delete checkbox, column 1 the project name, and column 2 marks a placeholder
' row with "neu". The flag _GridBerechnungsdateien_Multi_Löschmodus_aktiv decides which buttons
' the selection handler enables.
Imports System.Environment

Partial Public Class frmMain
    Inherits MideVo_Controls.Form


#Region " Projektverwaltung - Control Events "

    ''' <summary>
    ''' Enter (character 13) confirms the typed name; e.Handled stops the key from being processed
    ''' further by the combo box.
    ''' </summary>
    Private Sub cmbAuftragsnr_Dateiname_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAuftragsnr_Dateiname.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            ' In normal mode Enter acts like the open button, but only while that button is
            ' enabled. In work-file mode the selection is taken over directly, without the
            ' empty-name and backup checks of cmdProjekt_öffnen_Click.
            If _Arbeitsdateimodus = False Then
                If cmdProjekt_öffnen.Enabled = True Then
                    e.Handled = True
                    cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
                End If
            Else
                e.Handled = True
                Projekt_ausgewählt()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid gets a strong selection colour while it has focus and a pale one when it loses
    ''' focus (see the LostFocus handler), so the user can see which control takes the keyboard
    ''' input.
    ''' </summary>
    Private Sub GridBerechnungsdateien_GotFocus(sender As Object, e As EventArgs) Handles GridProjekte.GotFocus
        If TypeOf (sender) Is Renvaren.Controls.SmartGrid.SmartGrid Then
            Dim MyGrid As Renvaren.Controls.SmartGrid.SmartGrid
            MyGrid = DirectCast(sender, Renvaren.Controls.SmartGrid.SmartGrid)
            MyGrid.SelectionBackColor = System.Drawing.Color.DarkBlue
            MyGrid.SelectionForeColor = System.Drawing.Color.White
        End If
    End Sub


    Private Sub GridBerechnungsdateien_LostFocus(sender As Object, e As EventArgs) Handles GridProjekte.LostFocus
        If TypeOf (sender) Is Renvaren.Controls.SmartGrid.SmartGrid Then
            Dim MyGrid As Renvaren.Controls.SmartGrid.SmartGrid
            MyGrid = DirectCast(sender, Renvaren.Controls.SmartGrid.SmartGrid)
            MyGrid.SelectionBackColor = System.Drawing.Color.LightSteelBlue
            MyGrid.SelectionForeColor = System.Drawing.Color.Black
        End If
    End Sub

#End Region

#Region " Geo8 Datenaustausch "


    Private Sub Projektverwaltung_anzeigen(ByVal Anzeigen As Boolean)
        pnlProjektverwaltung.Visible = Anzeigen
    End Sub

    ''' <summary>
    ''' Switches the polling timer and the check flag together, and keeps a marker file PV.tmp in
    ''' ProgrammPfad that exists only while the checks are active.
    ''' </summary>
    Private Sub Geo8_Austausch_Überprüfungen_aktivieren(ByVal Aktiv As Boolean)
        tmrGeo8_Austausch.Enabled = Aktiv
        Geo8_Datenaustauschprüfung_aktiv = Aktiv

        Try
            ' The marker path is set once, on the first call, and reused after that.
            If _Projektverwaltung_angezeigt_Datei = "" Then _Projektverwaltung_angezeigt_Datei = IO.Path.Combine(ProgrammPfad, "PV.tmp")

            If Aktiv = True Then
                ' Creating the file and closing the returned stream at once leaves an empty marker
                ' file without holding a handle on it.
                If IO.File.Exists(_Projektverwaltung_angezeigt_Datei) = False Then IO.File.Create(_Projektverwaltung_angezeigt_Datei).Close()
            Else
                IO.File.Delete(_Projektverwaltung_angezeigt_Datei)
            End If
        Catch ex As Exception
            Fehler_Log_Datei_schreiben(ex, "Fehler beim Zugriff auf eine temporäre Datei (PV.tmp)", False)

        End Try

    End Sub

    ''' <summary>
    ''' Each tick first imports waiting files and then answers at most one export request.
    ''' </summary>
    Private Sub tmrGeo8_Austausch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGeo8_Austausch.Tick
        ' The timer is stopped for the whole handler and restarted at its end, so dialogs,
        ' DoEvents and long imports cannot cause a second tick to run inside this one.
        tmrGeo8_Austausch.Enabled = False

        Dim Projektliste_aktualisieren As Boolean

        ' Nothing is processed while a message box or input box is open. The timer is still
        ' restarted, so the check simply runs again on a later tick.
        If Messagebox_wird_angezeigt = False AndAlso Inputbox_wird_angezeigt = False Then
            '--------------------------------------------------------------------------------------
            ' Import wenn mehrere pkt/s Dateien in Import Pfad
            ' (durchsuche aktuellen Ordner nach *.s Datei; prüfe ob es auch *.pkt gibt; prüfe anhand dem Projektnamen ob ein NorbeTia Projekt bereits geöffnet ist)
            '--------------------------------------------------------------------------------------
            Dim NorbeTia_Overlayform As MideVo_Controls.NorbeTia_OverlayForm = Nothing
            ' Remembers the .s file being handled so the catch block can log it and delete it.
            Dim Triggerdatei As String = ""
            Try
                Dim Filter As String = "*.s"
                Dim Dateien As String() = IO.Directory.GetFiles(ImportPfad, Filter)
                For i As Integer = 0 To Dateien.Length - 1
                    Triggerdatei = Dateien(i)

                    Dim DateiInfo As New System.IO.FileInfo(Dateien(i))

                    ' Builds the matching data file name by dropping the last character of the
                    ' name and appending "pkt", e.g. "Job1.s" becomes "Job1." + "pkt" =
                    ' "Job1.pkt".
                    Dim ImportDatei As String = (IO.Path.Combine(ImportPfad, DateiInfo.Name.Substring(0, DateiInfo.Name.Length - 1) & "pkt"))

                    ' A .s file only triggers an import when its .pkt partner exists. The import
                    ' then runs only if the base name differs from the project that is currently
                    ' open.
                    If IO.File.Exists(ImportDatei) Then
                        ' Datei vorhanden - Import ist möglich
                        If Projektname <> DateiInfo.Name.Substring(0, DateiInfo.Name.Length - DateiInfo.Extension.Length) Then

                            ' Project is not open
                            Me.Enabled = False  ' overlayform kann damit nicht verwendet werden (freezed). daher diese Deaktivierung nötig
                            ' The form is disabled and pending messages are pumped before the
                            ' overlay appears. The overlay is created once per tick and shared by
                            ' every import in this loop.
                            Application.DoEvents()
                            If NorbeTia_Overlayform Is Nothing Then

                                NorbeTia_Overlayform = New MideVo_Controls.NorbeTia_OverlayForm
                                NorbeTia_Overlayform.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                                NorbeTia_Overlayform.Show()

                            End If
                            ' Waits until the .pkt file is no longer locked, so a file that is
                            ' still being written is not imported.
                            NorbeTia.Basis.Funktionen.FileInUse_WaitForUnlock(ImportDatei, 60000, 500)

                            Dim Geo8_Import As New Import_neues_Projekt
                            Call Geo8_Import.Importiere(ImportDatei, NorbeTia_Overlayform, Nothing, "")

                            ' Deleting the .s trigger after a successful import keeps later ticks
                            ' from importing the same file again.
                            IO.File.Delete(Dateien(i))

                            Projektliste_aktualisieren = True
                            Me.Enabled = True

                        Else
                            Call Messagebox_mit_Standardbuttons_anzeigen("Die Datei '" & Projektname & ".pkt' kann nicht automatisiert importiert werden," & NewLine & "da das gleichnamige NorbeTia-Projekt aktuell bereits geöffnet ist." & NewLine & NewLine &
                                                                         "Bitte lesen Sie die Datei manuell über den Datenaustausch ein.",
                                                                         MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            ' The trigger is removed here as well, so the information message does
                            ' not come back on every tick.
                            IO.File.Delete(Dateien(i))
                        End If

                    Else
                        ' Alleinstehene *.s Datei ist im Import Pfad vorhanden
                        IO.File.Delete(Dateien(i))
                    End If

                Next
            Catch ex As Exception
                ' An exception ends the loop, and any remaining .s files wait for the next tick.
                ' The form is re-enabled because the failure may have happened while it was
                ' disabled.
                Me.Enabled = True
                Fehler_Log_Datei_schreiben(ex, "Fehler beim automatischen Import (" & Triggerdatei & ")", False)
                ' The trigger deletion has its own Try so that a second failure cannot escape the
                ' handler. Removing the trigger keeps a failing import from being retried on every
                ' tick.
                Try
                    If Triggerdatei <> "" Then IO.File.Delete(Triggerdatei)
                Catch
                End Try
                ' Only breaks when a debugger is attached.
                If System.Diagnostics.Debugger.IsAttached Then Stop
            End Try
            ' Only a tick that actually imported something created the overlay. It is closed and
            ' released once, after all files have been handled.
            If NorbeTia_Overlayform IsNot Nothing Then
                Me.Enabled = False
                Me.Enabled = True
                NorbeTia_Overlayform.Close()
                NorbeTia_Overlayform.Dispose()
                NorbeTia_Overlayform = Nothing
            End If
            ' The list is rebuilt only after an import. When the menu control is visible it just
            ' gets the focus and the list is left as it is.
            If Projektliste_aktualisieren = True Then
                If CtrlMenü1.Visible = True Then
                    CtrlMenü1.Focus()
                Else
                    Call Projekte_auflisten()
                    ' Focus goes to the name box in work-file mode, otherwise to the grid if it
                    ' has rows, and to the new-project button as a last resort.
                    If _Arbeitsdateimodus Then
                        cmbAuftragsnr_Dateiname.Focus()
                    ElseIf GridProjekte.Rows.Count > 0 Then
                        GridProjekte.Focus()
                    Else
                        cmdProjekt_neu.Focus()
                    End If
                End If
            End If

            '--------------------------------------------------------------------------------------

            '--------------------------------------------------------------------------------------
            ' GEO8 - Datenaustausch: Export Request für Projektliste (Geo8 -> NGDA)
            '--------------------------------------------------------------------------------------

            If _Export_Request_Datei_wird_verarbeitet = False Then

                ' When both request types are present, the project list request wins because of
                ' the ElseIf below. The other request is handled on a later tick.
                If Datenaustausch_Geo8_Export_Request_Projektliste_vorhanden() OrElse Datenaustausch_Geo8_Export_Request2_Projektdaten_vorhanden() Then
                    Call Cursor_Waitcursor()
                    ' The active control is remembered before the form is disabled, so focus can
                    ' be given back once processing is done.
                    Dim AktControl As Control = Funktionen.ActiveControl(Me)
                    Me.Enabled = False

                    Try
                        If Datenaustausch_Geo8_Export_Request_Projektliste_vorhanden() Then
                            Datenaustausch_Geo8_Export_Request_Projektliste_verarbeiten(Me, Nothing)

                        ElseIf Datenaustausch_Geo8_Export_Request2_Projektdaten_vorhanden() Then
                            Datenaustausch_Geo8_Export_Request2_Projektdaten_verarbeiten(Me, Nothing)

                        End If
                    Catch ex As Exception
                        ' Exchange errors are logged and not shown, so the form is always
                        ' re-enabled and the cursor reset afterwards.
                        Fehler_Log_Datei_schreiben(ex, "Fehler beim GEO8 - Datenaustausch!", False)
                    End Try

                    Me.Enabled = True
                    If AktControl IsNot Nothing Then AktControl.Focus()
                    Call Cursor_Default()
                    _Export_Request_Datei_wird_verarbeitet = False

                End If
            End If
        End If
        '--------------------------------------------------------------------------------------

        tmrGeo8_Austausch.Enabled = True

    End Sub


#End Region

#Region " GridProjekte - Control Events "

    ''' <summary>
    ''' A double-click opens the project only when a row is active and a project name has been
    ''' determined.
    ''' </summary>
    Private Sub GridProjekte_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridProjekte.DoubleClick

        If GridProjekte.ActiveRowIndex < 0 Then Exit Sub
        If gewähltes_Projekt = "" Then Exit Sub
        cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)

    End Sub

    ''' <summary>
    ''' Updates the header counter and the button states whenever the grid selection changes.
    ''' </summary>
    Private Sub GridProjekte_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridProjekte.SelectionChanged

        Dim RowSelected As Boolean = False
        If GridProjekte.SelectedCell IsNot Nothing AndAlso GridProjekte.ActiveRowIndex >= 0 Then
            If Funktionen.ist_Hochformat_Bildschirm Then
                ' The header shows a 1-based position, e.g. selected row index 2 of 5 rows gives
                ' "3 von 5". Portrait screens leave out the "Projekt " prefix.
                HeaderTitel2.Label = GridProjekte.SelectedCell.RowIndex + 1 & " von " & GridProjekte.Rows.Count

            Else
                HeaderTitel2.Label = "Projekt " & GridProjekte.SelectedCell.RowIndex + 1 & " von " & GridProjekte.Rows.Count

            End If
            RowSelected = True
        Else
            ' With no row selected, the header shows only the total count.
            HeaderTitel2.Label = GridProjekte.Rows.Count & " Projekte"
        End If

        cmdProjekt_löschen.Enabled = RowSelected
        ' Open and rename stay disabled in multi-delete mode even when a row is selected. Delete
        ' and info follow the selection only.
        cmdProjekt_öffnen.Enabled = RowSelected AndAlso Not _GridBerechnungsdateien_Multi_Löschmodus_aktiv
        cmdProjekt_umbenennen.Enabled = RowSelected AndAlso Not _GridBerechnungsdateien_Multi_Löschmodus_aktiv
        cmdProjekt_Info.Enabled = RowSelected
        DetailView1.Refresh()

    End Sub


#End Region

#Region " Projektverwaltung - Button Events "


    ''' <summary>
    ''' Every project button does nothing while the splash form still exists and is not disposed.
    ''' </summary>
    Private Sub cmdProjekt_neu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjekt_neu.Click
        If _mySplash Is Nothing OrElse _mySplash.IsDisposed = True Then
            Dim Projektname_neu As String = Globale_Objekte.Startprojektname

            ' Asks again until the name passes the file name check. The name entered before is
            ' offered again as the default.
            Do
                Projektname_neu = Funktionen.Inputbox("neues Projekt anlegen", True, Projektname_neu, "Projektname:", False, Nothing, 0, False)
                ' A typed ".db" ending is removed without regard to case, e.g. "Test.DB" becomes
                ' "Test", because ".db" is added again when the path is built.
                If Projektname_neu.ToLower.Trim.EndsWith(".db") Then
                    Projektname_neu = Projektname_neu.Substring(0, Projektname_neu.ToLower.LastIndexOf(".db"))
                End If
                If NorbeTia.Basis.Funktionen.ist_gültiger_Dateiname(Projektname_neu) = False Then
                    Call Messagebox_mit_Standardbuttons_anzeigen("Der Projektname enthält ungültige Zeichen - bitte korrigieren!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Application.DoEvents()
                Else
                    Exit Do
                End If
            Loop

            ' An empty name gives focus back to the grid and creates nothing.
            If Projektname_neu <> "" Then
                Dim FundIndex As Integer = -1
                If Projekt_vorhanden_Prüfung(Projektname_neu, FundIndex) = True Then
                    ' Answer index 0 ("Öffnen") selects the existing row and opens it. Any other
                    ' answer just returns to the grid.
                    Dim Antwort As Integer = Messagebox_mit_Auswahlliste_anzeigen("Das Projekt '" & Projektname_neu & "' ist bereits vorhanden!", 0, New String() {"Öffnen", "Abbrechen"}, 1)
                    If Antwort = 0 Then
                        GridProjekte.ActivateCell(FundIndex, 0)
                        cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
                        Exit Sub
                    Else
                        GridProjekte.Focus()
                        Exit Sub
                    End If
                Else
                    ' A new name is placed in the grid as a placeholder row and opened right away
                    ' through the normal open path.
                    neues_Projekt_in_Grid_eintragen(Projektname_neu)
                    cmdProjekt_öffnen_Click(cmdProjekt_öffnen, New EventArgs)
                End If

            Else
                GridProjekte.Focus()
            End If
            Application.DoEvents()
        End If

    End Sub


    ''' <summary>
    ''' Compares column 1 trimmed and without regard to case, and ignores placeholder rows marked
    ''' "neu", so a pending new entry never counts as existing. The first match sets FundIndex. When
    ''' nothing matches, FundIndex keeps its value.
    ''' </summary>
    Private Function Projekt_vorhanden_Prüfung(ByVal Projektname_neu As String, Optional ByRef FundIndex As Integer = -1) As Boolean

        For i As Integer = 0 To GridProjekte.Rows.Count - 1

            If GridProjekte.Rows(i).StringData(1).ToLower.Trim = Projektname_neu.ToLower.Trim AndAlso
            GridProjekte.Rows(i).StringData(2) <> "neu" Then
                FundIndex = i
                Return True
            End If

        Next
        Return False

    End Function

    ''' <summary>
    ''' Reuses the first existing placeholder row if there is one, so repeated attempts do not add
    ''' further "neu" rows. Otherwise it appends one with an unchecked box, the name and the marker.
    ''' </summary>
    Private Sub neues_Projekt_in_Grid_eintragen(ByVal Projektname_neu As String)
        Dim DS_Index As Integer = -1

        For i As Integer = 0 To GridProjekte.Rows.Count - 1

            If GridProjekte.Rows(i).StringData(2) = "neu" Then
                GridProjekte.Rows(i).StringData(1) = Projektname_neu

                GridProjekte.Refresh()
                DS_Index = i
                Exit For
            End If
        Next
        If DS_Index = -1 Then
            GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(New String() {"false", Projektname_neu, "neu"}))
            DS_Index = GridProjekte.Rows.Count - 1
        End If

        ' Activating the row's first cell makes it the grid selection, which the open call that
        ' follows works on.
        If DS_Index >= 0 Then GridProjekte.ActivateCell(DS_Index, 0)

    End Sub

    Private Sub cmdProjekt_öffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjekt_öffnen.Click
        If _mySplash Is Nothing OrElse _mySplash.IsDisposed = True Then
            ' Without a chosen project only a hint is shown. Focus then goes back using the same
            ' fallback order as after an import.
            If gewähltes_Projekt = "" Then
                Call Messagebox_mit_Standardbuttons_anzeigen("Bitte wählen Sie ein Projekt aus oder geben einen Namen für ein neues Projekt an.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Hand, CType(-1, MessageBoxDefaultButton))
                If _Arbeitsdateimodus Then
                    cmbAuftragsnr_Dateiname.Focus()
                ElseIf GridProjekte.Rows.Count > 0 Then
                    GridProjekte.Focus()
                Else
                    cmdProjekt_neu.Focus()
                End If

            Else
                ' The backup check runs only when backups are enabled in the INI file and the
                ' session override is unset or "1".
                If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Aktiv) = "1" Then
                    If _Sicherung_Aktiv Is Nothing = True OrElse _Sicherung_Aktiv = "1" Then

                        Dim Sicherungspfad As String = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Sicherung_Verzeichnis)

                        If IO.Directory.Exists(Sicherungspfad) = False Then
                            If Messagebox_mit_Standardbuttons_anzeigen("Das eingestellte Sicherungsverzeichnis '" & Sicherungspfad & "' wurde nicht gefunden!" & NewLine & NewLine &
                                                                     "Bis zum nächsten Start von NorbeTia wird die Sicherung daher vorübergehend deaktiviert." & NewLine & NewLine &
                                                                     "Trotzdem starten?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
                                ' Answering Yes sets the override to "0", which skips this check
                                ' on later opens in the same session. Answering No aborts the
                                ' opening.
                                _Sicherung_Aktiv = "0"

                            Else
                                Exit Sub
                            End If
                        End If

                    End If
                End If

                Projekt_ausgewählt()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the name in column 1 of the selected row, or DatenPfad combined with name &amp;
    ''' ".db", e.g. "Site" gives DatenPfad\Site.db. The result is empty when no valid row is
    ''' selected or reading the row fails.
    ''' </summary>
    Private Function In_Grid_Gewähltes_Projekt(Optional ByVal vollständiger_Pfad As Boolean = True) As String

        ' Stoppen wenn der Cursor in der Datagridview aussen steht (also nicht innerhalb der Zeilen)
        If GridProjekte.SelectedCell IsNot Nothing AndAlso (GridProjekte.SelectedCell.RowIndex >= 0 And GridProjekte.SelectedCell.RowIndex <= Me.GridProjekte.Rows.Count - 1) Then
            Dim GridRow As Renvaren.Controls.SmartGrid.Row
            GridRow = GridProjekte.Rows(GridProjekte.SelectedCell.RowIndex)

            Try
                If vollständiger_Pfad = False Then
                    Return GridRow(1)
                Else
                    Return (IO.Path.Combine(DatenPfad, GridRow(1) & ".db"))
                End If

            Catch ex As Exception
                Fehlerdialog(ex, "Fehler bei der Ermittlung der selektierten Zeile!")
            End Try
        End If
        Return String.Empty
    End Function

    Private Sub cmdProjekt_Info_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjekt_Info.Click
        Dim DateiName As String
        Dim Projektname As String
        If _mySplash Is Nothing OrElse _mySplash.IsDisposed = True Then
            DateiName = In_Grid_Gewähltes_Projekt(True)
            Projektname = In_Grid_Gewähltes_Projekt(False)

            If DateiName <> "" Then

                Dim Anzahl_Stapel As Integer
                Dim Anzahl_TS_Berechnungen As Integer
                Dim Anzahl_GPS_Berechnungen As Integer
                Dim Anzahl_Punkte As Integer
                Dim Projekt_ist_geöffnet As Boolean

                Try
                    ' For the project that is currently open, the figures come from the global
                    ' database access and the point collection. Any other project is read directly
                    ' from its SQLite file.
                    If Projektname.ToLower.Trim = Globale_Objekte.Projektname.ToLower.Trim Then
                        Projekt_ist_geöffnet = True

                        Anzahl_Stapel = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes.Count
                        Anzahl_TS_Berechnungen = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungenAnzahl("")
                        Anzahl_Punkte = Punkte.Count
                    Else
                        Using DB_Verbindung As New System.Data.SQLite.SQLiteConnection("Data Source=" & DateiName & ";Version=3;")
                            DB_Verbindung.Open()

                            Using CMD_SQL As New System.Data.SQLite.SQLiteCommand("SELECT DISTINCT(DATEI) FROM BERECHNUNGEN", DB_Verbindung)
                                Using Reader_SQL As System.Data.SQLite.SQLiteDataReader = CMD_SQL.ExecuteReader
                                    ' Each distinct DATEI value counts as one stack. For each
                                    ' stack, the calculation rows are counted with a second
                                    ' command on the same connection.
                                    Do While Reader_SQL.Read
                                        Anzahl_Stapel += 1

                                        ' Projektberechnungen zählen
                                        Using CMD_SQL_2 As New System.Data.SQLite.SQLiteCommand("SELECT * FROM BERECHNUNGEN WHERE TYP != " & Integer.MinValue & " AND DATEI = @Datei", DB_Verbindung)
                                            CMD_SQL_2.Parameters.AddWithValue("@Datei", Reader_SQL.GetString(0))
                                            Using Reader_SQL_2 As System.Data.SQLite.SQLiteDataReader = CMD_SQL_2.ExecuteReader
                                                Dim FN_Geloescht As Integer = Reader_SQL_2.GetOrdinal("GELOESCHT")
                                                While Reader_SQL_2.Read
                                                    If FN_Geloescht > 0 Then
                                                        If Reader_SQL_2.GetInt32(FN_Geloescht) <> 1 Then
                                                            Anzahl_TS_Berechnungen += 1
                                                        End If
                                                    Else
                                                        Anzahl_TS_Berechnungen += 1
                                                    End If
                                                End While
                                            End Using
                                        End Using
                                    Loop
                                    Reader_SQL.Close()
                                End Using

                                ' Punktanzahl ermitteln
                                Using CMD_SQL_Punkte As New System.Data.SQLite.SQLiteCommand("SELECT COUNT(*) FROM PUNKTE", DB_Verbindung)
                                    ' COUNT(*) comes back as an object and is converted to
                                    ' Integer.
                                    Anzahl_Punkte = CInt(CMD_SQL_Punkte.ExecuteScalar)
                                End Using

                            End Using
                            DB_Verbindung.Close()
                        End Using
                    End If
                Catch ex As Exception
                    ' On a read error the dialog is shown and the summary message is skipped.
                    Fehlerdialog(ex, "Fehler beim Lesen des Projekts!")
                    GridProjekte.Focus()
                    Exit Sub
                End Try

                Dim fi As IO.FileInfo
                ' For the open project, the size is read from the file at Datenbank_Temporär_Pfad
                ' rather than from DatenPfad.
                If Projekt_ist_geöffnet = True Then
                    fi = New IO.FileInfo(Datenbank_Temporär_Pfad)
                Else
                    fi = New IO.FileInfo(DateiName)
                End If
                ' Total and free space are reported for the root of the drive that holds the
                ' measured file.
                Dim DriveTotal As String = NorbeTia.Basis.Funktionen.GetTotalSpace(fi.Directory.Root.Name)
                Dim DriveTotalFree As String = NorbeTia.Basis.Funktionen.GetFreeSpace(fi.Directory.Root.Name)

                Call Messagebox_mit_Standardbuttons_anzeigen(Projektname.ToUpper & If(Projekt_ist_geöffnet, " (aktuell geöffnet)", String.Empty) & NewLine & NewLine &
                                                             "Punkte: " & Anzahl_Punkte & NewLine &
                                                             "Meßstapel: " & Anzahl_Stapel & NewLine &
                                                             "Berechnungen: " & Anzahl_TS_Berechnungen & NewLine & NewLine &
                                                             "Größe: " & NorbeTia.Basis.Funktionen.Dateigröße_String_anhand_Bytes(fi.Length) & NewLine &
                                                             "--------------------------------" & NewLine &
                                                             "Speicher: " & DriveTotal & " / verfügbar: " & DriveTotalFree,
                                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            End If

            GridProjekte.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Multi-delete mode disables creating, opening and renaming, and turns the close button into a
    ''' cancel button.
    ''' </summary>
    Private Sub GridBerechnungsdateien_Multi_Löschmodus(ByVal Aktiv As Boolean)
        cmdProjekt_neu.Enabled = Not Aktiv
        cmdProjekt_öffnen.Enabled = Not Aktiv
        cmdProjekt_umbenennen.Enabled = Not Aktiv
        cmdSchließen.Text = If(Aktiv = True, "Abbrechen", "Schließen")

        ' Entering the mode clears every checkbox in column 0. Suspending layout avoids redrawing
        ' the grid once per row.
        If Aktiv = True Then
            GridProjekte.SuspendLayout()
            For i As Integer = 0 To Me.GridProjekte.Rows.Count - 1
                GridProjekte.Rows(i).StringData(0) = "False"
            Next
            GridProjekte.ResumeLayout()
        End If
        ' The checkbox column is visible only in this mode, at 20 units scaled, e.g. a factor of
        ' 1.5 gives 30. Outside the mode its width is 0.
        Column1.MinimumWidth = CInt(If(Aktiv = True, 20.0 * Skalierungsfaktor_X, 0.0))
        Column1.Width = CInt(If(Aktiv = True, 20.0 * Skalierungsfaktor_X, 0.0))

        ' The flag is set last. The selection handler reads it to decide whether open and rename
        ' may be enabled again.
        _GridBerechnungsdateien_Multi_Löschmodus_aktiv = Aktiv
    End Sub

#End Region

End Class
