''' <summary>
''' Builds a new project database from an exchange export file. Importiere derives or takes the
''' target .db path, refuses to run while a matching _tmp backup exists, creates the database, reads
''' the file into records and hands them to Punkte_speichern. That method sorts the records into
''' lines, labels, areas and parameters. Inside one transaction it writes the points through
''' Punkt_Global_aktualisieren, which also fills the in-memory list _Punkte used for lookups, then
''' ties line endpoints to existing or new helper points and writes labels, areas and parameters.
''' After the commit, each non-empty position status found on the points goes to
''' LST_zum_Projekt_hinzu, which takes defaults from LST.xml, and the result is stored. _DB_Zugriff
''' must be created by Importiere before any private method runs.
''' </summary>
Public NotInheritable Class Import_neues_Projekt

#Region "Variablen"

    ''' <summary>
    ''' Database and access object are created per call in Importiere and shared with all private
    ''' methods; _DB is released after closing, _DB_Zugriff stays referenced.
    ''' </summary>
    Private _DB As SQL_Datenbank
    Private _DB_Zugriff As SQL_Datenbankzugriff

    ''' <summary>
    ''' In-memory copy of every point written during the import, in insertion order; searched by
    ''' number in Ermittle_Punkt_zu_PNR and Punkt_Global_aktualisieren and by coordinates when
    ''' resolving line endpoints.
    ''' </summary>
    Private _Punkte As New List(Of Punkt)
    ''' <summary>
    ''' Last non-empty height status seen on an imported record; used afterwards to compute the mean
    ''' ground height of a position status.
    ''' </summary>
    Private _Default_HST As String = ""

    ''' <summary>
    ''' Set once the demo-limit message has been shown so further rejected points do not show it
    ''' again; reset whenever the store is below the limit.
    ''' </summary>
    Private _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt As Boolean
    ''' <summary>
    ''' Position statuses collected after the commit; replaces all stored statuses at the end of
    ''' Punkte_speichern.
    ''' </summary>
    Private _Lagestati As New List(Of Lagestatus)
    ''' <summary>
    ''' Cache of LST.xml entries; filled lazily and reread only while it is still empty.
    ''' </summary>
    Private _Lagestaten_aus_XML As New List(Of Lagestatus)

#End Region 'Variablen

#Region "Methoden - Projektimport"

    ''' <summary>
    ''' Does nothing when the import file does not exist. The progress control is created when none
    ''' is passed and is always stopped and disposed at the Fehler label, so a passed control must
    ''' not be reused afterwards.
    ''' </summary>
    Public Sub Importiere(ByVal Importdatei As String, ByVal ParentForm As Windows.Forms.Form, Optional ByVal ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal Projektname As String = "")


        If IO.File.Exists(Importdatei) Then
            Dim Dateiname_mit_Erweiterung As New IO.FileInfo(Importdatei)
            Funktionen.Cursor_Waitcursor()

            If ctrlProgress Is Nothing Then
                ctrlProgress = New ctrlBitteWarten
            End If
            ctrlProgress.Starten(ParentForm, 1, "erstelle '" & Dateiname_mit_Erweiterung.Name & "'", "initialisiere Datenbank...")

            'Datum kurz aktualisieren um eine Zeitdifferenz zu verhindern
            Funktionen.Datum_aktualisieren_ImEx()

            '-------------------------------------------------------------

            If Projektname.Trim = "" Then
                ' Without an explicit name the project lands in the data folder under the import
                ' file's base name, e.g. "Messung.asc" becomes DatenPfad\Messung.db; an existing
                ' file of that name is overwritten.
                Projektname = IO.Path.Combine(Globale_Objekte.DatenPfad, Dateiname_mit_Erweiterung.Name.Substring(0, Dateiname_mit_Erweiterung.Name.Length - Dateiname_mit_Erweiterung.Extension.Length) & ".db")

                If IO.File.Exists(Projektname) Then
                    Try
                        Global.NorbeTia.Basis.Funktionen.RemoveWriteProtection(Projektname)
                        IO.File.Delete(Projektname)
                    Catch ex As Exception
                        Funktionen.Fehlerdialog(ex, "Das vorhandene Projekt '" & Projektname & "' konnte nicht gelöscht werden!" & Environment.NewLine & "Die Neuanlage des Projektes wird abgebrochen.")
                        ' Jumps past all database work but still reaches the cleanup at Fehler, so
                        ' the progress control is stopped and the cursor restored.
                        GoTo Fehler
                    End Try
                End If
            End If

            ' Backup name is built by cutting at the last dot, e.g. "C:\Daten\Messung.db" gives
            ' "C:\Daten\Messung_tmp.db"; its presence is treated as an open project or a leftover
            ' backup and aborts the import.
            Dim Sicherung As String = Projektname.Substring(0, Projektname.LastIndexOf(".")) & "_tmp.db"

            If IO.File.Exists(Sicherung) Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Entweder ist das Projekt gerade geöffnet oder es liegt noch eine Sicherungsdatei vor." _
                                       & Environment.NewLine & Environment.NewLine & "Die Neuanlage wird sicherheitshalber abgebrochen." _
                                       & Environment.NewLine & Environment.NewLine _
                                        & "=> um den Import zu erzwingen, löschen Sie ggf. die Datei '" & Sicherung & "'")


            Else
                _DB = New SQL_Datenbank
                _DB_Zugriff = New SQL_Datenbankzugriff(_DB)
                ' Creates the database file at Projektname and binds it to the access object that
                ' every later write goes through.
                _DB.Init_Datenbank(Projektname, , _DB_Zugriff, True)
                ' In-memory journal and synchronous OFF are SQLite settings that trade crash
                ' durability for write speed during the bulk import.
                _DB.PRAGMA_Journal_Mode(SQL_Datenbank.Option_Journal_Mode.MEMORY)
                _DB.PRAGMA_synchronous(SQL_Datenbank.Option_Synchronous.OFF)


                '######## Import ohne Umwege von GEOCAD ausgehende Exportdatei
                ctrlProgress.Starten(ParentForm, 1, "erstelle '" & Dateiname_mit_Erweiterung.Name & "'", "lese Punkte...")

                ' Returns Nothing when the file cannot be read; that case leads to the database
                ' file being removed below.
                Dim importierte_Daten As List(Of Datenaustausch.Import_Daten) = Datenaustausch.Geo8.Lese_Geo8_Exportdatei(Importdatei)

                If importierte_Daten IsNot Nothing Then
                    ' Progress maximum is the raw record count, before non-point records are split
                    ' off in Punkte_speichern.
                    ctrlProgress.Starten(ParentForm, importierte_Daten.Count - 1, "erstelle '" & Dateiname_mit_Erweiterung.Name & "'", "werte " & importierte_Daten.Count & " Datensätze aus")

                    If Punkte_speichern(importierte_Daten, ctrlProgress) Then
                        Try
                            ' The source file is removed only after a successful save and only
                            ' without an attached debugger, so it survives debugging runs;
                            ' failures to delete are ignored.
                            If Not System.Diagnostics.Debugger.IsAttached() Then
                                IO.File.Delete(Importdatei)
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                End If

                ' Runs for both successful and failed imports before the connections are closed.
                _DB_Zugriff.Vacuum()

                _DB.Schließe_Verbindungen()
                _DB = Nothing

                ' Only an unreadable file triggers removal of the new database; an empty or failed
                ' import keeps the file. The one-second pause with message pumping precedes the
                ' delete, and any delete error is swallowed.
                If importierte_Daten Is Nothing Then
                    Try
                        Application.DoEvents()
                        Threading.Thread.Sleep(1000)
                        Application.DoEvents()

                        Global.NorbeTia.Basis.Funktionen.RemoveWriteProtection(Projektname)
                        IO.File.Delete(Projektname)
                    Catch ex As Exception

                    End Try

                End If

            End If

