' Imports a list of parsed import records into the open project. Points go into the global point
' list and the database. Lines, labels, areas and project parameters are split off first and
' handled after the points. The point records may be corrected by geoid undulation, are sorted by
' point number and have repeated entries removed, with an averaging dialog in ask mode. Each one
' is then merged into an existing point or created anew, according to the shared Überschreibmodus
' setting. All database writes run in one transaction begun after deduplication and committed at
' the end, on abort in the comparison dialog or in the error handler; afterwards caches are
' reloaded, unknown position statuses are added and a summary is shown.
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports INIFileParser
Imports System.Data.SQLite
Imports Disto

Imports NorbeTia.GNSS
Imports NorbeTia.Schnittstellen
Imports NorbeTia.Tachymeter
Imports NorbeTia.Disto
Imports NorbeTia.Basis.Funktionen

Partial Public Class Datenaustausch

#Region "Punkte und Linien speichern"


    ''' <summary>
    ''' liest Punkte und Linien aus einer übergebenen Liste in die Datenbank bzw. die internen Listen.
    ''' </summary>
    ''' <param name="importierte_Daten"></param>
    ''' <param name="ctrlProgress"></param>
    ''' <param name="Undulation_anbringen">wenn <b>True</b> wird die Geoid-Undulation (WGS84-Ellipsoid zu DHHN92-Normalhöhen) von den Höhen abgezogen (für Import von Katasterdaten)</param>
    ''' <returns>  
    ''' <para><b>True</b> wenn erfolgreich, <b>False</b> bei Fehler oder Abbruch</para>  
    ''' </returns>
    Private Shared Function Punkte_und_Linien_speichern(ByVal importierte_Daten As List(Of Datenaustausch.Import_Daten), Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing, Optional ByVal Undulation_anbringen As Boolean = False) As Boolean
        GC_Release(100, 25)
        ' The stopwatch times the whole run; its elapsed seconds appear in the closing summary
        ' message.
        Dim dauer As New Stopwatch()
        dauer.Start()
        ' These three lists and the parameter dictionary receive the non-point records, so that
        ' afterwards importierte_Daten holds points only; the caller's list is changed in place.
        Dim Import_Linien As New List(Of Linie_aus_Datenbank)
        Dim Import_Beschriftungen As New List(Of Beschriftung_aus_Datenbank)
        Dim Import_Flächen As New List(Of Fläche_aus_Datenbank)
        Dim Parameter As New Dictionary(Of String, String)
        Try
            ' An empty list skips the split; the later steps then find nothing to do and the
            ' function returns False.
            If importierte_Daten.Count > 0 Then
                'zuerst Linien, Beschriftungen, Flächen und Parameter aus der Importliste entfernen und speichern.
                For i As Integer = importierte_Daten.Count - 1 To 0 Step -1
                    ' Walking from the last index down lets RemoveAt run inside the loop without
                    ' skipping the record that slides into the freed slot. A record is classified
                    ' by its first non-null member in the order line, label, area, parameter;
                    ' records with none of them stay as points.
                    If importierte_Daten(i).Linie IsNot Nothing Then
                        Import_Linien.Add(importierte_Daten(i).Linie)
                        importierte_Daten.RemoveAt(i)
                    ElseIf importierte_Daten(i).Beschriftung IsNot Nothing Then
                        Import_Beschriftungen.Add(importierte_Daten(i).Beschriftung)
                        importierte_Daten.RemoveAt(i)
                    ElseIf importierte_Daten(i).Fläche IsNot Nothing Then
                        Import_Flächen.Add(importierte_Daten(i).Fläche)
                        importierte_Daten.RemoveAt(i)
                    ElseIf importierte_Daten(i).Parametername IsNot Nothing Then
                        ' Because the walk runs backwards, the value kept for a repeated parameter
                        ' name comes from the record nearest the end of the list; e.g. "land" at
                        ' index 3 and 8 keeps the value from index 8.
                        If Not Parameter.ContainsKey(importierte_Daten(i).Parametername) Then
                            Parameter.Add(importierte_Daten(i).Parametername, importierte_Daten(i).Parameterwert)
                        End If
                        importierte_Daten.RemoveAt(i)
                    End If
                Next
            End If
            'wenn gewünscht Undulationen anbringen (GNSS-Höhen sind auf WGS-84-Ellipsoid bezogen, Katasterhöhen auf DHHN92-Normalhöhe)
            If Undulation_anbringen Then
                ' When the geoid database cannot be opened, the heights are left unchanged and the
                ' import goes on without a message.
                If Geoid_Höhen_SQLite.Geoid_DB_öffnen() = True Then
                    For j As Integer = 0 To importierte_Daten.Count - 1
                        With importierte_Daten(j)
                            ' A height of exactly 0 is treated as no height and is not corrected,
                            ' so it stays 0 and later counts as missing.
                            If .Z <> 0 Then
                                .Z -= Geoid_Höhen_SQLite.Geoid_Höhe(.Y, .X) 'subtrahieren, da bei GNSS-Koordinaten die Undulation auf den Ellipsoid-Koordinaten aufgeschlagen ist
                            End If
                        End With
                    Next
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                End If
            End If
            'eliminieren der Punkte im Importarray, die mehrfach vorkommen
            Try
                ' Sorting by point number puts all records of one number next to each other, which
                ' the pairwise comparison below relies on.
                If importierte_Daten.Count > 1 Then
                    importierte_Daten.Sort(Function(p1, p2) p1.PNR.CompareTo(p2.PNR))
                    Dim liste_to_delete As New HashSet(Of Integer) 'HashSet erlaubt keine Duplicate-Index-Einträge
                    For i As Integer = 1 To importierte_Daten.Count - 1
                        ' Within a run of records with the same PNR, LST and HST, the earlier
                        ' index is marked each time, so the last record of the run survives; e.g.
                        ' three such records at indices 4, 5 and 6 mark 4 and 5 and keep 6.
                        If importierte_Daten(i).PNR = importierte_Daten(i - 1).PNR _
                                AndAlso importierte_Daten(i).LST = importierte_Daten(i - 1).LST _
                                AndAlso importierte_Daten(i).HST = importierte_Daten(i - 1).HST Then
                            liste_to_delete.Add(i - 1) 'Index zum Löschen vormerken (Löschen erfolgt später, um die For...Next Loops nicht zu stören)
                        End If
                    Next
                    'Falls die in der Datei angegebenen Punktdaten voneinander abweichen, soll abgefragt werden, ob gemittelt werden soll 
                    If liste_to_delete.Count > 0 Then
                        ' In the other overwrite modes the marked duplicates are dropped without
                        ' asking, and the last record of each run is kept as it is.
                        If Überschreibmodus = Überschreibmodus_Typ.fragen Then
                            Dim liste_nr As New HashSet(Of String)
                            ' The set is read by position here; each marked index yields its point
                            ' number, and liste_nr keeps every number once, so the dialog appears
                            ' once per repeated number.
                            For i As Integer = 0 To liste_to_delete.Count - 1
                                If liste_nr.Contains(importierte_Daten(liste_to_delete(i)).PNR) = False Then
                                    liste_nr.Add(importierte_Daten(liste_to_delete(i)).PNR) 'nur einmal eintragen, weil die Schleife alle Datensätze zur Punktnummer aufsammelt
                                End If
                            Next
                            For Each ii_nr As String In liste_nr
                                Dim liste_lage As New List(Of Lage)
                                Dim liste_Höhe As New List(Of Höhe)
                                ' All records with this number are collected, including those
                                ' whose LST or HST differs and which therefore were not marked for
                                ' deletion.
                                For i As Integer = 0 To importierte_Daten.Count - 1
                                    If (importierte_Daten(i).PNR = ii_nr) Then
                                        Dim laguse As New Lage
                                        Dim höheuse As New Höhe
                                        laguse.Y = importierte_Daten(i).Y
                                        laguse.X = importierte_Daten(i).X
                                        höheuse.cs = importierte_Daten(i).Z
                                        liste_lage.Add(laguse)
                                        liste_Höhe.Add(höheuse)
                                    End If
                                Next
                                ' The list is not empty here, since the number was taken from a
                                ' record of the same list.
                                If (liste_lage.Count > 0) Then
                                    Form_Dispose_x86(myfrmMittelung)
                                    If myfrmMittelung Is Nothing Then
                                        myfrmMittelung = New frmMittelung
                                    End If
                                    Call myfrmMittelung.Initialisiere_Werte(ii_nr, liste_lage, liste_Höhe)
                                    ' Both outcomes copy the form's means into every surviving
                                    ' record of the number; a dismissed dialog differs only in
                                    ' first offering to abort the whole import.
                                    Select Case myfrmMittelung.ShowDialog()
                                        Case Windows.Forms.DialogResult.OK
                                            For ix As Integer = 0 To importierte_Daten.Count - 1
                                                If (importierte_Daten(ix).PNR = ii_nr) AndAlso Not liste_to_delete.Contains(ix) Then
                                                    ' x und y-Koordinaten setzen, sodass keine Warnung kommt dass Daten überschrieben werden
                                                    importierte_Daten(ix).Y = myfrmMittelung.Mittel_Y
                                                    importierte_Daten(ix).X = myfrmMittelung.Mittel_X
                                                    importierte_Daten(ix).Z = myfrmMittelung.Mittel_Z
                                                End If
                                            Next
                                        Case Else
                                            If Messagebox_mit_Standardbuttons_anzeigen("Import abbrechen?",
                                                                         vbYesNo, vbDefaultButton1, vbQuestion) = vbYes Then
                                                ' This return happens before the transaction is
                                                ' started, so nothing of this import has been
                                                ' written yet.
                                                Return False
                                            Else
                                                For ix As Integer = 0 To importierte_Daten.Count - 1
                                                    If (importierte_Daten(ix).PNR = ii_nr) AndAlso Not liste_to_delete.Contains(ix) Then
                                                        ' wie zuvor - x und y-Koordinaten setzen, siehe oben
                                                        importierte_Daten(ix).Y = myfrmMittelung.Mittel_Y
                                                        importierte_Daten(ix).X = myfrmMittelung.Mittel_X
                                                        importierte_Daten(ix).Z = myfrmMittelung.Mittel_Z
                                                    End If
                                                Next
                                            End If
                                    End Select
                                End If
                            Next
                        End If
                        'die doppelten Punkt-Daten in der Importliste löschen
                        For i As Integer = liste_to_delete.Count - 1 To 0 Step -1
                            ' Removing from the last entry back means each RemoveAt only shifts
                            ' records after it, so the indices still to be removed keep pointing
                            ' at the intended records when the set yields them in ascending order.
                            importierte_Daten.RemoveAt(liste_to_delete(i))
                        Next
                    End If
                End If
            Catch ex As Exception
                ' An error in the duplicate check is reported but not rethrown, so the import
                ' continues with the list in whatever state it reached.
                Fehlerdialog(ex, "Fehler bei der Überprüfung auf doppelte Punkte in der Importdatei!")
            End Try
            ' Total count of records of all kinds; it is used only to size the progress steps.
            Dim Feinprogress As Integer = importierte_Daten.Count + Import_Linien.Count + Import_Beschriftungen.Count + Import_Flächen.Count 'Anzahl Import-Datensätze
            Dim Liste_LST_Daten As New List(Of String)
            If ctrlProgress IsNot Nothing Then
                ' i holds the progress text here, not an index; a single record gets the singular
                ' wording.
                Dim i As String = If(importierte_Daten.Count = 1, "werte einen Datensatz aus", "werte " & importierte_Daten.Count & " Punkte aus")
                ' The progress control is restarted with its current parent, maximum and title;
                ' only the info text changes.
                ctrlProgress.Starten(ctrlProgress.Parent, ctrlProgress.ProgressBar1.Maximum, ctrlProgress.itmTitel.Label, i, False, True)
            End If
            ' Blank LST or HST values in the records fall back to these project values, both here
            ' and in the merge loop below.
            Dim orig_LST As String = Globale_Objekte.Parameter.LST.Trim
            Dim orig_HST As String = Globale_Objekte.Parameter.HST.Trim
            Dim alle_Punkte_haben_den_gleichen_LST As Boolean = True
            ' Collects each distinct effective LST for the project check after the commit, and
            ' notes whether any record uses a status other than the project one.
            For i As Integer = 0 To importierte_Daten.Count - 1
                Dim LST As String = importierte_Daten(i).LST.Trim
                If LST = "" Then
                    LST = orig_LST
                End If
                If Not Liste_LST_Daten.Contains(LST) Then
                    Liste_LST_Daten.Add(LST)
                End If
                If LST <> orig_LST Then
                    alle_Punkte_haben_den_gleichen_LST = False
                End If
            Next
            ' One progress step is reported per Progress_Schritt records, about fifty steps in
            ' all; e.g. 240 records give 4.8, which CInt rounds to 5. Below 25 records the step
            ' rounds to 0, so every record reports a step.
            Dim Progress_Schritt As Integer = CInt(Feinprogress / 50)
            Dim Progress_Zähler As Integer
            Dim FeinZaehler As Integer = 0
            ' With an empty project in ask mode the lookup is skipped and every point is inserted
            ' as new, except a point number that repeats the previous one in the sorted list.
            Dim alle_Punkte_neu_einfügen As Boolean = Punkte.Count = 0 AndAlso Überschreibmodus = Überschreibmodus_Typ.fragen
            ' With no records of any kind left, this whole block is skipped and the function falls
            ' through to return False.
            If importierte_Daten.Count > 0 OrElse Import_Linien.Count > 0 OrElse Import_Beschriftungen.Count > 0 OrElse Import_Flächen.Count > 0 Then
                ' Every database write from here to the commit below runs in this one transaction.
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                For i As Integer = 0 To importierte_Daten.Count - 1
                    Dim Import_Punkt As Datenaustausch.Import_Daten = importierte_Daten(i)
                    If ctrlProgress IsNot Nothing Then
                        Progress_Zähler += 1
                        If Progress_Zähler >= Progress_Schritt Then
                            ctrlProgress.PerformStep(Progress_Zähler)
                            Progress_Zähler = 0
                            ' A cancel stops the point loop; the line, label and area sections
                            ' then check ist_abgebrochen and are skipped, but parameters are still
                            ' applied and the points merged so far are committed.
                            If ctrlProgress.ist_abgebrochen Then
                                Call Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                Exit For
                            End If
                        End If
                    End If
                    ' Stays -1 when no lookup runs or nothing is found; it is passed with the
                    ' point to Punkt_Global_aktualisieren.
                    Dim Index_bestehender_Punkt As Integer = -1
                    Dim bestehender_Punkt As Punkt = Nothing
                    ' When the lookup runs and finds nothing, bestehender_Punkt stays Nothing and
                    ' the record is handled as a new point.
                    If alle_Punkte_neu_einfügen = False OrElse (i > 0 AndAlso importierte_Daten(i - 1).PNR = Import_Punkt.PNR) Then bestehender_Punkt = Ermittle_Punkt_zu_PNR(Import_Punkt.PNR, Index_bestehender_Punkt)

                    Dim bestehende_Lage As Lage = Nothing
                    Dim bestehende_Höhe As Höhe = Nothing
                    ' Recorded before a new Punkt may be created below, so the update call can
                    ' tell an insert from an update.
                    Dim war_Punkt_in_DB As Boolean = bestehender_Punkt IsNot Nothing
                    Dim aktuelle_LST As String = Import_Punkt.LST.Trim
                    If aktuelle_LST = "" Then aktuelle_LST = orig_LST
                    Dim aktuelle_HST As String = Import_Punkt.HST.Trim
                    If aktuelle_HST = "" Then aktuelle_HST = orig_HST
                    ' Only a Lage flagged ist_Alt_Lage with the record's effective LST counts as
                    ' existing, and the first such match is taken; heights are matched the same
                    ' way by HST.
                    If bestehender_Punkt IsNot Nothing Then
                        For j As Integer = 0 To bestehender_Punkt.Lagen.Count - 1
                            If bestehender_Punkt.Lagen(j).Lagestatus = aktuelle_LST AndAlso bestehender_Punkt.Lagen(j).ist_Alt_Lage Then
                                bestehende_Lage = bestehender_Punkt.Lagen(j)
                                Exit For
                            End If
                        Next
                        For j As Integer = 0 To bestehender_Punkt.Höhen.Count - 1
                            If bestehender_Punkt.Höhen(j).Höhenstatus = aktuelle_HST AndAlso bestehender_Punkt.Höhen(j).ist_Alt_Höhe Then
                                bestehende_Höhe = bestehender_Punkt.Höhen(j)
                                Exit For
                            End If
                        Next

                    End If
                    ' Keep-old mode skips the record when both position and height exist, or when
                    ' the position exists and the record has no usable height (Z of 0 or a blank
                    ' raw HST); skipped records are not counted in FeinZaehler.
                    If Überschreibmodus = Überschreibmodus_Typ.alt_beibehalten Then
                        'nicht überschreiben: Punkt nur bearbeiten, wenn Lage oder Höhe noch fehlen
                        If bestehende_Lage IsNot Nothing Then
                            If bestehende_Höhe IsNot Nothing Then Continue For
                            If bestehende_Höhe Is Nothing AndAlso (Import_Punkt.Z = 0 OrElse Import_Punkt.HST = "") Then Continue For
                        End If
                    ElseIf Überschreibmodus = Überschreibmodus_Typ.fragen AndAlso bestehender_Punkt IsNot Nothing Then
                        ' Ask mode with an existing point builds two-entry comparison lists: first
                        ' the stored values (the import position is used when no stored Lage
                        ' exists), then the import values, with Nothing where a height is missing.
                        Dim liste_Vergleich_Grund_aktuell_Lagen As New List(Of Lage)
                        Dim liste_Vergleich_Grund_aktuell_Höhen As New List(Of Höhe)
                        'erst den Grund-Punkt einfügen (aus der Datenbank)
                        Dim grund_Lage As New Lage
                        If bestehende_Lage IsNot Nothing Then
                            grund_Lage.X = bestehende_Lage.X
                            grund_Lage.Y = bestehende_Lage.Y
                            liste_Vergleich_Grund_aktuell_Lagen.Add(grund_Lage)
                        Else
                            grund_Lage.X = Import_Punkt.X
                            grund_Lage.Y = Import_Punkt.Y
                            liste_Vergleich_Grund_aktuell_Lagen.Add(grund_Lage)
                        End If
                        If bestehende_Höhe IsNot Nothing Then
                            Dim grund_Höhe As New Höhe
                            grund_Höhe.cs = bestehende_Höhe.cs
                            liste_Vergleich_Grund_aktuell_Höhen.Add(grund_Höhe)
                        Else
                            liste_Vergleich_Grund_aktuell_Höhen.Add(Nothing)
                        End If
                        'dann den aktuellen Import-Punkt einfügen (zum Vergleich mit dem Punkt aus der Datenbank)
                        Dim aktuell_Lage As New Lage
                        aktuell_Lage.X = Import_Punkt.X
                        aktuell_Lage.Y = Import_Punkt.Y
                        liste_Vergleich_Grund_aktuell_Lagen.Add(aktuell_Lage)
                        ' For a Double, comparing with Nothing compares with 0, so an import
                        ' height of 0 enters the comparison as missing.
                        If Import_Punkt.Z <> Nothing Then
                            Dim aktuell_Höhe As New Höhe
                            aktuell_Höhe.cs = Import_Punkt.Z
                            liste_Vergleich_Grund_aktuell_Höhen.Add(aktuell_Höhe)
                        Else
                            liste_Vergleich_Grund_aktuell_Höhen.Add(Nothing)
                        End If
                        Form_Dispose_x86(myfrmMittelung)
                        If myfrmMittelung Is Nothing Then
                            myfrmMittelung = New frmMittelung
                        End If
                        Call myfrmMittelung.Initialisiere_Werte(Import_Punkt.PNR, liste_Vergleich_Grund_aktuell_Lagen, liste_Vergleich_Grund_aktuell_Höhen)
                        ' The dialog is shown only when at least one of the values the form
                        ' derives from the two entries differs from the import X, Y or Z;
                        ' otherwise the import values are kept without asking.
                        If Import_Punkt.X <> myfrmMittelung.Mittel_X OrElse Import_Punkt.Y <> myfrmMittelung.Mittel_Y OrElse Import_Punkt.Z <> myfrmMittelung.Mittel_Z Then
                            Select Case myfrmMittelung.ShowDialog()
                                Case Windows.Forms.DialogResult.OK
                                    Import_Punkt.X = myfrmMittelung.Mittel_X
                                    Import_Punkt.Y = myfrmMittelung.Mittel_Y
                                    Import_Punkt.Z = myfrmMittelung.Mittel_Z
                                Case Else
                                    If Messagebox_mit_Standardbuttons_anzeigen("Import abbrechen?",
                                                                             vbYesNo, vbDefaultButton1, vbQuestion) = vbYes Then
                                        ' The points written so far are committed; lines, labels,
                                        ' areas and parameters are not written, and the function
                                        ' returns False.
                                        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                                        Return False
                                    End If
                                    ' Declining the abort still takes the form's values, as in the
                                    ' OK case.
                                    Import_Punkt.X = myfrmMittelung.Mittel_X
                                    Import_Punkt.Y = myfrmMittelung.Mittel_Y
                                    Import_Punkt.Z = myfrmMittelung.Mittel_Z
                            End Select
                        End If
                    End If

                    ' Point attributes (symbol code, ALKIS object type and marking) are
                    ' overwritten in every mode except keep-old, where they are set only on a
                    ' newly created point.
                    If Überschreibmodus <> Überschreibmodus_Typ.alt_beibehalten OrElse bestehender_Punkt Is Nothing Then
                        If bestehender_Punkt Is Nothing Then
                            ' A new point's default Lagen and Höhen are cleared so that it carries
                            ' only what this record supplies.
                            bestehender_Punkt = New Punkt
                            bestehender_Punkt.Lagen.Clear()
                            bestehender_Punkt.Höhen.Clear()
                            bestehender_Punkt.Punktnummer = Import_Punkt.PNR
                        End If
                        bestehender_Punkt.Symbolcode = Import_Punkt.SY
                        bestehender_Punkt.ALKIS_Objektart = Import_Punkt.OA
                        bestehender_Punkt.ALKIS_Abmarkung = Import_Punkt.ABM
                    End If
                    ' The position is written unless keep-old mode already found a matching Lage.
                    If Überschreibmodus <> Überschreibmodus_Typ.alt_beibehalten OrElse bestehende_Lage Is Nothing Then
                        'Lagebezug
                        If Math.Abs(Import_Punkt.X) < 999999999 AndAlso Math.Abs(Import_Punkt.Y) < 999999999 Then 'einzelne Punkte, die außerhalb dieses Wertebereiches liegen (eingebettet in eine SI30x-Datei) werden sonst vom Filter abgelehnt.
                            ' If the range check fails, no Lage is created or changed for this
                            ' record, yet the point itself is still passed on for saving below.
                            If bestehende_Lage Is Nothing Then
                                ' A new Lage takes the effective LST and is flagged ist_Alt_Lage,
                                ' so a later record with the same number and LST finds it as
                                ' existing.
                                bestehende_Lage = New Lage
                                bestehende_Lage.Lagestatus = aktuelle_LST
                                bestehende_Lage.ist_Alt_Lage = True
                                bestehender_Punkt.Lagen.Add(bestehende_Lage)
                            End If
                            bestehende_Lage.X = Import_Punkt.X
                            bestehende_Lage.Y = Import_Punkt.Y
                            bestehende_Lage.ALKIS_Description = Import_Punkt.DES
                            bestehende_Lage.ALKIS_Genauigkeitsstufe = Import_Punkt.GST
                            bestehende_Lage.ALKIS_Koordinatenstatus = Import_Punkt.KST
                            ' The test uses the raw record LST, so a blank LST that falls back to
                            ' the project status does not lead to the Y check.
                            If Import_Punkt.LST.EndsWith("89") Then
                                bestehende_Lage.Y = Import_Y_Koordinate_bei_LST_489_prüfen(bestehende_Lage.Y)
                            End If
                        End If
                    End If
                    If Überschreibmodus <> Überschreibmodus_Typ.alt_beibehalten OrElse bestehende_Höhe Is Nothing Then
                        ' No height is written when neither the record nor the project supplies an
                        ' HST.
                        If aktuelle_HST.Trim <> "" Then
                            If Math.Abs(Import_Punkt.Z) < 999999999 Then 'einzelne Punkte, die außerhalb dieses Wertebereiches liegen (eingebettet in eine SI30x-Datei) werden sonst vom Filter abgelehnt.
                                If bestehende_Höhe Is Nothing Then
                                    ' A new Höhe is created only when the record has a non-zero Z
                                    ' or its own HST; a stored height, however, is overwritten
                                    ' even with Z of 0.
                                    If Import_Punkt.Z <> Nothing OrElse Import_Punkt.HST <> "" Then
                                        bestehende_Höhe = New Höhe
                                        bestehende_Höhe.ist_Alt_Höhe = True
                                        bestehende_Höhe.Höhenstatus = aktuelle_HST
                                        bestehender_Punkt.Höhen.Add(bestehende_Höhe)
                                    End If
                                End If
                                If bestehende_Höhe IsNot Nothing Then bestehende_Höhe.cs = Import_Punkt.Z
                            End If
                        End If
                    End If
                    ' The second argument marks the point as new when it was not found before; the
                    ' index from the lookup is passed along.
                    Punkt_Global_aktualisieren(bestehender_Punkt, Not war_Punkt_in_DB, True, Index_bestehender_Punkt)

                    ' Counts every record that reached this step, including ones whose position
                    ' failed the range check.
                    FeinZaehler += 1
                Next
                Dim LinienZaehler As Integer = 0
                ' Lines are processed only if no cancel happened during the point loop.
                If ctrlProgress Is Nothing OrElse ctrlProgress.ist_abgebrochen = False Then
                    ' Next number to try for generated line end points; it is read as Decimal and
                    ' raised by 1 whenever a number is taken or already in use.
                    Dim Linien_Zählnummer As Decimal = CDec(INI_Wert_lesen(INIWert.Linien_Hilfspunkte_StartPNR))
                    If Import_Linien.Count > 0 Then
                        If ctrlProgress IsNot Nothing Then
                            If Import_Linien.Count = 1 Then
                                ctrlProgress.Init_Infotext("werte eine Linie aus")
                            Else
                                ctrlProgress.Init_Infotext("werte " & Import_Linien.Count & " Linien aus")
                            End If
                            Application.DoEvents()
                        End If
                    End If
                    ' Maps "Y;X" text to a point number for matching line ends; the key text must
                    ' be built the same way as for the line ends below, so that the string forms
                    ' of the doubles match.
                    Dim existierende_Lagen As New Dictionary(Of String, String) 'Key = Y;X Value = Punktnummer
                    Dim Liste_aller_Punktnummern As New HashSet(Of String)
                    For iiy As Integer = 0 To Punkte.Count - 1
                        Liste_aller_Punktnummern.Add(Punkte(iiy).Punktnummer)
                        Dim vorh_Punkt As Punkt = Punkte(iiy)
                        For jjy As Integer = 0 To vorh_Punkt.Lagen.Count - 1
                            ' Only the first Lage of each point that is ist_Alt_Lage in the
                            ' project LST enters the map, and for a repeated coordinate the first
                            ' point in Punkte keeps the key.
                            If vorh_Punkt.Lagen(jjy).ist_Alt_Lage AndAlso vorh_Punkt.Lagen(jjy).Lagestatus = orig_LST Then
                                Dim Vergleichs_Key As String = vorh_Punkt.Lagen(jjy).Y & ";" & vorh_Punkt.Lagen(jjy).X
                                If Not existierende_Lagen.ContainsKey(Vergleichs_Key) Then
                                    existierende_Lagen.Add(Vergleichs_Key, vorh_Punkt.Punktnummer)
                                End If
                                Exit For
                            End If
                        Next
                        vorh_Punkt = Nothing
                    Next
                    For i As Integer = 0 To Import_Linien.Count - 1
                        For j As Integer = 0 To 1
                            Dim SuchPNR As String = If(j = 0, Import_Linien(i).PNR1, Import_Linien(i).PNR2)
                            If String_Zeichenhäufigkeit(SuchPNR, "."c) = 3 Then
                                Dim Teile() As String = SuchPNR.Split("."c)
                                Dim su As String = Teile(0) & "," & Teile(1)
                                Dim sv As String = Teile(2) & "," & Teile(3)
                                Dim Yu As Double = Convert.ToDouble(su)
                                Dim Xv As Double = Convert.ToDouble(sv)
                                Dim Linie_PNR As String = "" 'Nummer des Start- bzw. Endpunktes
                                Dim S1 As String = Yu & ";" & Xv
                                ' When the map has no entry, every Lage of every point is scanned
                                ' for exactly equal coordinates; a point supplies the number only
                                ' if its first matching Lage is ist_Alt_Lage in the project LST.
                                If existierende_Lagen.TryGetValue(S1, Linie_PNR) = False Then
                                    For iiy As Integer = 0 To Punkte.Count - 1
                                        For jjy As Integer = 0 To Punkte(iiy).Lagen.Count - 1
                                            If Punkte(iiy).Lagen(jjy).Y = Yu AndAlso Punkte(iiy).Lagen(jjy).X = Xv Then
                                                If Punkte(iiy).Lagen(jjy).ist_Alt_Lage = False OrElse Not Punkte(iiy).Lagen(jjy).Lagestatus = orig_LST Then
                                                    ' Leaves only this point's Lage loop; the scan goes
                                                    ' on with the next point.
                                                    Exit For
                                                End If
                                                Linie_PNR = Punkte(iiy).Punktnummer
                                                Exit For
                                            End If
                                        Next
                                        If Linie_PNR <> "" Then Exit For
                                    Next
                                End If
                                If Linie_PNR <> "" Then
                                    If j = 0 Then
                                        Import_Linien(i).PNR1 = Linie_PNR
                                    Else
                                        Import_Linien(i).PNR2 = Linie_PNR
                                    End If
                                Else
                                    ' No point exists at these coordinates, so a helper point gets
                                    ' the first free number; e.g. a start of 90000 with 90000 and
                                    ' 90001 taken yields 90002 and leaves the counter at 90003.
                                    Dim VPNR As String = ""
                                    Do
                                        ' The Decimal counter is turned into text for the lookup,
                                        ' so it matches only point numbers in that same text form.
                                        If Liste_aller_Punktnummern.Contains(Linien_Zählnummer) = False Then
                                            VPNR = Linien_Zählnummer
                                        Else
                                            Linien_Zählnummer += 1
                                        End If
                                    Loop Until Not VPNR = ""
                                    Dim Startpunkt_n As New Punkt
                                    Startpunkt_n.Punktnummer = VPNR
                                    Startpunkt_n.Symbolcode = "9998"
                                    ' Relies on a new Punkt starting with one Lage, which is
                                    ' filled directly here instead of being cleared as in the
                                    ' point loop.
                                    Startpunkt_n.Lagen(0).Lagestatus = orig_LST
                                    Startpunkt_n.Lagen(0).ist_Alt_Lage = True
                                    Startpunkt_n.Lagen(0).Y = Yu
                                    Startpunkt_n.Lagen(0).X = Xv
                                    ' Helper points get symbol code 9998 and an accuracy level
                                    ' read from the INI file.
                                    Startpunkt_n.Lagen(0).ALKIS_Genauigkeitsstufe = INI_Wert_lesen(INIWert.Linien_Hilfspunkte_GST)
                                    Linien_Zählnummer += 1
                                    Punkt_Global_aktualisieren(Startpunkt_n)
                                    ' Registering the coordinate and number lets the other end of
                                    ' this line, or later lines, reuse the helper point instead of
                                    ' creating another.
                                    existierende_Lagen.Add(Yu & ";" & Xv, VPNR)
                                    Liste_aller_Punktnummern.Add(VPNR)
                                    If j = 0 Then
                                        Import_Linien(i).PNR1 = Startpunkt_n.Punktnummer
                                    Else
                                        Import_Linien(i).PNR2 = Startpunkt_n.Punktnummer
                                    End If
                                End If
                            End If
                        Next
                        ' Every line is stored, whether or not its end numbers were rewritten.
                        Globale_Objekte.SQL_Datenbankzugriff.setLinie(Import_Linien(i))
                        LinienZaehler += 1
                        If ctrlProgress IsNot Nothing Then
                            Progress_Zähler += 1
                            If Progress_Zähler >= Progress_Schritt Then
                                ctrlProgress.PerformStep(Progress_Zähler)
                                Progress_Zähler = 0
                                If ctrlProgress.ist_abgebrochen Then
                                    Call Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
                Dim BeschrifungsZaehler As Integer = 0
                Dim alle_Beschrifungen_aus_Datenbank As New List(Of Beschriftung_aus_Datenbank)
                If ctrlProgress Is Nothing OrElse ctrlProgress.ist_abgebrochen = False Then
                    If Import_Beschriftungen.Count > 0 Then
                        ' Existing labels are loaded once and extended with each inserted import
                        ' label, so repeats within the import are caught as well.
                        alle_Beschrifungen_aus_Datenbank = Globale_Objekte.SQL_Datenbankzugriff.getBeschriftungen()
                        If ctrlProgress IsNot Nothing Then
                            If Import_Beschriftungen.Count = 1 Then
                                ctrlProgress.Init_Infotext("werte eine Beschriftung aus")
                            Else
                                ctrlProgress.Init_Infotext("werte " & Import_Beschriftungen.Count & " Beschriftungen aus")
                            End If
                            Application.DoEvents()
                        End If
                        ' Walking backwards, the last label of the import is compared first.
                        For i As Integer = Import_Beschriftungen.Count - 1 To 0 Step -1
                            Dim neue_Beschriftung As Boolean = True
                            For h As Integer = 0 To alle_Beschrifungen_aus_Datenbank.Count - 1
                                ' A stored label at the same Y, X and text is a candidate; it
                                ' counts as the same label only if angle and type also match, and
                                ' then the import label is skipped.
                                If h <= alle_Beschrifungen_aus_Datenbank.Count - 1 AndAlso alle_Beschrifungen_aus_Datenbank(h).Y = Import_Beschriftungen(i).Y _
                                AndAlso alle_Beschrifungen_aus_Datenbank(h).X = Import_Beschriftungen(i).X _
                                AndAlso alle_Beschrifungen_aus_Datenbank(h).Text = Import_Beschriftungen(i).Text Then
                                    If alle_Beschrifungen_aus_Datenbank(h).Winkel = Import_Beschriftungen(i).Winkel _
                                    AndAlso alle_Beschrifungen_aus_Datenbank(h).Art = Import_Beschriftungen(i).Art Then
                                        neue_Beschriftung = False
                                    End If
                                    ' A candidate that differs in angle or type and has a positive
                                    ' ID is deleted and replaced by the import label; with an ID
                                    ' of 0 or less it stays, and the import label is added beside
                                    ' it.
                                    If neue_Beschriftung AndAlso alle_Beschrifungen_aus_Datenbank(h).ID > 0 Then
                                        'wenn neue Beschriftung, bestehende Beschriftung überschreiben
                                        Globale_Objekte.SQL_Datenbankzugriff.deleteBeschriftung(alle_Beschrifungen_aus_Datenbank(h).ID)
                                        alle_Beschrifungen_aus_Datenbank.RemoveAt(h)
                                    End If
                                    ' Only the first candidate with matching position and text is
                                    ' examined.
                                    Exit For
                                End If
                            Next
                            If neue_Beschriftung Then
                                Globale_Objekte.SQL_Datenbankzugriff.setBeschriftung(Import_Beschriftungen(i))
                                alle_Beschrifungen_aus_Datenbank.Add(Import_Beschriftungen(i))
                                BeschrifungsZaehler += 1
                            End If
                            If ctrlProgress IsNot Nothing Then
                                Progress_Zähler += 1
                                If Progress_Zähler >= Progress_Schritt Then
                                    ctrlProgress.PerformStep(Progress_Zähler)
                                    Progress_Zähler = 0
                                    If ctrlProgress.ist_abgebrochen Then
                                        Call Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
                Dim FlächenZaehler As Integer = 0
                Dim alle_Flächen_aus_Datenbank As New List(Of Fläche_aus_Datenbank)
                If ctrlProgress Is Nothing OrElse ctrlProgress.ist_abgebrochen = False Then
                    If Import_Flächen.Count > 0 Then
                        ' Existing areas are loaded once and extended with each inserted area, so
                        ' repeated areas within the import are skipped as well.
                        alle_Flächen_aus_Datenbank = Globale_Objekte.SQL_Datenbankzugriff.getFlächen()
                        If ctrlProgress IsNot Nothing Then
                            If Import_Flächen.Count = 1 Then
                                ctrlProgress.Init_Infotext("werte eine Fläche aus")
                            Else
                                ctrlProgress.Init_Infotext("werte " & Import_Flächen.Count & " Flächen aus")
                            End If
                            Application.DoEvents()
                        End If
                        For i As Integer = Import_Flächen.Count - 1 To 0 Step -1
                            Dim neue_Fläche As Boolean = True
                            For h As Integer = 0 To alle_Flächen_aus_Datenbank.Count - 1
                                ' Two areas are equal when type and vertex counts match and every
                                ' X, then every Y, matches in the same order; the same outline
                                ' with another start vertex counts as a different area.
                                If alle_Flächen_aus_Datenbank(h).X.Count = Import_Flächen(i).X.Count AndAlso alle_Flächen_aus_Datenbank(h).Y.Count = Import_Flächen(i).Y.Count AndAlso alle_Flächen_aus_Datenbank(h).Art = Import_Flächen(i).Art Then
                                    Dim UdX As Boolean = True
                                    For hx As Integer = 0 To alle_Flächen_aus_Datenbank(h).X.Count - 1
                                        If alle_Flächen_aus_Datenbank(h).X(hx) <> Import_Flächen(i).X(hx) Then UdX = False : Exit For
                                    Next
                                    If UdX Then
                                        Dim UdY As Boolean = True
                                        For hy As Integer = 0 To alle_Flächen_aus_Datenbank(h).Y.Count - 1
                                            If alle_Flächen_aus_Datenbank(h).Y(hy) <> Import_Flächen(i).Y(hy) Then UdY = False : Exit For
                                        Next
                                        If UdY Then neue_Fläche = False : Exit For
                                    End If
                                End If
                            Next
                            ' An equal area is skipped without updating the stored one.
                            If neue_Fläche Then
                                Globale_Objekte.SQL_Datenbankzugriff.setFläche(Import_Flächen(i))
                                alle_Flächen_aus_Datenbank.Add(Import_Flächen(i))
                                FlächenZaehler += 1
                            End If
                            If ctrlProgress IsNot Nothing Then
                                Progress_Zähler += 1
                                If Progress_Zähler >= Progress_Schritt Then
                                    ctrlProgress.PerformStep(Progress_Zähler)
                                    Progress_Zähler = 0
                                    If ctrlProgress.ist_abgebrochen Then
                                        Call Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
                'Festlegung der Parameter im Projekt
                If Parameter.Count > 0 Then
                    ' Parameters are applied even after a cancel, since no ist_abgebrochen check
                    ' guards this loop.
                    For Each Parametername As String In Parameter.Keys
                        Dim Parameterwert As String = Parameter(Parametername)
                        Select Case Parametername.ToLower
                            Case "land"
                                Dim csparameterwert = Parameterwert.ToUpper
                                Select Case csparameterwert
                                    ' Only one of the sixteen German state codes is accepted, in
                                    ' any letter case; any other value leaves Bundesland
                                    ' unchanged.
                                    Case "BW", "BY", "BE", "BB", "HB", "HH", "HE", "MV", "NI", "NW", "RP", "SL", "SN", "ST", "SH", "TH"
                                        Globale_Objekte.Parameter.Bundesland = Parameterwert.ToUpper
                                End Select
                            Case "mrw"
                                Dim Mittlerer_Rechtswert As Double = Convert.ToDouble(Parameterwert)
                            Case "mgh"
                                Dim Mittlere_Geländehöhe As Double = Convert.ToDouble(Parameterwert)
                        End Select
                        If ctrlProgress IsNot Nothing Then
                            Progress_Zähler += 1
                            If Progress_Zähler >= Progress_Schritt Then
                                ctrlProgress.PerformStep(Progress_Zähler)
                                Progress_Zähler = 0
                                If ctrlProgress.ist_abgebrochen Then
                                    Call Messagebox_mit_Standardbuttons_anzeigen("Import durch Benutzer abgebrochen.")
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.Init_Infotext("speichere Daten...")
                    Application.DoEvents()
                End If

                ' All point, line, label and area writes of this import become permanent here.
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                Globale_Objekte.SQL_Datenbankzugriff.Vacuum() 'nicht benötigten Datenbank-Speicherplatz freigeben
                ' The cached lists are reloaded only when something of that kind was written;
                ' after an area reload the area graphics are rebuilt.
                If LinienZaehler > 0 Then
                    Linien_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getLinien()
                End If
                If BeschrifungsZaehler > 0 Then
                    Beschriftungen_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getBeschriftungen()
                End If
                If FlächenZaehler > 0 Then
                    Flächen_aus_DB = Globale_Objekte.SQL_Datenbankzugriff.getFlächen()
                    Call Grafik_Flächen_initialisieren()
                End If
                Dim Anzahl_neu_hinzugefügter_LST As Integer = 0
                ' Each distinct LST used by the points is compared, trimmed, with the project's
                ' status list; unknown ones are added and counted.
                For Each LST_Name As String In Liste_LST_Daten
                    Dim Gefunden = False
                    For Each projekt_lst In Globale_Objekte.Parameter.Lagestati
                        If projekt_lst.LST.Trim = LST_Name.Trim Then
                            Gefunden = True
                            Exit For
                        End If
                    Next
                    If Gefunden = False Then
                        LST_zum_Projekt_hinzu(LST_Name)
                        Anzahl_neu_hinzugefügter_LST += 1
                    Else
                        ' For an existing 489 in local (transverse Mercator) mapping, the mean easting and mean terrain
                        ' height are recalculated and the status list is saved and reloaded.
                        If LST_Name = "489" Then
                            For Each projekt_lst In Globale_Objekte.Parameter.Lagestati
                                If projekt_lst.LST.Trim = LST_Name.Trim Then
                                    Select Case projekt_lst.Abbildungsvorschrift
                                        Case Lagestatus.Abbildungsvorschriften.lokal, Lagestatus.Abbildungsvorschriften.lokal
                                            projekt_lst.mittlerer_Rechtswert = Mittlerer_Rechtswert_zu_LST(LST_Name)
                                            projekt_lst.mittlere_Gelände_Höhe = Mittlere_Geländehöhe_zu_HST(Globale_Objekte.Parameter.HST)
                                    End Select
                                    Globale_Objekte.Parameter.Lagestati_Speichern()
                                    Globale_Objekte.Parameter.Lagestati_Laden()
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
                dauer.Stop()
                ' The summary shows processed points and written lines, labels and areas; e.g.
                ' 2345 ms appears as 2.35 seconds, with the culture's decimal separator.
                Call Messagebox_mit_Standardbuttons_anzeigen("Importvorgang beendet!" & Environment.NewLine _
                 & Environment.NewLine & "aktualisierte Punkte: " & FeinZaehler _
                 & Environment.NewLine & "aktualisierte Linien: " & LinienZaehler _
                 & Environment.NewLine & "aktualisierte Beschriftungen: " & BeschrifungsZaehler _
                 & Environment.NewLine & "aktualisierte Flächen: " & FlächenZaehler _
                 & Environment.NewLine & Environment.NewLine & "Dauer: " & (dauer.ElapsedMilliseconds / 1000).ToString("0.00") & " Sek.")
                ' When statuses were added, the user is told and then sent to the modal parameter
                ' form to review them.
                If Anzahl_neu_hinzugefügter_LST > 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen((If(Anzahl_neu_hinzugefügter_LST = 1, "Ein neuer LST wurde dem Projekt hinzugefügt.",
                    Anzahl_neu_hinzugefügter_LST & " LSTs wurden dem Projekt hinzugefügt.")) &
                     Environment.NewLine & Environment.NewLine & "Bitte überprüfen Sie nun die LST-Parameter in den Projekteinstellungen.")
                    If alle_Punkte_haben_den_gleichen_LST = False Then
                        ' The editing LST is set back to the project LST held before the import.
                        Globale_Objekte.Parameter.LST = orig_LST 'Damit nicht der Bearbeitungs-LST auf irgendeinen Punkt aus einer Datei mit bunt gemischten LST festgelegt wird sondern unverändert bleibt oder selbst festgelegt werden kann.
                    End If
                    Form_Dispose_x86(myfrmParameter)
                    If myfrmParameter Is Nothing Then
                        myfrmParameter = New frmParameter(True)
                    End If
                    Cursor_Default()
                    myfrmParameter.ShowDialog()
                End If
                ' With a progress control the result is False after a cancel, even though the data
                ' handled before the cancel were committed.
                If ctrlProgress IsNot Nothing Then
                    Return Not ctrlProgress.ist_abgebrochen
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            Fehlerdialog(ex, "Datenaustausch (Import)")
            ' On any error an open transaction is committed, so whatever was written before the
            ' exception is kept.
            If Globale_Objekte.SQL_Datenbankzugriff.Transaction_Aktiv Then
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
            End If
        End Try
        ' Reached after an exception or when no records of any kind were left to import.
        Return False
    End Function

#End Region


End Class
