' Deletes and renames project databases, which are .db files in DatenPfad picked from
' GridProjekte, along with each project's photo folder under FotoPfad. Deletion has a single mode,
' which uses the grid's active row, and a multi mode, which reads the "True" flags in column 0.
' Both modes call BACKUP_Projekt_löschen before File.Delete and then rebuild the list with
' Projekte_auflisten. When the affected project is the one named in Globale_Objekte.Projektname,
' the temporary working database is discarded (delete) or written back and re-created (rename)
' through Globale_Objekte.SQL_Datenbank. Grid header clicks set the sort column and direction used
' for relisting, and Sorter_FileInfo_Änderungsdatum orders FileInfo objects by name or last write
' time.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports CustomButton
Imports Janus.Windows
Imports NorbeTia.Basis
Imports Renvaren.Controls.SmartGrid
Imports NorbeTia.Formeln
Imports NorbeTia.Sharp
Imports Renvaren.Controls
Imports System.Drawing.Imaging


Partial Public Class frmMain
    Inherits MideVo_Controls.Form


#Region "Projekte aufgelistet, ausgewählt und geladen"

#End Region


#Region "Sorter_FileInfo_Änderungsdatum"
    'Arraylist sortieren 
    Public Class Sorter_FileInfo_Änderungsdatum
        Implements IComparer

        ' Sortiermethode bestimmen 
        Public Enum mögliche_Sortierungen
            Projektname
            Änderungsdatum
        End Enum
        ''' <summary>
        ''' Defaults to sorting by LastWriteTime, ascending. Both settings are public fields that a
        ''' caller sets before sorting. Every compared item must be an IO.FileInfo, or DirectCast
        ''' throws InvalidCastException.
        ''' </summary>
        Public Sortierung_nach_Spalte As mögliche_Sortierungen = mögliche_Sortierungen.Änderungsdatum

        'Sortierrichtung 
        Public Enum mögliche_Sortierrichtungen
            Aufsteigend
            Absteigend
        End Enum
        ''' <summary>
        ''' Descending order is produced in Compare by swapping x and y, not by negating the result.
        ''' </summary>
        Public Sortierrichtung As mögliche_Sortierrichtungen = mögliche_Sortierrichtungen.Aufsteigend

        ' Sortierung durchführen 
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' If Sortierung_nach_Spalte holds a value outside both enum members, no Case matches
            ' and the function returns the Integer default 0, so all items count as equal.
            Select Case Sortierung_nach_Spalte
                Case mögliche_Sortierungen.Projektname ' Sortierung nach Dateiname
                    Select Case Sortierrichtung
                        Case mögliche_Sortierrichtungen.Aufsteigend ' Aufsteigend 
                            ' FileInfo.Name includes the extension and String.Compare here is
                            ' culture-sensitive, so "Alt.db" sorts before "Neu.db" ascending and
                            ' after it descending.
                            Return String.Compare(DirectCast(x, IO.FileInfo).Name, DirectCast(y, IO.FileInfo).Name)
                        Case Else ' Absteigend 
                            Return String.Compare(DirectCast(y, IO.FileInfo).Name, DirectCast(x, IO.FileInfo).Name)
                    End Select
                Case mögliche_Sortierungen.Änderungsdatum ' Sortierung nach Änderungsdatum
                    Select Case Sortierrichtung
                        Case mögliche_Sortierrichtungen.Aufsteigend ' Aufsteigend 
                            ' Example: a file written at 10:00 against one written at 11:00 gives
                            ' -1, so the older comes first; the swapped call below gives 1,
                            ' putting the newest first.
                            Return DateTime.Compare(DirectCast(x, IO.FileInfo).LastWriteTime, DirectCast(y, IO.FileInfo).LastWriteTime)
                        Case Else ' Absteigend 
                            Return DateTime.Compare(DirectCast(y, IO.FileInfo).LastWriteTime, DirectCast(x, IO.FileInfo).LastWriteTime)
                    End Select
            End Select
        End Function

    End Class  'Class_Sorter_FileInfo_Änderungsdatum