Fehler:
            ctrlProgress.Stoppen()
            ctrlProgress.Dispose()
            Funktionen.Cursor_Default()

        End If
    End Sub


    ''' <summary>
    ''' Returns True only when there was at least one record and the whole sequence finished; an
    ''' empty list returns False without opening a transaction. The passed list is modified: all
    ''' non-point records are removed and the rest is sorted.
    ''' </summary>
    Private Function Punkte_speichern(ByVal importierte_Daten As List(Of Datenaustausch.Import_Daten), Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As Boolean
        Try
            Dim Anzahlen As Integer
            Dim LSTen As New List(Of String)
            Dim Linien As New List(Of Linie_aus_Datenbank)
            Dim Beschriftungen As New List(Of Beschriftung_aus_Datenbank)
            Dim Flächen As New List(Of Fläche_aus_Datenbank)
            Dim Parameter As New Dictionary(Of String, String)

            ' Progress is reported in batches of about a twentieth of all records. Integer
            ' conversion rounds to even, e.g. 30 records give 1.5 and thus 2, 50 give 2.5 and thus
            ' 2; fewer than 10 records give 0, so every item reports a step.
            Dim Import_Stapel_Schwelle As Integer = importierte_Daten.Count / 20

            If importierte_Daten.Count > 0 Then

                'Linien, Beschriftungen, Flächen aus importierte_Daten entnehmen
                If importierte_Daten.Count > 0 Then
                    ' Runs backwards so RemoveAt does not shift unvisited entries. As a result
                    ' Linien, Beschriftungen and Flächen hold their items in reverse file order,
                    ' and for duplicate parameter names the last one in the file wins.
                    For i = importierte_Daten.Count - 1 To 0 Step -1
                        If importierte_Daten(i).Linie IsNot Nothing Then
                            Linien.Add(importierte_Daten(i).Linie)
                            importierte_Daten.RemoveAt(i)
                        ElseIf importierte_Daten(i).Beschriftung IsNot Nothing Then
                            Beschriftungen.Add(importierte_Daten(i).Beschriftung)
                            importierte_Daten.RemoveAt(i)
                        ElseIf importierte_Daten(i).Fläche IsNot Nothing Then
                            Flächen.Add(importierte_Daten(i).Fläche)
                            importierte_Daten.RemoveAt(i)
                        ElseIf importierte_Daten(i).Parametername IsNot Nothing Then
                            If Not Parameter.ContainsKey(importierte_Daten(i).Parametername) Then
                                Parameter.Add(importierte_Daten(i).Parametername, importierte_Daten(i).Parameterwert)
                            End If
                            importierte_Daten.RemoveAt(i)

                        End If

                    Next

                End If
                '---------------------------------------------------------------------------

                If ctrlProgress IsNot Nothing Then
                    ' Count now covers only point records, since all other kinds were removed
                    ' above.
                    If importierte_Daten.Count = 1 Then
                        ctrlProgress.Init_Infotext("importiere einen Punkt")
                    Else
                        ctrlProgress.Init_Infotext("importiere " & importierte_Daten.Count & " Punkte")
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If

                Dim prüfe_auf_Mehrfachpunkte As Boolean = False
                ' Sorting by PNR puts equal numbers side by side, e.g. 10, 11, 11 sets the flag at
                ' the second 11. Without duplicates every record creates a new point and the
                ' lookup in _Punkte is skipped entirely.
                If importierte_Daten.Count > 1 Then
                    importierte_Daten.Sort(Function(p1 As Datenaustausch.Import_Daten, p2 As Datenaustausch.Import_Daten) p1.PNR.CompareTo(p2.PNR))

                    For i = 1 To importierte_Daten.Count - 1
                        If importierte_Daten(i).PNR = importierte_Daten(i - 1).PNR Then
                            prüfe_auf_Mehrfachpunkte = True
                            Exit For
                        End If
                    Next
                End If

                '----------------------------------------------------------------------------

                For i = 0 To importierte_Daten.Count - 1
                    ' Collects distinct non-empty position statuses in order of first appearance
                    ' in the sorted list; the first one becomes the helper-point status below.
                    Dim LST As String = importierte_Daten(i).LST.Trim
                    If LST <> "" Then
                        If Not LSTen.Contains(LST) Then
                            LSTen.Add(LST)
                        End If
                    End If
                Next

                ' All point, line, label, area and parameter writes happen inside this single
                ' transaction, committed after the parameters.
                _DB_Zugriff.Transaction_Begin()

                For i = 0 To importierte_Daten.Count - 1
                    Dim IP As Datenaustausch.Import_Daten = importierte_Daten(i)

                    If ctrlProgress IsNot Nothing Then
                        Anzahlen += 1
                        If Anzahlen >= Import_Stapel_Schwelle Then
                            ctrlProgress.PerformStep(Anzahlen)
                            Anzahlen = 0
                        End If
                    End If


                    Dim Lage As Lage = Nothing
                    Dim Höhe As Höhe = Nothing

                    Dim vorhandener_Punkt As Punkt
                    Dim vorhandener_Punkt_vorhanden As Boolean
                    If prüfe_auf_Mehrfachpunkte Then
                        vorhandener_Punkt = Ermittle_Punkt_zu_PNR(IP.PNR)
                        vorhandener_Punkt_vorhanden = (Not vorhandener_Punkt Is Nothing)
                    Else
                        vorhandener_Punkt = Nothing
                        vorhandener_Punkt_vorhanden = False
                    End If

                    If vorhandener_Punkt_vorhanden Then
                        ' For a repeated number the existing old position with the same status is
                        ' reused and overwritten, so a second record with equal PNR and LST
                        ' updates rather than adds a position.
                        For n = 0 To vorhandener_Punkt.Lagen.Count - 1
                            If vorhandener_Punkt.Lagen(n).Lagestatus = IP.LST AndAlso vorhandener_Punkt.Lagen(n).ist_Alt_Lage Then
                                Lage = vorhandener_Punkt.Lagen(n)
                                Exit For
                            End If
                        Next
                        For n = 0 To vorhandener_Punkt.Höhen.Count - 1
                            If vorhandener_Punkt.Höhen(n).Höhenstatus = IP.HST AndAlso vorhandener_Punkt.Höhen(n).ist_Alt_Höhe Then
                                Höhe = vorhandener_Punkt.Höhen(n)
                                Exit For
                            End If
                        Next
                    End If

                    If vorhandener_Punkt_vorhanden = False Then
                        ' ist nicht vorhanden
                        vorhandener_Punkt = New Punkt
                        vorhandener_Punkt.Lagen.Clear()                 ' Eine Lage wird beim der Instanziierung angelegt
                        vorhandener_Punkt.Punktnummer = IP.PNR
                    End If

                    vorhandener_Punkt.Symbolcode = IP.SY
                    vorhandener_Punkt.ALKIS_Objektart = IP.OA
                    vorhandener_Punkt.ALKIS_Abmarkung = IP.ABM

                    ' Coordinates of magnitude 999999999 or more count as missing: no position is
                    ' created, though the point is still saved with its other attributes.
                    If Math.Abs(IP.X) < 999999999 AndAlso Math.Abs(IP.Y) < 999999999 Then
                        If Lage Is Nothing Then
                            Lage = New Lage
                            Lage.Lagestatus = IP.LST
                            ' Records without a position status are stored under "489".
                            If Lage.Lagestatus = String.Empty Then
                                Lage.Lagestatus = "489"
                            End If
                            Lage.ist_Alt_Lage = True
                            vorhandener_Punkt.Lagen.Add(Lage)
                        End If
                        Lage.X = IP.X
                        Lage.Y = IP.Y
                        Lage.ALKIS_Description = IP.DES
                        Lage.ALKIS_Genauigkeitsstufe = IP.GST
                        Lage.ALKIS_Koordinatenstatus = IP.KST
                        'Prüfen ob alte Lagekoordinaten per Definition gleich dem Y-Wert der neuen Lage-Koordinaten eines Projektes als Kandicat für krummen
                        'Y-Wert festgestellt wurde
                        If IP.LST.EndsWith("89") Then
                            Lage.Y = Funktionen.Import_Y_Koordinate_bei_LST_489_prüfen(Lage.Y)

                        End If
                    End If

                    If IP.HST <> "" Then
                        ' es soll eine Höhe eingetragen werden.
                        _Default_HST = IP.HST
                        ' A new height is created only for a non-zero, in-range Z; an already
                        ' existing matching height takes Z even when it is 0.
                        If Höhe Is Nothing AndAlso IP.Z <> 0.0 AndAlso Math.Abs(IP.Z) < 999999999 Then
                            ' die gesuchte Höhe ist nicht vorhanden und es soll eine Höhe != 0 eingetragen werden.
                            Höhe = New Höhe
                            Höhe.ist_Alt_Höhe = True
                            Höhe.Höhenstatus = IP.HST
                            If Höhe.Höhenstatus = String.Empty Then
                                Höhe.Höhenstatus = "100"
                            End If
                            vorhandener_Punkt.Höhen.Add(Höhe)
                        End If
                        If Höhe IsNot Nothing Then
                            Höhe.cs = IP.Z
                        End If
                    End If
                    ' Zu Suche und Liste der Punkte hinzufügen ...
                    Punkt_Global_aktualisieren(vorhandener_Punkt, Not vorhandener_Punkt_vorhanden)

                    IP = Nothing
                Next


                'Linien importieren
                'Linien, die auf vorhandene Punkte verweisen wieder auf den TEMP-Punkt aus importierte_Daten umschreiben
                'neue PNR's für Hilfspunkte vergeben, da zur Zeit immer 2 Punkte für jede Linie angelegt werden
                Dim PNR As Decimal = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Linien_Hilfspunkte_StartPNR)
                Dim s As Stopwatch
                s = New Stopwatch
                s.Start()

                '----------------------------------------------------
                'kommt zukünftig nicht mehr vor
                Dim Hilfspunkt_LST As String = "489"
                Dim Hilfspunkt_GST As String = "9998"

                If LSTen.Count > 0 Then
                    ' The first position status of the sorted points replaces the default "489"
                    ' for helper points and for coordinate matching.
                    Hilfspunkt_LST = LSTen(0)
                End If

                Hilfspunkt_GST = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Linien_Hilfspunkte_GST)

                If Linien.Count > 0 AndAlso ctrlProgress IsNot Nothing Then
                    If Linien.Count = 1 Then
                        ctrlProgress.Init_Infotext("importiere eine Linie")
                    Else
                        ctrlProgress.Init_Infotext("importiere " & Linien.Count & " Linien")
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End If


                ' Maps "Y;X" to the point number of the first old position with the helper status;
                ' on equal coordinates the first point in _Punkte keeps the key.
                Dim Globale_Punkte_Koordinaten As New Dictionary(Of String, String)

                For i = 0 To _Punkte.Count - 1
                    Dim CP As Punkt = _Punkte(i)
                    For j = 0 To CP.Lagen.Count - 1
                        If CP.Lagen(j).ist_Alt_Lage AndAlso CP.Lagen(j).Lagestatus = Hilfspunkt_LST Then
                            Dim Schlüssel As String = CP.Lagen(j).Y & ";" & CP.Lagen(j).X
                            If Globale_Punkte_Koordinaten.ContainsKey(Schlüssel) Then
                                Exit For
                            End If
                            Globale_Punkte_Koordinaten.Add(Schlüssel, CP.Punktnummer)
                            Exit For
                        End If
                    Next
                    CP = Nothing
                Next

                For i = 0 To Linien.Count - 1
                    For n = 0 To 1
                        Dim PNR_ist As String
                        If n = 0 Then
                            PNR_ist = Linien(i).PNR1
                        Else
                            PNR_ist = Linien(i).PNR2
                        End If

                        ' An endpoint written as four dot-separated parts carries coordinates
                        ' instead of a number, e.g. "3512345.678.5412345.123" gives Y 3512345,678
                        ' and X 5412345,123. The comma strings are parsed with the current
                        ' culture.
                        If Global.NorbeTia.Basis.Funktionen.String_Zeichenhäufigkeit(PNR_ist, "."c) = 3 Then
                            Dim teile() As String = PNR_ist.Split("."c)
                            Dim Y_String As String = teile(0) & "," & teile(1)
                            Dim X_String As String = teile(2) & "," & teile(3)
                            Dim Y As Double = Convert.ToDouble(Y_String)
                            Dim X As Double = Convert.ToDouble(X_String)

                            Dim Existing_PNR_from_Punktspeicher As String = ""

                            If _Punkte.Count > 0 Then
                                Dim Koordinates_as_STRING = Y & ";" & X
                                ' On a dictionary miss _Punkte is scanned from the end for any
                                ' position with equal Y, X and the helper status, not only old
                                ' positions.
                                If Not Globale_Punkte_Koordinaten.TryGetValue(Koordinates_as_STRING, Existing_PNR_from_Punktspeicher) Then
                                    For j = _Punkte.Count - 1 To 0 Step -1
                                        Dim CP As Punkt = _Punkte(j)
                                        For k = 0 To CP.Lagen.Count - 1
                                            If CP.Lagen(k).Y = Y AndAlso CP.Lagen(k).X = X AndAlso CP.Lagen(k).Lagestatus = Hilfspunkt_LST Then
                                                Existing_PNR_from_Punktspeicher = CP.Punktnummer
                                                Exit For
                                            End If
                                        Next
                                        If Existing_PNR_from_Punktspeicher <> "" Then
                                            Exit For
                                        End If
                                        CP = Nothing
                                    Next
                                End If
                            End If
                            If Existing_PNR_from_Punktspeicher <> "" Then
                                If n = 0 Then
                                    Linien(i).PNR1 = Existing_PNR_from_Punktspeicher
                                Else
                                    Linien(i).PNR2 = Existing_PNR_from_Punktspeicher
                                End If
                            Else
                                ' No point exists at these coordinates, so a helper point with
                                ' symbol code "9998" is created; it reuses the position that Punkt
                                ' creates on construction.
                                Dim newPunkt As New Punkt
                                newPunkt.Punktnummer = PNR
                                newPunkt.Symbolcode = "9998"
                                newPunkt.Lagen.Item(0).Lagestatus = Hilfspunkt_LST     ' "489"
                                newPunkt.Lagen.Item(0).ist_Alt_Lage = True
                                newPunkt.Lagen.Item(0).Y = Y
                                newPunkt.Lagen.Item(0).X = X
                                newPunkt.Lagen.Item(0).ALKIS_Genauigkeitsstufe = Hilfspunkt_GST     '  "9998"
                                PNR += 1
                                Punkt_Global_aktualisieren(newPunkt, True)

                                ' Registering the new coordinates makes later endpoints at the
                                ' same place reuse this helper point instead of creating another
                                ' one.
                                Globale_Punkte_Koordinaten.Add(Y & ";" & X, newPunkt.Punktnummer)

                                If n = 0 Then
                                    Linien(i).PNR1 = newPunkt.Punktnummer
                                Else
                                    Linien(i).PNR2 = newPunkt.Punktnummer
                                End If

                            End If
                        End If
                    Next


                    ' Written only after both endpoints are resolved to real point numbers;
                    ' endpoints without three dots keep their original number.
                    _DB_Zugriff.setLinie(Linien(i))

                    If ctrlProgress IsNot Nothing Then
                        Anzahlen += 1
                        If Anzahlen >= Import_Stapel_Schwelle Then
                            ctrlProgress.PerformStep(Anzahlen)
                            Anzahlen = 0
                        End If
                    End If


                Next
                s.Stop()
                '-----------------------------------------------------


                If Beschriftungen.Count > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        If Beschriftungen.Count = 1 Then
                            ctrlProgress.Init_Infotext("importiere eine Beschriftung")
                        Else
                            ctrlProgress.Init_Infotext("importiere " & Beschriftungen.Count & " Beschriftungen")
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    ' Backwards iteration restores file order, since the collection loop reversed
                    ' it; lines are written forward and therefore in reverse file order.
                    For i = Beschriftungen.Count - 1 To 0 Step -1

                        _DB_Zugriff.setBeschriftung(Beschriftungen(i))

                        If ctrlProgress IsNot Nothing Then
                            Anzahlen += 1
                            If Anzahlen >= Import_Stapel_Schwelle Then
                                ctrlProgress.PerformStep(Anzahlen)
                                Anzahlen = 0
                            End If
                        End If
                    Next
                End If

                If Flächen.Count > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        If Flächen.Count = 1 Then
                            ctrlProgress.Init_Infotext("importiere eine Fläche")
                        Else
                            ctrlProgress.Init_Infotext("importiere " & Flächen.Count & " Flächen")
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    For i = Flächen.Count - 1 To 0 Step -1

                        _DB_Zugriff.setFläche(Flächen(i))


                        If ctrlProgress IsNot Nothing Then
                            Anzahlen += 1
                            If Anzahlen >= Import_Stapel_Schwelle Then
                                ctrlProgress.PerformStep(Anzahlen)
                                Anzahlen = 0
                            End If
                        End If
                    Next
                End If


                Dim import_Bundesland As String = ""
                Dim MRW As Double = 0
                Dim MGH As Double = 0

                If Parameter.Count > 0 Then
                    For Each K In Parameter.Keys
                        Dim V As String = Parameter(K)

                        ' Keys compare case-insensitively. "land" is stored only for one of the 16
                        ' listed two-letter codes, uppercased; mrw and mgh are parsed with the
                        ' current culture and passed to the first position status only.
                        Select Case K.ToLower
                            Case "land"
                                Select Case V.ToUpper
                                    Case "BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"
                                        _DB_Zugriff.setParameter("Bundesland", V.ToUpper)

                                End Select

                            Case "mrw"
                                MRW = Convert.ToDouble(V)

                            Case "mgh"
                                MGH = Convert.ToDouble(V)

                        End Select

                        If ctrlProgress IsNot Nothing Then
                            Anzahlen += 1
                            If Anzahlen >= Import_Stapel_Schwelle Then
                                ctrlProgress.PerformStep(Anzahlen)
                                Anzahlen = 0
                                ' A cancel request is checked only here, at a batch boundary of
                                ' the parameter loop; earlier loops ignore it.
                                If ctrlProgress.ist_abgebrochen Then
                                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                End If

                ctrlProgress.Init_Infotext("speichere Datenbank")
                ctrlProgress.PerformStep(importierte_Daten.Count)
                System.Windows.Forms.Application.DoEvents()

                ' Position statuses are created after the commit so the mean values can be
                ' computed from the complete _Punkte list.
                _DB_Zugriff.Transaction_Commit()

                'Lagestattus hinzufügen
                For Each n In LSTen
                    LST_zum_Projekt_hinzu(n, True, MRW, MGH)
                    ' Only the first status receives the imported mean easting and ground height;
                    ' later statuses fall back to computed values.
                    MRW = 0 : MGH = 0
                Next

                ' Existing statuses are removed before the collected ones are written, so the
                ' project ends up with exactly the statuses of this import.
                _DB_Zugriff.deleteLagestati()
                _DB_Zugriff.setLagestati(_Lagestati)

                Return True
            End If

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "Datenaustausch (Importer / GEO8 IM)")
            ' On failure an open transaction is committed, so rows written before the error remain
            ' in the database while the method returns False.
            If _DB_Zugriff.Transaction_Aktiv Then
                _DB_Zugriff.Transaction_Commit()
            End If
        End Try

        Return False
    End Function

    Private Function Ermittle_Punkt_zu_PNR(ByVal PNR As String) As Punkt
        'Untersucht, ob die gesuchte PNR als Punkt vorhanden ist. Wenn andere NK_IP-Punkte bereits eingeladen wurden,
        'sucht das Programm durch die bereits eingeladenen Punkte und sieht, ob diese gefunden werden.

        If PNR Is Nothing Then Return Nothing

        PNR = PNR.Trim
        If PNR = "" OrElse PNR = "0" Then
            Return Nothing
        End If

        ' Defaults scan _Punkte from the start; large lists may be scanned from the end instead.
        Dim _start As Integer = 0
        Dim _stop As Integer = _Punkte.Count - 1
        Dim _add As Integer = 1

        Dim compare As Decimal
        ' Dots become commas before conversion, so "12.5" is parsed as 12,5 under a comma culture;
        ' a non-numeric number throws to the caller.
        compare = Convert.ToDecimal(PNR.Replace(".", ","))

        ' Above 100 points the middle element decides the direction: a larger number is scanned
        ' from the end. During the point loop _Punkte was filled in ascending PNR order, which
        ' makes this split fit.
        If _Punkte.Count > 100 Then
            If compare > _Punkte(_Punkte.Count / 2).Punktnummer_Decimal Then
                _start = _stop
                _stop = 0
                _add = -1
            End If
        End If

        For i = _start To _stop Step _add
            If _Punkte(i).Punktnummer_Decimal = compare Then
                Return _Punkte(i)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Without Nur_Hinzufügen a point with the same decimal number is searched first; when found it
    ''' takes over that entry's ID, is saved as an update and replaces the entry.
    ''' </summary>
    Private Sub Punkt_Global_aktualisieren(ByRef P As Punkt, Optional ByVal Nur_Hinzufügen As Boolean = False)
        If P Is Nothing Then
            Exit Sub
        End If

        ' suchen und aktualisieren ...
        If Not Nur_Hinzufügen Then
            For i = 0 To _Punkte.Count - 1
                If _Punkte(i).Punktnummer_Decimal = P.Punktnummer_Decimal Then
                    P.ID = _Punkte(i).ID
                    P.Speichern(True, True, _DB_Zugriff, True, True)
                    _Punkte(i) = P
                    Exit Sub
                End If
            Next
        End If

        ' anderenfalls hinzufügen
        If Globale_Objekte.Demomodus Then
            ' In demo mode points beyond the limit are neither saved nor added; the message
            ' appears once per run of rejected points.
            If _Punkte.Count >= Globale_Objekte.Demomodus_Punkte_maximal Then
                If _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt Then
                    Exit Sub
                Else
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Das Limit von " & Globale_Objekte.Demomodus_Punkte_maximal & " Punkten in der Demoversion wurde erreicht!" _
                                           & Environment.NewLine & Environment.NewLine _
                                           & "Weitere Punkte werden nicht im Punktspeicher eingeführt.")

                    _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt = True
                    Exit Sub
                End If
            Else
                _Punkt_Global_aktualisieren_Demo_Warnung_angezeigt = False
            End If
        End If

        ' New points are saved first and then appended, so _Punkte holds only points that reached
        ' the database call.
        P.Speichern(True, True, _DB_Zugriff, False, False)

        _Punkte.Add(P)

    End Sub

    ''' <summary>
    ''' Builds one Lagestatus and appends it to _Lagestati; returns False after showing the error,
    ''' leaving the list unchanged.
    ''' </summary>
    Private Function LST_zum_Projekt_hinzu(ByVal LST As String, Optional ByVal mittleren_RW_und_GH_berechnen As Boolean = True, Optional ByVal MRW As Double = 0, Optional ByVal MGH As Double = 0) As Boolean
        Try
            Lagestaten_XML_einlesen()

            If LST = "" Then
                ' empty LST entspricht Punkt Definieren
                LST = "-00"
            End If

            Dim V As New Lagestatus
            Dim gefunden As Boolean = False
            ' A status listed in LST.xml takes its mapping, error limit and value from there;
            ' otherwise it is local with the default error limit and its own code as value.
            If _Lagestaten_aus_XML.Count > 0 Then
                For i = 0 To _Lagestaten_aus_XML.Count - 1
                    If _Lagestaten_aus_XML(i).LST = LST Then
                        V.LST = _Lagestaten_aus_XML(i).LST
                        V.Abbildungsvorschrift = _Lagestaten_aus_XML(i).Abbildungsvorschrift
                        V.Fehlergrenze = _Lagestaten_aus_XML(i).Fehlergrenze
                        V.Wert = _Lagestaten_aus_XML(i).Wert
                        gefunden = True
                        Exit For
                    End If
                Next
            End If
            If Not gefunden Then
                ' Lagestatus nicht in der XML gefunden
                V.LST = LST
                V.Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal
                V.Fehlergrenze = Global.NorbeTia.Basis.Fehlergrenzen.Bezeichnung_zu_Fehlergrenze(Global.NorbeTia.Basis.Fehlergrenzen.mögliche_Fehlergrenzen.NorbeTia)
                V.Wert = LST
            End If

            ' Mean easting and ground height are computed only for statuses without a mapping or
            ' with a local one, from all points in _Punkte.
            If mittleren_RW_und_GH_berechnen Then
                Select Case V.Abbildungsvorschrift
                    Case Lagestatus.Abbildungsvorschriften.keine, Lagestatus.Abbildungsvorschriften.lokal
                        V.mittlerer_Rechtswert = Funktionen.Mittlerer_Rechtswert_zu_LST(LST, "", 0, _Punkte)
                        V.mittlere_Gelände_Höhe = Funktionen.Mittlere_Geländehöhe_zu_HST(_Default_HST, 0, _Punkte)
                End Select
            End If

            Select Case V.Abbildungsvorschrift
                Case Lagestatus.Abbildungsvorschriften.keine, Lagestatus.Abbildungsvorschriften.lokal
                    ' A passed MRW or MGH of 0 keeps the computed mean; other values that pass
                    ' this check replace it.
                    If MRW <> 0 AndAlso Not Double.IsInfinity(MRW) OrElse Double.IsNaN(MRW) Then
                        V.mittlerer_Rechtswert = MRW
                    End If
                    If MGH <> 0 AndAlso Not Double.IsInfinity(MGH) OrElse Double.IsNaN(MGH) Then
                        V.mittlere_Gelände_Höhe = MGH
                    End If
            End Select

            _Lagestati.Add(V)

        Catch ex As Exception
            Funktionen.Fehlerdialog(ex, "LST '" & LST & "' konnte nicht hinzugefügt werden!")
            Return False
        End Try

        Return True
    End Function

    Public Sub Lagestaten_XML_einlesen()
        ' The file is read only while the cache is empty; with the file missing every call tries
        ' again.
        If _Lagestaten_aus_XML.Count = 0 Then
            Try
                ' Die Parameter aller bekannten Lagestati aus 'LST.xml' einlesen
                Dim PfadXML As String = IO.Path.Combine(Globale_Objekte.ParameterPfad, "LST.xml")
                If IO.File.Exists(PfadXML) Then
                    ' Datei evtl. vorhanden
                    Dim Doc As New Xml.XmlDocument
                    Doc.Load(PfadXML)
                    If Doc.ChildNodes.Count > 0 Then
                        ' es gibt Lagestaten
                        For i = 0 To Doc.ChildNodes.Count - 1
                            If Doc.ChildNodes(i).HasChildNodes Then
                                For n = 0 To Doc.ChildNodes(i).ChildNodes.Count - 1
                                    Dim V As New Lagestatus
                                    V.LST = Doc.ChildNodes(i).ChildNodes(n).Attributes("LST").Value
                                    V.Wert = Doc.ChildNodes(i).ChildNodes(n).Attributes("Wert").Value
                                    V.Abbildungsvorschrift = CInt(Doc.ChildNodes(i).ChildNodes(n).Attributes("Abbildung").Value)
                                    V.Fehlergrenze = Doc.ChildNodes(i).ChildNodes(n).Attributes("Fehlergrenze").Value
                                    _Lagestaten_aus_XML.Add(V)
                                    V = Nothing
                                Next
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                ' A missing attribute or broken file ends reading here; entries read before the
                ' error stay cached, so the file is not read again.
                Funktionen.Fehlerdialog(ex, "Fehler beim Einlesen der 'Lagestaten.xml'.")
            End Try
        End If
    End Sub

#End Region 'Methoden - Projektimport

End Class
