Imports System.Text
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class LizenzTests
        ''' <summary>G1: the start's licence check refuses without a licence file, and refuses a file
        ''' whose licence data do not carry the maker's signature (here: edited by hand).</summary>
        <Fact>
        Public Sub Start_ohne_gültige_Lizenz_wird_verweigert()
            Dim Ergebnis As Boolean = True
            Geo.UI(Sub()
                       Geo.Leeren()
                       Ergebnis = Funktionen.Prüfe_Lizenz()
                   End Sub)
            Assert.False(Ergebnis)
            Assert.StartsWith("Keine Lizenzdatei gefunden!", Assert.Single(Geo.Meldungen))

            Dim Datei = Path.Combine(Globale_Objekte.ProgrammPfad, "geoint.gslic")
            Dim Daten = Convert.ToBase64String(Encoding.UTF8.GetBytes("<Lizenz><Büroname>Testbüro</Büroname><Modul_GEOINT>2</Modul_GEOINT></Lizenz>"))
            File.WriteAllLines(Datei, {"lizenz=" & Daten, "signatur=" & Convert.ToBase64String(New Byte(127) {})})
            Try
                Geo.UI(Sub()
                           Geo.Leeren()
                           Ergebnis = Funktionen.Prüfe_Lizenz()
                       End Sub)
            Finally
                File.Delete(Datei)
            End Try
            Assert.False(Ergebnis)
            Assert.StartsWith("Die Lizenz konnte nicht verifiziert werden!", Assert.Single(Geo.Meldungen))
        End Sub
    End Class
End Namespace
