' Exports the loaded points to a DBX file. The export can be limited to a point-number range, and
' geoid undulation can be added to the heights. The function first checks device support, licence
' and file name. It then builds a list from Globale_Objekte.Punkte using each point's current
' position and height for the configured status values. Before writing, it reads the target file
' and adjusts the digits before the decimal point in Y to match the points already stored there;
' it may also move a new file into a subfolder named after it, then writes the list through
' AlrinorDBX.
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports GEO_mobile.GeoAPI
Imports GEO_mobile.Alrinor_DBX
Imports InTheHand.Net.Bluetooth
Imports NumberStyle = NorbeTia.Sharp.NumberStyle
Imports Renvaren.Controls.SmartGrid.Columns

Partial Public NotInheritable Class Datenaustausch


    '#######################################################################
    '## ALRINOR DBX ior EX
    '#######################################################################
    Partial Public Class ALRINOR_DBX

        ''' <summary>
        ''' Export von Lage-Punkten in eine DBX-Datei
        ''' </summary>
        ''' <param name="Dateiname">Name der Export-Datei</param>
        ''' <param name="ctrlProgress">Controll zum Anzeigen des Fortschrittsbalkens</param>
        ''' <param name="von_PNR">Punktnummer 'von'</param>
        ''' <param name="bis_PNR">Punktnummer 'bis'</param>
        ''' <returns>True, wenn der Export ohne Fehler durchlaufen wurde</returns>
        ''' <remarks>Ursprungsdatum: 06.03.2013, Version 1.1 27.12.2014</remarks>
        Public Shared Function Export_Punkte_über_Datei(ByVal Dateiname As String, Optional ByRef ctrlProgress As ctrlBitteWarten = Nothing,
                                                        Optional ByVal von_PNR As String = "", Optional ByVal bis_PNR As String = "", Optional ByVal Undulation_anbringen As Boolean = False) As Boolean

            ' The status values come from the global parameters once, before the loop, and are
            ' passed to the point lookup and stored on every exported point that has a position or
            ' height.
            Dim lagestatus As String
            Dim höhenstatus As String
            ' Tracks whether the geoid database is currently open, so the outer Catch closes it
            ' only when an exception occurs between opening and closing.
            Dim Geoid_DB_offen As Boolean = False


            If Softlock.Geräteinformationen.unterstützt_DBX_Zugriff = False Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Diese Funktion wird von ihrem Gerät leider nicht unterstützt!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            ElseIf CInt(Globale_Objekte.Lizenz.Modul_GPS_Punktaustausch) = 0 Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Für das Modul 'GPS-Datenaustausch' liegt keine Lizenz vor!" & Environment.NewLine &
                                                                   Environment.NewLine &
                                                                   "Bitte wenden Sie sich an IXRITRA, um eine (Demo-) Lizenz zu erhalten.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            ElseIf Dateiname Is Nothing OrElse Dateiname = "" Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte einen Namen für die Exportdatei angeben!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If
            Try
                lagestatus = Globale_Objekte.Parameter.LST
                höhenstatus = Globale_Objekte.Parameter.HST
                ' The decimal bounds written into _von_PNR_Dec and _bis_PNR_Dec are what the loop
                ' compares each point number against. The comparison only runs when at least one
                ' bound string is non-empty.
                Initialisiere_von_bis_PNR(von_PNR, bis_PNR, _von_PNR_Dec, _bis_PNR_Dec)

                If ctrlProgress IsNot Nothing Then
                    ' Two steps: PerformStep(1) is called once after the Y adjustment, before the
                    ' writing phase.
                    ctrlProgress.ProgressBar1.Maximum = 2

                    ' This test checks for Nothing, not for empty strings, so the default ""
                    ' arguments also select the "prüfe" text.
                    If von_PNR IsNot Nothing OrElse
                       bis_PNR IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "prüfe " & Globale_Objekte.Punkte.Count & " Punkte"
                    Else
                        ctrlProgress.itmInfotext.Label = "cache " & Globale_Objekte.Punkte.Count & " Punkte"
                    End If
                End If
                Dim myDBX As New AlrinorDBX
                Dim PointList As New List(Of AlrinorDBX.Punkte)

                ' The open result replaces the flag, so if the geoid database cannot be opened,
                ' the export continues without undulation.
                If Undulation_anbringen Then Undulation_anbringen = Geoid_Höhen_SQLite.Geoid_DB_öffnen(Nothing)
                Geoid_DB_offen = Undulation_anbringen

                ' Alle zu exportierenden Punkte in ein Collection-Objekt schreiben
                For i As Integer = 0 To Globale_Objekte.Punkte.Count - 1
                    ' Double.MaxValue marks "no value". The later checks use it to decide whether
                    ' position and height are written at all.
                    Dim HGenauigkeitTemp As Double = Double.MaxValue
                    Dim RWGenauigkeitTemp As Double = Double.MaxValue
                    Dim HWGenauigkeitTemp As Double = Double.MaxValue
                    Dim Lag As Lage = Nothing
                    Dim Hoe As Höhe = Nothing

                    Dim ImportierePunkt As Boolean = True
                    ' The range test runs only if at least one bound is given (not Nothing and
                    ' not empty).
                    If Not String.IsNullOrEmpty(von_PNR) OrElse Not String.IsNullOrEmpty(bis_PNR) Then
                        ' The dot is turned into a comma before Convert.ToDecimal, which parses
                        ' with the current culture; for example "12.5" becomes "12,5". A point
                        ' number that cannot be parsed throws and ends the export through the
                        ' outer Catch.
                        Dim PNR As Decimal = Convert.ToDecimal(Globale_Objekte.Punkte(i).Punktnummer.Replace(".", ","))
                        ' The range is inclusive at both ends. With bounds 100 and 200, points 100
                        ' and 200 are exported and 200.1 is not.
                        If PNR < _von_PNR_Dec OrElse PNR > _bis_PNR_Dec Then
                            ' Punkt liegt nicht im Bereich
                            ImportierePunkt = False
                        End If
                    End If

                    If ImportierePunkt Then
                        ' Lag and Hoe start as Nothing, and the checks below treat a value still
                        ' Nothing as a point without a current position or height.
                        Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Globale_Objekte.Punkte(i), Lag, Hoe,
                                                           lagestatus, höhenstatus, False, True, True)

                        If Lag IsNot Nothing Then
                            RWGenauigkeitTemp = Lag.X
                            HWGenauigkeitTemp = Lag.Y
                        End If
                        If Hoe IsNot Nothing Then
                            HGenauigkeitTemp = Hoe.cs
                            ' The geoid height is looked up with the Y value first and the X value
                            ' second, and is added to the height.
                            If Undulation_anbringen Then HGenauigkeitTemp += Geoid_Höhen_SQLite.Geoid_Höhe(CDbl(HWGenauigkeitTemp), CDbl(RWGenauigkeitTemp), False)
                        End If

                        ' Punkt für den Export vorbereiten und an PointList anhängen
                        Dim PointToWrite As New AlrinorDBX.Punkte
                        PointToWrite.Punktnummer = Globale_Objekte.Punkte(i).Punktnummer

                        ' If only one position component is present, the other is written as 0.
                        ' For example, X=512345.6 with no Y gives Y=0.
                        If RWGenauigkeitTemp <> Double.MaxValue OrElse HWGenauigkeitTemp <> Double.MaxValue Then
                            If RWGenauigkeitTemp = Double.MaxValue Then RWGenauigkeitTemp = 0
                            If HWGenauigkeitTemp = Double.MaxValue Then HWGenauigkeitTemp = 0

                            PointToWrite.Lagestatus = lagestatus
                            PointToWrite.ETRSKoordinate.X = RWGenauigkeitTemp
                            PointToWrite.ETRSKoordinate.Y = HWGenauigkeitTemp
                        End If

                        If HGenauigkeitTemp <> Double.MaxValue Then
                            PointToWrite.Höhenstatus = höhenstatus
                            PointToWrite.ETRSKoordinate.H = HGenauigkeitTemp
                        End If

                        ' Every point in range is added, even one with neither position nor
                        ' height; that entry then carries only its number.
                        PointList.Add(PointToWrite)
                    End If
                Next

                ' The database is closed right after the loop and the flag cleared, so the outer
                ' Catch does not close it a second time.
                If Undulation_anbringen Then Geoid_Höhen_SQLite.Geoid_DB_schließen()
                Geoid_DB_offen = False

                '############################
                ' VKSt an die Importpunkte anpassen: liegt im xx-Format vor (hier: 6)
                Dim max_YVKSt_Export, max_YVKSt_Import As Integer
                Dim max_Y_Export, max_Y_Import As Double
                Try
                    Dim sIFile As String = Dateiname
                    Dim max_YVKSt_Import_vorgabe As Integer
                    Dim ctrlPro As ctrlBitteWarten = Nothing
                    ' Reads the target file's existing points, with no range and no progress
                    ' control, only to learn their Y digit count and largest Y value.
                    Dim ImportListeDBX As List(Of Datenaustausch.Import_Daten) = Datenaustausch.ALRINOR_DBX.Lese_ALRINOR_DBX(sIFile, ctrlPro, "", "")

#Region "Y-Koordinaten-Länge überprüfen (GIM vs. DBX)"
                    ' Each helper returns the largest count of digits before the decimal point and
                    ' passes the largest Y value out through the second argument.
                    max_YVKSt_Export = ALRINOR_DBX.Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Exportdaten(PointList, max_Y_Export)
                    max_YVKSt_Import = Datenaustausch.Ermittle_größte_Anzahl_Y_Vorkommastellen_in_Importdaten(ImportListeDBX, max_Y_Import)
                    max_YVKSt_Import_vorgabe = 6
                    ' The digit counts are matched only when both sides have at least 6 digits
                    ' before the decimal point. Otherwise only export values longer than 6 digits
                    ' are cut, in the Else branch.
                    If max_YVKSt_Export >= 6 AndAlso max_YVKSt_Import >= 6 Then
                        If max_YVKSt_Export = max_YVKSt_Import Then
                            ' Y-Koordinatenlänge ist identisch - keine Anpassung nötig!
                        ElseIf max_YVKSt_Export < max_YVKSt_Import Then
                            ' Exportvariante kleiner
                            Dim _YTemp As String
                            For i As Integer = 0 To PointList.Count - 1
                                ' The digit count is taken from Y rounded to whole units, so the
                                ' decimals do not count.
                                Dim _l As Integer = NorbeTia.Basis.Funktionen.Runden(PointList(i).ETRSKoordinate.Y, 0).ToString.Length
                                If _l >= 6 AndAlso _l < max_YVKSt_Import Then
                                    _YTemp = PointList(i).ETRSKoordinate.Y.ToString.Replace(".", ",")
                                    ' Leading digits from the file's largest Y are put in front.
                                    ' For example, with import maximum 32512345.6 (8 digits) and
                                    ' export Y 512345.6 (6 digits), "32" is added, giving
                                    ' 32512345.6.
                                    _YTemp = max_Y_Import.ToString.Substring(0, max_YVKSt_Import - _l) & _YTemp
                                    PointList(i).ETRSKoordinate.Y = CDbl(_YTemp)
                                End If
                            Next
                        ElseIf max_YVKSt_Export > max_YVKSt_Import Then
                            ' Exportvariante größer
                            Dim _YTemp As String
                            For i As Integer = 0 To PointList.Count - 1
                                Dim _l As Integer = NorbeTia.Basis.Funktionen.Runden(PointList(i).ETRSKoordinate.Y, 0).ToString.Length
                                If _l >= 6 AndAlso _l > max_YVKSt_Import Then
                                    _YTemp = PointList(i).ETRSKoordinate.Y.ToString.Replace(".", ",")
                                    ' Leading digits are dropped so the export matches the file.
                                    ' For example, Y 32512345.6 with 8 digits against 6 in the
                                    ' file gives Substring(2), which is 512345.6.
                                    _YTemp = _YTemp.Substring(_l - max_YVKSt_Import)
                                    PointList(i).ETRSKoordinate.Y = CDbl(_YTemp)
                                End If
                            Next
                        End If
                    Else
                        ' Y-Koordinatenlänge kleiner 6 - keine Anpassung vornehmen, Fehler wird beim Schreiben in DBX/EX gemeldet!
                        If max_YVKSt_Export > max_YVKSt_Import_vorgabe Then
                            ' Exportvariante größer - Werte abschneiden, um Fehler beim Export zu vermeiden
                            Dim _YTemp As String
                            For i As Integer = 0 To PointList.Count - 1
                                Dim _l As Integer = NorbeTia.Basis.Funktionen.Runden(PointList(i).ETRSKoordinate.Y, 0).ToString.Length
                                ' Values longer than 6 digits are cut to 6 digits before the
                                ' decimal point, whatever the file holds. For example, 32512345.6
                                ' becomes 512345.6.
                                If _l > max_YVKSt_Import_vorgabe Then
                                    _YTemp = PointList(i).ETRSKoordinate.Y.ToString.Replace(".", ",")
                                    _YTemp = _YTemp.Substring(_l - max_YVKSt_Import_vorgabe)
                                    PointList(i).ETRSKoordinate.Y = CDbl(_YTemp)
                                End If
                            Next
                        End If
                    End If
#End Region
                Catch ex As Exception
                    ' An error here is only shown. The export goes on with the points as far as
                    ' they were adjusted.
                    Funktionen.Fehlerdialog(ex, "Fehler beim Anpassen der Y-Koordinatenlänge (GIM: " & max_YVKSt_Export & " / DBX: " & max_YVKSt_Import & ")!")
                End Try
                '############################

                If ctrlProgress IsNot Nothing Then ctrlProgress.PerformStep(1)

                ' Punkte in die DBX-Datei schreiben
                If PointList.Count > 0 Then
                    If ctrlProgress IsNot Nothing Then
                        ctrlProgress.itmInfotext.Label = "schreibe " & PointList.Count & If(PointList.Count = 1, " Punkt", " Punkte")
                        ctrlProgress.Refresh()
                    End If

                    'ggf. eigenen Ausgabeordner für DBX-Datei erstellen
                    Try
                        If Not IO.File.Exists(Dateiname) Then
                            ' s1 is the file name up to its first dot and s2 is the folder. For
                            ' C:\Daten\Job1.dbx this gives s1 "Job1" and s2 "C:\Daten".
                            Dim s1 As String = Dateiname.Substring(Dateiname.LastIndexOf("\") + 1)
                            s1 = s1.Substring(0, s1.IndexOf("."))
                            Dim s2 As String = Dateiname.Substring(0, Dateiname.LastIndexOf("\"))

                            ' The subfolder is used only if the folder path does not already
                            ' contain the file's base name after its first character. For
                            ' C:\Daten\Job1\Job1.dbx, "Job1" is found, so no further folder is
                            ' added.
                            If s2.IndexOf(s1) <= 0 Then
                                s1 = System.IO.Path.Combine(s2, s1)
                                If Not System.IO.Directory.Exists(s1) Then
                                    System.IO.Directory.CreateDirectory(s1)
                                End If
                                ' Continuing the example, the target becomes
                                ' C:\Daten\Job1\Job1.dbx inside the newly created folder.
                                Dateiname = Dateiname.Replace(s2, s1)
                            End If
                        End If
                    Catch ex As Exception
                        ' An error here, for example a name without a dot or a backslash, is
                        ' logged without a dialog. The export then uses the unchanged file name.
                        Funktionen.Fehler_Log_Datei_schreiben(ex, "Fehler beim Erstellen des Ausgabeverzeichnisses für XCF-Datei '" & Dateiname & "')", False)
                    End Try

                    If Not IO.File.Exists(Dateiname) Then
                        ' A missing file is first created as a project before points are written
                        ' into it.
                        AlrinorDBX.ErstelleProjekt(Dateiname)
                    End If

                    ' A failed write is reported here, and the function returns False.
                    ' False also comes from the checks at the start and from the outer Catch.
                    If Not myDBX.SchreibeGeoIntPunkte(Dateiname, PointList) Then
                        Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Fehler beim Schreiben der Punkte in die DBX - Datei!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        Return False
                    End If
                Else
                    ' An empty point list is only reported. The function still returns True below,
                    ' since no error occurred.
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine Punkte für den Export vorhanden!" & Environment.NewLine &
                                                                       Environment.NewLine &
                                                                       "Bitte prüfen Sie ggf. den eingestellten Punktnummernbereich.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                End If
                Return True
            Catch ex As Exception
                ' Closes the geoid database only if the exception came between its opening and the
                ' close after the loop.
                If Geoid_DB_offen Then Geoid_Höhen_SQLite.Geoid_DB_schließen()
                Funktionen.Fehlerdialog(ex, "Datenaustausch (ALRINOR DBX EX)")
                Return False
            End Try
        End Function


    End Class

#Region "Hilfsklassen für DBX, NMEA, XCF, GCM, CSV, DXF"
    ''' <summary>
    ''' The explicit numbers fix each member's integer value, so values stored or compared as
    ''' integers keep their meaning if the members are reordered.
    ''' </summary>
    Public Enum Überschreibmodus_Typ
        '''<summary>Vorhandener Punkt wird nicht überschrieben/aktuallisiert</summary>
        alt_beibehalten = 0
        '''<summary>Vorhandener Punkt wird überschrieben (und somit aktualisiert)</summary>
        neu_immer_überschreiben = 1
        '''<summary>Bei vorhandenem Punkt wird nachgefragt, ob dieser überschrieben/aktuallisiert werden soll</summary>
        fragen = 2
    End Enum
#End Region

End Class
