' Reads an exchange file and turns each usable record into an Import_Daten entry: points, lines,
' labels, areas and parameters from a text file, or points and lines from an XML file. A name
' ending in "xml" is first loaded as XML, and the name of the document's last top-level node picks
' the XML path. An unknown XML root or a text file with an unknown version header makes the
' function return Nothing. Anything else yields a list, possibly empty, and records with the wrong
' field count are added to the caller's ByRef counter, which is never reset. When a progress
' control is passed in, its maximum is set to the expected record count and then lowered for every
' rejected record, so the bar still ends full.
Partial Public NotInheritable Class Datenaustausch

    Partial Public Class Geo8

        ''' <summary>
        ''' Lesen einer Geo8 - Exportdatei und Ermittlung der enthaltenen Informationen
        ''' </summary>
        ''' <param name="Dateiname">Dateiname der Geo8-Exportdatei</param>
        ''' <param name="Zeilen_mit_unerwarteter_Wertanzahl">der Wert wird um die Anzahl der nicht verwendeten Zeilen wegen unerwarteter Wertanzahl erhöht</param>
        ''' <returns>Liste, bei nicht unterstütztem Dateiformat wird Nothing zurückgegeben, sonst eine ggf. leere Liste</returns>
        Public Shared Function Lese_Geo8_Exportdatei(Dateiname As String, Optional ByRef Zeilen_mit_unerwarteter_Wertanzahl As Integer = 0, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing) As List(Of Import_Daten)

            ' Shared result list for both branches. The outer Catch falls through to the final
            ' Return, so an unexpected error still returns whatever records were added before it.
            Dim daten As New List(Of Import_Daten)

            ' Every text record is split on this three-character separator; "P|:|Name|:|Wert"
            ' yields the fields "P", "Name" and "Wert".
            Const Trennzeichen As String = "|:|"

            Try

                If Not ctrlProgress Is Nothing Then

                    ctrlProgress.itmInfotext.Label = "lese Datei"

                    ' Processes pending window messages so the new label text is painted before
                    ' the blocking file read starts.
                    Application.DoEvents()

                End If

                ' Prüfung, welchen Format - Dateityp kann importiert werden - dies kann GEO8 - Origi - Dateien mit der Endung"*.TXT" sein oder vollständige XML - Sicherheitsdatei des GEO2000"*.xml"
                ' welcher Importtyp benötigt wird, aus dem Dateinamensformat ableiten
                Dim Import_Typ As mögliche_Importdateitypen = mögliche_Importdateitypen.Pkt_Punkte_und_Linien
                ' ggf. die eingelesene XML_Datei

                Dim xml_Dokument_als_Liste As System.Xml.XmlDocument = Nothing

                ' Fehler tritt auf, wenn es kein XML - Textdokument ist - Anlegen eines XML Dokumentes
                Try

                    ' Only names whose lower-cased form ends in "xml" take the XML path. All other
                    ' files skip this block and keep the default text import type.
                    If Dateiname.ToLower.EndsWith("xml") Then

                        xml_Dokument_als_Liste = New System.Xml.XmlDocument

                        ' Load throws on content that is not well-formed XML. The outer Catch of
                        ' this block then only logs it, Import_Typ is still the text type, and the
                        ' same file is parsed line by line below.
                        xml_Dokument_als_Liste.Load(Dateiname)

                        ' vollständige, serialisierte Projektdatei des GEO2000
                        If xml_Dokument_als_Liste.LastChild.Name = "Projekt_vollständig_XML" Then

                            ' Only this root name and "ArrayOfPL" set the XML type; the Select
                            ' below uses this value to choose the XML branch.
                            Import_Typ = mögliche_Importdateitypen.XML_Projekt

                            ' Deseralisieren der Liste enthaltend die Punktdaten - entweder als embedded Liste
                            Dim v1_punktdaten As Projekt_vollständig_XML

                            Try

                                ' The whole file is deserialized into a Projekt_vollständig_XML
                                ' object, whose Punktdaten_XML member carries the point data as
                                ' bytes.
                                v1_punktdaten = NorbeTia.Basis.Funktionen.DeSerialisiereObjekt_XML(GetType(Projekt_vollständig_XML), Dateiname, True, Nothing)

                                ' ansonsten Einlesen als separate Punktdaten enthaltende XML - Datei
                                Using xmlLesedatei As New System.IO.MemoryStream(v1_punktdaten.Punktdaten_XML)

                                    ' Loading again replaces the project document with the
                                    ' embedded point list, so the XML branch walks the point data
                                    ' and not the project wrapper.
                                    xml_Dokument_als_Liste.Load(xmlLesedatei)

                                End Using

                                ' 2025-03 - Erweiterung Import von Geoinfo-Dateien, deren Punktedaten in einer GEO2000-kompatiblen XML-Datei liegen (Liste von Punkten)
                            Catch ex As Exception

                                ' A failed deserialization or reload shows a dialog but does not
                                ' leave the function.
                                Funktionen.Fehlerdialog(ex, $"Fehler beim Einlesen der XML-Importdatei ('{Dateiname}')")

                                ' With the document cleared, the XML branch skips all parsing and
                                ' the caller gets an empty list, not Nothing.
                                xml_Dokument_als_Liste = Nothing

                            End Try

                            ' ist die geladene Datei eine komplette XML aus GEO?
                        ElseIf xml_Dokument_als_Liste.LastChild.Name = "ArrayOfPL" Then

                            ' An ArrayOfPL document is already the point list, so it is parsed as
                            ' loaded, without deserialization.
                            Import_Typ = mögliche_Importdateitypen.XML_Projekt

                        Else

                            ' Any other XML root is an unsupported format, which the caller can
                            ' tell apart from an empty result by the Nothing.
                            Return Nothing

                        End If

                    End If

                Catch ex As Exception

                    ' Only logged, with no dialog. If the failure came from Load or from a missing
                    ' last child, Import_Typ is unchanged and the file falls through to text
                    ' parsing.
                    Funktionen.Fehler_Log_Datei_schreiben(ex, $"Fehler bei der Überprüfung der XML-Importdatei ('{Dateiname}')", False)

                End Try

                ' Exactly one of the two branches runs, chosen by the checks above.
                Select Case Import_Typ
                ' Import aus GEO8 - TXT - Import - Export - Datei
                    Case mögliche_Importdateitypen.Pkt_Punkte_und_Linien

                        Dim datei_liste As New List(Of String)

                        ' The last argument turns on byte order mark detection; files without a
                        ' mark are read in the system's default ANSI code page.
                        Using sr As New System.IO.StreamReader(Dateiname, System.Text.Encoding.Default, True)

                            While sr.EndOfStream = False

                                ' Lines are trimmed and blank ones dropped, so index 0 below is
                                ' the first non-blank line, which must be the version header.
                                Dim z_str As String = sr.ReadLine.Trim

                                If z_str <> "" Then datei_liste.Add(z_str)

                            End While

                        End Using

                        If Not ctrlProgress Is Nothing Then

                            ' The header line is not a record, hence Count - 1. Rejected lines
                            ' later lower this maximum by one each.
                            ctrlProgress.ProgressBar1.Maximum = datei_liste.Count - 1

                        End If

                        Dim iProgress As Integer
                        ' Report interval of about a tenth of the lines; 57 lines give 5.7, which
                        ' CInt rounds to 6. Below 5 lines the step is 0, so every accepted record
                        ' triggers PerformStep.
                        Dim iProgessStep As Integer = CInt(datei_liste.Count / 10)

                        For i As Integer = 0 To datei_liste.Count - 1

                            Dim z_string As String = datei_liste(i)

                            ' Only the first line is checked, and only as a header, never as a
                            ' record.
                            If i = 0 Then

                                Dim ok As Boolean = False

                                Try

                                    ' Only the headers v1 to v4 are accepted, in any letter case
                                    ' and ignoring surrounding spaces.
                                    Select Case z_string.ToLower.Trim
                                        Case "v1", "v2", "v3", "v4"
                                            ok = True
                                    End Select

                                Catch ex As Exception
                                    ok = False
                                End Try

                                If ok = False Then

                                    Dim infotext As String

                                    If z_string.Length > 10 Then

                                        ' Shortens the found header to 10 characters so a long
                                        ' first line of a foreign file does not flood the message.
                                        z_string = z_string.Substring(0, 10)

                                    End If

                                    Try

                                        infotext = "Das Format der GEO8 - Datei wird nicht von dieser NorbeTia-Version unterstützt!" & Environment.NewLine & Environment.NewLine & "ermitteltes Format: " & z_string & Environment.NewLine & Environment.NewLine & "Bitte prüfen Sie ggf. auch, ob es sich tatsächlich um eine GEO8 - Exportdatei handelt."

                                        ' Errors while showing the message are swallowed, so the
                                        ' function still returns Nothing below.
                                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen(infotext, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))

                                    Catch ex As Exception

                                    End Try

                                    ' Nothing marks an unsupported format; no record of the file
                                    ' has been read at this point.
                                    Return Nothing

                                End If
                            End If

                            ' Each line after the header is dispatched on its first character. The
                            ' case-sensitive letters L, T, F and P mark lines, labels, areas and
                            ' parameters, and anything else is read as a point line.
                            If i >= 1 Then

                                Dim ok_Punktwerte As Boolean = False

                                ' zuerst aufteilen des Punktwertestrings
                                If z_string.StartsWith("L") = False AndAlso _
                                        z_string.StartsWith("T") = False AndAlso _
                                        z_string.StartsWith("F") = False AndAlso _
                                        z_string.StartsWith("P") = False Then

                                    ' an den Punktzeilen
                                    Dim werte As String() = Split(z_string, Trennzeichen)

                                    ' A point line must have exactly 12 or 13 fields; a 13th field
                                    ' is accepted but not read. Any other count only raises the
                                    ' caller's counter.
                                    If werte.Length = 12 OrElse werte.Length = 13 Then

                                        ' Trimmen der einzelnen Werte vor Verarbeitung
                                        For j As Integer = 0 To werte.Length - 1

                                            werte(j) = werte(j).Trim

                                        Next

                                        Dim punkt As New Import_Daten
                                        ' Point numbers are stored with a point in place of a
                                        ' comma, while coordinate values below go the other way.
                                        punkt.PNR = werte(0).Replace(",", ".")

                                        If werte(1) <> "" Then
                                            ' The point becomes a comma before CDbl, which parses
                                            ' with the current culture, so "7401400.55" is read
                                            ' with its decimals wherever that culture uses a comma
                                            ' separator. Text that still fails throws into the
                                            ' outer Catch, which ends the whole import.
                                            punkt.Y = CDbl(werte(1).Replace(".", ","))
                                        Else
                                            ' MaxValue marks a missing coordinate, so the check
                                            ' below rejects points without both Y and X.
                                            punkt.Y = Double.MaxValue
                                        End If

                                        If werte(2) <> "" Then
                                            punkt.X = CDbl(werte(2).Replace(".", ","))
                                        Else
                                            punkt.X = Double.MaxValue
                                        End If

                                        ' An empty height field leaves Z at whatever the new
                                        ' Import_Daten holds; height is optional, unlike Y and X.
                                        If werte(3) <> "" Then punkt.Z = CDbl(werte(3).Replace(".", ","))
                                        punkt.SY = werte(4)
                                        punkt.OA = werte(5)
                                        punkt.ABM = werte(6)
                                        punkt.LST = werte(7)
                                        punkt.GST = werte(8)
                                        punkt.KST = werte(9)
                                        punkt.DES = werte(10)
                                        punkt.HST = werte(11)

                                        ' Only points with a number and both coordinates are kept.
                                        ' Lines that fail here have the right field count, so they
                                        ' do not raise the counter.
                                        If punkt.PNR <> "" AndAlso punkt.X <> Double.MaxValue AndAlso punkt.Y <> Double.MaxValue Then
                                            daten.Add(punkt)
                                            ok_Punktwerte = True
                                        End If

                                    Else
                                        ' The caller's counter is increased only for a wrong field
                                        ' count, not for records rejected by content.
                                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                                    End If

                                ElseIf z_string.StartsWith("L") Then

                                    ' an den Linienzeilen
                                    Dim werte As String() = Split(z_string, Trennzeichen)

                                    ' Example line "L|:|101|:|102|:|S|:|0.0" gives PNR1 "101",
                                    ' PNR2 "102", Art "S" and radius 0. Fields after the fifth are
                                    ' ignored.
                                    If werte.Length >= 5 Then

                                        ' Trimmen der einzelnen Werte vor Verarbeitung
                                        For j As Integer = 0 To werte.Length - 1

                                            werte(j) = werte(j).Trim

                                        Next

                                        Dim linienobjekt As New Import_Daten
                                        linienobjekt.Linie = New Linie_aus_Datenbank
                                        linienobjekt.Linie.PNR1 = werte(1).Replace(",", ".")
                                        linienobjekt.Linie.PNR2 = werte(2).Replace(",", ".")
                                        linienobjekt.Linie.Art = werte(3)
                                        ' The radius conversion is not guarded, so a non-numeric
                                        ' radius ends the import through the outer Catch.
                                        linienobjekt.Linie.Radius = CDbl(werte(4).Replace(".", ","))

                                        ' A line is kept only when both end point numbers are
                                        ' non-empty, whatever its type or radius.
                                        If linienobjekt.Linie.PNR1 <> "" AndAlso linienobjekt.Linie.PNR2 <> "" Then
                                            daten.Add(linienobjekt)
                                            ok_Punktwerte = True
                                        End If

                                    Else
                                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                                    End If

                                ElseIf z_string.StartsWith("T") Then

                                    Dim werte As String() = Split(z_string, Trennzeichen)

                                    ' A label needs at least the letter, text, Y, X, angle and
                                    ' type; the target coordinates are optional.
                                    If werte.Length >= 6 Then

                                        ' Trimmen der einzelnen Werte vor Verarbeitung
                                        For j As Integer = 0 To werte.Length - 1

                                            werte(j) = werte(j).Trim

                                        Next

                                        ' Aufbau einer Beschriftungszeile : T|:|ABM1|:|7401400.55|:|21410890.95|:|151.0000|:|ABM|:|0.0000|:|0.0000
                                        Dim beschriftungsobjekt As New Import_Daten
                                        ' Each label becomes its own Import_Daten that holds only
                                        ' the Beschriftung object.
                                        beschriftungsobjekt.Beschriftung = New Beschriftung_aus_Datenbank

                                        beschriftungsobjekt.Beschriftung.Text = werte(1)

                                        Try

                                            beschriftungsobjekt.Beschriftung.Y = CDbl(werte(2).Replace(".", ","))
                                            beschriftungsobjekt.Beschriftung.X = CDbl(werte(3).Replace(".", ","))

                                        Catch ex As Exception

                                            ' Unreadable coordinates fall back to 0, and the check
                                            ' below then drops the label.
                                            beschriftungsobjekt.Beschriftung.Y = 0
                                            beschriftungsobjekt.Beschriftung.X = 0

                                        End Try

                                        ' Unlike the coordinates, the angle has no fallback, so a
                                        ' bad angle ends the import through the outer Catch.
                                        beschriftungsobjekt.Beschriftung.Winkel = CDbl(werte(4).Replace(".", ","))

                                        beschriftungsobjekt.Beschriftung.Art = werte(5)

                                        ' With exactly 7 fields werte(7) is out of range. The
                                        ' Catch then resets both targets to 0, even after Y_Ziel
                                        ' was already set.
                                        If werte.Length >= 7 Then

                                            Try

                                                beschriftungsobjekt.Beschriftung.Y_Ziel = CDbl(werte(6).Replace(".", ","))
                                                beschriftungsobjekt.Beschriftung.X_Ziel = CDbl(werte(7).Replace(".", ","))

                                            Catch ex As Exception

                                                beschriftungsobjekt.Beschriftung.Y_Ziel = 0
                                                beschriftungsobjekt.Beschriftung.X_Ziel = 0

                                            End Try

                                        End If

                                        ' A label is kept only with non-empty text and both
                                        ' coordinates non-zero, which also drops labels whose
                                        ' coordinates failed to convert.
                                        If beschriftungsobjekt.Beschriftung.Text <> "" AndAlso beschriftungsobjekt.Beschriftung.X <> 0 AndAlso beschriftungsobjekt.Beschriftung.Y <> 0 Then
                                            daten.Add(beschriftungsobjekt)
                                            ok_Punktwerte = True
                                        End If

                                    Else
                                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                                    End If

                                ElseIf z_string.StartsWith("F") Then

                                    Dim werte As String() = Split(z_string, Trennzeichen)

                                    ' An area needs the letter, type and at least two coordinate
                                    ' pairs, so six or more fields.
                                    If werte.Length >= 6 Then

                                        ' Trimmen der einzelnen Werte vor Verarbeitung
                                        For j As Integer = 0 To werte.Length - 1

                                            werte(j) = werte(j).Trim

                                        Next

                                        Dim flächenobjekt As New Import_Daten
                                        flächenobjekt.Fläche = New Fläche_aus_Datenbank
                                        flächenobjekt.Fläche.Art = werte(1)

                                        Try

                                            Dim set_y As Boolean = True

                                            ' Values from index 2 alternate Y, X, Y, X;
                                            ' "F|:|A|:|1|:|2|:|3|:|4" gives Y = {1, 3} and X = {2,
                                            ' 4}.
                                            For j As Integer = 2 To werte.Length - 1

                                                If set_y = True Then

                                                    flächenobjekt.Fläche.Y.Add(CDbl(werte(j).Replace(".", ",")))

                                                Else

                                                    flächenobjekt.Fläche.X.Add(CDbl(werte(j).Replace(".", ",")))

                                                End If

                                                set_y = Not set_y

                                            Next

                                        Catch ex As Exception

                                            ' The first unreadable value stops the loop; the pairs
                                            ' read before it stay, and the count check below
                                            ' decides whether the area is kept.
                                            If Debugger.IsAttached Then Debugger.Break()

                                        End Try

                                        ' At least two Y and two X values are needed, so an area
                                        ' broken off after one pair is dropped.
                                        If flächenobjekt.Fläche.Y.Count > 1 AndAlso flächenobjekt.Fläche.X.Count > 1 Then
                                            daten.Add(flächenobjekt)
                                            ok_Punktwerte = True
                                        End If

                                    Else
                                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                                    End If

                                    ' beim Import über die COM-Schnittstelle können hier Objektwerte anderer Geo8-Daten vorhanden sein!!
                                ElseIf z_string.StartsWith("P") Then

                                    Dim werte As String() = Split(z_string, Trennzeichen)

                                    ' Parameter lines need the letter, a name and a value; further
                                    ' fields are ignored.
                                    If werte.Length >= 3 Then

                                        Dim parameter As New Import_Daten
                                        parameter.Parametername = werte(1).Trim
                                        parameter.Parameterwert = werte(2).Trim

                                        ' Only named parameters are kept; an empty value is
                                        ' allowed.
                                        If Not parameter.Parametername = String.Empty Then
                                            daten.Add(parameter)
                                            ok_Punktwerte = True
                                        End If
                                    Else
                                        Zeilen_mit_unerwarteter_Wertanzahl += 1
                                    End If

                                End If

                                ' ok_Punktwerte is True only when the line produced an entry, so
                                ' progress counts records added, not lines read.
                                If ok_Punktwerte = True Then

                                    If Not ctrlProgress Is Nothing Then

                                        ' den ProgressBar füllen
                                        iProgress += 1

                                        ' Steps are reported in batches of iProgessStep, and
                                        ' PerformStep receives the batch size.
                                        If iProgress >= iProgessStep Then

                                            ctrlProgress.PerformStep(iProgress)
                                            iProgress = 0

                                        End If

                                    End If

                                Else
                                    ' immer dann, wenn es noch nicht importiert werden konnte
                                    If Not ctrlProgress Is Nothing Then

                                        Dim pgb As MideVo_Controls.ProgressBar_MideVo = ctrlProgress.ProgressBar1
                                        ' Each rejected or malformed line lowers the maximum by
                                        ' one, so the accepted records alone fill the bar.
                                        pgb.Maximum = pgb.Maximum - 1

                                    End If

                                End If

                            End If

                        Next

                    Case mögliche_Importdateitypen.XML_Projekt

                        ' Kontrolle, dass die XML geladen werden konnte
                        If Not xml_Dokument_als_Liste Is Nothing Then

                            ' Prüfen, wie viele Punktwerte angewählt sind - zuerst die Anzahl der Punktdaten prüfen
                            Dim anzahl_punktdatensätze As Integer = 0

                            ' First pass counts records: each child of a top-level node is one
                            ' record. The XML declaration has no children and adds nothing.
                            For Each knoten As System.Xml.XmlNode In xml_Dokument_als_Liste.ChildNodes

                                If knoten.HasChildNodes Then

                                    For Each xMember As System.Xml.XmlNode In knoten.ChildNodes

                                        anzahl_punktdatensätze += 1

                                    Next

                                End If

                            Next

                            ' Einrichten des Ladebalkens
                            If Not ctrlProgress Is Nothing Then

                                ' One less than the record count, the same convention as the text
                                ' branch. Records with several positions raise it again below.
                                ctrlProgress.ProgressBar1.Maximum = anzahl_punktdatensätze - 1

                            End If

                            Dim iProgress As Integer
                            ' Same tenth-sized report interval as in the text branch, derived from
                            ' the record count.
                            Dim iProgessStep As Integer = CInt(anzahl_punktdatensätze / 10)

                            ' Einlesen der einzelnen Punktdatensätze
                            For Each knoten As System.Xml.XmlNode In xml_Dokument_als_Liste.ChildNodes

                                If knoten.HasChildNodes Then

                                    ' Second pass over the same nodes. Every record is rebuilt
                                    ' into a point, possibly several, or a line.
                                    For Each xMember As System.Xml.XmlNode In knoten.ChildNodes

                                        Dim punkt As New Import_Daten

                                        ' alle möglichen Lagen - Werte
                                        Dim lagen As New List(Of Lage)

                                        ' alle möglichen Höhen - Werte
                                        Dim höhen As New List(Of Höhe)

                                        For Each member As System.Xml.XmlNode In xMember.ChildNodes

                                            ' Element names are matched in lower case, and both
                                            ' the long and the short field names are accepted.
                                            Select Case member.Name.ToLower
                                                ' Felder des Hauptobjektes        
                                                Case "punktnummer", "pnr"
                                                    punkt.PNR = member.InnerText.Trim

                                                Case "symbolcode", "sy"
                                                    punkt.SY = member.InnerText.Trim

                                                Case "alkis_objektart", "oa"
                                                    punkt.OA = member.InnerText.Trim

                                                Case "alkis_abmarkung", "abm"
                                                    punkt.ABM = member.InnerText.Trim

                                                    ' Punktdaten von LageNN - Punkten         
                                                Case "höhen"
                                                    ' Each child of "höhen" is one height entry, read
                                                    ' into its own Höhe object.
                                                    For Each mbr As System.Xml.XmlNode In member.ChildNodes

                                                        Dim höhenobjekt As New Höhe

                                                        For Each m As System.Xml.XmlNode In mbr.ChildNodes

                                                            Select Case m.Name.ToLower
                                                                ' ebenfalls in der Lage - Datenbank
                                                                Case "höhenstatus", "hst"
                                                                    höhenobjekt.Höhenstatus = m.InnerText.Trim

                                                                Case "höhe", "z"
                                                                    ' The height stays text, with the point turned into
                                                                    ' a comma.
                                                                    höhenobjekt.cs = m.InnerText.Trim.Replace(".", ",")

                                                                Case "ist_alt_höhe", "alt"
                                                                    höhenobjekt.ist_Alt_Höhe = CBool(m.InnerText.Trim)

                                                            End Select

                                                        Next

                                                        ' ! Kontrolle, ob das Höhenobjekt und Lageobjekt schon, als 'alt!' angelegt und importiert wurde
                                                        Dim v1_schon_eingetragen As Boolean = False

                                                        For i As Integer = 0 To höhen.Count - 1

                                                            ' A new height replaces an earlier one only when
                                                            ' that earlier entry has the same status and is
                                                            ' flagged as old. Two non-old heights with the same
                                                            ' status are both kept.
                                                            If höhen(i).Höhenstatus = höhenobjekt.Höhenstatus AndAlso _
                                                                höhen(i).ist_Alt_Höhe = True Then

                                                                höhen(i) = höhenobjekt
                                                                v1_schon_eingetragen = True
                                                                Exit For

                                                            End If

                                                        Next

                                                        ' Without a matching old entry the height is
                                                        ' appended, keeping document order for pairing with
                                                        ' the positions.
                                                        If v1_schon_eingetragen = False Then
                                                            höhen.Add(höhenobjekt)
                                                        End If

                                                    Next

                                                Case "lagen"

                                                    ' Positions are read like heights, one Lage per
                                                    ' child of "lagen".
                                                    For Each mbr As System.Xml.XmlNode In member.ChildNodes

                                                        Dim lageobjekt As New Lage

                                                        For Each m As System.Xml.XmlNode In mbr.ChildNodes

                                                            Select Case m.Name.ToLower
                                                                ' Lage - Datenbank
                                                                Case "lagestatus", "lst"
                                                                    lageobjekt.Lagestatus = m.InnerText.Trim
                                                                Case "alkis_genauigkeitsstufe", "gst"
                                                                    lageobjekt.ALKIS_Genauigkeitsstufe = m.InnerText.Trim
                                                                Case "alkis_koordinatenstatus", "kst"
                                                                    lageobjekt.ALKIS_Koordinatenstatus = m.InnerText.Trim
                                                                Case "alkis_description", "des"
                                                                    lageobjekt.ALKIS_Description = m.InnerText.Trim
                                                                Case "y"
                                                                    lageobjekt.Y = m.InnerText.Trim.Replace(".", ",")
                                                                Case "x"
                                                                    lageobjekt.X = m.InnerText.Trim.Replace(".", ",")
                                                                Case "ist_alt_lage", "alt"
                                                                    lageobjekt.ist_Alt_Lage = CBool(m.InnerText.Trim)
                                                            End Select

                                                        Next

                                                        ' ! Kontrolle, ob das Lageobjekt schon, als 'alt!' angelegt und importiert wurde
                                                        Dim v1_schon_eingetragen As Boolean = False

                                                        For i As Integer = 0 To lagen.Count - 1

                                                            ' Same replacement rule as for heights: an old
                                                            ' position with the same Lagestatus is overwritten
                                                            ' in place, keeping its index.
                                                            If lagen(i).Lagestatus = lageobjekt.Lagestatus AndAlso _
                                                                lagen(i).ist_Alt_Lage = True Then

                                                                lagen(i) = lageobjekt
                                                                v1_schon_eingetragen = True
                                                                Exit For

                                                            End If

                                                        Next

                                                        If v1_schon_eingetragen = False Then
                                                            lagen.Add(lageobjekt)
                                                        End If

                                                    Next

                                                ' Linie
                                                Case "l_pnr1"
                                                    ' The Linie object is created on the first line
                                                    ' field found, so a record without line fields keeps
                                                    ' Linie as Nothing.
                                                    If punkt.Linie Is Nothing Then punkt.Linie = New Linie_aus_Datenbank
                                                    punkt.Linie.PNR1 = member.InnerText.Trim
                                                Case "l_pnr2"
                                                    If punkt.Linie Is Nothing Then punkt.Linie = New Linie_aus_Datenbank
                                                    punkt.Linie.PNR2 = member.InnerText.Trim
                                                Case "l_art"
                                                    If punkt.Linie Is Nothing Then punkt.Linie = New Linie_aus_Datenbank
                                                    punkt.Linie.Art = member.InnerText.Trim
                                                Case "l_rad"
                                                    If punkt.Linie Is Nothing Then punkt.Linie = New Linie_aus_Datenbank
                                                    ' The radius is stored as text with a comma as
                                                    ' decimal separator.
                                                    punkt.Linie.Radius = member.InnerText.Trim.Replace(".", ",")

                                            End Select

                                        Next

                                        ' A record with a point number and at least one position
                                        ' becomes points. Line fields in the same record are then
                                        ' not imported, because this branch wins.
                                        If punkt.PNR <> "" AndAlso lagen.Count > 0 Then

                                            If Not ctrlProgress Is Nothing Then
                                                ' weil mehr als nur ein Objekt hinzukommt, um den Ladebalken gleichmäßig zu gestalten
                                                With ctrlProgress.ProgressBar1
                                                    ' One record counted once in the maximum but
                                                    ' producing several entries: 3 positions add 2, so
                                                    ' every added point advances the bar.
                                                    .Maximum = .Maximum + If(lagen.Count <= 1, 0, lagen.Count - 1)
                                                End With

                                            End If

                                            ' bei mehreren Lagen
                                            For lCounter As Integer = 0 To lagen.Count - 1

                                                ' One entry per position, each copying the shared
                                                ' point fields. Three positions for point "100" give
                                                ' three entries numbered "100".
                                                Dim pkt As New Import_Daten

                                                pkt.ABM = punkt.ABM
                                                pkt.DES = lagen(lCounter).ALKIS_Description
                                                pkt.GST = lagen(lCounter).ALKIS_Genauigkeitsstufe
                                                pkt.KST = lagen(lCounter).ALKIS_Koordinatenstatus
                                                pkt.OA = punkt.OA
                                                pkt.PNR = punkt.PNR
                                                pkt.SY = punkt.SY

                                                pkt.LST = lagen(lCounter).Lagestatus
                                                pkt.X = lagen(lCounter).X
                                                pkt.Y = lagen(lCounter).Y

                                                ' Heights are paired with positions by index.
                                                ' Positions beyond the number of heights get no
                                                ' height status or Z.
                                                If höhen.Count > lCounter Then
                                                    pkt.HST = höhen(lCounter).Höhenstatus
                                                    pkt.Z = höhen(lCounter).cs
                                                End If

                                                ' Entries are added in position order, so a point's
                                                ' variants stay next to each other in the result.
                                                daten.Add(pkt)

                                                If Not ctrlProgress Is Nothing Then

                                                    iProgress += 1

                                                    If iProgress >= iProgessStep Then

                                                        ctrlProgress.PerformStep(iProgress)
                                                        iProgress = 0

                                                    End If

                                                End If

                                            Next

                                        ElseIf Not punkt.Linie Is Nothing AndAlso punkt.Linie.PNR1 <> "" AndAlso punkt.Linie.PNR2 <> "" Then

                                            ' A record without a point number or positions is kept
                                            ' as a line entry when both end numbers are set.
                                            daten.Add(punkt)

                                            If Not ctrlProgress Is Nothing Then

                                                iProgress += 1

                                                If iProgress >= iProgessStep Then

                                                    ctrlProgress.PerformStep(iProgress)
                                                    iProgress = 0

                                                End If

                                            End If

                                        Else

                                            If Not ctrlProgress Is Nothing Then

                                                Dim pgb As MideVo_Controls.ProgressBar_MideVo = ctrlProgress.ProgressBar1
                                                ' A record that yields neither points nor a line
                                                ' lowers the maximum, as in the text branch.
                                                pgb.Maximum = pgb.Maximum - 1

                                            End If

                                        End If

                                    Next

                                End If

                            Next

                        End If

                End Select

            Catch ex As Exception

                ' Any unguarded conversion or index error in either branch lands here. The dialog
                ' is shown and the records read so far are still returned below.
                Funktionen.Fehlerdialog(ex, "Fehler beim Einlesen der GEO8 - Importdatei!")

            End Try

            ' A list is returned on every path except an unsupported format; it may be empty when
            ' nothing usable was found.
            Return daten

        End Function

    End Class

End Class