#End Region


#Region "Projekte löschen und umbenennen"

    ''' <summary>
    ''' In single mode, In_Grid_Gewähltes_Projekt(True) returns the full .db path and (False) the
    ''' bare project name; an empty path means nothing is selected and only the grid regains focus.
    ''' </summary>
    Private Sub cmdProjekt_löschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjekt_löschen.Click

        ' While the splash form exists and is not disposed, the click is ignored; the rename
        ' handler uses the same guard.
        If _mySplash IsNot Nothing AndAlso _mySplash.IsDisposed = False Then
            'Do Nothing
        Else

            ' The flag is switched by GridBerechnungsdateien_Multi_Löschmodus: False works on the
            ' active row, True on every row ticked in column 0.
            If _GridBerechnungsdateien_Multi_Löschmodus_aktiv = False Then  'Single-Löschmodus aktiv

                Dim Projektpfadname, Projektname As String
                Projektpfadname = In_Grid_Gewähltes_Projekt(True)
                If Projektpfadname <> "" Then

                    Projektname = In_Grid_Gewähltes_Projekt(False)
                    ' Comparing against the open project's name decides whether the temporary
                    ' working database must also be discarded.
                    If Projektname <> Globale_Objekte.Projektname Then    'ein Projekt soll gelöscht werden, das nicht aktuell geöffnet ist

                        If Projektpfadname <> "" Then

                            ' The list dialog returns the index of the clicked entry: 0 deletes, 1
                            ' switches to multi-selection, and 2 cancels and also falls through to
                            ' the final focus.
                            Dim iAntwort As Integer = Messagebox_mit_Auswahlliste_anzeigen("Möchten Sie das Projekt '" & Projektname & "' löschen?", 2, {"Löschen", "mehrere Projekte auswählen", "Abbrechen"}, 2)

                            If iAntwort = 0 Then   'Nutzer klickt auf Löschen

                                ' A second confirmation is required because the deletion cannot be
                                ' undone.
                                iAntwort = Messagebox_mit_Auswahlliste_anzeigen("Projekt '" & Projektname & "' unwiderruflich löschen?", 1, {"Löschen", "Abbrechen"}, 1)

                                If iAntwort = 0 Then   'Nutzer klickt auf Löschen
                                    Try
                                        ' The backup entry is addressed by the name without
                                        ' extension, e.g. "...\Baustelle.db" gives "Baustelle"; it
                                        ' runs before File.Delete, so if it throws the .db file is
                                        ' kept and Fehlerdialog reports it.
                                        BACKUP_Projekt_löschen(Path.GetFileNameWithoutExtension(Projektpfadname))
                                        File.Delete(Projektpfadname)

                                        ' The photo folder is checked only after the database file
                                        ' is gone; Löschen_Fotopfad_prüfen reports its own errors,
                                        ' so they do not reach the Catch below.
                                        Löschen_Fotopfad_prüfen(Projektpfadname)

                                        Projekte_auflisten()

                                    Catch ex As Exception
                                        Fehlerdialog(ex, "Fehler beim Löschen des Projekts '" & Projektname & "'!")
                                    End Try
                                End If

                            ElseIf iAntwort = 1 Then   'Nutzer klickt auf mehrere Projekte auswählen
                                ' Entering multi mode, the row that was active gets pre-ticked, so
                                ' the project the user started with is already part of the
                                ' selection.
                                GridBerechnungsdateien_Multi_Löschmodus(True)

                                ' Without a selected cell or with ActiveRowIndex -1, indexing Rows
                                ' would fail, so the pre-tick is skipped.
                                If GridProjekte.SelectedCell IsNot Nothing AndAlso GridProjekte.ActiveRowIndex >= 0 Then
                                    GridProjekte.Rows(GridProjekte.ActiveRowIndex).StringData(0) = "True"
                                    GridProjekte.Refresh()
                                End If
                            End If
                        End If


                    Else    'Ein Projekt soll gelöscht werden, das momentan geöffnet ist! --> Dazu arbeiten mit temporärer Datei beenden!
                        Dim iAntwort As MsgBoxResult  'Abfrage der Auswahl

                        ' The open project first gets a Yes/No question whose default is No
                        ' (Button2), then the same irreversible-delete list dialog as above.
                        iAntwort = Messagebox_mit_Standardbuttons_anzeigen("Das gewählte Projekt ist aktuell geöffnet - wirklich löschen?",
                                                                           MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question)
                        If iAntwort = MsgBoxResult.Yes Then
                            If Messagebox_mit_Auswahlliste_anzeigen("Projekt '" & Projektname & "' unwiderruflich löschen?", 1, {"Löschen", "Abbrechen"}, 1) = 0 Then   'Nutzer klickt auf Löschen

                                Try
                                    BACKUP_Projekt_löschen(Path.GetFileNameWithoutExtension(Projektpfadname))
                                    File.Delete(Projektpfadname)

                                    Löschen_Fotopfad_prüfen(Projektpfadname)

                                    ' The working copy is removed only after the main file is
                                    ' deleted, and the open project name is cleared so later
                                    ' comparisons see no open project.
                                    Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                                    Globale_Objekte.Projektname = "" 'Temporäre Datei löschen, da sonst die derzeit geöffnete Datenbank unter Umständen erneut entstehen könnte
                                    Projekte_auflisten()
                                    GridProjekte.Focus()

                                    ' Clearing the preselected file name keeps the deleted project
                                    ' from being preselected again.
                                    _Vorwahl_Dateiname = ""

                                Catch ex As Exception
                                    ' On failure the list is rebuilt and the Sub exits before
                                    ' _Auftragsnummern_Wahl_Zwingen is set, so that flag is set
                                    ' only after a successful delete.
                                    Fehlerdialog(ex, "Fehler beim Löschen des aktuellen Projekts '" & Projektname & "'!")
                                    Projekte_auflisten()
                                    GridProjekte.Focus()
                                    Exit Sub
                                End Try


                                'Programm muss beendet werden, wenn die aktuell geöffnete Datenbank gelöscht wurde
                                _Auftragsnummern_Wahl_Zwingen = True

                            End If
                        End If


                    End If   ' IF Projektname<>Projektname_aktiv
                End If


            Else    '((_GridBerechnungsdateien_Multi_Löschmodus_aktiv = True)
                ' Collects the trimmed names from column 1 of every row whose column 0 text is
                ' exactly "True"; each name is later turned back into DatenPfad\<name>.db.
                Dim Projektnamen_zum_Löschen As New List(Of String)
                For i = 0 To GridProjekte.Rows.Count - 1
                    If GridProjekte.Rows(i).StringData(0) = "True" Then Projektnamen_zum_Löschen.Add(GridProjekte.Rows(i).StringData(1).Trim)  'aktueller Eintrag gehakt
                Next
                ' With nothing ticked only a hint is shown, and multi mode stays active.
                If Projektnamen_zum_Löschen.Count <= 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte haken Sie mindestens ein Projekt zum Löschen an!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                Else

                    Dim Meldung As String
                    If Projektnamen_zum_Löschen.Count = 1 Then Meldung = "Möchten Sie das Projekt '" & Projektnamen_zum_Löschen(0) & "' wirklich löschen?" Else _
                                                               Meldung = "Möchten Sie die " & Projektnamen_zum_Löschen.Count & " gewählten Projekte wirklich löschen?"

                    Dim iAntwort As MsgBoxResult  'Abfrage der Auswahl
                    iAntwort = Messagebox_mit_Standardbuttons_anzeigen(Meldung,
                                                                       MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question)
                    If iAntwort = MsgBoxResult.Yes Then
                        ' More than one project needs a second Yes/No, and exactly one needs the
                        ' same list dialog as single mode; cancelling either leaves multi mode
                        ' active and the ticks unchanged.
                        If Projektnamen_zum_Löschen.Count > 1 Then
                            iAntwort = Messagebox_mit_Standardbuttons_anzeigen("Mit JA löschen Sie unwiderruflich " & Projektnamen_zum_Löschen.Count & " Projekte." &
                                                                                Environment.NewLine & Environment.NewLine & "Fortfahren?",
                                                                                MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question)
                            If iAntwort <> MsgBoxResult.Yes Then
                                GridProjekte.Focus()
                                Exit Sub
                            End If
                        ElseIf Projektnamen_zum_Löschen.Count = 1 Then
                            If Messagebox_mit_Auswahlliste_anzeigen("Projekt '" & Projektnamen_zum_Löschen(0) & "' unwiderruflich löschen?", 1, {"Löschen", "Abbrechen"}, 1) <> 0 Then   'Nutzer klickt NICHT auf Löschen
                                GridProjekte.Focus()
                                Exit Sub
                            End If
                        End If

                        'jetzt wird gelöscht
                        Me.Enabled = False  'da die Berechnung etwas dauern kann, wird das Form gesperrt

                        ' Counts only deleted projects that were not open. Example: three ticked
                        ' projects with one of them open and confirmed gives the message "2
                        ' Projekte gelöscht.".
                        Dim ZähleLöschungen As Integer
                        For i = 0 To Projektnamen_zum_Löschen.Count - 1

                            Try
                                ' A name whose file no longer exists is skipped silently and not
                                ' counted.
                                Dim Projektpfadname As String = Path.Combine(DatenPfad, Projektnamen_zum_Löschen(i) & ".db")
                                If File.Exists(Projektpfadname) Then

                                    ' The open project always gets its own confirmation inside the
                                    ' loop; the form is enabled just for that dialog.
                                    If Projektnamen_zum_Löschen(i) = Globale_Objekte.Projektname Then 'aktuell geöffnetes Projekt löschen
                                        Me.Enabled = True   'da gleich zur Abfrage gesprungen wird, darf das Form entsperrt werden
                                        Dim iAntwort2 As MsgBoxResult
                                        iAntwort2 = Messagebox_mit_Standardbuttons_anzeigen("Das Projekt '" & Projektnamen_zum_Löschen(i) & "' ist aktuell geöffnet - unwiderruflich löschen?",
                                                                                            MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question)
                                        Me.Enabled = False  'da wieder mit der Löschschleife forgefahren werden kann, wird das Form wieder gesperrt

                                        ' Same sequence as the single-mode branch for the open
                                        ' project: backup, file, temporary database, name reset,
                                        ' relist, and force choosing an order number.
                                        If iAntwort2 = MsgBoxResult.Yes Then
                                            BACKUP_Projekt_löschen(Path.GetFileNameWithoutExtension(Projektpfadname))
                                            File.Delete(Projektpfadname)
                                            Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                                            Globale_Objekte.Projektname = "" 'Temporäre Datei löschen, da sonst die derzeit geöffnete Datenbank erneut entsteht
                                            Projekte_auflisten()
                                            GridProjekte.Focus()
                                            _Vorwahl_Dateiname = ""
                                            _Auftragsnummern_Wahl_Zwingen = True
                                        End If

                                    Else    'alle anderen Projekte löschen
                                        BACKUP_Projekt_löschen(Path.GetFileNameWithoutExtension(Projektpfadname))
                                        File.Delete(Projektpfadname)
                                        ZähleLöschungen += 1
                                    End If
                                End If
                            Catch ex As Exception
                                ' Errors are only written to the log (third argument False), so
                                ' the loop continues with the next name and the failed project is
                                ' not counted.
                                Fehler_Log_Datei_schreiben(ex, "Fehler beim Löschen des Projektes '" & Projektnamen_zum_Löschen(i) & "'!", False)
                            End Try
                        Next i
                        ' Every path through the loop ends here, so the form is always enabled
                        ' again before the summary.
                        Me.Enabled = True   'Löschschleife abgeschlossen, das Form kann wieder entsperrt werden

                        'Meldung anzeigen
                        If ZähleLöschungen = 1 Then
                            ' The singular wording is used only when exactly one project was
                            ' deleted.
                            Messagebox_mit_Standardbuttons_anzeigen("Ein Projekt gelöscht.",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                        Else
                            ' Every other count uses the plural form, including 0, which gives "0
                            ' Projekte gelöscht.".
                            Messagebox_mit_Standardbuttons_anzeigen(ZähleLöschungen & " Projekte gelöscht.",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                        End If

                        ' Multi mode is switched off before relisting, so the rebuilt grid is in
                        ' single mode.
                        GridBerechnungsdateien_Multi_Löschmodus(False)
                        Projekte_auflisten()
                    End If
                End If
            End If


            ' Reached by every path of the handler except the early Exit Sub cases, which set
            ' focus themselves or skip it.
            GridProjekte.Focus()

        End If
    End Sub 'Projektname_löschen

    ''' <summary>
    ''' The save button has no logic of its own and delegates entirely to Projekt_ausgewählt.
    ''' </summary>
    Private Sub cmdSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpeichern.Click
        Projekt_ausgewählt()
    End Sub


    ''' <summary>
    ''' A project that is not open is renamed by copy and delete. For the open project, its
    ''' temporary database is written back first, then renamed, then a new temporary copy is created
    ''' and opened under the new name.
    ''' </summary>
    Private Sub cmdProjekt_umbenennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjekt_umbenennen.Click
        '-------------------------------------------------------------------------------------------------------
        ' Projektnamen umbenennen
        '-------------------------------------------------------------------------------------------------------
        If _mySplash IsNot Nothing AndAlso _mySplash.IsDisposed = False Then

        Else

            Dim strProjektname_vorher, strProjektname_nachher As String

            ' Despite the variable names, strProjektname_vorher holds the full .db path, and
            ' strProjektname_nachher becomes a full path too once it passes the checks.
            strProjektname_vorher = In_Grid_Gewähltes_Projekt(True)
            If strProjektname_vorher <> "" Then

                Dim Projektname As String = In_Grid_Gewähltes_Projekt(False)
                If Projektname <> Globale_Objekte.Projektname Then

                    strProjektname_nachher = Inputbox("'" & Projektname & "' umbenennen in:", True, Projektname)

                    ' In this branch the name check runs before the empty and unchanged tests; any
                    ' rejected name shows a message and leaves the file as it is.
                    If Not NorbeTia.Basis.Funktionen.ist_gültiger_Dateiname(strProjektname_nachher) Then
                        Messagebox_mit_Standardbuttons_anzeigen("Der neue Projektname enthält unzulässige Zeichen!" & Environment.NewLine & Environment.NewLine & "Der Dateiname wird nicht geändert.",
                                                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                        GridProjekte.Focus()
                        Exit Sub
                    End If

                    ' Empty input or the same name does nothing, apart from the final focus.
                    If strProjektname_nachher <> "" AndAlso strProjektname_nachher <> Projektname Then

                        ' Example: input "Neu" becomes DatenPfad\Neu.db.
                        strProjektname_nachher = Path.Combine(DatenPfad, strProjektname_nachher & ".db")

                        ' An existing target is refused with a message; File.Copy with overwrite
                        ' False would throw in that case anyway.
                        If Not File.Exists(strProjektname_nachher) Then
                            ' Copying before deleting means that if the copy throws, the original
                            ' file is still there.
                            File.Copy(strProjektname_vorher, strProjektname_nachher, False)
                            File.Delete(strProjektname_vorher)

                            ' Receives full paths; Umbenennen_Fotopfad_anpassen reduces them to
                            ' names without extension itself.
                            Umbenennen_Fotopfad_anpassen(strProjektname_vorher, strProjektname_nachher)

                            Projekte_auflisten()
                        Else
                            Messagebox_mit_Standardbuttons_anzeigen("Projekt '" & strProjektname_nachher & "' ist bereits vorhanden!" & Environment.NewLine & Environment.NewLine & "Der Dateiname wird nicht geändert.",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                        End If
                    End If
                Else
                    'umbenennen eines momentan offenen Projektes
                    'vorher: temporäre Datenbank in Hauptdatei zurückspielen 
                    'dann Hauptdatei umbenennen 
                    'dann neuen Namen anzeigen
                    strProjektname_nachher = Inputbox("'" & Projektname & "' umbenennen in:", True, Projektname)

                    ' For the open project, the empty and unchanged tests come before the
                    ' file-name check.
                    If strProjektname_nachher <> "" AndAlso strProjektname_nachher <> Projektname Then

                        If Not NorbeTia.Basis.Funktionen.ist_gültiger_Dateiname(strProjektname_nachher) Then
                            Messagebox_mit_Standardbuttons_anzeigen("Der neue Projektname enthält unzulässige Zeichen!" & Environment.NewLine & Environment.NewLine & "Der Dateiname wird nicht geändert.",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                            GridProjekte.Focus()
                            Exit Sub
                        End If

                        strProjektname_nachher = Path.Combine(DatenPfad, strProjektname_nachher & ".db")

                        If Not File.Exists(strProjektname_nachher) Then
                            ' The working copy must be written back into the main file before
                            ' copying, otherwise the renamed file would lack the latest changes;
                            ' if that fails, nothing is renamed.
                            If Globale_Objekte.SQL_Datenbank.Temporärdatei_zurückspielen() = False Then
                                Messagebox_mit_Standardbuttons_anzeigen("Die temporäre Arbeitsdatei konnte nicht zurückgespielt werden!" & Environment.NewLine & "Umbenennen wird abgebrochen.",
                                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                                Exit Sub
                            End If

                            ' From here the main file now holds the current data, so copying and
                            ' deleting it is the same as in the branch for a project that is not
                            ' open.
                            File.Copy(strProjektname_vorher, strProjektname_nachher, False)
                            File.Delete(strProjektname_vorher)

                            Umbenennen_Fotopfad_anpassen(strProjektname_vorher, strProjektname_nachher)

                            ' The old temporary database is deleted only after the renamed main
                            ' file exists.
                            Globale_Objekte.SQL_Datenbank.Temporärdatei_Löschen()
                            Projekte_auflisten()

                            myfrmMain.Setze_Datenbanknamen(strProjektname_nachher)
                            Datenbank_Projekt_Pfad = strProjektname_nachher
                            ' The new temporary name is derived from the last "."; example:
                            ' "...\Neu.db" gives "...\Neu_tmp.db".
                            TempDateiname = strProjektname_nachher.Substring(0, strProjektname_nachher.LastIndexOf(".")) & "_tmp.db"

                            ' Write protection is removed and the renamed file is copied over
                            ' Datenbank_Temporär_Pfad (overwrite True), and the database is then
                            ' initialised on that copy.
                            If File.Exists(strProjektname_nachher) Then
                                RemoveWriteProtection(strProjektname_nachher)
                                File.Copy(strProjektname_nachher, Datenbank_Temporär_Pfad, True)
                            End If
                            Globale_Objekte.SQL_Datenbank.Init_Datenbank(Datenbank_Temporär_Pfad, Nothing, Nothing, True)

                            ' FileInfo is used only to strip the folder. Example: TempDateiname
                            ' becomes "Neu_tmp.db", and cutting the 7 characters of "_tmp.db"
                            ' gives Projektname "Neu".
                            Dim DI_Temp As New IO.FileInfo(TempDateiname)
                            TempDateiname = DI_Temp.Name
                            Globale_Objekte.Projektname = DI_Temp.Name.Substring(0, DI_Temp.Name.Length - "_tmp.db".Length)
                            ' Refreshes the project display so it shows the new name.
                            Aktualisiere_Projektinfo()

                        Else
                            Messagebox_mit_Standardbuttons_anzeigen("Projekt '" & strProjektname_nachher & "' ist bereits vorhanden!" & Environment.NewLine & Environment.NewLine & "Der Dateiname wird nicht geändert.",
                                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
                        End If
                    End If
                End If
            End If

            GridProjekte.Focus()

        End If
    End Sub


    ''' <summary>
    ''' Accepts paths or names for the old and new project. Files in FotoPfad\&lt;old name&gt; that
    ''' start with "M-" or "P-", contain the old name and have at least three "_" parts get the new
    ''' name. Example: "M-Alt_Bau_7_2.jpg" renamed from "Alt_Bau" to "Neu" splits into M-Alt, Bau,
    ''' 7, 2; only the last two are kept, giving "M-Neu_7_2.jpg". Then the folder itself is renamed.
    ''' </summary>
    Private Shared Sub Umbenennen_Fotopfad_anpassen(Projektname_alt As String, Projektname_neu As String)
        Try
            Projektname_alt = Path.GetFileNameWithoutExtension(Projektname_alt)
            Projektname_neu = Path.GetFileNameWithoutExtension(Projektname_neu)

            Dim FotoPfadName As String = Path.Combine(FotoPfad, Projektname_alt)
            If Directory.Exists(FotoPfadName) Then

                For Each FotoDatei In Directory.GetFiles(FotoPfadName)
                    Dim FotoDateiname As String = Path.GetFileName(FotoDatei)

                    ' The check for the old name is case-sensitive, while the M-/P- prefix check
                    ' is not, because of ToUpper.
                    If FotoDateiname.Contains(Projektname_alt) Then
                        If FotoDateiname.ToUpper.StartsWith("M-") OrElse FotoDateiname.ToUpper.StartsWith("P-") Then
                            Dim PNR_Dateiname As String = Path.GetFileNameWithoutExtension(FotoDatei)
                            Dim Teile() As String = Split(PNR_Dateiname, "_")    'Unterscheidung der zwei Formate
                            ' Names with fewer than three parts do not match the expected pattern
                            ' and keep their name.
                            If Teile.Length >= 3 Then
                                Dim Neuer_Dateiname As String
                                Neuer_Dateiname = If(FotoDateiname.ToUpper.StartsWith("M-"), "M-", "P-")
                                Neuer_Dateiname = Neuer_Dateiname & Projektname_neu & "_"
                                Neuer_Dateiname = Neuer_Dateiname & Teile(Teile.Length - 2) & "_"
                                Neuer_Dateiname = Neuer_Dateiname & Teile(Teile.Length - 1)
                                Neuer_Dateiname = Path.ChangeExtension(Neuer_Dateiname, Path.GetExtension(FotoDateiname))

                                ' RenameFile takes only the new file name, so the file stays in
                                ' the same folder.
                                My.Computer.FileSystem.RenameFile(FotoDatei, Neuer_Dateiname)
                            End If
                        End If
                    End If

                Next

                ' The folder is renamed after its files and is also renamed when some files kept
                ' their old names; the new name is again a name only, not a path.
                My.Computer.FileSystem.RenameDirectory(FotoPfadName, Projektname_neu)

            End If

        Catch ex As Exception
            ' By this point the database has already been renamed and is not reverted; the message
            ' asks the user to adjust the photo folder by hand.
            Fehlerdialog(ex, "Fehler bei der Umbenennung des Foto-Pfades, bitte ggf. per Hand anpassen!")
        End Try

    End Sub

    ''' <summary>
    ''' Takes a .db path, removes the extension and looks for FotoPfad\&lt;name&gt;. A missing
    ''' folder needs nothing, an empty folder is deleted without asking, and a folder containing
    ''' files is deleted only after the user answers Yes.
    ''' </summary>
    Private Shared Sub Löschen_Fotopfad_prüfen(Projektname As String)
        Try
            Projektname = Path.GetFileNameWithoutExtension(Projektname)
            Dim FotoPfadName As String = Path.Combine(FotoPfad, Projektname)
            If Directory.Exists(FotoPfadName) = False Then Exit Sub

            If Directory.GetFiles(FotoPfadName).Count > 0 Then
                If Messagebox_mit_Standardbuttons_anzeigen("Fotoverzeichnis zum Projekt '" & Projektname & "' ebenfalls löschen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> MsgBoxResult.Yes Then Exit Sub
            End If

            ' DeleteAllContents also removes any subfolders and their files.
            My.Computer.FileSystem.DeleteDirectory(FotoPfadName, FileIO.DeleteDirectoryOption.DeleteAllContents)

        Catch ex As Exception
            Fehlerdialog(ex, "Fehler beim Löschen des Foto-Pfades!")
        End Try

    End Sub


    ''' <summary>
    ''' Column 0 holds the tick boxes and is not sortable. A new column starts ascending and
    ''' clicking the same column again flips the direction. Example: clicking column 2 twice sorts
    ''' it ascending, then descending.
    ''' </summary>
    Private Sub GridProjekte_HeaderClick(sender As Object, e As CellEventArgs) Handles GridProjekte.HeaderClick
        If e.Cell Is Nothing Then Exit Sub
        If e.Cell.ColumnIndex = 0 Then Exit Sub

        If _Sortierung_nach_Spaltennr <> e.Cell.ColumnIndex Then
            _Sortierung_nach_Spaltennr = e.Cell.ColumnIndex
            _Sortierung_aufsteigend = True
        Else
            _Sortierung_aufsteigend = Not _Sortierung_aufsteigend
        End If

        ' The list is rebuilt so the changed sort column or direction takes effect.
        Projekte_auflisten()
    End Sub

    ''' <summary>
    ''' The close button reuses the order-number cancel handler, passing that handler's button as
    ''' the sender.
    ''' </summary>
    Private Sub cmdSchließen_Click(sender As System.Object, e As System.EventArgs) Handles cmdSchließen.Click
        cmdAuftragsnr_Abbrechen_Click(cmdAuftragsnr_Abbrechen, New System.EventArgs)
    End Sub 'cmdSchließen_Click

    ''' <summary>
    ''' A position is shown only if the antenna object exists, reports a connection and has a
    ''' current position; otherwise Position stays Nothing and a hint is shown.
    ''' </summary>
    Private Sub cmdGPS_Position_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGPS_Position.Click

        Dim Position As frmGPS_Messung.PNR_gemittelte_Koordinaten = Nothing
        If GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden AndAlso GPS_Position_aktuell IsNot Nothing Then
            Position = New frmGPS_Messung.PNR_gemittelte_Koordinaten
            Position.X = GPS_Position_aktuell.X
            Position.Y = GPS_Position_aktuell.Y
            Position.Z = GPS_Position_aktuell.Z
        End If

        If Position Is Nothing Then
            Messagebox_mit_Standardbuttons_anzeigen("Keine aktuelle GPS-Position verfügbar (Datenspeicher)!",
                                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None)
        Else

            ' Shows Y before X, each rounded to three decimals, e.g. 5432100.1234 is shown as
            ' "5432100.123"; only OK opens the graphic through Grafik_aufrufen(True).
            If Messagebox_mit_Standardbuttons_anzeigen("GPS-Position (Datenspeicher):" & Environment.NewLine & Environment.NewLine &
                                                       "Y: " & Position.Y.ToString("0.000") & Environment.NewLine &
                                                       "X: " & Position.X.ToString("0.000") & Environment.NewLine &
                                                       "Z: " & Position.Z.ToString("0.000") &
                                                       Environment.NewLine & Environment.NewLine & "Position in Grafik anzeigen?",
                                                       MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Ok Then

                Grafik_aufrufen(True)

            End If
        End If

    End Sub

#End Region

#Region "Ausgewählte Datei-Objekte 'Projektdateien' anzeigen"

    ''' <summary>
    ''' Draws enlarged check boxes in column 0, the column multi mode reads as "True" or not.
    ''' </summary>
    Private Sub GridProjekte_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GridProjekte.Paint
        SmartGrid_Paint_LargeCheckbox(DirectCast(sender, Renvaren.Controls.SmartGrid.SmartGrid), 0, e)
    End Sub

#End Region

End Class
