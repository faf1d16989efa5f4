' Fits a circular arc of given Radius between two lines and returns the tangent points BA and BE,
' the centre BM and the tangent length. Rechnen hands both lines to Geradenschnitt and copies its
' angle and quality. It then recomputes the intersection PS12 from the slopes Geradenschnitt
' reports. From PS12 the tangent length is laid off towards PA1 and towards PA2. The centre sits
' one radius from BA, perpendicular to the first line, on BE's side. Radius is metric and is
' scaled by Rechenparameter.QStr.
Imports NorbeTia.Formeln.Helfer
Imports NorbeTia.Formeln.Rechenparameter

Namespace Formeln
Public NotInheritable Class TangentenSchnitt
    Public PA1 As New Ortho
    Public PE1 As New Ortho
    Public PA2 As New Ortho
    Public PE2 As New Ortho
    Public Radius As Double
    Public BA As New Ortho
    Public BE As New Ortho
    Public BM As New Ortho
    Public SchnittWinkel As Double
    Public SchnittGüte As Double
    Public StrG1 As Double  'streckengewicht gerade 1 für ersten Geradenpunkt [0...1]
    Public StrG2 As Double  'ebenso für 2
    ''' <summary>
    ''' Output, metric: the coordinate tangent length divided by QStr.
    ''' </summary>
    Public Tangentenlänge As Double 'Tangentenlänge in Metern

    Public Sub Rechnen()
        Dim PS12 As New Ortho
        Dim PS2 As New Ortho
        Dim PS3 As New Ortho
        Dim winkelP1S3PS12 As Double
        Dim winkelP2S3PS12 As Double
        Dim WinkelTau12 As Double
        Dim eduRadius As Double
        Dim Polar As New Polar
        Dim WinkelR1_PS2 As Double
        Dim WinkelR2_PS2 As Double

        Dim Gerade As New Geradenschnitt

        Gerade.PA1 = Me.PA1
        Gerade.PE1 = Me.PE1
        Gerade.PA2 = Me.PA2
        Gerade.PE2 = Me.PE2
        Gerade.Init()
        Gerade.Rechnen()

        SchnittWinkel = Gerade.SchnittWinkel
        SchnittGüte = Gerade.SchnittGüte

        eduRadius = Me.Radius * QStr

        PS2 = Gerade.PA1
        PS3 = Gerade.PA2

        ' Same line–line formula as in KreisGeradenschnitt, treating Steigung1_m and Steigung2_n
        ' as dY/dX slopes through PA1 and PA2.
        PS12.X = (PS3.Y - PS2.Y + (Gerade.Steigung1_m * PS2.X) -
                  (Gerade.Steigung2_n * PS3.X)) / (Gerade.Steigung1_m - Gerade.Steigung2_n)
        PS12.Y = PS2.Y + (Gerade.Steigung1_m * (PS12.X - PS2.X))

        winkelP1S3PS12 = PS12.Delta(Gerade.PA1).Richtung
        winkelP2S3PS12 = PS12.Delta(Gerade.PA2).Richtung

        ' The angle turning from the direction towards PA1 to the direction towards PA2,
        ' normalised into 0…2π.
        If winkelP1S3PS12 < winkelP2S3PS12 Then
            WinkelTau12 = winkelP2S3PS12 - winkelP1S3PS12
        Else
            WinkelTau12 = WinkelOk(winkelP2S3PS12 - winkelP1S3PS12)
        End If


        ' Deflection α = π − |τ|, normalised; tangent length T = R·|tan(α/2)|. Example: τ = π/2
        ' gives α = π/2 and T = R·tan(π/4) = R. τ = 3π/2 gives α = 3π/2 and tan = −1, again R.
        WinkelR1_PS2 = WinkelOk(Math.PI - Math.Abs(WinkelTau12))
        WinkelR2_PS2 = Math.Abs(eduRadius * Math.Tan(WinkelR1_PS2 / 2.0))

        Tangentenlänge = WinkelR2_PS2 / QStr

        Polar.Richtung = winkelP1S3PS12
        Polar.Strecke = WinkelR2_PS2
        ' Oertlich = True uses the coordinate length unscaled. The result is only a difference,
        ' hence the addition of PS12 below.
        BA = New Ortho(Polar, True)

        BA.Y += PS12.Y
        BA.X += PS12.X

        Polar.Richtung = winkelP2S3PS12
        Polar.Strecke = WinkelR2_PS2
        BE = New Ortho(Polar, True)

        BE.Y += PS12.Y
        BE.X += PS12.X

        ' The sign of BE's offset from the line BA→PA1 picks the side for the centre, so it lies
        ' towards the second tangent.
        If PktAbstecken(BA, Gerade.PA1, BE) > 0 Then
            Polar.Richtung = winkelP1S3PS12 + Math.PI / 2
        Else
            Polar.Richtung = winkelP1S3PS12 - Math.PI / 2
        End If

        Polar.Strecke = eduRadius

        BM = New Ortho(Polar, True)
        BM.Y += BA.Y
        BM.X += BA.X
    End Sub

    Private Shared Function PktAbstecken(PA As Ortho, PE As Ortho,
 Pabst As Ortho) As Double
        Dim Delta1 As Ortho = PA.Delta(PE)
        Dim WinkelPAPE As Double
        WinkelPAPE = Delta1.Richtung

        Dim Delta2 As Ortho = PA.Delta(Pabst)
        Dim WinkelPAPabst As Double = Delta2.Richtung
        Dim Strecke As Double = Delta2.StreckeOert

        Return Math.Sin(WinkelPAPabst - WinkelPAPE) * Strecke
    End Function
End Class
End Namespace
