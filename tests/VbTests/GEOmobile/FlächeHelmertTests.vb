Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class FlächeHelmertTests
        ''' <summary>Types the point numbers into the area grid, each closed with Enter as the user does.</summary>
        Private Shared Sub Punkte_eingeben(f As frmFlächenberechnung, ParamArray PNR() As String)
            Dim Grid = Geo.Element(Of Renvaren.Controls.SmartGrid.SmartGrid)(f, "SmartGrid1")
            For Each Nr In PNR
                Grid.EditingTextBox.Text = Nr
                Geo.Rufe(f, "frmFlächenberechnung_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Enter)))
            Next
        End Sub

        ''' <summary>G10: the 30 x 20 m rectangle 1-2-3-4, entered clockwise and computed with the
        ''' button (which closes the polygon), has 600 m²; after "neue Fläche" the triangle 1-2-3,
        ''' closed by entering 1 again, has 300 m².</summary>
        <Fact>
        Public Sub Flächenberechnung()
            Geo.Projekt_anlegen("G10", "1,100.000,200.000,0", "2,100.000,220.000,0", "3,130.000,220.000,0", "4,130.000,200.000,0")
            Dim Rechteck As String = Nothing, Dreieck As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmFlächenberechnung)(Sub(f)
                                                            Punkte_eingeben(f, "1", "2", "3", "4")
                                                            Geo.Rufe(f, "cmdMenüBerechnen_Click", Nothing, EventArgs.Empty)
                                                            Rechteck = Geo.Element(Of Control)(f, "txtFläche").Text
                                                            Geo.Rufe(f, "cmdMenüNeueFläche_Click", Nothing, EventArgs.Empty)
                                                            Punkte_eingeben(f, "1", "2", "3", "1")
                                                            Dreieck = Geo.Element(Of Control)(f, "txtFläche").Text
                                                        End Sub)
                       Geo.Menü(0, 4)
                   End Sub)
            Assert.True("600,00 m²" = Rechteck AndAlso "300,00 m²" = Dreieck AndAlso Geo.Meldungen.Count = 0, Rechteck & " / " & Dreieck & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G10's rule: the same rectangle entered anticlockwise is refused as "Linksläufig".</summary>
        <Fact>
        Public Sub Linksläufige_Fläche_wird_gemeldet()
            Geo.Projekt_anlegen("G10links", "1,100.000,200.000,0", "2,100.000,220.000,0", "3,130.000,220.000,0", "4,130.000,200.000,0")
            Geo.UI(Sub()
                       Geo.Bei(Of frmFlächenberechnung)(Sub(f)
                                                            Punkte_eingeben(f, "1", "4", "3", "2")
                                                            Geo.Rufe(f, "cmdMenüBerechnen_Click", Nothing, EventArgs.Empty)
                                                        End Sub)
                       Geo.Menü(0, 4)
                   End Sub)
            Assert.Contains("Berechnung nicht möglich: Linksläufig!", Geo.Meldungen)
        End Sub
    End Class
End Namespace
