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
    End Class
End Namespace
