' Imports ALRINOR DBX files in two ways: as plain project points with coordinates, or as GPS
' measurements saved as calculation steps. Lese_ALRINOR_DBX reads the file through
' AlrinorDBX.leseGEOIntPunkte, keeps only the numeric part of point numbers, filters by an
' optional number range and returns Import_Daten records. Import_Punkte_über_Datei checks the
' licence and device, calls that reader, aligns the digit count of Y values with the project and
' hands the list to Datenaustausch.Punkte_und_Linien_speichern. Import_Messdaten_über_Datei reads
' measurement data, finds or creates the GPS calculation, skips known timestamps and saves each
' measurement inside one database transaction. The shared flag is written by the reader and read
' later by the point import, so that order of calls matters.
Imports System.Math
Imports System.IO

Partial Public NotInheritable Class Datenaustausch
    Partial Public Class ALRINOR_DBX


        ''' <summary>
        ''' Shared, so each call to Lese_ALRINOR_DBX overwrites them. Initialisiere_von_bis_PNR fills
        ''' them from the range strings.
        ''' </summary>
        Private Shared _von_PNR_Dec, _bis_PNR_Dec As Decimal
        ''' <summary>
        ''' Set to True by Lese_ALRINOR_DBX when any point number had characters stripped, even if
        ''' nothing numeric remained; Import_Punkte_über_Datei reads it after saving to show a note.
        ''' </summary>
        Private Shared _alphanumerische_Punktnummern_vorhanden As Boolean


        ''' <summary>
        ''' Turns every point of the file into an Import_Daten with number, X, Y, height and status
        ''' values. Points whose number ends up empty or not above zero are dropped, and so are
        ''' points outside the range. A missing file gives an empty list rather than an error.
        ''' </summary>
        Public Shared Function Lese_ALRINOR_DBX(ByVal Dateiname As String,
                                              Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                              Optional ByVal von_PNR As String = "",
                                              Optional ByVal bis_PNR As String = "") As List(Of Datenaustausch.Import_Daten)
            Dim pImportarray As New List(Of Datenaustausch.Import_Daten)
            ' Reset on every call so a flag from an earlier file does not carry over.
            _alphanumerische_Punktnummern_vorhanden = False

            ' The range strings are converted once before the loop. The bound check further down
            ' compares against these shared decimals.
            Initialisiere_von_bis_PNR(von_PNR, bis_PNR, _von_PNR_Dec, _bis_PNR_Dec)

            If Not ctrlProgress Is Nothing Then
                ctrlProgress.itmInfotext.Label = "lese Datei"
                ' DoEvents lets the wait dialog repaint before the file read, which may take a
                ' while.
                Application.DoEvents()
            End If

            Dim dbx_pktliste As New List(Of AlrinorDBX.Punkte)
            If IO.File.Exists(Dateiname) Then
                ' The measurement import passes True for this second argument on the same reader.
                dbx_pktliste = AlrinorDBX.leseGEOIntPunkte(Dateiname, False)
            End If

            If Not ctrlProgress Is Nothing Then
                ' Each point starts with two units on the bar. A rejected point takes its two
                ' units back further down, and accepted points advance it in batches.
                ctrlProgress.ProgressBar1.Maximum = dbx_pktliste.Count * 2
            End If
            ' Batch size for progress steps is a tenth of the point count, e.g. 250 points give
            ' 25. With 4 points CInt(0.4) is 0, so the bar steps after every accepted point.
            Dim anzahl_Zwischenschritte As Integer = CInt(dbx_pktliste.Count / 10) '10% Schritte = max. 10 Schritte bei Report

            Dim i, j, k As Integer
            Dim import_punkt_gueltig As Boolean
            Dim pNR_dec As Decimal

            For i = 0 To dbx_pktliste.Count - 1
                import_punkt_gueltig = True
                Dim pImportdaten As New Datenaustausch.Import_Daten
                pImportdaten.PNR = dbx_pktliste.Item(i).Punktnummer
                ' A non-numeric number keeps only its digits and dots, e.g. "P12.5a" becomes
                ' "12.5". A number with no digits becomes "" and the point is dropped below.
                If Not IsNumeric(pImportdaten.PNR) Then
                    Dim pNR_alt As String = ""
                    For k = 0 To pImportdaten.PNR.Length - 1
                        If IsNumeric(pImportdaten.PNR.Substring(k, 1)) OrElse pImportdaten.PNR.Substring(k, 1) = "." Then
                            pNR_alt = pNR_alt & pImportdaten.PNR.Substring(k, 1)
                        End If
                    Next
                    pImportdaten.PNR = pNR_alt
                    _alphanumerische_Punktnummern_vorhanden = True
                End If
                If IsNumeric(pImportdaten.PNR) Then
                    ' Dots are replaced by commas before Convert.ToDecimal, which parses with the
                    ' current culture. pNR_dec keeps this value for the range test below.
                    pNR_dec = Convert.ToDecimal(pImportdaten.PNR.Replace(".", ","))
                    ' Numbers of zero or below are cleared, which excludes the point at the final
                    ' check.
                    If pNR_dec <= 0 Then
                        pImportdaten.PNR = ""
                    End If
                End If

                ' The range filter only looks at points that still have a number.
                If pImportdaten.PNR.Trim <> "" Then
                    If Not von_PNR Is Nothing OrElse Not bis_PNR Is Nothing Then
                        If IsNumeric(pImportdaten.PNR) Then
                            ' Both bounds are inclusive. With range 100 to 200, the numbers 100
                            ' and 200 pass and 201 is rejected.
                            If pNR_dec < _von_PNR_Dec OrElse pNR_dec > _bis_PNR_Dec Then
                                import_punkt_gueltig = False
                            End If
                        Else
                            ' A number that is still non-numeric cannot be compared with the
                            ' bounds, so it is rejected whenever the range test applies.
                            import_punkt_gueltig = False
                        End If
                    End If
                End If

                If import_punkt_gueltig Then
                    ' The ETRS coordinates are used, with the height H stored as Z.
                    pImportdaten.X = dbx_pktliste.Item(i).ETRSKoordinate.X
                    pImportdaten.Y = dbx_pktliste.Item(i).ETRSKoordinate.Y
                    pImportdaten.Z = dbx_pktliste.Item(i).ETRSKoordinate.H
                    pImportdaten.LST = dbx_pktliste.Item(i).Lagestatus
                    pImportdaten.HST = dbx_pktliste.Item(i).Höhenstatus
                Else
                    ' MaxValue marks a rejected point so the combined test below leaves it out.
                    pImportdaten.X = Double.MaxValue
                    pImportdaten.Y = Double.MaxValue
                End If

                ' A point is added only if it has a number, passed the range filter and carries no
                ' MaxValue marker.
                If pImportdaten.PNR.Trim <> "" AndAlso import_punkt_gueltig <> False AndAlso _
                   pImportdaten.X <> Double.MaxValue AndAlso pImportdaten.Y <> Double.MaxValue Then
                    If pImportdaten.X = Double.MaxValue Then pImportdaten.X = 0
                    If pImportdaten.Y = Double.MaxValue Then pImportdaten.Y = 0
                    pImportarray.Add(pImportdaten)
                    If Not ctrlProgress Is Nothing Then
                        j += 1
                        If j >= anzahl_Zwischenschritte Then
                            ' PerformStep advances by the number of points counted since the last
                            ' step, then the counter starts again.
                            ctrlProgress.PerformStep(j)
                            j = 0
                        End If
                    End If
                Else
                    If Not ctrlProgress Is Nothing Then
                        ' A rejected point removes the two units it was given at the start, so the
                        ' bar can still reach its end.
                        ctrlProgress.ProgressBar1.Maximum -= 2
                    End If
                End If
            Next i
            '*****************************************************************
            Return pImportarray
        End Function


        ''' <summary>
        ''' Returns True only when Punkte_und_Linien_speichern succeeds. Every earlier exit shows a
        ''' message and returns False. The checks run in this order: licence, device DBX support,
        ''' file name, file existence, then a non-empty point list.
        ''' </summary>
        Public Shared Function Import_Punkte_über_Datei(ByVal Dateiname As String,
                                                        Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                                        Optional ByVal von_PNR As String = "",
                                                        Optional ByVal bis_PNR As String = "",
                                                        Optional ByVal Undulation_anbringen As Boolean = False) As Boolean
            Dim anz_Ziffern_GIM_Y_Länge As Integer
            Dim anz_Ziffern_DBX_Y_Länge As Integer
            Dim max_Y_GIM As Double
            Dim max_Y_DBX As Double

            ' A value of 0 means there is no licence for the GPS exchange module.
            If Lizenz.Modul_GPS_Punktaustausch = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & vbNewLine & vbNewLine & _
                                                        "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Import_Punkte_über_Datei = False
                Exit Function
            End If

            If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff = False Then
                Messagebox_mit_Standardbuttons_anzeigen("Diese Funktion wird von ihrem Gerät leider nicht unterstützt!", MessageBoxButtons.OK, _
                                                                    MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Import_Punkte_über_Datei = False
                Exit Function
            End If
            Try
                '*****************************************************************
                If Dateiname Is Nothing OrElse Dateiname = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte eine Importdatei angeben!", MessageBoxButtons.OK, _
                                                            MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Import_Punkte_über_Datei = False
                    Exit Function
                End If
                '*****************************************************************
                If Not IO.File.Exists(Dateiname) Then
                    Messagebox_mit_Standardbuttons_anzeigen("Importdatei '" & Dateiname & "' wurde nicht gefunden!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Import_Punkte_über_Datei = False
                    Exit Function
                End If

                ' The range strings are passed through unchanged. An empty result often means the
                ' range excluded everything, hence the hint in the message.
                Dim Importarray As List(Of Datenaustausch.Import_Daten) = Lese_ALRINOR_DBX(Dateiname, ctrlProgress, von_PNR, bis_PNR)
                If Importarray.Count = 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Import gefunden!" & System.Environment.NewLine & System.Environment.NewLine & _
                                                            "Bitte prüfen Sie ggf. den gewählten Punktnummernbereich.",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    Import_Punkte_über_Datei = False
                    Exit Function
                End If

                Try
                    ' Both helpers return the number of integer digits of the largest Y value, one
                    ' for the project and one for the imported list. The largest values themselves
                    ' come back through the ByRef arguments, and max_Y_GIM later supplies prefix
                    ' digits.
                    anz_Ziffern_GIM_Y_Länge = Ermittle_größte_Anzahl_Y_Vorkommastellen_im_Projekt("", max_Y_GIM)
                    anz_Ziffern_DBX_Y_Länge = Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Importdaten(Importarray, max_Y_DBX)
                    '.....................................................................................
                    If anz_Ziffern_GIM_Y_Länge >= 6 AndAlso anz_Ziffern_DBX_Y_Länge >= 6 AndAlso anz_Ziffern_GIM_Y_Länge <> anz_Ziffern_DBX_Y_Länge Then
                        Dim i, j As Integer
                        If anz_Ziffern_GIM_Y_Länge < anz_Ziffern_DBX_Y_Länge Then
                            For i = 0 To Importarray.Count - 1
                                ' The digit count of each point is the length of its Y rounded to
                                ' whole units, e.g. 32512345.67 gives 32512346, which is 8 digits.
                                Dim anz_Ziffern_DBX As Integer = NorbeTia.Basis.Funktionen.Runden(Importarray.Item(i).Y, 0).ToString.Length
                                If anz_Ziffern_DBX >= 6 AndAlso anz_Ziffern_DBX > anz_Ziffern_GIM_Y_Länge Then
                                    Dim strY As String = Importarray.Item(i).Y.ToString.Replace(".", ",")
                                    ' When the import has more digits, leading digits are cut off.
                                    ' For example, with 6 project digits, 32512345.67 loses two
                                    ' characters and becomes 512345.67.
                                    strY = strY.Substring(anz_Ziffern_DBX - anz_Ziffern_GIM_Y_Länge)
                                    Importarray.Item(i).Y = CDbl(strY)
                                End If
                            Next i
                        ElseIf anz_Ziffern_GIM_Y_Länge > anz_Ziffern_DBX_Y_Länge Then
                            For i = 0 To Importarray.Count - 1
                                Dim anz_Ziffern_DBX As Integer = NorbeTia.Basis.Funktionen.Runden(Importarray.Item(i).Y, 0).ToString.Length
                                If anz_Ziffern_DBX >= 6 AndAlso anz_Ziffern_DBX < anz_Ziffern_GIM_Y_Länge Then
                                    Dim strY As String = Importarray.Item(i).Y.ToString.Replace(".", ",")
                                    ' When the project has more digits, the leading digits of the
                                    ' project's largest Y are put in front. For example, project
                                    ' maximum 32512000 and point Y 512345.67 become 32512345.67.
                                    strY = max_Y_GIM.ToString.Substring(0, anz_Ziffern_GIM_Y_Länge - anz_Ziffern_DBX) & strY
                                    Importarray.Item(i).Y = CDbl(strY)
                                End If
                            Next i
                        End If
                    End If
                Catch ex As Exception
                    ' A failure here is only reported. The import goes on with whatever Y values
                    ' were already changed.
                    Fehlerdialog(ex, "Fehler beim Anpassen der Y-Koordinatenlänge (GIM: " & anz_Ziffern_GIM_Y_Länge & " / DBX: " & anz_Ziffern_DBX_Y_Länge & ")!")
                End Try
                '*****************************************************************

                If Datenaustausch.Punkte_und_Linien_speichern(Importarray, ctrlProgress, Undulation_anbringen) Then
                    ' The note about stripped point numbers appears only after a successful save.
                    ' It relies on the flag left by the Lese_ALRINOR_DBX call above.
                    If _alphanumerische_Punktnummern_vorhanden Then
                        Messagebox_mit_Standardbuttons_anzeigen("Hinweis: Bei den in der Importdatei vorkommenden alphanumerischen Punktnummern wurde nur der numerische Teil übernommen.",
                                                                MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    End If

                    Import_Punkte_über_Datei = True
                    Exit Function
                Else
                    Import_Punkte_über_Datei = False
                    Exit Function
                End If

            Catch ex As Exception
                Fehlerdialog(ex, "Datenaustausch (ALRINOR DBX IM)")
                ' Any other exception jumps to Fehlerbehandlung, which returns False.
                GoTo Fehlerbehandlung
            End Try
            Exit Function

Fehlerbehandlung:
            Import_Punkte_über_Datei = False
        End Function

        ''' <summary>
        ''' Imports GPS measurements into the calculation of type GPS_erfassen for the current
        ''' MeßstapelIndex, saving each measurement as a calculation step. Alphanumeric point
        ''' numbers get consecutive numbers starting at alphanumerische_PNR_nummerieren_ab. All
        ''' database work runs in one transaction, and True is returned after the commit.
        ''' </summary>
        Public Shared Function Import_Messdaten_über_Datei(ByVal Dateiname As String,
                                                           Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                                           Optional ByVal alphanumerische_PNR_nummerieren_ab As Integer = 1,
                                                           Optional ByVal vorhandene_GPS_Messungen_löschen As Boolean = False) As Boolean
            If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff = False Then
                Messagebox_mit_Standardbuttons_anzeigen("Diese Funktion wird von ihrem Gerät leider nicht unterstützt!", MessageBoxButtons.OK, _
                                                                    MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Import_Messdaten_über_Datei = False
                Exit Function
            End If

            If Lizenz.Modul_GPS_Punktaustausch = 0 Then
                Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & vbNewLine & vbNewLine & _
                                                        "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.",
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Import_Messdaten_über_Datei = False
                Exit Function
            End If

            Try
                '*****************************************************************
                If Dateiname Is Nothing OrElse Dateiname = "" Then
                    Messagebox_mit_Standardbuttons_anzeigen("Bitte eine Importdatei angeben!", MessageBoxButtons.OK, _
                                                            MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Import_Messdaten_über_Datei = False
                    Exit Function
                End If
                '*****************************************************************
                If Not IO.File.Exists(Dateiname) Then
                    Messagebox_mit_Standardbuttons_anzeigen("Importdatei '" & Dateiname & "' wurde nicht gefunden!",
                                                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Import_Messdaten_über_Datei = False
                    Exit Function
                End If
                '*****************************************************************
                If Not ctrlProgress Is Nothing Then
                    ctrlProgress.itmInfotext.Label = "lese Datei"
                    Application.DoEvents()
                End If

                ' If no points are read, the method stops with a message before any transaction is
                ' started.
                Dim dbx_pktliste As List(Of AlrinorDBX.Punkte) = AlrinorDBX.leseGEOIntPunkte(Dateiname, True)
                If dbx_pktliste.Count = 0 Then
                    Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte mit Messdaten in der DBX gefunden!", MessageBoxButtons.OK, _
                                                                        MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    Import_Messdaten_über_Datei = False
                    Exit Function
                End If
                '*****************************************************************

                If Not ctrlProgress Is Nothing Then
                    ctrlProgress.itmInfotext.Label = "initialisiere GPS-Berechnung"
                    Application.DoEvents()
                End If

                'GPS-Berechnung vorhanden?
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()
                ' The transaction begun just above covers the lookup, the deletion and all saves.
                ' It is committed at the end or on cancel, and rolled back in Fehlerbehandlung.
                Dim pGPSBerechnung As Berechnung = Nothing
                Dim pGPSBerechnungsschritte As New List(Of Berechnungsschritt)

                Dim i As Integer

                ' The first GPS_erfassen calculation of the stack is used. Its steps are loaded
                ' for the duplicate check further down.
                Dim Berechnungen As List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
                For i = 0 To Berechnungen.Count - 1
                    If Berechnungen.Item(i).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                        pGPSBerechnung = Berechnungen.Item(i)
                        pGPSBerechnungsschritte = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(pGPSBerechnung.ID)
                        Exit For
                    End If
                Next i

                ' Deletion needs both the request and an existing calculation with an ID above 0.
                If vorhandene_GPS_Messungen_löschen AndAlso Not pGPSBerechnung Is Nothing AndAlso pGPSBerechnung.ID > 0 Then
                    ' Confirmation is asked only when more than one step exists. With zero or one
                    ' step the deletion runs without asking. Cancel commits the unchanged
                    ' transaction and returns False.
                    If pGPSBerechnungsschritte.Count > 1 AndAlso _
                       Messagebox_mit_Standardbuttons_anzeigen("Vorhandene GPS-Berechnung wirklich löschen?", Windows.Forms.MessageBoxButtons.OKCancel, _
                                                                     MessageBoxDefaultButton.Button2, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Cancel Then

                        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
                        Import_Messdaten_über_Datei = False
                        Exit Function
                    End If
                    'MS_Berechnungsschritte vorhanden

                    For i = 0 To pGPSBerechnungsschritte.Count - 1
                        ' Only steps of type GPS_erfassen are deleted. Steps of other types, such
                        ' as the start values, stay in the database.
                        If pGPSBerechnungsschritte.Item(i).Typ = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen Then
                            pGPSBerechnungsschritte.Item(i).Löschen(Nothing)
                        End If
                    Next i
                    ' Clearing the list leaves the duplicate check with nothing to compare
                    ' against, so every measurement is imported again.
                    pGPSBerechnungsschritte.Clear()
                    pGPSBerechnungsschritte.TrimExcess()
                End If

                ' A new calculation and its start-value step are created only when the stack has
                ' no GPS calculation yet.
                If pGPSBerechnung Is Nothing Then
                    pGPSBerechnung = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.GPS_erfassen)
                    pGPSBerechnung.Speichern()

                    Dim pBS As New Berechnungsschritt(pGPSBerechnung.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen_Ausgangswerte)
                    pBS.Speichern(Nothing)
                End If

                If Not ctrlProgress Is Nothing Then
                    ' The bar gets one step per point in the list, whether that point is imported
                    ' or skipped.
                    ctrlProgress.ProgressBar1.Maximum = dbx_pktliste.Count
                    ctrlProgress.itmInfotext.Label = "importiere " & dbx_pktliste.Count & " Messungen"
                    Application.DoEvents()
                End If

                Dim anz_pkte_importiert As Integer = 0
                Dim anz_pkte_schon_vorhanden As Integer = 0
                Dim dic_NC_PNRs As New Dictionary(Of String, String) ' Key: alphanum. PNr; value: neue numerische PNr

                Dim strNeuePNR As String
                For i = 0 To dbx_pktliste.Count - 1
                    Dim gpsPunktexistiertbereits As Boolean = False
                    ' Duplicates are recognised only by timestamp. A point whose Datum equals the
                    ' GPS_Datum of an existing GPS_erfassen step is counted and skipped.
                    Dim messzeitpunkt As DateTime = dbx_pktliste.Item(i).Datum
                    Dim j As Integer
                    For j = 0 To pGPSBerechnungsschritte.Count - 1
                        If pGPSBerechnungsschritte.Item(j).Typ = Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen AndAlso _
                           pGPSBerechnungsschritte.Item(j).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Datum) = messzeitpunkt Then
                            gpsPunktexistiertbereits = True
                            anz_pkte_schon_vorhanden += 1
                            Exit For
                        End If
                    Next j

                    If gpsPunktexistiertbereits Then
                        'schon Importiert, diesen überspringen
                        If Not ctrlProgress Is Nothing Then ctrlProgress.PerformStep(1)
                        Continue For
                    End If

                    If Not IsNumeric(dbx_pktliste.Item(i).Punktnummer) Then
                        'Alphanumerische Punktnummer -> numerisch machen...
                        strNeuePNR = String.Empty
                        ' The same alphanumeric number always maps to the same new number. For
                        ' example, starting at 1, the numbers "A", "B", "A" become 1, 2, 1,
                        ' because the counter rises only for new entries.
                        If Not dic_NC_PNRs.TryGetValue(dbx_pktliste.Item(i).Punktnummer, strNeuePNR) Then
                            'diese nicht nummerische Punktnummer ist noch nicht eingetragen
                            strNeuePNR = alphanumerische_PNR_nummerieren_ab
                            dic_NC_PNRs.Add(dbx_pktliste.Item(i).Punktnummer, strNeuePNR)
                            alphanumerische_PNR_nummerieren_ab += 1
                        End If
                        ' The number is overwritten in the read list so the GPS_Punkt built below
                        ' receives the numeric value.
                        dbx_pktliste.Item(i).Punktnummer = strNeuePNR
                    End If

                    ' The GPS coordinates are also copied into the working coordinates, with
                    ' height H going into Z.
                    Dim pPunkt As New GPS_Punkt(0)
                    With dbx_pktliste.Item(i)
                        pPunkt.PNR = .Punktnummer
                        pPunkt.Antennenhöhe = .Antennenhöhe
                        ' An epoch count of 0 is stored as 1.
                        pPunkt.Anzahl_der_Epochen = If(.Epochen = 0, 1, .Epochen)
                        pPunkt.Datum = .Datum
                        pPunkt.X_Koordinate_GPS = .ETRSKoordinate.X
                        pPunkt.Y_Koordinate_GPS = .ETRSKoordinate.Y
                        pPunkt.Z_Koordinate_GPS = .ETRSKoordinate.H
                        pPunkt.X_Koordinate = pPunkt.X_Koordinate_GPS
                        pPunkt.Y_Koordinate = pPunkt.Y_Koordinate_GPS
                        pPunkt.Z_Koordinate = pPunkt.Z_Koordinate_GPS
                        pPunkt.HDOP = .HDOP
                        pPunkt.KQ2D = .KQ_2D
                        pPunkt.KQ3D = .KQ_3D
                        pPunkt.PDOP = .PDOP
                        pPunkt.SV = .Satelliten_Gesamt
                        pPunkt.VRS = .virtuelle_ReferenzstationID
                    End With

                    ' The point becomes a step linked to pGPSBerechnung and is saved on its own,
                    ' still inside the open transaction.
                    Dim pBerechnungsschritt As Berechnungsschritt = Funktionen.GPS.GPS_Punkt_als_Berechnungsschritt(pPunkt, pGPSBerechnung)
                    pBerechnungsschritt.Speichern(Nothing)
                    anz_pkte_importiert += 1
                    If Not ctrlProgress Is Nothing Then ctrlProgress.PerformStep(1)
                Next i

                ' All steps are committed together. The message reports the imported count and, if
                ' any, the number skipped as already present.
                Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()

                Messagebox_mit_Standardbuttons_anzeigen(anz_pkte_importiert & " Messungen wurden importiert." & _
                                                        If(anz_pkte_schon_vorhanden > 0,
                                                           System.Environment.NewLine & System.Environment.NewLine & "(" & anz_pkte_schon_vorhanden & " waren bereits vorhanden)",
                                                           String.Empty),
                                                        MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

                Import_Messdaten_über_Datei = True
                Exit Function

            Catch ex As Exception
                Fehlerdialog(ex, "Datenaustausch (ALRINOR DBX M-IM)")
                GoTo Fehlerbehandlung
            End Try
            Exit Function

Fehlerbehandlung:
            ' A rollback happens only if a transaction is still active. Failures before
            ' Transaction_Begin leave nothing to undo.
            If Globale_Objekte.SQL_Datenbankzugriff.Transaction_Aktiv Then Globale_Objekte.SQL_Datenbankzugriff.Transaction_Rollback()
            Import_Messdaten_über_Datei = False
        End Function

    End Class
End Class
