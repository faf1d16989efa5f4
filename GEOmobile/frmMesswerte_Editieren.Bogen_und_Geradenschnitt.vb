' Re-evaluates three kinds of stored geometric follow-up calculations for one Berechnung: circular
' arc points, circle-circle intersection and line intersection. Each method runs in its own
' database transaction. It loads the calculation's steps and walks them in order. An
' "Ausgangswerte" step fills the shared arrays of start points, positions and heights through
' Ausgangspunkte_ermitteln, and a later result step reruns the computation on those arrays with
' parameters stored in that step. Results become new Punkt objects, are passed through
' Mittelung_und_Differenzen_prüfen and, for new determinations, are written via
' Punkt_Global_aktualisieren, while failed computations become entries in _Fehler_Log. The form
' fields _Neuauswertung_Abbruch, _Berechnung_überspringen and chkAusgabe, and the point counters,
' are read and updated along the way.
Imports NorbeTia.Formeln
Imports Renvaren.Controls.AdvancedList
Imports Renvaren.Controls.DetailView

Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form

#Region "Neuauswertung - Berechnungs- und Fehlerprotokoll"


    'Verwendete Texte
#End Region

#Region "Kreisbogenberechnung"


#End Region

#Region "Neuauswertung - Nachberechnungen  - Kreis / Bogen"

    ''' <summary>
    ''' Recomputes an arc from three start points, shown as BA, M and BE, and creates its
    ''' intermediate points, numbering them upward from the step's PNR1. Only the first
    ''' Kreisbogenberechnung step is handled, because both result branches and an Ignorieren code
    ''' leave the loop with Exit For. Rechnen_Bogenberechnung works on the arrays filled by the
    ''' Ausgangswerte step, so that step has to come earlier in the list.
    ''' </summary>
    Private Sub Bogen_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung)
        ' Steps are loaded for this Berechnung's ID and processed in list order, so an
        ' Ausgangswerte step must precede the result step that uses its points.
        Dim berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        Dim Radius1 As Double
        Dim Radius2 As Double
        Dim Anz_Zwischenpunkte As Integer
        Dim hö_Rad As String = ""
        ' With Anzahl = 2 the arrays below have upper bound 2, giving three slots for the start,
        ' centre and end point of the arc.
        Dim Anzahl As Integer = 2
        Dim alte_PNR(Anzahl) As String
        Dim PT(Anzahl) As Punkt
        Dim La(Anzahl) As Lage
        Dim Hö(Anzahl) As Höhe

        ' The commit at the end also runs when the loop stops early through abort, skip or
        ' Ignorieren. An exception thrown outside the display Try leaves the method before the
        ' commit.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        ' An empty step list skips the loop, but the transaction is still committed and the final
        ' counter increment below still applies.
        If berechnungsschritte.Count > 0 Then
            For i As Integer = 0 To berechnungsschritte.Count - 1
                If berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung_Ausgangswerte Then
                    ' Fills alte_PNR, PT, La, Hö and hö_Rad from this step; hö_Rad later serves as
                    ' the fallback accuracy level for the new points.
                    Ausgangspunkte_ermitteln(Anzahl, berechnungsschritte(i), alte_PNR, PT, La, Hö, hö_Rad, True)
                    ' Abort and skip both end the whole step loop, so no later result step is
                    ' processed. The commit and the final counter increment still run.
                    If _Neuauswertung_Abbruch Then Exit For
                    If _Berechnung_überspringen Then Exit For
                    ' For the preview the arc is computed with 0 intermediate points only to fill
                    ' _Bogenberechnung for the dialog; the real computation runs again in the
                    ' result step.
                    If chkAusgabe.Checked = True Then
                        Try
                            Rechnen_Bogenberechnung(PT, La, Hö, 0)
                            ' The dialog offers OK (index 0) and OK without further questions. Any
                            ' return other than 0 unchecks chkAusgabe, which suppresses later
                            ' previews in all three calculations, since each of them checks it.
                            If Messagebox_mit_Auswahlliste_anzeigen("Kreisbogenberechnung" & Environment.NewLine & Environment.NewLine _
                                                                    & "PNR BA: " & PT(0).Punktnummer & Environment.NewLine _
                                                                    & "PNR M : " & PT(1).Punktnummer & Environment.NewLine _
                                                                    & "PNR BE: " & PT(2).Punktnummer & Environment.NewLine _
                                                                    & Environment.NewLine _
                                                                    & "Bogenlänge: " & _Bogenberechnung.Bogenlänge.ToString("0.000") & Environment.NewLine _
                                                                    & Environment.NewLine _
                                                                    & "R1: " & _Bogenberechnung.RadiusGerechnetBA.ToString("0.000") & " / R2: " & _Bogenberechnung.RadiusgerechnetBE.ToString("0.000"),
                                                                    0, New String() {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                chkAusgabe.Checked = False
                            End If
                        Catch ex As Exception
                            ' Display errors are only written to the log file; the re-evaluation
                            ' continues as if no preview had been requested.
                            Fehler_Log_Datei_schreiben(ex, "Neuauswertung: Fehler bei der Anzeige der Zwischenergebnisse", False)
                        End Try
                    End If

                ElseIf berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreisbogenberechnung Then

                    ' The stored point code decides what happens to results. Ignorieren stops the
                    ' loop here, Neubestimmung writes points globally, and other codes only run
                    ' them through Mittelung_und_Differenzen_prüfen.
                    Dim Punktcode_Index As Berechnungsschritt.mögliche_Punktcodes = CInt(berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))

                    If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
                        Exit For
                    End If

                    Dim ALKIS_GST As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    Dim ALKIS_ABM As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    Dim symbolcode As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    Dim DES As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    Dim Koordinatenstatus As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    Dim Objektart As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)

                    ' An empty or "0" accuracy level falls back to hö_Rad from the Ausgangswerte
                    ' step. This happens before the points are built, so every intermediate point
                    ' carries the fallback value.
                    If ALKIS_GST = "" OrElse ALKIS_GST = "0" Then
                        ALKIS_GST = hö_Rad
                    End If

                    ' The stored value is converted implicitly to Integer; 0 leaves the number
                    ' list below empty.
                    Anz_Zwischenpunkte = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Anzahl_Bogenpunkte)

                    Rechnen_Bogenberechnung(PT, La, Hö, Anz_Zwischenpunkte)

                    Dim PNR_Liste As New List(Of String)
                    ' A dot in the point number is swapped to a comma before Convert.ToDecimal and
                    ' back after the offset is added, so numbered names keep dot notation.
                    ' Example: PNR1 "500" with 3 intermediate points gives "500", "501", "502".
                    Dim PNR1 As Decimal = Convert.ToDecimal(berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1).Replace(".", ","))
                    For a = 0 To Anz_Zwischenpunkte - 1
                        PNR_Liste.Add((PNR1 + a).ToString.Replace(",", "."))
                    Next


                    'Ggf Lagewert-Objekte anlegen / aktualisieren
                    If _Bogenberechnung.Zwischenpunkte.Length > 0 Then
                        ' Intermediate point n gets PNR_Liste(n), that is PNR1 + n. Because the
                        ' list and the result array share the counter, a skipped Nothing entry
                        ' also leaves its number unused.
                        For Zwischenpunkt_zähler As Integer = 0 To _Bogenberechnung.Zwischenpunkte.Length - 1
                            If _Bogenberechnung.Zwischenpunkte(Zwischenpunkt_zähler) Is Nothing Then Continue For
                            ' Each point is built fresh with the step's ALKIS attributes and the
                            ' default position status, and it records this step's ID as its
                            ' origin.
                            Dim Punkt As New Punkt
                            Punkt.Punktnummer = PNR_Liste(Zwischenpunkt_zähler)
                            Punkt.ALKIS_Abmarkung = ALKIS_ABM
                            Punkt.ALKIS_Objektart = Objektart
                            Punkt.Symbolcode = symbolcode
                            Punkt.Lagen(0).ALKIS_Description = DES
                            Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = ALKIS_GST
                            Punkt.Lagen(0).ALKIS_Koordinatenstatus = Koordinatenstatus

                            Punkt.Lagen(0).Lagestatus = _Default_LST
                            Punkt.Lagen(0).X = _Bogenberechnung.Zwischenpunkte(Zwischenpunkt_zähler).X
                            Punkt.Lagen(0).Y = _Bogenberechnung.Zwischenpunkte(Zwischenpunkt_zähler).Y
                            Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = berechnungsschritte(i).ID

                            ' A height is created only for a non-zero Z, so Z = 0 leaves the point
                            ' without height, while negative values do create one.
                            If Punkt.Höhen.Count = 0 AndAlso _Bogenberechnung.Zwischenpunkte(Zwischenpunkt_zähler).Z <> 0.0# Then
                                Punkt.Höhen.Add(New Höhe)
                            End If
                            If Punkt.Höhen.Count > 0 Then
                                Punkt.Höhen(0).cs = _Bogenberechnung.Zwischenpunkte(Zwischenpunkt_zähler).Z
                                Punkt.Höhen(0).Höhenstatus = _Default_HST
                                Punkt.Höhen(0).ist_Alt_Höhe = False
                            End If



                            'Mittelung und Differenzen
                            Punkt = Mittelung_und_Differenzen_prüfen(Punkt, berechnungsschritte(i))
                            ' Mittelung_und_Differenzen_prüfen may return Nothing, and then
                            ' nothing is written globally. The counters below still increase for
                            ' every intermediate point with code Neubestimmung.
                            If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung Then
                                If Not Punkt Is Nothing Then Punkt_Global_aktualisieren(Punkt, False, False, -1)
                                _Anzahl_Punkte_berechnet += 1
                                ' When the flag is set, the arc counts as one new point, added
                                ' once after the loop instead of once per intermediate point.
                                ' _Anzahl_Punkte_berechnet counts each point either way.
                                If Not Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen Then
                                    NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
                                End If
                            End If

                        Next
                        ' Leaves the step loop after the first arc result step, so later steps of
                        ' this calculation are not visited.
                        Exit For
                    Else

                        ' Without intermediate points, every expected number gets a log entry. The
                        ' text is empty when the status is OK and otherwise reports an exceeded
                        ' radius tolerance. Example: PNR1 "500" with 2 expected points logs "500"
                        ' and "501".
                        For a = 0 To PNR_Liste.Count - 1
                            _Fehler_Log.Add(New Messwerte_Log_Eintrag(Berechnung_zum_Bearbeiten,
                                                                      PNR_Liste(a),
                                                                 If(_Bogenberechnung.Status = Formeln.ZwischenPunktberechnung.StatusCodes.OK, "", "Radius: Toleranz überschritten"),
                                                                   _Aktueller_Meßstapelname,
                                                     _Aktuelle_Berechnung_Index))

                        Next
                        Exit For
                    End If
                End If
            Next
        End If

        'Kreisbogenberechnung - 1 Neupunkt wird als 1 Punkt gezählt 

        If Anzahl_zu_berechnende_Neupunkte_Kreisbogenberechnung_als_1_zählen = True Then
            ' Runs even when no result step was reached, for instance after abort, skip or an
            ' empty step list, so the arc still adds 1 here.
            NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
        End If
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub

    ''' <summary>
    ''' Recomputes a circle-circle intersection from two centre points and the two radii stored in
    ''' each Bogenschnitt step, and creates the single new point named by the step's PNR1. Unlike
    ''' the arc, several result steps can be processed, because an Ignorieren code only skips its
    ''' own step.
    ''' </summary>
    Private Sub Bogenschnitt_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung)
        Dim berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        Dim Radius1 As Double = 0.0
        Dim Radius2 As Double = 0.0
        ' hö_Rad is an Integer here; used as the accuracy-level fallback it becomes its decimal
        ' text, so 0 becomes "0".
        Dim hö_Rad As Integer = 0
        Dim Punktcode_Index As Berechnungsschritt.mögliche_Punktcodes
        ' Anzahl = 1 gives arrays with two slots, one per circle centre.
        Dim Anzahl As Integer = 1
        Dim alte_PNR(Anzahl) As String
        Dim PT(Anzahl) As Punkt
        Dim La(Anzahl) As Lage
        Dim Hö(Anzahl) As Höhe

        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        If berechnungsschritte.Count > 0 Then
            For i As Integer = 0 To berechnungsschritte.Count - 1
                If berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt_Ausgangswerte Then

                    Ausgangspunkte_ermitteln(Anzahl, berechnungsschritte(i), alte_PNR, PT, La, Hö, hö_Rad, True)

                    ' As for the arc, abort and skip end the whole loop while the commit still
                    ' runs.
                    If _Neuauswertung_Abbruch Then Exit For
                    If _Berechnung_überspringen Then Exit For

                    If chkAusgabe.Checked = True Then
                        Try
                            ' The preview uses Radius1 and Radius2 as they stand: 0 before the
                            ' first result step, and afterwards the radii of the previous result
                            ' step.
                            Rechnen_Bogenschnitt(PT, La, Hö, Radius1, Radius2)
                            Dim s12 As Double = 0.0
                            Dim f As Double = 0.0


                            ' s12 and f are passed for Richtungswinkel to fill from the centres
                            ' MP1 and MP2; only s12 appears in the dialog, as S 1-2.
                            Richtungswinkel(s12, f, _Bogenschnitt.MP1, _Bogenschnitt.MP2, False)



                            ' Same button rule as the arc preview: any return other than OK turns
                            ' further previews off.
                            If Messagebox_mit_Auswahlliste_anzeigen("Schnitt, Kreis-Kreis" & Environment.NewLine & Environment.NewLine _
                                                                    & "PNR 1: " & PT(0).Punktnummer & Environment.NewLine _
                                                                    & "PNR 2: " & PT(1).Punktnummer & Environment.NewLine _
                                                                    & Environment.NewLine _
                                                                    & "S 1-2: " & s12.ToString("0.000"),
                                                                    0, New String() {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                chkAusgabe.Checked = False
                            End If
                        Catch ex As Exception
                            Fehler_Log_Datei_schreiben(ex, "Neuauswertung: Fehler bei der Anzeige der Zwischenergebnisse", False)
                        End Try
                    End If

                ElseIf berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt Then
                    ' Both counters rise before the Ignorieren check, so ignored steps are still
                    ' counted as computed points.
                    _Anzahl_Punkte_berechnet += 1
                    NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
                    Punktcode_Index = CInt(berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))

                    ' Ignorieren skips only this step; later result steps are still processed with
                    ' the same start points.
                    If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then Continue For

                    Dim ALKIS_GST As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    Dim ALKIS_ABM As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    Dim symbolcode As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    Dim DES As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    Dim Koordinatenstatus As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    Dim Objektart As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)

                    ' The radii are converted implicitly from the stored values to Double, and
                    ' they stay in the locals for any later preview.
                    Radius1 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1)
                    Radius2 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius2)

                    Rechnen_Bogenschnitt(PT, La, Hö, Radius1, Radius2)



                    ' Werte is Nothing when no intersection could be taken; Status then gives the
                    ' reason used in the Else branch.
                    If Not _Bogenschnitt.Werte Is Nothing Then
                        Dim Punkt As New Punkt
                        Punkt.Punktnummer = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        Punkt.ALKIS_Abmarkung = ALKIS_ABM
                        Punkt.ALKIS_Objektart = Objektart
                        Punkt.Symbolcode = symbolcode
                        Punkt.Lagen(0).ALKIS_Description = DES
                        Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = ALKIS_GST
                        Punkt.Lagen(0).ALKIS_Koordinatenstatus = Koordinatenstatus

                        Punkt.Lagen(0).Lagestatus = _Default_LST

                        Punkt.Lagen(0).X = _Bogenschnitt.Werte.X
                        Punkt.Lagen(0).Y = _Bogenschnitt.Werte.Y
                        Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = berechnungsschritte(i).ID

                        ' Height is added only for Z > 0, so zero and negative values leave the
                        ' point without height.
                        If Punkt.Höhen.Count = 0 AndAlso _Bogenschnitt.Werte.Z > 0.0# Then
                            Punkt.Höhen.Add(New Höhe)
                        End If
                        If Punkt.Höhen.Count > 0 Then
                            Punkt.Höhen(0).cs = _Bogenschnitt.Werte.Z
                            Punkt.Höhen(0).Höhenstatus = _Default_HST
                            Punkt.Höhen(0).ist_Alt_Höhe = False
                        End If

                        'Mittelung und Differenzen
                        Punkt = Mittelung_und_Differenzen_prüfen(Punkt, berechnungsschritte(i))

                        ' The fallback to hö_Rad is applied after Mittelung_und_Differenzen_prüfen
                        ' and only for points actually written with code Neubestimmung, unlike the
                        ' arc, where it is applied before the points are built.
                        If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso Not Punkt Is Nothing Then
                            If Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = hö_Rad
                            Punkt_Global_aktualisieren(Punkt, False, False, -1)
                        End If
                    Else
                        ' Status values not listed in the Select leave ausgabe empty; the log
                        ' entry is added anyway, with an empty message.
                        Dim ausgabe As String = ""
                        Select Case _Bogenschnitt.Status
                            Case Formeln.KreisBogenschnitt.InitCodes.Bogenpunkte_identisch
                                ausgabe = "Bogenpunkte identisch"
                            Case Formeln.KreisBogenschnitt.InitCodes.kein_Schnitt_möglich
                                ausgabe = "kein Schnitt möglich"
                            Case Formeln.KreisBogenschnitt.InitCodes.nur_ein_Schnittpunkt
                                ausgabe = "nur ein Schnittpunkt"
                            Case Formeln.KreisBogenschnitt.InitCodes.schleifender_Schnitt
                                ausgabe = "schleifender Schnitt"
                            Case Else
                        End Select
                        _Fehler_Log.Add(New Messwerte_Log_Eintrag(Berechnung_zum_Bearbeiten,
                                                                  berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1),
                                                                  ausgabe,
                                                                  _Aktueller_Meßstapelname,
                                                                  _Aktuelle_Berechnung_Index))


                    End If

                End If
            Next

        End If
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub


#End Region

#Region "Neuauswertung - Nachberechnungen  - Kreis / Geraden"

    Private Sub Geraden_Parallelenschnitt_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung)

        Dim berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        Dim Raute1 As Double = 0.0
        Dim Raute2 As Double = 0.0
        Dim Parallel_Punkt_1 As String = ""
        Dim Parallel_Punkt_2 As String = ""
        Dim PP_1_Altpunkt As Boolean
        Dim PP_2_Altpunkt As Boolean
        Dim hö_Rad As Integer = 0
        Dim Punktcode_Index As Berechnungsschritt.mögliche_Punktcodes
        ' Anzahl = 3 gives arrays with four slots, two points per line.
        Dim Anzahl As Integer = 3
        Dim alte_PNR(Anzahl) As String
        Dim PT(Anzahl) As Punkt
        Dim La(Anzahl) As Lage
        Dim Hö(Anzahl) As Höhe

        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        If berechnungsschritte.Count > 0 Then
            For i As Integer = 0 To berechnungsschritte.Count - 1
                If berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt_Ausgangswerte Then

                    Ausgangspunkte_ermitteln(Anzahl, berechnungsschritte(i), alte_PNR, PT, La, Hö, hö_Rad, True)

                    If _Neuauswertung_Abbruch Then Exit For
                    If _Berechnung_überspringen Then Exit For

                    If chkAusgabe.Checked = True Then
                        Try
                            ' The preview passes the Raute and parallel point values as they
                            ' stand: the initial zero, empty and False values before the first
                            ' result step, and the previous step's values afterwards.
                            Rechnen_Geraden_Parallelenschnitt(PT, La, Hö, Raute1, Raute2, Parallel_Punkt_1, Parallel_Punkt_2, PP_1_Altpunkt, PP_2_Altpunkt)
                            ' Shows StrG1 and StrG2 as S 1-2 and S 3-4, the intersection quality,
                            ' and the intersection angle converted from radians to degrees. Any
                            ' return other than 0 turns further previews off.
                            If Messagebox_mit_Auswahlliste_anzeigen("Schnitt, Geraden" & Environment.NewLine & Environment.NewLine _
                                                                    & "Gerade 1: " & PT(0).Punktnummer & " - " & PT(1).Punktnummer & Environment.NewLine _
                                                                    & "Gerade 2: " & PT(2).Punktnummer & " - " & PT(3).Punktnummer & Environment.NewLine _
                                                                    & Environment.NewLine _
                                                                    & "S 1-2: " & _Geraden_Parallelenschnitt.StrG1.ToString("0.000") & " / S 3-4: " & _Geraden_Parallelenschnitt.StrG2.ToString("0.000") & Environment.NewLine _
                                                                    & Environment.NewLine _
                                                                    & "Schnittgüte: " & _Geraden_Parallelenschnitt.SchnittGüte.ToString("0.0000") & Environment.NewLine _
                                                                    & "Schnittwinkel: " & NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(_Geraden_Parallelenschnitt.SchnittWinkel).ToString("0.0000"),
                                                                    0, New String() {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                chkAusgabe.Checked = False
                            End If
                        Catch ex As Exception
                            Fehler_Log_Datei_schreiben(ex, "Neuauswertung: Fehler bei der Anzeige der Zwischenergebnisse", False)
                        End Try
                    End If
                ElseIf berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Geraden_Parallelenschnitt Then

                    ' Counted before the Ignorieren check, so ignored steps still raise both
                    ' counters.
                    _Anzahl_Punkte_berechnet += 1
                    NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1

                    Punktcode_Index = CInt(berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index))

                    If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then Continue For

                    Dim ALKIS_GST As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                    Dim ALKIS_ABM As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                    Dim symbolcode As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                    Dim DES As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                    Dim Koordinatenstatus As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                    Dim Objektart As String = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)

                    Raute1 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1)
                    Raute2 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute2)
                    Parallel_Punkt_1 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR)
                    Parallel_Punkt_2 = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt2_PNR)
                    ' The two flags say whether each parallel point is marked as Altpunkt in the
                    ' step; they are read with hole_Wert_Boolean instead of hole_Wert.
                    PP_1_Altpunkt = berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR_ist_Altpunkt)
                    PP_2_Altpunkt = berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt2_PNR_ist_Altpunkt)
                    Rechnen_Geraden_Parallelenschnitt(PT, La, Hö, Raute1, Raute2, Parallel_Punkt_1, Parallel_Punkt_2, PP_1_Altpunkt, PP_2_Altpunkt)



                    If Not _Geraden_Parallelenschnitt.Werte Is Nothing Then
                        Dim Punkt As New Punkt
                        Punkt.Punktnummer = berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        Punkt.ALKIS_Abmarkung = ALKIS_ABM
                        Punkt.ALKIS_Objektart = Objektart
                        Punkt.Symbolcode = symbolcode
                        Punkt.Lagen(0).ALKIS_Description = DES
                        Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = ALKIS_GST
                        Punkt.Lagen(0).ALKIS_Koordinatenstatus = Koordinatenstatus

                        Punkt.Lagen(0).Lagestatus = _Default_LST

                        Punkt.Lagen(0).X = _Geraden_Parallelenschnitt.Werte.X
                        Punkt.Lagen(0).Y = _Geraden_Parallelenschnitt.Werte.Y
                        Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = berechnungsschritte(i).ID

                        ' Height is added only for Z > 0, so zero and negative values leave the
                        ' point without height.
                        If Punkt.Höhen.Count = 0 AndAlso _Geraden_Parallelenschnitt.Werte.Z > 0.0# Then
                            Punkt.Höhen.Add(New Höhe)
                        End If
                        If Punkt.Höhen.Count > 0 Then
                            Punkt.Höhen(0).cs = _Geraden_Parallelenschnitt.Werte.Z
                            Punkt.Höhen(0).Höhenstatus = _Default_HST
                            Punkt.Höhen(0).ist_Alt_Höhe = False
                        End If

                        'Mittelung und Differenzen
                        Punkt = Mittelung_und_Differenzen_prüfen(Punkt, berechnungsschritte(i))

                        ' The accuracy-level fallback to hö_Rad happens after
                        ' Mittelung_und_Differenzen_prüfen and only for points written with code
                        ' Neubestimmung.
                        If Punktcode_Index = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso Not Punkt Is Nothing Then
                            If Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = hö_Rad
                            Punkt_Global_aktualisieren(Punkt, False, False, -1)
                        End If
                    Else

                        Dim ausgabe As String = ""
                        ' Initialisation problems take precedence. Status is consulted only when
                        ' InitStatus gave no text, and of its codes only außerhalb_Gerade_1 is
                        ' reported; any other case logs an empty message.
                        Select Case _Geraden_Parallelenschnitt.InitStatus
                            Case Formeln.Geradenschnitt.InitCodes.schleifender_Schnitt
                                ausgabe = "schleifender Schnitt"
                            Case Formeln.Geradenschnitt.InitCodes.kein_Schnitt_möglich
                                ausgabe = "kein Schnitt möglich"
                        End Select
                        If ausgabe = "" Then
                            Select Case _Geraden_Parallelenschnitt.Status
                                Case Formeln.Geradenschnitt.StatusCodes.außerhalb_Gerade_1
                                    ausgabe = "Schnittpunkt außerhalb"
                            End Select
                        End If

                        _Fehler_Log.Add(New Messwerte_Log_Eintrag(Berechnung_zum_Bearbeiten,
                                                                  berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1),
                                                                  ausgabe,
                                                                  _Aktueller_Meßstapelname,
                                                                  _Aktuelle_Berechnung_Index))


                    End If
                End If
            Next
        End If
        ' Commits all global point updates made during this calculation together.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub

#End Region

End Class
