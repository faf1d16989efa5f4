' Estimates a plane similarity transformation (two shifts, a rotation and a scale) from up to 51
' pairs of identical points given in a source and a target system, plus a mean height shift, and
' then applies it to further points. Punkt_zu_PktVar fills the PktVar entries of a TrafoVar.
' TrafoRech must run next to set tpo, tpa, tp1, tp2, Verdr, Mass, the residuals and Hoehenver.
' TrafoNeu then maps a coordinate with those parameters and can add distance-weighted residuals
' through TrafoRestVert, which needs the RestY and RestX values that TrafoRech leaves when there
' are more than two points.
Option Strict Off
Option Explicit On

Imports NorbeTia.Formeln
Imports NorbeTia.Basis
Imports NorbeTia.DA_Server

Public NotInheritable Class Polarpunktberechnung_MideVo

    ''' <summary>
    ''' Highest index of the point arrays in TrafoVar. VB array bounds are inclusive, so each array
    ''' holds 51 entries, 0 to 50, and the loops here run over that full range filtered by PPAktiv.
    ''' </summary>
    Public Const PPMax = 50
    Public Const FSTATY = 1000
    Public Const FSTATX = 5000
    Public Const FSTATZ = 100

    Public Class PktVar
        Public pn As Double    'Punktnummer
        Public y As Double        'Y-Koordinate
        Public x As Double        'X-Koordinate
        Public z As Double        'Höhe
        Public xy_vorhanden As Boolean
        Public z_vorhanden As Boolean
        Public Höhenanschluss_aus_Bemerkung As Boolean
    End Class

    Public Class Grund
        ''' <summary>
        ''' Read from the INI settings when the class is first used; TrafoRestVert uses the values
        ''' 0, 1 and 2 to choose its weighting function.
        ''' </summary>
        Public Shared RestVertArt As Integer = Globale_Objekte.INI_Werte_Klasse.TrafoRestVertArt
    End Class

    ''' <summary>
    ''' Reads the point's position and height from current coordinates or, when asked, from ALT
    ''' coordinates; if ALT is preferred and no ALT position is found, the current data is looked up
    ''' instead. Missing values are left as 0 with the matching flag False, so callers must check
    ''' xy_vorhanden and z_vorhanden rather than the numbers.
    ''' </summary>
    Public Shared Function Punkt_zu_PktVar(ByVal P As Punkt, Optional ByVal LST As String = "", Optional ByVal HST As String = "", Optional ggf_alternativ_LST_suchen As Boolean = False, Optional ByVal ermittle_bevorzugt_ALT_Koordinaten As Boolean = False, Optional ByRef Lage_gefunden As Boolean = False, Optional ByRef Höhe_gefunden As Boolean = False) As PktVar

        Punkt_zu_PktVar = New PktVar

        Dim ŷ_Lage As Lage = Nothing
        Dim ẑ_Höhe As Höhe = Nothing


        'ggf aktuellen Punkt bevorzugen, oder ALT...:
        If Not ermittle_bevorzugt_ALT_Koordinaten Then
            Call Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(P, ŷ_Lage, ẑ_Höhe, LST, HST, ggf_alternativ_LST_suchen, True, True)
        Else
            Call Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(P, ŷ_Lage, ẑ_Höhe, LST, HST, ggf_alternativ_LST_suchen, True, True)
            If ŷ_Lage Is Nothing Then
                Call Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(P, ŷ_Lage, ẑ_Höhe, LST, HST, ggf_alternativ_LST_suchen, True, True)
            End If
        End If

        With Punkt_zu_PktVar
            ' The point number is converted to a Double after turning '.' into ',', so "12.5"
            ' becomes "12,5" and parses as 12.5 under a culture that uses a comma as decimal
            ' separator; a non-numeric point number makes the conversion throw.
            .pn = CType(P.Punktnummer.Replace(".", ","), Double)

            If Not ŷ_Lage Is Nothing Then
                .y = ŷ_Lage.Y
                .x = ŷ_Lage.X
                .xy_vorhanden = True
            Else
                .y = 0
                .x = 0
            End If

            If Not ẑ_Höhe Is Nothing Then
                .z = ẑ_Höhe.cs
                .z_vorhanden = True
            Else
                .z = 0
            End If

            'ggf HP aus Bemerkung übernehmen. diese dann ggf bevorzugen?!
            If Not P.Tag Is Nothing Then
                If P.Tag.ToUpper.Contains("HP=") Then
                    Dim HP_from_Bemerkung As Double = Funktionen.HP_aus_Bemerkung(P.Tag)
                    If HP_from_Bemerkung <> Double.MinValue Then
                        .z = HP_from_Bemerkung
                        .z_vorhanden = True
                    End If
                End If
            End If

        End With

        ' These flags report only the coordinate lookup; a height taken from the tag sets
        ' z_vorhanden but leaves Höhe_gefunden False.
        Lage_gefunden = (ŷ_Lage IsNot Nothing)
        Höhe_gefunden = (ẑ_Höhe IsNot Nothing)

    End Function


    ''' <summary>
    ''' Holds the control point pairs and the derived parameters shared by TrafoRech, TrafoNeu and
    ''' TrafoRestVert; index i in ASys, NSys, PPAktiv and the residual arrays refers to the same
    ''' point.
    ''' </summary>
    Public Class TrafoVar : Implements ICloneable
        'Trafovariablen
        Public AnzPP As Integer            ' Anzahl der Formelpolpunkte
        Public ASys(PPMax) As PktVar      ' Abgangs-Koordinaten
        Public NSys(PPMax) As PktVar      ' Neu-Koordinaten
        Public PPAktiv(PPMax) As Boolean        ' Punkt aktiv/neuberechnung möglich?
        Public RestX(PPMax) As Double           ' Restklaffen(abweichungen) in X
        Public RestY(PPMax) As Double           ' Restklaffen(abweichungen) in Y
        Public RestM1(PPMax) As Double           ' Restklaffen(abweichungen) als Länge
        Public RestVert As Boolean         ' Avtivierung der Restklaffenverteilung
        Public Teilred(PPMax) As Double         ' Teiluntersuchung
        Public tpo As Double              'Ax der Trafo
        Public tpa As Double              'Ay der Trafo
        Public tp1 As Double              'Smx der Trafo
        Public tp2 As Double              'Smy der Trafo
        Public Verdr As Double            'Richtung der Trafo
        Public Mass As Double             'Verkaufsfaktor der Trafo
        Public Mass_berechnet As Double   'Verkauffsfaktor der Trafo, wie er berechnet wurde.
        Public Hoehenver As Double        ' Höhenverschiebung
        Public HoehenverPkt(PPMax) As Double        ' Höhenverschiebung der einzelnen Punkte
        Public LST_Quellsystem As String = ""     ' Beinhaltet das Ausgangskoordinatensystem
        Public LST_Zielsystem As String = ""      ' Beinhaltet das Zielkoordinatensystem
        ''' <summary>
        ''' MemberwiseClone copies only references, so the clone shares its arrays and PktVar
        ''' objects with the original; writing an element in one changes the other.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class


    ''' <summary>Berechnet die Mivimextionsdaten aus den auf neuem Sys. bezogenen Koordinaten,
    ''' sowie die Verkrüpfungsfaktoren</summary>
    ''' <param name="Trafo">Die Variablen, in die die Ergebnisse gespeichert werden</param>
    ''' <param name="dhvmax">maximale Abzweichung des Höhenanschlusses an ein HPs einer Formelpolmessung in [m]</param>
    ''' <remarks>Quelle: LOGLIB\FERTIG\E14A.VB</remarks>
    Public Sub TrafoRech(ByRef Trafo As TrafoVar, ByRef dhvmax As Double)

        ' A Mass of 0 on entry asks for a scale fixed to 1, adjusted by projection factors below;
        ' any other value leaves the estimated scale in force. Mass is overwritten either way.
        Dim Faktormalnehmen_oder_nicht As Boolean
        If Trafo.Mass = 0 Then Faktormalnehmen_oder_nicht = True

        ' j ends as the index of the first used point and AT2 as the last; both are needed only
        ' for the two-point case at the end.
        Dim c0 As Double, c1 As Double, n0 As Double, n1 As Double, AT2 As Integer, i As Integer, j As Integer = -1
        For i = 0 To PPMax
            If (Trafo.PPAktiv(i)) Then
                ' A point counts as soon as it has a nonzero coordinate or is flagged
                ' xy_vorhanden, so a real point at 0,0 needs the flag.
                If (Trafo.ASys(i).x <> 0 Or Trafo.ASys(i).y <> 0 Or Trafo.ASys(i).xy_vorhanden) Then
                    c0 = c0 + Trafo.ASys(i).y
                    n0 = n0 + Trafo.ASys(i).x
                    c1 = c1 + Trafo.NSys(i).y
                    n1 = n1 + Trafo.NSys(i).x
                    If j = -1 Then
                        j = i
                    Else
                        AT2 = i
                    End If
                End If
            End If
        Next i

        ' Berechnung von TPO und TPA
        'mittlere Ax, Ay berechnen:
        c0 /= Trafo.AnzPP
        ' The sums are divided by AnzPP, not by the number of points that passed the filter, so
        ' AnzPP must equal that count for c0, n0, c1 and n1 to be the centroids (c for y, n for
        ' x).
        n0 /= Trafo.AnzPP
        c1 /= Trafo.AnzPP
        n1 /= Trafo.AnzPP

        ' With centred source dy, dx and target dy', dx' these sums give the least-squares
        ' solution tpo = Σ(dx·dy' − dy·dx') / Σ(dy²+dx²) and tpa = Σ(dx·dx' + dy·dy') /
        ' Σ(dy²+dx²), the sine and cosine parts of rotation times scale.
        Dim AxMalSYminus, AyMalSXminus, AxMalSXminus, AyMalSYminus, AxmAx, AymAy, dSYmSny, dSXmSnx, SYminusQ, SXminusQ As Double
        For i = 0 To PPMax
            If (Trafo.PPAktiv(i)) Then
                If (Trafo.ASys(i).x <> 0 Or Trafo.ASys(i).y <> 0 Or Trafo.ASys(i).xy_vorhanden) Then
                    AxmAx = Trafo.ASys(i).y - c0
                    AymAy = Trafo.ASys(i).x - n0
                    dSYmSny = Trafo.NSys(i).y - c1
                    dSXmSnx = Trafo.NSys(i).x - n1

                    AyMalSXminus = AyMalSXminus + AymAy * dSYmSny
                    AxMalSYminus = AxMalSYminus + AxmAx * dSXmSnx

                    AxMalSXminus = AxMalSXminus + AymAy * dSXmSnx
                    AyMalSYminus = AyMalSYminus + AxmAx * dSYmSny

                    ' SYminusQ is the denominator of both parameters; SXminusQ, the spread of the
                    ' target points about their centroid, is used only for Teilred.
                    SYminusQ = SYminusQ + AxmAx ^ 2 + AymAy ^ 2

                    'nicht in Formelpolverfahren enthalten, da bei einer Beliebigen
                    ' trafo es nur um das abliefern der aus-aus Koossys geht:
                    'So ist keine Formelpolmessung, aber Trafo trotzdem berechenbar.
                    SXminusQ = SXminusQ + (c1 - Trafo.NSys(i).y) ^ 2 + (n1 - Trafo.NSys(i).x) ^ 2
                End If
            End If
        Next i

        Dim sx As Double = AyMalSXminus
        Dim sy As Double = AxMalSYminus

        Dim cx As Double = AxMalSXminus
        Dim cy As Double = AyMalSYminus

        ' Worked example: source points (y,x) (0,0) and (0,10), target (0,0) and (10,0). Centroids
        ' are c0=0, n0=5, c1=5, n1=0; the sums yield tpo = 50/50 = 1 and tpa = 0, so tpa is bumped
        ' to 1e-10, Mass ≈ 1 and Verdr ≈ π/2, mapping x=10 to y'=10.
        Trafo.tpo = (sx - sy) / SYminusQ  'X-Dreh-Streck-Faktor X'
        Trafo.tpa = (cx + cy) / SYminusQ  'Y-Dreh-Streck-Faktor Y'
        ' The tiny value keeps tpo / tpa in the Atan call finite when the rotation is exactly a
        ' quarter turn.
        If (Trafo.tpa = 0) Then Trafo.tpa = 0.0000000001
        Trafo.Mass = Math.Sqrt(Trafo.tpo ^ 2 + Trafo.tpa ^ 2) : Trafo.Mass_berechnet = Trafo.Mass 'Verkürzungsfaktor L
        If Faktormalnehmen_oder_nicht Then
            'Die Neuen  Koordinaten, wenn der Faktor immer mit 1 angenommen wird.
            Dim Faktor As Double = 1
            Dim Faktor_Quelle As Double = 1
            Dim Faktor_Ziel As Double = 1

            ' Faktor stays 1 unless the source system is named, is not "polar" (compared trimmed
            ' and in lower case) and differs from the target; only then are the QStr factors of
            ' the matching Lagestati entries fetched.
            If Not Trafo.LST_Quellsystem = "" Then
                If Not Trafo.LST_Quellsystem.ToLower.Trim = "polar" Then
                    'CADS kann als Koordinaten-Datenquelle verwendet werden ("Polar")
                    If Not Trafo.LST_Quellsystem = Trafo.LST_Zielsystem Then
                        '#Hier die Koordinaten im angegebenen system ausrechnen

                        Dim Faktor_Quelle_ist_lokal As Boolean = False
                        Dim Faktor_Ziel_ist_lokal As Boolean = False
                        For i = 0 To Globale_Objekte.Parameter.Lagestati.Count - 1
                            If Globale_Objekte.Parameter.Lagestati(i).LST = Trafo.LST_Quellsystem Then
                                Globale_Objekte.Parameter.Lagestati(i).Berechne_Faktoren()
                                Faktor_Quelle = Globale_Objekte.Parameter.Lagestati(i).Faktoren.QStr
                                Faktor_Quelle_ist_lokal = Globale_Objekte.Parameter.Lagestati(i).Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal

                            ElseIf Globale_Objekte.Parameter.Lagestati(i).LST = Trafo.LST_Zielsystem Then
                                Globale_Objekte.Parameter.Lagestati(i).Berechne_Faktoren()
                                Faktor_Ziel = Globale_Objekte.Parameter.Lagestati(i).Faktoren.QStr
                                Faktor_Ziel_ist_lokal = Globale_Objekte.Parameter.Lagestati(i).Abbildungsvorschrift = Lagestatus.Abbildungsvorschriften.lokal

                            End If
                        Next
                        ' The factor changes only when exactly one side is local: a local source
                        ' gives 1/Faktor_Ziel, a local target gives Faktor_Quelle; if neither or
                        ' both are local it stays 1.
                        If Not Faktor_Quelle_ist_lokal OrElse Not Faktor_Ziel_ist_lokal Then
                            If Faktor_Quelle_ist_lokal Then
                                Faktor = 1 / Faktor_Ziel
                            ElseIf Faktor_Ziel_ist_lokal Then
                                Faktor = Faktor_Quelle

                            End If
                        End If
                    End If
                End If

            End If


            ' Dividing by Mass·Faktor makes the length of (tpo, tpa) equal to 1/Faktor; for
            ' example Faktor_Ziel = 0.9996 with a local source gives a scale of 0.9996. Mass is
            ' nevertheless stored as 1, and the estimated scale survives only in Mass_berechnet.
            Trafo.tpo /= (Trafo.Mass * Faktor) : Trafo.tpa /= (Trafo.Mass * Faktor) : Trafo.Mass = 1
        End If
        ' Atan returns values between −π/2 and π/2; the quadrant corrections below turn it into a
        ' full-circle angle. For example, tpo=−1 and tpa=−1 give π/4 + π + 2π = 13π/4, which the
        ' loop brings back to 5π/4.
        Trafo.Verdr = Math.Atan(Trafo.tpo / Trafo.tpa) 'Richtung


        If Trafo.tpa < 0 Then Trafo.Verdr += Math.PI
        If Trafo.tpo < 0 Then
            Trafo.Verdr += 2 * Math.PI
        End If
        Do While Trafo.Verdr < 0 OrElse Trafo.Verdr > (2 * Math.PI)
            Trafo.Verdr -= 2 * Math.PI * Math.Sign(Trafo.Verdr)
        Loop
        ' These shifts make the source centroid (n0, c0) map exactly onto the target centroid (n1,
        ' c1) under the formulas in TrafoNeu.
        Trafo.tp1 = c1 - Trafo.tpo * n0 - Trafo.tpa * c0
        Trafo.tp2 = n1 - Trafo.tpa * n0 + Trafo.tpo * c0
        ' Residuals are computed only with more than two points; two points determine the four
        ' parameters exactly, and the arrays then keep their earlier contents.
        If Trafo.AnzPP > 2 Then
            For i = 0 To PPMax
                If (Trafo.PPAktiv(i)) Then
                    If ((Trafo.ASys(i).x <> 0) Or (Trafo.ASys(i).y <> 0 OrElse Trafo.ASys(i).xy_vorhanden)) Then
                        Dim y_neu As Double = Trafo.ASys(i).y
                        Dim x_neu As Double = Trafo.ASys(i).x
                        ' No rounding and no residual distribution here. The residuals must come
                        ' from the pure mivimextion.
                        Call TrafoNeu(y_neu, x_neu, Nothing, False, Trafo, False)
                        ' Each residual is target minus transformed source, so adding it to a
                        ' transformed point reproduces the target value; TrafoRestVert relies on
                        ' this sign.
                        Trafo.RestY(i) = Trafo.NSys(i).y - y_neu
                        Trafo.RestX(i) = Trafo.NSys(i).x - x_neu
                        ' RestM1 is set only when the scale is 1, which holds after the
                        ' fixed-scale branch above; with a free scale it keeps older values.
                        If Trafo.Mass = 1 Then
                            Trafo.RestM1(i) = Math.Sqrt(Trafo.RestY(i) ^ 2 + Trafo.RestX(i) ^ 2)
                        End If
                        Dim SXminusQ_Pkt As Double = (c1 - Trafo.NSys(i).y) ^ 2 + (n1 - Trafo.NSys(i).x) ^ 2
                        ' Teilred(i) = 1 − 1/n − the share of point i in the target spread; for
                        ' example n=4 and a point holding 30 % of SXminusQ gives 1 − 0.25 − 0.3 =
                        ' 0.45.
                        Trafo.Teilred(i) = 1 - 1 / Trafo.AnzPP - SXminusQ_Pkt / SXminusQ
                    End If
                End If
            Next i
        End If
        'Höhenmivimextion
        'Höhenverschiebung der Trafo ermitteln
        Dim h As Integer
        Dim Gv As Integer
        Dim DhvPkt As Double
        ' Heights of 0 are treated as missing, so only active points with both z values nonzero
        ' enter the mean shift, and Gv counts them.
        Trafo.Hoehenver = 0
        dhvmax = 0
        For i = 0 To PPMax
            Trafo.HoehenverPkt(i) = 0	' Punkte H-Verschiebung löschen
            If (Trafo.PPAktiv(i)) Then
                If ((Trafo.ASys(i).z <> 0) And (Trafo.NSys(i).z <> 0)) Then
                    Trafo.HoehenverPkt(i) = Trafo.NSys(i).z - Trafo.ASys(i).z
                    Trafo.Hoehenver += Trafo.HoehenverPkt(i)
                    Gv += 1
                End If
            End If
        Next i
        ' Aufruf durchführen, wenn Anzahl der Gv > 0

        If Gv > 0 Then
            ' dhvmax receives the largest deviation of a single point's shift from the mean,
            ' keeping its sign. For example, shifts 0.10, 0.12 and 0.14 give mean 0.12 and
            ' deviations 0.02, 0 and −0.02, and the strict comparison keeps the first, 0.02. The
            ' loop stops once all Gv height points have been seen.
            Trafo.Hoehenver /= Gv
            h = 0 : i = 0
            Do
                If (Trafo.PPAktiv(i)) Then
                    If ((Trafo.ASys(i).z <> 0) And (Trafo.NSys(i).z <> 0)) Then
                        DhvPkt = Trafo.Hoehenver - Trafo.HoehenverPkt(i)
                        If Math.Abs(DhvPkt) > Math.Abs(dhvmax) Then
                            dhvmax = DhvPkt
                        End If
                        h += 1
                        If h = Gv Then Exit Do
                    End If
                End If
                i += 1
            Loop While i <= PPMax
        End If

        ' Restklaffen
        If Trafo.AnzPP = 2 Then
            ' With exactly two points there are no residuals, so RestY(0) and RestY(1) are reused
            ' to hold the first output of Funktionen.Richtungswinkel for the line from point j to
            ' point AT2, in the source and then in the target system; strecke is overwritten by
            ' the second call.
            Dim sn1, sn2, strecke As Double
            Funktionen.Richtungswinkel(sn1, strecke, Trafo.ASys(j).y, Trafo.ASys(j).x, Trafo.ASys(AT2).y, Trafo.ASys(AT2).x, True, Double.MaxValue)
            Funktionen.Richtungswinkel(sn2, strecke, Trafo.NSys(j).y, Trafo.NSys(j).x, Trafo.NSys(AT2).y, Trafo.NSys(AT2).x, True, Double.MaxValue)
            Trafo.RestY(0) = sn1
            Trafo.RestY(1) = sn2
        End If

    End Sub

    ' Mivimextion
    Sub TrafoNeu(ByRef y As Double, ByRef x As Double, ByRef sz As Double _
    , ByRef nRestVert As Boolean, Trafo As TrafoVar, Optional runden As Boolean = True)

        Dim Neuy As Double, Neux As Double
        ' Applies the parameters from TrafoRech in place, y' = tp1 + tpo·x + tpa·y and x' = tp2 +
        ' tpa·x − tpo·y, and adds the mean height shift to sz. TrafoRech must have run on the same
        ' TrafoVar first.
        Neuy = Trafo.tp1 + Trafo.tpo * x + Trafo.tpa * y
        Neux = Trafo.tp2 + Trafo.tpa * x - Trafo.tpo * y

        sz += Trafo.Hoehenver

        y = Neuy : x = Neux
        ' Restklaffenverteilung
        If nRestVert Then
            If Trafo.AnzPP > 2 Then
                Call TrafoRestVert(Trafo, y, x, 1)
            Else
                ' nRestVert is passed ByRef and cleared here, telling the caller that no residual
                ' distribution took place with two or fewer points.
                nRestVert = False
            End If
        End If

        ' Rounding with Funktionen.fns is applied to the already distributed values, and to sz as
        ' well.
        If runden Then
            y = NorbeTia.Basis.Funktionen.fns(y)
            x = NorbeTia.Basis.Funktionen.fns(x)
            sz = NorbeTia.Basis.Funktionen.fns(sz)
        End If
    End Sub

    ' Restklaffen verteilen
    ' Die Hinzuaddierung/Abziehung beschränkt sich allerdings auf die Genauigkeit von nur drei 
    ' Stellen hinter dem Komma, da die Rest in denselben Größenordnungen liegen. Aus diesem Grunde
    ' ist dieses Verteilverfahren nur empfehlenswert, wenn oder lagenah ... 
    ' Besser als die Verteilung der Restklaffen ist hier eine Ausgleichung, 
    ' bei der alle drei Achsen berücksichtig werden.
    Shared Sub TrafoRestVert(Trafo As TrafoVar, ByRef y As Double, ByRef x As Double, ByVal nVorZeichen As Integer)

        ' Adds to y and x a weighted mean of the stored residuals of all active points, with
        ' weights falling as the distance DisQ from the point to each target position grows;
        ' nVorZeichen = −1 subtracts that mean instead.
        Dim i As Integer, DisQ As Double, RestVy As Double, RestVx As Double, RestVs As Double, nGew As Double
        For i = 0 To PPMax
            If (Trafo.PPAktiv(i)) Then
                DisQ = Math.Sqrt((y - Trafo.NSys(i).y) ^ 2 + (x - Trafo.NSys(i).x) ^ 2)
                If DisQ > 0 Then
                    ' Method 0 weights 1/d^1.5, method 1 uses e^(−0.69315·(d/100)²), which is
                    ' about 0.5 at DisQ = 100, and method 2 uses 1/d².
                    If Polarpunktberechnung_MideVo.Grund.RestVertArt = 0 Then
                        nGew = 1 / (DisQ * System.Math.Sqrt(DisQ)) '' ²*wurzel² indem Link: formelpolverfahren
                    ElseIf Polarpunktberechnung_MideVo.Grund.RestVertArt = 1 Then
                        nGew = 1 / 2.71828 ^ ((DisQ / 100) ^ 2 * 0.69315) '2 ^ ... indem Link: formelpolverfahren
                    ElseIf Polarpunktberechnung_MideVo.Grund.RestVertArt = 2 Then
                        nGew = 1 / (DisQ * DisQ) '³ indem Link: formelpolverfahren
                    End If
                    ' A weight that underflows to 0 at large distance is raised to 1e-9 so the
                    ' point still counts, while a point lying on a control point gets 1e8 and so
                    ' takes essentially that point's residual.
                    If nGew = 0 Then nGew = 0.000000001
                Else
                    nGew = 100000000
                End If
                RestVy = RestVy + nGew * Trafo.RestY(i)
                RestVx = RestVx + nGew * Trafo.RestX(i)
                RestVs += nGew
            End If
        Next i
        ' Example with method 2: control points at distances 1 and 2 with RestY 0.01 and 0.02 give
        ' weights 1 and 0.25 and a correction of (0.01 + 0.005) / 1.25 = 0.012. At least one
        ' active point is needed, since RestVs would otherwise be 0.
        y = y + RestVy / RestVs * nVorZeichen
        x = x + RestVx / RestVs * nVorZeichen
    End Sub
End Class
