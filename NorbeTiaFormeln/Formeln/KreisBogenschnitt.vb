' Intersects two circles around MP1 and MP2 with radii R1 and R2. Init stores the distance and
' direction between the centres in Par and must run before Rechnen. Rechnen decides the case,
' grades the intersection angle into Status and puts the point on the side chosen by WO into
' Werte.
Imports NorbeTia.Basis.Math
Imports System

Namespace Formeln
Public NotInheritable Class KreisBogenschnitt

    Public Enum InitCodes As Byte
        OK = 0
        BogenpunkteGleich = 1
        KeinSchnittMöglich = 2
        NureinSchnittpunkt = 3
        SchleifenderSchnitt = 4
        BerechnungTrotzFehler = 5
        Unbekannter_Code = 6
        Bogenpunkte_Identisch = BogenpunkteGleich
        Kein_Schnittpunkt = KeinSchnittMöglich
        kein_Schnitt_möglich = KeinSchnittMöglich
        BeideKreiseLiegenAnEinanderOMKreiseHaben = KeinSchnittMöglich
        Nur_ein_Schnittpunkt = NureinSchnittpunkt
        Schleifend = SchleifenderSchnitt
        schleifender_Schnitt = SchleifenderSchnitt
    End Enum

    Public Enum StatusCodes As Byte
        Normal = 0              'OK
        SchnittpunktAußerhalb = 1
    End Enum

    Public MP1 As Ortho
    Public MP2 As Ortho
    Public Par As Polar
    Public WO As WinkelOptionen
    Public Status As InitCodes
    Public R1 As Double
    Public R2 As Double
    Public SchnittWinkel As Double
    Public SchnittGüte As Double
    Public Werte As Ortho
    Public InitStatus As InitCodes

    Public Sub Init()
        Par = New Polar(MP1.Delta(MP2))
    End Sub

    Public Sub Rechnen()
        Dim a, b As Double, tmp As Polar
        Dim StrA, StRequad, StZquad As Double
        Dim GonJeRadiant As Double        'Gon je Radiant
        tmp = New Polar
        ' Any runtime error is passed on to the caller.
        On Error GoTo 0
        Status = InitCodes.OK
        GonJeRadiant = Helfer.cRohGon
        'Winkeloptionen definieren
        If WO <> WinkelOptionen.Links Then
            WO = WinkelOptionen.Rechts
        End If
        StrA = Par.Strecke
        If StrA = 0 Then
            Status = InitCodes.BogenpunkteGleich  'Strecke AM=AB % gibt Math-Error!
        ElseIf (R1 + R2) < StrA Or R1 = 0 Or R2 = 0 Or Math.Abs(CDbl(R1 - R2)) > StrA Then
            Status = InitCodes.KeinSchnittMöglich
        Else
            ' Touching circles, equal to 3 decimals, give the single point R1 along the line of
            ' centres.
            If CGeo(CDbl(R1 + R2), 3) = CGeo(StrA, 3) Then
                'nur EIN SCHNITTPUNKT
                tmp.Strecke = R1
                tmp.Richtung = Par.Richtung
                Status = InitCodes.NureinSchnittpunkt

            Else
                StRequad = R1 * R1
                StZquad = R2 * R2
                StrA = StrA * StrA
                ' Cosine rule for the angle at MP2, with arccos written as atan(x/−sqrt(1−x²)) +
                ' π/2; b is the angle at MP1. Example: distance 10, R1 6 and R2 8 give cos b 0.6
                ' and cos a 0.8, so the intersection angle is π/2 and the quality is 1.
                a = (-StRequad + StZquad + StrA) / (2.0 * R2 * Par.Strecke)
                a = Math.Atan(a / -(Math.Sqrt(1.0 - a * a))) + Math.PI / 2

                b = (StRequad - StZquad + StrA) / (2 * R1 * Par.Strecke)
                b = Math.Atan(b / -(Math.Sqrt(1 - b ^ 2))) + Math.PI / 2

                SchnittWinkel = Math.PI - a - b
                SchnittGüte = Math.Sin(SchnittWinkel)

                '20 gon
                If SchnittGüte < Math.Sin(20 / GonJeRadiant) Then
                    ' Same grading as for the line intersection, but without a level for an
                    ' impossible intersection.
                    Status = InitCodes.SchleifenderSchnitt
                    If SchnittGüte < Math.Sin(5 / GonJeRadiant) Then
                        Status = InitCodes.BerechnungTrotzFehler
                    End If
                End If

                tmp.Strecke = R1
                ' The point lies R1 from MP1, turned from the line of centres by +b, or by −b for
                ' Links.
                If WO = WinkelOptionen.Links Then b = -b
                tmp.Richtung = Par.Richtung + b
            End If
            Werte = New Ortho(tmp, False)
            Werte.Y += MP1.Y
            Werte.X += MP1.X
            Werte.Z = 0
        End If
L0:
    End Sub

End Class
End Namespace
