' Exports the project's points either to a comma-separated text file, whose column order comes
' from an INI setting, or to an XML job file built from the nested data classes and serialised.
' Both export functions follow the same path. They check the licence and file name, set up the
' point-number range, and optionally open the geoid database. They then walk
' Globale_Objekte.Punkte, taking each in-range point's current position and height, close the
' database and write the file. The range bounds are the shared fields _von_PNR_Dec and
' _bis_PNR_Dec: each call sets them and its loop reads them. The geoid database is closed after
' the loop, or in the Catch if it is still open.
Imports NorbeTia.Basis

Partial Public NotInheritable Class Datenaustausch

    Partial Public Class TOPCON_und_BRIMETO

        ''' <summary>
        ''' Writes one text row per in-range point, with the columns placed as
        ''' CSV_Feldindizes_ermitteln maps them. Returns False on a missing licence, an empty file
        ''' name or any exception, and True otherwise, even when no rows were written.
        ''' </summary>
        Public Shared Function Export_Punkte_über_Datei_CSV(Dateiname As String,
                                                            Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                                            Optional von_PNR As String = "",
                                                            Optional bis_PNR As String = "",
                                                            Optional Undulation_anbringen As Boolean = False) As Boolean
            ' The licence and file-name checks return False before any progress display, database
            ' access or file write happens.
            If CInt(Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch) = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine &
                                                        "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If

            If Dateiname Is Nothing OrElse Dateiname = "" Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte einen Namen für die Exportdatei angeben!",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If

            Dim zeilen As New List(Of String)
            Dim Geoid_offen As Boolean = False

            Try
                Dim sep As String = ","

                Dim LAGE_Status As String = Globale_Objekte.Parameter.LST
                Dim HÖHEN_Status As String = Globale_Objekte.Parameter.HST

                ' Bereich-PNR<Dec> / Filter
                Initialisiere_von_bis_PNR(von_PNR, bis_PNR, _von_PNR_Dec, _bis_PNR_Dec)

                ' Kopfzeilen
                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.ProgressBar1.Maximum = 2

                    ' von_PNR and bis_PNR default to "" rather than Nothing, so the 'prüfe' text
                    ' and the range filter below apply unless the caller passes Nothing for both.
                    If von_PNR IsNot Nothing OrElse bis_PNR IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "prüfe " & Globale_Objekte.Punkte.Count & " Punkte"
                    Else
                        ctrlProgress.itmInfotext.Label = "cache " & Globale_Objekte.Punkte.Count & " Punkte"
                    End If
                End If

                ' Undulation ?
                If Undulation_anbringen = True Then
                    ' Undulation_anbringen is overwritten with the result of opening the geoid
                    ' database. If opening fails, heights are exported without undulation and no
                    ' close is attempted later.
                    Undulation_anbringen = Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)
                    Geoid_offen = Undulation_anbringen
                End If

                Dim csv_Felder As Dictionary(Of String, Integer) = CSV_Feldindizes_ermitteln()
                For i As Integer = 0 To Globale_Objekte.Punkte.Count - 1
                    Dim X As Double = 0
                    Dim Y As Double = 0
                    Dim Z As Double = 0
                    Dim ALKISgst As String = ""

                    Dim Lage As Lage = Nothing
                    Dim Höhe As Höhe = Nothing

                    Dim in_Bereich As Boolean = True

                    If von_PNR IsNot Nothing OrElse bis_PNR IsNot Nothing Then
                        ' The point number's '.' is replaced by ',' before Convert.ToDecimal,
                        ' which follows the current culture. The inclusive test then keeps the
                        ' point only if von <= PNR <= bis. A point number that cannot be converted
                        ' throws and ends the export in the Catch.
                        Dim PNR_dec As Decimal = Convert.ToDecimal(Globale_Objekte.Punkte(i).Punktnummer.Replace(".", ","))

                        If PNR_dec < _von_PNR_Dec OrElse PNR_dec > _bis_PNR_Dec Then
                            in_Bereich = False
                        End If
                    End If

                    If in_Bereich = True Then
                        ' Either result may come back as Nothing. Then X/Y (or Z) stay 0 and the
                        ' row is still written with zeros, unlike the XML export, which skips
                        ' points without a position.
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Globale_Objekte.Punkte(i), Lage, Höhe, LAGE_Status, HÖHEN_Status, False, True, True)

                        If Lage IsNot Nothing Then
                            X = Lage.X
                            Y = Lage.Y
                            ALKISgst = Lage.ALKIS_Genauigkeitsstufe

                            If ALKISgst Is Nothing Then ALKISgst = String.Empty
                        End If

                        Dim HSt As String = Nothing
                        If Höhe IsNot Nothing Then
                            Z = Höhe.cs
                            HSt = Höhe.Höhenstatus

                            If Undulation_anbringen = True Then
                                ' The undulation is looked up with Y before X and added to the
                                ' height; for example, cs 100.00 plus an undulation of 47.50 gives
                                ' Z 147.50.
                                Z += Geoid_Höhen_SQLite.Geoid_Höhe(Y, X, False)
                            End If
                        End If

                        '########################################################
                        ' Reihenfolge / alle Felder abgedeckt ??? PNR / X / Y / Z / SY / LST / HST / LGA
                        Dim Feldwerte(20) As String

                        ' Feldwerte has 21 slots (indices 0 to 20). Each recognised field is
                        ' stored at the column index from csv_Felder. Slots without a field stay
                        ' Nothing and become empty columns between separators.
                        If csv_Felder.ContainsKey("pnr") = True Then
                            Feldwerte(csv_Felder("pnr")) = Globale_Objekte.Punkte(i).Punktnummer
                        End If

                        If csv_Felder.ContainsKey("y") = True Then
                            ' Replacing ',' with '.' gives a decimal point even when the culture
                            ' formats doubles with a comma, so "5612345,67" becomes "5612345.67".
                            Feldwerte(csv_Felder("y")) = Y.ToString().Replace(",", ".")
                        End If

                        If csv_Felder.ContainsKey("x") = True Then
                            Feldwerte(csv_Felder("x")) = X.ToString().Replace(",", ".")
                        End If

                        If csv_Felder.ContainsKey("z") = True Then
                            Feldwerte(csv_Felder("z")) = Z.ToString().Replace(",", ".")
                        End If

                        If csv_Felder.ContainsKey("sy") = True Then
                            ' Separator characters are stripped from free-text values so that they
                            ' cannot split the row into extra columns; a Nothing symbol code
                            ' becomes empty.
                            Feldwerte(csv_Felder("sy")) = If(Globale_Objekte.Punkte(i).Symbolcode Is Nothing, String.Empty, Globale_Objekte.Punkte(i).Symbolcode.Replace(sep, ""))
                        End If

                        If csv_Felder.ContainsKey("lst") = True Then
                            ' LST carries the configured position status on every row. HST uses
                            ' the status of the point's own height, which is Nothing when no
                            ' height was found.
                            Feldwerte(csv_Felder("lst")) = LAGE_Status
                        End If

                        If csv_Felder.ContainsKey("hst") = True Then
                            Feldwerte(csv_Felder("hst")) = HSt
                        End If

                        If csv_Felder.ContainsKey("gst") = True Then
                            Feldwerte(csv_Felder("gst")) = ALKISgst.Replace(sep, "")
                        End If

                        ' nur Felder ausgeben bis zum letzten tatsächlich verwendeten
                        Dim letzte_Stelle As Integer = -1
                        ' Scans from the end for the last slot that was set, so the row stops at
                        ' the last filled field. With the default layout this is slot 7 (GST is
                        ' never Nothing), giving 8 values and 7 commas.
                        For w As Integer = Feldwerte.Length - 1 To 0 Step -1
                            If Feldwerte(w) IsNot Nothing Then
                                letzte_Stelle = w
                                Exit For
                            End If
                        Next w

                        '########################################################

                        If letzte_Stelle >= 0 Then
                            ' letzte_Stelle stays -1 only when no slot was filled, for example
                            ' when the INI layout holds no recognised name. Such rows are skipped;
                            ' if all are skipped, the 'no points' message appears.
                            Dim Linez_csv As String = String.Empty

                            For w As Integer = 0 To letzte_Stelle
                                ' Nothing slots become empty strings so that later values keep
                                ' their column: slots "1", Nothing, "3" give "1,,3", with no
                                ' separator after the last value.
                                Linez_csv = Linez_csv & If(Feldwerte(w) Is Nothing, String.Empty, Feldwerte(w))

                                If w <> letzte_Stelle Then Linez_csv = Linez_csv & sep
                            Next w

                            zeilen.Add(Linez_csv)
                        End If
                    End If
                Next i

                ' The normal close; Geoid_offen is cleared so that a later exception does not
                ' close the database a second time.
                If Undulation_anbringen = True Then
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                    Geoid_offen = False
                End If

                '*****************************************************************************
                '* Datei schreiben
                '*****************************************************************************

                If ctrlProgress IsNot Nothing Then
                    ' This is the first of the two steps allowed by Maximum = 2; the second
                    ' follows once the file has been written.
                    ctrlProgress.PerformStep(1)
                End If

                Dim Anz_Punkte As Integer = zeilen.Count

                ' With no rows, only a message is shown and the target file is neither created nor
                ' changed, yet the function still returns True.
                If Anz_Punkte > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "schreibe " & Anz_Punkte & If(Anz_Punkte = 1, " Punkt", " Punkte")
                        ctrlProgress.Refresh()
                    End If

                    ' ggf. Schreibschutz wegnehmen
                    If IO.File.Exists(Dateiname) Then NorbeTia.Basis.Funktionen.RemoveWriteProtection(Dateiname)

                    ' FileMode.Create replaces any existing content, and write protection was
                    ' removed just before. Lines are written in the system default encoding, each
                    ' ended by WriteLine's line terminator.
                    Using myFile As New IO.FileStream(Dateiname, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                        Using sw As New IO.StreamWriter(myFile, System.Text.Encoding.Default)
                            For i As Integer = 0 To zeilen.Count - 1
                                sw.WriteLine(zeilen(i))
                            Next i

                            If ctrlProgress IsNot Nothing Then
                                ctrlProgress.PerformStep(1)
                            End If
                        End Using
                    End Using
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Export vorhanden!" & Environment.NewLine & Environment.NewLine &
                                                            "Bitte prüfen Sie ggf. den eingestellten Punktnummernbereich.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If

                Return True
            Catch ex As Exception
                ' Closes the database only if the exception came after a successful open and
                ' before the normal close.
                If Geoid_offen = True Then
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                End If
                Fehlerdialog(ex, "Datenaustausch (TOPCON/BRIMETO CSV EX)")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Maps each recognised field key to its column position in the INI CSV layout. ';' and '/'
        ''' count as separators like ','. An empty setting uses the default order, giving pnr 0, y
        ''' 1, x 2, z 3, sy 4, lst 5, hst 6, gst 7.
        ''' </summary>
        Friend Shared Function CSV_Feldindizes_ermitteln() As Dictionary(Of String, Integer)
            Dim csv_Felder As New Dictionary(Of String, Integer)

            Dim csv_Feldnamen As String = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.CSV_Format).Trim.Replace(";", ",").Replace("/", ",")
            If csv_Feldnamen = String.Empty Then
                csv_Feldnamen = "PNR,Y,X,Z,SY,LST,HST,GST"
            End If

            Dim Idx As Integer = 0

            ' Every entry advances Idx, including blanks and unknown names, which leaves empty
            ' columns: "PNR;X;;Z" becomes "PNR,X,,Z", mapping pnr 0, x 1, z 3. A name given twice
            ' makes Dictionary.Add throw, and the caller's Catch reports it.
            For Each feldName As String In csv_Feldnamen.Split(CChar(","))
                Dim Feld As String = String.Empty

                ' Matching ignores case and surrounding spaces. "pn" is accepted for "pnr" and
                ' "lga" for "gst".
                Select Case feldName.ToLower.Trim

                    Case "pnr", "pn" ' PNR
                        Feld = "pnr"
                    Case "y" ' Y
                        Feld = "y"
                    Case "x" ' X
                        Feld = "x"
                    Case "z" ' Z
                        Feld = "z"
                    Case "sy" ' Symbolcode
                        Feld = "sy"
                    Case "lst" ' LST
                        Feld = "lst"
                    Case "lga", "gst" ' GST (lt. ALKIS)
                        Feld = "gst"
                    Case "hst" ' HST
                        Feld = "hst"
                End Select

                If Feld <> String.Empty Then
                    csv_Felder.Add(Feld, Idx)
                End If

                Idx = Idx + 1
            Next

            Return csv_Felder
        End Function

        ''' <summary>
        ''' Builds a Brimeto JobXML job from the points in range and serialises it to the file.
        ''' Only points that have a current position are included.
        ''' </summary>
        Public Shared Function Export_Punkte_über_Datei_JXL(Dateiname As String,
                                                            Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                                            Optional von_PNR As String = "",
                                                            Optional bis_PNR As String = "",
                                                            Optional Undulation_anbringen As Boolean = False) As Boolean
            ' These are the same licence and file-name checks as the CSV export; they return False
            ' before the job object is built.
            If CInt(Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch) = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & Environment.NewLine & Environment.NewLine &
                                                        "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If

            If Dateiname Is Nothing OrElse Dateiname = "" Then
                Messagebox_mit_Standardbuttons_anzeigen("Bitte einen Namen für die Exportdatei angeben!",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If

            Dim jxl As New Brimeto_JXL_Daten.JOBFile
            jxl.jobName = Globale_Objekte.Projektname
            ' The timestamp has the form year-MM-ddTHH:mm:ss, with month and day zero-padded to
            ' two digits.
            jxl.TimeStamp = Now.Year & "-" & Now.Month.ToString.PadLeft(2, CChar("0")) & "-" & Now.Day.ToString.PadLeft(2, CChar("0")) & "T" & Now.ToString("HH:mm:ss")
            Dim Geoid_offen As Boolean = False

            Try
                Dim LAGE_Status As String = Globale_Objekte.Parameter.LST
                Dim HÖHEN_Status As String = Globale_Objekte.Parameter.HST

                ' Bereich-PNR<Dec> / Filter
                Initialisiere_von_bis_PNR(von_PNR, bis_PNR, _von_PNR_Dec, _bis_PNR_Dec)

                ' Kopfzeilen
                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.ProgressBar1.Maximum = 2

                    If von_PNR IsNot Nothing OrElse bis_PNR IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "prüfe " & Globale_Objekte.Punkte.Count & " Punkte"
                    Else
                        ctrlProgress.itmInfotext.Label = "cache " & Globale_Objekte.Punkte.Count & " Punkte"
                    End If
                End If

                ' The object-type names are fetched once; each point's object type is later turned
                ' into an index into this list.
                Dim Objektarten_Listboxinhalt As List(Of String) = NorbeTia.Basis.Funktionen.Combobox_Liste_OA_Objektarten()

                ' Undulation ?
                If Undulation_anbringen = True Then
                    Undulation_anbringen = Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)
                    Geoid_offen = Undulation_anbringen
                End If

                For i As Integer = 0 To Globale_Objekte.Punkte.Count - 1

                    Dim H As Double = 0
                    ' X, Y and ALKISgst are assigned and used only inside the Lage branch. H stays
                    ' 0 when a position exists but no height does.
                    Dim X, Y As Double
                    Dim ALKISgst As String

                    Dim Lage As Lage = Nothing
                    Dim Höhe As Höhe = Nothing

                    Dim in_Bereich As Boolean = True

                    If von_PNR IsNot Nothing OrElse bis_PNR IsNot Nothing Then
                        Dim PNR_dec As Decimal = Convert.ToDecimal(Globale_Objekte.Punkte(i).Punktnummer.Replace(".", ","))

                        If PNR_dec < _von_PNR_Dec OrElse PNR_dec > _bis_PNR_Dec Then
                            in_Bereich = False
                        End If
                    End If

                    If in_Bereich = True Then
                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Globale_Objekte.Punkte(i), Lage, Höhe, LAGE_Status, HÖHEN_Status, False, True, True)

                        If Lage IsNot Nothing Then
                            X = Lage.X
                            Y = Lage.Y
                            ALKISgst = Lage.ALKIS_Genauigkeitsstufe
                            If Höhe IsNot Nothing Then
                                H = Höhe.cs
                                If Undulation_anbringen = True Then
                                    H += Geoid_Höhen_SQLite.Geoid_Höhe(Y, X, False)
                                End If
                            End If

                            Dim pt_jxl As New Brimeto_JXL_Daten.Point

                            ' IDs number the points in the order they are added, zero-padded to 8
                            ' digits: the first is "00000001" and the twelfth "00000012".
                            pt_jxl.ID = (jxl.Reductions.Count + 1).ToString.PadLeft(8, CChar("0"))
                            pt_jxl.Name = Globale_Objekte.Punkte(i).Punktnummer

                            ' The code gets at least three characters: Nothing becomes "000", "7"
                            ' becomes "007", and "1234" stays unchanged. The fixed suffix is then
                            ' appended to every code.
                            If Globale_Objekte.Punkte(i).Symbolcode Is Nothing Then
                                pt_jxl.Code = "000"
                            Else
                                If Globale_Objekte.Punkte(i).Symbolcode.Length < 3 Then
                                    pt_jxl.Code = Globale_Objekte.Punkte(i).Symbolcode.PadLeft(3, CChar("0"))
                                Else
                                    pt_jxl.Code = Globale_Objekte.Punkte(i).Symbolcode
                                End If
                            End If
                            pt_jxl.Code &= "/   /    /                /1"
                            pt_jxl.SurveyMethod = "KeyedIn"
                            pt_jxl.Classification = ALKISgst
                            pt_jxl.Festgesetzt = "ja"

                            ' Converts the point's object type into a combobox index and uses it
                            ' to pick the name from the list fetched before the loop.
                            Dim ALKISoa As Integer = NorbeTia.Basis.Funktionen.Objektart_ComboboxIndex_zu_OA(Globale_Objekte.Punkte(i).ALKIS_Objektart)
                            pt_jxl.Objektart = Objektarten_Listboxinhalt(ALKISoa)

                            ' North takes X and East takes Y, the same pairing as the geoid
                            ' lookup.
                            pt_jxl.Grid.North = X
                            pt_jxl.Grid.East = Y
                            pt_jxl.Grid.Elevation = H

                            jxl.Reductions.Add(pt_jxl)
                        End If
                    End If
                Next i

                If Undulation_anbringen = True Then
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                    Geoid_offen = False
                End If

                '*****************************************************************************
                '* Objekte erzeugen
                '*****************************************************************************

                If ctrlProgress IsNot Nothing Then
                    ctrlProgress.PerformStep(1)
                End If

                Dim Anz_Punkte As Integer = jxl.Reductions.Count

                If Anz_Punkte > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "schreibe " & Anz_Punkte & If(Anz_Punkte = 1, " Punkt", " Punkte")
                        ctrlProgress.Refresh()
                    End If

                    ' ggf. Schreibschutz wegnehmen
                    If IO.File.Exists(Dateiname) Then
                        NorbeTia.Basis.Funktionen.RemoveWriteProtection(Dateiname)
                    End If
                    ' und löschen
                    IO.File.Delete(Dateiname)

                    ' The coordinate system comes from the first point's East value rounded to
                    ' whole metres. Eight digits, such as 32512346, give zone "32" with ETRS 89.
                    ' Seven digits, such as 4512346, give zone "4" with Bessel. Any other length
                    ' leaves all three names empty. This one system labels the whole file.
                    Dim forZone As String = NorbeTia.Basis.Funktionen.Runden(jxl.Reductions(0).Grid.East, 0).ToString
                    If forZone.Length = 8 Then
                        jxl.Environment.CoordinateSystem.SystemName = "Germany Zone " & forZone.Substring(0, 2)
                        jxl.Environment.CoordinateSystem.ZoneName = "Streifen " & forZone.Substring(0, 2)
                        jxl.Environment.CoordinateSystem.DatumName = "ETRS 89"
                    ElseIf forZone.Length = 7 Then
                        jxl.Environment.CoordinateSystem.SystemName = "Germany"
                        jxl.Environment.CoordinateSystem.ZoneName = "Germany DHDN 09 (Zone " & forZone.Substring(0, 1) & ")"
                        jxl.Environment.CoordinateSystem.DatumName = "Germany (Bessel)"
                    Else
                        jxl.Environment.CoordinateSystem.SystemName = ""
                        jxl.Environment.CoordinateSystem.ZoneName = ""
                        jxl.Environment.CoordinateSystem.DatumName = ""
                    End If

                    ' erzeugen
                    Dim ex As Exception = Nothing
                    ' On failure an error dialog is shown and the function returns False.
                    If NorbeTia.Basis.Funktionen.SerialisiereObjekt_XML(jxl, Dateiname, ex) = True Then
                        ' Reloads the written file to rework its root: the declaration is marked
                        ' standalone, the first two root attributes are removed, and an xsi
                        ' namespace declaration plus xsi:schemaLocation are appended. A failure
                        ' here is only logged, and the function still returns True.
                        Try
                            ' DEFAULT NAMESPACES REMOVEN !UND MIT ANDEREN ZU ERSETZEN!
                            Dim NamespacesREPLACE As Xml.XmlDocument = New Xml.XmlDocument
                            NamespacesREPLACE.Load(Dateiname)
                            CType(NamespacesREPLACE.ChildNodes(0), System.Xml.XmlDeclaration).Standalone = "yes"
                            ' The second RemoveAt(0) removes what was originally the second
                            ' attribute, because removing the first shifts the rest down by one.
                            NamespacesREPLACE.ChildNodes(1).Attributes.RemoveAt(0)
                            NamespacesREPLACE.ChildNodes(1).Attributes.RemoveAt(0)

                            Dim newAttr As System.Xml.XmlAttribute = NamespacesREPLACE.CreateAttribute("xmlns:xsi")
                            newAttr.Value = "http://www.w3.org/2001/XMLSchema-instance"
                            NamespacesREPLACE.ChildNodes(1).Attributes.Append(newAttr)

                            newAttr = NamespacesREPLACE.CreateAttribute("xsi", "schemaLocation", "http://www.w3.org/2001/XMLSchema-instance")
                            newAttr.Value = "http://www.brimeto.com/schema/JobXML/5_3 http://www.brimeto.com/schema/JobXML/5_3/JobXMLSchema-5.3.xsd"

                            NamespacesREPLACE.ChildNodes(1).Attributes.Append(newAttr)

                            NamespacesREPLACE.Save(Dateiname)
                        Catch ex1 As Exception
                            Fehler_Log_Datei_schreiben(ex1, "Nachbearbeiten der Brimeto JXL - Exportdatei fehlgeschlagen!", False)
                        End Try
                    Else
                        Fehlerdialog(ex, "Fehler bei der Erzeugung der JXL - Exportdatei!")
                        Return False
                    End If

                    ' This is the second progress step; it is reached only when serialisation
                    ' succeeded, because a failure has already returned False.
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.PerformStep(1)
                    End If
                Else
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Export vorhanden!" & Environment.NewLine & Environment.NewLine &
                                                            "Bitte prüfen Sie ggf. den eingestellten Punktnummernbereich.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If

                Return True
            Catch ex As Exception
                ' Closes the database only if the exception came while it was still open.
                If Geoid_offen = True Then
                    Geoid_Höhen_SQLite.Geoid_DB_schließen()
                End If
                Fehlerdialog(ex, "Datenaustausch (BRIMETO JXL EX)")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Plain data classes whose public fields are serialised into the job file. JOBFile is the
        ''' root, and its attribute-marked fields become root attributes. Reductions holds one Point
        ''' per exported point, and Environment carries the coordinate system names.
        ''' </summary>
        Public Class Brimeto_JXL_Daten

            Public Class clsGrid
                Public North, East, Elevation As Double
            End Class

            ''' <summary>
            ''' Holds the values of one exported point. Grid is created with each Point, so the
            ''' export can set the coordinates directly without a null check.
            ''' </summary>
            Public Class Point
                Public ID As String
                Public Name As String
                Public Code As String ' MUSS auf mind. 3-stellige PUNKTart addiert werden
                Public SurveyMethod As String
                Public Classification As String
                Public Festgesetzt As String

                Public Objektart As String

                Public Grid As New clsGrid
            End Class

            Public Class clsCoordinateSystem
                ''' <summary>
                ''' The export overwrites these defaults whenever at least one point is written,
                ''' either with names taken from the first point's East value or with empty strings.
                ''' </summary>
                Public SystemName As String = "Germany Zone 32"
                Public ZoneName As String = "Streifen 32"
                Public DatumName As String = "ETRS 89"
            End Class

            Public Class clsEnvironment
                Public CoordinateSystem As New clsCoordinateSystem
            End Class

            Public Class JOBFile
                <Xml.Serialization.XmlAttribute()> Public jobName As String
                ''' <summary>
                ''' version, product and the two product version attributes are fixed for every
                ''' file; jobName and TimeStamp are set on each export.
                ''' </summary>
                <Xml.Serialization.XmlAttribute()> Public version As String = "5.3"
                <Xml.Serialization.XmlAttribute()> Public product As String = "Brimeto Survey Controller"
                <Xml.Serialization.XmlAttribute()> Public productversion As String = "12.46"
                <Xml.Serialization.XmlAttribute()> Public productDBVersion As String = "1246-5"
                <Xml.Serialization.XmlAttribute()> Public TimeStamp As String

                Public Reductions As New List(Of Point)

                Public Environment As New clsEnvironment
            End Class

        End Class

    End Class

    Partial Public Class MINKA

    End Class

End Class
