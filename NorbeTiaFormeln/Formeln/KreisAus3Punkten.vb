' Finds the circle through P1, P2 and P3: its centre PM, radius, central angle and turning
' direction. Rechnen measures P2's ordinate off the chord P1–P3 with a Kleinpunktberechnung. If
' that ordinate rounds to zero it stops with PunkteAufEinerGeraden; otherwise it places the centre
' and derives the other values from it.
Imports NorbeTia.Basis.Math
Namespace Formeln
Public NotInheritable Class KreisAus3Punkten

    Public P1 As Ortho
    Public P2 As Ortho
    Public P3 As Ortho
    Public PM As Ortho
    Public Radius As Double
    Public GRS As Geradenschnitt
    Public MittelpunktsWinkel As Double
    Public ProblemPunkt As Boolean
    Public Bogenrichtung As DrehwinkelEnum
    Public Status As StatusCodes

    Public Enum DrehwinkelEnum As Integer
        links
        rechts
    End Enum

    Public Enum StatusCodes As Byte
        Normal = 0
        PunkteAufEinerGeraden

    End Enum

    Public Sub New()
        P1 = New Ortho
        P2 = New Ortho
        P3 = New Ortho
        PM = New Ortho
        ProblemPunkt = False
    End Sub


    Public Sub Rechnen()

        Dim p11 As Ortho
        Dim p22 As Ortho
        Dim p33 As Ortho
        Dim v1 As Ortho
        Dim v2 As Ortho
        Dim vz As Double
        Dim hs As Ortho
        Dim Kleinpunkt As Kleinpunktberechnung
        p11 = P1(P2)
        p22 = P2(P3)
        v1 = P1.Delta(P2)
        v2 = P2.Delta(P3)
        p33 = p11.Delta(p22) 'Diesen Wert zB muss KBS kennen 
        hs = P1.Delta(P3)
        ' With the measured values left at zero, the chord P1→P3 is itself the line system, so YAB
        ' is P2's signed distance from the chord.
        Kleinpunkt = New Kleinpunktberechnung
        Kleinpunkt.PA = P1
        Kleinpunkt.PE = P3
        Kleinpunkt.Init()
        Kleinpunkt.Altpunkt = P2
        Kleinpunkt.Abstecken()

        ' Rounding to two decimals treats a P2 within 0.005 of the chord as collinear; PM is then
        ' Nothing.
        If CGeo(Kleinpunkt.YAB, 2) = 0 Then
            Status = StatusCodes.PunkteAufEinerGeraden
            PM = Nothing
            Exit Sub
        Else
            Status = StatusCodes.Normal
            If PM Is Nothing Then PM = New Ortho
        End If

        'ACHTUNG: Y ist auf einer Parallelen zu P2-P3 um YAB mittig der Punkte verschoben

        vz = p33.StreckeKoo * Math.Cos(p33.Richtung - v1.Richtung) / Math.Sin(v2.Richtung - v1.Richtung)

        PM.Y = p22.Y + vz * Math.Sin(v2.Richtung + Math.PI / 2)
        PM.X = p22.X + vz * Math.Cos(v2.Richtung + Math.PI / 2)
        ' The sign of the ordinate tells which side of the chord P2 lies on, and so the turning
        ' direction.
        If Kleinpunkt.YAB < 0 Then
            Bogenrichtung = DrehwinkelEnum.rechts
        Else
            Bogenrichtung = DrehwinkelEnum.links
        End If
        Radius = PM.Delta(P2).StreckeOert
        ' Uses tan(angle/4) = 2h/c for arc height h over chord c. Example: P2 at the top of a
        ' semicircle gives h = r and c = 2r, so 4·atan(1) = π.
        MittelpunktsWinkel = 4 * Math.Atan(2 * Math.Abs(Kleinpunkt.YAB) / hs.StreckeOert)

    End Sub
End Class
End Namespace
