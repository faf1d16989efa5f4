Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Formeln

Namespace FormelnTests

    Public Class FormelnTests

        <Fact>
        Public Sub Kreis_aus_3_Punkten()
            ' East, north and west point of the circle about (Y 100, X 200) with radius 50; P2 lies
            ' left of P1 -> P3, so the arc turns left.
            Dim K As New KreisAus3Punkten With {.P1 = New Ortho(150, 200, 0), .P2 = New Ortho(100, 250, 0), .P3 = New Ortho(50, 200, 0)}
            K.Rechnen()
            Assert.Equal(KreisAus3Punkten.StatusCodes.Normal, K.Status)
            Assert.Equal(100.0, K.PM.Y, 6)
            Assert.Equal(200.0, K.PM.X, 6)
            Assert.Equal(50.0, K.Radius, 6)
            Assert.Equal(KreisAus3Punkten.DrehwinkelEnum.links, K.Bogenrichtung)
        End Sub

        <Fact>
        Public Sub Kreis_aus_3_Punkten_auf_einer_Geraden()
            Dim K As New KreisAus3Punkten With {.P1 = New Ortho(0, 0, 0), .P2 = New Ortho(50, 50, 0), .P3 = New Ortho(100, 100, 0)}
            K.Rechnen()
            Assert.Equal(KreisAus3Punkten.StatusCodes.PunkteAufEinerGeraden, K.Status)
            Assert.Null(K.PM)
        End Sub

        <Fact>
        Public Sub Geradenschnitt_mit_Parallele()
            ' Line 1 (0,0)->(100,100) moved 10 m to its left: Y - X = 14.142; line 2: Y + X = 100.
            Dim G As New Geradenschnitt With {.PA1 = New Ortho(0, 0, 0), .PE1 = New Ortho(100, 100, 0),
                                              .PA2 = New Ortho(0, 100, 0), .PE2 = New Ortho(100, 0, 0), .a1 = 10}
            G.Init()
            Assert.Equal(Geradenschnitt.InitCodes.Normal, G.InitStatus)
            G.Rechnen()
            Assert.Equal(57.0711, G.Werte.Y, 4)
            Assert.Equal(42.9289, G.Werte.X, 4)
        End Sub

        <Fact>
        Public Sub Geradenschnitt_parallele_Geraden()
            Dim G As New Geradenschnitt With {.PA1 = New Ortho(0, 0, 0), .PE1 = New Ortho(100, 100, 0),
                                              .PA2 = New Ortho(10, 0, 0), .PE2 = New Ortho(110, 100, 0)}
            G.Init()
            Assert.Equal(Geradenschnitt.InitCodes.KeinSchnittmöglich, G.InitStatus)
        End Sub

        <Fact>
        Public Sub Kreis_Geraden_Schnitt()
            ' Line Y = X through the centre of a circle with radius 10: (±7.0711, ±7.0711), the point
            ' nearer to PA first.
            Dim KG As New KreisGeradenschnitt With {.PA = New Ortho(-20, -20, 0), .PE = New Ortho(20, 20, 0), .PM = New Ortho(0, 0, 0), .Radius = 10}
            KG.Rechnen()
            Assert.Equal(KreisGeradenschnitt.StatusCodes.OK, KG.Status)
            Assert.Equal(-7.0711, KG.PS1.Y, 4)
            Assert.Equal(-7.0711, KG.PS1.X, 4)
            Assert.Equal(7.0711, KG.PS2.Y, 4)
            Assert.Equal(7.0711, KG.PS2.X, 4)
        End Sub

        <Fact>
        Public Sub Kreis_Geraden_Schnitt_Parallele_zu_einer_Geraden_nach_Westen()
            ' The line runs west (equal X, PE at lower Y); the offset 5 lies on its right, north at
            ' X 5, as for any line that is not exactly along Y: (±8.6603, 5), the point nearer to PA first.
            Dim KG As New KreisGeradenschnitt With {.PA = New Ortho(20, 0, 0), .PE = New Ortho(-20, 0, 0), .PM = New Ortho(0, 0, 0), .Radius = 10, .a1 = 5}
            KG.Rechnen()
            Assert.Equal(KreisGeradenschnitt.StatusCodes.OK, KG.Status)
            Assert.Equal(8.6603, KG.PS1.Y, 3)
            Assert.Equal(5.0, KG.PS1.X, 3)
            Assert.Equal(-8.6603, KG.PS2.Y, 3)
            Assert.Equal(5.0, KG.PS2.X, 3)
        End Sub

        <Fact>
        Public Sub Kreis_Geraden_Schnitt_ohne_Schnittpunkt()
            ' Y = X + 10 passes the centre at 7.07 m, farther than the radius 5.
            Dim KG As New KreisGeradenschnitt With {.PA = New Ortho(-10, -20, 0), .PE = New Ortho(30, 20, 0), .PM = New Ortho(0, 0, 0), .Radius = 5}
            KG.Rechnen()
            Assert.Equal(KreisGeradenschnitt.StatusCodes.KeinSchnittpunkt, KG.Status)
        End Sub

        <Fact>
        Public Sub Schnitt_zweier_Kreise()
            ' Two circles of radius 5 whose centres are 6 m apart along X: (Y 4, X 3) on the right,
            ' (Y -4, X 3) on the left.
            Dim KB As New KreisBogenschnitt With {.MP1 = New Ortho(0, 0, 0), .MP2 = New Ortho(0, 6, 0), .R1 = 5, .R2 = 5}
            KB.Init()
            KB.Rechnen()
            Assert.Equal(KreisBogenschnitt.InitCodes.OK, KB.Status)
            Assert.Equal(4.0, KB.Werte.Y, 6)
            Assert.Equal(3.0, KB.Werte.X, 6)
            KB.WO = WinkelOptionen.Linksbogen
            KB.Rechnen()
            Assert.Equal(-4.0, KB.Werte.Y, 6)
        End Sub

        <Fact>
        Public Sub Schnitt_zweier_Kreise_ohne_Schnitt()
            Dim KB As New KreisBogenschnitt With {.MP1 = New Ortho(0, 0, 0), .MP2 = New Ortho(0, 6, 0), .R1 = 2, .R2 = 2}
            KB.Init()
            KB.Rechnen()
            Assert.Equal(KreisBogenschnitt.InitCodes.Kein_Schnittpunkt, KB.Status)
            Assert.Null(KB.Werte)
        End Sub

        <Fact>
        Public Sub Orthogonale_Kleinpunkte_und_Absteckung()
            ' Line A (Y 1000, X 2000) -> E (Y 1060, X 2080), 100 m, measured 100 m. Abscissa 50 and
            ' ordinate 10 (to the right): 50 * (0.6, 0.8) + 10 * (0.8, -0.6) = (38, 34).
            Dim K As New Kleinpunktberechnung With {.PA = New Ortho(1000, 2000, 0), .PE = New Ortho(1060, 2080, 0), .PEX = 100}
            K.Init()
            K.X = 50 : K.Y = 10
            K.Rechnen()
            Assert.Equal(1038.0, K.m_Werte.Y, 6)
            Assert.Equal(2034.0, K.m_Werte.X, 6)
            ' Stake-out turns the point back into abscissa and ordinate.
            K.Altpunkt = New Ortho(1038, 2034, 0)
            K.X = 0 : K.Y = 0
            K.Abstecken()
            Assert.Equal(50.0, K.X, 6)
            Assert.Equal(10.0, K.Y, 6)
        End Sub

        <Fact>
        Public Sub Zwischenpunkte_auf_dem_Bogen()
            ' Quarter circle, radius 10, clockwise from BA (north of BM) to BE (east of BM): arc
            ' 15.708 m; one point in the middle at 50 gon, heights halfway.
            Dim Z As New ZwischenPunktberechnung With {.BA = New Ortho(0, 10, 100), .BM = New Ortho(0, 0, 0), .BE = New Ortho(10, 0, 102),
                                                       .Typ = ZwischenPunktberechnung.Typen.Bogenlänge_und_Zwischenpunktanzahl_ist_egal, .Zwischenpunktanzahl = 1}
            Z.Init()
            Z.Berechnen()
            Assert.Equal(ZwischenPunktberechnung.StatusCodes.OK, Z.Status)
            Assert.Equal(7.854, Z.Bogenlänge, 3)
            Assert.Single(Z.Zwischenpunkte)
            Assert.Equal(7.0711, Z.Zwischenpunkte(0).Y, 4)
            Assert.Equal(7.0711, Z.Zwischenpunkte(0).X, 4)
            Assert.Equal(101.0, Z.Zwischenpunkte(0).Z, 6)
        End Sub

        <Fact>
        Public Sub Fläche_mit_Bogen()
            ' Square 10 x 10, corners clockwise: 100 m²; a radius 10 on the edge (0,10)->(10,10)
            ' adds the segment 50 * (π/3 - sin(π/3)) = 9.0586 m². Anticlockwise corners are Linksläufig.
            Dim F As New Flächenberechnung(4)
            Dim Ecken As Ortho() = {New Ortho(0, 0, 0), New Ortho(0, 10, 0), New Ortho(10, 10, 0), New Ortho(10, 0, 0)}
            For i As Integer = 0 To 3
                F.Eckpunkte(i) = New EckpunktFLFormeln With {.Punkt = Ecken(i), .Radius = If(i = 1, 10, 0)}
            Next
            F.FlächeRechnen()
            Assert.Equal(StatusCodes.gespeichert, F.Statuscode)
            Assert.Equal(109.0586, F.Fläche, 4)
            Array.Reverse(F.Eckpunkte)
            F.Eckpunkte(2).Radius = 0
            F.FlächeRechnen()
            Assert.Equal(StatusCodes.Fehler_falsche_Drehrichtung, F.Statuscode)
            Assert.Equal(-100.0, F.Fläche, 6)
        End Sub

        <Fact>
        Public Sub Polar_aus_Ortho_ist_horizontal()
            ' A coordinate difference (Y 30, X 40) gives a horizontal length of 50 and no height difference.
            Dim P As New Polar(New Ortho(30, 40, 0))
            Assert.Equal(50.0 / Rechenparameter.QStr, P.StreckeHor, 6)
            Assert.Equal(0.0, P.Deltah, 6)
        End Sub

    End Class

End Namespace
