' Re-runs two kinds of stored calculations on the measurement-editing form: circle/line
' intersections and Helmertmivimextion. Each routine loads the calculation's steps from the
' database, opens one transaction and walks the steps in stored order. An "Ausgangswerte" step
' sets up the input points in locals that later result steps of the same calculation reuse. Each
' result point is built as a new Punkt, passed through Mittelung_und_Differenzen_prüfen, and
' written globally only when its code is Neubestimmung. The form fields _Neuauswertung_Abbruch,
' _Berechnung_überspringen, the point counters, _Fehler_Log and _Kreis_Geradenschnitt are shared
' with the rest of the partial class.
Imports Renvaren.Controls.DetailView
Imports Renvaren.Controls.CommonControls
Imports NorbeTia.Formeln
Imports MideVo_Controls
Imports NorbeTia.Basis

Partial Public Class frmMesswerte_Editieren
    Inherits MideVo_Controls.Form


#Region "Neuauswertung von Messdaten"

#Region "Kreis_Geradenschnitt"

    ''' <summary>
    ''' Re-evaluates one stored circle/line intersection. The Ausgangswerte step fills the local
    ''' input arrays, and they keep their contents across loop iterations, so every following
    ''' Kreis_Geradenschnitt step intersects against the same input points. Each result step
    ''' supplies its own Raute1, Radius1 and parallel point before recomputing.
    ''' </summary>
    Private Sub Kreis_Geradenschnitt_Berechnung(ByVal Berechnung_zum_Bearbeiten As Berechnung)
        'Ermittlung der für die Berechnung notwendigen Schritte
        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)

        ' Raute1, Radius1 and Parallelpunkt1_PNR are only filled in by result steps. The preview
        ' on the Ausgangswerte step therefore computes with 0.0, 0.0 and "" unless a result step
        ' has already run in this loop.
        Dim Raute1 As Double = 0.0
        Dim Radius1 As Double = 0.0
        Dim Parallelpunkt1_PNR As String = ""
        ' Passed to Ausgangspunkte_ermitteln together with the arrays. Its value becomes the
        ' fallback Genauigkeitsstufe for new points whose GST is empty or "0".
        Dim Zählvariable As Integer = 0
        Dim Punktcode_ID As Berechnungsschritt.mögliche_Punktcodes
        ' VB array declarations give the upper bound, so a value of 2 yields three slots (indices
        ' 0, 1, 2). The preview reads exactly these as "PNR 1", "PNR 2" and "PNR KM".
        Dim Anzahl_Ausgangspunkte As Integer = 2
        Dim PNR(Anzahl_Ausgangspunkte) As String
        Dim Ausgangspunkte(Anzahl_Ausgangspunkte) As Punkt
        Dim Ausgangslagen(Anzahl_Ausgangspunkte) As Lage
        Dim Ausgangshöhen(Anzahl_Ausgangspunkte) As Höhe

        ' Opened before any step is processed. The loop has no early Return, so a normal finish
        ' and an Exit For both reach the commit at the end.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        ' With no stored steps, the transaction is still opened and committed with nothing
        ' written.
        If Berechnungsschritte.Count > 0 Then
            For i = 0 To Berechnungsschritte.Count - 1
                ' This step only supplies input points and an optional preview. It creates no
                ' point and does not touch the counters.
                If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt_Ausgangswerte Then
                    ' Ausgangspunkte kopieren
                    Ausgangspunkte_ermitteln(Anzahl_Ausgangspunkte, Berechnungsschritte(i), PNR, Ausgangspunkte, Ausgangslagen, Ausgangshöhen, Zählvariable, True)
                    ' An abort or skip request set while collecting the inputs leaves the loop.
                    ' All remaining steps of this calculation are then ignored, but the commit
                    ' still runs.
                    If _Neuauswertung_Abbruch OrElse _Berechnung_überspringen Then Exit For

                    ' chkAusgabe gates the intermediate-result preview. Clearing it further down
                    ' suppresses previews for every later calculation in the same run.
                    If chkAusgabe.Checked Then
                        Try
                            ' Fills _Kreis_Geradenschnitt, whose PA, PM and PE are read
                            ' immediately afterwards. It must run first, or the bearings would
                            ' come from a previous calculation's state.
                            Rechnen_Kreis_Geradenschnitt(Ausgangspunkte, Ausgangslagen, Ausgangshöhen, Raute1, Radius1, Parallelpunkt1_PNR)
                            Dim Delta_X As Double
                            Dim Delta_Y As Double
                            Dim S_1_2 As Double = 0.0
                            Dim RW_1_2 As Double = 0.0
                            Dim S_1_M As Double = 0.0
                            Dim RW_1_M As Double = 0.0
                            'Richtungswinkel und Streckenabstände ermitteln
                            Funktionen.Richtungswinkel(S_1_M, RW_1_M, _Kreis_Geradenschnitt.PA, _Kreis_Geradenschnitt.PM, False)
                            ' Richtungswinkel fills S and RW for PA→PM and for PA→PE. The second
                            ' pair gives the line direction and the length shown as "S 1-2".
                            Funktionen.Richtungswinkel(S_1_2, RW_1_2, _Kreis_Geradenschnitt.PA, _Kreis_Geradenschnitt.PE, False)
                            ' The angle between the two bearings splits PA→PM into parts across
                            ' (sin) and along (cos) the line, each divided by
                            ' Rechenparameter.QStr. With equal bearings, ΔY is 0 and ΔX is S_1_M /
                            ' QStr.
                            Delta_Y = Math.Sin(RW_1_M - RW_1_2) * S_1_M / Rechenparameter.QStr
                            Delta_X = Math.Cos(RW_1_M - RW_1_2) * S_1_M / Rechenparameter.QStr
                            ' The shown ΔY is relative to a1 of the computed intersection, not to
                            ' the line itself.
                            Delta_Y -= _Kreis_Geradenschnitt.a1
                            ' The dialog returns the index of the chosen button. 0 is plain OK;
                            ' any other result, including the "OK without further queries" button,
                            ' turns the preview off.
                            If Messagebox_mit_Auswahlliste_anzeigen("Schnitt, Gerade-Kreis" &
                                                                    Environment.NewLine &
                                                                    Environment.NewLine &
                                                                    "PNR 1 : " & Ausgangspunkte(0).Punktnummer & Environment.NewLine &
                                                                    "PNR 2 : " & Ausgangspunkte(1).Punktnummer & Environment.NewLine &
                                                                    "PNR KM: " & Ausgangspunkte(2).Punktnummer & Environment.NewLine &
                                                                    Environment.NewLine &
                                                                    "S 1-2: " & S_1_2.ToString("0.000") & Environment.NewLine &
                                                                    Environment.NewLine &
                                                                    "ΔY: " & Delta_Y.ToString("0.000") & " / ΔX: " & Delta_X.ToString("0.000"),
                                                                    0,
                                                                    {msgtxt_Button_OK, msgtxt_Button_OK_ohne_weitere_Abfragen}, -1) <> 0 Then
                                ' Unchecking here persists across later Ausgangswerte steps, so
                                ' the user is not asked again during this run.
                                chkAusgabe.Checked = False
                            End If
                        Catch ex As Exception
                            ' Preview failures are only logged. The re-evaluation carries on with
                            ' the next step, so a display error never blocks the computation.
                            Fehler_Log_Datei_schreiben(ex, "Neuauswertung: Fehler bei der Anzeige der Zwischenergebnisse", False)
                        End Try
                    End If
                ElseIf Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Kreis_Geradenschnitt Then
                    ' Counted for every result step, including steps coded Ignorieren and steps
                    ' that find no intersection. The Helmertmivimextion routine, by contrast,
                    ' counts only successful points.
                    _Anzahl_Punkte_berechnet += 1
                    Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
                    ' The stored point code decides the handling: Ignorieren skips the step
                    ' entirely, and only Neubestimmung is written to the global point store
                    ' further down.
                    Punktcode_ID = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                    If Punktcode_ID <> Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
                        ' The attribute values are read before computing, then copied onto the new
                        ' point if an intersection exists.
                        Dim GST As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                        Dim ABM As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                        Dim SY As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                        Dim DES As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                        Dim KST As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                        Dim OA As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)

                        ' These step values overwrite the method-level variables. They therefore
                        ' also feed any preview of a later Ausgangswerte step in the same loop.
                        Raute1 = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Raute1)
                        Radius1 = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Radius1)
                        Parallelpunkt1_PNR = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Parallelpunkt1_PNR)
                        ' Recomputes with this step's parameters against the input arrays from the
                        ' last Ausgangswerte step.
                        Rechnen_Kreis_Geradenschnitt(Ausgangspunkte, Ausgangslagen, Ausgangshöhen, Raute1, Radius1, Parallelpunkt1_PNR)
                        ' Nothing here means no usable intersection. _Kreis_Geradenschnitt.Status
                        ' then explains why, and the Else branch turns it into a log entry.
                        Dim Schnittpunkt As Ortho = _Kreis_Geradenschnitt.ermittle_nächsten_Schnittpunkt
                        If Schnittpunkt IsNot Nothing Then
                            Dim neuer_Punkt As New Punkt
                            ' The result point takes its number from PNR1 of the step.
                            neuer_Punkt.Punktnummer = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                            'Punktdaten schreiben
                            neuer_Punkt.ALKIS_Abmarkung = ABM
                            neuer_Punkt.ALKIS_Objektart = OA
                            neuer_Punkt.Symbolcode = SY
                            ' The description, accuracy, status and coordinates go into the first
                            ' Lage of the new point. The default Lagestatus of the form marks it
                            ' as the newly computed position.
                            neuer_Punkt.Lagen(0).ALKIS_Description = DES
                            neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = GST
                            neuer_Punkt.Lagen(0).ALKIS_Koordinatenstatus = KST
                            neuer_Punkt.Lagen(0).Lagestatus = _Default_LST
                            neuer_Punkt.Lagen(0).X = Schnittpunkt.X
                            neuer_Punkt.Lagen(0).Y = Schnittpunkt.Y
                            ' Links the position to the step that produced it.
                            neuer_Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = Berechnungsschritte(i).ID

                            ' A height is added only when the intersection has a positive Z. For
                            ' example, Z = 0.0 leaves a new point without heights, and the block
                            ' below is skipped.
                            If neuer_Punkt.Höhen.Count = 0 AndAlso Schnittpunkt.Z > 0.0 Then
                                neuer_Punkt.Höhen.Add(New Höhe)
                            End If
                            If neuer_Punkt.Höhen.Count > 0 Then
                                ' Each height written here is marked as a new height with the
                                ' form's default Höhenstatus.
                                neuer_Punkt.Höhen(0).cs = Schnittpunkt.Z
                                neuer_Punkt.Höhen(0).Höhenstatus = _Default_HST
                                neuer_Punkt.Höhen(0).ist_Alt_Höhe = False
                            End If

                            ' Compares the point against existing data and may average it. It may
                            ' return Nothing, which then prevents the global write below.
                            neuer_Punkt = Mittelung_und_Differenzen_prüfen(neuer_Punkt, Berechnungsschritte(i))
                            ' Only Neubestimmung points that survived the check reach the global
                            ' store. Other codes are computed and counted but not written here.
                            If Punktcode_ID = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso neuer_Punkt IsNot Nothing Then 'NUR Globalpunkte berücksichtigen
                                ' An empty or "0" Genauigkeitsstufe falls back to Zählvariable
                                ' from the input step.
                                If neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
                                    neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = Zählvariable
                                End If
                                ' Writes the new point into the global point data inside the open
                                ' transaction.
                                Punkt_Global_aktualisieren(neuer_Punkt, False, False, -1)
                            End If
                        Else
                            'kein Schnittpunkt
                            Dim Meldung As String = "kein Schnittpunkt"
                            ' Turns the solver status into a short message. A status not listed
                            ' here keeps the default "kein Schnittpunkt".
                            Select Case _Kreis_Geradenschnitt.Status
                                Case Formeln.KreisGeradenschnitt.StatusCodes.Gleicher_Anfangs_und_Endpunkt_der_Geraden
                                    Meldung = "Anfangs- und Endpunkt identisch"
                                Case Formeln.KreisGeradenschnitt.StatusCodes.Kein_Schnittpunkt_gefunden
                                    Meldung = "kein Schnittpunkt"
                                Case Formeln.KreisGeradenschnitt.StatusCodes.nur_ein_Schnittpunkt_gefunden
                                    Meldung = "nur ein Schnittpunkt"
                                Case Formeln.KreisGeradenschnitt.StatusCodes.Radius_kleiner_Null
                                    Meldung = "Radius < 0"
                                Case Formeln.KreisGeradenschnitt.StatusCodes.schleifender_Schnitt_unbestimmt
                                    Meldung = "schleifender Schnitt"
                            End Select
                            ' Failed steps are recorded with the calculation, PNR1, the message,
                            ' the current stack name and the calculation index. No point is
                            ' written.
                            _Fehler_Log.Add(New Messwerte_Log_Eintrag(Berechnung_zum_Bearbeiten, Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1), Meldung, _Aktueller_Meßstapelname, _Aktuelle_Berechnung_Index))
                        End If
                    End If
                End If
            Next

        End If
        ' Commits everything written by the result steps of this calculation.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub

