' Turns recorded GNSS records (GGA, GGQ, GSA, LLQ and GST sentences) into the properties of a
' GPS_Punkt, and then into a base Punkt and a Berechnungsschritt for storage.
' GPS_Messdaten_zu_Punkteigenschaften fills the point, and the two conversion functions only read
' from it, so it must run first for their coordinates to mean anything. The raw records are
' written to a "|||"-separated string and parsed back from one. GPS_StandardLST picks the position
' status for new points and caches one INI value in the shared _GPS_LST. A staking-mode dialog
' runs in a polling loop on an overlay form. That loop shares _ctrl_AM, _Absteckmodus_OverlayForm
' and the cancel flag with the form's key handlers.
Imports System.Text
Imports System.Threading
Imports System.Math
Imports System.Runtime.InteropServices

Imports Renvaren.Controls.CommonControls
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.OutlookControls

Imports MideVo_Controls

Imports NorbeTia.Basis
Imports NorbeTia.Formeln
Imports NorbeTia.Sharp


Partial Public NotInheritable Class Funktionen

    Partial Public NotInheritable Class GPS
        ''' <summary>
        ''' Fills the ByRef point from one measurement; with no GGA records the coordinates are
        ''' zeroed, but DOP and accuracy are still taken from the other lists. Errors end in a
        ''' dialog and are not rethrown, so after an exception the point can be left partly filled.
        ''' </summary>
        Public Shared Sub GPS_Messdaten_zu_Punkteigenschaften(ByRef Punkt As GPS_Punkt, _
                                                              ByVal Messdaten_GGQ As List(Of NorbeTia.GNSS.GNSS_Datensatz), _
                                                              ByVal Messdaten_GGA As List(Of NorbeTia.GNSS.GNSS_Datensatz), _
                                                              ByVal Messdaten_GSA As List(Of NorbeTia.GNSS.GNSS_Datensatz), _
                                                              ByVal Messdaten_LLQ As List(Of NorbeTia.GNSS.GNSS_Datensatz), _
                                                              ByVal Messdaten_GST As List(Of NorbeTia.GNSS.GNSS_Datensatz), _
                                                              ByVal Messung_SV As String, _
                                                              ByVal Antennenhöhe As Double, _
                                                              ByVal letzte_Höhendifferenz As Double)
            Try
                ' These start at 0 and carry the output of the call below. If that call does not
                ' set them, the zeros pass into the point.
                Dim Y, X, Z, Geoid As Double

                ' Only the GGA records provide a position. The other lists feed nothing but
                ' quality values and the stored record list.
                If Messdaten_GGA.Count > 0 Then
                    If GPS_Koordinaten_Log = True Then
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, String_anhand_Zeichen_und_Anzahl("*", 50), eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "PNR " & Punkt.PNR, eLogdatei_Datumsausgabe.TT_MM_JJJJ_HH_MM_SS)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.NIE)
                    End If

                    Koordinaten_aus_Messdaten(Messdaten_GGA, Y, X, Z, 0, False, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Double.MinValue, Geoid, False, -1, Double.MinValue)

                    ' The unreduced values are kept separately. They are saved as the GPS_*
                    ' properties of the calculation step, beside the reduced coordinates.
                    Punkt.X_Koordinate_GPS = X
                    Punkt.Y_Koordinate_GPS = Y
                    Punkt.Z_Koordinate_GPS = Z
                    Punkt.Geoidundulation = Geoid

                    Punkt.X_Koordinate = X
                    Punkt.Y_Koordinate = Y
                    ' Only the height is reduced; X and Y are taken over unchanged. Example: Z
                    ' 352.40, last height difference 0.05, antenna 1.80, geoid 47.60 gives 352.40
                    ' - 0.05 - 1.80 - 47.60 = 302.95.
                    Punkt.Z_Koordinate = Z - letzte_Höhendifferenz - Antennenhöhe - Geoid
                    ' A height offset of 0.10 then gives 302.85. A non-numeric parameter makes
                    ' CDbl throw, which ends in the error dialog with the point half filled.
                    Punkt.Z_Koordinate -= CDbl(Parameter.GPS_Höhenoffset)

                    ' The mivimextion runs after the height reduction, so it works on reduced
                    ' and offset-corrected values. The *_GPS fields stay untransformed.
                    If Not Mivimextionssatz_für_GPS Is Nothing Then
                        Mivimextionssatz_für_GPS.Transformiere_Einzelpunkt(Punkt.X_Koordinate, Punkt.Y_Koordinate, Punkt.Z_Koordinate)
                    End If

                    ' The list is emptied before refilling so that records of an earlier
                    ' measurement on the same point do not remain. The append order GGA, GGQ, LLQ,
                    ' GSA, GST is the order later written to the stored string.
                    Punkt.Messdaten.Clear()
                    Punkt.Messdaten.TrimExcess()
                    If Messdaten_GGA.Count > 0 Then
                        Punkt.Messdaten.AddRange(Messdaten_GGA)
                    End If
                    If Messdaten_GGQ.Count > 0 Then
                        Punkt.Messdaten.AddRange(Messdaten_GGQ)
                    End If
                    If Messdaten_LLQ.Count > 0 Then
                        Punkt.Messdaten.AddRange(Messdaten_LLQ)
                    End If
                    If Messdaten_GSA.Count > 0 Then
                        Punkt.Messdaten.AddRange(Messdaten_GSA)
                    End If
                    If Messdaten_GST.Count > 0 Then
                        Punkt.Messdaten.AddRange(Messdaten_GST)
                    End If

                    Punkt.Antennenhöhe = Antennenhöhe
                    ' The epoch count is the number of GGA records, e.g. 10 GGA sentences give 10
                    ' epochs.
                    Punkt.Anzahl_der_Epochen = Messdaten_GGA.Count
                    ' The time comes from the last GGA record; indexing Count - 1 cannot fail here
                    ' because Count > 0 was checked above.
                    Punkt.Datum = NorbeTia.GNSS.Funktionen.GGA_Uhrzeit(Messdaten_GGA(Messdaten_GGA.Count - 1).Daten_GGA.UTC_Zeit)

                    Punkt.PDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.PDOP)
                    Punkt.HDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.HDOP)
                    Punkt.VDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.VDOP)
                    Punkt.Genauigkeit_Höhe = NorbeTia.GNSS.Funktionen.Genauigkeit_Höhe(Messdaten_GST)
                    Punkt.SV = Messung_SV
                    ' Position accuracy source by priority: GGQ if present, otherwise GST,
                    ' otherwise LLQ. Example: no GGQ and 5 GST records means GST is used even when
                    ' LLQ records exist.
                    If Messdaten_GGQ.Count > 0 Then
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GGQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GGQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    ElseIf Messdaten_GST.Count > 0 Then
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GST, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GST, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    Else
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_LLQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_LLQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    End If
                    Punkt.VRS = NorbeTia.GNSS.Funktionen.VRS(Messdaten_GGA)

                    ' Logged only after all quality values are set, so the log shows the final
                    ' values of this point.
                    If GPS_Koordinaten_Log = True Then
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "PDOP: " & Punkt.PDOP, eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "HDOP: " & Punkt.HDOP, eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "VDOP: " & Punkt.VDOP, eLogdatei_Datumsausgabe.NIE)

                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "KQ2D: " & Punkt.KQ2D, eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "KQ3D: " & Punkt.KQ3D, eLogdatei_Datumsausgabe.NIE)

                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "Sat : " & Punkt.SV, eLogdatei_Datumsausgabe.NIE)
                        Logdatei_Ausgabe(GPS_Koordinaten_Log_Dateiname, "Ref : " & Punkt.VRS, eLogdatei_Datumsausgabe.NIE)
                    End If
                Else
                    ' Without GGA data the point gets zero coordinates and the current time.
                    ' Messung_SV is ignored, and the stored record list stays empty even if other
                    ' records were passed in.
                    Punkt.X_Koordinate_GPS = 0
                    Punkt.Y_Koordinate_GPS = 0
                    Punkt.Z_Koordinate_GPS = 0
                    Punkt.Geoidundulation = 0
                    Punkt.X_Koordinate = 0
                    Punkt.Y_Koordinate = 0
                    Punkt.Z_Koordinate = 0
                    Punkt.Messdaten.Clear()
                    Punkt.Messdaten.TrimExcess()
                    Punkt.Antennenhöhe = Antennenhöhe
                    Punkt.Anzahl_der_Epochen = 0
                    Punkt.Datum = Now
                    Punkt.PDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.PDOP)
                    Punkt.HDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.HDOP)
                    Punkt.VDOP = NorbeTia.GNSS.Funktionen.DOP(Messdaten_GSA, NorbeTia.GNSS.Funktionen.unterstützte_DOP_Werte.VDOP)
                    Punkt.Genauigkeit_Höhe = NorbeTia.GNSS.Funktionen.Genauigkeit_Höhe(Messdaten_GST)
                    Punkt.SV = 0
                    If Messdaten_GGQ.Count > 0 Then
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GGQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GGQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    ElseIf Messdaten_GST.Count > 0 Then
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GST, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_GST, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    Else
                        Punkt.KQ2D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_LLQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_2D_RMS)
                        Punkt.KQ3D = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(Messdaten_LLQ, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.KQ_3D_RMS)
                    End If
                    Punkt.VRS = NorbeTia.GNSS.Funktionen.VRS(Messdaten_GGA)

                End If
            Catch ex As Exception
                ' The exception is shown, not passed on; the caller continues with whatever was
                ' assigned before the failure.
                Fehlerdialog(ex, "Fehler beim Auswerten der gemessenen GPS-Daten!")
            End Try
        End Sub

        ''' <summary>
        ''' Returns Parameter.LST unless the GPS status from the INI differs from it and appears
        ''' among Parameter.Lagestati. Example: LST "A" and INI "B" give "B" if some Lagestatus has
        ''' LST "B", otherwise "A".
        ''' </summary>
        Public Shared Function GPS_StandardLST() As String
            Dim LST As String

            LST = Parameter.LST

            ' The INI value is read once and kept in the shared field, so a later INI change is
            ' not seen. If the read returns Nothing, it is read again on every call.
            If _GPS_LST Is Nothing Then _GPS_LST = GEOINT_INI.INI_Wert_lesen(GEOINT_INI.INIWert.GPS_LST)
            If Not LST = _GPS_LST Then
                '
                '--- den nachfolgenden Vergleich unbedingt abfangen, 
                '--- sonst kann keine verdünnte Lagekontrolle durchgeführt werden:
                '
                For i = 0 To Parameter.Lagestati.Count - 1
                    ' Only a status that exists in the configured list replaces the default; the
                    ' first match ends the search.
                    If Parameter.Lagestati(i).LST = _GPS_LST Then
                        LST = _GPS_LST
                        Exit For
                    End If
                Next
            End If
            Return LST
        End Function

        ''' <summary>
        ''' Name:
        ''' GPS_Neupunkt_zu_GeoIntPunkt
        '''
        ''' Funktion:
        ''' Ein GPS-Neupunkt wird in einen Geoint-Neupunkt umgewandelt.
        ''' 
        ''' WICHTIG: Lagen und höhen sollten beibehalten werden, damit das Update richtig funktioniert!
        ''' </summary>
        ''' <param name="NP">
        ''' [in]
        ''' Referenz auf GPS-Neupunkt
        ''' </param>
        Public Shared Function GPS_Neupunkt_zu_GeoIntPunkt(ByVal NP As GPS_Punkt, _
                                                           Optional ByVal Y As Double = -1, Optional ByVal X As Double = -1, Optional ByVal Z As Double = -1) As GEO_mobile.Punkt
            ' Y, X and Z use -1 to mean "take the point's own coordinate". A real coordinate of
            ' exactly -1 therefore cannot be passed in.
            Dim LST As String = GPS_StandardLST()
            Dim Punkt_mit_vorgegebener_Höhe As Boolean = True
            Dim SY2 As String

            '--- GPS_Bogenschnitt und GPS_Rückwärtseinschnitt benötigen genauere Infos aus diesem Punkt
            With NP
                SY2 = .SY
                ' A leading "-" in the symbol code marks a point without a given height. The minus
                ' is stripped, e.g. "-12" becomes "12" and "-" becomes empty, and the whole height
                ' block below is skipped. A Nothing symbol code keeps the height.
                If .SY IsNot Nothing AndAlso .SY.StartsWith("-") Then
                    Punkt_mit_vorgegebener_Höhe = False
                    If SY2.Length > 1 Then
                        SY2 = SY2.Substring(1)
                    Else
                        SY2 = String.Empty
                    End If
                End If

            End With

            Dim PBase As New Punkt

            With PBase
                .Punktnummer = NP.PNR
                .Symbolcode = SY2
                .ALKIS_Abmarkung = NP.ABM
                .Lagen(0).Lagestatus = LST
                .Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
                .Lagen(0).ALKIS_Description = NP.DES
                .Lagen(0).ALKIS_Koordinatenstatus = NP.KST

                ' The -1 sentinel is resolved separately for each axis, so passing only X
                ' overrides X and keeps the point's Y.
                .Lagen(0).X = If(X = -1, NP.X_Koordinate, X)
                .Lagen(0).Y = If(Y = -1, NP.Y_Koordinate, Y)
                .Lagen(0).entstanden_bei_BerechnungsschrittID = NP.BerechnungsschrittID

                If Punkt_mit_vorgegebener_Höhe Then
                    ' With the next check, a height entry always exists before the assignment. A
                    ' zero or negative height is therefore still written, not dropped.
                    If .Höhen.Count() = 0 Then
                        If If(Z = -1, NP.Z_Koordinate, Z) > 0 Then
                            .Höhen.Add(New GEO_mobile.Höhe)
                        End If
                    End If

                    If .Höhen.Count() = 0 Then
                        .Höhen.Add(New GEO_mobile.Höhe)
                    End If

                    If .Höhen.Count > 0 Then
                        .Höhen(0).cs = If(Z = -1, NP.Z_Koordinate, Z)
                        .Höhen(0).Höhenstatus = Parameter.HST
                        .Höhen(0).entstanden_bei_BerechnungsschrittID = NP.BerechnungsschrittID
                    End If
                End If

                ' The point stores a combo box index, which is converted to the object type here.
                .ALKIS_Objektart = NorbeTia.Basis.Funktionen.Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

                Dim PNR As String = NP.PNR
                ' The existing point with the same number, the new base point and the status
                ' values used above are handed over together. PBase, as it stands after this call,
                ' is returned.
                Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Ermittle_Punkt_zu_PNR(PNR, -1), PBase, LST, Parameter.HST)
            End With

            Return PBase
        End Function

        ''' <summary>
        ''' Name:
        ''' GPS_MEssung_im_aktuellen_Meßstapel_ermitteln
        '''
        ''' Funktion:
        ''' Die Berechnung, welche für eine GPS-Messung verantwortlich ist, wird im aktuellen Meßstapel ermittelt.
        ''' </summary>
        ''' <remarks>
        ''' Sie wird zur Erzeugung von Berechnungsschritten benötigt.
        ''' </remarks>
        Public Shared Function GPS_Messung_im_aktuellen_Meßstapel_ermitteln() As Berechnung
            ' Reads the calculations of the current measurement stack (MeßstapelIndex) from the
            ' database and returns the first one of type GPS_erfassen.
            Dim Berechnungen As Generic.List(Of Berechnung) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungen(MeßstapelIndex)
            Dim B As Berechnung

            For i As Integer = 0 To Berechnungen.Count - 1
                If Berechnungen(i).Typ = Berechnung.Typdefinitionen.GPS_erfassen Then
                    B = Berechnungen(i)
                    Exit For
                End If
            Next

            ' If no calculation has that type, B is never assigned and Nothing is returned.
            ' GPS_Punkt_als_Berechnungsschritt needs a real object, because it reads its ID.
            Return B
        End Function

        ''' <summary>
        ''' Builds a step under the given calculation and then overwrites its ID with the point's
        ''' BerechnungsschrittID. That is the same ID the base point's position and height carry in
        ''' entstanden_bei_BerechnungsschrittID.
        ''' </summary>
        Public Shared Function GPS_Punkt_als_Berechnungsschritt(ByVal NP As GPS_Punkt, GPS_Berechnung As Berechnung) As Berechnungsschritt
            Dim BS As New Berechnungsschritt(GPS_Berechnung.ID, Berechnungsschritt.Typdefinitionen_BS.GPS_erfassen)

            With NP
                BS.ID = .BerechnungsschrittID

                ' The date is stored twice, here and as GPS_Datum below. Both are converted to
                ' text with the current culture's format.
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Datum, CType(.Datum, String))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, .PNR)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index, .Punktcode_SelectedIndex)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart, .ABM)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description, .DES)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit, .GST)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus, .KST)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Sollhöhe, CStr(.SH))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung, .Bemerkung)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_intern, .Bemerkung_intern)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Bemerkung_zur_Absteckung, .Bemerkung_zur_Absteckung)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart, .OA)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode, .SY)
                ' These are the reduced and transformed coordinates; the untransformed GNSS values
                ' follow as GPS_X/Y/Z_Koordinate.
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.X_Koordinate, .X_Koordinate)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Y_Koordinate, .Y_Koordinate)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Z_Koordinate, .Z_Koordinate)

                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Antennenhöhe, CStr(.Antennenhöhe))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Anzahl_der_Epochen, CStr(.Anzahl_der_Epochen))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Datum, CStr(.Datum))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Genauigkeit_Höhe, .Genauigkeit_Höhe)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_SV, .SV)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_VRS, .VRS)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_X_Koordinate, CStr(.X_Koordinate_GPS))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Y_Koordinate, CStr(.Y_Koordinate_GPS))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Z_Koordinate, CStr(.Z_Koordinate_GPS))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_Geoidundulation, CStr(.Geoidundulation))
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_HDOP, .HDOP)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_VDOP, .VDOP)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_PDOP, .PDOP)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_2D, .KQ2D)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.GPS_KQ_3D, .KQ3D)
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Schrägmessung, .Schrägmessung_durchgeführt)

                ' Line captures are kept as a single XML string property of the step.
                BS.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen, Linienerfassung.ToXMLString(.Linienerfassungen))

                Funktionen.Foto_Dateinamen_in_Berechnungsschritt_vermerken(BS, .Foto_Dateinamen)
            End With

            Return BS
        End Function

        ''' <summary>
        ''' Writes each non-null record followed by "|||", so the result ends with the separator.
        ''' Example: records "A" and "B" give "A|||B|||". An error shows a dialog and returns what
        ''' was collected so far.
        ''' </summary>
        Public Shared Function Messdaten_als_String_für_Berechnungsschritt(ByVal NP As GPS_Punkt) As String
            Dim Messdaten As New StringBuilder()
            Try
                For i As Integer = 0 To NP.Messdaten.Count - 1
                    If Not NP.Messdaten(i) Is Nothing Then
                        Messdaten.Append(NP.Messdaten(i).Datensatz + "|||")
                    End If
                Next
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler beim Speichern der NMEA-Messdaten!")
            End Try

            Return Messdaten.ToString()
        End Function

        ''' <summary>
        ''' Reverses the format above. Because the stored string ends with "|||", Split yields a
        ''' trailing empty element, and that element becomes a record too. Example: "A|||B|||" gives
        ''' three records, the last built from "".
        ''' </summary>
        Public Shared Function Messdaten_als_Berechnungsschritt_Eigenschaften(ByVal MD As String) As List(Of NorbeTia.GNSS.GNSS_Datensatz)
            Dim L As New List(Of NorbeTia.GNSS.GNSS_Datensatz)
            Try
                Dim MDsx() As String = Split(MD, "|||")
                For i As Integer = 0 To MDsx.Length - 1
                    L.Add(New NorbeTia.GNSS.GNSS_Datensatz(MDsx(i), False))
                Next
            Catch ex As Exception
                Fehlerdialog(ex, "Fehler beim Lesen der NMEA-Messdaten!")
            End Try

            Return L
        End Function

