' Handles an export request from a request XML file and prepares the data it is based on.
' Datenaustausch_Geo8_Export_Request2_Projektdaten_verarbeiten rebuilds the shared dataset
' _Geo8_Export_TreeDataset through Export_Projekt_Dataset_initialisieren, loads the request into
' it and exports each selected project's points and measurement batches. It then writes the list
' of produced files to the response file. Export_bearbeitete_Projekte_ermitteln fills the same
' dataset from the open project database and from other .db files in DatenPfad, preselecting
' batches edited within a given number of days. Farbe_zu_GST maps an accuracy-level code to a
' color from INI settings, loading the settings once into shared lists and caching each answer.
Imports System.IO
Imports System.Threading
Imports NorbeTia.Basis
Imports NorbeTia.Sharp
Imports NorbeTia.Tachymeter
Imports NorbeTia.GNSS
Imports NorbeTia.Formeln
Imports NorbeTia.Schnittstellen
Imports System.Data.SQLite

Partial Public NotInheritable Class Funktionen

#Region "Datenaustausch - Bearbeitung / Änderung des Aufbaus"

#Region "Geo8-Export"
''' <summary>
''' Reads the request file into the PROJEKTE/MESSSTAPEL dataset, exports every checked project and
''' batch, and writes the list of export file paths to _Dateiname_Response. Any error in that part
''' is shown in a dialog instead of being thrown. A progress control passed in by the caller is
''' reused and left running; otherwise one is created and disposed here.
''' </summary>
Public Shared Sub Datenaustausch_Geo8_Export_Request2_Projektdaten_verarbeiten(ParentForm As Form,
                                                                              Optional ctrlProgress As ctrlBitteWarten = Nothing)

    ' True only when this method created the progress control, so that only a control it owns is
    ' stopped and disposed at the end.
    Dim ProgressSelbstErzeugt As Boolean

    If ctrlProgress Is Nothing Then
        ProgressSelbstErzeugt = True
        ctrlProgress = New ctrlBitteWarten
        ' Starts with one step in marquee mode, because the number of items to export is not known
        ' until the request has been read.
        ctrlProgress.Starten(ParentForm, 1, "exportiere Daten", "Bitte warten...", False, False)
        ctrlProgress.Start_Marquee(False)
    End If

    ctrlProgress.itmInfotext.Label = "exportiere XML-Daten..."
    Application.DoEvents()

    Datum_aktualisieren_ImEx()

    ' Pauses the UI thread for one second and then lets queued window messages run before the
    ' request file is touched.
    Thread.Sleep(1000)
    Application.DoEvents()

    'warten, bis die Anfragedatei freigegeben ist
    NorbeTia.Basis.Funktionen.FileInUse_WaitForUnlock(_Dateiname_Request_2, 60000, 500)

    Try

        Application.DoEvents()
        ' The dataset must be rebuilt first so that its tables, column order and the
        ' REL_LEVEL0_LEVEL1 relation exist before ReadXml. GetChildRows and the ItemArray indexes
        ' below depend on them.
        Export_Projekt_Dataset_initialisieren()
        Application.DoEvents()
        ' Loads the request's rows into the existing PROJEKTE and MESSSTAPEL tables. Column 0 is
        ' GEWAEHLT (the checked flag) and column 2 is BEZEICHNUNG (the project name).
        _Geo8_Export_TreeDataset.ReadXml(_Dateiname_Request_2)
        Application.DoEvents()

        ' Collects the path returned by each export call, in export order. This list becomes the
        ' response.
        Dim ListeExportdateien As New List(Of String)
        Dim AnzahlProjekte As Integer = 0
        Dim AnzahlMessstapel As Integer = 0

        'gewählte Projekte und Meßstapel zählen
        For j = 0 To _Geo8_Export_TreeDataset.Tables(0).Rows.Count - 1

            ' A project row counts only when its GEWAEHLT flag is set. Its batches are counted
            ' separately below, even if the project itself is unchecked.
            If _Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(0) = True Then
                AnzahlProjekte += 1
            End If

            ' Child rows come through the PROJEKTE.ID to MESSSTAPEL.ID_PROJEKT relation, so only
            ' batches whose ID_PROJEKT equals this project's ID are looked at.
            If _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1").Length > 0 Then
                For k = 0 To _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1").Length - 1
                    If _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1")(k).ItemArray(0) = True Then
                        AnzahlMessstapel += 1
                    End If
                Next
            End If

        Next

        Application.DoEvents()

        ' The progress control is switched to stepped mode only when more than one item is
        ' exported. For example, 1 project plus 3 batches gives 4 steps. With a single item the
        ' marquee keeps running and PerformStep has no visible range to fill.
        If AnzahlProjekte + AnzahlMessstapel > 1 Then
            ctrlProgress.Stop_Marquee()
            ' Restarts the control with the new step count while keeping its current title and
            ' info text.
            ctrlProgress.Starten(ParentForm, AnzahlProjekte + AnzahlMessstapel, ctrlProgress.itmTitel.Label, ctrlProgress.itmInfotext.Label, False, False)
        End If

        Application.DoEvents()

        For j = 0 To _Geo8_Export_TreeDataset.Tables(0).Rows.Count - 1

            'Punktdaten des Projektes
            If _Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(0) = True Then
                ' Shows the project name from column 2 while that project's point data is
                ' exported.
                ctrlProgress.itmInfotext.Label = "exportiere Punkte (" & _Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(2) & ")"
                Application.DoEvents()

                ' Exports the project's point data and adds the returned file path. The project
                ' name from BEZEICHNUNG is the only project-specific argument.
                ListeExportdateien.Add(Datenaustausch.Geo8.Export_Projekt_Punktdaten_über_XML(CStr(_Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(2)), ""))

                ctrlProgress.PerformStep(1)
            End If

            'Meßstapel des Projektes
            If _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1").Length > 0 Then

                ' Stays True only until the first checked batch of this project has been exported,
                ' so that the export call can treat the first batch of each project differently.
                Dim ErsterMessstapel As Boolean = True

                For k = 0 To _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1").Length - 1
                    ' The batch number is the row's position among all child rows (k + 1), not its
                    ' position among the checked ones. If the 1st and 3rd of three batches are
                    ' checked, numbers 1 and 3 are exported.
                    If _Geo8_Export_TreeDataset.Tables(0).Rows(j).GetChildRows("REL_LEVEL0_LEVEL1")(k).ItemArray(0) = True Then
                        ' Formats the position with two digits for the label: k = 0 gives ".M01"
                        ' and k = 11 gives ".M12".
                        ctrlProgress.itmInfotext.Label = "exportiere .M" & (k + 1).ToString("00") & " (" & _Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(2) & ")"
                        Application.DoEvents()

                        ' Exports one batch, identified by project name and position number, and
                        ' adds the returned file path.
                        ListeExportdateien.Add(Datenaustausch.Geo8.Export_Meßstapel_über_XML(CStr(_Geo8_Export_TreeDataset.Tables(0).Rows(j).ItemArray(2)),
                                                                                             (k + 1).ToString,
                                                                                             "",
                                                                                             ErsterMessstapel,
                                                                                             True))

                        ctrlProgress.PerformStep(1)
                        ' Cleared only after a checked batch has been exported, so unchecked
                        ' batches before it do not use up the first-batch flag.
                        ErsterMessstapel = False
                    End If
                Next

            End If

        Next

        ' A control supplied by the caller is put back into marquee mode so the caller can keep
        ' using it after this export.
        If Not ProgressSelbstErzeugt Then
            ctrlProgress.Start_Marquee(True)
        End If

        'Liste der erzeugten Dateien als Antwort schreiben
        Dim SerialisierungsFehler As Exception = Nothing
        ' Writes the collected file paths as XML to the response file. Serialization problems are
        ' returned through the out parameter rather than thrown.
        NorbeTia.Basis.Funktionen.SerialisiereObjekt_XML(ListeExportdateien, _Dateiname_Response, SerialisierungsFehler)
        ' Rethrows a serialization error so that the outer handler shows it; the request file is
        ' then not deleted.
        If SerialisierungsFehler IsNot Nothing Then Throw SerialisierungsFehler

        Try
            ' Removes the processed request file. Failure to delete it is ignored, and the
            ' response has already been written by then.
            File.Delete(_Dateiname_Request_2)
        Catch ex2 As Exception
        End Try

    Catch ex As Exception
        ' Any failure while reading the request or exporting ends processing. Files exported
        ' before the failure stay on disk, but no response list is written for them.
        Fehlerdialog(ex, "Fehler bei der Verarbeitung der GEO8 - Anfrage!")
    End Try

    ' Only a control created at the start of this method is stopped and disposed; a caller's
    ' control stays alive.
    If ProgressSelbstErzeugt Then
        ctrlProgress.Stoppen()
        ctrlProgress.Dispose()
    End If

