' Battery monitoring timers and the project selection screen of the main form: the screen lists
' the '.db' project files in the data folder, lets the user pick one and opens it.
' Projekte_auflisten fills the combobox and grid and caches the found files in
' _Vorhandene_Dateien, which Prüfen_ob_Arbeitsdatei_vorhanden and Projekt_ausgewählt later read,
' so a listing has to come before them. Auftragsnummern_Dialog shows the screen, preselects a
' project and, when forced, switches to working-file mode if a leftover '_tmp.db' file exists;
' Bildschirm_Arbeitsdatei_anpassen swaps the visible controls between the two modes.
' Projekt_ausgewählt then restores or discards working files, or opens the chosen database and
' runs the calculation-file and parameter dialogs, going back to the selection screen on cancel.
Option Explicit On
Imports sqlite_net
Imports System.Xml.Serialization
Imports NorbeTia
Imports System.Data.SQLite
Imports NorbeTia.SQL_Datenbank.enumDatenbankAktion
Imports Renvaren.Controls.AdvancedList
Imports Renvaren
Imports System.Diagnostics
Imports Renvaren.Controls.SmartGrid

Partial Public Class frmMain
    Inherits GeoInt_Controls.Form

#Region "Akku- und Speicherstands-Meldungen"

    ''' <summary>
    ''' Warns once about a low battery and uses hysteresis: the warning appears when the charge is
    ''' at or below _Meldung_wenig_Akku_Prozent, and it can only reappear after the charge has
    ''' climbed at least two points above that threshold. With a threshold of 20, a reading of 20
    ''' shows the warning, readings of 19 or 21 stay silent, and 22 re-arms it. The timer is
    ''' switched off while the modal message is up, so no second tick can stack another dialog on
    ''' top of it.
    ''' </summary>
    Private Sub tmrAkku_und_Speicher_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAkku_und_Speicher.Tick
        'Seit Sommer 2019: Aktion abbrechen wenn GNSS-Messfenster aktiv ist (da das Tippen auf den Bildschirm nicht registriert wird)
        If (myfrmPunktmatrix Is Nothing) OrElse (myfrmPunktmatrix.Visible = False) Then
            'Timer inzwischen deaktivieren (wieder aktivieren später am Ende der Aktion):
            tmrAkku_und_Speicher.Enabled = False

            ' Used when the battery level cannot be read, so a failed read never triggers the
            ' low-battery warning.
            Const Standardwert As Byte = 100

            Dim AkkuLadezustand_Prozent As Byte = Standardwert
            Try
                ' BatteryLifePercent is a fraction from 0 to 1, so it is scaled to whole percent.
                ' If a reading scales past 255, CByte throws, the Catch swallows the error, and
                ' the default of 100 stays in place.
                AkkuLadezustand_Prozent = CByte(SystemInformation.PowerStatus.BatteryLifePercent * 100)
            Catch ex As Exception
                ' The debugger only stops when one is attached; in normal use the exception is
                ' ignored.
                If (System.Diagnostics.Debugger.IsAttached) Then
                    Debugger.Break()
                End If
            End Try

            ' Comparing with less-or-equal means a reading exactly at the threshold already counts
            ' as low.
            If (AkkuLadezustand_Prozent <= _Meldung_wenig_Akku_Prozent) Then

                ' The flag keeps the warning from showing on every tick while the charge stays
                ' low.
                If (_Meldung_wenig_Akku_gezeigt = False) Then

                    ' The message is built from several parts and includes the current percentage,
                    ' for example "Ladezustand: 15%".
                    Dim Meldungstext As String = "Nur noch wenig Akkuleistung vorhanden!" & Environment.NewLine & Environment.NewLine
                    Meldungstext &= "Ladezustand: " & CStr(AkkuLadezustand_Prozent) & "%" & Environment.NewLine & Environment.NewLine
                    Meldungstext &= "Bitte speichern Sie baldmöglichst alle Änderungen und Berechnungen" & Environment.NewLine
                    Meldungstext &= "und laden den Akku auf."

                    'Meldung (wenig Akkuladung) als Dialog mit Ok-Button anzeigen:
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Meldungstext,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxDefaultButton.Button1,
                                                    MessageBoxIcon.None)
                    'In Logdatei schreiben:
                    Fehler_Log_Datei_schreiben(New Exception("Warnung bezüglich wenig Akkuladung angezeigt (" & CStr(AkkuLadezustand_Prozent) & "%)"), "")
                    'Nicht wiederholt anzeigen (bis Akkustand deutlich ansteigt):
                    _Meldung_wenig_Akku_gezeigt = True
                End If
            Else
                ' The reset only happens in the non-low branch, and only once the charge is at
                ' least threshold + 2. Readings just above the threshold therefore cannot make the
                ' warning flicker on and off.
                If (_Meldung_wenig_Akku_gezeigt = True) Then
                    If (AkkuLadezustand_Prozent >= (_Meldung_wenig_Akku_Prozent + 2)) Then
                        'Akkustand wieder angestiegen: Zuletzt angezeigte Meldung wieder löschen:
                        _Meldung_wenig_Akku_gezeigt = False
                    End If
                End If
            End If

            'Timer inzwischen wieder aktivieren:
            tmrAkku_und_Speicher.Enabled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shows the demo notice over and over. The timer is off during the call, so no further tick
    ''' starts a second notice while this one is still being shown.
    ''' </summary>
    Private Sub tmrDemo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDemo.Tick
        tmrDemo.Enabled = False

        ' Demomodus_Hinweis_Anzeigedauer_ms controls how long the notice stays on screen.
        Funktionen.Hinweis_mit_Timeout_anzeigen("Demoversion!" & Environment.NewLine & "Programm wird in wenigen Sekunden fortgesetzt...", Demomodus_Hinweis_Anzeigedauer_ms)

        tmrDemo.Enabled = True
    End Sub

    ''' <summary>
    ''' Each tick increments a counter; the battery check runs on every sixth tick (when the counter
    ''' passes 5), and the counter then goes back to 0.
    ''' </summary>
    Private Sub tmrSekündlich_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSekündlich.Tick
        tmrSekündlich.Enabled = False

        ' Counting ticks keeps the battery query and the redraw down to one in six ticks.
        _Batteriestatus_Refresh_Zähler += 1
        If (_Batteriestatus_Refresh_Zähler > 5) Then
            'Akkustand und Ladezustand überwachen:

            Dim Akkuladezustand As Byte = 100
            Try
                ' Same scaling and fallback as in the low-battery timer: a failed read leaves 100.
                Akkuladezustand = CByte(SystemInformation.PowerStatus.BatteryLifePercent * 100)
            Catch ex As Exception
                If (System.Diagnostics.Debugger.IsAttached) Then
                    Debugger.Break()
                End If
            End Try

            ' BatteryLife1 is only redrawn when the percentage or the charging state changed since
            ' the last check. This avoids repainting the indicator for nothing.
            If (Akkuladezustand <> _Batteriestatus_Refresh_letzter_AkkuStand OrElse
                Softlock.Geräteinformationen.Batterie_wird_geladen <> _Batteriestatus_Refresh_Laden_aktiv) Then
                BatteryLife1.Refresh()
            End If
            ' The last values are always stored, so the next comparison is made against this
            ' check.
            _Batteriestatus_Refresh_letzter_AkkuStand = Akkuladezustand
            _Batteriestatus_Refresh_Laden_aktiv = Softlock.Geräteinformationen.Batterie_wird_geladen

            _Batteriestatus_Refresh_Zähler = 0
        End If

        tmrSekündlich.Enabled = True
    End Sub

#Region "Projekt-Verwaltung"

    ''' <summary>
    ''' Opens the project selection screen. Erzwingen is kept in _Auftragsnummern_Wahl_Zwingen; the
    ''' cancel button uses it to decide between going back to the menu and closing the program. The
    ''' screen always starts in normal mode and only switches to working-file mode when forced and a
    ''' '_tmp.db' file is found. Vorwahl_Dateiname may be a full path, a bare file name or a name
    ''' without extension.
    ''' </summary>
    Public Sub Auftragsnummern_Dialog(ByVal Erzwingen As Boolean,
                                      Optional ByVal Vorwahl_Dateiname As String = "")
        _Auftragsnummern_Wahl_Zwingen = Erzwingen

        ' The listing has to run first, because it refreshes _Vorhandene_Dateien and the combobox
        ' and grid entries that the searches below use.
        Projekte_auflisten()
        pnlProjektverwaltung.Enabled = True
        Projektverwaltung_anzeigen(True)
        CtrlMenü1.Visible = False
        ' Working-file mode is reset here and only turned on again further down when a leftover
        ' working file is found.
        _Arbeitsdateimodus = False
        _Arbeitsdateiname = ""
        lbArbeitsdatei.Visible = False
        lbArbeitsdatei.Enabled = False

        Bildschirm_Arbeitsdatei_anpassen(Arbeitsdatei_vorhanden:=False)
        ' Cleared in every case, so a preselection from an earlier call cannot skip opening a
        ' different project in Projekt_ausgewählt.
        _Vorwahl_Dateiname = ""
        If (Vorwahl_Dateiname <> "") Then
            'Vorwahl_Dateiname in Dateiliste suchen und markieren, falls vorhanden:

            Dim Projektdateiname_ohne_Pfad As String = ""
            ' The three checks try, in order: the value as a full path, the value as a name inside
            ' DatenPfad, and the value with '.db' appended inside DatenPfad. For example, "Mess1"
            ' with a file DatenPfad\Mess1.db only matches the third case and gives "Mess1.db". If
            ' nothing matches, the name stays empty and nothing is preselected.
            If (System.IO.File.Exists(Vorwahl_Dateiname)) Then
                'Projektdateiname enthält kompletten Pfad: Dateinamen nehmen:
                Projektdateiname_ohne_Pfad = New System.IO.FileInfo(Vorwahl_Dateiname).Name
            ElseIf (System.IO.File.Exists(System.IO.Path.Combine(DatenPfad, Vorwahl_Dateiname))) Then
                'Projektdateiname enthält NUR Dateinamen: Prüfen, ob im Datenpfad existiert: Dateinamen nehmen:
                Projektdateiname_ohne_Pfad = New System.IO.FileInfo(System.IO.Path.Combine(DatenPfad, Vorwahl_Dateiname)).Name
            ElseIf (System.IO.File.Exists(System.IO.Path.Combine(DatenPfad, Vorwahl_Dateiname & ".db"))) Then
                'Projektdateiname ohne Extension angegeben: '.db' ergänzen und Dateinamen nehmen:
                Projektdateiname_ohne_Pfad = New System.IO.FileInfo(System.IO.Path.Combine(DatenPfad, Vorwahl_Dateiname & ".db")).Name
            End If
            ' Entries in the combobox and grid have no extension, so both the bare name and the
            ' name plus ".db" are compared, ignoring case and surrounding spaces.
            If (Projektdateiname_ohne_Pfad <> "") Then

                'Projektname in Combobox auswählen:
                For i = 0 To (cmbAuftragsnr_Dateiname.Items.Count - 1)
                    Dim Projektname_in_Combobox As String = cmbAuftragsnr_Dateiname.Items(i).ToString.ToLower.Trim

                    If (Projektname_in_Combobox = Projektdateiname_ohne_Pfad.ToLower.Trim OrElse
                        ((Projektname_in_Combobox & ".db") = Projektdateiname_ohne_Pfad.ToLower.Trim)) Then

                        'Eintrag in Combobox ausgewählt:

                        cmbAuftragsnr_Dateiname.SelectedIndex = i
                        ' Keeps the entry text without extension. Projekt_ausgewählt compares the
                        ' current selection with it to tell that this project is already the one
                        ' requested.
                        _Vorwahl_Dateiname = CStr(cmbAuftragsnr_Dateiname.Items(i))
                        Exit For
                    End If

                Next

                'Projektnamen in Grid auswählen:

                For i = 0 To (GridProjekte.Rows.Count - 1)
                    ' Column 1 of the grid holds the project name without extension; column 0 is
                    ' the checkbox column.
                    Dim Projektname_in_Grid As String = GridProjekte.Rows(i)(1).ToString.ToLower.Trim

                    If (Projektname_in_Grid = Projektdateiname_ohne_Pfad.ToLower.Trim OrElse
                        ((Projektname_in_Grid & ".db") = Projektdateiname_ohne_Pfad.ToLower.Trim)) Then

                        'Eintrag in Grid ausgewählt:

                        GridProjekte.EnsureVisible(i, 0)
                        GridProjekte.ActivateCell(i, 0)
                        Exit For
                    End If

                Next

            End If
        End If

        ' Only a forced call looks for a leftover working file.
        If (Erzwingen = True) Then
            'Prüfen, ob noch Arbeitsdateien ('_tmp.db') der letzten Verwendung vorhanden sind:

            Dim TemporärdateiAbsolutePfad As String = Prüfen_ob_Arbeitsdatei_vorhanden()
            ' An empty path means no working file was found, and normal mode stays active.
            If (TemporärdateiAbsolutePfad.Trim <> "") Then
                ' From now on gewähltes_Projekt reads the combobox text instead of the grid
                ' selection.
                _Arbeitsdateimodus = True
                _Arbeitsdateiname = TemporärdateiAbsolutePfad
                Dim TemporärdateiFileInfo As New System.IO.FileInfo(TemporärdateiAbsolutePfad)
                lbArbeitsdatei.Text = "Arbeitsdatei '" & TemporärdateiFileInfo.Name & "' noch vorhanden!"
                lbArbeitsdatei.Visible = True
                lbArbeitsdatei.Enabled = True
                Bildschirm_Arbeitsdatei_anpassen(Arbeitsdatei_vorhanden:=True)

                If (cmbAuftragsnr_Dateiname.Items.Count > 0) Then
                    ' Removes the 7-character suffix "_tmp.db" to get the project name, e.g.
                    ' "Mess1_tmp.db" becomes "Mess1". That name is then preselected in the
                    ' combobox.
                    Dim Projektname As String = TemporärdateiFileInfo.Name.Substring(0, (TemporärdateiFileInfo.Name.Length - "_tmp.db".Length))
                    For i = 0 To (cmbAuftragsnr_Dateiname.Items.Count - 1)
                        ' Unlike the preselection search above, this comparison is case-sensitive.
                        If (cmbAuftragsnr_Dateiname.Items(i).ToString.Trim = Projektname.Trim) Then
                            cmbAuftragsnr_Dateiname.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        ' Focus goes to whichever control the current mode shows: the combobox in working-file
        ' mode, otherwise the grid or, with no projects, the new-project button.
        If (_Arbeitsdateimodus = True) Then
            'Arbeitsdatei gefunden: Fokus auf Auswahl von Arbeitsdatei geben:
            cmbAuftragsnr_Dateiname.Focus()
        Else
            If (GridProjekte.Rows.Count > 0) Then
                GridProjekte.Focus()
                ' Reactivates column 0 of the row that is already active, so keyboard input lands
                ' in the grid.
                GridProjekte.ActivateCell(GridProjekte.ActiveRowIndex, 0)
            Else
                cmdProjekt_neu.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the full path of the first file in _Vorhandene_Dateien whose name ends with
    ''' "_tmp.db", following the sort order of the last listing. The "*.db" search in
    ''' Projekte_auflisten also finds working files, so they are in the array. Returns an empty
    ''' string when there are none or when the array is empty.
    ''' </summary>
    Private Function Prüfen_ob_Arbeitsdatei_vorhanden() As String
        For i = 0 To (_Vorhandene_Dateien.Length - 1)
            If (_Vorhandene_Dateien(i).Name.Trim.ToLower.EndsWith("_tmp.db")) Then
                'Arbeitsdatei gefunden:
                Return _Vorhandene_Dateien(i).FullName
            End If
        Next
        'Keine Arbeitsdatei gefunden:
        Return String.Empty
    End Function

    ''' <summary>
    ''' Switches between two mutually exclusive layouts. Normal mode shows the project grid and its
    ''' project buttons. Working-file mode hides them and shows the combobox plus the save and
    ''' discard buttons, so the user can only restore or discard the leftover working file.
    ''' </summary>
    Private Sub Bildschirm_Arbeitsdatei_anpassen(ByVal Arbeitsdatei_vorhanden As Boolean)
        If (Arbeitsdatei_vorhanden = False) Then
            'Normalmodus: Arbeitsdatei nicht vorhanden:

            cmdSpeichern.Visible = False
            ' Hiding alone is not enough here; the save button is also disabled, so it cannot be
            ' triggered while invisible.
            cmdSpeichern.Enabled = False
            cmdAuftragsnr_Abbrechen.Visible = False
            ' In normal mode the close button takes the place of the discard button.
            cmdSchließen.Visible = True
            cmbAuftragsnr_Dateiname.Visible = False
            cmdProjekt_neu.Visible = True
            cmdProjekt_öffnen.Visible = True
            cmdProjekt_Info.Visible = True
            cmdProjekt_löschen.Visible = True
            cmdProjekt_umbenennen.Visible = True

            GridProjekte.Visible = True
            ' itmArbeitsdatei is only visible in working-file mode.
            itmArbeitsdatei.Visible = False

        Else
            'Modus Verbleibende Arbeitsdatei anzeigen:

            cmdSpeichern.Visible = True
            cmdSpeichern.Enabled = True
            cmdAuftragsnr_Abbrechen.Visible = True
            cmdSchließen.Visible = False
            cmbAuftragsnr_Dateiname.Visible = True
            cmdProjekt_neu.Visible = False
            cmdProjekt_öffnen.Visible = False
            cmdProjekt_Info.Visible = False
            cmdProjekt_löschen.Visible = False
            cmdProjekt_umbenennen.Visible = False

            GridProjekte.Visible = False
            itmArbeitsdatei.Visible = True

            'Zurücksetzen der Überschrift (Projektname) im Hauptfenster:
            HeaderTitel2.Label = ""

        End If
    End Sub

    ''' <summary>
    ''' Returns the project name the user chose, read from the control that is active in the current
    ''' mode. In working-file mode the combobox text is used, so the user can type a new target name
    ''' for the restored file.
    ''' </summary>
    Private ReadOnly Property gewähltes_Projekt() As String
        Get
            If (_Arbeitsdateimodus = True) Then
                Return cmbAuftragsnr_Dateiname.Text.Trim
            Else
                Return [In_Grid_Gewähltes_Projekt](False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the combobox and the grid from the '.db' files in DatenPfad and refreshes
    ''' _Vorhandene_Dateien. It keeps the combobox text and the selected project across the rebuild
    ''' where that is possible.
    ''' </summary>
    Private Sub Projekte_auflisten()
        ' If the caller already shows the wait cursor, this method neither sets it nor resets it,
        ' so the caller's longer operation keeps its cursor.
        Dim WaitcursorErwünscht As Boolean = (System.Windows.Forms.Cursor.Current Is Cursors.WaitCursor)
        If (WaitcursorErwünscht = False) Then
            Funktionen.Cursor_Waitcursor()
            ' DoEvents lets the wait cursor appear before the directory is read.
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Both values are read before the controls are cleared; after Clear they would be gone.
        Dim Wert_Auftragsnr_Dateiname As String = cmbAuftragsnr_Dateiname.Text
        Dim ProjektAusgewählt As String = gewähltes_Projekt

        'Grid und Dateiliste anzeigen:
        GridProjekte.SuspendLayout()
        ' Updates are batched so the controls are not redrawn for every added row or item.
        GridProjekte.BeginInit()
        GridProjekte.Rows.Clear()

        cmbAuftragsnr_Dateiname.SuspendLayout()
        cmbAuftragsnr_Dateiname.BeginUpdate()
        cmbAuftragsnr_Dateiname.Items.Clear()

        ' Only runs while a debugger is attached: every working file without a matching '.db' file
        ' is renamed to that name. For example, Mess1_tmp.db with no Mess1.db becomes Mess1.db.
        ' The Exists check keeps Move from hitting an existing target.
        If (System.Diagnostics.Debugger.IsAttached = True) Then
            'Nur im Debug-Modus: Arbeitsdateien '_tmp.db' ohne zugehörige '.db'-Datei nach '.db' umbenennen:

            _Vorhandene_Dateien = (New System.IO.DirectoryInfo(DatenPfad)).GetFiles("*_tmp.db")
            For i = 0 To (_Vorhandene_Dateien.Length - 1)

                'Prüfen, ob die zugehörige Datei ohne '_tmp' existiert:

                Dim ZugehörigeDateiname As String = _Vorhandene_Dateien(i).FullName.Replace("_tmp.db", ".db")
                Dim ZugehörigeDatei_vorhanden As Boolean = System.IO.File.Exists(ZugehörigeDateiname)

                If (Not ZugehörigeDatei_vorhanden) Then
                    System.IO.File.Move(_Vorhandene_Dateien(i).FullName, ZugehörigeDateiname)
                End If
            Next

        End If

        ' The second GetFiles call overwrites the debug-only listing, so the cache reflects any
        ' files that were just renamed.
        Dim thisDirectory As System.IO.DirectoryInfo = (New System.IO.DirectoryInfo(DatenPfad))
        ' The "*.db" pattern also returns the "_tmp.db" working files. They stay in the cache for
        ' the working-file checks but are filtered out of the display below.
        _Vorhandene_Dateien = thisDirectory.GetFiles("*.db")
        If (_Vorhandene_Dateien.Length > 0) Then

            ' If sorting fails, the error is ignored and the files stay in the order GetFiles
            ' returned them.
            Try
                'Probiere zu sortieren:
                Dim Sorter_DateiInfo_nach_Datum As New Sorter_FileInfo_Änderungsdatum
                Sorter_DateiInfo_nach_Datum.Sortierrichtung = If(_Sortierung_aufsteigend = True, Sorter_FileInfo_Änderungsdatum.mögliche_Sortierrichtungen.Aufsteigend, Sorter_FileInfo_Änderungsdatum.mögliche_Sortierrichtungen.Absteigend)
                ' Sort column 2 (the date column of the grid) sorts by last modification date; any
                ' other column sorts by project name.
                Sorter_DateiInfo_nach_Datum.Sortierung_nach_Spalte = If(_Sortierung_nach_Spaltennr = 2, Sorter_FileInfo_Änderungsdatum.mögliche_Sortierungen.Änderungsdatum, Sorter_FileInfo_Änderungsdatum.mögliche_Sortierungen.Projektname)
                System.Array.Sort(_Vorhandene_Dateien, Sorter_DateiInfo_nach_Datum)
            Catch ex As Exception
                'Do nothing.
            End Try

            For Each FileInfo In _Vorhandene_Dateien

                'Nur "echte" Dateien berücksichtigen, Nicht die '_tmp.db'-Dateien:
                If (FileInfo.Name.Trim.ToLower.EndsWith("_tmp.db") = False) Then
                    ' Cuts the extension by its length, e.g. "Mess1.db" minus ".db" gives "Mess1".
                    Dim ProjektName_OhneExtension As String = FileInfo.Name.Substring(0, (FileInfo.Name.Length - FileInfo.Extension.Length))
                    cmbAuftragsnr_Dateiname.Items.Add(ProjektName_OhneExtension)
                    ' The grid row holds three cells: an unticked checkbox, the name without
                    ' extension, and the last write date as "dd.MM.yyyy".
                    GridProjekte.Rows.Add(New Renvaren.Controls.SmartGrid.Row(New String() {"False",
                                                             ProjektName_OhneExtension,
                                                             FileInfo.LastWriteTime.ToString("dd.MM.yyyy")}))
                End If

                FileInfo = Nothing
            Next

        End If
        cmbAuftragsnr_Dateiname.EndUpdate()
        cmbAuftragsnr_Dateiname.ResumeLayout()

        GridProjekte.EndInit()
        GridProjekte.ResumeLayout()

        ' The first entry is selected first, then overwritten by the saved text if there was one.
        ' The combobox keeps what the user had typed.
        If (cmbAuftragsnr_Dateiname.Items.Count > 0) Then
            'Ersten Eintrag auswählen:
            Try
                cmbAuftragsnr_Dateiname.SelectedIndex = 0
            Catch ex As Exception
                'Do nothing
            End Try
        End If

        If (Wert_Auftragsnr_Dateiname <> "") Then
            cmbAuftragsnr_Dateiname.Text = Wert_Auftragsnr_Dateiname
        End If

        ' Scrolls to the last row first. A previously selected project that is still present then
        ' takes priority in the next step.
        If (GridProjekte.Rows.Count > 0) Then
            Try
                'Zur letzten Zeile scrollen:
                GridProjekte.EnsureVisible(GridProjekte.Rows.Count - 1, 0)
                GridProjekte.ActivateCell(GridProjekte.Rows.Count - 1, 0)
            Catch
            End Try
        End If

        If (ProjektAusgewählt <> "") Then
            For i = 0 To (GridProjekte.Rows.Count - 1)
                ' Exact, case-sensitive comparison against column 1. A selected project that was
                ' deleted leaves the last row active.
                If (GridProjekte.Rows(i)(1).ToString = ProjektAusgewählt) Then
                    GridProjekte.EnsureVisible(i, 0)
                    GridProjekte.ActivateCell(i, 0)
                    Exit For
                End If
            Next
        End If

        ' Only resets the cursor if this method set it.
        If (WaitcursorErwünscht = False) Then
            Funktionen.Cursor_Default()
        End If

    End Sub

    ''' <summary>
    ''' Runs when a project is confirmed. The _Projekt_ausgewählt_läuft flag blocks re-entry while
    ''' dialogs are open, and the Finally clears it on every exit, including Return and Exit Sub.
    ''' Depending on the selection it reports an error, keeps the preselected project, restores or
    ''' discards a working file, or opens the database and runs the follow-up dialogs.
    ''' </summary>
    Private Sub Projekt_ausgewählt()
        If (_Projekt_ausgewählt_läuft = False) Then
            Try
                _Projekt_ausgewählt_läuft = True

                ' Read once, because gewähltes_Projekt depends on the mode and the controls, and
                ' the local copy gets ".db" appended below.
                Dim gewähltes_Projekt_String As String = gewähltes_Projekt

                ' An empty selection does not open anything; focus goes back to the control that
                ' matters in the current mode.
                If (gewähltes_Projekt_String = [String].Empty) Then

                    Messagebox_mit_Standardbuttons_anzeigen("Bitte geben Sie einen Dateinamen für das Projekt an.",
                                                    MessageBoxButtons.OK,
                                                    MessageBoxDefaultButton.Button1,
                                                    MessageBoxIcon.Error)

                    If (_Arbeitsdateimodus = True) Then
                        cmbAuftragsnr_Dateiname.Focus()
                    ElseIf (GridProjekte.Rows.Count > 0) Then
                        GridProjekte.Focus()
                    Else
                        cmdProjekt_neu.Focus()
                    End If

                ElseIf (_Vorwahl_Dateiname <> "" AndAlso gewähltes_Projekt_String.Trim.ToLower = _Vorwahl_Dateiname.Trim.ToLower) Then
                    'Das Aufrufprogramm weiss schon, welches Projekt aufgerufen werden soll:

                    Aktualisiere_Projektinfo()
                    ' The preselected project from Auftragsnummern_Dialog is treated as already
                    ' open: only the project info is refreshed and the menu shown, with no
                    ' database reopened.
                    Projektverwaltung_anzeigen(False)
                    CtrlMenü1.Visible = True
                    CtrlMenü1.Focus()

                Else
                    ' Also catches a name typed without extension: "Mess1_tmp" plus ".db" ends
                    ' with "_tmp.db". Such names are rejected because working files use that
                    ' suffix.
                    Dim EndetMit_tmpDB As Boolean = gewähltes_Projekt_String.Trim.ToLower.EndsWith("_tmp.db") OrElse
                                                    (gewähltes_Projekt_String.Trim.ToLower & ".db").EndsWith("_tmp.db")
                    If (EndetMit_tmpDB = True) Then

                        Messagebox_mit_Standardbuttons_anzeigen("Der gewählte Dateiname ist für NorbeTia reserviert." & Environment.NewLine &
                                                        "Bitte geben Sie einen anderen Dateinamen für das Projekt an.",
                                                        MessageBoxButtons.OK,
                                                        MessageBoxDefaultButton.Button1,
                                                        MessageBoxIcon.Error)

                        If (_Arbeitsdateimodus = True) Then
                            cmbAuftragsnr_Dateiname.Focus()
                        ElseIf (GridProjekte.Rows.Count > 0) Then
                            GridProjekte.Focus()
                        Else
                            cmdProjekt_neu.Focus()
                        End If
                    Else

                        ' From here on the name always carries ".db", e.g. "Mess1" becomes
                        ' "Mess1.db"; the check is case-sensitive.
                        If (gewähltes_Projekt_String.EndsWith(".db") = False) Then
                            gewähltes_Projekt_String &= ".db"
                        End If

                        If (_Arbeitsdateimodus = False) Then
                            ' Normal mode: looks for an existing project file with this name and
                            ' checks whether it has a leftover working file.
                            For i = 0 To (_Vorhandene_Dateien.Length - 1)

                                ' An unknown name matches nothing, and the loop ends with nothing
                                ' restored.
                                If (_Vorhandene_Dateien(i).Name.Trim.ToLower = gewähltes_Projekt_String.Trim.ToLower) Then

                                    'Projekt wurde zu einem früheren Zeitpunkt schon bearbeitet:
                                    'Prüfung, ob eine Arbeitsdatei ('_tmp.db') der letzten Verwendung noch vorhanden ist:

                                    Dim TemporärdateiAbsolutePfad As String = _Vorhandene_Dateien(i).FullName.Substring(0, _Vorhandene_Dateien(i).FullName.LastIndexOf(".")) & "_tmp.db"
                                    ' Built by swapping everything from the last dot onward, e.g.
                                    ' "C:\Daten\Mess1.db" gives "C:\Daten\Mess1_tmp.db".
                                    If (System.IO.File.Exists(TemporärdateiAbsolutePfad)) Then

                                        Dim Result As MsgBoxResult = Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Es wurde eine Arbeitsdatei des Projektes gefunden:" & Environment.NewLine &
                                                                                                          "Möchten Sie diese wiederherstellen? (im Normalfall empfohlen)",
                                                                                                          MessageBoxButtons.YesNoCancel)

                                        ' Yes runs the journal of the working file first and then
                                        ' copies it over the project file. The copy happens even
                                        ' if processing the journal threw, because the error is
                                        ' only logged.
                                        If (Result = MsgBoxResult.Yes) Then
                                            Try
                                                Dim tmpSQL_Datenbank As New SQL_Datenbank()
                                                tmpSQL_Datenbank.Arbeitsdatei_nur_Journal_verarbeiten_und_wieder_schließen(TemporärdateiAbsolutePfad)
                                            Catch ex As Exception
                                                Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim temporären Öffnen der letzten Arbeitsdatei!")
                                            End Try
                                            'Vorhandene .db mit _tmp.db überschreiben:
                                            System.IO.File.Copy(TemporärdateiAbsolutePfad, _Vorhandene_Dateien(i).FullName, True)

                                        ElseIf (Result = MsgBoxResult.No) Then
                                            'Vorhandene _tmp.db verwerfen:
                                            Dim tmp_Projektname As String = Projektname
                                            ' Projektname is switched to the working file's
                                            ' project only for the log entry, so the entry lands
                                            ' in that project's log, and then put back.
                                            Projektname = System.IO.Path.GetFileName(TemporärdateiAbsolutePfad).Replace("_tmp.db", [String].Empty)
                                            Projekt_Logdatei_Eintrag("Arbeitsdatei wurde vom Benutzer verworfen!")
                                            Projektname = tmp_Projektname

                                            System.IO.File.Delete(TemporärdateiAbsolutePfad)
                                        ElseIf (Result = MsgBoxResult.Cancel) Then
                                            ' Cancel leaves without opening anything; the Finally
                                            ' block still clears the re-entry flag.
                                            cmbAuftragsnr_Dateiname.Focus()
                                            Return

                                        End If

                                    End If

                                End If
                            Next

                        Else
                            'Arbeitsdateimodus aktiv:
                            If (System.IO.File.Exists(_Arbeitsdateiname)) Then
                                'Arbeitsdatei temporär (durch Rollback des Journals) wieder herstellen und kopieren:

                                'Prüfen, ob bereits eine Datei mit diesem Namen vorhanden ist:
                                Dim BereitsVorhandenerDateiname As String = System.IO.Path.Combine(DatenPfad, gewähltes_Projekt_String)
                                ' An existing target file is replaced. Confirmation is only asked
                                ' when it belongs to another project; the working file's own
                                ' project is overwritten without asking.
                                If (System.IO.File.Exists(BereitsVorhandenerDateiname)) Then
                                    'Dateiname bereits vorhanden: Nachfragen, ob überschrieben werden darf:
                                    Dim VorhandeneDateiname As String = System.IO.Path.GetFileName(_Arbeitsdateiname).Replace("_tmp.db", String.Empty).ToLower.Trim
                                    ' Both names are compared in lower case and without ".db" or
                                    ' "_tmp.db".
                                    Dim GewählterDateiname As String = gewähltes_Projekt_String.Replace(".db", String.Empty).ToLower.Trim
                                    If (VorhandeneDateiname <> GewählterDateiname) Then
                                        Dim intErgebnis As Integer = Funktionen.Messagebox_mit_Auswahlliste_anzeigen(
                                            "Möchten Sie wirklich das Projekt '" & GewählterDateiname.ToUpper & "' mit der Sicherungsdatei des Projektes '" & VorhandeneDateiname.ToUpper & "' überschreiben?" & Environment.NewLine &
                                            Environment.NewLine &
                                            "Eventuell im Projekt '" & GewählterDateiname.ToUpper & "' vorhandene Daten (Punkte, Messungen etc.) gehen damit verloren!" & Environment.NewLine,
                                            1,
                                            New String() {"Ja, überschreiben",
                                                          "Abbrechen"},
                                            1)
                                        ' Choice 1 is the second option, "Abbrechen", which is
                                        ' also the preset value; the target file is then left
                                        ' untouched.
                                        If (intErgebnis = 1) Then 'Abbrechen:
                                            Return
                                        End If
                                    End If
                                    ' If deleting fails, the error is ignored; the copy below
                                    ' overwrites the file anyway.
                                    Try
                                        System.IO.File.Delete(BereitsVorhandenerDateiname)
                                    Catch ex As Exception
                                        'Falls das doch nicht gelingt: Fehler ignorieren.
                                    End Try
                                End If

                                'temporäre Arbeitsdatei zurückschreiben:

                                Dim Journal_verarbeitet As Boolean = False
                                Try
                                    'Geänderte Daten des Journals in die letzte Arbeitsdatei zurückschreiben und danach wieder schließen:
                                    Dim tmpSQL_Datenbank As New SQL_Datenbank()
                                    ' The return value decides below whether the working file may
                                    ' be deleted after copying.
                                    Journal_verarbeitet = tmpSQL_Datenbank.Arbeitsdatei_nur_Journal_verarbeiten_und_wieder_schließen(_Arbeitsdateiname)

                                Catch ex As Exception
                                    Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim temporären Öffnen der letzten Arbeitsdatei!")
                                End Try
                                'Vorhandene .db mit _tmp.db überschreiben:
                                System.IO.File.Copy(_Arbeitsdateiname, BereitsVorhandenerDateiname, True)
                                ' A working copy whose journal could not be applied is kept, so it can be
                                ' written back again or discarded.
                                If Journal_verarbeitet Then System.IO.File.Delete(_Arbeitsdateiname)
                            End If
                            'Projektauswahl erzwingen, damit ein anderes Projekt gewählt werden kann:
                            Auftragsnummern_Dialog(True)
                            Exit Sub
                        End If

                        'Reguläres Projekt öffnen:

                        If (Globale_Objekte.SQL_Datenbank IsNot Nothing) AndAlso
                           (Globale_Objekte.SQL_Datenbank.Temporärdatei_zurückspielen) Then
                            Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                        End If

                        ' The panel stays disabled while the project opens, so no second selection
                        ' can start.
                        pnlProjektverwaltung.Enabled = False

                        ' Gewähltes_Projekt_Dateiname turns the selection into a full path inside
                        ' DatenPfad with ".db".
                        Setze_Datenbanknamen(Gewähltes_Projekt_Dateiname)

                        If (Datenbank_Öffnen()) Then
                            ' The low-battery timer is only started once a project is open.
                            tmrAkku_und_Speicher.Enabled = True

                            'Überprüfungen im Zusammenhang mit GEO8_Austausch deaktivieren:
                            Geo8_Austausch_Überprüfungen_aktivieren(False)

                            Projektverwaltung_anzeigen(False)

                            'Meßstapel einlesen:
                            MeßstapelIndex = 1
                            Dim Berechnungsdatei_Indizes As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes()
                            ' With more than one calculation file, a selection dialog is shown.
                            ' With none, a first empty file is created. With exactly one, nothing
                            ' happens here.
                            If (Berechnungsdatei_Indizes.Count > 1) Then
                                'Es existieren evtl mehrere Berechnungsdateien - Dialog zur Auswahl anzeigen:

                                'Form schließen, damit der Inhalt beim nächsten Init korrekt aktualisiert wird.
                                Funktionen.Form_Dispose_x86(myfrmMeßstapel)
                                If (myfrmMeßstapel Is Nothing) Then
                                    myfrmMeßstapel = New frmMeßstapel()
                                End If
                                myfrmMeßstapel.Init(False)

                                ' Cancel undoes the opening: the temporary file is deleted when
                                ' flagged, the selection screen comes back in forced mode, and the
                                ' GEO8 exchange checks are turned on again.
                                If (myfrmMeßstapel.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                                    'Alle Messstapel-Elemente löschen:
                                    If (Globale_Objekte.SQL_Datenbank IsNot Nothing) AndAlso
                                       (Globale_Objekte.SQL_Datenbank.Temporärdatei_zurückspielen) Then
                                        Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                                    End If

                                    Projektverwaltung_anzeigen(True)
                                    pnlProjektverwaltung.Enabled = True
                                    _Vorwahl_Dateiname = ""
                                    _Auftragsnummern_Wahl_Zwingen = True
                                    If (GridProjekte.Rows.Count > 0) Then
                                        GridProjekte.Focus()
                                    Else
                                        cmdAuftragsnr_Abbrechen.Focus()
                                    End If

                                    Geo8_Austausch_Überprüfungen_aktivieren(True)
                                    Exit Sub
                                End If
                            ElseIf (Berechnungsdatei_Indizes.Count = 0) Then
                                'Meßstapel ist leer, also eine erste leere Berechnungsdatei erzeugen:
                                Dim BerechnungsDatei As New Berechnung(CStr(Globale_Objekte.MeßstapelIndex), Berechnung.Typdefinitionen.Dateibeginn)
                                BerechnungsDatei.Speichern()
                            End If

                            ' The parameter form is created once and re-initialised for each
                            ' project with ReInit.
                            If (myfrmParameter Is Nothing) Then
                                myfrmParameter = New frmParameter(True)
                            End If

                            myfrmParameter.ReInit(True)
                            Dim Result As DialogResult = myfrmParameter.ShowDialog()

                            ' Cancelling the parameters also undoes the opening. Besides the steps
                            ' of the calculation-file cancel, it clears Projektname and fires the
                            ' project-changed event, so listeners know no project is open.
                            If (Result = Windows.Forms.DialogResult.Cancel) Then

                                Cursor_Waitcursor()
                                Projektverwaltung_anzeigen(True)

                                'Alle Messstapel-Elemente löschen:
                                If (Globale_Objekte.SQL_Datenbank IsNot Nothing) AndAlso
                                   (Globale_Objekte.SQL_Datenbank.Temporärdatei_zurückspielen) Then
                                    Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                                End If
                                pnlProjektverwaltung.Enabled = True
                                _Vorwahl_Dateiname = ""
                                _Auftragsnummern_Wahl_Zwingen = True
                                Globale_Objekte.Projektname = [String].Empty

                                Globale_Objekte.Projekt_gewechselt_Event_auslösen()

                                If (GridProjekte.Rows.Count > 0) Then
                                    GridProjekte.Focus()
                                Else
                                    cmdAuftragsnr_Abbrechen.Focus()
                                End If

                                'Überprüfungen im Zusammenhang mit GEO8_Austausch wieder aktivieren:
                                Geo8_Austausch_Überprüfungen_aktivieren(True)

                                Cursor_Default()
                                Exit Sub
                            End If

                            ' If the parameter dialog asked for a re-evaluation, the measurement
                            ' editor is shown once. It is then disposed, and the flag is reset so
                            ' the next opening does not repeat it.
                            If (Globale_Objekte.Springe_zu_Neuauswertung = True) Then
                                If (myfrmMesswerteEditieren Is Nothing) Then
                                    Cursor_Waitcursor()
                                    myfrmMesswerteEditieren = New frmMesswerte_Editieren()
                                    Cursor_Default()
                                End If

                                myfrmMesswerteEditieren.ShowDialog()
                                myfrmMesswerteEditieren.Dispose()
                                myfrmMesswerteEditieren = Nothing
                                Globale_Objekte.Springe_zu_Neuauswertung = False
                            End If
                            ' Normal end of opening: refresh the project info, bring the main form
                            ' to the front, and hand focus to the menu.
                            Aktualisiere_Projektinfo()
                            Me.Activate()
                            CtrlMenü1.Visible = True
                            CtrlMenü1.Focus()

                            'Überprüfungen im Zusammenhang mit GEO8_Austausch wieder aktivieren:
                            Geo8_Austausch_Überprüfungen_aktivieren(True)
                        Else
                            ' Opening the database failed: the selection panel becomes usable
                            ' again.
                            pnlProjektverwaltung.Enabled = True
                            cmdAuftragsnr_Abbrechen.Focus()
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Every unexpected error while opening is shown to the user instead of being
                ' passed on to the caller.
                Funktionen.Fehlerdialog(ex, "Fehler beim Öffnen des Projekts!")
            Finally
                _Projekt_ausgewählt_läuft = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Cancel button of the selection screen. In normal mode it first leaves the multi-delete mode
    ''' if that is active. Otherwise it returns to the menu when the selection was not forced, and
    ''' closes the program when it was. In working-file mode it asks whether to discard the working
    ''' file.
    ''' </summary>
    Private Sub cmdAuftragsnr_Abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuftragsnr_Abbrechen.Click
        If (_Arbeitsdateimodus = False) Then

            'Normalmodus, aber:

            If (_GridBerechnungsdateien_Multi_Löschmodus_aktiv = True) Then
                'Mehrfach-Löschmodus verlassen:
                GridBerechnungsdateien_Multi_Löschmodus(False)
                ' Only the multi-delete mode is left; the selection screen stays open.
                Exit Sub
            End If

            If (_Auftragsnummern_Wahl_Zwingen = False) Then
                Projektverwaltung_anzeigen(False)
                CtrlMenü1.Visible = True
                CtrlMenü1.Focus()
                Exit Sub
            End If
            'Cancel der Projektauswahl: Programm beenden:
            Me.Close()
        Else

            'Verbleibende Arbeitsdatei löschen:

            If (Messagebox_mit_Standardbuttons_anzeigen("Arbeitsdatei wirklich verwerfen?" & Environment.NewLine &
                                     Environment.NewLine &
                                     "ACHTUNG: alle bei der letzten Verwendung dieses Projektes gemachten" & Environment.NewLine &
                                     "Änderungen / Messungen etc. gehen damit verloren!",
                                     MessageBoxButtons.YesNo,
                                     MessageBoxDefaultButton.Button2,
                                     MessageBoxIcon.None) = MsgBoxResult.Yes) Then

                Dim tmp_Projektname As String = Projektname
                ' Same temporary swap of Projektname as in Projekt_ausgewählt, so the discard is
                ' logged for the working file's project.
                Projektname = System.IO.Path.GetFileName(_Arbeitsdateiname).Replace("_tmp.db", [String].Empty)
                Projekt_Logdatei_Eintrag("Arbeitsdatei wurde vom Benutzer verworfen!")
                Projektname = tmp_Projektname
                System.IO.File.Delete(_Arbeitsdateiname)

                ' After deleting, the screen is shown again in forced mode; any further working
                ' file then comes up next.
                Auftragsnummern_Dialog(True)
            Else
                ' Declining the discard closes the program without asking again; the working file
                ' is kept.
                Globale_Objekte.Beenden_ohne_Nachfrage = True
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the full path of the chosen project, e.g. "Mess1" gives DatenPfad\Mess1.db. The ".db"
    ''' check is case-sensitive, so a name ending in ".DB" gets ".db" appended. Path.Combine returns
    ''' the second part unchanged when it is already an absolute path.
    ''' </summary>
    Public Function Gewähltes_Projekt_Dateiname() As String
        Dim tmp_ProjektDateiname As String = System.IO.Path.Combine(DatenPfad, gewähltes_Projekt).Trim
        If (tmp_ProjektDateiname.EndsWith(".db") = False) Then
            tmp_ProjektDateiname &= ".db"
        End If
        Return tmp_ProjektDateiname
    End Function

#End Region

End Class
