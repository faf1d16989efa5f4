''' <summary>
''' Transverse Mercator conversions on an ellipsoid given by its two semi-axes. Every series
''' derives its parameters from these, so both axes must belong to the same ellipsoid.
''' </summary>
Public NotInheritable Class UTMUmrechner

    ''' <summary>
    ''' A new instance uses the Hayford ellipsoid until WGS84() or Bessel() is called.
    ''' </summary>
    Public Sub New()
        ' Standardmäßig Hayford-Ellipsoid
        SemiMajorAxis = 6378388
        SemiMinorAxis = 6356911.9461279465
    End Sub

    Public Sub WGS84()
        SemiMajorAxis = 6378137.0
        SemiMinorAxis = 6356752.314245179
    End Sub

    Public Sub Hayford()
        SemiMajorAxis = 6378388.0
        SemiMinorAxis = 6356911.9461279465
    End Sub

    Public Sub Bessel()
        SemiMajorAxis = 6377397.155
        SemiMinorAxis = 6356078.962821751
    End Sub

    Public Property SemiMajorAxis As Double
    Public Property SemiMinorAxis As Double

    Public Const UTMScaleFactor As Double = 0.9996
    ''' <summary>
    ''' Degrees per radian, about 57.2958; degrees are divided by it to get radians.
    ''' </summary>
    Private Const cRohGrad As Double = 180 / Math.PI

