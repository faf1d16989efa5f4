Imports NorbeTia.Basis.Math
Imports System

Namespace Formeln
Public NotInheritable Class Geradenschnitt
    Public PA1 As Ortho 'Punkt Anfang 1
    Public PE1 As Ortho 'Punkt Ende 1
    Public PA2 As Ortho 'Punkt Anfang 2
    Public PE2 As Ortho 'Punkt Ende 2
    Public Steigung1_m As Double 'Steigung der 1. Geraden
    Public Steigung2_n As Double
    Public Lot As Boolean 'Lotfälle, die extra Berechung brauchen
    Public StrG1 As Double
    Public StrG2 As Double
    Public RichtungsWinkel1 As Double
    Public RichtungsWinkel2 As Double
    Public v1 As Double
    Public v2 As Double
    Public SchnittWinkel As Double
    Public SchnittGüte As Double
    Private ParallelFall1 As Boolean
    Private ParallelFall2 As Boolean
    Public m_HöhenOption As HöhenOptionen
    Public InitStatus As InitCodes
    Public Status As StatusCodes
    Public a1 As Double
    Public a2 As Double
    Public PP1 As Ortho
    Public PP2 As Ortho
    Public Werte As Ortho 'Vektor, Schnittkoordinaten
    ''' <summary>
    ''' Distances from PA1, PE1, PA2 and PE2, in that order, to the intersection Werte, filled by
    ''' Rechnen.
    ''' </summary>
    Public Strecke(3) As Double

    ''' <summary>
    ''' Enum names sharing a value are aliases; for example Beide_Geraden and G1_G2 both select the
    ''' mean of both line heights.
    ''' </summary>
    Public Enum HöhenOptionen As Byte
        Keine = 0
        G1 = 1  'Gerade 1 mit Höhe interpolieren
        G2 = 2  'Gerade 2 mit Höhe interpolieren
        G1_G2 = 3 'Mittelwert beider Geraden
        keine_Geraden = Keine
        Streckenberechnung = Keine
        nur_Gerade_1 = G1
        nur_Gerade_2 = G2
        Beide_Geraden = G1_G2
    End Enum
    Public Enum InitCodes As Byte
        Normal = 0 '            nicht schleifender Schnitt
        SchleifenderSchnitt = 1 'schleifender Schnitt
        BerechnungTrotzFehler = 2
        KeinSchnittmöglich = 3
        PA1Nichtvorhanden = 4
        PE1Nichtvorhanden = 5
        PA2NichtVorhanden = 6
        PE2NichtVorhanden = 7
        ok = Normal
        schleifender_Schnitt = SchleifenderSchnitt
        kein_Schnitt_möglich = KeinSchnittmöglich
    End Enum

    Public Enum StatusCodes As Byte
        Normal = 0              'OK
        Code4 = 1
        SchnittpunktAußerhalb = 2
        S = SchnittpunktAußerhalb
        außerhalb_Gerade_1 = SchnittpunktAußerhalb
    End Enum

    ''' <summary>
    ''' Linear height interpolation: HA plus the height difference scaled by StrNeup/StrHAHE, with
    ''' the increment rounded to NKStellenZ decimals. Example: HA 10, he 12, StrHAHE 40 and StrNeup
    ''' 10 give T = 0.5 and a height of 10.5. A zero base length returns 0, not HA.
    ''' </summary>
    Friend Shared Function InterpolHoehe(HA As Double, he As Double, StrHAHE As Double, StrNeup As Double) As Double
        Dim T As Double
        If StrHAHE = 0 Then
            InterpolHoehe = 0
        Else
            T = (he - HA) / StrHAHE * StrNeup
            InterpolHoehe = HA + CGeo(T, Rechenparameter.NKStellenZ)
        End If
    End Function

    Public Sub Init()
        Dim r As Polar  'Winkel- und Streckenart
        Dim GonJeRadiant As Double     'Gon je Radiant
        GonJeRadiant = Helfer.cRohGon
        Lot = False
        'Sicherstellen dass Geraden tatsächlich schneiden
        ' m = 0 gibt Math Error!!
        If PA1.X = PE1.X Then
            PA1.X = PA1.X + 0.0001
        End If

        r = New Polar(PA1.Delta(PE1)) 'Abstand 1.Punkte
        StrG1 = PA1.Delta(PE1).StreckeOert
        ' Math.Tan of the direction gives dY/dX, the slope the intersection formula in Rechnen
        ' expects.
        Steigung1_m = Math.Tan(r.Richtung)
        RichtungsWinkel1 = r.Richtung
        If PA1.X = PE1.X Then
            'Keine Hilfe möglich
            Steigung1_m = 1.0E+09
        End If
        v1 = PA1.Delta(PE1).X
        If PA2.Y = PE2.Y And PA2.X = PE2.X Then
            'wenn  Schnittgerade als 1-P-Lot  angenommen wird
            Lot = True
            'ACHTUNG  m = 0 gibt Math Error!
            If PA1.X = PE1.X Then Steigung1_m = Double.MaxValue
            If Steigung1_m = 0 Then Steigung1_m = Double.Epsilon
            Steigung2_n = -1.0 / Steigung1_m
        Else
            'sonst als 2-Punktgerade
            r = New Polar(PA2.Delta(PE2)) 'Abstand 2.Punkte 
            StrG2 = PA2.Delta(PE2).StreckeOert
            Steigung2_n = Math.Tan(r.Richtung)
            RichtungsWinkel2 = r.Richtung
            v2 = PA2.Delta(PE2).X
        End If

        'Jetzt wird die Güte berechnet:
        '   Winkel zwischen den beiden Geraden

        Dim WinkelZwischenGeraden As Double     'Winkel zwischen den Geraden. Nicht Güte!!
        ' The angle between the lines is the difference of the arctangents of the slopes, folded
        ' by the two following steps into the range where its sine measures intersection quality.
        WinkelZwischenGeraden = Helfer.WinkelOk(Math.Atan(Steigung2_n) - Math.Atan(Steigung1_m))

        If WinkelZwischenGeraden > Math.PI Then WinkelZwischenGeraden = WinkelZwischenGeraden - Math.PI
        If WinkelZwischenGeraden < 0 Then WinkelZwischenGeraden = WinkelZwischenGeraden + 2 * Math.PI

        InitStatus = InitCodes.Normal
        SchnittWinkel = WinkelZwischenGeraden
        SchnittGüte = Math.Sin(WinkelZwischenGeraden)

        '20 gon
        If SchnittGüte < Math.Sin(20 / GonJeRadiant) Then
            InitStatus = InitCodes.SchleifenderSchnitt
            If SchnittGüte < Math.Sin(5 / GonJeRadiant) Then
                InitStatus = InitCodes.BerechnungTrotzFehler  'Warnung es sind Messfehler oder Listenfehler vorhanden
            End If
            If SchnittGüte < Math.Sin(0.1 / GonJeRadiant) Then InitStatus = InitCodes.KeinSchnittmöglich
        End If
        ' The thresholds are tested on the signed sine, so a negative value is flagged as well;
        ' only afterwards is SchnittGüte made positive.
        SchnittGüte = Math.Abs(SchnittGüte)

    End Sub

    Public Sub Rechnen()
        Dim StartPunkt As Ortho
        Dim hilfPunkt As Ortho
        Dim ZH2 As Double
        Dim ZH1 As Double
        ' New Ortho objects are built from PA1 and PA2, so GerSNeuParallel shifts these start
        ' points and not the input points.
        StartPunkt = New Ortho(PA1)
        hilfPunkt = New Ortho(PA2)

        Werte = New Ortho

        ' Passing PP1/PP2 IsNot Nothing lets GerSNeuParallel derive a1/a2 from the reference point
        ' instead of using the given offset.
        GerSNeuParallel(StartPunkt, a1, PP1 IsNot Nothing, 1)
        GerSNeuParallel(hilfPunkt, a2, PP2 IsNot Nothing, 2)

        ' A non-zero offset marks the line as shifted, which turns off the outside-of-segment
        ' check in the final PktAbstecken calls.
        If a1 <> 0 Then
            ParallelFall1 = True

        End If
        If a2 <> 0 Then
            ParallelFall2 = True
        End If


        Dim holeHöhe1 As Boolean
        Dim holeHöhe2 As Boolean


        holeHöhe2 = Rechenparameter.HöhenRechnen

        ' Option values outside the four cases leave holeHöhe1 False and holeHöhe2 at the global
        ' setting.
        Select Case m_HöhenOption
            Case HöhenOptionen.G1
                holeHöhe1 = True
            Case HöhenOptionen.G2
                holeHöhe2 = True
            Case HöhenOptionen.G1_G2
                holeHöhe1 = True
                holeHöhe2 = True
            Case HöhenOptionen.Keine
                holeHöhe1 = False
                holeHöhe2 = False
        End Select

        'Hier Rechnen
        Werte.X = (hilfPunkt.Y - StartPunkt.Y + Steigung1_m * StartPunkt.X - Steigung2_n * hilfPunkt.X) / (Steigung1_m - Steigung2_n)
        Werte.Y = StartPunkt.Y + Steigung1_m * (Werte.X - StartPunkt.X)

        ' In the perpendicular case the offset a2 is not applied to PA2 but here: the foot point
        ' is moved by a2 along the direction from Werte to the start point, turned by π when a2 is
        ' negative.
        If Lot And Not a2 = 0 Then
            'Neuen Schnittpunkt berechnen
            Dim tmp As Polar, w As Ortho
            w = New Ortho
            '    Punkt aus dem Lot heraus errechnen
            tmp = New Polar(Werte.Delta(StartPunkt))
            If a2 < 0 Then tmp.Richtung = tmp.Richtung + Math.PI
            tmp.Strecke = a2
            w = New Ortho(tmp, False)
            Werte.Y = Werte.Y + w.Y
            Werte.X = Werte.X + w.X
        End If
        Status = StatusCodes.Normal
        Strecke(0) = PA1.Delta(Werte).StreckeOert
        Strecke(1) = PE1.Delta(Werte).StreckeOert
        Strecke(2) = PA2.Delta(Werte).StreckeOert
        Strecke(3) = PE2.Delta(Werte).StreckeOert

        ' Plausibility check, skipped for the perpendicular case. If an endpoint lies farther from
        ' the intersection than the line length, plus sqrt(length² + offset²) when the line is
        ' shifted, the result is Code4. Example: length 10, no offset and an intersection 15 from
        ' PA1 give Code4.
        If Not (Lot) Then
            Dim ZH As Double
            If Not (a1 = 0) Then
                ZH = Math.Sqrt((StrG1 ^ 2.0) + (a1 ^ 2.0))
            Else
                ZH = 0
            End If

            If Strecke(0) > StrG1 + ZH Or Strecke(1) > StrG1 + ZH Then
                Status = StatusCodes.Code4   'Fehler Strecke zu Hilfspunkt ungültig
            End If

            If Not (a2 = 0) Then
                ZH = Math.Sqrt((StrG2 ^ 2.0) + (a2 ^ 2.0))
            Else
                ZH = 0
            End If

            If Strecke(2) > StrG2 + ZH Or Strecke(3) > StrG2 + ZH Then
                Status = StatusCodes.Code4   'Fehler Strecke zu Hilfspunkt ungültig
            End If
        End If

        'Wenn Höhen für Gerade 1 oder 2 oder beide, dann Höhe des neuen Punktes rechnen
        If holeHöhe1 Then
            Dim vlg As Ortho
            Dim HKS As Double
            vlg = New Ortho()
            ' Gradient per unit length times the abscissa of Werte along PA1→PE1. Example: heights
            ' 100 and 102 over a length of 20 with abscissa 5 give 100.5. PktAbstecken is called
            ' with False here, so it may set SchnittpunktAußerhalb.
            HKS = (PE1.Z - PA1.Z) / StrG1
            ZH1 = PA1.Z + PktAbstecken(PA1, PE1, Werte, False).X * HKS
        End If

        If holeHöhe2 Then
            Dim vlg As Ortho
            Dim HKE As Double
            'Punktehöhe berechnen
            vlg = New Ortho()
            HKE = (PE2.Z - PA2.Z) / StrG2
            ZH2 = PA2.Z + PktAbstecken(PA2, PE2, Werte, False).X * HKE
        End If

        ' When both heights are used, their mean is rounded to NKStellenZ decimals; a single
        ' height is used unrounded.
        If holeHöhe1 And holeHöhe2 Then
            Werte.Z = CGeo((ZH1 + ZH2) / 2, Rechenparameter.NKStellenZ)
        ElseIf holeHöhe1 Then
            Werte.Z = ZH1
        ElseIf holeHöhe2 Then
            Werte.Z = ZH2
        End If
        ' Clears anything the height calls set except Code4, so only the two following calls
        ' decide SchnittpunktAußerhalb, which can still replace Code4.
        If Status <> StatusCodes.Code4 Then Status = StatusCodes.Normal

        'Jetzt muss noch geschaut werden dass Schnittpunkt  innerhalb der Grenzen bleibt
        Call PktAbstecken(PA1, PE1, Werte, ParallelFall1)
        Call PktAbstecken(PA2, PE2, Werte, ParallelFall2)
    End Sub

    ''' <summary>
    ''' Offset handling for one line. With benutzePunkt it replaces parallel with the perpendicular
    ''' offset of PP1/PP2 from the line. Then, unless the perpendicular case takes over, it moves PA
    ''' sideways by that offset. PA and parallel are both ByRef, so the caller's start point and
    ''' a1/a2 change.
    ''' </summary>
    Private Sub GerSNeuParallel(ByRef PA As Ortho, ByRef parallel As Double, benutzePunkt As Boolean, Gerade As Byte)
        Dim tmp As Polar
        Dim tmp2 As Ortho
        tmp = New Polar()

        Dim m As Double
        Dim n As Double
        Dim DeltaP As Ortho
        Dim Polr As Polar
        Dim ptmp As Ortho
        Dim tmppointref As Ortho 'für Vergleich beim Parallelen
        If Gerade = 1 Then
            m = m
            n = v1
            tmp.Richtung = RichtungsWinkel1
            tmppointref = PP1
        Else
            m = Steigung2_n
            n = v2
            tmp.Richtung = RichtungsWinkel2
            tmppointref = PP2
        End If
        If benutzePunkt Then
            'Diese Funktion rechnet, aber ersetzt nicht den Geradenzweig mit der Parallelen!!!
            If Gerade = 1 Then      'Die dazu passende Gerade herausfinden (PA1 nicht Ersetzen!)
                DeltaP = PA1.Delta(tmppointref)
                ParallelFall1 = True
            Else
                DeltaP = PA2.Delta(tmppointref)
                ParallelFall2 = True
            End If
            ' The vector from the line start to the reference point is turned into the line's
            ' direction frame; its Y is the signed sideways distance of the point, stored as the
            ' offset.
            Polr = New Polar(DeltaP)

            Polr.Richtung -= tmp.Richtung 'Versetzt in die neue Richtung
            'Neue Werte als Ortho
            ptmp = New Ortho(Polr, True)
            parallel = ptmp.Y
        End If

        'Und dann kommt Ersetzen.. also Verschieben
        If Not (Lot And Gerade = 2 And Not (parallel = 0)) Then

            If parallel <> 0 Then
                'Teil des Parallelen / als würde die ganze Gerade parallel gemacht
                'Versetzen um a1 bzw a2
                parallel = parallel
                tmp.Strecke = Math.Abs(parallel)
                ' The shift runs at right angles to the line, +90° for a positive offset and −90°
                ' for a negative one, over the offset's absolute length.
                tmp.Richtung = tmp.Richtung + Math.Sign(parallel) * (Math.PI / 2)
                tmp2 = New Ortho(tmp, False)
                PA.Y = PA.Y + tmp2.Y
                PA.X = PA.X + tmp2.X

                parallel = parallel

            End If
        End If

    End Sub

    ''' <summary>
    ''' Expresses Pabst in the system of the line PA→PE: the angle difference and distance give a
    ''' point whose X is the abscissa along the line, which the height code uses. For an unshifted
    ''' line of non-zero length, an abscissa below 0 or beyond the length sets
    ''' SchnittpunktAußerhalb; for example, length 10 with abscissa 12.
    ''' </summary>
    Private Function PktAbstecken(PA As Ortho, PE As Ortho, Pabst As Ortho, parallel As Boolean) As Ortho
        Dim tmp As Polar
        Dim geospolar As Double
        Dim gemessenerPolar As Double
        Dim Messwerte As Ortho

        tmp = New Polar
        Messwerte = PA.Delta(PE)
        geospolar = Messwerte.Richtung
        Dim Meswerte2 As Ortho = PA.Delta(Pabst)
        gemessenerPolar = Meswerte2.Richtung
        '  Winkelabweichung
        tmp.Richtung = gemessenerPolar - geospolar
        '  Strecke von A nach Schnittpunkt
        tmp.Strecke = Meswerte2.StreckeOert
        Dim neuö As Ortho
        neuö = New Ortho(tmp, True)
        If Not (parallel) And Messwerte.StreckeOert <> 0 Then   'Nicht wenn bereits verschoben
            If neuö.X < 0 Or neuö.X > Messwerte.StreckeOert Then
                Status = StatusCodes.SchnittpunktAußerhalb
            End If
        End If
        PktAbstecken = neuö
    End Function


End Class
End Namespace
