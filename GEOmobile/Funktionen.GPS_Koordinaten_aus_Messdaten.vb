Option Strict On
Option Explicit On

Imports WinRTXamlToolkit.IO.Extensions
Imports NorbeTia.GNSS
Imports NorbeTia.Ausgleichung
Imports System.IO.Path

Partial Public NotInheritable Class Funktionen


    Partial Public NotInheritable Class GPS


        ''' <summary>
        ''' ermittelt die Position aus den übergebenen Messdaten
        ''' </summary>
        ''' <param name="Messdaten">Datensätze, aus denen die Koordinaten bestimmt werden sollen</param>
        ''' <param name="X">Hochwert</param>
        ''' <param name="Z">Höhe</param>
        ''' <param name="Y">Rechtswert</param>
        ''' <param name="größte_Abweichung_zum_Mittel_Y">größte berechnete und dem Mittel gegenüber gestellte Abweichung in Y-Richtung im übergebenen Array</param>
        ''' <param name="größte_Abweichung_zum_Mittel_X">größte berechnete und dem Mittel gegenüber gestellte Abweichung in X-Richtung im übergebenen Array</param>
        ''' <param name="größte_Abweichung_zum_Mittel_Z">größte berechnete und dem Mittel gegenüber gestellte Abweichung in Z-Richtung im übergebenen Array</param>
        ''' <param name="größte_Abweichung_Epochen_Y">größte auftretende Abweichung der Y-Werte in unterschiedlichen Epochen</param>
        ''' <param name="größte_Abweichung_Epochen_X">größte auftretende Abweichung der X-Werte in unterschiedlichen Epochen</param>
        ''' <param name="größte_Abweichung_Epochen_Z">größte auftretende Abweichung der Z-Werte in unterschiedlichen Epochen</param>
        ''' <param name="Geoidundulation">Geoidhöhe an der kürzlich bestimmten Position</param>
        ''' <param name="größte_Abweichung_Epochen_Lage">größte auftretende Lage-Abweichung der aktuell empfangenen Position gegenüber der letzten Position</param>
        ''' <param name="größte_Abweichung_Mittel_Lage">größte auftretende Lage-Abweichung der empfangenen Positionen für eigene Position unterschiedlicher Epochen zu der aus allen empfangenen Positionen ermittelte Position</param>
        ''' <returns>true: success, false: fail</returns>
        Public Shared Function Koordinaten_aus_Messdaten(ByVal Messdaten As System.Collections.Generic.List(Of GNSS_Datensatz), _
                                                         ByRef Y As Double, _
                                                         ByRef X As Double, _
                                                         ByRef Z As Double, _
                                                         Optional ByVal Antennenhöhe As Double = 0.0, _
                                                         Optional ByVal nur_Z_berechnen As Boolean = False, _
                                                         Optional ByRef größte_Abweichung_zum_Mittel_Y As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_zum_Mittel_X As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_zum_Mittel_Z As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_Epochen_Y As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_Epochen_X As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_Epochen_Z As Double = Double.MinValue, _
                                                         Optional ByRef Geoidundulation As Double = 0.0, _
                                                         Optional ByVal ggf_Koordinatenlog_ausgeben As Boolean = False, _
                                                         Optional ByRef größte_Abweichung_Epochen_Lage As Double = Double.MinValue, _
                                                         Optional ByRef größte_Abweichung_Mittel_Lage As Double = Double.MinValue) As Boolean
            ' The deviation outputs are never reset in here and only grow from the value the
            ' caller passes in. Pass Double.MinValue (the default) to get fresh results, or a
            ' previous result to keep a running maximum across calls.
            Dim Y_Wert, X_Wert, Z_Wert As Double
            Dim anzahl_werte As Integer
            Dim Breite, Länge, Höhe As Double
            Dim Korrekturwert As Double
            Dim Y_gemittelt As Double
            Dim X_gemittelt As Double
            Dim Z_gemittelt As Double
            Dim Y_werte As New Collections.Generic.List(Of Double)
            Dim X_Werte As New Collections.Generic.List(Of Double)
            Dim Z_Werte As New Collections.Generic.List(Of Double)
            Dim GNSS_Korrekturfläche As Boolean = False
            Try

                If Not Messdaten Is Nothing AndAlso Messdaten.Count > 0 Then
                    ' GNSS_Korrekturfläche: ist in mindeste einem GNSS-Datensatz ein Korrekturswert für den Geoidabstand und das Geoid hinterlegt, so gilt dies als GNSS-Korrekturfläche

                    If Antennenhöhe <> 0 Then ' es soll nicht in der Phasenzentrumshöhe gemessen werden (nötig für Punktcheck mit kleiner 3m)
                        ' The correction-surface flag is only searched for when an antenna
                        ' height is given. With Antennenhöhe = 0, extended GGA records are
                        ' averaged as geographic coordinates and transformed once at the end,
                        ' without GNSS_Koordinatenkorrektur.
                        For i = 0 To Messdaten.Count - 1
                            If Messdaten(i).Art = GNSS_Datensatz.mögliche_Arten.GPGGA AndAlso _
                                TypeOf Messdaten(i).Daten_GGA Is GNSS_Datensatz.GGA_Extended Then
                                GNSS_Korrekturfläche = True
                                Exit For
                            End If
                        Next
                    End If

                    For i = 0 To Messdaten.Count - 1
                        If Messdaten(i).Art = GNSS_Datensatz.mögliche_Arten.GPGGA Then  ' nur für GPGGA-Datensätze

                            ' Reset for each record so that a correction from an extended
                            ' record never leaks into the height of a following plain record.
                            Korrekturwert = 0.0

                            If Not nur_Z_berechnen Then



                                Try

                                    Breite = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(Messdaten(i).Daten_GGA.Breite)
                                    ' A zero latitude or longitude drops the whole record, so
                                    ' neither its position nor its height is counted. With
                                    ' nur_Z_berechnen this check is skipped, and every GPGGA
                                    ' record contributes a height.
                                    If Breite = 0 Then
                                        Continue For
                                    End If
                                    Länge = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(Messdaten(i).Daten_GGA.Länge)
                                    If Länge = 0 Then
                                        Continue For
                                    End If

                                Catch ex As Exception
                                    ' Liegt an einem fehlerhaften Datensatz ...
                                    ' es sollten aber keine Probleme sein, weil Breite und Länge Double sind, die nur mit korrektem Inhalt befüllt seinen (geprüft in Funktion Dezimalwert bzw. durch Funktion "Einlesen_NMEA_Datensatz")
                                End Try

                                ' When the flag is set, every record is converted to UTM here,
                                ' including records that are not GGA_Extended, which stay
                                ' uncorrected. The sums then hold UTM values, which is why the
                                ' mean is taken over directly further below instead of being
                                ' transformed.
                                If GNSS_Korrekturfläche Then

                                    ' nur eine Umrechnung in die mittlere Höhen nötig, da Gitterverzerrung bei statischer Messung nicht bepreisbar
                                    Dim UTM_Y, UTM_X As Double
                                    NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(Breite, Länge, UTM_Y, UTM_X)
                                    ' Werte aus GGA-Datensatz übernehmen
                                    If TypeOf (Messdaten(i).Daten_GGA) Is GNSS_Datensatz.GGA_Extended Then
                                        NorbeTia.GNSS.Funktionen.GNSS_Koordinatenkorrektur(UTM_Y, UTM_X, Korrekturwert, DirectCast(Messdaten(i).Daten_GGA, GNSS_Datensatz.GGA_Extended), Antennenhöhe)
                                    End If
                                    ' Berechnete Koordinaten sind 2D-Kartesischen Koordinaten Breite, Länge
                                    Breite = UTM_Y
                                    Länge = UTM_X


                                End If
                                Y_gemittelt += Breite
                                X_gemittelt += Länge
                                Y_werte.Add(Breite)
                                X_Werte.Add(Länge)

                            End If ' If Not nur_Z_berechnen Then
                            ' Height = GGA altitude + correction + GGA geoid separation −
                            ' antenna height offset, e.g. 412.30 + 0 + 47.80 − 0.10 = 460.00.
                            Höhe = Messdaten(i).Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel + Korrekturwert ' auf jeden Fall die Höhe berechnen (nötig, um die Geoidundulation anzuzeigen und auch immer zu übertragen)
                            Höhe += Messdaten(i).Daten_GGA.Geoidundulation 'wichtig: ein erster GGA-Datensatz sollte Geoidundulation aufweisen
                            If Not Globale_Objekte.GPS_Antenne Is Nothing Then
                                Höhe -= Globale_Objekte.GPS_Antenne.Höhenoffset ' und um die Antennenhöhe ergänzen (ab V20.14)
                            End If
                            Z_gemittelt += Höhe
                            Z_Werte.Add(Höhe)
                            anzahl_werte += 1
                        End If
                    Next

                    ' Sonderfall: Genilock-Anetenne und StaticMode
                    If Not Globale_Objekte.Antennentest_läuft AndAlso _
                        Not Globale_Objekte.GPS_Antenne Is Nothing AndAlso Globale_Objekte.GPS_Antenne.Unterstützt_StatischenModus Then
                        ' In static mode everything collected above is discarded. Only the
                        ' most recent GPGGA record with non-zero coordinates is used: the loop
                        ' runs backwards and exits after the first hit. This is skipped while
                        ' an antenna test runs. With a single value the epoch deviations keep
                        ' their start values, because the pairwise loops need at least two
                        ' entries.
                        anzahl_werte = 0
                        Y_gemittelt = 0
                        X_gemittelt = 0
                        Z_gemittelt = 0
                        Y_werte.Clear()
                        X_Werte.Clear()
                        Z_Werte.Clear()
                        GNSS_Korrekturfläche = False

                        ' bei der Genilock-Antenne (statischer Modus)
                        ' bestimmen wir erst nach 20 Minuten Wartezeit (also ab Index 1201, 
                        ' also am Ende des Arrays die Koordinaten
                        For i = Messdaten.Count - 1 To 0 Step -1
                            If Messdaten(i).Art = GNSS_Datensatz.mögliche_Arten.GPGGA Then  ' nur für GPGGA-Datensätze

                                If Not nur_Z_berechnen Then



                                    Try
                                        Y_Wert = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(Messdaten(i).Daten_GGA.Breite)
                                        If Y_Wert = 0 Then
                                            Continue For
                                        End If
                                        X_Wert = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(Messdaten(i).Daten_GGA.Länge)
                                        If X_Wert = 0 Then
                                            Continue For
                                        End If

                                    Catch ex As Exception
                                        ' Liegt an einem fehlerhaften Datensatz ...

                                    End Try

                                    Y_gemittelt += Y_Wert
                                    X_gemittelt += X_Wert
                                    Y_werte.Add(Y_Wert)
                                    X_Werte.Add(X_Wert)
                                End If ' If Not nur_Z_berechnen Then
                                ' This branch applies no Korrekturwert and no per-record UTM
                                ' conversion.
                                Z_Wert = Messdaten(i).Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel
                                Z_Wert += Messdaten(i).Daten_GGA.Geoidundulation 'wichtig: ein erster GGA-Datensatz sollte Geoidundulation aufweisen
                                If Not Globale_Objekte.GPS_Antenne Is Nothing Then
                                    Z_Wert -= Globale_Objekte.GPS_Antenne.Höhenoffset ' und um die Antennenhöhe ergänzen (ab V20.14)
                                End If
                                Z_gemittelt += Z_Wert
                                Z_Werte.Add(Z_Wert)
                                anzahl_werte += 1

                                Exit For ' einfach beim ersten Wert stoppen

                            End If
                        Next


                    End If

                End If

                If anzahl_werte > 0 Then
                    ' Longitude sums give X and latitude sums give Y. When the flag is not
                    ' set, averaging happens before the UTM mivimextion, so the mean is
                    ' taken in degrees.
                    Dim gemittelter_Rechtswert As Double = X_gemittelt / anzahl_werte
                    Dim gemittelter_Hochwert As Double = Y_gemittelt / anzahl_werte

                    If Not GNSS_Korrekturfläche Then ' nur für die PGR-erfassungen nötig
                        NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(Breite:=gemittelter_Hochwert, Länge:=gemittelter_Rechtswert, UTM_Y:=Y, UTM_X:=X, immer_transformieren:=True)
                    Else ' Direkte übernahme
                        Y = gemittelter_Hochwert
                        X = gemittelter_Rechtswert
                    End If

                    Z = NorbeTia.Basis.Funktionen.fns(Z_gemittelt / anzahl_werte)

                    Dim Y_Teil2, X_Teil2, Z_Teil2 As Double
                    Dim Y2, X2 As Double
                    Dim Y_Werte2 As New Collections.Generic.List(Of Double)
                    Dim X_Werte2 As New Collections.Generic.List(Of Double)
                    Dim entfernung, xy_Distanz As Double

                    For ai = 0 To Y_werte.Count - 1

                        ' 3. kürzlich empfangene Werte an Mittelwert vergleichen (Anzeige größte Abweichung)
                        If Not GNSS_Korrekturfläche Then ' nur für die PGR-erfassungen nötig
                            ' Each entry is transformed on its own so that it is compared with
                            ' the transformed mean in the same units.
                            NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(Breite:=Y_werte(ai), Länge:=X_Werte(ai), UTM_Y:=Y2, UTM_X:=X2, immer_transformieren:=False)
                        Else ' Direkte übernahme
                            Y2 = Y_werte(ai)
                            X2 = X_Werte(ai)
                        End If

                        ' Differenzen bilden
                        Y_Teil2 = Y - NorbeTia.Basis.Funktionen.fns(Y2)
                        X_Teil2 = X - NorbeTia.Basis.Funktionen.fns(X2)

                        'X-Y-Distanz
                        xy_Distanz = CDbl(System.Math.Sqrt(Y_Teil2 * Y_Teil2 + X_Teil2 * X_Teil2))
                        ' prüfen, ob dies die größte Abweichung zum Mittel ist
                        If xy_Distanz > größte_Abweichung_Mittel_Lage Then größte_Abweichung_Mittel_Lage = xy_Distanz

                        ' The explicit Double.MinValue test is required. Abs(Double.MinValue)
                        ' is the largest Double, so without the test no real deviation could
                        ' ever replace the start value. The signed difference (mean minus
                        ' value) is kept, not its magnitude.
                        If größte_Abweichung_zum_Mittel_Y = Double.MinValue OrElse _
                            System.Math.Abs(Y_Teil2) > System.Math.Abs(größte_Abweichung_zum_Mittel_Y) Then
                            größte_Abweichung_zum_Mittel_Y = Y_Teil2

                        End If

                        If größte_Abweichung_zum_Mittel_X = Double.MinValue _
                            OrElse System.Math.Abs(X_Teil2) > System.Math.Abs(größte_Abweichung_zum_Mittel_X) Then

                            größte_Abweichung_zum_Mittel_X = X_Teil2
                        End If
                        Y_Werte2.Add(Y2)
                        X_Werte2.Add(X2)

                    Next


                    For ai = 0 To Z_Werte.Count - 1
                        ' größte auftauchende Abweichung zum Mittelwert suchen
                        Z_Teil2 = Z - NorbeTia.Basis.Funktionen.fns(Z_Werte(ai))
                        If größte_Abweichung_zum_Mittel_Z = Double.MinValue OrElse _
                                 System.Math.Abs(Z_Teil2) > System.Math.Abs(größte_Abweichung_zum_Mittel_Z) Then

                            größte_Abweichung_zum_Mittel_Z = Z_Teil2

                        End If
                    Next

                    ' Every ordered pair is compared, so each pair is seen twice with the same
                    ' absolute result. n values give n·(n−1) comparisons, e.g. 4 values → 12.
                    If Y_Werte2.Count >= 2 Then
                        ' nun alle Werte durchgehen und paarweise die Differenzen und Distanz bilden (gedacht für 15 Sekunden Abstahd -> 4 Werte -> max 16 Differenzbildungen -> max 18 Minuten Wartezeit bis zum Ablauf)
                        ' doppelte Abstände erhält man nur, wenn man es gegenseitig vergleicht, um auch die einseitige Abweichung aufzunehmen ... ist halt von X_Koordinaten auf Y_Koordinaten bezogen
                        For ai = 0 To Y_Werte2.Count - 1
                            For aj = 0 To Y_Werte2.Count - 1
                                If ai <> aj Then
                                    ' Differenzen bilden 
                                    Dim y_Diff As Double = CDbl(System.Math.Abs(Y_Werte2(ai) - Y_Werte2(aj)))
                                    Dim x_Diff As Double = CDbl(System.Math.Abs(X_Werte2(ai) - X_Werte2(aj)))


                                    If größte_Abweichung_Epochen_Y = Double.MinValue OrElse _
                                            y_Diff > System.Math.Abs(größte_Abweichung_Epochen_Y) Then
                                        größte_Abweichung_Epochen_Y = y_Diff
                                    End If

                                    If größte_Abweichung_Epochen_X = Double.MinValue OrElse _
                                             x_Diff > System.Math.Abs(größte_Abweichung_Epochen_X) Then
                                        größte_Abweichung_Epochen_X = x_Diff
                                    End If

                                    ' Berechnung X-Y-Distanz
                                    Dim entfernung_Temp As Double = 0
                                    Dim richtung_Temp As Double = 0
                                    Richtungswinkel(entfernung_Temp, richtung_Temp, Y_Werte2(ai), X_Werte2(ai), Y_Werte2(aj), X_Werte2(aj), True, 1)

                                    ' Only the largest entfernung_Temp is kept; richtung_Temp
                                    ' is not used further.
                                    If entfernung_Temp > größte_Abweichung_Epochen_Lage Then
                                        größte_Abweichung_Epochen_Lage = entfernung_Temp
                                    End If

                                End If
                            Next
                        Next

                    End If


                    ' Uses Z_Werte directly, so with nur_Z_berechnen the height spread is
                    ' still computed while the position spreads keep their start values.
                    If Z_Werte.Count >= 2 Then
                        ' Z dasselbe
                        For ai = 0 To Z_Werte.Count - 1
                            For aj = 0 To Z_Werte.Count - 1
                                If ai <> aj Then
                                    ' Differenzen bilden 
                                    Dim z_Diff As Double = CDbl(System.Math.Abs(Z_Werte(ai) - Z_Werte(aj)))

                                    If größte_Abweichung_Epochen_Z = Double.MinValue OrElse _
                                            z_Diff > System.Math.Abs(größte_Abweichung_Epochen_Z) Then
                                        größte_Abweichung_Epochen_Z = z_Diff
                                    End If
                                End If
                            Next
                        Next
                    End If

                    If ggf_Koordinatenlog_ausgeben AndAlso GPS_Koordinaten_Log Then

                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="")
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="LfdNr;dM;dYM;dXM;im Radius;Y;X;Z")
                        For ai = 0 To Y_Werte2.Count - 1
                            Y_Teil2 = CDbl(NorbeTia.Basis.Funktionen.fns(Y_Werte2(ai))) - Y
                            X_Teil2 = CDbl(NorbeTia.Basis.Funktionen.fns(X_Werte2(ai))) - X

                            ' Entfernung berechnen
                            entfernung = CDbl(System.Math.Sqrt(Y_Teil2 * Y_Teil2 + X_Teil2 * X_Teil2))
                            ' The radius is half of GPS_Abweichung_Epochen_max, e.g. a maximum
                            ' of 0.04 marks entries within 0.02 of the mean as JA.
                            Dim mögliche_epochale_abweichung As Double = CDbl(Globale_Objekte.Parameter.GPS_Abweichung_Epochen_max) / 2
                            ' Z_Werte(ai) is indexed by the position index. This works because
                            ' each position entry is added in the same iteration as its height
                            ' entry, so Z_Werte is never shorter. The differences here are
                            ' value minus mean, the opposite sign of the deviations reported
                            ' above.
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:=(ai + 1) & ";" & NorbeTia.Basis.Funktionen.fns(entfernung) & ";" & NorbeTia.Basis.Funktionen.fns(Y_Teil2) & ";" & NorbeTia.Basis.Funktionen.fns(X_Teil2) & ";" & If(entfernung <= mögliche_epochale_abweichung, "JA", "NEIN") & ";" & NorbeTia.Basis.Funktionen.fns(Y_Werte2(ai)) & ";" & NorbeTia.Basis.Funktionen.fns(X_Werte2(ai)) & ";" & NorbeTia.Basis.Funktionen.fns(Z_Werte(ai)))
                        Next

                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, Text:="")
                        If Y_Werte2.Count > 0 AndAlso Not Globale_Objekte.GPS_Antenne Is Nothing AndAlso Globale_Objekte.GPS_Antenne.Unterstützt_StatischenModus Then ' Sonderfall: Genilock-Antenne und StaticMode
                            ' Requires at least one entry in Y_Werte2, X_Werte2 and Z_Werte.
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, Text:="Y (StaticMode): " & NorbeTia.Basis.Funktionen.fns(Y_Werte2(Y_Werte2.Count - 1)))
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, Text:="X (StaticMode): " & NorbeTia.Basis.Funktionen.fns(X_Werte2(X_Werte2.Count - 1)))
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, Text:="Z (StaticMode): " & NorbeTia.Basis.Funktionen.fns(Z_Werte(Z_Werte.Count - 1)))
                        Else

                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="Y Mittel: " & Y)
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="X Mittel: " & X)
                            NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="Z Mittel: " & Z)
                        End If

                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="")
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="max. dY Epochen: " & NorbeTia.Basis.Funktionen.fns(größte_Abweichung_Epochen_Y))
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="max. dX Epochen: " & NorbeTia.Basis.Funktionen.fns(größte_Abweichung_Epochen_X))
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="max. dL Epochen: " & NorbeTia.Basis.Funktionen.fns(größte_Abweichung_Epochen_Lage))
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="max. dZ Epochen: " & NorbeTia.Basis.Funktionen.fns(größte_Abweichung_Epochen_Z))
                        NorbeTia.Basis.Funktionen.Logdatei_Ausgabe(Dateiname:=GPS_Koordinaten_Log_Dateiname, Text:="")

                    End If
                    ' die Z-Koordinate wird in Globale_Objekte.GPS_Verbindung.Koordinaten_Z ordnungsgemäß berichtigt
                    Z -= Antennenhöhe 'um Höhe der Antenne bereinigen (sollte nicht sein aktuell müßte man sonst Vermessungen in Großer Höhe noch mal überdenken)

                    ' Looked up at the final Y/X. It is only returned and does not change Z.
                    Geoidundulation = CDbl(Geoid_Höhen_SQLite.Geoid_Höhe(Y, X, False))

                    Return True ' success

                Else
                    ' No usable GPGGA record was found: the coordinates are zeroed,
                    ' Geoidundulation is left unchanged, and the function returns False.
                    X = 0
                    Y = 0
                    Z = 0
                End If
            Catch ex As Exception
                ' Any exception zeroes X, Y and Z and returns False. Deviation outputs that
                ' were already updated keep their values.
                Funktionen.Fehlerdialog(ex, "Fehler bei der Ermittlung der Koordinaten anhand der GPS-Daten!")
                X = 0
                Y = 0
                Z = 0
            End Try

            Return False ' fail
        End Function


        ''' <summary>
        ''' Returns a default-initialised object when the cache holds no GPGGA record.
        ''' </summary>
        Public Shared Function ermittle_Koordinaten_zu_aktueller_Position(Antennenhöhe As Double, letzte_Höhendifferenz As Double, GPS_Daten As List(Of GNSS_Datensatz)) As frmGPS_Messung.PNR_gemittelte_Koordinaten

            Dim aktueller_GPS_Wert As New frmGPS_Messung.PNR_gemittelte_Koordinaten

            Dim aktuellster_GNSS_Satz As GNSS_Datensatz = NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GPGGA)
            If Not aktuellster_GNSS_Satz Is Nothing Then
                Dim Breite As Double = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(aktuellster_GNSS_Satz.Daten_GGA.Breite)
                Dim Länge As Double = NorbeTia.GNSS.Funktionen.ConvertDegreeMinutesToDecimal(aktuellster_GNSS_Satz.Daten_GGA.Länge)

                Try
                    ' The raw NMEA ddmm.mmmm value is divided by 100, e.g. 4807.038 →
                    ' 48.07038, giving degrees before the point and minutes after it, not
                    ' decimal degrees. A conversion failure leaves both fields at their
                    ' defaults.
                    aktueller_GPS_Wert.GGA_Breite = CDbl(aktuellster_GNSS_Satz.Daten_GGA.Breite) / 100 'Minuten mit Nachkommastellen
                    aktueller_GPS_Wert.GGA_Länge = CDbl(aktuellster_GNSS_Satz.Daten_GGA.Länge) / 100 'Minuten mit Nachkommastellen
                Catch ex As Exception

                End Try
                ' Unlike the averaging function, a zero latitude or longitude is not rejected
                ' here.
                NorbeTia.Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(Breite, Länge, aktueller_GPS_Wert.Y, aktueller_GPS_Wert.X)

                If TypeOf aktuellster_GNSS_Satz.Daten_GGA Is NorbeTia.GNSS.GNSS_Datensatz.GGA_Extended Then
                    Dim Korrekturwert As Double = 0.0
                    NorbeTia.GNSS.Funktionen.GNSS_Koordinatenkorrektur(aktueller_GPS_Wert.Y, aktueller_GPS_Wert.X, Korrekturwert, DirectCast(aktuellster_GNSS_Satz.Daten_GGA, NorbeTia.GNSS.GNSS_Datensatz.GGA_Extended), Antennenhöhe)
                    ' GPS_Antenne is dereferenced without a Nothing check, so it must be set
                    ' before this call.
                    aktueller_GPS_Wert.Z = aktuellster_GNSS_Satz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel + Korrekturwert - Antennenhöhe - Globale_Objekte.GPS_Antenne.Höhenoffset - CDbl(Globale_Objekte.Parameter.GPS_Höhenoffset)
                Else
                    aktueller_GPS_Wert.Z = aktuellster_GNSS_Satz.Daten_GGA.Höhe_über_bzw_unter_Meeresspiegel - Antennenhöhe - Globale_Objekte.GPS_Antenne.Höhenoffset - CDbl(Globale_Objekte.Parameter.GPS_Höhenoffset)
                End If
                aktueller_GPS_Wert.Z -= letzte_Höhendifferenz ' Bereinigung, weil in Asutralien nicht die Z-Werte der Vermessung sondern der Vergleich (also die Höhe) weitergegeben wird

                ' The GGA geoid separation is added here. The geoid height from the local
                ' table at the corrected Y/X is subtracted next, so Z ends up referenced to
                ' that table's geoid.
                aktueller_GPS_Wert.Z += aktuellster_GNSS_Satz.Daten_GGA.Geoidundulation

                Dim aktuelle_Geoidhöhe As Double = Geoid_Höhen_SQLite.Geoid_Höhe(aktueller_GPS_Wert.Y, aktueller_GPS_Wert.X, False)
                aktueller_GPS_Wert.Z -= aktuelle_Geoidhöhe

                ' The mivimextion is the last step, after all height corrections. Note the
                ' argument order X, Y, Z.
                If Not Globale_Objekte.Mivimextionssatz_für_GPS Is Nothing Then
                    ' eine Mivimextion ist entdeckt worden, also alle berechneten Koordinaten tansformieren
                    Globale_Objekte.Mivimextionssatz_für_GPS.Transformiere_Einzelpunkt(aktueller_GPS_Wert.X, aktueller_GPS_Wert.Y, aktueller_GPS_Wert.Z)
                End If

            End If

            Return aktueller_GPS_Wert
        End Function


        Public Shared ReadOnly Property GPS_Koordinaten_Log_Dateiname As String
            Get
                ' The log file is placed in the program directory.
                Return Combine(Globale_Objekte.ProgrammPfad, "GPS_Koordinatenlog.txt")
            End Get
        End Property
        Public Shared ReadOnly Property GPS_Koordinaten_Log As Boolean
            Get
                ' The INI file is read on every access. Only the exact value "1" in either key
                ' enables the log; any other or missing value disables it.
                If MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_Logdatei_Koordinaten) = "1" OrElse _
                    MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Antennentest) = "1" Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

    End Class


End Class
