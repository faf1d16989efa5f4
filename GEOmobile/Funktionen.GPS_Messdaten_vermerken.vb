Option Strict On
Option Explicit On
Imports NorbeTia
Imports NorbeTia.GNSS
Imports NorbeTia.Basis
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.AdvancedTree


Partial Public NotInheritable Class Funktionen


    Partial Public NotInheritable Class GPS
        ''' <summary>
        ''' Returns False when no antenna is set, when the newest GGA record is 4 seconds or
        ''' more after the last one, or when the differential base station changes. It returns
        ''' True in every other case, including when a record is skipped as a repeat. The ByRef
        ''' "letzter" records and the maxima carry state between calls, so the caller must pass
        ''' the same variables on every call of one measurement.
        ''' </summary>
        Public Shared Function Vermerke_Messdaten(ByRef GPS_Daten As List(Of GNSS_Datensatz), ByRef Messung_GGQ As List(Of GNSS_Datensatz), ByRef Messung_LLQ As List(Of GNSS_Datensatz), ByRef Messung_GGA As List(Of GNSS_Datensatz), ByRef Messung_GSA As List(Of GNSS_Datensatz), ByRef Messung_GST As List(Of GNSS_Datensatz), ByRef Messung_letzter_GGQ_Satz As GNSS_Datensatz, ByRef Messung_letzter_LLQ_Satz As GNSS_Datensatz, ByRef Messung_letzter_GGA_Satz As GNSS_Datensatz, ByRef Messung_letzter_GSA_Satz As GNSS_Datensatz, ByRef Messung_letzter_GST_Satz As GNSS_Datensatz, ByRef Messung_letzte_Basisstation As String, ByRef Messung_SV As Integer, GPS_KQ_prüfen_DB As Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert, GPS_DOP_prüfen_DB As Globale_Objekte.Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert, ByRef Messung_max_KQ As Double, ByRef Messung_max_DOP As Double, Optional Daten_Alter_prüfen As Boolean = True, Optional ByRef Messung_max_Abweichung_Epochen As Double = Double.MinValue, Optional ByRef Messung_max_Abweichung_Mittel As Double = Double.MinValue) As Boolean
            Dim Satz_L As Boolean
            Dim Satz_B As Boolean
            Dim Satz_A As Boolean
            Dim Satz_D As Boolean
            Dim Satz_C As Boolean

            ' Everything after this reads GPS_Antenne without a further Nothing check, so this
            ' early exit must stay first.
            If GPS_Antenne Is Nothing Then
                Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte Antennentyp in den Projekteinstellungen festlegen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Return False
            End If

            Dim GPS_Satz_GGQ As GNSS_Datensatz = Nothing
            Dim GPS_Satz_LLQ As GNSS_Datensatz = Nothing
            Dim GPS_Satz_GGA As GNSS_Datensatz = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GGA)
            If Antennentest_läuft OrElse (GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antennentyp = GNSS_Antenne_Basis.mögliche_Antennentypen.INTERNES_GPS_MODUL) Then
                'Wenn Antenne getestet wird, dann Zeitvergleich zwischen letztem Messsatz und aktuellstem GGA-Satz des Caches nicht durchführen
                'Auch bei diesem Antennentyp darf der Zeitvergleich nicht durchgeführt werden
                Daten_Alter_prüfen = False
            End If

            If Daten_Alter_prüfen AndAlso Messung_letzter_GGA_Satz IsNot Nothing AndAlso GPS_Satz_GGA IsNot Nothing Then
                'Durch den Vergleich darf nicht zweimal der gleiche GPS-Satz genommen werden
                Dim Zeit_abstand As Double = GPS_Satz_GGA.Daten_GGA.getDatumUhrzeit.Subtract(Messung_letzter_GGA_Satz.Daten_GGA.getDatumUhrzeit).TotalSeconds
                ' Example: last GGA at 12:00:00 and newest at 12:00:00.5 gives 0.5 s, so it
                ' returns True with nothing recorded and the remembered records unchanged.
                ' 12:00:02 gives 2 s and is processed. 12:00:04 gives 4 s and is rejected.
                If Zeit_abstand < 1 Then
                    'der letzte GGA-Satz und der aktuellste sind redundant => verwerfen
                    Return True
                ElseIf Zeit_abstand >= 4 Then 'Pech wenn letzter GGA-Satz 3,00x Sekunden alt ist (GGAs sind normalerweise 1x pro Sekunde aktualisiert)
                    'der letzte GGA-Satz ist zu alt => verwerfen
                    Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Der letzte GNSS-Datensatz ist älter als 3 Sekunden!" & System.Environment.NewLine & System.Environment.NewLine &
                            "Die aktuelle Messung wird verworfen.",
                            MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                    ' Clearing the last GGA makes the next call skip the age check, so the
                    ' measurement continues from whatever record arrives next.
                    Messung_letzter_GGA_Satz = Nothing
                    Return False
                End If
            End If

            'Koordinatenqualität und DOP überprüfen
            Dim GPS_Satz_GSA As GNSS_Datensatz = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GSA)
            ' The GST record is fetched here even when GST is not the quality source. It is
            ' still added to Messung_GST and remembered at the end, while GGQ and LLQ stay
            ' Nothing unless they are the selected source.
            Dim GPS_Satz_GST As GNSS_Datensatz = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GST)

            'solange für KQ und DOP kein Vergleichssatz gefunden wurde => vom Wert "-1" ausgehen
            Dim GPS_KQ_aktuell As Double = -1
            Dim GPS_DOP_aktuell As Double = -1

            'GST hat Vorrang vor GGQ, GGQ hat Vorrang vor LLQ
            Dim GST_verwenden As Boolean = GPS_Antenne.KANN_GST
            Dim GGQ_verwenden As Boolean = Not GST_verwenden AndAlso GPS_Antenne.KANN_GGQ
            Dim LLQ_verwenden As Boolean = Not GST_verwenden AndAlso Not GGQ_verwenden AndAlso GPS_Antenne.KANN_LLQ

            If GGQ_verwenden Then
                'Im Cache GGQ-Satz suchen 
                GPS_Satz_GGQ = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GGQ)
                If GPS_Satz_GGQ IsNot Nothing Then
                    'aus Cache-GGQ die aktuelle Koordinatenqualität holen
                    Select Case GPS_KQ_prüfen_DB
                        Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                            'bei "nur Pos" nur zweidimensionale KQ ohne Höhe prüfen
                            GPS_KQ_aktuell = GPS_Satz_GGQ.Daten_GGQ.Koordinatenqualität_in_Meter_2D
                        Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                            'bei "Pos und Höhe" Koordinatenqualität für 3D prüfen
                            GPS_KQ_aktuell = GPS_Satz_GGQ.Daten_GGQ.Koordinatenqualität_in_Meter
                    End Select
                    ' The quality value above is taken even when Positionsqualität is below 1.
                    ' Such a record only fails to count as new.
                    If GPS_Satz_GGQ.Daten_GGQ.Positionsqualität >= 1 Then
                        Dim GPS_neuer_Satz_L As Boolean = False
                        If Messung_letzter_GGQ_Satz IsNot Nothing Then
                            'Wenn sich Inhalt der GPS-Felder im gefundenen Satz vom letzten unterscheidet, 
                            'muss ein neuer GPS-Satz erstellt werden
                            If GPS_Satz_GGQ.Datensatz_Felder.Length = Messung_letzter_GGQ_Satz.Datensatz_Felder.Length Then
                                ' Records count as equal only if every field matches in order.
                                ' A different field count always counts as new.
                                For GGQs = 0 To GPS_Satz_GGQ.Datensatz_Felder.Length - 1
                                    If GPS_Satz_GGQ.Datensatz_Felder(GGQs) <> Messung_letzter_GGQ_Satz.Datensatz_Felder(GGQs) Then
                                        GPS_neuer_Satz_L = True
                                        Exit For
                                    End If
                                Next
                            Else
                                GPS_neuer_Satz_L = True
                            End If
                        Else
                            GPS_neuer_Satz_L = True
                        End If
                        If GPS_neuer_Satz_L Then
                            'neuen GGQ-Satz in der gesammelten Liste vermerken (neuen Satz einhängen)
                            Satz_L = True
                        End If 'If GPS_neuer_Satz_L 
                    End If 'If GPS_Satz_GGQ.Daten_GGQ.Positionsqualität >= 1 Then
                End If 'If GPS_Satz_GGQ IsNot Nothing Then
            Else
                'Sätze werden nicht verwendet => Auslösen von neuem Satz erleichtern
                Satz_L = True
            End If 'If GGQ_verwenden Then

            If LLQ_verwenden Then
                'Im Cache LLQ-Satz suchen 
                GPS_Satz_LLQ = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.LLQ)

                If GPS_Satz_LLQ IsNot Nothing Then
                    'aus Cache-LLQ die aktuelle Koordinatenqualität holen, wenn kein GST-Satz verwendet wird
                    If Not GST_verwenden Then
                        Select Case GPS_KQ_prüfen_DB
                            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                                'bei "nur Pos" nur zweidimensionale KQ ohne Höhe prüfen
                                GPS_KQ_aktuell = GPS_Satz_LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                                'nicht direkt prüfbar in LLQ-Satz, daher Koordinatenqualität aus LLQ-Satz nehmen
                                GPS_KQ_aktuell = GPS_Satz_LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                        End Select
                    End If 'If Not GST_verwenden Then
                    If GPS_Satz_LLQ.Daten_LLQ.Positionsqualität >= 1 Then
                        Dim GPS_neuer_Satz_L As Boolean = False
                        If Messung_letzter_LLQ_Satz IsNot Nothing Then
                            'Wenn sich Inhalt der GPS-Felder im gefundenen Satz vom letzten unterscheidet, 
                            'muss ein neuer GPS-Satz erstellt werden
                            If GPS_Satz_LLQ.Datensatz_Felder.Length = Messung_letzter_LLQ_Satz.Datensatz_Felder.Length Then
                                For LLQs = 0 To GPS_Satz_LLQ.Datensatz_Felder.Length - 1
                                    If GPS_Satz_LLQ.Datensatz_Felder(LLQs) <> Messung_letzter_LLQ_Satz.Datensatz_Felder(LLQs) Then
                                        GPS_neuer_Satz_L = True
                                        Exit For
                                    End If
                                Next
                            Else
                                GPS_neuer_Satz_L = True
                            End If
                        Else
                            GPS_neuer_Satz_L = True
                        End If
                        If GPS_neuer_Satz_L Then
                            'neuen LLQ-Satz in der gesammelten Liste vermerken (neuen Satz einhängen)
                            Satz_B = True
                        End If 'If GPS_neuer_Satz_L 
                    End If 'If GPS_Satz_LLQ.Daten_LLQ.Positionsqualität >= 1 Then
                End If 'If GPS_Satz_LLQ IsNot Nothing
            Else
                'Sätze werden nicht verwendet => Auslösen von neuem Satz erleichtern
                Satz_B = True
            End If 'If LLQ_verwenden

            If GST_verwenden Then
                'Im Cache GST-Satz suchen 
                GPS_Satz_GST = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(GPS_Daten, GNSS_Datensatz.mögliche_Arten.GST)

                If GPS_Satz_GST IsNot Nothing Then
                    'aus Cache-GST die aktuelle Koordinatenqualität holen 
                    Select Case GPS_KQ_prüfen_DB
                        Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                            'bei "nur Pos" nur zweidimensionale KQ ohne Höhe prüfen
                            GPS_KQ_aktuell = GPS_Satz_GST.Daten_GST.zweiDimensionaleGenauigkeit
                        Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                            'bei "Pos und Höhe" Koordinatenqualität für 3D prüfen
                            GPS_KQ_aktuell = GPS_Satz_GST.Daten_GST.dreiDimensionaleGenauigkeit
                    End Select
                    ' Unlike GGQ and LLQ, a GST record counts as new without any
                    ' Positionsqualität check.
                    Dim GPS_neuer_Satz_L As Boolean = False
                    If Messung_letzter_GST_Satz IsNot Nothing Then
                        'Wenn sich Inhalt der GPS-Felder im gefundenen Satz vom letzten unterscheidet, 
                        'muss ein neuer GPS-Satz erstellt werden
                        If GPS_Satz_GST.Datensatz_Felder.Length = Messung_letzter_GST_Satz.Datensatz_Felder.Length Then
                            For GSTs = 0 To GPS_Satz_GST.Datensatz_Felder.Length - 1
                                If GPS_Satz_GST.Datensatz_Felder(GSTs) <> Messung_letzter_GST_Satz.Datensatz_Felder(GSTs) Then
                                    GPS_neuer_Satz_L = True
                                    Exit For
                                End If
                            Next
                        Else
                            GPS_neuer_Satz_L = True
                        End If
                    Else
                        GPS_neuer_Satz_L = True
                    End If
                    If GPS_neuer_Satz_L Then
                        'neuen GST-Satz in der gesammelten Liste vermerken (neuen Satz einhängen)
                        Satz_C = True
                    End If 'If GPS_neuer_Satz_L Then
                End If 'If GPS_Satz_GST IsNot Nothing Then
            Else
                'Sätze werden nicht verwendet => Auslösen von neuem Satz erleichtern
                Satz_C = True
            End If 'If GST_verwenden Then

            If Satz_L AndAlso Satz_B AndAlso Satz_C Then
                'Nur die Daten verzeichnen die neuer als der letzte gespeicherte Satz sind

                If GPS_Satz_GGA IsNot Nothing Then
                    Dim GPS_neuer_Satz_L As Boolean = False
                    If Messung_letzter_GGA_Satz IsNot Nothing Then
                        'Wenn sich Inhalt der GPS-Felder im gefundenen Satz vom letzten unterscheidet, 
                        'muss ein neuer GPS-Satz erstellt werden
                        If GPS_Satz_GGA.Datensatz_Felder.Length = Messung_letzter_GGA_Satz.Datensatz_Felder.Length Then
                            For GGAs = 0 To GPS_Satz_GGA.Datensatz_Felder.Length - 1
                                If GPS_Satz_GGA.Datensatz_Felder(GGAs) <> Messung_letzter_GGA_Satz.Datensatz_Felder(GGAs) Then
                                    GPS_neuer_Satz_L = True
                                    Exit For
                                End If
                            Next
                        Else
                            GPS_neuer_Satz_L = True
                        End If
                    Else
                        GPS_neuer_Satz_L = True
                    End If
                    If GPS_neuer_Satz_L Then
                        'neuen GGA-Satz in der gesammelten Liste vermerken (neuen Satz einhängen)
                        Satz_A = True
                        ' An empty string means no base station has been seen yet in this
                        ' measurement. This return leaves the remembered records and the base
                        ' station untouched. During an antenna test the change is accepted and
                        ' the new station is taken over.
                        If Messung_letzte_Basisstation <> "" AndAlso Messung_letzte_Basisstation <> GPS_Satz_GGA.Daten_GGA.Differentielle_Basisstation AndAlso Not Antennentest_läuft Then
                            Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Die differentielle Basisstation hat sich während der aktiven Messung geändert!" & System.Environment.NewLine & System.Environment.NewLine &
                                    "Die aktuelle Messung wird verworfen.",
                                    MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            Return False
                        End If
                        Messung_letzte_Basisstation = GPS_Satz_GGA.Daten_GGA.Differentielle_Basisstation
                    End If
                End If 'If GPS_Satz_GGA IsNot Nothing Then

                If GPS_Satz_GSA IsNot Nothing Then
                    'aktuellen DOP-Wert aus GSA-Satz holen
                    Select Case GPS_DOP_prüfen_DB
                        Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                            GPS_DOP_aktuell = GPS_Satz_GSA.Daten_GSA.HDOP
                        Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                            GPS_DOP_aktuell = GPS_Satz_GSA.Daten_GSA.PDOP
                    End Select
                    'GSA-Satz vorhanden => vermerken
                    Satz_D = True
                End If
            End If

            Dim Doppelsatz As Boolean = False
            ' A record set above the project KQ limit skips the maxima, the satellite count,
            ' the deviation and the lists. It is still remembered below, so the same record
            ' does not count as new on the next call. With no quality record the KQ stays -1.
            If GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_schlechte_Epochen_verwerfen) = "1" AndAlso GPS_KQ_aktuell > CDbl(Parameter.GPS_KQ_max) Then
                Doppelsatz = True
            End If

            If Not Doppelsatz Then
                'max-KQ und max-DOP für eine GPS-Messung ermitteln
                'Überprüfung "GPS_KQ_aktuell <> -1" soll verhindern, dass der Wert verfälscht wird
                If Not GPS_KQ_aktuell = -1 AndAlso GPS_KQ_aktuell > Messung_max_KQ Then Messung_max_KQ = GPS_KQ_aktuell

                'Überprüfung "GPS_DOP_aktuell <> -1" soll verhindern, dass der Wert verfälscht wird 
                If Not GPS_DOP_aktuell = -1 AndAlso GPS_DOP_aktuell > Messung_max_DOP Then Messung_max_DOP = GPS_DOP_aktuell

                'kleinste SV-Anzahl feststellen und merken, um sie am Ende der Messreihe zu notieren
                Dim Zahl_der_zulässigen_Satelliten As Integer
                Dim letzte_Epoche As GNSS_Epoche = Global.NorbeTia.GNSS.Funktionen.Hole_aktuellste_Epoche_aus_Cache(GPS_Daten)
                If letzte_Epoche IsNot Nothing Then
                    ' Only Unbekannt, GPS, GLONASS and GALILEO satellites are counted. Other
                    ' kinds in the latest epoch do not lower Messung_SV.
                    For Each GSA As KeyValuePair(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten, List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)) In Global.NorbeTia.GNSS.Funktionen.getVerwendeteSatelliten(letzte_Epoche.GSA)
                        Dim Satellitenart As GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten = GSA.Key
                        Select Case Satellitenart
                            Case GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.nicht_definiert,
                                 GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS,
                                 GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS,
                                 GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO
                                'zulässige Satelliten
                                Zahl_der_zulässigen_Satelliten += GSA.Value.Count
                        End Select
                    Next
                    ' 0 means "not set yet". A count of 0 is stored but replaced by the next
                    ' count. For example, stored values 0, 7, 5, 6 end with 5.
                    If Messung_SV = 0 OrElse Zahl_der_zulässigen_Satelliten < Messung_SV Then
                        Messung_SV = Zahl_der_zulässigen_Satelliten
                    End If
                End If

                'Abweichungsermittlung
                If Messung_max_Abweichung_Epochen <> Double.MinValue Then
                    ' The spread uses only the GGA records already collected. The record added
                    ' below in this call is first included on the next call.
                    If Messung_GGA.Count > 1 Then
                        Dim Grenz_Ost As Double = Double.MinValue
                        Dim Grenz_Nord As Double = Double.MinValue
                        Dim Grenz_Hoch As Double = Double.MinValue
                        Dim Grenz_Raum As Double = Double.MinValue
                        Dim Varianz_Nord = Double.MinValue
                        Dim Varianz_Ost = Double.MinValue
                        Dim Varianz_Entfernung_2D = Double.MinValue
                        Dim Varianz_Entfernung_3D = Double.MinValue
                        Koordinaten_aus_Messdaten(Messung_GGA, Nothing, Nothing, Nothing, 0, False, Grenz_Ost, Grenz_Nord, Grenz_Hoch, Grenz_Raum, Varianz_Nord, Varianz_Ost, Nothing, False, Varianz_Entfernung_2D, Varianz_Entfernung_3D)
                        If Varianz_Entfernung_2D > Messung_max_Abweichung_Epochen Then Messung_max_Abweichung_Epochen = Varianz_Entfernung_2D
                        ' Messung_max_Abweichung_Mittel keeps the largest 3D value and
                        ' Messung_max_Abweichung_Epochen the largest 2D value.
                        If Varianz_Entfernung_3D > Messung_max_Abweichung_Mittel Then Messung_max_Abweichung_Mittel = Varianz_Entfernung_3D
                    Else
                        Messung_max_Abweichung_Epochen = 0
                        Messung_max_Abweichung_Mittel = 0
                    End If
                End If

                If Satz_L OrElse (Satz_B AndAlso Satz_C) Then
                    'wenn ein Datensatz hergestellt werden kann => in gesammelter Liste vermerken

                    If Satz_A Then
                        ' Lists grow only when the GGA record is new and a GSA record exists.
                        ' GGA and GSA are always added together. GGQ, LLQ and GST are added
                        ' only when present, so their lists can be shorter.
                        If Satz_D Then

                            If Not GPS_Satz_GGQ Is Nothing Then
                                Messung_GGQ.Add(GPS_Satz_GGQ)
                            End If
                            If Not GPS_Satz_LLQ Is Nothing Then
                                Messung_LLQ.Add(GPS_Satz_LLQ)
                            End If
                            If Not GPS_Satz_GST Is Nothing Then
                                Messung_GST.Add(GPS_Satz_GST)
                            End If
                            Messung_GGA.Add(GPS_Satz_GGA)
                            Messung_GSA.Add(GPS_Satz_GSA)

                        End If
                    End If
                End If
            End If 'Not Doppelsatz
            'für nächsten Durchlauf den letzten Datensatz merken
            Messung_letzter_GGQ_Satz = GPS_Satz_GGQ
            Messung_letzter_LLQ_Satz = GPS_Satz_LLQ
            Messung_letzter_GGA_Satz = GPS_Satz_GGA
            Messung_letzter_GSA_Satz = GPS_Satz_GSA
            Messung_letzter_GST_Satz = GPS_Satz_GST

            Return True
        End Function
    End Class
End Class
