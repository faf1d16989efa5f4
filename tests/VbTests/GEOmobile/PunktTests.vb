Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class PunktTests
        Private Shared Function Lage(PNR As String) As String
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)
            If P Is Nothing Then Return Nothing
            Return P.Lagen(0).Y.ToString("0.000") & "/" & P.Lagen(0).X.ToString("0.000")
        End Function

        ''' <summary>Opens "Punktverwaltung" and there the handler (on the first row of the list).</summary>
        Private Shared Sub In_der_Punktübersicht(Handler As String, Optional Skript As Action(Of frmPunktbearbeitung) = Nothing)
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktübersicht)(Sub(f)
                                                         Dim Grid = Geo.Element(Of Object)(f, "GridPunkte")
                                                         If Grid.Rows.Count > 0 Then Grid.ActivateCell(0, 0)
                                                         Geo.Rufe(f, Handler, Nothing, EventArgs.Empty)
                                                     End Sub)
                       If Skript IsNot Nothing Then Geo.Bei(Of frmPunktbearbeitung)(Skript)
                       Geo.Menü(0, 0)
                   End Sub)
        End Sub

        ''' <summary>G5: a point added in the point editor, its X edited, then deleted.</summary>
        <Fact>
        Public Sub Punkt_hinzufügen_bearbeiten_löschen()
            Geo.Projekt_anlegen("G5")
            In_der_Punktübersicht("cmdHinzu_Click", Sub(f)
                               Geo.Rufe(f, "Toolbar_hinzu")
                               Geo.Element(Of Object)(f, "txtPNR").Value = "7"
                               Geo.Element(Of Object)(f, "txtY").Value = 10.5
                               Geo.Element(Of Object)(f, "txtX").Value = 20.25
                               Geo.Rufe(f, "Toolbar_ok")
                           End Sub)
            Assert.True("10,500/20,250" = Lage("7"), String.Join(" | ", Geo.Meldungen))
            In_der_Punktübersicht("GridPunkte_DoubleClick", Sub(f)
                               Geo.Rufe(f, "Toolbar_bearbeiten")
                               Geo.Element(Of Object)(f, "txtX").Value = 30.75
                               Geo.Rufe(f, "Toolbar_ok")
                           End Sub)
            Assert.True("10,500/30,750" = Lage("7"), String.Join(" | ", Geo.Meldungen))
            Geo.Antwort("löschen?", 0)
            In_der_Punktübersicht("cmdLöschen_Click")
            Assert.Null(Lage("7"))
        End Sub

        ''' <summary>G5: the filter screen. A point number with a symbol code finds only the points whose
        ''' number ends so and that carry the code (7.1, not 7 without it); a range typed with decimal
        ''' commas (6,5 to 7,5) finds 7 and 7.1.</summary>
        <Fact>
        Public Sub Punktfilter_Punktnummer_mit_Symbolcode_und_Bereich()
            Geo.Projekt_anlegen("G5Filter", "7,10.000,20.000,0", "7.1,11.000,21.000,0", "8,12.000,22.000,0")
            Geo.UI(Sub()
                       For Each Nr In {"7.1", "8"}
                           Dim P = Funktionen.Ermittle_Punkt_zu_PNR(Nr, -1)
                           P.Symbolcode = "3"
                           P.Speichern()
                       Next
                   End Sub)
            Dim Gefunden = Function(PNR As String, PNR_bis As String, SY As String) As String
                               Globale_Objekte.Filter_Punkte = New List(Of Punkt)
                               Geo.UI(Sub()
                                          Geo.Bei(Of frmPunktübersicht)(Sub(f) Geo.Rufe(f, "cmdFilter_Click", Nothing, EventArgs.Empty))
                                          Geo.Bei(Of frmFilter)(Sub(f)
                                                                    Geo.Element(Of Object)(f, "txtPNR").Text = PNR
                                                                    Geo.Element(Of Object)(f, "txtPNR_bis").Text = PNR_bis
                                                                    Geo.Element(Of Object)(f, "txtSY").Text = SY
                                                                    Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                End Sub)
                                          Geo.Menü(0, 0)
                                      End Sub)
                               Return String.Join(" ", Globale_Objekte.Filter_Punkte.Select(Function(p) p.Punktnummer))
                           End Function
            Dim Nummer_und_Code = Gefunden("7", "", "3")
            Assert.True("7.1" = Nummer_und_Code, Nummer_und_Code & " || " & String.Join(" | ", Geo.Meldungen))
            Dim Bereich = Gefunden("6,5", "7,5", "")
            Assert.True("7 7.1" = Bereich, Bereich & " || " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G5: a point with a height, its height status emptied while Z keeps 55,5; asked to
        ''' choose a status or empty Z, "Höhe verwerfen" empties Z, so 55,5 is not stored again.</summary>
        <Fact>
        Public Sub Punkt_ohne_Höhenstatus_Höhe_verwerfen()
            Geo.Projekt_anlegen("G5Hoehe", "9,10.000,20.000,55.500")
            Dim Höhe = Function() Funktionen.Ermittle_Punkt_zu_PNR("9", -1).Höhen(0).cs
            Assert.True(55.5 = Höhe(), String.Join(" | ", Geo.Meldungen))
            Geo.Antwort("leeren das Feld 'Z'", 1)
            In_der_Punktübersicht("GridPunkte_DoubleClick", Sub(f)
                               Geo.Rufe(f, "Toolbar_bearbeiten")
                               Geo.Element(Of Object)(f, "cmbHST").SelectedIndex = 0
                               Geo.Rufe(f, "Toolbar_ok")
                           End Sub)
            Assert.True(Geo.Meldungen.Any(Function(m) m.Contains("leeren das Feld 'Z'")), String.Join(" | ", Geo.Meldungen))
            Assert.True(0.0 = Höhe(), Höhe() & " || " & String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