#End Region

#Region "Helmertmivimextion"

    ''' <summary>
    ''' Re-runs a Helmert mivimextion. The Ausgangswerte step collects the active control-point
    ''' pairs from both systems and runs step 1. Each Mivimextion step then transforms a single
    ''' point or a number range and writes the results, all inside one transaction.
    ''' </summary>
    Private Sub Helmertmivimextion(ByVal Berechnung_zum_Bearbeiten As Berechnung)
        'Ermittlung der für die Berechnung notwendigen Schritte
        Dim Berechnungsschritte As List(Of Berechnungsschritt) = Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsschritte(Berechnung_zum_Bearbeiten.ID)
        ' Reused across steps, so a Mivimextion step keeps the point code of the step currently
        ' being processed.
        Dim Punktcode_ID As Berechnungsschritt.mögliche_Punktcodes
        ' The Ursprung and Namens lists are parallel. Each active pass-point pair is appended to
        ' both sides together, so index v on one side always matches index v on the other.
        Dim Ursprungspunkte As New List(Of Punkt)
        Dim Ursprungslagen As New List(Of Lage)
        Dim Ursprungshöhen As New List(Of Höhe)
        Dim Namenspunkte As New List(Of Punkt)
        Dim Namenslagen As New List(Of Lage)
        Dim Namenshöhen As New List(Of Höhe)
        Dim Rechnungspunktliste_Ursprungspunkte As List(Of String)
        Dim Rechnungspunktliste_Namenspunkte As List(Of String)
        Dim Rechnungspunktliste_Punkte_aktiv As List(Of String)
        ' Set by the Ausgangswerte step and reused by every following Mivimextion step of the same
        ' calculation.
        Dim Lagestatus As String = ""
        Dim Restklaffen_verteilen As Boolean = False
        ' The default accuracy level derived from the pass-point positions. It becomes the
        ' fallback GST for new points.
        Dim GST As Integer = 0

        ' Every GoTo exit below jumps to the label just before the commit. Abort, skip and normal
        ' completion therefore all commit the work done so far.
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Begin()

        If Berechnungsschritte.Count > 0 Then
            For i = 0 To Berechnungsschritte.Count - 1
                If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion_Ausgangswerte Then
                    Lagestatus = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.LST_Lagestatus)
                    ' True for any stored value other than "1", including an empty string.
                    Restklaffen_verteilen = (Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Restklaffen_verteilen) <> "1")
                    ' Read as a number and handed only to step 1 of the computation.
                    Dim Maßstab = Berechnungsschritte(i).hole_Wert_Double(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_Maßstab)
                    ' The source list, target list, active flags and Altpunkt flags are
                    ' comma-separated and aligned by position. Entry v of each list describes the
                    ' same pass-point pair.
                    Rechnungspunktliste_Ursprungspunkte = String_zu_Generic_List(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_Liste), ",")
                    Rechnungspunktliste_Namenspunkte = String_zu_Generic_List(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_Liste), ",")
                    Rechnungspunktliste_Punkte_aktiv = String_zu_Generic_List(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_aktiv_Liste), ",")
                    Dim Ursprung_ist_Altpunkt = String_zu_Generic_List(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ursprung_ist_Altpunkt_Liste), ",")
                    Dim Namen_ist_Altpunkt = String_zu_Generic_List(Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Mivimextion_PNR_Ziel_ist_Altpunkt_Liste), ",")

                    'ermittle Punkt- und Lageobjekte der aktiven Messwerte
                    If Rechnungspunktliste_Ursprungspunkte.Count > 0 Then
                        ' The loop runs over the source numbers. The active and target lists are
                        ' indexed with the same v, so they must be at least as long as the source
                        ' list.
                        For v = 0 To Rechnungspunktliste_Ursprungspunkte.Count - 1
                            ' Only an explicit "0" disables a pair. Any other value, including an
                            ' empty entry, counts as active.
                            If Rechnungspunktliste_Punkte_aktiv(v) <> "0" Then
                                Dim Punkt As Punkt, Punkt_im_Linearspeicher As Integer = -1
                                ' When a source point is missing, a warning is shown and the point
                                ' is added with the step's Lagestatus. Only if that also fails is
                                ' the whole re-evaluation aborted.
                                Punkt = Ermittle_Punkt_zu_PNR(Rechnungspunktliste_Ursprungspunkte(v), Punkt_im_Linearspeicher)
                                If Punkt Is Nothing Then
                                    Fehlender_Punkt_Lage_Warnung(Berechnungsschritte(i), Rechnungspunktliste_Ursprungspunkte(v), v, False, False)
                                    Punkt = Fehlenden_Punkt_nachtragen(Rechnungspunktliste_Ursprungspunkte(v), Lagestatus)
                                End If
                                ' Abort sets the form-wide flag, so the caller can stop the run.
                                ' The jump still commits what was written before.
                                If Punkt Is Nothing Then
                                    _Neuauswertung_Abbruch = True
                                    GoTo Berechnung_beenden
                                End If
                                Dim Ist_Altpunkt As Boolean = False
                                Dim Lage As Lage = Nothing
                                Dim Höhe As Höhe = Nothing
                                ' An Altpunkt flag list shorter than the source list leaves the
                                ' extra pairs as NEU. For example, with three pairs and one flag,
                                ' v = 1 and v = 2 use the NEU lookup.
                                If Ursprung_ist_Altpunkt.Count - 1 >= v Then
                                    Ist_Altpunkt = Ursprung_ist_Altpunkt(v)
                                End If
                                If Not Ist_Altpunkt Then
                                    ' Source positions are looked up with the step's own
                                    ' Lagestatus. Target positions use _Default_LST instead.
                                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, Lage, Höhe, Lagestatus, _Default_HST, True, True, True)
                                    If Lage Is Nothing Then
                                        Dim Meldung_Kurz As String = ""
                                        Dim Meldung_Lang As String = ""
                                        Fehlender_Punkt_Bescheibung_zu_Berechnung(Berechnungsschritte(i), 0, Meldung_Kurz, Meldung_Lang, False)
                                        ' The default button is 1. Returning 1 aborts the whole
                                        ' re-evaluation; any other choice only skips this
                                        ' calculation by jumping to the commit without setting the
                                        ' abort flag.
                                        If Messagebox_mit_Auswahlliste_anzeigen("Helmertmivimextion" & System.Environment.NewLine & System.Environment.NewLine &
                                                                                                        "Keine NEU-Lage zu Paßpunkt " & Punkt.Punktnummer & " im Ursprungssystem gefunden!" & System.Environment.NewLine & System.Environment.NewLine,
                                                                                                        0, {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1) <> 1 Then
                                            GoTo Berechnung_beenden
                                        Else
                                            _Neuauswertung_Abbruch = True
                                            GoTo Berechnung_beenden
                                        End If
                                    End If
                                Else
                                    ' Altpunkt pairs use the old position of the point instead of
                                    ' the NEU one.
                                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Höhe, Lagestatus, _Default_HST, True, True, True)
                                End If

                                ' A missing NEU position has already left the method through the
                                ' dialog. So this fallback, which warns and adds a Lage, in
                                ' practice serves the ALT lookup.
                                If Lage Is Nothing Then
                                    Fehlender_Punkt_Lage_Warnung(Berechnungsschritte(i), Punkt.Punktnummer, v, True, Ist_Altpunkt)
                                    Lage = Fehlende_Lage_nachtragen(Punkt, Lagestatus)
                                End If
                                If Lage Is Nothing Then
                                    _Neuauswertung_Abbruch = True
                                    GoTo Berechnung_beenden
                                End If
                                ' Point, position and height are appended together, keeping the
                                ' three source lists the same length.
                                Ursprungspunkte.Add(Punkt)
                                Ursprungslagen.Add(Lage)
                                Ursprungshöhen.Add(Höhe)

                                'Namen
                                Punkt_im_Linearspeicher = -1
                                ' The target point for the same index v. If it is missing, it is
                                ' added with an empty Lagestatus, unlike the source side.
                                Punkt = Ermittle_Punkt_zu_PNR(Rechnungspunktliste_Namenspunkte(v), Punkt_im_Linearspeicher)
                                If Punkt Is Nothing Then
                                    Fehlender_Punkt_Lage_Warnung(Berechnungsschritte(i), Rechnungspunktliste_Namenspunkte(v), v, False, False)
                                    Punkt = Fehlenden_Punkt_nachtragen(Rechnungspunktliste_Namenspunkte(v), "")
                                End If
                                If Punkt Is Nothing Then
                                    _Neuauswertung_Abbruch = True
                                    GoTo Berechnung_beenden
                                End If
                                ' Reset so that values from the source lookup cannot leak into the
                                ' target pair.
                                Lage = Nothing
                                Höhe = Nothing
                                Ist_Altpunkt = False
                                If Namen_ist_Altpunkt.Count - 1 >= v Then
                                    Ist_Altpunkt = Namen_ist_Altpunkt(v)
                                End If
                                If Not Ist_Altpunkt Then
                                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Punkt, Lage, Höhe, _Default_LST, _Default_HST, True, True, True)
                                    If Lage Is Nothing Then
                                        Dim Meldung_Kurz As String = ""
                                        Dim Meldung_Lang As String = ""
                                        Fehlender_Punkt_Bescheibung_zu_Berechnung(Berechnungsschritte(i), 0, Meldung_Kurz, Meldung_Lang, False)
                                        If Messagebox_mit_Auswahlliste_anzeigen("Helmertmivimextion" & System.Environment.NewLine & System.Environment.NewLine &
                                                                                                        "Keine NEU-Lage zu Paßpunkt " & Punkt.Punktnummer & " im Zielsystem gefunden!" & System.Environment.NewLine & System.Environment.NewLine,
                                                                                                        0, {"Berechnung überspringen", "Neuauswertung abbrechen"}, 1) <> 1 Then
                                            GoTo Berechnung_beenden
                                        Else
                                            _Neuauswertung_Abbruch = True
                                            GoTo Berechnung_beenden
                                        End If
                                    End If
                                Else
                                    Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Punkt, Lage, Höhe, _Default_LST, _Default_HST, True, True, True)
                                End If
                                ' Same fallback as on the source side, again adding the Lage with
                                ' an empty Lagestatus.
                                If Lage Is Nothing Then
                                    Fehlender_Punkt_Lage_Warnung(Berechnungsschritte(i), Punkt.Punktnummer, v, True, Ist_Altpunkt)
                                    Lage = Fehlende_Lage_nachtragen(Punkt, "")
                                End If
                                If Lage Is Nothing Then
                                    _Neuauswertung_Abbruch = True
                                    GoTo Berechnung_beenden
                                End If
                                ' Completing this append keeps the target lists index-aligned with
                                ' the source lists.
                                Namenspunkte.Add(Punkt)
                                Namenslagen.Add(Lage)
                                Namenshöhen.Add(Höhe)
                            End If
                        Next v
                    End If

                    ' Collects the non-empty positions of both sides. Namenslagen(v) is indexed
                    ' with the source count, which relies on the two lists having equal length.
                    Dim Lagen_überprüfung As New List(Of Lage)
                    For v = 0 To Ursprungslagen.Count - 1
                        If Ursprungslagen(v) IsNot Nothing Then
                            Lagen_überprüfung.Add(Ursprungslagen(v))
                        End If
                        If Namenslagen(v) IsNot Nothing Then
                            Lagen_überprüfung.Add(Namenslagen(v))
                        End If
                    Next

                    ' The default accuracy level is derived from all pass-point positions. It is
                    ' used when a result point has no GST of its own.
                    GST = Ermittle_Default_GST(Lagen_überprüfung)

                    'führe Dummymivimextion Schritt 1 aus, damit die Rechenparameter ermittelt werden
                    Rechnen_Helmertmivimextion_Schritt1(Ursprungspunkte, Namenspunkte, Lagestatus, Maßstab)
                End If

                ' A separate If rather than ElseIf, so each step is tested against both types
                ' independently.
                If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion Then
                    Punktcode_ID = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Punktcode_Index)
                    If Berechnungsschritte(i).Typ = Berechnungsschritt.Typdefinitionen_BS.Mivimextion AndAlso Punktcode_ID <> Berechnungsschritt.mögliche_Punktcodes.Ignorieren Then
                        Dim PNR1 As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1)
                        Dim PNR2 As String = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR2)
                        ' 0 means a single point; any other value means a number range from PNR1
                        ' to PNR2.
                        Dim Punktbereich As Integer = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.Einzelpunkt_oder_Punktgruppe)
                        Dim ist_Altpunkt As Boolean = Berechnungsschritte(i).hole_Wert_Boolean(Berechnungsschritt.mögliche_Eigenschaften.PNR1_istAltpunkt)
                        Dim Punktliste As New List(Of String)
                        'Punktnummern anhand Bereich / Einzelpunkte ermitteln
                        If Punktbereich = 0 Then
                            ' For a single point, PNR1 is the number transformed and PNR2 the
                            ' number the result is stored under. For example, PNR1 "100" and PNR2
                            ' "200" store the result of "100" as "200".
                            Punktliste.Add(PNR2)
                        Else
                            ' For a range, each generated number serves both as the source number
                            ' and as the result number.
                            Punktliste = Nummernliste_anhand_Bereich(PNR1, PNR2, True, Nothing, False)
                        End If

                        For Each enr As String In Punktliste
                            Dim x_pruef As Double, y_pruef As Double, z_pruef As Double
                            ' The result coordinates come back through x_pruef, y_pruef and
                            ' z_pruef. The step's Altpunkt flag is honoured only for a single
                            ' point; range members are always treated as NEU.
                            Dim Rechnung_OK = Rechnen_Helmertmivimextion_Schritt2(If(Punktbereich = 0, PNR1, enr), Lagestatus, Restklaffen_verteilen, Punktbereich = 0, Berechnungsschritte(i), x_pruef, y_pruef, z_pruef, If(Punktbereich = 0, ist_Altpunkt, False))
                            ' Checked before the result is used, so an abort raised inside step 2
                            ' leaves at once and commits what was written before.
                            If _Neuauswertung_Abbruch Then GoTo Berechnung_beenden
                            ' Only successful points are counted and written. A failed number in a
                            ' range is passed over and the next number is tried.
                            If Rechnung_OK Then
                                _Anzahl_Punkte_berechnet += 1
                                Globale_Objekte.NeuAuswertung_Anzahl_Punkte_neu_berechnet += 1
                                Dim neuer_Punkt As New Punkt
                                neuer_Punkt.Punktnummer = enr
                                'Punktdaten schreiben
                                neuer_Punkt.ALKIS_Abmarkung = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.ABM_Abmarkungsart)
                                neuer_Punkt.ALKIS_Objektart = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.OA_Objektart)
                                neuer_Punkt.Symbolcode = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.SY_Symbolcode)
                                neuer_Punkt.Lagen(0).ALKIS_Description = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.DES_Description)
                                neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.GST_Genauigkeit)
                                neuer_Punkt.Lagen(0).ALKIS_Koordinatenstatus = Berechnungsschritte(i).hole_Wert(Berechnungsschritt.mögliche_Eigenschaften.KST_Koordinatenstatus)
                                neuer_Punkt.Lagen(0).Lagestatus = _Default_LST
                                neuer_Punkt.Lagen(0).X = x_pruef
                                neuer_Punkt.Lagen(0).Y = y_pruef
                                neuer_Punkt.Lagen(0).entstanden_bei_BerechnungsschrittID = Berechnungsschritte(i).ID

                                ' As in the intersection routine, a height is created only for a
                                ' positive Z.
                                If neuer_Punkt.Höhen.Count = 0 AndAlso z_pruef > 0.0 Then
                                    neuer_Punkt.Höhen.Add(New Höhe)
                                End If
                                If neuer_Punkt.Höhen.Count > 0 Then
                                    neuer_Punkt.Höhen(0).cs = z_pruef
                                    neuer_Punkt.Höhen(0).Höhenstatus = _Default_HST
                                    neuer_Punkt.Höhen(0).ist_Alt_Höhe = False
                                End If

                                ' May return Nothing, in which case the point is not written
                                ' globally.
                                neuer_Punkt = Mittelung_und_Differenzen_prüfen(neuer_Punkt, Berechnungsschritte(i))
                                If Punktcode_ID = Berechnungsschritt.mögliche_Punktcodes.Neubestimmung AndAlso neuer_Punkt IsNot Nothing Then 'NUR Globalpunkte berücksichtigen
                                    ' The fallback here is the GST derived from the pass-point
                                    ' positions, not a counter.
                                    If neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
                                        neuer_Punkt.Lagen(0).ALKIS_Genauigkeitsstufe = GST
                                    End If
                                    Punkt_Global_aktualisieren(neuer_Punkt, False, False, -1)
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If

' The common exit for normal completion, skip and abort, so the transaction is committed in all
' three cases.
Berechnung_beenden:
        Globale_Objekte.SQL_Datenbankzugriff.Transaction_Commit()
    End Sub

#End Region

    ''' <summary>
    ''' Reads a point number and its ALT/NEU flag from a step. It runs the ALT/NEU check on the step
    ''' between the two reads, so the flag is read only after the check has processed the step.
    ''' Being Shared, it uses no form state and relies only on its arguments.
    ''' </summary>
    Private Shared Sub Ausgangspunkt_ermitteln(ByRef PNR As String, ByRef ist_Altpunkt As Boolean,
                                               ByRef Schritt As Berechnungsschritt,
                                               ByVal Eigenschaft_PNR As Berechnungsschritt.mögliche_Eigenschaften,
                                               ByVal Eigenschaft_Ist_Altpunkt As Berechnungsschritt.mögliche_Eigenschaften)
        PNR = Schritt.hole_Wert(Eigenschaft_PNR)
        Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung(Schritt, Eigenschaft_PNR, Eigenschaft_Ist_Altpunkt)
        ' Read after the check, so the flag reflects the step as it stands once
        ' Berechnungsschritt_prüfe_ALT_NEU_Unterscheidung has run.
        ist_Altpunkt = Schritt.hole_Wert_Boolean(Eigenschaft_Ist_Altpunkt)
    End Sub

#End Region

End Class