End Sub
#End Region

#Region "Dataset"

#Region "Dataset - Export-Dateiname angeben"

#End Region

    ''' <summary>
    ''' Rebuilds the selection dataset from two sources. The first is the currently open project (ID
    ''' 0), read through the global SQL access object. The second is every other .db file in
    ''' DatenPfad changed within the last seit_n_Tagen days, read with its own SQLite connection
    ''' (IDs 1, 2, …). Each batch row's GEWAEHLT flag is preset by comparing its last edit day with
    ''' today minus seit_n_Tagen.
    ''' </summary>
    Private Shared Sub Export_bearbeitete_Projekte_ermitteln(seit_n_Tagen As Integer)

        Dim Bearbeitungsdatum As Date ' Date
        Dim Endedatum As Date

        Dim DatumTest As Date

        Dim Dateien_gefiltert As List(Of String)

        Dim BerechnungsdateiName As String
        Dim BerechnungsdateiÜbertragungsdatum As DateTime

        Dim ListeDateien As String()
        Dim ListeDateien_Projekt As List(Of System.IO.FileInfo)


        ' Formats Now as a day-only string and converts it back to a Date, so Endedatum is today
        ' at midnight and day differences are not affected by the current time.
        Endedatum = Now.ToString("dd.MM.yyyy")

        ' Starts from an empty dataset with the PROJEKTE/MESSSTAPEL schema and relation, so rows
        ' from an earlier run do not remain.
        Export_Projekt_Dataset_initialisieren()

        'Projektname - Name des letzten geöffneten Projektes

        'Tabelle PROJEKTE in _Dataset als Zeile hinzufügen
        'für das Hauptprojekt
        '1 Zeile für das Hauptprojekt einfügen

        If Projektname <> "" Then
            ' The current project is listed only when the global connection exists and is open.
            ' Otherwise only the other project files below are listed.
            If Not Globale_Objekte.SQL_Datenbank.SQL_Connection Is Nothing AndAlso Globale_Objekte.SQL_Datenbank.SQL_Connection.State = ConnectionState.Open Then

                ' The current project always gets ID 0 and is checked. Other project files get IDs
                ' from 1 upward, so the relation's unique project ID is never repeated.
                _Geo8_Export_TreeDataset.Tables("PROJEKTE").Rows.Add(New Object() {True,
                                                                                      0,
                                                                                      Projektname})

                Dim mUnterindexliste As List(Of String)

                ' Each index identifies one calculation file (batch) of the open project.
                mUnterindexliste = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes()

                For j = 0 To mUnterindexliste.Count - 1

                    ' Calculation files without any calculations get no batch row, but their list
                    ' position j still counts toward the IDs and M numbers of later batches.
                    If Globale_Objekte.SQL_Datenbankzugriff.getBerechnungenAnzahl(mUnterindexliste(j)) <> 0 Then


                        'Meßstapelnummer

                        'Messtapeldatum hernehmen
                        Bearbeitungsdatum = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdatei_jüngstes_Datum(mUnterindexliste(j))

                        BerechnungsdateiName = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiname(mUnterindexliste(j))

                        BerechnungsdateiÜbertragungsdatum = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdatei_Übertragungsdatum(
                                                        mUnterindexliste(j)
                                                        )


                        ' The first value preselects the batch. DateDiff counts whole days from
                        ' (today - seit_n_Tagen) to the day of the last edit. With today as day 10
                        ' and seit_n_Tagen = 7 the limit is day 3: an edit on day 3 gives 0 and is
                        ' checked, an edit on day 2 gives -1 and is not. The label pads j + 1 to
                        ' two digits, so j = 0 gives "M01".
                        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Rows.Add(New Object() {
                                                                                            (DateDiff(DateInterval.Day, Endedatum.AddDays(-seit_n_Tagen), Bearbeitungsdatum.Date) >= 0),
                                                                                            j + 1,
                                                                                            0,
                                                                                             "M" & (j + 1).ToString.PadLeft(2, "0"c),
                                                                                             Bearbeitungsdatum.ToString("dd.MM.yyyy HH:mm"),
                                                                                             BerechnungsdateiName,
                                                                                             BerechnungsdateiÜbertragungsdatum
                                                                                             })


                    End If
                Next

            End If
        End If

        'jetzt direkt die Projekte in den .db - Dateien ermitteln
        Dim DateiListe_Projekt As New List(Of String)

        ' Lists only files directly in DatenPfad with the .db extension.
        ListeDateien = Directory.GetFiles(DatenPfad,
                                                "*.db")


        ListeDateien_Projekt = New List(Of System.IO.FileInfo)

        For j = 0 To ListeDateien.Length - 1
            ListeDateien_Projekt.Add(New System.IO.FileInfo(
                                        ListeDateien(j))
                                     )
        Next

        ' The lambda's parameters are named in reverse (f2, f1) and f1 is compared with f2. This
        ' reverses the usual order, so the most recently written file comes first.
        ListeDateien_Projekt.Sort(
            Function(f2, f1) f1.LastWriteTime.CompareTo(f2.LastWriteTime)
            )

        '*************************************************************************
        'absteigend nach Änderungsdatum sortieren (das jüngste zu oberste)
        '*************************************************************************

        'nur die im Zeitraum geänderten Projektdateien übernehmen
        For j = 0 To ListeDateien_Projekt.Count - 1

            ' Temporary databases are skipped, and so is the current project's file, because that
            ' project was already added from the open connection.
            If ListeDateien_Projekt(j).Name.EndsWith(
                "_tmp.db") OrElse ListeDateien_Projekt(j).Name = Projektname & ".db" Then
                'Datei enthält temporäre Daten
            Else
                ' Reduces the file's write time to a day, as was done for Endedatum, so the
                ' comparison below works in whole days.
                DatumTest = ListeDateien_Projekt(j).LastWriteTime.ToString("dd.MM.yyyy")

                ' Uses the same day-threshold rule as the batch preselection. Here the file's
                ' write time decides whether the project is listed at all.
                If DateDiff(DateInterval.Day, Endedatum.AddDays(-seit_n_Tagen), DatumTest) >= 0 Then
                    ' Strips the three characters of ".db" to get the project name; "Bau.db" gives
                    ' "Bau".
                    DateiListe_Projekt.Add(ListeDateien_Projekt(j).Name.Substring(0, ListeDateien_Projekt(j).Name.Length - 3))
                End If
            End If

        Next

        'jetzt für jede Projekt-datei die notwendigen Daten in der PROJEKTE-Tabelle hinzufügen

        'Projekte
        If DateiListe_Projekt.Count > 0 Then
            For p = 0 To DateiListe_Projekt.Count - 1

                ' These four lists are filled in step, one entry per kept batch, and are read
                ' later with a shared index.
                Dateien_gefiltert = New List(Of String)
                Dim Bearbeitungsdaten As New List(Of DateTime)
                Dim hProjektnamen As New List(Of String)
                Dim hÜbertragungsdaten As New List(Of DateTime)

                Dim st_db_Projekte As String

                Dim sp_sql As String

                ' Rebuilds the full path from the stripped name, which is later used as the
                ' project's BEZEICHNUNG.
                st_db_Projekte = IO.Path.Combine(DatenPfad, DateiListe_Projekt(p) & ".db")

                Try
                    Dim fi As FileInfo = New FileInfo(st_db_Projekte)
                    ' Zero-length files are not opened, so they produce no project row.
                    If fi.Length <> 0 Then

                        ' Opens the file as a SQLite version 3 database. The Using block closes
                        ' the connection after this file's batches have been read.
                        Using DB_connection As New System.Data.SQLite.SQLiteConnection(
                                                "Data Source=" & st_db_Projekte & ";Version=3;")

                            DB_connection.Open()

                            Dim SQLDatum As Date

                            Dim SQLNamenText As String

                            'Alle Datensätze lesen
                            Try

                                ' Lists each distinct batch key once. CAST to integer sorts
                                ' numeric keys as numbers, so "2" comes before "10".
                                sp_sql = "SELECT DISTINCT(DATEI) FROM BERECHNUNGEN ORDER BY CAST(DATEI AS INTEGER)"

                                Using command = New SQLiteCommand(sp_sql,
                                                              DB_connection)
                                    Using reader = command.ExecuteReader

                                        ' Each distinct batch key is checked for live records, and
                                        ' then its date, name and transfer date are read.
                                        While reader.Read

                                            'Meßstapelnummer

                                            'Anzahl der nicht gelöschten Datensätze
                                            Dim mAnzahl_gülltige_Datensätze As Integer = -1


                                            ' Reads all records of this batch and counts those not
                                            ' marked as deleted.
                                            Using sqlcmd As New SQLiteCommand("SELECT * FROM BERECHNUNGEN WHERE LOWER(DATEI) = @DATEI", DB_connection)
                                                ' The key is lowercased and trimmed to match
                                                ' LOWER(DATEI) in the query.
                                                sqlcmd.Parameters.AddWithValue("@DATEI", reader.GetString(0).ToLower.Trim)

                                                Dim mIndex_GELÖSCHT As Integer

                                                Try

                                                    Using reader_BS As SQLiteDataReader = sqlcmd.ExecuteReader

                                                        ' The position of the deletion column is looked up
                                                        ' once per batch and then used for every row.
                                                        mIndex_GELÖSCHT = reader_BS.GetOrdinal("GELOESCHT")

                                                        While reader_BS.Read

                                                            If mIndex_GELÖSCHT > 0 Then
                                                                If reader_BS.GetInt32(CInt(mIndex_GELÖSCHT)) <> 1 Then
                                                                    mAnzahl_gülltige_Datensätze += 1
                                                                End If
                                                            Else
                                                                'kann eigentlich nur beim Updaten der Projekte passieren
                                                                mAnzahl_gülltige_Datensätze += 1

                                                            End If


                                                        End While

                                                    End Using

                                                Catch ex2 As Exception
                                                    ' A failed count is only logged. The batch then
                                                    ' keeps the count reached so far.
                                                    Fehler_Log_Datei_schreiben(ex2, "", False)
                                                End Try

                                            End Using

                                            If mAnzahl_gülltige_Datensätze > 0 Then
                                                'nur die gültigen Datensätze hinzufügen
                                                Dateien_gefiltert.Add(reader.GetString(0))


                                                ' The latest DATUM of the batch is its edit time. It
                                                ' sets the preselection and the shown date.
                                                Dim datum_sql As New SQLiteCommand("SELECT MAX(DATUM) FROM BERECHNUNGEN WHERE LOWER(DATEI) = @DATEI", DB_connection)
                                                datum_sql.Parameters.AddWithValue("@DATEI", reader.GetString(0).ToLower.Trim)

                                                Using datum_sql
                                                    Try
                                                        ' CDate converts the scalar. A NULL or unreadable
                                                        ' value throws and leads to the catch below.
                                                        SQLDatum = CDate(datum_sql.ExecuteScalar)

                                                        Bearbeitungsdaten.Add(SQLDatum)


                                                    Catch ex3 As Exception
                                                        Fehler_Log_Datei_schreiben(ex3, "", False)
                                                        ' When the date cannot be read, the batch just added
                                                        ' to Dateien_gefiltert is taken out again, so it gets
                                                        ' no date entry.
                                                        Dateien_gefiltert.RemoveAt(Dateien_gefiltert.Count - 1)
                                                        ' Skips the name and transfer-date steps for this
                                                        ' batch, so no entries are added to the other lists
                                                        ' for a batch that has been removed.
                                                        Continue While
                                                    End Try
                                                End Using

                                                'Projektname aus Berechnungen
                                                SQLNamenText = String.Empty

                                                ' The batch name comes from the BEMERKUNG column of
                                                ' the record whose TYP equals Integer.MinValue.
                                                Using Projektfeld As New SQLiteCommand("SELECT BEMERKUNG FROM BERECHNUNGEN WHERE TYP = " & CStr(Integer.MinValue) & " AND LOWER(DATEI) = @DATEI", DB_connection)
                                                    Projektfeld.Parameters.AddWithValue("@DATEI", reader.GetString(0).ToLower.Trim)

                                                    Try
                                                        ' ExecuteScalar returns Nothing when no such record
                                                        ' exists. The batch then gets an empty name without
                                                        ' an error.
                                                        SQLNamenText = Projektfeld.ExecuteScalar

                                                        hProjektnamen.Add(SQLNamenText)

                                                    Catch ex3 As Exception
                                                        Fehler_Log_Datei_schreiben(ex3, "", False)

                                                        ' Adds an empty name on failure so hProjektnamen
                                                        ' keeps one entry per kept batch.
                                                        hProjektnamen.Add(String.Empty)
                                                    End Try

                                                End Using

                                                '25.09.2024
                                                'Übertragungsdatum (nach ÜBERTRAGUNG)
                                                Try

                                                    ' Checks in the table's column list whether
                                                    ' BERECHNUNGEN has a UEBERTRAGUNGSDATUM column,
                                                    ' because project files without it must still be
                                                    ' listed.
                                                    Using cmd As New SQLiteCommand("SELECT COUNT(*) AS CNTREC FROM pragma_table_info(" & "'" & "BERECHNUNGEN" & "'" & ")" & " WHERE name=" & "'" & "UEBERTRAGUNGSDATUM" & "'", DB_connection)

                                                        If cmd.ExecuteScalar() > 0 Then

                                                            Using Übertragungsdatum_sql As New SQLiteCommand("SELECT UEBERTRAGUNGSDATUM FROM BERECHNUNGEN WHERE TYP = " & CStr(Integer.MinValue) & " AND LOWER(DATEI) = @DATEI", DB_connection)
                                                                Übertragungsdatum_sql.Parameters.AddWithValue("@DATEI", reader.GetString(0).ToLower.Trim)

                                                                Dim Ergebnis As Object = Übertragungsdatum_sql.ExecuteScalar()

                                                                ' A NULL transfer date is stored as the default
                                                                ' DateTime value. A text value is parsed with
                                                                ' DateFromString.
                                                                If Not IsDBNull(Ergebnis) Then
                                                                    hÜbertragungsdaten.Add(NorbeTia.Basis.Funktionen.DateFromString(CStr(Ergebnis)))
                                                                Else
                                                                    hÜbertragungsdaten.Add(Nothing)
                                                                End If

                                                            End Using

                                                        Else

                                                            'keine Spalte vorhanden
                                                            hÜbertragungsdaten.Add(Nothing)

                                                        End If

                                                    End Using

                                                Catch ex9 As Exception
                                                    Fehler_Log_Datei_schreiben(ex9, "", False)
                                                    ' Adds the default DateTime value on any error, so
                                                    ' hÜbertragungsdaten keeps one entry per kept batch.
                                                    hÜbertragungsdaten.Add(Nothing)
                                                End Try

                                            End If

                                        End While

                                    End Using

                                End Using

                            Catch ex2 As Exception
                                ' Query errors for one project file are logged and not rethrown,
                                ' so the remaining project files are still read.
                                Fehler_Log_Datei_schreiben(ex2, "Fehler bei der Ermittlung der letzten Bearbeitung des Projektes " & Chr(39) & st_db_Projekte & Chr(39) & "!", False)
                            End Try

                        End Using

                    End If
                Catch ex As Exception
                    ' Errors while opening the file are logged, and the loop continues with the
                    ' next project.
                    Fehler_Log_Datei_schreiben(ex, "Fehler bei der Ermittlung der letzten Bearbeitung des Projektes " & Chr(39) & st_db_Projekte & Chr(39) & " (Datenbank konnte nicht geöffnet werden)!", False)
                End Try

                '**************************************************************************
                'gültige Meßstapel in der Oberfläche eintragen
                '**************************************************************************
                If Dateien_gefiltert.Count > 0 Then

                    'Projektzeile eintragen
                    _Geo8_Export_TreeDataset.Tables("PROJEKTE").Rows.Add(New Object() {True,
                                                                                      p + 1,
                                                                                      DateiListe_Projekt(p)})

                    'abweichender Name aus BERECHNUNGEN
                    'zusätzlich als Bemerkung mitliefern


                    For j = 0 To Dateien_gefiltert.Count - 1
                        ' Bearbeitungsdaten, hProjektnamen and hÜbertragungsdaten are read with
                        ' the same index j as Dateien_gefiltert, so each list has to hold exactly one
                        ' entry per batch in Dateien_gefiltert and in the same order.
                        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Rows.Add(New Object() {
                                                                                            (DateDiff(DateInterval.Day, Endedatum.AddDays(-seit_n_Tagen), Bearbeitungsdaten(j).Date) >= 0),
                                                                                            j + 1,
                                                                                            p + 1,
                                                                                             "M" & (j + 1).ToString.PadLeft(2, "0"c),
                                                                                             Bearbeitungsdaten(j).ToString("dd.MM.yyyy HH:mm"),
                                                                                             hProjektnamen(j),
                                                                                             hÜbertragungsdaten(j)
                                                                                             })

                    Next

                End If

            Next
        End If


    End Sub


    ''' <summary>
    ''' Replaces the shared dataset with empty PROJEKTE and MESSSTAPEL tables. The order of the
    ''' columns added here is the order expected by the object arrays passed to Rows.Add and by
    ''' ItemArray(0) and ItemArray(2) in the request handler.
    ''' </summary>
    Private Shared Sub Export_Projekt_Dataset_initialisieren()

        ' A new instance is created rather than clearing the old one, so a fresh schema and
        ' relation apply each time.
        _Geo8_Export_TreeDataset = New DataSet

        _Geo8_Export_TreeDataset.Tables.Add("PROJEKTE")
        _Geo8_Export_TreeDataset.Tables("PROJEKTE").Columns.Add("GEWAEHLT", GetType(Boolean))
        _Geo8_Export_TreeDataset.Tables("PROJEKTE").Columns.Add("ID", GetType(Integer))
        _Geo8_Export_TreeDataset.Tables("PROJEKTE").Columns.Add("BEZEICHNUNG", GetType(String))

        _Geo8_Export_TreeDataset.Tables.Add("MESSSTAPEL")
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("GEWAEHLT", GetType(Boolean))
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("ID", GetType(Integer))
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("ID_PROJEKT", GetType(Integer))
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("BEZEICHNUNG", GetType(String))
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("BEARBEITUNGSDATUM", GetType(String))
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("NAME", GetType(String))
        ' UEBERTRAGUNGSDATUM is typed as Date here, while BEARBEITUNGSDATUM holds preformatted
        ' text.
        _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns.Add("UEBERTRAGUNGSDATUM", GetType(Date))

        ' Links each batch to its project by ID. Adding a DataRelation also creates by default a
        ' unique constraint on PROJEKTE.ID and a foreign key on MESSSTAPEL.ID_PROJEKT. A batch row
        ' whose project ID is missing, or a repeated project ID, is therefore rejected when the
        ' row is added.
        _Geo8_Export_TreeDataset.Relations.Add("REL_LEVEL0_LEVEL1", _Geo8_Export_TreeDataset.Tables("PROJEKTE").Columns("ID"), _Geo8_Export_TreeDataset.Tables("MESSSTAPEL").Columns("ID_PROJEKT"))


    End Sub

#End Region

#End Region

#Region "Farben für die Punkte"

    ''' <summary>
    ''' Holds the five colors from the INI file, in INI order. It stays Nothing until the first call
    ''' to Farbe_zu_GST with a non-empty code.
    ''' </summary>
    Private Shared _mögliche_Farben_GST As List(Of Color)
    ''' <summary>
    ''' Parallel to _mögliche_Farben_GST: the set at index j holds the codes that get the color at
    ''' index j.
    ''' </summary>
    Private Shared _mögliche_GSTs_je_Farbe As List(Of HashSet(Of String))

    ''' <summary>
    ''' Reads an INI value of the form "R,G,B" and returns that color; "255,0,0" gives red. Any
    ''' other number of parts, a part that is not a number, or a part outside 0–255 gives
    ''' Transparent.
    ''' </summary>
    Private Shared Function Farbe_aus_INI_Wert(INI_Wert As GEOINT_INI.INIWert) As Color

        Dim mSplit As String()

        mSplit = GEOINT_INI.INI_Wert_lesen(INI_Wert).Split(","c)

        If mSplit.Length = 3 Then

            Try

                ' CInt throws on text that is not a number and FromArgb throws on values outside
                ' 0–255; both are caught below.
                Return Drawing.Color.FromArgb(CInt(mSplit(0)), CInt(mSplit(1)), CInt(mSplit(2)))

            Catch ex As Exception
                Return Drawing.Color.Transparent
            End Try

        Else

            Return Drawing.Color.Transparent

        End If

    End Function

    ''' <summary>
    ''' Returns the color for an accuracy-level code. On the first call it loads the five colors and
    ''' their code sets from the INI file. Each code's result is then kept in _Farbe_zu_GST, so the
    ''' sets are searched only once per code. A null or empty code gives Transparent and is not
    ''' cached.
    ''' </summary>
    Public Shared Function Farbe_zu_GST(GST As String) As Color

        ' Preset to Transparent, which is the result when the code is empty, when no set contains
        ' it, or when an error occurs before a color is found.
        Farbe_zu_GST = Drawing.Color.Transparent

        Dim mGSTs As List(Of Auswahlhilfe.XML_Objekt)

        Dim mGSTs_zählen As List(Of String)

        Dim mGST_mögliche_Werte As String

        Dim mGSTs_werte_HashSet As HashSet(Of String)

        Dim mSplit As String()


        If Not String.IsNullOrEmpty(GST) Then

            Try

                'Farben und zugehörige Genauigkeitsstufen einmalig aus der INI-Datei lesen
                If _mögliche_Farben_GST Is Nothing Then

                    _mögliche_Farben_GST = New List(Of Color)

                    _mögliche_Farben_GST.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.GST_Farbe1))
                    _mögliche_Farben_GST.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.GST_Farbe2))
                    _mögliche_Farben_GST.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.GST_Farbe3))
                    _mögliche_Farben_GST.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.GST_Farbe4))
                    _mögliche_Farben_GST.Add(Farbe_aus_INI_Wert(GEOINT_INI.INIWert.GST_Farbe5))


                    ' The known accuracy-level entries supply the codes that ranges in the INI
                    ' values are expanded against.
                    mGSTs = Funktionen_Auswahlhilfe.XML_Liste_zu_Typ(Funktionen_Auswahlhilfe.Typ.Genauigkeitsstufe)

                    mGSTs_zählen = New List(Of String)

                    For j = 0 To mGSTs.Count - 1
                        mGSTs_zählen.Add(mGSTs(j).Kennung)
                    Next

                    _mögliche_GSTs_je_Farbe = New List(Of HashSet(Of String))

                    Dim mGSTs_temp As String = ""

                    ' Reads the value list for each of the five colors in turn. The set built in
                    ' pass j lands at index j - 1, next to the matching color.
                    For j = 1 To 5

                        Select Case j
                            Case 1
                                mGSTs_temp = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GST_Farbe1_Werte)
                            Case 2
                                mGSTs_temp = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GST_Farbe2_Werte)
                            Case 3
                                mGSTs_temp = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GST_Farbe3_Werte)
                            Case 4
                                mGSTs_temp = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GST_Farbe4_Werte)
                            Case 5
                                mGSTs_temp = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GST_Farbe5_Werte)

                        End Select


                        'Liste mit bestehenden Arrays von GST
                        mGSTs_werte_HashSet = New HashSet(Of String)

                        ' A value list is comma-separated. Each part is either a single code or a
                        ' range such as "3-7".
                        mSplit = mGSTs_temp.Split(","c)

                        For Each mGST_mögliche_Werte In mSplit

                            mGST_mögliche_Werte = mGST_mögliche_Werte.Trim

                            If Not String.IsNullOrEmpty(mGST_mögliche_Werte) Then

                                'Bereiche auflösen
                                If mGST_mögliche_Werte.Length > 1 AndAlso mGST_mögliche_Werte.IndexOf("-") > 0 _
                                    AndAlso mGST_mögliche_Werte.IndexOf("-") < mGST_mögliche_Werte.Length - 1 Then

                                    'der Bereich
                                    Dim bereichstart As String
                                    Dim bereichende As String

                                    bereichstart = mGST_mögliche_Werte.Substring(0, mGST_mögliche_Werte.IndexOf("-"))
                                    bereichende = mGST_mögliche_Werte.Substring(mGST_mögliche_Werte.IndexOf("-") + 1)

                                    ' The range ends and the list of known codes are passed to
                                    ' Nummernliste_anhand_Bereich, and every code it returns is
                                    ' added to this color's set.
                                    For Each Wert_in_Bereich In Nummernliste_anhand_Bereich(
                                                                bereichstart,
                                                                bereichende,
                                                                False,
                                                                mGSTs_zählen,
                                                                True
                                                                )
                                        mGSTs_werte_HashSet.Add(Wert_in_Bereich)
                                    Next
                                Else
                                    GST = GST.Replace("-", "")

                                    ' A single code is stored exactly as written after trimming.
                                    mGSTs_werte_HashSet.Add(mGST_mögliche_Werte)

                                End If

                            End If

                        Next

                        ' Adds the set even when it is empty, so the set indexes still match the
                        ' color indexes.
                        _mögliche_GSTs_je_Farbe.Add(mGSTs_werte_HashSet)

                    Next

                    ' The temporary list of known codes is needed only while the sets are built,
                    ' so its memory is released afterwards.
                    mGSTs_zählen.Clear()
                    mGSTs_zählen.TrimExcess()

                End If

                'prüfen, ob zur Genauigkeitsstufe bereits eine Farbe ermittelt wurde

                If Not _Farbe_zu_GST.TryGetValue(GST, Farbe_zu_GST) Then

                    'Farbe ermitteln
                    'Bereiche verwenden
                    For j = 0 To _mögliche_GSTs_je_Farbe.Count - 1
                        ' Sets are searched in INI order, so a code listed for several colors gets
                        ' the first one.
                        If _mögliche_GSTs_je_Farbe(j).Contains(GST) Then
                            Farbe_zu_GST = _mögliche_Farben_GST(j)
                            Exit For
                        End If
                    Next

                    ' Stores the result even when no color was found, so an unknown code is
                    ' answered as Transparent from the cache next time.
                    _Farbe_zu_GST.Add(GST, Farbe_zu_GST)

                End If

            Catch ex As Exception
                ' Errors are swallowed here. The method returns whatever color was assigned before
                ' the error, and it stops in the debugger only when one is attached.
                If Debugger.IsAttached Then Debugger.Break()
            End Try

        End If


    End Function


#End Region

End Class
