Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class DatenaustauschTests
        ''' <summary>G20/G21: two points imported from a CSV file (PNR,Y,X,Z) go out again through
        ''' "Projekt exportieren" as CSV with the same coordinates.</summary>
        <Fact>
        Public Sub CSV_importieren_und_exportieren()
            Geo.Projekt_anlegen("G20", "1,100.000,200.000,50.000", "2,103.500,204.250,51.125")
            Dim Ziel = Path.Combine(Geo.Ordner, "G20_export.csv")
            Geo.UI(Sub()
                       Geo.Bei(Of frmDatenaustausch)(Sub(f)
                                                         Geo.Element(Of Object)(f, "cmbDatenaustauschTyp").SelectedIndex = 3
                                                         Geo.Element(Of Object)(f, "txtAustauschdatei").Tag = Ziel
                                                         Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                     End Sub)
                       Geo.Menü(1, 5)
                   End Sub)
            Dim Zeilen = File.ReadAllLines(Ziel)
            Assert.True(Zeilen.Length = 2, String.Join(" | ", Zeilen.Concat(Geo.Meldungen)))
            Assert.StartsWith("1,100,200,50,", Zeilen(0))
            Assert.StartsWith("2,103.5,204.25,51.125,", Zeilen(1))
        End Sub
    End Class
End Namespace
