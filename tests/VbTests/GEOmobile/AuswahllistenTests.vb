Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class AuswahllistenTests
        ''' <summary>Every pick list shipped in Parameter\ loads through Funktionen_Auswahlhilfe,
        ''' e.g. the height status 100 and the prism "Rundprisma" with addition constant 0.</summary>
        <Fact>
        Public Sub Auswahllisten_werden_geladen()
            Dim Listen As New Dictionary(Of Funktionen_Auswahlhilfe.Typ, List(Of Globale_Objekte.Auswahlhilfe.XML_Objekt))
            Geo.UI(Sub()
                       Funktionen_Auswahlhilfe.Lade_XMLs()
                       For Each Typ As Funktionen_Auswahlhilfe.Typ In [Enum].GetValues(GetType(Funktionen_Auswahlhilfe.Typ))
                           Listen(Typ) = Funktionen_Auswahlhilfe.Lade_Auswahltyp(Typ)
                       Next
                   End Sub)
            Assert.Empty(Geo.Meldungen)
            Assert.DoesNotContain(Listen, Function(l) l.Value.Count = 0)
            Assert.Equal("100", Listen(Funktionen_Auswahlhilfe.Typ.Höhenstatus)(0).Kennung)
            Dim Prisma = Listen(Funktionen_Auswahlhilfe.Typ.Prismen)(0)
            Assert.Equal({"Rundprisma", "0"}, {Prisma.Kennung, Prisma.Bezeichnung})
        End Sub

        ''' <summary>The picks a pick list remembers (the setting is on by default): picking A, B and A
        ''' again keeps A and B once each, read back without a leading space.</summary>
        <Fact>
        Public Sub Gemerkte_Auswahl_ohne_Doppelte()
            Dim Stelle = "T" & Guid.NewGuid.ToString("N")
            Dim Werte As List(Of String) = Nothing
            Geo.UI(Sub()
                       Try
                           For Each Wert In {"A", "B", "A"}
                               Funktionen.Auswahlhilfe_Merke_gewählten_Wert(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, Wert, Stelle)
                           Next
                           Werte = Funktionen.Auswahlhilfe_zuletzt_gewählte_Werte(Funktionen_Auswahlhilfe.Typ.Abmarkungsarten, Stelle)
                       Finally
                           Funktionen.RegDelete_GEOINT("Auswahlhilfe_Recent", "ABM_" & Stelle)
                       End Try
                   End Sub)
            Assert.Equal({"A", "B"}, Werte)
        End Sub
    End Class
End Namespace
