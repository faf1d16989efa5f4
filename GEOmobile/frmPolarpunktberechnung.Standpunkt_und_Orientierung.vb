' Computes the station setup of a polar survey form. It averages the station height from height
' connection targets, turns a measured polar point into local coordinates, and derives a weighted
' mean orientation from position connection targets, together with their cross, distance and
' height deviations, for a confirmation dialog. Both averaging routines work either on the earlier
' points of a continued measurement or on the form's current polar points. Each observation has
' its eccentricities applied and then passes through ZweiteLage before use. The last mean
' orientation and whether it was rejected are kept in form fields, so the dialog is not shown
' again for an unchanged result. Further helpers convert a polar point into a Punkt for storage,
' mark page one as changed, and create the Berechnung record.
Imports MideVo_Controls
Imports MideVo_Controls.Funktionen
Imports NorbeTia.Basis.Punktnummernverwaltung
Imports NorbeTia.Basis.Objektartenkatalog
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.Formeln.Rechenparameter
Imports NorbeTia.Basis.Globale_Objekte
Imports NorbeTia.GNSS
Imports MideVo_Controls.Funktionen.DoEvents
Imports Renvaren.Controls.DetailView
Imports NorbeTia.Basis.XML_Dokumentation
Imports System.Math
Imports MideVo_Controls.Globale_Objekte
Imports INIFileParser.Globale_Objekte

Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Unterfunktionen zum direkten Arbeiten mit dem DetailView"

    ''' <summary>
    ''' Averages the station ground height over every Anschluss_Z and Anschluss_YXZ target that has
    ''' S/R/Z readings and a known height. Returns Double.MinValue when no target qualifies. The
    ''' ByRef flag is only ever set to True and is left untouched otherwise.
    ''' </summary>
    Public Function Berechne_Standpunkthöhe_aus_Anschlusszielen(Optional ByRef Höhenanschlussziele_vorhanden As Boolean = False,
                                                               Optional Trafo_nur_aktive_Passpunkte_berücksichtigen As Boolean = False,
                                                               Optional ByVal Trafo_aktive_Passpunkte_Liste As List(Of String) = Nothing) As Double

        ' Number of targets that contributed to the sum; it is the divisor of the average.
        Dim C1 As Integer = 0
        ' Double.MinValue marks "no contribution yet" and is replaced by 0 before the first
        ' addition.
        Dim Summe_Höhenübertragung As Double = Double.MinValue
        Dim Polarpunktliste_zu_berechnen As New List(Of Polarpunkt)

        ' Earlier points of a continued measurement take precedence, and for them the
        ' active-control-point filter is switched off.
        If chkFortgesetzteMessung.Checked AndAlso _Fortgesetzte_Messung_vorherige_Punkte.Count > 0 Then
            Polarpunktliste_zu_berechnen.AddRange(_Fortgesetzte_Messung_vorherige_Punkte)
            Trafo_nur_aktive_Passpunkte_berücksichtigen = False
        Else
            Polarpunktliste_zu_berechnen.AddRange(_Polarpunkte)
        End If

        ' With filtering requested but no list passed in, the form's active transformation list is
        ' used.
        If Trafo_nur_aktive_Passpunkte_berücksichtigen AndAlso Trafo_aktive_Passpunkte_Liste Is Nothing Then
            Trafo_aktive_Passpunkte_Liste = _Trafo_PNR_Liste_Aktiv
        End If
        ' Position in the active list, advanced once per height target and only while filtering is
        ' in effect.
        Dim Passpunkt_nach_Gruppen As Integer = -1

        For I As Integer = 0 To Polarpunktliste_zu_berechnen.Count - 1
            If Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z OrElse Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Then

                If Trafo_nur_aktive_Passpunkte_berücksichtigen AndAlso Trafo_aktive_Passpunkte_Liste IsNot Nothing AndAlso Trafo_aktive_Passpunkte_Liste.Count > 0 Then
                    Passpunkt_nach_Gruppen += 1
                    ' Targets beyond the end of the active list are not filtered and are always
                    ' used.
                    If Passpunkt_nach_Gruppen <= Trafo_aktive_Passpunkte_Liste.Count - 1 Then
                        ' Only "1" or "true" (case-insensitive, trimmed) keeps the target; any
                        ' other entry jumps past it to the next loop pass.
                        Select Case Trafo_aktive_Passpunkte_Liste(Passpunkt_nach_Gruppen).ToLower.Trim
                            Case "1", "true" 'Passpunkt ist aktiv
                            Case Else
                                GoTo Punkt_überspringen
                        End Select
                    End If
                End If

                If Polarpunktliste_zu_berechnen(I).Messdaten_SRZ_vorhanden Then
                    ' A height given in the remark (anything other than Double.MinValue) overrides
                    ' the stored point height.
                    Dim HPP As Double = HP_aus_Bemerkung(Polarpunktliste_zu_berechnen(I).Bemerkung)
                    Dim Ziel_Punkt As Punkt = Nothing
                    If Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex <> Berechnungsschritt.mögliche_Punktcodes.Lagestandpunkt Then
                        Ziel_Punkt = Ermittle_Punkt_zu_PNR(Polarpunktliste_zu_berechnen(I).PNR, -1)
                    End If
                    If Ziel_Punkt IsNot Nothing OrElse HPP <> Double.MinValue Then
                        Dim H As Höhe = Nothing
                        ' The stored height is looked up only when the remark gives none, using
                        ' either the current or the ALT coordinates as the target requests.
                        If HPP = Double.MinValue Then

                            If Polarpunktliste_zu_berechnen(I).Ziel_ALT_Koordinaten = False Then
                                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(Ziel_Punkt, Nothing, H, "", "", True, False, True)
                            Else
                                Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Ziel_Punkt, Nothing, H, "", "", True, False, True)
                            End If
                        End If

                        If H IsNot Nothing OrElse HPP <> Double.MinValue Then

                            Dim S As Double = Polarpunktliste_zu_berechnen(I).Messdaten.S
                            Dim R As Double = Gradmaß_zu_Bogenmaß(Polarpunktliste_zu_berechnen(I).Messdaten.R)
                            Dim Z As Double = Gradmaß_zu_Bogenmaß(Polarpunktliste_zu_berechnen(I).Messdaten.Z)
                            ' Eccentricities must be applied to the raw radian values before
                            ' ZweiteLage adjusts R and Z.
                            Call Polarpunkt_Exzentren_anbringen(Polarpunktliste_zu_berechnen(I), S, R, Z)

                            Call ZweiteLage(R, Z)

                            Dim ZH As Double = 0
                            If H IsNot Nothing Then
                                ZH = H.cs
                            End If

                            If HPP <> Double.MinValue Then
                                ZH = HPP
                            End If

                            ' Station height = target height + reflector height − slope distance ×
                            ' cos(zenith) − instrument height. Example: 100.000 + 1.500 − 2.000 −
                            ' 1.600 = 97.900.
                            Dim DeltaH As Double = ZH + Polarpunktliste_zu_berechnen(I).Reflektorhöhe - (Cos(Z) * S) - txtInstrumentenhöhe.Value

                            If Summe_Höhenübertragung = Double.MinValue Then Summe_Höhenübertragung = 0
                            Summe_Höhenübertragung += DeltaH
                            C1 += 1
                        End If
                    End If
                End If

            End If
Punkt_überspringen:
        Next I
        ' The temporary list is emptied and released once all targets have been read.
        Polarpunktliste_zu_berechnen.Clear()
        Polarpunktliste_zu_berechnen.TrimExcess()
        Polarpunktliste_zu_berechnen = Nothing
        If C1 > 0 Then
            ' Example: two targets giving 97.900 and 97.910 yield (195.810 / 2) = 97.905, rounded
            ' by fns.
            Berechne_Standpunkthöhe_aus_Anschlusszielen = fns(Summe_Höhenübertragung / C1)
            Höhenanschlussziele_vorhanden = True
        Else
            Berechne_Standpunkthöhe_aus_Anschlusszielen = Double.MinValue
        End If
    End Function

    ''' <summary>
    ''' Writes Y, X and Z of a polar point from its observations. The polar vector is placed either
    ''' on the given start coordinates or, when those are missing, on the local default origin. The
    ''' orientation is in the same angular unit as the observations, and Double.MinValue marks an
    ''' absent start coordinate.
    ''' </summary>
    Public Sub Berechne_örtliche_Koordinaten(ByRef PP As Polarpunkt,
                                             Optional ByVal X_Ausgangskoordinate As Double = Double.MinValue,
                                             Optional ByVal Y_Ausgangskoordinate As Double = Double.MinValue,
                                             Optional ByVal Z_Ausgangskoordinate As Double = Double.MinValue,
                                             Optional ByVal Koordinaten_runden As Boolean = True,
                                             Optional ByVal mittlere_Orientierung As Double = 0D,
                                             Optional ByVal Höhenberechnung_erzwingen As Boolean = False)
        Try
            ' Heights are computed when the form's height checkbox is ticked or when the caller
            ' forces it.
            Dim MitHÖhenberechnung As Boolean = If(chkMitHöhenberechnung.Checked, True, Höhenberechnung_erzwingen)
            Dim dY, dX, dZ, S, R, Z, h As Double
            ' Ordinary targets are reduced here directly; channel prisms are computed by their own
            ' routine from both observation sets.
            If PP.Punktcode_SelectedIndex <> Berechnungsschritt.mögliche_Punktcodes.Kanalprisma Then
                S = PP.Messdaten.S
                R = Gradmaß_zu_Bogenmaß(PP.Messdaten.R)
                Z = Gradmaß_zu_Bogenmaß(PP.Messdaten.Z)

                Call Polarpunkt_Exzentren_anbringen(PP, S, R, Z)

                Call ZweiteLage(R, Z)

                ' Adds the orientation to the measured direction. A single subtraction of 2π keeps
                ' one overrun within range.
                Dim r2 As Double = R + Gradmaß_zu_Bogenmaß(mittlere_Orientierung)
                If r2 > (2 * PI) Then r2 = r2 - (2 * PI)
                ' Horizontal distance = slope distance × sin(zenith), scaled by the
                ' Rechenparameter factor QStr.
                Dim SH As Double = Sin(Z) * S * Rechenparameter.QStr
                ' Y comes from the sine and X from the cosine of the oriented direction. Example
                ' with QStr = 1: S = 100, zenith 100 gon, direction 50 gon gives dY = dX = 70.711.
                dY = Sin(r2) * SH
                dX = Cos(r2) * SH
                If MitHÖhenberechnung Then dZ = Cos(Z) * S
            Else
                ' The routine returns dY, dX, dZ and the prism error h through its ByRef
                ' arguments, using the same orientation and the reflector height.
                Kanalprisma_berechne_Koordinaten_und_Fehler(PP.Messdaten.S,
                                                            PP.Messdaten.R,
                                                            PP.Messdaten.Z,
                                                            PP.Messdaten.S2,
                                                            PP.Messdaten.R2,
                                                            PP.Messdaten.Z2,
                                                            dY, dX, dZ, h, True, mittlere_Orientierung, PP.Reflektorhöhe)

                If _Bearbeiten_Modus AndAlso _Bearbeiten_Automatik_mit_Info Then
                    Dim Fehlertoleranz_für_Ausgabe As Double = CDbl(INI_Wert_lesen(INIWert.Kanal_Fehlertoleranz))
                    ' In editing mode with info enabled, a prism error at or above the tolerance
                    ' from the INI file triggers a prompt.
                    If Math.Abs(h) >= Fehlertoleranz_für_Ausgabe Then
                        If Messagebox_mit_Auswahlliste_anzeigen(
                                        "Kanalprisma PNR " & PP.PNR & System.Environment.NewLine & System.Environment.NewLine &
                                        "Prismenfehler UO: " & h.ToString("0.000"),
                                        0,
                                        New String() {frmMesswerte_Editieren.msgtxt_Button_OK,
                                        frmMesswerte_Editieren.msgtxt_Button_OK_ohne_weitere_Abfragen},
                                        -1) <> 0 Then
                            ' Any choice other than the first button switches off further info
                            ' prompts for the rest of the edit.
                            _Bearbeiten_Automatik_mit_Info = False
                        End If
                    End If
                End If
            End If
            Dim Instrumentenhöhe As Double = txtInstrumentenhöhe.Value
            ' If either horizontal start coordinate is missing, the local origin Y = 1000, X =
            ' 5000 is used.
            If X_Ausgangskoordinate = Double.MinValue OrElse Y_Ausgangskoordinate = Double.MinValue Then
                PP.Y_Koordinate = 1000.0# + dY
                PP.X_Koordinate = 5000.0# + dX
            Else
                PP.Y_Koordinate = Y_Ausgangskoordinate + dY
                PP.X_Koordinate = X_Ausgangskoordinate + dX
            End If
            If MitHÖhenberechnung Then
                If Z_Ausgangskoordinate = Double.MinValue Then
                    ' Ground height = start height (default 100) + instrument height + height
                    ' difference − reflector height.
                    PP.Z_Koordinate = 100.0# + Instrumentenhöhe + dZ - PP.Reflektorhöhe
                Else
                    PP.Z_Koordinate = Z_Ausgangskoordinate + Instrumentenhöhe + dZ - PP.Reflektorhöhe
                End If

                If PP.Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Kanalprisma Then
                    ' For a channel prism the reflector height is added back, because the prism
                    ' routine already received it.
                    PP.Z_Koordinate += PP.Reflektorhöhe
                End If
            Else
                ' Without height computation the point gets Z = 0.
                PP.Z_Koordinate = 0.0#
            End If

            ' Rounding through fns happens last, so every derived value above stays unrounded.
            If Koordinaten_runden Then
                PP.X_Koordinate = fns(PP.X_Koordinate)
                PP.Y_Koordinate = fns(PP.Y_Koordinate)
                PP.Z_Koordinate = fns(PP.Z_Koordinate)
            End If
        Catch ex As Exception
            ' On an error the point can keep whichever coordinates were already written.
            Call Fehlerdialog(ex, "Fehler bei der Berechnung der örtlichen Koordinaten zu PNR " & PP.PNR & "!")
        End Try
    End Sub

    ''' <summary> Fehlerkontrolle für die Richtungsmittel; Bei genügend Pass/bzw Höhenpunkten: Berechnung der mittleren Orientierung und gegebenenfalls auch die mittlere Standpunkthöhe</summary>
    Private Function Berechne_mittlere_Orientierung() As Double
        ' Without a station position no orientation can be derived, and 0 is returned.
        If _Standpunkt_Lage Is Nothing Then Return 0D

        Dim mittlere_Orientierung As Double
        Dim mittlere_Höhe As Double
        Dim Anschlusshöhe As Double
        Dim S As Double
        Try
            Dim dY, dX As Double
            Dim Ziel_Polarpunkte As New List(Of Zielpunkt_Berechnung) 'Liste mit Zielpunktnummer, Rp-Einzelorientierungen und Orientierungs-Fehlerinfo
            Dim Ziele_ohne_Höhe As New List(Of Zielpunkt_Berechnung)

            'Erzeuge eine temporäre Liste
            Dim Polarpunktliste_zu_berechnen As New List(Of Polarpunkt)
            ' Unlike the height routine, this choice depends on a positive BerechnungID of the
            ' continued measurement rather than on the count of earlier points.
            If chkFortgesetzteMessung.Checked AndAlso _Fortgesetzte_Messung_BerechnungID > 0 Then
                Polarpunktliste_zu_berechnen.AddRange(_Fortgesetzte_Messung_vorherige_Punkte)
            Else
                Polarpunktliste_zu_berechnen.AddRange(_Polarpunkte)
            End If

            'Zähle verfügbare Zielpunkte
            Dim Zielpunkte As Integer = 0
            ' Only position targets (Anschluss_YX and Anschluss_YXZ) can orient the station.
            ' Height-only targets are not counted here.
            For I As Integer = 0 To Polarpunktliste_zu_berechnen.Count - 1
                Select Case Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex
                    Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                        Zielpunkte += 1
                End Select
            Next I

            ' With no position target, 0 is stored as the last mean and returned, and no dialog
            ' appears.
            If Zielpunkte < 1 Then
                _letzte_mittlere_Orientierung = mittlere_Orientierung
                Return mittlere_Orientierung
            End If

            'Berechne die Orientierung bei Zielpunkten (Lagestandpunkten uninteressant)
            For I As Integer = 0 To Polarpunktliste_zu_berechnen.Count - 1
                ' Entries with an empty number or the number "0" are ignored.
                If Polarpunktliste_zu_berechnen(I).PNR.Trim <> "" AndAlso Polarpunktliste_zu_berechnen(I).PNR.Trim <> "0" Then
                    Select Case Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                            Dim Anschluss_Punkt As Punkt = Ermittle_Punkt_zu_PNR(Polarpunktliste_zu_berechnen(I).PNR, -1)
                            Dim Lage As Lage = Nothing
                            Dim H As Höhe = Nothing
                            If Anschluss_Punkt IsNot Nothing Then
                                Dim Ziele As New Zielpunkt_Berechnung
                                Ziele.Polarpunkt_Objekt = Polarpunktliste_zu_berechnen(I)

                                ' Only targets with complete S/R/Z readings are evaluated, each
                                ' reduced the same way as in the other routines.
                                If Ziele.Polarpunkt_Objekt.Messdaten_SRZ_vorhanden Then
                                    Dim S2 As Double = Ziele.Polarpunkt_Objekt.Messdaten.S
                                    Dim R2 As Double = Gradmaß_zu_Bogenmaß(Ziele.Polarpunkt_Objekt.Messdaten.R)
                                    Dim Z2 As Double = Gradmaß_zu_Bogenmaß(Ziele.Polarpunkt_Objekt.Messdaten.Z)

                                    Call Polarpunkt_Exzentren_anbringen(Ziele.Polarpunkt_Objekt, S2, R2, Z2)

                                    Call ZweiteLage(R2, Z2)

                                    ' The stored position and height come from the NEU or ALT
                                    ' coordinates of the point, as the target requests.
                                    If Polarpunktliste_zu_berechnen(I).Ziel_ALT_Koordinaten = False Then
                                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(Anschluss_Punkt, Lage, H, "", "", True, True, True)
                                    Else
                                        Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(Anschluss_Punkt, Lage, H, "", "", True, True, True)
                                    End If

                                    Dim Höhe_aus_Bemerkung As Double = HP_aus_Bemerkung(Polarpunktliste_zu_berechnen(I).Bemerkung)

                                    ' A target enters the list if it has a position, a stored
                                    ' height or a height in its remark.
                                    If Lage IsNot Nothing OrElse H IsNot Nothing OrElse Höhe_aus_Bemerkung <> Double.MinValue Then
                                        Dim Höhendifferenz As Double

                                        If Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX OrElse Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Then

                                            If Lage IsNot Nothing Then
                                                ' Grid direction angle and distance from station to
                                                ' target, both from coordinates.
                                                Dim Pol1 As New Ortho(_Standpunkt_Lage.Y, _Standpunkt_Lage.X, 0D)
                                                Dim Pol2 As New Ortho(Lage.Y, Lage.X, 0D)
                                                Call Funktionen.Richtungswinkel(Ziele.Strecke_aus_Koordinaten, Ziele.Richtungswinkel_aus_Koordinaten, Pol1, Pol2, False)
                                                Ziele.Strecke_aus_Koordinaten = fns(Ziele.Strecke_aus_Koordinaten)

                                                dY = fns(Lage.Y - _Standpunkt_Lage.Y)
                                                dX = fns(Lage.X - _Standpunkt_Lage.X)

                                                ' The target entry's coordinates are set to the
                                                ' station plus the rounded coordinate differences.
                                                Polarpunktliste_zu_berechnen(I).Y_Koordinate = fns(_Standpunkt_Lage.Y + dY)
                                                Polarpunktliste_zu_berechnen(I).X_Koordinate = fns(_Standpunkt_Lage.X + dX)

                                                ' Single orientation = grid direction − measured
                                                ' direction, in gon, folded once into 0..400.
                                                ' Example: 10 − 20 = −10 becomes 390.
                                                Ziele.Orientierung = Bogenmaß_zu_Gradmaß(Ziele.Richtungswinkel_aus_Koordinaten - R2)
                                                Ziele.Richtungswinkel_aus_Koordinaten = Bogenmaß_zu_Gradmaß(Ziele.Richtungswinkel_aus_Koordinaten)
                                                If Ziele.Orientierung < 0 Then
                                                    Ziele.Orientierung += 400
                                                ElseIf Ziele.Orientierung > 400 Then
                                                    Ziele.Orientierung -= 400
                                                End If

                                            End If

                                        End If

                                        If chkMitHöhenberechnung.Checked Then
                                            If Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z OrElse Polarpunktliste_zu_berechnen(I).Punktcode_SelectedIndex = Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ Then

                                                ' Height targets without any height are recorded, so
                                                ' that the mean height and the height deviations
                                                ' leave them out.
                                                If H Is Nothing AndAlso Höhe_aus_Bemerkung = Double.MinValue Then
                                                    Ziele_ohne_Höhe.Add(Ziele)
                                                Else
                                                If H IsNot Nothing Then
                                                    Anschlusshöhe = H.cs
                                                End If

                                                ' A remark height again overrides the stored height.
                                                If Höhe_aus_Bemerkung <> Double.MinValue Then
                                                    Anschlusshöhe = Höhe_aus_Bemerkung
                                                End If

                                                ' Uses the same station-height formula as
                                                ' Berechne_Standpunkthöhe_aus_Anschlusszielen,
                                                ' stored rounded per target.
                                                Höhendifferenz = Anschlusshöhe + Polarpunktliste_zu_berechnen(I).Reflektorhöhe - (Cos(Z2) * S2) - txtInstrumentenhöhe.Value
                                                Ziele.Höhe = fns(Höhendifferenz)
                                                End If
                                            End If
                                        End If

                                        ' Every target that passed the check is kept, including
                                        ' those without height. They are needed for the dialog and
                                        ' the deviations.
                                        Ziel_Polarpunkte.Add(Ziele)
                                    End If

                                End If

                            End If
                    End Select
                End If
            Next I

            If Ziel_Polarpunkte.Count > 0 Then
                'Zuerst Zielerichtung der Zielpunkte herstellen
                Dim abbrechen As Boolean = False
                ' Iteration cap (target count + 3) stops the wrap correction from looping
                ' indefinitely.
                Dim abbrechen_C1 As Integer = 0
                Dim abbrechen_C2 As Integer = Ziel_Polarpunkte.Count + 3
                Dim Min_Richtung As Double
                Dim Max_Richtung As Double
                Dim Pos_kleinste_Richtung As Integer
                ' Handles the wrap at the zero direction: while the spread between the largest and
                ' smallest orientation exceeds 200 gon, 400 gon is added to the smallest. Example:
                ' 399.990 and 0.010 become 399.990 and 400.010.
                Do Until abbrechen
                    ' The smallest orientation starts at 400 gon and the largest at 0, so any real
                    ' value replaces them.
                    Min_Richtung = Bogenmaß_zu_Gradmaß(2 * PI)
                    Max_Richtung = 0

                    Pos_kleinste_Richtung = -1
                    abbrechen_C1 += 1

                    'Schritt 1: Kleinste Orientierung bei Anschlusspunkten suchen
                    For I As Integer = 0 To Ziel_Polarpunkte.Count - 1
                        Select Case Ziel_Polarpunkte(I).Polarpunkt_Objekt.Punktcode_SelectedIndex
                            Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ
                                If Ziel_Polarpunkte(I).Orientierung < Min_Richtung Then
                                    Min_Richtung = Ziel_Polarpunkte(I).Orientierung
                                    Pos_kleinste_Richtung = I
                                End If

                                If Ziel_Polarpunkte(I).Orientierung > Max_Richtung Then
                                    Max_Richtung = Ziel_Polarpunkte(I).Orientierung
                                End If
                        End Select
                    Next I

                    'Prüfung auf Probleme beim Nulldurchgang des Richtungswinkels
                    If Math.Abs(Max_Richtung - Min_Richtung) > Bogenmaß_zu_Gradmaß(PI) AndAlso Pos_kleinste_Richtung > -1 Then

                        If abbrechen_C1 < abbrechen_C2 Then
                            'Schritt 2: kleinste Orientierung um 400 gon erhöhen
                            Ziel_Polarpunkte(Pos_kleinste_Richtung).Orientierung += Bogenmaß_zu_Gradmaß(2 * PI)
                        Else
                            abbrechen = True
                        End If
                    Else
                        abbrechen = True
                    End If
                Loop

                Dim Gewicht As Double
                Dim Gewicht_Zähler As Double
                For I As Integer = 0 To Ziel_Polarpunkte.Count - 1
                    Select Case Ziel_Polarpunkte(I).Polarpunkt_Objekt.Punktcode_SelectedIndex
                        Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ

                            'Berechne mittlere Orientierung
                            If Ziel_Polarpunkte(I).Polarpunkt_Objekt.Messdaten.S > 0 Then
                                ' Weight is 1 per 100 m of coordinate distance when a distance was
                                ' measured, otherwise 1. Longer sights therefore count more.
                                Gewicht = 0.01 * Ziel_Polarpunkte(I).Strecke_aus_Koordinaten
                            Else
                                Gewicht = 1
                            End If

                            Gewicht_Zähler += Ziel_Polarpunkte(I).Orientierung * Gewicht
                            S += Gewicht
                    End Select
                Next I
                ' Weighted mean orientation. Example: 10.000 gon at 100 m and 10.004 gon at 300 m
                ' give (1×10.000 + 3×10.004) / 4 = 10.003.
                mittlere_Orientierung = Gewicht_Zähler / S

                'Berechne mittlere Standpunkthöhe
                Dim Höhenzähler As Integer = 0
                If chkMitHöhenberechnung.Checked Then
                    For I As Integer = 0 To Ziel_Polarpunkte.Count - 1
                        Select Case Ziel_Polarpunkte(I).Polarpunkt_Objekt.Punktcode_SelectedIndex
                            Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                                ' Mean station height over height targets that actually had a
                                ' height.
                                If Not Ziele_ohne_Höhe.Contains(Ziel_Polarpunkte(I)) Then
                                    mittlere_Höhe += Ziel_Polarpunkte(I).Höhe
                                    Höhenzähler += 1
                                End If
                        End Select
                    Next I
                    If Höhenzähler > 0 Then
                        mittlere_Höhe = mittlere_Höhe / Höhenzähler
                    End If
                End If

            End If

            'Quer-, Strecken- und Höhenabweichungen bei Anschlusspunkten bestimmen
            If Ziel_Polarpunkte.Count > 0 Then
                For I As Integer = 0 To Ziel_Polarpunkte.Count - 1
                    S = Ziel_Polarpunkte(I).Polarpunkt_Objekt.Messdaten.S
                    Dim R As Double = Gradmaß_zu_Bogenmaß(Ziel_Polarpunkte(I).Polarpunkt_Objekt.Messdaten.R)
                    Dim Z As Double = Gradmaß_zu_Bogenmaß(Ziel_Polarpunkte(I).Polarpunkt_Objekt.Messdaten.Z)
                    Call Polarpunkt_Exzentren_anbringen(Ziel_Polarpunkte(I).Polarpunkt_Objekt, S, R, Z)
                    Call ZweiteLage(R, Z)

                    ' Cross deviation = orientation difference converted to radians × distance.
                    ' Example: 0.001 gon at 200 m ≈ 0.003 m.
                    Ziel_Polarpunkte(I).dQx_Querabweichung = Gradmaß_zu_Bogenmaß(Ziel_Polarpunkte(I).Orientierung - mittlere_Orientierung) * Ziel_Polarpunkte(I).Strecke_aus_Koordinaten
                    ' Distance deviation compares the coordinate distance with the measured
                    ' horizontal distance S × sin(zenith).
                    Ziel_Polarpunkte(I).dSx_Streckenabweichung = Ziel_Polarpunkte(I).Strecke_aus_Koordinaten - S * Sin(Z)
                    If chkMitHöhenberechnung.Checked AndAlso Not Ziele_ohne_Höhe.Contains(Ziel_Polarpunkte(I)) Then
                        ' Height deviation = mean station height − the station height from this
                        ' target.
                        Ziel_Polarpunkte(I).dZx_Höhenabweichung = mittlere_Höhe - Ziel_Polarpunkte(I).Höhe
                    End If

                Next I

                Dim Dialog_Result As DialogResult = DialogResult.OK
                ' The dialog is considered outside editing mode, outside automatic mode, or in
                ' automatic mode with info enabled.
                If _Bearbeiten_Modus = False OrElse _Bearbeiten_Automatikmodus = False OrElse (_Bearbeiten_Automatikmodus = True AndAlso _Bearbeiten_Automatik_mit_Info = True) Then
                    ' An unchanged mean leaves the result at OK without asking again.
                    If mittlere_Orientierung <> _letzte_mittlere_Orientierung Then
                        ' A previously rejected mean is only offered again when neither automatic
                        ' mode nor a recalculation is running. Otherwise the result counts as
                        ' rejected.
                        If (_Bearbeiten_Automatikmodus = False AndAlso _Neuberechnung_läuft = False) OrElse _mittlere_Orientierung_verworfen = False Then

                            ' The dialog form is created on demand, filled with targets, station
                            ' number, mean orientation, a factor of 1 and mean height, and
                            ' disposed after closing.
                            If myfrmPolarPunktBerechnung_Orientierung Is Nothing Then myfrmPolarPunktBerechnung_Orientierung = New frmPolarpunktberechnung_Orientierung
                            myfrmPolarPunktBerechnung_Orientierung.Initialisiere_Werte(Ziel_Polarpunkte, _Standpunkt.Punktnummer, mittlere_Orientierung, 1.0# / 1.0#, mittlere_Höhe)
                            Dialog_Result = myfrmPolarPunktBerechnung_Orientierung.ShowDialog()
                            Form_Dispose_x86(myfrmPolarPunktBerechnung_Orientierung)
                        Else
                            Dialog_Result = DialogResult.Cancel
                        End If
                    End If
                End If

                ' On rejection 0 is returned and the last mean is reset to 0, so the next
                ' differing mean will prompt again.
                If Dialog_Result <> System.Windows.Forms.DialogResult.OK Then
                    _mittlere_Orientierung_verworfen = True
                    _letzte_mittlere_Orientierung = 0
                    Return 0
                Else
                    _mittlere_Orientierung_verworfen = False
                End If
            End If
            ' The accepted mean is remembered for the change check above.
            _letzte_mittlere_Orientierung = mittlere_Orientierung
            Return mittlere_Orientierung
        Catch ex As Exception
            ' The error dialog appears only once per form. After an error the previously accepted
            ' mean is returned.
            If _Fehler_mittlere_Orientierung_angezeigt = False Then
                Call Fehlerdialog(ex, "Fehler bei der Berechnung der mittleren Orientierung!")
                _Fehler_mittlere_Orientierung_angezeigt = True
            End If
        End Try
        Return _letzte_mittlere_Orientierung
    End Function

    ''' <summary>
    ''' Alt plus a key on any of the four buttons switches the DetailView tab instead of acting on
    ''' the button.
    ''' </summary>
    Private Sub cmdOK_KeyDown(sender As Object, e As KeyEventArgs) Handles cmdLöschen.KeyDown, cmdHinzu.KeyDown, cmdRechtsNeu.KeyDown, cmdLinksNeu.KeyDown

        If e.Alt Then
            e.Handled = True
            ' For letter keys KeyValue is the uppercase character code, so lowercasing gives the
            ' letter passed on for tab selection.
            Dim Taste As String = ChrW(e.KeyValue).ToString.ToLower
            Call Detailview_Reiter_per_Tastendruck_wechseln(DetailView1, Taste)

        End If

    End Sub

#End Region

#Region "Unterfunktionen für Übergabe an Protokollformular/ Berechnung/ Datenbank"

    ''' <summary>
    ''' Builds a new Punkt from a polar point: number, symbol, ALKIS attributes and coordinates are
    ''' written to the first position entry, plus a height when allowed. It is then merged with the
    ''' stored point of the same number, and a missing accuracy level is filled in afterwards.
    ''' </summary>
    Private Function Neupunkt_zu_MideVoPunkt(ByVal NP As Polarpunkt) As Punkt
        Dim P As New Punkt
        Dim createH As Boolean = True
        Dim SY As String = NP.SY
        ' A symbol code starting with "-" suppresses the height and loses its "-" prefix. A lone
        ' "-" becomes empty.
        If NP.SY IsNot Nothing AndAlso NP.SY.StartsWith("-") Then
            createH = False
            If SY.Length > 1 Then
                SY = SY.Substring(1)
            Else
                SY = String.Empty
            End If

        End If
        Try
            P.Punktnummer = NP.PNR
            P.Symbolcode = SY
            P.ALKIS_Abmarkung = NP.ABM
            P.Lagen(0).Lagestatus = NP.LST
            P.Lagen(0).ALKIS_Genauigkeitsstufe = NP.GST
            P.Lagen(0).ALKIS_Description = NP.DES

            P.Lagen(0).ALKIS_Koordinatenstatus = NP.KST

            P.Lagen(0).X = NP.X_Koordinate
            P.Lagen(0).Y = NP.Y_Koordinate
            P.Lagen(0).entstanden_bei_BerechnungsschrittID = NP.BerechnungsschrittID
            If createH Then
                ' A height entry is added when the Z value is positive or height computation is
                ' on. The height values are then copied into the first entry.
                If P.Höhen.Count = 0 AndAlso NP.Z_Koordinate > 0 Then

                    Call P.Höhen.Add(New Höhe)
                End If
                If P.Höhen.Count = 0 AndAlso chkMitHöhenberechnung.Checked Then

                    Call P.Höhen.Add(New Höhe)
                End If
                If P.Höhen.Count > 0 Then

                    P.Höhen(0).cs = NP.Z_Koordinate
                    P.Höhen(0).Höhenstatus = NP.HST
                    P.Höhen(0).entstanden_bei_BerechnungsschrittID = NP.BerechnungsschrittID
                End If
            End If
            ' Maps the selected object type index to the ALKIS object type stored on the point.
            P.ALKIS_Objektart = Objektart_OA_zu_ComboboxIndex(NP.OA_SelectedIndex)

            'zu NP-PNR aus Punktliste Ziel_Punkt_der_PNR_zugeordnet
            Call Neupunkt_zu_GEOINT_Punkt_Lagen_und_Höhen_Beibehalten(Ermittle_Punkt_zu_PNR(NP.PNR, -1), P, NP.LST, NP.HST)

            'Prüfe, ob eine Genauigkeitsstufe beim Standpunkt oder bei den Anschlusspunkten vorhanden ist
            Try
                ' After the merge with the stored point, an empty or "0" accuracy level is
                ' replaced by the highest positive numeric level found. It is only set when that
                ' level exceeds 0.
                If P.Lagen(0).ALKIS_Genauigkeitsstufe Is Nothing OrElse P.Lagen(0).ALKIS_Genauigkeitsstufe = "" OrElse P.Lagen(0).ALKIS_Genauigkeitsstufe = "0" Then
                    Dim Stufe As Integer = 0
                    'Standpunkt
                    If _Standpunkt_Lage IsNot Nothing AndAlso _Standpunkt_Lage.ALKIS_Genauigkeitsstufe IsNot Nothing AndAlso _Standpunkt_Lage.ALKIS_Genauigkeitsstufe <> String.Empty AndAlso IsNumeric(_Standpunkt_Lage.ALKIS_Genauigkeitsstufe) AndAlso CInt(_Standpunkt_Lage.ALKIS_Genauigkeitsstufe) > 0 AndAlso CDbl(_Standpunkt_Lage.ALKIS_Genauigkeitsstufe) > Stufe Then
                        ' The station position's level is the starting candidate.
                        Stufe = CInt(_Standpunkt_Lage.ALKIS_Genauigkeitsstufe)
                    End If
                    'Anschlusspunkte
                    If als_örtlichen_Standpunkt_berechnen_Prüfung() = False Then

                        ' Connection targets contribute only when the station is not to be
                        ' computed as a local station.
                        For N As Integer = 0 To _Polarpunkte.Count - 1
                            Select Case _Polarpunkte(N).Punktcode_SelectedIndex
                                Case Berechnungsschritt.mögliche_Punktcodes.Anschluss_YX, Berechnungsschritt.mögliche_Punktcodes.Anschluss_YXZ, Berechnungsschritt.mögliche_Punktcodes.Anschluss_Z
                                    Dim unzulässige_Genauigkeitsstufe As Boolean = True
                                    ' A target's own level is used when it is numeric, positive
                                    ' and higher than the best so far.
                                    If _Polarpunkte(N).GST IsNot Nothing AndAlso _Polarpunkte(N).GST <> String.Empty AndAlso IsNumeric(_Polarpunkte(N).GST) AndAlso CInt(_Polarpunkte(N).GST) > 0 AndAlso CDbl(_Polarpunkte(N).GST) > Stufe Then
                                        Stufe = CInt(_Polarpunkte(N).GST)
                                        unzulässige_Genauigkeitsstufe = False
                                    End If

                                    ' Otherwise the level of the target's stored position (ALT or
                                    ' NEU, as the target requests) may still raise the result.
                                    ' Example: station 2, a target with "3", and a target with ""
                                    ' stored at 4 give 4.
                                    If unzulässige_Genauigkeitsstufe Then
                                        Dim P_Alt As Punkt = Ermittle_Punkt_zu_PNR(_Polarpunkte(N).PNR, -1)
                                        If P_Alt IsNot Nothing Then
                                            Dim Lage As Lage = Nothing
                                            If _Polarpunkte(N).Ziel_ALT_Koordinaten Then
                                                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(P_Alt, Lage, Nothing, "", "", False, True, False)
                                            Else
                                                Call Punkt_Standard_Lage_und_Höhe_ermitteln_nur_NEU(P_Alt, Lage, Nothing, "", "", False, True, False)
                                            End If
                                            If Lage IsNot Nothing AndAlso Lage.ALKIS_Genauigkeitsstufe IsNot Nothing AndAlso Lage.ALKIS_Genauigkeitsstufe <> String.Empty AndAlso IsNumeric(Lage.ALKIS_Genauigkeitsstufe) AndAlso CInt(Lage.ALKIS_Genauigkeitsstufe) > 0 AndAlso CDbl(Lage.ALKIS_Genauigkeitsstufe) > Stufe Then
                                                Stufe = CInt(Lage.ALKIS_Genauigkeitsstufe)
                                            End If
                                        End If
                                    End If

                            End Select
                        Next N
                    End If
                    'Ergebnis
                    If Stufe <> Nothing Then P.Lagen(0).ALKIS_Genauigkeitsstufe = CStr(Stufe)
                End If
            Catch ex As Exception
                ' Failures while determining the level only break into an attached debugger; the
                ' point keeps its level.
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
            End Try
        Catch ex As Exception
            ' On a conversion error the partly filled point is still returned.
            Call Fehlerdialog(ex, "Fehler bei der internen Umwandlung von Polarpunkt zu NorbeTia - Punkt!")
        End Try
        Return P
    End Function

    ''' <summary>
    ''' Fields that only change stored page-one data mark the page as changed.
    ''' </summary>
    Private Sub Seite1_dirty() Handles txtBeobachter.Changed, txtBemerkungStandpunkt.Changed, txtSG_Sollwert_Y.Changed, txtSG_Sollwert_X.Changed, chkFortgesetzteMessung.Changed, txtSG_Punkt_A.Changed, txtSG_Punkt_E.Changed
        _Seite1_dirty = True
    End Sub

    ''' <summary>
    ''' Fields that affect coordinates or heights also request a recalculation.
    ''' </summary>
    Private Sub Seite1_dirty_und_neu_berechnen() Handles chkMitHöhenberechnung.Changed, txtInstrumentenhöhe.Changed, txtStandpunkthöhe.Changed, chkFreieStationierung.Changed, txtPNR_1.Changed
        _Seite1_dirty = True
        _Seite1_dirty_und_neu_berechnen = True
    End Sub

#End Region

#Region "Berechnung anlegen und Übergabe von Einzelwerten an Berechnung"

    Private Sub Berechnung_Anlegen()
        Try

            ' A Berechnung of type Ziele_erfassen is created and saved only once, and only for a
            ' positive measurement stack index.
            If _Berechnung_zum_Bearbeiten Is Nothing AndAlso MeßstapelIndex > 0 Then
                _Berechnung_zum_Bearbeiten = New Berechnung(MeßstapelIndex, Berechnung.Typdefinitionen.Ziele_erfassen)
                _Berechnung_zum_Bearbeiten.Speichern()
            End If
        Catch ex As Exception
            Call Fehlerdialog(ex, "Fehler beim Speichern der Berechnung!")
        End Try
    End Sub

#End Region

End Class
