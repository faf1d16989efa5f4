Public NotInheritable Class Funktionen

    ''' <summary>
    ''' Berechnet die Koordinatenqualität aus einer Archive3 Meldung,
    ''' die auf eine GGQ-Meldung folgt und mit '$PLEIR,POS' beginnt.
    ''' </summary>
    ''' <param name="POS_message">$PLEIR,POS Meldung zur Berechnung</param>
    ''' <param name="KQ2D">Koordinatenqualität in 2D (oder als 0, wenn ungültige/nicht übergebene POS-Message)</param>
    ''' <param name="KQ3D">Koordinatenqualität in 3D (oder als 0, wenn ungültige/nicht übergebene POS-Message)</param>
    ''' <param name="nur_KQ2D_berechnen">Wenn True, dann wird nur KQ2D berechnet, nicht aber KQ3D</param>
    Public Shared Sub Alrinor_POS_berechne_Koordinatenqualität(POS_message As String,
                                                             ByRef KQ2D As Double,
                                                             ByRef KQ3D As Double,
                                                             Optional nur_KQ2D_berechnen As Boolean = False)
        ' Neither output is written when the message doesn't start with the POS prefix, has too
        ' few fields or fails to parse. The caller's values are kept.
        Try
            ' Siehe A3 Record Formats AX120 und SX1200.pdf für A3 POS Format
            If POS_message.StartsWith("$PLEIR,POS") Then
                Dim splitDaten = POS_message.Split(","c)
                If splitDaten.Length > 18 Then
                    Dim position = 12

                    ' All values are read relative to field 12. When field 10 equals "10", each of
                    ' them sits one field further right.
                    If splitDaten(10) = "10" Then position += 1

                    ' The receiver writes a point as decimal separator, so the values are read
                    ' with the invariant culture, independent of the current culture.
                    Dim CurrSDEV = Double.Parse(splitDaten(position), System.Globalization.CultureInfo.InvariantCulture)
                    Dim VarVNRTHN = Double.Parse(splitDaten(position + 1), System.Globalization.CultureInfo.InvariantCulture)
                    Dim VarVNRTVE = Double.Parse(splitDaten(position + 4), System.Globalization.CultureInfo.InvariantCulture)

                    If nur_KQ2D_berechnen = False Then
                        Dim VarVNRTVK = Double.Parse(splitDaten(position + 6), System.Globalization.CultureInfo.InvariantCulture)
                        ' KQ = SDEV · sqrt(sum of variances). Example: SDEV 1.2 with variances
                        ' 0.01 and 0.03 gives 1.2 · 0.2 = 0.24 in 2D. 3D adds the third variance.
                        ' When only 2D is requested, KQ3D keeps the caller's value.
                        KQ3D = CurrSDEV * Math.Sqrt(VarVNRTHN + VarVNRTVE + VarVNRTVK)
                    End If
                    KQ2D = CurrSDEV * Math.Sqrt(VarVNRTHN + VarVNRTVE)
                End If
            End If
        Catch ex As Exception
            ' Manchmal ist der String leer -> Fehler
            If System.Diagnostics.Debugger.IsAttached Then
                System.Diagnostics.Debugger.Break()
            End If
        End Try
    End Sub

    Public Shared Function Alrinor_2DKQ_in_GGQ_message_ergänzen(NMEALines As List(Of String), KQ2D As Double) As List(Of String)
        ' A KQ2D of 0 leaves the lines untouched. Otherwise the passed list itself is changed and
        ' returned.
        If KQ2D = 0 Then Return NMEALines

        ' Koordinatenqualität muss noch in die GGQ eingefügt werden!!
        Dim stb As New Text.StringBuilder
        For i = 0 To NMEALines.Count - 1
            If NMEALines(i).StartsWith("$GNGGQ") Then
                stb.Clear()
                ' Each $GNGGQ line must contain '*'. Cutting at '*' drops the old checksum.
                stb.Append(NMEALines(i).Substring(0, NMEALines(i).IndexOf("*")))
                ' KQ2D is added as a new last field with three decimals and a point separator, and
                ' the checksum is recomputed over the new text. Example: 0.0234 is written as
                ' ",0.023".
                stb.Append("," & KQ2D.ToString("0.000").Replace(",", ".") & "*")
                stb.Append(GetNMEAChecksum(stb.ToString))
                NMEALines(i) = stb.ToString
            End If
        Next
        Return NMEALines
    End Function


    ''' <summary>
    ''' Berechnet die Checksumme für einen NMEA-Satz
    ''' </summary>
    Public Shared Function GetNMEAChecksum(sentence As String) As String
        ' XOR of every character strictly between the first '$' and the first '*', written as two
        ' uppercase hex digits. Example: "$AB*" gives 0x41 Xor 0x42 = "03". A '*' must follow '$'
        ' with at least one character between them. Convert.ToByte throws for characters above
        ' 255.
        Dim checkSum As Integer = System.Convert.ToByte(sentence(sentence.IndexOf("$"c) + 1))
        For i As Integer = sentence.IndexOf("$"c) + 2 To sentence.IndexOf("*"c) - 1
            checkSum = checkSum Xor System.Convert.ToByte(sentence(i))
        Next
        Return checkSum.ToString("X2") ' convert to HEX...
    End Function

    ''' <summary>
    ''' Liest aus die GNSS-Daten den aktuellsten GNSS-Satz mit der Art GNSS_Datensatz.mögliche_Arten
    ''' aus
    ''' </summary>
    ''' <param name="GNSS_Daten">aktuelle GNSS_Daten (fortlaufend gefüllte Parsing-Liste, NMEA- und Archive3-Meldungen) </param>
    ''' <param name="Satzart">Art des gesuchten GNSS-Datensatzes</param>
    Public Shared Function Hole_aktuellsten_Satz_aus_Cache(GNSS_Daten As List(Of GNSS_Datensatz), Satzart As GNSS_Datensatz.mögliche_Arten) As GNSS_Datensatz
        If GNSS_Daten.Count > 0 Then
            ' The newest record is at the end, so the search runs backwards. Nothing when no
            ' record of that kind exists.
            For i = GNSS_Daten.Count - 1 To 0 Step -1
                If GNSS_Daten.Item(i).Art = Satzart Then
                    Return GNSS_Daten.Item(i)
                End If
            Next
        End If
        Return Nothing
    End Function

    Public Shared Function Hole_aktuellste_Epoche_aus_Cache(ByRef GNSS_Daten As List(Of GNSS_Datensatz)) As GNSS_Epoche
        ' Asks for one epoch without cleanup. Nothing instead of an empty list.
        Dim l = Hole_letzte_GNSS_Daten_aus_Cache(GNSS_Daten, 1, False)

        If l.Count = 1 Then
            Return l.Item(0)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function Hole_aktuellste_Epochen_aus_Cache(ByRef GNSS_Daten As List(Of GNSS_Datensatz), Anzahl_Epochen As Integer) As List(Of GNSS_Epoche)
        ' May hold fewer epochs than requested. Nothing when none is complete.
        Dim l = Hole_letzte_GNSS_Daten_aus_Cache(GNSS_Daten, Anzahl_Epochen, False)

        If l.Count > 0 Then
            Return l
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Sucht nach einer vordefinierten Anzahl an möglichst aktuellen GNSS-Epochen und arbeitet sich dabei von hinten
    ''' nach vorne durch die GNSS_Daten. Epochen sind vollständig und enthalten die Sätze GSV (Satelliten am Himmel), GGA (grundsätzliche Lagebestimmung),
    ''' GGQ (Koordinatenqualität), GSA (DOP und aktive Satelliten) sowie GST (Abweichungs-/Genauigkeitsmeldung). Sätze, die von der
    ''' Antenne nicht unterstützt werden, müssen nicht enthalten sein.
    ''' Wenn die gewünschte Anzahl an Epochen gefunden wird, wird eine Liste mit den aktuellsten Epochen zurückgegeben.
    ''' Wenn weniger Epochen gefunden wurden, dann werden nur die gefundenen Epochen zurückgegeben.
    ''' </summary>
    ''' <param name="GNSS_Daten">aktuelle GNSS_Daten (fortlaufend gefüllte Parsing-Liste, NMEA- und Archive3-Meldungen) </param>
    ''' <param name="Anzahl_Epochen">gewünschte Anzahl an vollständigen Epochen</param>
    ''' <param name="GNSS_Cache_Aufräumen">Wenn True, dann wird der GNSS_Cache bereinigt. Aktuelle Epochendaten bleiben damit nach erneutem Parsing der NMEA-Daten erhalten</param>
    Public Shared Function Hole_letzte_GNSS_Daten_aus_Cache(ByRef GNSS_Daten As List(Of GNSS_Datensatz), Anzahl_Epochen As Integer, Optional GNSS_Cache_Aufräumen As Boolean = False) As List(Of GNSS_Epoche)
        Dim result As New List(Of GNSS_Epoche)
        If GNSS_Daten.Count = 0 Then Return result
        ' Without an antenna object the supported message types are unknown, so nothing is
        ' collected.
        If Globale_Objekte.GNSS_Antenne Is Nothing Then Return result

        ' Lowest cache index of any record picked up during the scan, including passes whose epoch
        ' is rejected. MaxValue means nothing was picked up, and the cleanup at the end is then
        ' skipped.
        Dim GNSS_Cache_aufräumen_kann_wieder = Int32.MaxValue

        ' GETESTET 13.4.20
        Dim letzter_GSV_index As Integer = GNSS_Daten.Count - 1
        Dim GSV_manuell_empfangen = Globale_Objekte.GNSS_Antenne.KANN_GSV
        Dim GSA_manuell_empfangen = Globale_Objekte.GNSS_Antenne.KANN_GSA
        Dim GGA_manuell_empfangen = Globale_Objekte.GNSS_Antenne.KANN_GGA
        Dim GGQ_manuell_empfangen = Globale_Objekte.GNSS_Antenne.KANN_GGQ
        ' Wenn die Antenne kein GGQ unterstützt,
        ' so kann sie ggf. ein LLQ senden ($PLEIR,LLQ,)
        Dim LLQ_manuell_empfangen = Not GGQ_manuell_empfangen AndAlso Globale_Objekte.GNSS_Antenne.KANN_LLQ


        'Durchsucht die empfangenen NMEA-Meldungen von hinten (letzte Meldung) nach vorne
        'nach den jeweils letzten Meldungen der Arten GSV, GSA, GGA, GGQ, LLQ und GST. Wenn eine
        'von der Antenne unterstützte Art fehlt, so wird die Epoche nicht in die Rückgabeliste aufgenommen.
        'Die Rückgabe erfolgt als Liste, alle Arten einer Epoche befinden sich in einem einzigen Objekt.
        'Eine weitere GGA-Meldung mit derselben TalkerID beendet die Epoche.
        For e = 1 To Anzahl_Epochen

            ' A boundary at index 0 never starts a new pass.
            If letzter_GSV_index <= 0 Then Exit For

            Dim GSV As New List(Of GNSS_Datensatz)
            Dim GSA As New List(Of GNSS_Datensatz)
            Dim Datensatz_GGA As GNSS_Datensatz = Nothing
            Dim Datensatz_GGQ As GNSS_Datensatz = Nothing
            Dim Datensatz_LLQ As GNSS_Datensatz = Nothing
            Dim Datensatz_GST As GNSS_Datensatz = Nothing

            ' After the inner loop this holds the index where scanning stopped. On Exit For that
            ' is the record that opened the next older epoch, so the next pass starts on it again.
            ' If the scan ran to the front it is 0, and the next pass ends the outer loop.
            Dim letzter_Index_mit_daten As Integer = letzter_GSV_index
            For i = letzter_GSV_index To 0 Step -1
                Dim d = GNSS_Daten.Item(i)
                letzter_Index_mit_daten = i
                Select Case d.Art
                    Case GNSS_Datensatz.mögliche_Arten.GSV_sichtbare_GNSS_Satelliten
                        GSV.Add(d)
                        If i < GNSS_Cache_aufräumen_kann_wieder Then
                            GNSS_Cache_aufräumen_kann_wieder = i
                        End If
                    Case GNSS_Datensatz.mögliche_Arten.GGA_GNSS_Positionsdaten

                        ' Beim AG-17 kommen zwischendurch GLGGA-Meldungen mit 00:00:00Uhr Zeit und Werten 00-Grad vor

                        ' Nicht mehrere GGA-Meldungen pro Epoche möglich, außer die TalkerID ist verschieden (dann wurden zwei GNSS überlagert)

                        ' Wenn noch keine GGA vorhanden ist
                        If Datensatz_GGA Is Nothing Then
                            Datensatz_GGA = d
                            If i < GNSS_Cache_aufräumen_kann_wieder Then GNSS_Cache_aufräumen_kann_wieder = i
                        Else
                            ' Wenn eine GGA vorhanden ist, dann muss die TalkerID verschieden sein
                            If Datensatz_GGA.TalkerID = d.TalkerID Then
                                ' Epoche ist vollständig
                                Exit For
                            End If
                        End If

                    Case GNSS_Datensatz.mögliche_Arten.GGQ_Echtzeitposition_mit_Koordinatenqualität
                        ' Wenn bereits ein GGQ-Datensatz gefunden worden ist, dann ist die Epoche bereits vollständig
                        If Not Datensatz_GGQ Is Nothing Then Exit For

                        Datensatz_GGQ = d
                        If i < GNSS_Cache_aufräumen_kann_wieder Then GNSS_Cache_aufräumen_kann_wieder = i

                    Case GNSS_Datensatz.mögliche_Arten.GSA_GNSS_DOP_und_aktive_Satelliten
                        GSA.Add(d)
                        If i < GNSS_Cache_aufräumen_kann_wieder Then GNSS_Cache_aufräumen_kann_wieder = i

                    Case GNSS_Datensatz.mögliche_Arten.LLQ_Alrinor_lokale_Position_und_Qualität
                        If Not Datensatz_LLQ Is Nothing Then
                            ' Epoche ist vollständig, weil bereits ein LLQ-Datensatz existiert (neue Epoche beginnt)
                            Exit For
                        End If

                        Datensatz_LLQ = d
                        If i < GNSS_Cache_aufräumen_kann_wieder Then GNSS_Cache_aufräumen_kann_wieder = i

                    Case GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics
                        If Not Datensatz_GST Is Nothing Then
                            ' Wenn für diese Epoche bereits ein GST-Satz gefunden wurde, so ist die Epoche bereits vollständig
                            Exit For
                        End If

                        Datensatz_GST = d
                        If i < GNSS_Cache_aufräumen_kann_wieder Then GNSS_Cache_aufräumen_kann_wieder = i

                End Select
            Next

            ' Nicht vollständige Epochen übernehmen, außer es handelt sich um eine Antenne, die nur eine vollständige und komplette
            ' Meldung im wiederholten Abstand sendet (z.B. Alrinor-Epoche mit GGQ alleine)
            If (GSA_manuell_empfangen AndAlso GSA.Count <> 0 OrElse Not GSA_manuell_empfangen) AndAlso
                (GGA_manuell_empfangen AndAlso Datensatz_GGA IsNot Nothing OrElse Not GGA_manuell_empfangen) AndAlso
                (GGQ_manuell_empfangen AndAlso Datensatz_GGQ IsNot Nothing OrElse Not GGQ_manuell_empfangen) AndAlso
                (LLQ_manuell_empfangen AndAlso Datensatz_LLQ IsNot Nothing OrElse Not LLQ_manuell_empfangen) Then

                Dim epoche As New GNSS_Epoche
                epoche.GSA = GSA
                epoche.GSV = GSV
                epoche.GGA = Datensatz_GGA
                epoche.GGQ = Datensatz_GGQ
                epoche.LLQ = Datensatz_LLQ
                epoche.GST = Datensatz_GST

                result.Add(epoche)

                If result.Count = Anzahl_Epochen Then Exit For
            Else
                ' An incomplete pass is not counted: decrementing the For variable makes the loop
                ' run one more pass. This only happens while the scan stopped at index 4 or
                ' higher; nearer the front, the pass uses up one of the requested epochs.
                If letzter_Index_mit_daten >= 4 Then
                    e -= 1
                End If
            End If

            letzter_GSV_index = letzter_Index_mit_daten
        Next

        ' Removes every record older than the lowest index picked up, so that record and all later
        ' ones stay. Example: lowest index 37 removes records 0 to 36, and the old record 37
        ' becomes index 0. Nothing is removed when that index is 0. The caller's list is changed
        ' in place.
        If GNSS_Cache_Aufräumen AndAlso GNSS_Cache_aufräumen_kann_wieder <= GNSS_Daten.Count - 1 AndAlso GNSS_Cache_aufräumen_kann_wieder > 0 Then
            ' Lösche GNSS-Daten, die nicht mehr benötigt werden (haben noch bis aufwärts Index = Abbruchindex Platz)
            ' GETESTET 13.4.20
            GNSS_Daten.RemoveRange(0, GNSS_Cache_aufräumen_kann_wieder)
            GNSS_Daten.TrimExcess()
        End If

        Return result

    End Function

    ''' <summary>
    ''' Liest die VRS-Bezeichnung aus der ersten GGA-Meldung aus, die in der übergebenen
    ''' Historie der GNSS_Datensätze enthalten ist. Wenn keine GGA-Meldung gefunden wurde, so
    ''' werden vier Leerzeichen zurückgegeben.
    ''' </summary>
    ''' <param name="Messdaten_GGA_oder_alle">Messdatensätze, in der sich mindestens ein GGA-Satz befinden muss</param>
    Public Shared Function VRS(
            Messdaten_GGA_oder_alle As List(Of GNSS_Datensatz)) As String
        For i = 0 To Messdaten_GGA_oder_alle.Count - 1
            If Not Messdaten_GGA_oder_alle(i) Is Nothing Then
                ' Returns the station of the first GGA in list order, not the newest. Nothing
                ' entries are skipped.
                If Messdaten_GGA_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.GGA_GNSS_Positionsdaten Then Return Messdaten_GGA_oder_alle(i).Daten_GGA.Differentielle_Basisstation
            End If
        Next

        ' Four spaces stand for "no GGA found".
        Return "    "

    End Function

    ''' <summary>
    ''' Liest die größte Koordinatenqualität aus der übergebenen Historie der gesammelten letzten GNSS_Datensätze aus.
    ''' Sind GST-Meldungen vorhanden, so werden nur diese ausgewertet. Andernfalls werden die GGQ-Meldungen
    ''' und, wenn keine GGQ-Meldung vorhanden ist, die LLQ-Meldungen ausgewertet.
    ''' </summary>
    ''' <param name="Art">Bestimmt, ob die KQ2D oder KQ3D abgelesen werden soll</param>
    ''' <param name="Messdaten_GST_GGQ_LLQ_oder_alle">Muss die letzte Historie enthalten</param>
    Public Shared Function Genauigkeit_Lage(
            Messdaten_GST_GGQ_LLQ_oder_alle As List(Of GNSS_Datensatz),
            Optional Art As unterstützte_KQ_Werte = unterstützte_KQ_Werte.zweiDimensional) As Double

        Dim KQ As Double
        ' -1 marks "no value yet". Records whose data cannot be read are skipped by the empty
        ' catches. With no usable record the result is 0.
        Dim L_KQ As Double = -1
        Dim GST_Messung_vorhanden, GGQ_Messung_vorhanden, LLQ_Messung_vorhanden As Boolean

        For i = 0 To Messdaten_GST_GGQ_LLQ_oder_alle.Count - 1
            ' A single GST anywhere in the list switches the evaluation to GST records only.
            If Messdaten_GST_GGQ_LLQ_oder_alle.Item(i) IsNot Nothing AndAlso Messdaten_GST_GGQ_LLQ_oder_alle.Item(i).Art = GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics Then
                GST_Messung_vorhanden = True
                Exit For
            End If
        Next

        For i = 0 To Messdaten_GST_GGQ_LLQ_oder_alle.Count - 1
            If Not Messdaten_GST_GGQ_LLQ_oder_alle(i) Is Nothing Then

                ' Wenn GST-Meldungen vorhanden sind, werden nur diese ausgewertet

                If GST_Messung_vorhanden Then
                    If Messdaten_GST_GGQ_LLQ_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics Then

                        Try

                            Select Case Art
                                Case unterstützte_KQ_Werte.zweiDimensional
                                    KQ = Messdaten_GST_GGQ_LLQ_oder_alle(i).Daten_GST.zweiDimensionaleGenauigkeit
                                Case unterstützte_KQ_Werte.dreiDimensional
                                    KQ = Messdaten_GST_GGQ_LLQ_oder_alle(i).Daten_GST.dreiDimensionaleGenauigkeit
                            End Select

                            If KQ > L_KQ Then
                                L_KQ = KQ
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                Else

                    'Wenn keine GST-Meldungen kommen
                    If Messdaten_GST_GGQ_LLQ_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.GGQ_Echtzeitposition_mit_Koordinatenqualität Then

                        ' GGQ and LLQ exclude each other. Whichever type appears first in list
                        ' order is used, and the other is ignored from then on.
                        If Not LLQ_Messung_vorhanden Then

                            GGQ_Messung_vorhanden = True

                            Try
                                Select Case Art
                                    Case unterstützte_KQ_Werte.zweiDimensional
                                        KQ = Messdaten_GST_GGQ_LLQ_oder_alle(i).Daten_GGQ.Koordinatenqualität_in_Meter_2D
                                    Case unterstützte_KQ_Werte.dreiDimensional
                                        KQ = Messdaten_GST_GGQ_LLQ_oder_alle(i).Daten_GGQ.Koordinatenqualität_in_Meter
                                End Select

                                If KQ > L_KQ Then
                                    L_KQ = KQ
                                End If
                            Catch ex As Exception

                            End Try
                        End If

                        'LLQ-Meldung berücksichtigen, wenn keine GGQ-Meldung vorhanden ist
                    ElseIf Messdaten_GST_GGQ_LLQ_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.LLQ_Alrinor_lokale_Position_und_Qualität Then
                        If Not GGQ_Messung_vorhanden Then

                            LLQ_Messung_vorhanden = True

                            Try
                                KQ = Messdaten_GST_GGQ_LLQ_oder_alle(i).Daten_LLQ.Koordinatenqualität_in_Meter
                                If KQ > L_KQ Then
                                    L_KQ = KQ
                                End If
                            Catch ex As Exception

                            End Try

                        End If
                    End If
                End If
            End If
        Next

        If L_KQ = -1 Then L_KQ = 0

        Return Basis.Funktionen.fns(L_KQ)

    End Function

    ''' <summary>
    ''' Liest die Höhengenauigkeit aus, die durch den übergebenen Datensatz
    ''' der Art GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics (STD)  berechnet wird.
    ''' </summary>
    Public Shared Function Genauigkeit_Höhe(Messdaten_GST_oder_alle As List(Of GNSS_Datensatz)) As Double

        Dim KQ As Double
        Dim L_KQ As Double = -1
        Dim GST_Messung_vorhanden As Boolean

        ' Without any GST record the height accuracy is 0. Otherwise it is the largest GST height
        ' value.
        For i = 0 To Messdaten_GST_oder_alle.Count - 1
            If Messdaten_GST_oder_alle.Item(i) IsNot Nothing AndAlso Messdaten_GST_oder_alle.Item(i).Art = GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics Then
                GST_Messung_vorhanden = True
                Exit For
            End If
        Next

        For i = 0 To Messdaten_GST_oder_alle.Count - 1
            If Not Messdaten_GST_oder_alle(i) Is Nothing Then

                If GST_Messung_vorhanden Then
                    If Messdaten_GST_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.GST_GNSS_Pseudorange_Error_STatistics Then

                        Try
                            KQ = Messdaten_GST_oder_alle(i).Daten_GST.HöhenGenauigkeit
                            If KQ > L_KQ Then L_KQ = KQ
                        Catch ex As Exception

                        End Try


                    End If
                End If
            End If
        Next

        If L_KQ = -1 Then L_KQ = 0

        Return Basis.Funktionen.fns(L_KQ)

    End Function

    ''' <summary>
    ''' Liest den größten DOP der übergebenen Art aus den GSA-Datensätzen der Historie der
    ''' letzten GNSS_Datensätze aus.
    ''' </summary>
    Public Shared Function DOP(
               Messdaten_GSA_oder_alle As List(Of GNSS_Datensatz),
               Optional Art As unterstützte_DOP_Werte = unterstützte_DOP_Werte.PDOP) As Double
        Dim aktueller_DOP As Double
        Dim L_DOP As Double = -1

        ' Largest DOP of the chosen kind over all GSA records. 0 when there is none, rounded to
        ' one decimal.
        For i = 0 To Messdaten_GSA_oder_alle.Count - 1
            If Not Messdaten_GSA_oder_alle(i) Is Nothing Then
                If Messdaten_GSA_oder_alle(i).Art = GNSS_Datensatz.mögliche_Arten.GSA_GNSS_DOP_und_aktive_Satelliten Then

                    Try

                        Select Case Art
                            Case unterstützte_DOP_Werte.HDOP
                                aktueller_DOP = Messdaten_GSA_oder_alle(i).Daten_GSA.HDOP
                            Case unterstützte_DOP_Werte.PDOP
                                aktueller_DOP = Messdaten_GSA_oder_alle(i).Daten_GSA.PDOP
                            Case unterstützte_DOP_Werte.VDOP
                                aktueller_DOP = Messdaten_GSA_oder_alle(i).Daten_GSA.VDOP
                        End Select

                        If aktueller_DOP > L_DOP Then L_DOP = aktueller_DOP
                    Catch ex As Exception

                    End Try

                End If
            End If
        Next

        If L_DOP = -1 Then L_DOP = 0

        Return Basis.Funktionen.Runden(L_DOP, 1)

    End Function

    ''' <summary>
    ''' The numeric values are set explicitly, so code storing them keeps its meaning if members are
    ''' reordered.
    ''' </summary>
    Public Enum eMobilfunkstandard
        e2G = 0
        e3G = 1
        e4G = 2
    End Enum

    Public Enum unterstützte_DOP_Werte
        PDOP
        HDOP
        VDOP
    End Enum

    Public Enum unterstützte_KQ_Werte
        zweiDimensional
        dreiDimensional
        ' Die Namen, unter denen die Aufrufer dieselben Werte nennen
        KQ_2D_RMS = zweiDimensional
        KQ_3D_RMS = dreiDimensional
        KQ_Lage = zweiDimensional
        KQ_Lage_3D = dreiDimensional
        gps_kq_2d = zweiDimensional
    End Enum

    ''' <summary>
    ''' Hilfsfunktion zur Umwandlung Grad, Minuten und Sekunden-Angabe (String) in
    ''' Dezimal (Double). 
    ''' </summary>
    Public Shared Function Convert_Decimal(ByVal sDegrees As String, ByVal sMinutes As String, ByVal sSeconds As String) As Double
        ' Val reads only the leading numeric part with a point as decimal separator, and gives 0
        ' for text that is not numeric. Example: "48", "30", "36" gives 48 + 0.5 + 0.01 = 48.51.
        Dim D As Double = Val(sDegrees)
        Dim M As Double = Val(sMinutes)
        Dim S As Double = Val(sSeconds)
        Dim Res As Double = D + (M / 60) + (S / 3600)
        Return Res
    End Function

    Public Shared Function ConvertDegreeMinutesToDecimal(degreeMinutes As Double) As Double
        ' Value in degrees·100 plus minutes. Example: 4830.6 gives 48 + 30.6 / 60 = 48.51.
        Dim ganzzahliger_Anteil As Integer = CInt(Math.Floor(degreeMinutes / 100))
        Dim Minuten = degreeMinutes Mod 100
        Return ganzzahliger_Anteil + Minuten / 60
    End Function

    Public Shared Function ConvertDegreeMinutesToDecimal(degreeMinutes As String) As Double
        Return ConvertDegreeMinutesToDecimal(Basis.Funktionen.StringToDouble(degreeMinutes, False))
    End Function

    Public Shared Function ConvertDecimalToDegreeMinutes(latitudeOrLongitude As Double) As Double
        ' Inverse of the above. Example: 48.51 gives 48 · 100 + 0.51 · 60 = 4830.6.
        Dim ganzzahliger_Anteil As Integer = CInt(Math.Floor(latitudeOrLongitude))
        Dim Minuten = (latitudeOrLongitude - ganzzahliger_Anteil) * 60
        Return (ganzzahliger_Anteil * 100) + Minuten
    End Function

    Public Shared Function ConvertDecimalToDegreeMinutesString(latitudeOrLongitude As Double) As String
        ' The current culture decides the decimal separator of the text.
        Return ConvertDecimalToDegreeMinutes(latitudeOrLongitude).ToString()
    End Function

    ''' <summary>
    ''' Umwandlung GGA-Meldung in eine LocalDateTime
    ''' </summary>
    Public Shared Function GGA_Uhrzeit(GGA_Time As String) As Date
        Try
            ' The hhmmss time is put on today's local date, then shifted 2 hours under daylight
            ' saving time and 1 hour otherwise. Example: "123045" in summer gives 14:30:45. Text
            ' shorter than 6 characters or not numeric gives today at midnight; an exception gives
            ' Now.
            Dim Now_Nur_Datum As New Date(Now.Year, Now.Month, Now.Day)
            If GGA_Time.Length >= 6 AndAlso IsNumeric(GGA_Time) Then
                Now_Nur_Datum = Now_Nur_Datum.AddHours(CDbl(GGA_Time.Substring(0, 2)))
                Now_Nur_Datum = Now_Nur_Datum.AddMinutes(CDbl(GGA_Time.Substring(2, 2)))
                Now_Nur_Datum = Now_Nur_Datum.AddSeconds(CDbl(GGA_Time.Substring(4, 2)))
                If Now_Nur_Datum.IsDaylightSavingTime Then
                    Now_Nur_Datum = Now_Nur_Datum.AddHours(2)
                Else
                    Now_Nur_Datum = Now_Nur_Datum.AddHours(1)
                End If
            End If
            Return Now_Nur_Datum
        Catch ex As Exception
            Return Now
        End Try
    End Function

    ''' <summary>
    ''' Berechnet das aktuelle Datum sowie die aktuelle Zeit aus der GNSS-Wochennummer und der
    ''' GNSS-Sekunde seit Mitternacht seit Wochenbeginn
    ''' </summary>
    Public Shared Function Get_Date_from_GNSS(weeknumber As Integer, seconds As Integer) As DateTime
        Dim listGPSBeginnings = New List(Of DateTime) From {
            New DateTime(1980, 1, 6),
            New DateTime(1999, 8, 22),
            New DateTime(2019, 4, 7)
        }

        ' letzten GPS Beginn suchen
        Dim lastGPSBeginning As DateTime

        ' Week numbers above 1023 count from the first start in the list. Smaller ones count from
        ' the latest list entry before today.
        If weeknumber > 1023 Then
            ' Wochennummer über 1023 -> Zählung ab dem ersten GPS Beginn
            lastGPSBeginning = listGPSBeginnings(0)
        Else
            Dim dateNowWithoutTime As Date = Now.Date

            For Each gpsBeginning In listGPSBeginnings
                If (dateNowWithoutTime > gpsBeginning) Then
                    lastGPSBeginning = gpsBeginning
                End If
            Next
        End If

        ' Datum berechnen (Beginn + Wochen + Sekunden)
        Dim dateBasedOnGpsBeginnigWithoutLeapSec = lastGPSBeginning.AddDays(weeknumber * 7)
        Dim dateBasedOnGpsBeginnigWithLeapSec = dateBasedOnGpsBeginnigWithoutLeapSec.AddSeconds(seconds)

        ' Winter/Sommerzeit beachten und Schaltsekunden
        If Not dateBasedOnGpsBeginnigWithLeapSec.IsDaylightSavingTime Then
            ' Zeit in Winterzeit umrechnen
            dateBasedOnGpsBeginnigWithLeapSec = dateBasedOnGpsBeginnigWithLeapSec.AddHours(1)
        Else
            ' Zeit in Sommerzeit umrechnen
            dateBasedOnGpsBeginnigWithLeapSec = dateBasedOnGpsBeginnigWithLeapSec.AddHours(2)
        End If

        ' Schaltsekunden rausrechnen (siehe http://www.leapsecond.com/java/gpsclock.htm)
        dateBasedOnGpsBeginnigWithLeapSec = dateBasedOnGpsBeginnigWithLeapSec.AddSeconds(-1 * 18)
        Return dateBasedOnGpsBeginnigWithLeapSec
    End Function

    ''' <summary>
    ''' Rechnet eine Signalstärke in dBM in eine Signalstärke als Balkenanzahl in %
    ''' um. -45 oder größer bedeutet eine perfekte Verbindung in 4G.
    ''' </summary>
    ''' <param name="dBM">Wert (negativ) in dBM</param>
    Public Shared Function SignalstärkeAusRSSI(dBM As Integer, Mobilfunkstandard As eMobilfunkstandard) As Single
        Dim signal_min, signal_max As Integer

        ' Every value other than e4G uses the 3G range.
        Select Case Mobilfunkstandard
            Case eMobilfunkstandard.e4G
                'Datenrate for LTE (kbps)
                'RSRP< -137dBm
                '-137dBm ≤ RSRP< -66dBm
                '-66dBm ≤ RSRP < -57dBm
                'RSRP ≥ -57dBm
                'LTE

                signal_max = -45
                signal_min = -137
            Case Else
                'Datenrate for 3G (kbps)
                'RSSI< -113dBm
                '-113dBm ≤ RSSI< -101dBm
                '-101dBm ≤ RSSI < -89dBm
                'RSSI ≥ -89dBm
                'WCDMA 
                ' 3G: -113dBm to -51dBm

                signal_max = -51
                signal_min = -113
        End Select

        ' A positive input is taken as the magnitude of a negative dBm value.
        If dBM > 0 Then dBM = 0 - dBM
        If dBM <= signal_min Then Return 0
        If dBM >= signal_max Then Return 1

        Dim Ergebniszahl As Single
        ' The amplitude is |max| - |min|, which is negative, and Abs restores the sign. Example
        ' 4G: -91 dBm gives 46 / 92 = 0.5. Example 3G: -82 dBm gives 31 / 62 = 0.5. The result is
        ' a fraction from 0 to 1, not a percent.
        Dim amplitude = System.Math.Abs(signal_max) - System.Math.Abs(signal_min)
        Ergebniszahl = System.Math.Abs((dBM - signal_min) * (1 / amplitude))

        Return Ergebniszahl

    End Function


    ''' <summary>
    ''' Holt die vorhandenen Anzahl an Satelliten von den Arten
    ''' GPS, GLONASS, GALILEO und BEIDOU aus einer GSV-Nachricht.
    ''' Zu jeder Satellitenart gibt es eine Liste mit SatellitenInfo-Daten.
    ''' </summary>
    ''' <param name="NMEA">Liste mit GNSS_Datensatz.GSV mit Informationen über sichtbare Satelliten</param>
    Public Shared Function getVorhandeneSatelliten(NMEA As List(Of GNSS_Datensatz)) As Dictionary(Of GNSS_Datensatz.eTalkerID, List(Of GNSS_Datensatz.GSV.clsSAT_Daten))
        Dim dictVorhandeneSatelliten = New Dictionary(Of GNSS_Datensatz.eTalkerID, List(Of GNSS_Datensatz.GSV.clsSAT_Daten))

        ' The four systems are always present, even as empty lists. Any other system is added only
        ' when a satellite of it appears.
        dictVorhandeneSatelliten(GNSS_Datensatz.eTalkerID.GP_GPS) = New List(Of GNSS_Datensatz.GSV.clsSAT_Daten)
        dictVorhandeneSatelliten(GNSS_Datensatz.eTalkerID.GL_GLONASS) = New List(Of GNSS_Datensatz.GSV.clsSAT_Daten)
        dictVorhandeneSatelliten(GNSS_Datensatz.eTalkerID.GA_GALILEO) = New List(Of GNSS_Datensatz.GSV.clsSAT_Daten)
        dictVorhandeneSatelliten(GNSS_Datensatz.eTalkerID.BD_BEIDOU) = New List(Of GNSS_Datensatz.GSV.clsSAT_Daten)

        For Each x In NMEA
            If x.Art = GNSS_Datensatz.mögliche_Arten.GSV_sichtbare_GNSS_Satelliten Then
                For Each sat In x.Daten_GSV.SAT_Daten

                    ' Satellites numbered 0, or with both azimuth and elevation 0, are left out.
                    If sat.Satelliten_Nummer > 0 AndAlso
                                (sat.Azimut_in_Grad <> 0 OrElse sat.Elevation_in_Grad <> 0) Then

                        Dim satList As List(Of GNSS_Datensatz.GSV.clsSAT_Daten) = Nothing
                        If dictVorhandeneSatelliten.TryGetValue(sat.System, satList) = False Then
                            satList = New List(Of GNSS_Datensatz.GSV.clsSAT_Daten)
                        End If

                        ' Zweifache Einträge verhindern. Es kann vorkommen, dass über die
                        ' a3 Nachrichten die letzte NMEA-Nachricht wiederholt wird.
                        For Each alreadyaddedSat In satList
                            If alreadyaddedSat.Satelliten_Nummer = sat.Satelliten_Nummer Then
                                satList.Remove(alreadyaddedSat)
                                Exit For
                            End If
                        Next

                        satList.Add(sat)
                        ' Needed for a newly created list; for an existing one it stores the same
                        ' list again.
                        dictVorhandeneSatelliten(sat.System) = satList

                    End If
                Next
            End If
        Next

        Return dictVorhandeneSatelliten
    End Function

    ''' <summary>
    ''' Holt die verwendeten Satelliten von den Arten
    ''' GPS, GLONASS, GALILEO und BEIDOU aus einer GSA-Nachricht.
    ''' Zu jeder Satellitenart gibt es eine Liste mit SatellitenInfo-Daten.
    ''' </summary>
    ''' <param name="NMEA">Liste mit GNSS_Datensatz.GSA mit Informationen über die verwendeten Satelliten</param>
    Public Shared Function getVerwendeteSatelliten(NMEA As List(Of GNSS_Datensatz)) As Dictionary(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten,
                                                                                                    List(Of GNSS_Datensatz.GSA.verwendeter_Satellit))

        Dim dictVorhandeneSatelliten = New Dictionary(Of GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten,
                                                         List(Of GNSS_Datensatz.GSA.verwendeter_Satellit))
        dictVorhandeneSatelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GPS) = New List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)
        dictVorhandeneSatelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS) = New List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)
        dictVorhandeneSatelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GALILEO) = New List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)
        dictVorhandeneSatelliten(GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.BEIDOU) = New List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)

        For Each x In NMEA
            If x.Art = GNSS_Datensatz.mögliche_Arten.GSA_GNSS_DOP_und_aktive_Satelliten Then
                For Each curr_used_sat In x.Daten_GSA.verwendete_Satelliten
                    ' Only satellites with a number above 0 are listed, and a later entry replaces
                    ' an earlier one as in the GSV case.
                    If curr_used_sat.Satelliten_Nummer > 0 Then

                        Dim satList As List(Of GNSS_Datensatz.GSA.verwendeter_Satellit) = Nothing
                        If dictVorhandeneSatelliten.TryGetValue(curr_used_sat.Satelliten_Art, satList) = False Then
                            satList = New List(Of GNSS_Datensatz.GSA.verwendeter_Satellit)
                        End If

                        ' Zweifache Einträge verhindern. Es kann vorkommen, dass über die
                        ' a3 Nachrichten die letzte NMEA-Nachricht wiederholt wird.
                        For Each alreadyaddedSat In satList
                            If alreadyaddedSat.Satelliten_Nummer = curr_used_sat.Satelliten_Nummer Then
                                satList.Remove(alreadyaddedSat)
                                Exit For
                            End If
                        Next

                        satList.Add(curr_used_sat)
                        dictVorhandeneSatelliten(curr_used_sat.Satelliten_Art) = satList
                    End If
                Next
            End If
        Next

        Return dictVorhandeneSatelliten
    End Function

    ''' <summary>
    ''' Erweitert eine GGA-Nachricht um eine Neigung
    ''' </summary>
    ''' <param name="GGA">Die GGA Nachricht.</param>
    ''' <param name="TiltAngle">Anstellwinkel in Grad</param>
    ''' <param name="TiltOrientation">Richtung in Grad (0-360)</param>
    ''' <returns>Erweiterte GGA Nachricht</returns>
    Public Shared Function GGA_Extension(ByVal GGA As String, ByVal TiltAngle As Double, ByVal TiltOrientation As Double) As String
        Try
            ' The suffix goes after the checksum, so the checksum covers only the original
            ' sentence. ToString follows the current culture, hence the comma replacement.
            ' Example: angle 2.5, orientation 90 appends "|EXT|2.5,90".
            Return GGA + "|EXT|" + TiltAngle.ToString.Replace(",", ".") + "," + TiltOrientation.ToString.Replace(",", ".")
        Catch ex As Exception
            Return GGA
        End Try
    End Function

    ''' <summary>
    ''' Korrigiert die GNSS-Koordinaten um die Antennenhöhe und Neigung
    ''' </summary>
    ''' <param name="Y">GNSS-Y-Koordinate</param>
    ''' <param name="X">GNSS-X-Koordinate</param>
    ''' <param name="DeltaZ">Delta-Z</param>
    ''' <param name="GGAExtendedMessage">Daten der Schrägmessung</param>
    ''' <param name="Antennenhöhe">Antennenhöhe</param>
    ''' <returns>Gibt True zurück, wenn die Verschubkorrektur durchgeführt werden konnte</returns>
    Public Shared Function GNSS_Koordinatenkorrektur(ByRef Y As Double, ByRef X As Double, ByRef DeltaZ As Double, GGAExtendedMessage As GNSS_Datensatz.GGA_Extended, Antennenhöhe As Double) As Boolean

        ' Ausrichtung des GPS Signals des Empfängers zur Berechnung der geneigten Position (rad)

        Try

            ' With a zero, negative or NaN height, the coordinates stay unchanged and False is
            ' returned. A Nothing message ends in the catch and also returns False.
            If Double.IsNaN(Antennenhöhe) = False AndAlso Antennenhöhe > 0 Then
                Dim M_Omega = GGAExtendedMessage.TiltAngle * (Math.PI / 180)
                Dim M_Phi = GGAExtendedMessage.TiltOrientation * (Math.PI / 180)

                ' The horizontal offset is height times sin(tilt), split by orientation: cos goes
                ' to X, sin goes to Y. Example: height 2, tilt 30°, orientation 90° gives an
                ' offset of 1 on Y only.
                Dim ProjektionHöheXAchse As Double = Antennenhöhe * Math.Sin(M_Omega) * Math.Cos(M_Phi)
                Dim ProjektionHöheYAchse As Double = Antennenhöhe * Math.Sin(M_Omega) * Math.Sin(M_Phi)

                Y -= ProjektionHöheYAchse
                X -= ProjektionHöheXAchse

                ' DeltaZ is the height lost by tilting, height minus height times cos(tilt). For
                ' the example above: 2 - 1.732 = 0.268.
                DeltaZ = Antennenhöhe - (Antennenhöhe * Math.Cos(M_Omega))

                Return True
            End If

        Catch ex As Exception

            If Diagnostics.Debugger.IsAttached Then Diagnostics.Debugger.Break()

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Berechnet und gibt den Verschub unter Berücksichtigung der Antennenhöhe und Neigung zurück
    ''' </summary>
    ''' <param name="TiltDirection">Neigungsrichtung</param>
    ''' <param name="TiltValue">Neigungswinkel</param>
    ''' <param name="Antennenhöhe">Antennenhöhe</param>
    ''' <returns>Verschub unter Berücksichtigung der Antennenhöhe und Neigung.</returns>
    Public Shared Function GNSS_Schrägmessungsverschub_berechnen(ByVal TiltDirection As Double, ByVal TiltValue As Double, Antennenhöhe As Double) As (VerschubOst As Double, VerschubNord As Double, VerschubHoch As Double)
        If Double.IsNaN(Antennenhöhe) = False AndAlso Antennenhöhe > 0 Then

            TiltValue = TiltValue * (Math.PI / 180)
            TiltDirection = TiltDirection * (Math.PI / 180)

            ' Tuple names bind by position. VerschubX (the cosine of the direction) is returned as
            ' VerschubOst, and VerschubY (the sine) as VerschubNord. VerschubZ is the negated full
            ' vertical part. Example: height 2, tilt 0 gives (0, 0, -2).
            Dim VerschubY As Double = (-1 * Antennenhöhe) * Math.Sin(TiltValue) * Math.Sin(TiltDirection)
            Dim VerschubX As Double = (-1 * Antennenhöhe) * Math.Sin(TiltValue) * Math.Cos(TiltDirection)
            Dim VerschubZ As Double = -1 * (Antennenhöhe * Math.Cos(TiltValue))

            Return (VerschubX, VerschubY, VerschubZ)
        Else
            Return (0, 0, 0)
        End If
    End Function

    ''' <summary>
    ''' Korrigiert die GNSS-Koordinaten um die Antennenhöhe und Neigung geographisch.
    ''' </summary>
    ''' <param name="GGA_Latitude_DegreeMinutes">ungekürzte GNSS Latitude im Format Minuten/Grad</param>
    ''' <param name="GGA_Longitude_DegreeMinutes">ungekürzte GNSS Longitude im Format Minuten/Grad</param>
    ''' <param name="VerschubNord">Verschub nach Norden (in der Projektion)</param>
    ''' <param name="VerschubOst">Verschub nach Osten (in der Projektion)</param>
    Public Shared Function GNSS_Koordinatenkorrektur_geografisch(GGA_Latitude_DegreeMinutes As String, GGA_Longitude_DegreeMinutes As String,
        VerschubNord As Double, VerschubOst As Double) As (latitude As Double, longitude As Double)

        ' Both texts are converted from degree-minutes to decimal degrees first.
        Return GNSS_Koordinatenkorrektur_geografisch(
            ConvertDegreeMinutesToDecimal(GGA_Latitude_DegreeMinutes), ConvertDegreeMinutesToDecimal(GGA_Longitude_DegreeMinutes),
            VerschubNord, VerschubOst)

    End Function

    ''' <summary>
    ''' Korrigiert die GNSS-Koordinaten um die Antennenhöhe und Neigung geographisch.
    ''' </summary>
    ''' <param name="GGA_Latitude_Decimal">ungekürzte GNSS Latitude im Format Dezimal</param>
    ''' <param name="GGA_Longitude_Decimal">ungekürzte GNSS Longitude im Format Dezimal</param>
    ''' <param name="VerschubNord">Verschub nach Norden (in der Projektion)</param>
    ''' <param name="VerschubOst">Verschub nach Osten (in der Projektion)</param>
    Public Shared Function GNSS_Koordinatenkorrektur_geografisch(GGA_Latitude_Decimal As Double, GGA_Longitude_Decimal As Double,
        VerschubNord As Double, VerschubOst As Double) As (latitude As Double, longitude As Double)

        Dim latitude As Double = GGA_Latitude_Decimal
        Dim longitude As Double = GGA_Longitude_Decimal

        Try
            ' This is a shared setting. It stays False for the whole round trip and is set back to
            ' True in Finally, even when a conversion throws. It becomes True regardless of what
            ' it was before.
            Basis.Koordinatentrafo.erzwungene_Streifenkennung_ggf_berücksichtigen = False
            Dim x, y As Double
            Basis.Funktionen.Koordinatenmivimextion_Geografisch_UTM(GGA_Latitude_Decimal, GGA_Longitude_Decimal, x, y, True)

            ' x is shifted by the east offset and y by the north offset.
            Dim x_Verschoben = x + VerschubOst
            Dim y_Verschoben = y + VerschubNord

            Basis.Funktionen.Koordinatenmivimextion_UTM_Geografisch(x_Verschoben, y_Verschoben, latitude, longitude)

        Catch ex As Exception
            ' Rethrows with the original stack; Finally still runs first.
            Throw
        Finally
            Basis.Koordinatentrafo.erzwungene_Streifenkennung_ggf_berücksichtigen = True
        End Try

        Return (latitude, longitude)
    End Function