#Region " Hilfsfunktionen "
    ' Grad in Radiant umrechnen
    Private Shared Function DegToRad(ByVal deg As Double) As Double
        Return (deg / 180.0 * Math.PI)
    End Function

    ' Radiant in Grad umrechnen
    Private Shared Function RadToDeg(ByVal Rad As Double) As Double
        Return (Rad / Math.PI * 180.0)
    End Function


    ' Berechnet die Meridianbogenlänge vom Äquator bis zur Breite phi.
    Private Function ArcLengthOfMeridian(ByVal phi As Double) As Double
        Dim alpha, beta, gamma, delta, x, y, n As Double

        ' n is the third flattening, about 0.0016792 for WGS84; the series terms are powers of
        ' it.
        n = (SemiMajorAxis - SemiMinorAxis) / (SemiMajorAxis + SemiMinorAxis)
        x = (n * n)
        y = (n * n * n)
        Dim tmp_4 = (n * n * n * n)
        Dim tmp_5 As Double = (n * n * n * n * n)
        Dim faktor As Double = (SemiMajorAxis + SemiMinorAxis) / 2 * (1 + (x / 4) + (tmp_4 / 64))

        alpha = ((-3 * n / 2) + (9 * y / 16) + (-3 * tmp_5 / 32))
        beta = ((15 * x / 16) + (-15 * tmp_4 / 32))
        gamma = ((-35 * y / 48) + (105 * tmp_5 / 256))
        delta = ((315 * tmp_4 / 512))

        ' phi is in radians. The result is the meridian distance in metres and carries the
        ' sign of phi.
        Return (faktor * (phi + (alpha * Math.Sin(2 * phi)) + (beta * Math.Sin(4 * phi)) _
        + (gamma * Math.Sin(6 * phi)) + (delta * Math.Sin(8 * phi))))
    End Function


    ' Computes the central meridian for the given UTM zone.
    Private Function UTMCentralMeridian(ByVal zone As Double) As Double
        ' Zone 32 gives 9° and zone 33 gives 15°, returned in radians.
        Return DegToRad(-183.0 + (zone * 6.0))
    End Function


    ' Computes the footpoint latitude for use in converting transverse
    ' Mercator coordinates to ellipsoidal coordinates.
    Private Function FootpointLatitude(ByVal y As Double) As Double

        Dim y_, alpha_, beta_, gamma_, delta_, epsilon_, n As Double

        n = (SemiMajorAxis - SemiMinorAxis) / (SemiMajorAxis + SemiMinorAxis)
        ' y_ is the same rectifying radius as the factor in ArcLengthOfMeridian, so epsilon_
        ' is the rectifying latitude for the distance y.
        y_ = (SemiMajorAxis + SemiMinorAxis) / 2 * (1 + (n ^ 2) / 4 + (n ^ 4) / 64)

        alpha_ = ((3 * n / 2) + (-27 * n ^ 3 / 32) + (269 * n ^ 5 / 512))
        beta_ = ((21 * n ^ 2 / 16) + (-55 * n ^ 4 / 32))
        gamma_ = ((151 * n ^ 3 / 96) + (-417 * n ^ 5 / 128))
        delta_ = ((1097 * n ^ 4 / 512))
        epsilon_ = y / y_

        Return (epsilon_ + (alpha_ * Math.Sin(2 * epsilon_)) + (beta_ * Math.Sin(4 * epsilon_)) _
                    + (gamma_ * Math.Sin(6 * epsilon_)) + (delta_ * Math.Sin(8 * epsilon_)))

    End Function


    ' Converts a latitude/longitude pair to x and y coordinates in the
    ' Transverse Mercator projection.  Note that Transverse Mercator is not
    ' the same as UTM; a scale factor is required to convert between them.
    ' @param phi Latitude of the point, in radians.
    ' @param lambda Longitude of the point, in radians.
    ' @param lambda0 Longitude of the central meridian to be used, in radians.
    ' @param xOut xOut
    ' @param yOut yOut
    Private Sub MapLatLonToXY(ByVal phi As Double, ByVal lambda As Double, ByVal lambda0 As Double, ByRef xOut As Double, ByRef yout As Double)

        Dim ep2, nu2, t, t2, Tmp_A, tmp_AA As Double
        Dim tmp_1, tmp_2, tmp_3, tmp_4, tmp_5, tmp_6 As Double
        Dim cosphi = Math.Cos(phi)
        Dim cosphisquared = cosphi * cosphi

        Dim sm_aErr = SemiMajorAxis * SemiMajorAxis
        Dim sm_bErr = SemiMinorAxis * SemiMinorAxis

        ' ep2 here already includes cos²φ, and nu2 is the radius of curvature N itself, not a
        ' square.
        ep2 = (sm_aErr - sm_bErr) / sm_bErr * cosphisquared

        nu2 = sm_aErr / (SemiMinorAxis * Math.Sqrt(1 + ep2))

        Tmp_A = Math.Tan(phi)
        tmp_AA = Tmp_A * Tmp_A

        Dim Lambda_Delta = lambda - lambda0
        ' t2 holds tan⁴φ and t holds tan⁶φ.
        t2 = tmp_AA * tmp_AA
        t = tmp_AA * tmp_AA * tmp_AA

        tmp_1 = 1 - tmp_AA + ep2
        tmp_2 = 5 - tmp_AA + 9 * ep2 + 4 * (ep2 * ep2)
        tmp_3 = 5 - 18 * tmp_AA + t2 + 14 * ep2 - 58 * tmp_AA * ep2
        tmp_4 = 61 - 58 * tmp_AA + t2 + 270 * ep2 - 330 * tmp_AA * ep2
        tmp_5 = 61 - 479 * tmp_AA + 179 * t2 - t
        tmp_6 = 1385 - 3111 * tmp_AA + 543 * t2 - t

        ' xOut is unscaled and carries no 500000 offset; yOut starts from the meridian arc.
        ' Both are in metres.
        xOut = nu2 * cosphi * Lambda_Delta _
                  + (nu2 / 6.0 * cosphi ^ 3.0 * tmp_1 * Lambda_Delta ^ 3.0) _
                  + (nu2 / 120.0 * (cosphi ^ 5.0) * tmp_3 * (Lambda_Delta ^ 5.0)) _
                  + (nu2 / 5040.0 * cosphi ^ 7.0 * tmp_5 * Lambda_Delta ^ 7.0)

        yout = ArcLengthOfMeridian(phi) _
                   + (Tmp_A / 2.0 * nu2 * cosphisquared * (Lambda_Delta ^ 2.0)) _
                   + (Tmp_A / 24.0 * nu2 * cosphi ^ 4 * tmp_2 * Lambda_Delta ^ 4) _
                   + (Tmp_A / 720.0 * nu2 * cosphi ^ 6.0 * tmp_4 * Lambda_Delta ^ 6) _
                   + (Tmp_A / 40320.0 * nu2 * cosphi ^ 8 * tmp_6 * Lambda_Delta ^ 8)

    End Sub

    Private Sub MapXYToLatLon(ByVal x As Double, ByVal y As Double, ByVal lambda0 As Double, ByRef Lat As Double, ByRef Lon As Double)

        Dim phif As Double ' Fußpunktbreite in Radiant
        Dim Ep2, nf2, p, Tf, Tf2, Tf4, Cosphi2 As Double
        Dim Tmp_PD, Tmp_1, Tmp_2, Tmp_3 As Double

        'Fussfunktion von y auf lat
        phif = FootpointLatitude(y)

        'Hilfsgrössen für Taylor-Entwicklungen
        p = (SemiMajorAxis ^ 2 - SemiMinorAxis ^ 2) / SemiMinorAxis ^ 2

        ' Cosphi2 is cos φf itself; only Ep2 uses its square.
        Cosphi2 = Math.Cos(phif) : Ep2 = p * Cosphi2 ^ 2
        nf2 = SemiMajorAxis ^ 2 / (SemiMinorAxis * Math.Sqrt(1 + Ep2))

        Tmp_PD = nf2 ' Zwischenspeicher für die Potenzen von nf2
        Tf = Math.Tan(phif)

        Tf2 = Tf * Tf : Tf4 = Tf2 * Tf2

        ' Each statement first uses Tmp_PD and then multiplies it by nf2, so the coefficients
        ' get nf to the powers 1 through 8 in order. Reordering these lines changes every
        ' coefficient.
        Dim Tmp_PDN = 1 / (Tmp_PD * Cosphi2) : Tmp_PD = Tmp_PD * nf2
        Dim Tmp_1B = Tf / (2 * Tmp_PD) : Tmp_PD = Tmp_PD * nf2
        Dim Tmp_1C = 1 / (6 * Tmp_PD * Cosphi2) : Tmp_PD = Tmp_PD * nf2
        Tmp_2 = Tf / (24 * Tmp_PD) : Tmp_PD = Tmp_PD * nf2

        Dim Tmp_1D = 1 / (120 * Tmp_PD * Cosphi2) : Tmp_PD = Tmp_PD * nf2
        Tmp_3 = Tf / (720 * Tmp_PD) : Tmp_PD = Tmp_PD * nf2
        Dim Tmp_1E = 1 / (5040 * Tmp_PD * Cosphi2) : Tmp_PD = Tmp_PD * nf2
        Dim Tmp_4F = Tf / (40320 * Tmp_PD)


        Dim Tmp_A1 = -1 - Ep2
        Tmp_1 = -1 - 2 * Tf2 - Ep2


        Dim Tmp_B1 = 5 + 3 * Tf2 + 6 * Ep2 - 6 * Tf2 * Ep2 - 3 * (Ep2 * Ep2) - 9 * Tf2 * (Ep2 * Ep2)
        Dim Tmp_B2 = 5 + 28 * Tf2 + 24 * Tf4 + 6 * Ep2 + 8 * Tf2 * Ep2

        Dim Tmp_C1 = -61 - 90 * Tf2 - 45 * Tf4 - 107 * Ep2 + 162 * Tf2 * Ep2

        Dim Tmp_C2 = -61 - 662 * Tf2 - 1320 * Tf4 - 720 * (Tf4 * Tf2)
        Dim Tmp_D1 = 1385 + 3633 * Tf2 + 4095 * Tf4 + 1575 * (Tf4 * Tf2)


        ' x is the distance from the central meridian in metres; Lat and Lon are returned in
        ' radians.
        Lat = phif + Tmp_1B * Tmp_A1 * (x * x) + Tmp_2 * Tmp_B1 * (x ^ 4) + Tmp_3 * Tmp_C1 * (x ^ 6) + Tmp_4F * Tmp_D1 * (x ^ 8)

        Lon = lambda0 + Tmp_PDN * x + Tmp_1C * Tmp_1 * (x ^ 3) + Tmp_1D * Tmp_B2 * (x ^ 5) + Tmp_1E * Tmp_C2 * (x ^ 7)


    End Sub

