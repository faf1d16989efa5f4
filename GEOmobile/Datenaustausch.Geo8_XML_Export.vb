' Writes a GEO8 project's data to XML files in the export directory or a given directory. Points
' and lines go to "<Projekt>_PRJ.xml" and one measurement stack goes to "<Projekt>_M<NN>.xml".
' When the project name equals Globale_Objekte.Projektname, the data comes from the in-memory
' globals and the global database access; otherwise "<Projekt>.db" under DatenPfad is opened and
' closed again afterwards. The full export calls the point export and then the stack export once
' per stack, reads each temporary file back as bytes, deletes it, and serialises all of those
' bytes into one "<Projekt>_GIM.xml". Errors are shown through Fehlerdialog instead of being
' thrown, so the two single exports signal failure by returning an empty string.
Imports System.IO
Imports System.Windows.Forms
Imports Renvaren.Controls.AdvancedList
Imports System.Data.Odbc
Imports System.Data.SQLite
Imports NorbeTia_DA_Server
Imports NorbeTia.Clients
Imports NorbeTia_DA_Server.da_server
Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization
Imports NorbeTia.Basis.Funktionen
Partial Public NotInheritable Class Datenaustausch

#Region "GEO8"
    Partial Public Class Geo8

        ''' <summary>
        ''' exportiert die Punktdaten eines Projekts im XML-Format
        ''' </summary>
        ''' <param name="Projektname">Projektname</param>
        ''' <param name="Verzeichnis_manuell">[optional; leer] manuell vorgegebenes Verzeichnis; falls nicht angegeben, wird das Hauptexportverzeichnis verwendet</param>
        ''' <returns>vollständiger Pfad der Exportdatei bzw leerer String bei Fehler</returns>
        Public Shared Function Export_Projekt_Punktdaten_über_XML(ByVal Projektname As String, Optional ByVal Verzeichnis_manuell As String = "") As String

            Funktionen.GC_Release(100, 25)


            ' Stays empty unless serialisation reports success, so both an exception and a False
            ' result from SerialisiereObjekt_XML give the caller an empty string.
            Dim ret As String = ""
            Try

                'Export aus Datenbank / aktuellem Projekt
                Dim PL_List = New List(Of PL)

                ' The current project is exported from memory: every loaded point, plus only those
                ' lines from Linien_aus_DB that are flagged manuell_angelegt. Any other project
                ' name is read from its own database file.
                If Projektname = Globale_Objekte.Projektname Then
                    For i As Integer = 0 To Globale_Objekte.Punkte.Count - 1
                        ' Each PL entry carries either a point or a line, with the other argument
                        ' left as Nothing, so points and lines share one serialised list.
                        PL_List.Add(New PL(Globale_Objekte.Punkte(i), Nothing))
                    Next

                    ' DoEvents lets the UI process pending messages between the long copy loops so
                    ' the window keeps repainting during export.
                    System.Windows.Forms.Application.DoEvents()

                    For i As Integer = 0 To Globale_Objekte.Linien_aus_DB.Count - 1
                        If Globale_Objekte.Linien_aus_DB(i).manuell_angelegt Then PL_List.Add(New PL(Nothing, Globale_Objekte.Linien_aus_DB(i)))
                    Next
                    System.Windows.Forms.Application.DoEvents()
                Else
                    ' The project database is expected at DatenPfad\<Projektname>.db, for example
                    ' "Nord" resolves to DatenPfad\Nord.db.
                    Dim DB_Name As String = System.IO.Path.Combine(Globale_Objekte.DatenPfad, Projektname & ".db")
                    Dim SQL_DB As New SQL_Datenbank
                    Dim SQL_DBA As New SQL_Datenbankzugriff(SQL_DB)
                    ' Creates a private connection object for the other project, so the globally
                    ' opened database of the current project is left untouched.
                    SQL_DB.Init_Datenbank(DB_Name, Nothing, SQL_DBA, True)

                    Try
                    ' Both filter arguments are passed as Nothing when fetching points from the
                    ' other project's database, and each resulting point is wrapped in a PL the
                    ' same way as in the in-memory branch.
                    Dim SQL_Punkte As List(Of Punkt) = SQL_DBA.getPunkte(Nothing, Nothing)
                    For i As Integer = 0 To SQL_Punkte.Count - 1
                        PL_List.Add(New PL(SQL_Punkte(i), Nothing))
                    Next
                    ' Clear and TrimExcess release the temporary list's backing array once its
                    ' items have been copied into PL_List, which lowers peak memory for large
                    ' projects.
                    SQL_Punkte.Clear()
                    SQL_Punkte.TrimExcess()
                    System.Windows.Forms.Application.DoEvents()

                    ' The lines come from getLinien with True as the second argument. Unlike the
                    ' in-memory branch, no manuell_angelegt filter is applied here.
                    Dim SQL_Linien As List(Of Linie_aus_Datenbank) = SQL_DBA.getLinien(Nothing, True)
                    For i As Integer = 0 To SQL_Linien.Count - 1
                        PL_List.Add(New PL(Nothing, SQL_Linien(i)))
                    Next
                    SQL_Linien.Clear()
                    SQL_Linien.TrimExcess()
                    System.Windows.Forms.Application.DoEvents()

                    ' Connections to the other project's database are closed after reading points
                    ' and lines, also when reading fails.
                    Finally
                        SQL_DB.Schließe_Verbindungen(False)
                    End Try
                End If

                Dim Dateiname As String
                ' An empty Verzeichnis_manuell selects the global ExportPfad. For example, project
                ' "Nord" with no directory given is written to ExportPfad\Nord_PRJ.xml.
                If Verzeichnis_manuell = "" Then
                    Dateiname = IO.Path.Combine(Globale_Objekte.ExportPfad, Projektname & "_PRJ.xml")
                Else
                    Dateiname = IO.Path.Combine(Verzeichnis_manuell, Projektname & "_PRJ.xml")
                End If

                ' The serialiser's Boolean result decides whether the path is handed back. An
                ' existing file with the same name is the serialiser's concern, not this method's.
                If SerialisiereObjekt_XML(PL_List, Dateiname, Nothing) Then ret = Dateiname


            Catch ex As Exception
                ' The exception is shown to the user and swallowed, so the function still returns
                ' normally with ret unchanged.
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 Projekt-XML)")

            End Try

            Return ret

        End Function


        ''' <summary>
        ''' exportiert ein Projekt inklusive Schlagfotos
        ''' </summary>
        ''' <param name="Projektname">Projektname</param>
        ''' <param name="Verzeichnis_manuell">[optional; leer] manuell vorgegebener Pfad; falls nicht angegeben, wird das Export-Hauptverzeichnis benutzt</param>
        Public Shared Function Export_aktuelles_Projekt_vollständig_über_XML(ByVal Projektname As String, Optional ByVal Verzeichnis_manuell As String = "", Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As String


            ' The target path is fixed before the Try block, so it is returned even when any later
            ' step fails.
            Dim Dateiname As String = IO.Path.Combine(If(Verzeichnis_manuell = "", Globale_Objekte.ExportPfad, Verzeichnis_manuell), Projektname & "_GIM.xml")
            Dim Dateiname_temp As String
            Dim Projekt_komplett_XML As New Projekt_vollständig_XML

            Try

                ' The progress control is optional. When it is given, its label is updated and
                ' PerformStep(1) is called three times on the success path: after the points,
                ' after the stacks and after saving.
                If ctrlProgress IsNot Nothing Then ctrlProgress.itmInfotext.Label = "exportiere Punkte"

                'Punkte
                Dateiname_temp = Export_Projekt_Punktdaten_über_XML(Globale_Objekte.Projektname, Verzeichnis_manuell)

                ' The temporary point file is written into the same directory as the final export.
                ' Its raw bytes are embedded and the file is deleted immediately, so only the
                ' _GIM.xml file remains.
                Projekt_komplett_XML.Punktdaten_XML = Funktionen.ReadAllBytes(Dateiname_temp)

                File.Delete(Dateiname_temp)

                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.itmInfotext.Label = "exportiere Meßdaten"
                    ctrlProgress.PerformStep(1)
                End If

                'Meßdaten
                Dim Meßstapel_liste As List(Of String) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes()
                ' Passed as Linien_exportieren to the stack export, so lines are embedded only in
                ' the first stack's XML and are not repeated in later stacks.
                Dim Erste_Berechnung As Boolean = True
                ' Stacks are processed in the order returned by getBerechnungsdateiIndizes, and
                ' Meßstapel receives their bytes in that same order.
                For Each Messstapel As String In Meßstapel_liste

                    ' The transfer date argument is False, so a full project export never records
                    ' a transfer date on the stacks.
                    Dateiname_temp = Export_Meßstapel_über_XML(Globale_Objekte.Projektname, Messstapel, Verzeichnis_manuell, Erste_Berechnung, False)

                    Dim bBytes As Byte() = Funktionen.ReadAllBytes(Dateiname_temp)
                    ' Each temporary _M<NN>.xml file is removed after it is read, so a failure
                    ' later in the loop leaves at most the file currently being processed on disk.
                    File.Delete(Dateiname_temp)

                    Projekt_komplett_XML.Meßstapel.Add(bBytes)
                    Erste_Berechnung = False


                Next

                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.itmInfotext.Label = "speichere Exportdatei"
                    ctrlProgress.PerformStep(1)
                End If

                Funktionen.GC_Release(100, 25)
                ' The result of this serialisation is not checked. Whether it succeeds or not,
                ' Dateiname is returned below.
                SerialisiereObjekt_XML(Projekt_komplett_XML, Dateiname, Nothing)

                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.PerformStep(1)
                End If

            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Fehler beim Exportieren des Projekts!")
            End Try

            ' Returns the computed _GIM.xml path in all cases, including after an error dialog.
            ' Callers must check the file itself if they need to know it was written.
            Return Dateiname

        End Function

        ''' <summary>
        ''' exportiert einen Meßstapel einer GEO8-Datenbank als XML-Datei (Messungen und Projektdaten)
        ''' </summary>
        ''' <param name="Projektname">Projektname</param>
        ''' <param name="Meßstapel">Index der Meßstapels</param>
        ''' <param name="Verzeichnis_manuell">[ optional; leer ] manuell vorgegebener Pfad; falls nicht angegeben, wird das Export-Hauptverzeichnis benutzt</param>
        ''' <param name="Übertragungsdatum_vermerken">[ optional; false ] Wenn dieser Parameter gesetzt ist, wird das Übertragungsdatum eingetragen; das neue Übertragungsdatum wird vorher berechnet und dann geschrieben; somit wird auch das neue Datum exportiert.</param>
        ''' <returns>vollständiger Pfad der Exportdatei</returns>
        Public Shared Function Export_Meßstapel_über_XML(ByVal Projektname As String, ByVal Meßstapel As String, Optional ByVal Verzeichnis_manuell As String = "", Optional ByVal Linien_exportieren As Boolean = True, Optional ByVal Übertragungsdatum_vermerken As Boolean = False) As String

            Funktionen.GC_Release(100, 25)

            Dim ret As String = ""
            ' These stay Nothing for the current project. Later code tests them to choose the data
            ' source (line export) and to decide whether a connection must be closed.
            Dim SQL_DB As SQL_Datenbank = Nothing
            Dim SQL_DBA As SQL_Datenbankzugriff = Nothing

            Try
                Dim Berechnungen_überall As New List(Of XML_Berechnung)
                Dim Foto_Dateinamen As New List(Of String)


                ' The list of calculations for the given stack comes from the global access for
                ' the current project and from the newly opened database otherwise.
                Dim BS_liste As List(Of Berechnung)
                If Projektname = Globale_Objekte.Projektname Then
                    BS_liste = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(Meßstapel)
                    If Übertragungsdatum_vermerken Then
                        ' The calculations are fetched before the transfer date is written with
                        ' Now.
                        Globale_Objekte.SQL_Datenbankzugriff.setBerechnungsdatei_Übertragungsdatum(Meßstapel, Now)
                    End If
                Else
                    Dim DB_Name As String = System.IO.Path.Combine(Globale_Objekte.DatenPfad, Projektname & ".db")
                    SQL_DB = New SQL_Datenbank
                    SQL_DBA = New SQL_Datenbankzugriff(SQL_DB)
                    SQL_DB.Init_Datenbank(DB_Name, Nothing, SQL_DBA, True)

                    BS_liste = SQL_DBA.getBerechnungen(Meßstapel)
                    If Übertragungsdatum_vermerken Then
                        SQL_DBA.setBerechnungsdatei_Übertragungsdatum(Meßstapel, Now)
                    End If

                End If
                ' Each calculation becomes one XML_Berechnung, and it is appended below even when
                ' it has no steps.
                For i As Integer = 0 To BS_liste.Count - 1

                    Dim Berechnung_XML As New XML_Berechnung
                    Berechnung_XML.Berechnung = BS_liste(i)

                    'enum Berechnung.Typdefinitionen -> Integer
                    Berechnung_XML.Berechnung_Typ_Kennzeichnung = CInt(BS_liste(i).Typ)

                    'Berechnungsschritte
                    Dim BSt_liste As List(Of Berechnungsschritt)
                    ' Steps are loaded per calculation ID from the same source the calculations
                    ' came from.
                    If Projektname = Globale_Objekte.Projektname Then
                        BSt_liste = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(BS_liste(i).ID)
                    Else
                        BSt_liste = SQL_DBA.getBerechnungsschritte(BS_liste(i).ID)
                    End If

                    ' Everything that touches step 0 sits inside this block, so a calculation
                    ' without steps is exported bare.
                    If BSt_liste.Count > 0 Then

                        Try


                            ' This control-point pre-check runs only when the INI value is exactly
                            ' "1". It edits the step objects in place before they are converted to
                            ' strings below, so its changes end up in the export.
                            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Datenaustausch_Kontrollpunkt_Prüfung) = "1" Then
                                ' Loaded lazily, at most once per calculation, and only for a
                                ' foreign project whose steps actually need a point lookup.
                                Dim SQL_Punkte_Kompletter_Export_ggf As List(Of Punkt) = Nothing
                                For Each Berechnungsschritt_Objekt As Berechnungsschritt In BSt_liste

                                    ' Only steps whose Punktcode_Index is a number equal to 0 are
                                    ' considered. Blank or non-numeric values such as "" or "x"
                                    ' are skipped.
                                    Dim PCI As String = Berechnungsschritt_Objekt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                                    If PCI.Trim <> String.Empty AndAlso IsNumeric(PCI) AndAlso CInt(PCI) = 0 Then
                                        Dim PNR As String = Berechnungsschritt_Objekt.hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)

                                        If PNR IsNot Nothing AndAlso PNR <> String.Empty Then

                                            If Projektname = Globale_Objekte.Projektname Then

                                                Dim Dummy As Integer = -1
                                                ' Dummy is passed in as -1 and is not read
                                                ' afterwards. A point number that is not found
                                                ' returns Nothing, and that step is left unchanged.
                                                Dim Punkt_Objekt As Punkt = Funktionen.Ermittle_Punkt_zu_PNR(PNR, Dummy)
                                                If Punkt_Objekt IsNot Nothing Then

                                                    ' Only old positions (ist_Alt_Lage) are checked. The
                                                    ' first one that passes the accuracy test rewrites
                                                    ' the step, and Exit For stops the search there.
                                                    For i2 As Integer = 0 To Punkt_Objekt.Lagen.Count - 1

                                                        If Punkt_Objekt.Lagen(i2).ist_Alt_Lage Then

                                                            Dim Stufe_ok As Boolean = False
                                                            Try
                                                                ' ALKIS_Genauigkeitsstufe has priority:
                                                                ' ALKIS_Description is tested only when the former
                                                                ' is empty or non-numeric. For example, "2100"
                                                                ' passes, while "2200" fails and is not rescued by a
                                                                ' numeric description.
                                                                If Not String.IsNullOrEmpty(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) AndAlso IsNumeric(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) Then
                                                                    ' Int truncates after converting the string, so
                                                                    ' "2100.9" becomes 2100 and still passes. Conversion
                                                                    ' errors fall into the empty Catch and leave
                                                                    ' Stufe_ok False.
                                                                    If Int(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) <= 2100 Then Stufe_ok = True
                                                                ElseIf Not String.IsNullOrEmpty(Punkt_Objekt.Lagen(i2).ALKIS_Description) AndAlso IsNumeric(Punkt_Objekt.Lagen(i2).ALKIS_Description) Then
                                                                    If Int(Punkt_Objekt.Lagen(i2).ALKIS_Description) <= 1020 Then Stufe_ok = True
                                                                End If
                                                            Catch
                                                            End Try

                                                            If Stufe_ok Then
                                                                ' Sets Punktcode_Index to 7 and clears description,
                                                                ' symbol code, accuracy, coordinate status and
                                                                ' object type on the step, so the exported step
                                                                ' carries none of those values.
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, 7)
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, String.Empty)
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, String.Empty)
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, String.Empty)
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, String.Empty)
                                                                Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, String.Empty)
                                                                Exit For

                                                            End If
                                                        End If
                                                    Next
                                                End If

                                            Else

                                                ' The dot is replaced by a comma before
                                                ' Convert.ToDecimal, which parses with the current
                                                ' culture. For example, "1001.5" becomes "1001,5",
                                                ' which a comma-decimal culture reads as 1001.5.
                                                Dim PNRd As Decimal = Convert.ToDecimal(PNR.Replace(".", ","))

                                                If SQL_Punkte_Kompletter_Export_ggf Is Nothing Then SQL_Punkte_Kompletter_Export_ggf = SQL_DBA.getPunkte(Nothing, Nothing)

                                                ' A linear scan over all points, matched on
                                                ' Punktnummer_Decimal. Only the first point with
                                                ' that number is examined, and the Exit For below
                                                ' ends the scan.
                                                For Each Punkt_Objekt As Punkt In SQL_Punkte_Kompletter_Export_ggf

                                                    If Punkt_Objekt.Punktnummer_Decimal = PNRd Then

                                                        For i2 As Integer = 0 To Punkt_Objekt.Lagen.Count - 1

                                                            If Punkt_Objekt.Lagen(i2).ist_Alt_Lage Then

                                                                Dim Stufe_ok As Boolean = False
                                                                Try
                                                                    ' Same accuracy rule as in the current-project
                                                                    ' branch: Genauigkeitsstufe at or below 2100, or,
                                                                    ' failing a numeric value there, Description at or
                                                                    ' below 1020.
                                                                    If Not String.IsNullOrEmpty(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) AndAlso IsNumeric(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) Then
                                                                        If Int(Punkt_Objekt.Lagen(i2).ALKIS_Genauigkeitsstufe) <= 2100 Then Stufe_ok = True
                                                                    ElseIf Not String.IsNullOrEmpty(Punkt_Objekt.Lagen(i2).ALKIS_Description) AndAlso IsNumeric(Punkt_Objekt.Lagen(i2).ALKIS_Description) Then
                                                                        If Int(Punkt_Objekt.Lagen(i2).ALKIS_Description) <= 1020 Then Stufe_ok = True
                                                                    End If
                                                                Catch
                                                                End Try

                                                                If Stufe_ok Then
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, 7)
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, String.Empty)
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, String.Empty)
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, String.Empty)
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, String.Empty)
                                                                    Berechnungsschritt_Objekt.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, String.Empty)
                                                                    Exit For

                                                                End If
                                                            End If
                                                        Next
                                                        ' Leaves the point search after the first number
                                                        ' match, whether or not one of its positions
                                                        ' qualified.
                                                        Exit For

                                                    End If

                                                Next

                                            End If
                                        End If
                                    End If
                                Next

                            End If

                        Catch ex As Exception
                            ' Any failure in the pre-check is only logged, and the export
                            ' continues with the steps in whatever state they reached. Edits made
                            ' before the failure stay in place.
                            Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler bei der Auswertung, ob Punktcode 'Kontrollpunkt' vorbelegt werden soll.", False)
                            ' Debugger.Break runs only when a debugger is attached, so normal runs
                            ' are not interrupted.
                            If Debugger.IsAttached Then Debugger.Break()
                        End Try

                        For i2 As Integer = 0 To BSt_liste.Count - 1

                            Dim Berechnungsschritt_XML As New XML_Berechnungsschritt
                            ' Typ_Bezeichnung and Typ_Kennzeichnung take the same step type, and
                            ' the sort below compares Typ_Bezeichnung with the step type enum.
                            Berechnungsschritt_XML.Typ_Bezeichnung = BSt_liste(i2).Typ
                            Berechnungsschritt_XML.Typ_Kennzeichnung = CInt(BSt_liste(i2).Typ)

                            ' The step's ToString output is split on the literal "|-|" with no
                            ' limit (-1), so every segment becomes one Werte entry, for example
                            ' "A=1|-|B=2" gives "A=1" and "B=2".
                            Dim Berechnungsschritt_Werte As String() = Strings.Split(BSt_liste(i2).ToString, "|-|", -1, CompareMethod.Binary)
                            For Each Eintrag As String In Berechnungsschritt_Werte
                                Berechnungsschritt_XML.Werte.Add(Eintrag)
                            Next
                            Berechnung_XML.Berechnungsschritte.Add(Berechnungsschritt_XML)
                        Next

                        'Fotos
                        For i2 As Integer = 0 To BSt_liste.Count - 1

                            ' Photo names are collected from capture, GPS and photo exchange steps
                            ' regardless of the INI switch. They are only used when
                            ' Fotos_übertragen is "1" below.
                            Select Case BSt_liste(i2).Typ

                                Case Berechnungsschritt.Typdefinitionen_BS.Ziele_erfassen, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen, Berechnungsschritt.Typdefinitionen_BS.Fotoaustausch
                                    Foto_Dateinamen.AddRange(Funktionen.Foto_Dateinamen_aus_Berechnungsschritt_ermitteln(BSt_liste(i2)))

                            End Select
                        Next


                        ' GPS measurements are reordered only for GPS capture calculations, and
                        ' only when the INI switch is "1".
                        If Berechnung_XML.Berechnung.Typ = Berechnung.Typdefinitionen.GPS_erfassen AndAlso GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_Punkte_sortiert_exportieren) = "1" Then
                            Dim Berechnungsschritt_XML As XML_Berechnungsschritt = Nothing
                            Dim XML_Berechnungsschritt_für_Sortierung_Liste As New List(Of XML_Berechnungsschritt_für_Sortierung)
                            ' The filters have the form "<property name>=" and match the
                            ' "name=value" entries produced by the split above.
                            Dim PNr_Filter As String = Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.PNR1) & "="
                            Dim Datum_Filter As String = Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.GPS_Datum) & "="
                            Dim fehler As Boolean = False
                            Try
                                For i2 As Integer = 0 To Berechnung_XML.Berechnungsschritte.Count - 1
                                    ' The Ausgangswerte step is held aside rather than sorted, so
                                    ' it can be placed first again. If more than one exists, the
                                    ' variable holds the last one.
                                    If Berechnung_XML.Berechnungsschritte(i2).Typ_Bezeichnung = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte Then
                                        Berechnungsschritt_XML = Berechnung_XML.Berechnungsschritte(i2)
                                    Else
                                        Dim XML_Berechnungsschritt_für_Sortierung_Eintrag As New XML_Berechnungsschritt_für_Sortierung
                                        XML_Berechnungsschritt_für_Sortierung_Eintrag.XML_Berechnungsschritt = Berechnung_XML.Berechnungsschritte(i2)

                                        With Berechnung_XML.Berechnungsschritte(i2)
                                            For i3 As Integer = 0 To .Werte.Count - 1
                                                ' The trimmed length check requires at least one
                                                ' character after "=". The value is taken after the
                                                ' first "=" and parsed like the point number above,
                                                ' so "1001.5" is read as 1001.5.
                                                If .Werte(i3).StartsWith(PNr_Filter) AndAlso .Werte(i3).Trim.Length > PNr_Filter.Length Then
                                                    ' A number that cannot be parsed throws out of the
                                                    ' loop into the outer Catch, which sets fehler and
                                                    ' keeps the original step order.
                                                    XML_Berechnungsschritt_für_Sortierung_Eintrag.PNR = Convert.ToDecimal(.Werte(i3).Substring(.Werte(i3).IndexOf("=") + 1).Replace(".", ","))

                                                ElseIf .Werte(i3).StartsWith(Datum_Filter) AndAlso .Werte(i3).Trim.Length > Datum_Filter.Length Then
                                                    Try
                                                        ' A date that cannot be parsed is ignored, and the
                                                        ' entry keeps its default Datum value for sorting.
                                                        XML_Berechnungsschritt_für_Sortierung_Eintrag.Datum = CDate(.Werte(i3).Substring(.Werte(i3).IndexOf("=") + 1))
                                                    Catch ex As Exception
                                                        If Debugger.IsAttached Then Debugger.Break()
                                                    End Try
                                                End If
                                            Next
                                        End With
                                        XML_Berechnungsschritt_für_Sortierung_Liste.Add(XML_Berechnungsschritt_für_Sortierung_Eintrag)
                                    End If
                                Next

                                ' The order comes entirely from the Sorter_GPS_Messungen comparer
                                ' applied to the collected wrappers.
                                XML_Berechnungsschritt_für_Sortierung_Liste.Sort(New Sorter_GPS_Messungen)

                            Catch ex As Exception
                                Funktionen.Fehlerdialog(ex, "Fehler beim Sortieren der GPS-Messungen!")
                                fehler = True
                            End Try

                            ' The list is rebuilt only after a successful sort: the Ausgangswerte
                            ' step first (when present), then the sorted measurements. On error
                            ' the steps stay in their original order.
                            If fehler = False Then
                                Berechnung_XML.Berechnungsschritte.Clear()
                                If Berechnungsschritt_XML IsNot Nothing Then Berechnung_XML.Berechnungsschritte.Add(Berechnungsschritt_XML)
                                For i2 As Integer = 0 To XML_Berechnungsschritt_für_Sortierung_Liste.Count - 1
                                    Berechnung_XML.Berechnungsschritte.Add(XML_Berechnungsschritt_für_Sortierung_Liste(i2).XML_Berechnungsschritt)
                                Next

                            End If

                        End If

                        ' GPS settings are appended for every GPS capture calculation, whether or
                        ' not it was sorted. They come from the in-memory parameters or from the
                        ' other project's stored parameters.
                        If Berechnung_XML.Berechnung.Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                            Dim GPS_Antennentyp As String = String.Empty
                            Dim GPS_Antenne_Seriennummer As String = String.Empty
                            Dim GPS_DOP As String = String.Empty
                            Dim HST As String = String.Empty
                            Dim Undultationstabelle As String = String.Empty
                            Dim GPS_Hoehenoffset As String = String.Empty
                            If Projektname = Globale_Objekte.Projektname Then
                                ' A failure while reading the antenna type is caught and recorded
                                ' as an empty string instead of aborting the export.
                                Try
                                    GPS_Antennentyp = Globale_Objekte.Parameter.GPS_Antennentyp
                                Catch ex As Exception
                                    GPS_Antennentyp = ""
                                End Try
                                GPS_Antenne_Seriennummer = Globale_Objekte.Parameter.GPS_Seriennummer_Antenne
                                GPS_DOP = Globale_Objekte.Parameter.GPS_DOP_prüfen
                                GPS_Hoehenoffset = Globale_Objekte.Parameter.GPS_Höhenoffset
                                ' The height status and undulation table stay empty when no
                                ' current height status is set, and the table also stays empty
                                ' when the status has none.
                                If Globale_Objekte.Parameter.Höhenstatus_aktuell IsNot Nothing Then
                                    HST = Globale_Objekte.Parameter.Höhenstatus_aktuell.HST
                                    If Globale_Objekte.Parameter.Höhenstatus_aktuell.Undulationstabelle IsNot Nothing Then
                                        Undultationstabelle = Globale_Objekte.Parameter.Höhenstatus_aktuell.Undulationstabelle
                                    End If
                                End If
                            Else
                                Try
                                    ' For a foreign project, getParameter is given a default that
                                    ' is used when the parameter is missing, here "0" for the
                                    ' antenna type.
                                    GPS_Antennentyp = SQL_DBA.getParameter("GPS_Antenne", "0")
                                Catch ex As Exception
                                    GPS_Antennentyp = ""
                                End Try
                                GPS_Antenne_Seriennummer = SQL_DBA.getParameter("gps_seriennummer_antenne", String.Empty)

                                Dim GPS_DOP_Default As String = String.Empty
                                ' The default DOP code follows the INI setting: HDOP gives "0",
                                ' PDOP gives "1", and any other value leaves it empty.
                                Select Case Globale_Objekte.INI_Werte_Klasse.GPS_DOP_prüfen
                                    Case Globale_Objekte.INI_Werte_Klasse.enum_GPS_DOP_prüfen.HDOP
                                        GPS_DOP_Default = "0"
                                    Case Globale_Objekte.INI_Werte_Klasse.enum_GPS_DOP_prüfen.PDOP
                                        GPS_DOP_Default = "1"
                                End Select
                                GPS_DOP = SQL_DBA.getParameter("GPS_DOP_prüfen", GPS_DOP_Default)

                                GPS_Hoehenoffset = SQL_DBA.getParameter("GPS_Höhenoffset", String.Empty)
                                HST = SQL_DBA.getParameter("HST", String.Empty)
                                ' The undulation table is taken from the first height status whose
                                ' HST equals the stored one. With no match, it stays empty.
                                If HST <> String.Empty Then
                                    Dim Höhenstati = SQL_DBA.getHöhenstati
                                    For Each HS_Objekt In Höhenstati
                                        If HS_Objekt.HST = HST Then
                                            Undultationstabelle = HS_Objekt.Undulationstabelle
                                            Exit For
                                        End If
                                    Next
                                End If

                            End If
                            ' Only "0" maps to "HDOP". Every other value, including "1" and an
                            ' empty string, is exported as "PDOP".
                            If GPS_DOP = "0" Then
                                GPS_DOP = "HDOP"
                            Else
                                GPS_DOP = "PDOP"
                            End If

                            ' Step 0 exists because this block runs only when the calculation has
                            ' at least one step. After sorting, step 0 is the Ausgangswerte step when
                            ' there is one.
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.GPS_Antennentyp) & "=" & GPS_Antennentyp)
                            ' These settings are appended to step 0, which after sorting is the
                            ' Ausgangswerte step when one exists, so each GPS calculation carries
                            ' them once.
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.GPS_SerienNr_Antenne) & "=" & GPS_Antenne_Seriennummer)
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.GPS_DOP) & "=" & GPS_DOP)
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.HST_Höhenstatus) & "=" & HST)
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.Undulationstabelle) & "=" & Undultationstabelle)

                            ' A height offset, when it is set, is added to every step of the
                            ' calculation rather than only to step 0.
                            If GPS_Hoehenoffset <> String.Empty Then
                                For Each Berechnungsschritt_XML As XML_Berechnungsschritt In Berechnung_XML.Berechnungsschritte
                                    Berechnungsschritt_XML.Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.GPS_Höhenoffset) & "=" & GPS_Hoehenoffset)
                                Next

                            End If
                        End If

                        ' Total-station calculations receive the eccentricity type and instrument
                        ' on step 0. For a foreign project the defaults "LExz. schräg" and
                        ' "manuelle Eingabe" apply when those parameters are missing.
                        If Berechnung_XML.Berechnung.Typ = Berechnung.Typdefinitionen.Ziele_erfassen Then
                            Dim LexzArt As String
                            Dim Instrument As String
                            If Projektname = Globale_Objekte.Projektname Then
                                LexzArt = Globale_Objekte.Parameter.LinExzArt
                                Instrument = Globale_Objekte.Parameter.Tachymetertyp
                            Else
                                LexzArt = SQL_DBA.getParameter("linexzart", "LExz. schräg")
                                Instrument = SQL_DBA.getParameter("Tachymetertyp", "manuelle Eingabe")
                            End If
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.LinExzArt) & "=" & LexzArt)
                            Berechnung_XML.Berechnungsschritte(0).Werte.Add(Berechnungsschritt.String_zu_Eigenschaft(Berechnungsschritt.mögliche_Eigenschaften.Instrument) & "=" & Instrument)

                        End If

                    End If

                    ' Each calculation is added in the order returned from the database, including
                    ' calculations that have no steps.
                    Berechnungen_überall.Add(Berechnung_XML)
                Next i

                ' Lines are appended as one extra XML_Berechnung, read through the other project's
                ' access when it was opened and through the global access otherwise.
                If Linien_exportieren Then Berechnungen_überall.Add(Linien_zu_XML_Berechnung(If(SQL_DBA, Globale_Objekte.SQL_Datenbankzugriff)))


                ' Photos are exported only when the INI value is "1". In that case the photo names
                ' from the steps are extended with the project's own photo list.
                If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.Fotos_übertragen) = "1" Then

                    'Schlagfotos liegen in zwei Gruppen vor:
                    '1.) zu messpunkteverbindung gehörige Fotos


                    If Projektname = Globale_Objekte.Projektname Then
                        Foto_Dateinamen.AddRange(Funktionen.Fotos_zum_Projekt)
                    Else
                        ' For a foreign project, the stored "Projektfotos" parameter is split on
                        ' "*" into a list of file names. An empty parameter supplies the default
                        ' String.Empty as input.
                        Foto_Dateinamen.AddRange(NorbeTia.Basis.Funktionen.String_zu_Generic_List(SQL_DBA.getParameter("Projektfotos", String.Empty), "*"))
                    End If

                    '2.) zum Projekt gehörige Fotos / übrige Fotos, die nicht zur Punktbeschreibung ausgewählt worden sind
                    Dim Fotos_XML As XML_Berechnung = Fotos_zu_XML_Berechnung(Projektname, Foto_Dateinamen)

                    ' Fotos_zu_XML_Berechnung may return Nothing, and in that case no photo entry
                    ' is added.
                    If Fotos_XML IsNot Nothing Then Berechnungen_überall.Add(Fotos_XML)

                End If

                ' The stack index is left-padded to two digits, so stack "3" of project "Nord"
                ' becomes Nord_M03.xml, while "12" stays Nord_M12.xml.
                Dim Datei As String = IO.Path.Combine(If(Verzeichnis_manuell = "", Globale_Objekte.ExportPfad, Verzeichnis_manuell), Projektname & "_M" & Meßstapel.PadLeft(2, "0"c) & ".xml")

                ' As in the point export, ret gets the path only when the serialiser reports
                ' success.
                If SerialisiereObjekt_XML(Berechnungen_überall, Datei, Nothing) Then ret = Datei

            Catch ex As Exception
                Funktionen.Fehlerdialog(ex, "Datenaustausch (GEO8 Meßstapel-XML)")
            End Try

            ' Runs after both the success path and the Catch, so a connection opened for a foreign
            ' project is closed in either case. For the current project, SQL_DB is Nothing and the
            ' global connection stays open.
            If SQL_DB IsNot Nothing Then
                SQL_DB.Schließe_Verbindungen(False)
            End If
            Return ret

        End Function


    End Class
#End Region

End Class
