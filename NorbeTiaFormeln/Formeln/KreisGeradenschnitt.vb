' Intersects a circle (centre PM, Radius) with a line parallel to PA→PE. It returns up to two
' points in PS1 and PS2, plus Tau and Status. Callers fill PA, PE, PM, Radius and a1 (or PP), then
' call Rechnen or Init. Rechnen builds the parallel through PS3, drops the perpendicular from PM
' onto it, and lays off half the chord both ways from that foot point. Lengths are scaled into
' coordinate units with the shared Rechenparameter.QStr, so that factor must be set first.
' ermittle_nächsten_Schnittpunkt reads the stored PS1/PS2 afterwards.
Imports NorbeTia.Formeln.Rechenparameter


Namespace Formeln
Public NotInheritable Class KreisGeradenschnitt
    ''' <summary>
    ''' Rückmeldung der Berechnung.
    ''' </summary>
    Public Enum StatusCodes As Byte
        OK = 0
        NurEinSchnittpkt
        SchleifenderSchnitt
        BerechnungTrotzfehler
        KeinSchnittpunkt
        RadiusKleinerNull
        AnfEndpktGleich
        Gleicher_Anfangs_und_Endpunkt_der_Geraden = AnfEndpktGleich
        Kein_Schnittpunkt_gefunden = KeinSchnittpunkt
        keine_Schnittpunkte_vorhanden = KeinSchnittpunkt
        nur_ein_Schnittpunkt_gefunden = NurEinSchnittpkt
        Radius_kleiner_Null = RadiusKleinerNull
        schleifender_Schnitt_unbestimmt = SchleifenderSchnitt
    End Enum

    ''' <summary>
    ''' Start of the reference line; PA must differ from PE, and the direction PA→PE decides on
    ''' which side a positive offset lies.
    ''' </summary>
    Public PA As Ortho
    Public PE As Ortho
    Public PM As Ortho
    Public Par As Double
    Public Radius As Double
    ''' <summary>
    ''' Output: the intersection angle in radians, acos(distance centre–line / Radius), and 0 for an
    ''' exact tangent. Not reset when no intersection exists.
    ''' </summary>
    Public Tau As Double
    ''' <summary>Winkel</summary>
    Public a1 As Double
    Public R1 As Double
    Public Status As StatusCodes
    ''' <summary>
    ''' Optional point that the parallel must pass through; when set, it replaces the offset from
    ''' a1.
    ''' </summary>
    Public PP As Ortho

    ''' <summary>
    ''' Output: after sorting, the intersection nearer to PA. In the tangent and touch cases PS2
    ''' refers to the same Ortho instance.
    ''' </summary>
    Public PS1 As Ortho
    Public PS2 As Ortho
    ''' <summary>
    ''' True when |distance centre–line − radius| &lt; 0.01 coordinate units; in that case both
    ''' points are merged into one.
    ''' </summary>
    Public IstBerührpunkt As Boolean

    ''' <summary>
    ''' Same as Rechnen; there is no extra setup step.
    ''' </summary>
    Public Sub Init()
        Rechnen()
    End Sub

    Public Sub Rechnen()
        Dim Radius As Double = Me.Radius
        Dim Par As Double = Me.Par

        Dim AsinTau As Double
        Dim AsinTau2 As Double
        Dim Winkel As Double
        Dim TanGerade As Double
        Dim TanLot As Double
        Dim eduSPM12 As Double
        Dim Lotfusspunkt As New Ortho
        Dim Tausch As Ortho

        Dim PS3 As New Ortho

        Dim eduS1_pabst As Double 'Abstand von PA zu PS1
        Dim eduS2_Pabst As Double 'Abstand von PA zu PS2

        ' Fresh instances on every run, so earlier results are never reused. After an early exit
        ' both stay at (0,0).
        PS1 = New Ortho
        PS2 = New Ortho


        Dim PPAngegeben As Boolean
        If PP Is Nothing Then
            PPAngegeben = False
        Else
            PPAngegeben = True
        End If

        'IstBerührpunkt wird in der Berechnung aktiviert
        IstBerührpunkt = False

        ' The offset always comes from a1; the value copied from the Par field above is replaced
        ' here.
        Par = a1

        Status = StatusCodes.OK
        If Radius <= 0.0 Then
            Status = StatusCodes.RadiusKleinerNull
        End If

        ' Both checks run. Equal endpoints win over a bad radius because this assignment comes
        ' second.
        If PA.Y = PE.Y AndAlso PA.X = PE.X Then
            Status = StatusCodes.AnfEndpktGleich
        End If

        If Status = StatusCodes.OK Then

            'Berechnung Richtungswinkelparallele zur Geraden (Zwischenwerte)

            'Gerade PA -> PE
            If PE.X - PA.X = 0 Then
                Dim Delta As Ortho = PA.Delta(PE)
                If Delta.X = 0 Then
                    Delta.X = 0.0000000001
                End If
                TanGerade = Delta.Y / Delta.X
                ' With no change in X, a large slope and a zero perpendicular slope keep the
                ' foot-point formula below free of division by zero.
                TanGerade = 1000000    'Tan(Mittelsenkrechte) ~ unendlich
                TanLot = 0       'Tan(Mittelsenkrechte) ~ 0
            ElseIf PE.Y - PA.Y = 0 Then
                ' With no change in Y, a tiny slope keeps −1/TanGerade finite (−10¹¹).
                TanGerade = 0.00000000001
                TanLot = -1 / TanGerade
            Else
                TanGerade = (PE.Y - PA.Y) / (PE.X - PA.X)   'tan
                TanLot = -1 / TanGerade
            End If
            Winkel = Math.Atan(TanGerade)

            If PE.X - PA.X < 0 OrElse (PE.X - PA.X = 0 AndAlso PE.Y - PA.Y < 0) Then
                ' Atan only covers −π/2…π/2. Adding π when PE has smaller X (or equal X and
                ' smaller Y) gives the full direction PA→PE. Example: ΔY = 1, ΔX = −1 gives
                ' Atan(−1) = −π/4, plus π = 3π/4.
                Winkel += Math.PI   'Sprung vom 2. Quadranten in den dritten.
            End If

            ' a1 and Radius are metric; multiplying by QStr puts them into the coordinate units of
            ' PA, PE and PM.
            Par *= QStr
            Radius *= QStr

            ' Turn a quarter circle towards the side given by the sign of Par; the offset itself
            ' then uses |Par|.
            If Par < 0 Then
                Winkel -= Math.PI / 2
            Else
                Winkel += Math.PI / 2
            End If


            ' PS3 = abgesteckter Punkt senkrecht zur Geraden im Abstand Par
            If Not PPAngegeben Then
                'Abstand ist immer gleich Par
                PS3.Y = PA.Y + Math.Abs(Par) * Math.Sin(Winkel)
                PS3.X = PA.X + Math.Abs(Par) * Math.Cos(Winkel)
            Else
                ' With PP given, the parallel simply passes through PP. PktAbstecken still yields
                ' PP's signed metric offset from PA→PE.
                Par = PktAbstecken(PA, PE, PP)
                PS3 = PP
            End If

            ' Resets to a direction along the line (modulo π). The two points lie either side of
            ' the foot point, so this choice only affects which one is PS1 before the sort below.
            Winkel = Math.Atan(TanGerade) + Math.PI

            'Nun am Lotkoordinatensystem Berührungspunkte zum Kreis ermitteln

            Lotfusspunkt.X = (PM.Y - PS3.Y + (TanGerade * PS3.X) - (TanLot * PM.X)) / (TanGerade - TanLot)
            ' The X above solves PS3.Y + m(X − PS3.X) = PM.Y + n(X − PM.X), with m = TanGerade for
            ' the parallel and n = TanLot for the perpendicular through PM. Y then follows from
            ' the parallel.
            Lotfusspunkt.Y = PS3.Y + TanGerade * (Lotfusspunkt.X - PS3.X)

            ' Distance from centre to line in coordinate units; StreckeKoo undoes the QStr
            ' division inside StreckeOert.
            eduSPM12 = Lotfusspunkt.Delta(PM).StreckeKoo

            AsinTau = eduSPM12 / Radius

            'wenn hypothenuse größer Gegenkathete
            If AsinTau > 1 Then
                ' d/R above 1 means the line misses the circle. PS1 and PS2 stay at (0,0), and Tau
                ' keeps any earlier value.
                Status = StatusCodes.KeinSchnittpunkt
                Exit Sub
            End If

            ' Half the chord length by Pythagoras; it is zero for an exact tangent.
            AsinTau2 = Math.Sqrt(Radius * Radius - eduSPM12 * eduSPM12)

            If AsinTau = 1 Then
                Tau = 0
            Else
                ' Atan(−x/√(1−x²)) + 2·Atan(1) equals π/2 − asin(x), that is acos(x). The case x =
                ' 1 is handled apart because the root would be zero.
                Tau = Math.Atan(-AsinTau / Math.Sqrt((-AsinTau * AsinTau) + 1)) +
                 (2 * Math.Atan(1))
            End If

            Status = StatusCodes.OK

            ' Grazing-cut grading: below sin(π/20) (9°) the status is SchleifenderSchnitt, below
            ' sin(π/80) (2.25°) BerechnungTrotzfehler, and points are still computed. Example: d/R
            ' = 0.99 gives Tau ≈ 8.1° and sin ≈ 0.141 < 0.156, so SchleifenderSchnitt.
            If Math.Sin(Tau) < Math.Sin(Math.PI / 20) Then
                Status = StatusCodes.SchleifenderSchnitt
                If Math.Sin(Tau) < Math.Sin(Math.PI / 80) Then
                    Status = StatusCodes.BerechnungTrotzfehler
                End If
            End If


            PS1.Y = Lotfusspunkt.Y + AsinTau2 * Math.Sin(Winkel)
            PS1.X = Lotfusspunkt.X + AsinTau2 * Math.Cos(Winkel)


            If AsinTau = 1 Then
                'Gerade ist tangential
                PS2 = PS1
                ' Exact tangent: PS2 is the same object as PS1.
                Status = StatusCodes.NurEinSchnittpkt

            Else
                PS2.Y = Lotfusspunkt.Y - AsinTau2 * Math.Sin(Winkel)
                PS2.X = Lotfusspunkt.X - AsinTau2 * Math.Cos(Winkel)

                Dim Delta1 As Ortho = PA.Delta(PS1)
                Dim Delta2 As Ortho = PA.Delta(PS2)

                eduS1_pabst = Delta1.StreckeKoo
                eduS2_Pabst = Delta2.StreckeKoo


                Dim vertauschen As Boolean
                vertauschen = False
                ' Order by distance from PA so that PS1 is the nearer point; on a tie the original
                ' order stays.
                If eduS2_Pabst < eduS1_pabst Then
                    vertauschen = True
                End If

                If vertauschen Then
                    Tausch = PS1
                    PS1 = PS2
                    PS2 = Tausch
                End If
            End If

            ' Near-tangent tolerance of 0.01 coordinate units. Both points collapse to their
            ' midpoint and share one instance, and the Status set above is kept.
            If Math.Abs(eduSPM12 - Radius) < 0.01 Then
                PS1.Y = (PS1.Y + PS2.Y) / 2.0
                PS1.X = (PS1.X + PS2.X) / 2.0
                PS2 = PS1

                IstBerührpunkt = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Signed perpendicular offset of Pabst from the line PA→PE: the sine of the direction
    ''' difference times the metric length PA→Pabst. Example: PE at direction 0 and Pabst at
    ''' direction π/2, length 5, gives +5; at 3π/2 it gives −5.
    ''' </summary>
    Private Shared Function PktAbstecken(PA As Ortho, PE As Ortho,
 Pabst As Ortho) As Double
        Dim RetVal As Double
        Dim WinkelPAPE As Double = PA.Delta(PE).Richtung

        Dim Delta2 As Ortho = PA.Delta(Pabst)
        Dim WinkelPAPabst As Double = Delta2.Richtung
        Dim Strecke As Double = Delta2.StreckeOert

        RetVal = Math.Sin(WinkelPAPabst - WinkelPAPE) * Strecke
        Return RetVal
    End Function

    ''' <summary>
    ''' Liefert den Schnittpunkt, der am nächsten zu PE liegt.
    ''' </summary>
    Public Function ermittle_nächsten_Schnittpunkt() As Ortho
        Dim RetVal As Ortho
        ' A tie returns PS2, and dividing both distances by QStr does not change which is smaller.
        ' After a run with no intersection, PS1 and PS2 are (0,0) points rather than Nothing, so
        ' one of them is still returned.
        If PE IsNot Nothing AndAlso PS1 IsNot Nothing AndAlso PS2 IsNot Nothing Then
            Dim Abstand1 As Double = Math.Sqrt((PE.X - PS1.X) ^ 2.0 + (PE.Y - PS1.Y) ^ 2.0) / QStr
            Dim Abstand2 As Double = Math.Sqrt((PE.X - PS2.X) ^ 2.0 + (PE.Y - PS2.Y) ^ 2.0) / QStr
            If Abstand1 < Abstand2 Then
                RetVal = PS1
            Else
                RetVal = PS2
            End If
        Else
            RetVal = Nothing
        End If
        Return RetVal
    End Function

End Class
End Namespace
