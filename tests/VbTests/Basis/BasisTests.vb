Imports System.Text
Imports NorbeTia.Basis

Namespace BasisTests

    Public Class BasisTests

        <Fact>
        Public Sub CRC32_rechnet_mit_Startwert_0_ohne_Schluss_XOR()
            ' Table-driven, reflected polynomial EDB88320, started at 0 and not inverted at the end:
            ' "123456789" gives 2DFD2D88 (the standard CRC-32 would give CBF43926).
            Assert.Equal(&H2DFD2D88UI, CRC32.CalculateBlockCRC32(Encoding.ASCII.GetBytes("123456789")))
        End Sub

        <Fact>
        Public Sub BetragInWorten_mit_Cent()
            ' 1234.56: block "001" gives "eintausend", "234" units before tens; the cents by recursion.
            Assert.Equal("eintausendzweihundertvierunddreißig Euro sechsundfünfzig Cent", BetragInWorten.Konvertiere(1234.56))
        End Sub

        <Fact>
        Public Sub Fehlergrenzen_nach_Bezeichnung_und_Rückfall_auf_NRW_96()
            ' NRW ab 1974, S = 100: 1.5 * (0.05 + 0.0003 * 100 + 0.008 * 10) = 0.24; the label is
            ' trimmed and compared without case. An unknown label falls back to NRW ab 1996 (factor 1.0).
            Assert.Equal(0.24, Fehlergrenzen.ermittle_Fehlergrenze(100, Fehlergrenzen.mögliche_Formelkennungen.Streckenvergleich_Abriß, " nrw AB 1974 "), 10)
            Assert.Equal(0.16, Fehlergrenzen.ermittle_Fehlergrenze(100, Fehlergrenzen.mögliche_Formelkennungen.Streckenvergleich_Abriß, "unbekannt"), 10)
        End Sub

        <Fact>
        Public Sub UTM_hin_und_zurück()
            ' 51° N, 9° E lies on the central meridian of zone 32: easting 500000 with the zone in
            ' front, northing 0.9996 * meridian arc of 51° on WGS84 = 5649824.888 m.
            Dim Y, X, Breite, Länge As Double
            Funktionen.Koordinatenmivimextion_Geografisch_UTM(51.0, 9.0, Y, X, True)
            Assert.Equal(32500000.0, Y, 3)
            Assert.Equal(5649824.888, X, 2)
            Funktionen.Koordinatenmivimextion_UTM_Geografisch(Y, X, Breite, Länge)
            Assert.Equal(51.0, Breite, 7)
            Assert.Equal(9.0, Länge, 7)
        End Sub

    End Class

End Namespace