#Region "NorbeTia.Basis.Funktionen unter diesem Namen"
    ' Inside NorbeTia.GNSS the name Funktionen means this class: these hand the calls on to
    ' NorbeTia.Basis.Funktionen, whose events the program handles.

    Public Shared Sub Fehlerdialog(ex As Exception, Optional InfoText As String = "")
        Basis.Funktionen.Fehlerdialog(ex, InfoText)
    End Sub

    Public Shared Sub Fehler_Log_Datei_schreiben(ex_Log As Exception, Optional InfoText As String = "", Optional Fehler_Messagebox_wurde_angezeigt As Boolean = False)
        Basis.Funktionen.Fehler_Log_Datei_schreiben(ex_Log, InfoText, Fehler_Messagebox_wurde_angezeigt)
    End Sub

    Public Shared Function Messagebox_mit_Standardbuttons_anzeigen(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1,
                                                                   Optional Icon As MessageBoxIcon = MessageBoxIcon.None, Optional CancelButton As MessageBoxDefaultButton = -1) As MsgBoxResult
        Return Basis.Funktionen.Messagebox_mit_Standardbuttons_anzeigen(text, buttons, defaultButton, Icon, CancelButton)
    End Function

    Public Shared Sub WarteDialogAnzeigen(ByRef ParentForm As Form, ByVal Anzahl_Schritte As Integer, Optional ByVal Text_Überschrift As String = "",
                                          Optional ByVal Text_Info As String = "Bitte warten...", Optional ByVal Marquee As Boolean = False, Optional ByVal Abbruch_möglich As Boolean = False)
        Basis.Funktionen.WarteDialogAnzeigen(ParentForm, Anzahl_Schritte, Text_Überschrift, Text_Info, Marquee, Abbruch_möglich)
    End Sub

    Public Shared Sub WarteDialogPerformStep(Optional ByVal Add As Integer = 1)
        Basis.Funktionen.WarteDialogPerformStep(Add)
    End Sub

    Public Shared Sub WarteDialogPerformStepMitInfoText(ByVal Infotext As String)
        Basis.Funktionen.WarteDialogPerformStepMitInfoText(Infotext)
    End Sub

    Public Shared Sub WarteDialogSchließen()
        Basis.Funktionen.WarteDialogSchließen()
    End Sub

    Public Shared Sub Cursor_Default()
        Basis.Funktionen.Cursor_Default()
    End Sub

    Public Shared Sub Cursor_Waitcursor()
        Basis.Funktionen.Cursor_Waitcursor()
    End Sub

    Public Shared Function IsBitSet(ByVal Wert As Integer, ByVal Bit As Integer) As Boolean
        Return Basis.Funktionen.IsBitSet(Wert, Bit)
    End Function

    Public Shared Function ByteArrayToString(ByVal Daten As Byte()) As String
        Return Basis.Funktionen.ByteArrayToString(Daten)
    End Function

#End Region

End Class