#End Region

#Region " LatLonToUTMXY "

    ' Die transformierten Koordinaten werden mit dem UTMScaleFactor
    '  skaliert und x wird um 500000 verschoben.

    ' In einem letzten Schritt wird noch geprüft ob y negativ ist
    '  und es werden gegebenenfalls 10 Millionen addiert


    Public Sub LatLonToUTMXY(ByVal Breite As Double, ByVal Laenge As Double, ByVal zone As Double, ByRef xOut As Double, ByRef yOut As Double)

        ' Breite and Laenge arrive in degrees. xOut becomes the easting without zone prefix,
        ' and yOut the northing.
        Breite = Breite / cRohGrad
        Laenge = Laenge / cRohGrad

        ' A point on the central meridian yields xOut 0 here and 500000 after the offset.
        MapLatLonToXY(Breite, Laenge, UTMCentralMeridian(zone), xOut, yOut)

        ' Adjust by offsets and scale factor
        xOut = xOut * UTMScaleFactor + 500000.0
        yOut = yOut * UTMScaleFactor

        ' Only southern latitudes give a negative northing; adding 10,000,000 keeps it
        ' positive.
        If yOut < 0.0 Then
            yOut = yOut + 10000000.0
        End If
    End Sub

#End Region

#Region " UTMXYToLatLon "
    ' Die X-Komponente wird um 500000 reduziert, die Y-Komponente
    '  falls die Koordinate in der südlichen Halbkugel liegt um 10 Millionen;
    '  anschließend wird der Maßstabsfaktor herausgerechnet.


    Public Sub UTMXYToLatLon(ByVal x As Double, ByVal y As Double, ByVal zone As Integer, ByVal southhemi As Boolean, ByRef lat As Double, ByRef lon As Double)

        If zone = 0 Then
            zone = Convert.ToInt32(Math.Floor(x / 1000000))
            x = x Mod 1000000
        End If
        ' Strips a zone prefix, so 32512345 becomes 512345.
        If x > 999999 Then
            x = x Mod 1000000
        End If
        x -= 500000.0
        x /= UTMScaleFactor

        If (southhemi) Then
            y -= 10000000.0
        End If

        ' A northern northing below 5,000,000 is read as if its leading 5 million were left off, so
        ' 801234 becomes 5801234. Any genuine northing under that value is shifted as well.
        If (Not southhemi) AndAlso (y < (5000000)) Then
            y += 5000000
        End If
        y /= UTMScaleFactor

        Dim cmeridian As Double = UTMCentralMeridian(zone)

        ' lat and lon come back in radians.
        MapXYToLatLon(x, y, cmeridian, lat, lon)
    End Sub



    ''' <summary>
    ''' The central meridian is 3 · zone degrees and no scale factor is removed. x must come
    ''' without the zone prefix, since only 500000 is subtracted. Results are in radians.
    ''' </summary>
    Public Sub GKXYToLatLon(ByVal x As Double, ByVal y As Double, ByVal zone As Integer, ByVal southhemi As Boolean, ByRef lat As Double, ByRef lon As Double)

        x -= 500000.0
        If (southhemi) Then
            y -= 10000000
        End If
        Dim cmeridian As Double = DegToRad(3 * zone)

        MapXYToLatLon(x, y, cmeridian, lat, lon)
    End Sub


    ''' <summary>
    ''' Laenge and Breite are in degrees, and Meridian is the strip number, only read here. No
    ''' scale factor is applied, as Gauss-Krüger uses 1.
    ''' </summary>
    Public Sub GeogrGauss(ByVal Laenge As Double, ByVal Breite As Double, ByRef Meridian As Integer, ByRef Rechtswert As Double, ByRef Hochwert As Double)
        Dim Laenge0 As Integer
        Dim delta_l As Double

        ' Ellipsoidparameter: a große Halbachse, b kleine Halbachse
        Dim a As Double = SemiMajorAxis
        Dim b As Double = SemiMinorAxis
        ' erste und zweite Exzentrizität
        Dim e2 = (a ^ 2 - b ^ 2) / a ^ 2

        Dim ep2b = (a ^ 2 - b ^ 2) / b ^ 2
        ' Strip 4 gives 12°. Laenge0 is an Integer, so Laenge0 / 3 later gives back exactly
        ' Meridian; strip 4 and r = 12345 give Rechtswert 4512345.
        Laenge0 = Meridian * 3 ' Länge des Mittelmeridians

        delta_l = (Laenge - Laenge0) / cRohGrad 'Abweichung vom zentralen Meridian
        Breite /= cRohGrad 'Winkel ins Bogenmass umrechnen

        ' Meridianbogen vom Aequator bis zur Breite B
        ' BREITENPARAMETER

        Dim erg6 As Double

        Dim mittel = (a - b) / (a + b)
        erg6 = (a + b) / 2 * (1 + (0.25 * (mittel ^ 2)) + ((1 / 64) * (mittel ^ 4)))
        Dim BP1 As Double = ((-3 / 2) * mittel) + ((9 / 16) * (mittel ^ 3)) - ((3 / 32) * (mittel ^ 5))
        Dim BP2 As Double = ((15 / 16) * (mittel ^ 2)) - ((15 / 32) * (mittel ^ 4))
        Dim BP3 As Double = ((-35 / 48) * (mittel ^ 3)) + ((105 / 256) * (mittel ^ 5))
        Dim BP4 As Double = ((315 / 512) * (mittel ^ 4))


        ' Meridianbogenlänge
        Dim erg = erg6 * (Breite + (BP1 * Math.Sin(2 * Breite)) + (BP2 * Math.Sin(4 * Breite)) _
              + (BP3 * Math.Sin(6 * Breite)) + (BP4 * Math.Sin(8 * Breite)))


        'Hilfsgrössen für Hochwert
        Dim eta As Double = Math.Sqrt(ep2b * (Math.Cos(Breite) ^ 2))
        Dim t1 As Double = Math.Tan(Breite)

        'NU ist Krümmungsradius des ersten Vertikals
        Dim v1 = a ^ 2 / (b * Math.Sqrt(1 + (eta ^ 2)))

        'Gauss'schen Hochwert rechnen (y-Achse)
        Dim h = erg + t1 / 2 * v1 * (Math.Cos(Breite) ^ 2) * (delta_l ^ 2) + t1 / 24 * v1 * (Math.Cos(Breite) ^ 4) * (5 - (t1 ^ 2) + 9 * (eta ^ 2) + 4 * (eta ^ 4)) * (delta_l ^ 4) + _
        t1 / 720 * v1 * (Math.Cos(Breite) ^ 6) * (61 - 58 * (t1 ^ 2) + (t1 ^ 4) + 270 * (eta ^ 2) - 330 * (t1 ^ 2) * (eta ^ 2)) * (delta_l ^ 6) + _
        t1 / 40320 * v1 * (Math.Cos(Breite) ^ 8) * (1385 - 3111 * (t1 ^ 2) + 543 * (t1 ^ 4) - (t1 ^ 6)) * (delta_l ^ 8)

        Hochwert = h
        'Gauss'scher Rechtswert rechnen (x-Achse)
        Dim r = v1 * Math.Cos(Breite) * delta_l + (1 / 6) * v1 * (Math.Cos(Breite) ^ 3) * (1 - (t1 ^ 2) + (eta ^ 2)) * (delta_l ^ 3) + _
        (1 / 120) * v1 * (Math.Cos(Breite) ^ 5) * (5 - 18 * (t1 ^ 2) + (t1 ^ 4) + 14 * (eta ^ 2) - 58 * (t1 ^ 2) * (eta ^ 2)) * (delta_l ^ 5) + _
        (1 / 5040) * v1 * (Math.Cos(Breite) ^ 7) * (61 - 479 * (t1 ^ 2) + 179 * (t1 ^ 4) - (t1 ^ 6)) * (delta_l ^ 7)

        ' Streifenkennziffer und 500000 m addieren

        Rechtswert = r + ((Laenge0 / 3) + 0.5) * 1000000
    End Sub


    ' Umrechung von Gauss auf geografische Koordinaten
    Public Sub GaussGeogr(ByVal Rechtswert As Double, ByVal Hochwert As Double, ByRef Laenge As Double, ByRef Breite As Double, ByRef Meridian As Integer)
        Dim X0 As Double
        Dim a As Double = SemiMajorAxis
        Dim b As Double = SemiMinorAxis
        Dim e2 = (a ^ 2 - b ^ 2) / a ^ 2
        Dim ep2 = (a ^ 2 - b ^ 2) / b ^ 2

        ' Meridian 0 is replaced by the leading digits of Rechtswert, so 4512345 gives 4, and
        ' the caller sees the new value.
        If Meridian = 0 Then
            ' Side Effekt zur Änderung der Variablen Meridian (Byref)
            Meridian = Convert.ToInt32((Convert.ToInt32(Rechtswert)) \ 1000000)
        End If

        X0 = Meridian * 3
        ' Shortened values are completed: a Hochwert under 1,000,000 gets 5,000,000 added, and
        ' a Rechtswert under 1,000,000 gets the strip prefix.
        If Hochwert < 1000000 Then Hochwert = Hochwert + 5000000 ' Andere Berechung für häufig auftretende Situation
        If Rechtswert < 1000000 Then Rechtswert = Rechtswert + Meridian * 1000000


        ' yR0 is the signed distance from the central meridian, so 4512345 in strip 4 gives
        ' 12345.
        Dim yR0 = Rechtswert - Meridian * 1000000.0 - 500000

        'Berechung der Fusspunktbreite
        Dim breiten As Double
        Dim breite0 As Double

        Dim mittel1 = (a - b) / (a + b)
        Dim erg3 = ((a + b) / 2) * (1 + 0.25 * (mittel1 ^ 2) + ((1 / 64) * (mittel1 ^ 4)))
        Dim BP1a As Double = (3 / 2 * mittel1) + ((-27 / 32) * (mittel1 ^ 3)) + ((269 / 512) * (mittel1 ^ 5))
        Dim BP2a As Double = (((21 / 16) * (mittel1 ^ 2)) + ((-55 / 32) * (mittel1 ^ 4)))
        Dim BP3a As Double = ((151 / 96) * (mittel1 ^ 3)) + ((-417 / 128) * (mittel1 ^ 5))
        Dim BP4a As Double = ((1097 / 512) * (mittel1 ^ 4))


        breite0 = Hochwert / erg3
        breiten = BP1a * Math.Sin(2 * breite0) + BP2a * Math.Sin(4 * breite0) + BP3a * Math.Sin(6 * breite0) + BP4a * Math.Sin(8 * breite0)
        breiten = Math.Abs(breite0 + breiten)

        ' Fußpunktbreite

        Dim eta = Math.Sqrt(ep2 * (Math.Cos(breiten) ^ 2))

        Dim nu = (a ^ 2) / (b * Math.Sqrt(1 + eta ^ 2))

        Dim L As Double = Math.Tan(breiten)

        ' Both series are turned into degrees; Laenge adds its series result to the central
        ' meridian X0.
        Breite = (breiten + L / (2 * nu ^ 2) * (-1 - eta ^ 2) * (yR0 ^ 2) _
                            + L / (24 * nu ^ 4) * (5 + 3 * (L ^ 2) + 6 * (eta ^ 2) - 6 * (L ^ 2) * (eta ^ 2) - 3 * (eta ^ 4) - 9 * (L ^ 2) * (eta ^ 4)) * (yR0 ^ 4) _
                                    + L / (720 * nu ^ 6) * (-61 - 90 * (L ^ 2) - 45 * (L ^ 4) - 107 * (eta ^ 2) + 162 * (L ^ 2) * (eta ^ 2) + 45 * (L ^ 4) * (eta ^ 2)) * (yR0 ^ 6) _
                                            + L / (40320 * nu ^ 8) * (1385 + 3633 * (L ^ 2) + 4095 * (L ^ 4) + 1575 * (L ^ 6)) * (yR0 ^ 8)) * cRohGrad

        Laenge = X0 + (1 / (nu * Math.Cos(breiten)) * yR0 _
            + (1 / (6 * nu ^ 3 * Math.Cos(breiten))) * (-1 - 2 * (L ^ 2) - eta ^ 2) * (yR0 ^ 3) _
             + 1 / (120 * nu ^ 5 * Math.Cos(breiten)) * (5 + 28 * (L ^ 2) + 24 * (L ^ 4) + 6 * (eta ^ 2) + 8 * (L ^ 2) * (eta ^ 2)) * (yR0 ^ 5) _
              + 1 / (5040 * nu ^ 7 * Math.Cos(breiten)) * (-61 - 662 * (L ^ 2) - 1320 * (L ^ 4) - 720 * (L ^ 6)) * (yR0 ^ 7)) * cRohGrad
    End Sub

#End Region

End Class