#Region "noch nicht umfirmiert und eingeordnet ..."

        ''' <summary>
        ''' Shows the staking configuration control on an overlay form and blocks the caller in a
        ''' loop that keeps pumping messages. Modus and Bezugsrichtung are changed only when the
        ''' control ends with OK.
        ''' </summary>
        Public Shared Sub Absteckmodus_konfigurieren(ByRef Modus As frmGPS_Messung.Absteckwerte_mögliche_Bestimmungsarten, _
                                                     ByRef Bezugsrichtung As Double, _
                                                     GPS_Form As frmGPS_Messung)
            Cursor_Waitcursor()
            Application.DoEvents()
            ' The control receives the current values, so it can start from the caller's present
            ' mode and reference direction.
            _ctrl_AM = New ctrlGPS_Absteckmodus_konfigurieren(Modus, Bezugsrichtung, GPS_Form)

            _Absteckmodus_OverlayForm = New NorbeTia_OverlayForm
            _Absteckmodus_OverlayForm.KeyPreview = True
            ' The shared cancel flag is reset before the form appears, so an Escape from an
            ' earlier call cannot end this loop at once.
            _Absteckmodus_OverlayForm_abgebrochen = False

            _ctrl_AM.Location = zentrierte_Location_für_Control(_ctrl_AM, Nothing)
            _Absteckmodus_OverlayForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            _Absteckmodus_OverlayForm.Controls.Add(_ctrl_AM)
            _Absteckmodus_OverlayForm.Show()

            Cursor_Default()
            Application.DoEvents()

            Try
                Dim gestartet As Boolean = False

                ' Start runs once, on the first pass after the form is shown. The loop then sleeps
                ' UserControls_Update_Intervall_ms, pumps messages, and stops on Escape or on any
                ' DialogResult the control sets.
                Do
                    If gestartet = False Then
                        _ctrl_AM.Start()
                        gestartet = True
                    End If
                    System.Threading.Thread.Sleep(UserControls_Update_Intervall_ms)
                    Application.DoEvents()
                Loop Until _Absteckmodus_OverlayForm_abgebrochen = True OrElse _ctrl_AM.DialogResult <> DialogResult.None

                ' Cancel, any other result, or Escape leaves the ByRef values as passed in.
                If _ctrl_AM.DialogResult = DialogResult.OK Then
                    Modus = _ctrl_AM.Gewählter_Modus
                    Bezugsrichtung = _ctrl_AM.Gewählte_Richtung
                End If

            Catch ex As Exception
                Fehlerdialog(ex, "Fehler im Absteckmodus-Dialog aufgetreten!")
            End Try
            ' Closing is outside the Try, so the overlay form is closed and disposed even after an
            ' exception was shown.
            _Absteckmodus_OverlayForm.Close()
            _Absteckmodus_OverlayForm.Dispose()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' KeyPreview on the overlay form routes key events here first; they are passed to the
        ''' hosted control.
        ''' </summary>
        Private Shared Sub _Absteckmodus_OverlayForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _Absteckmodus_OverlayForm.KeyDown
            _ctrl_AM.KeyDown(sender, e)
        End Sub

        Private Shared Sub _Absteckmodus_OverlayForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _Absteckmodus_OverlayForm.KeyPress
            ' Escape is consumed and only sets the cancel flag, which the polling loop sees on its
            ' next pass. Other characters go to the control; KeyDown for Escape has already been
            ' forwarded above.
            If e.KeyChar = ChrW(Keys.Escape) Then
                e.Handled = True
                _Absteckmodus_OverlayForm_abgebrochen = True
            Else
                _ctrl_AM.KeyPress(sender, e)
            End If
        End Sub

#End Region

    End Class

End Class
