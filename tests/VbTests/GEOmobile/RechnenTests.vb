Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class RechnenTests
        ''' <summary>G16: 1 (Y 100, X 200) to 2 (Y 103, X 204): 5 m, bearing atan2(3, 4) =
        ''' 40,9666 gon.</summary>
        <Fact>
        Public Sub Richtungswinkel_und_Entfernung()
            Geo.Projekt_anlegen("G16", "1,100.000,200.000,50.000", "2,103.000,204.000,51.000")
            Dim Strecke As String = Nothing, Richtung As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmStreckenberechnung)(Sub(f)
                                                             Geo.Eingabe(f, "txtPNR_1", "1")
                                                             Geo.Eingabe(f, "txtPNR_2", "2")
                                                             Strecke = Geo.Element(Of Object)(f, "lbStrecke").Value
                                                             Richtung = Geo.Element(Of Object)(f, "lbRichtung").Value
                                                             Geo.Klick(f, "cmdOK_Clicked")
                                                         End Sub)
                       Geo.Menü(0, 10)
                   End Sub)
            Assert.Equal("5,000", Strecke)
            Assert.Equal("40,9666", Richtung)
        End Sub

        ''' <summary>G16's check: OK without the second point is refused.</summary>
        <Fact>
        Public Sub Leeres_Feld_wird_gemeldet()
            Geo.Projekt_anlegen("G16leer", "1,100.000,200.000,50.000")
            Geo.UI(Sub()
                       Geo.Bei(Of frmStreckenberechnung)(Sub(f)
                                                             Geo.Eingabe(f, "txtPNR_1", "1")
                                                             Geo.Klick(f, "cmdOK_Clicked")
                                                         End Sub)
                       Geo.Menü(0, 10)
                   End Sub)
            Assert.Contains("Bitte geben Sie beide Punkte an!", Geo.Meldungen)
        End Sub

        ''' <summary>G16's check: an unknown point number is reported and the field reset.</summary>
        <Fact>
        Public Sub Unbekannte_Punktnummer_wird_gemeldet()
            Geo.Projekt_anlegen("G16unbekannt", "1,100.000,200.000,50.000")
            Dim Feld As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmStreckenberechnung)(Sub(f)
                                                             Geo.Eingabe(f, "txtPNR_1", "99")
                                                             Feld = Geo.Element(Of Object)(f, "txtPNR_1").Value
                                                         End Sub)
                       Geo.Menü(0, 10)
                   End Sub)
            Assert.Contains("Punkt 99 nicht vorhanden!", Geo.Meldungen)
            Assert.Equal("0", Feld)
        End Sub

        ''' <summary>G6: on the line 1 (Y 100, X 200) to 2 (Y 100, X 210), measured 10 m, the small
        ''' point at 4 m along and 2 m to the right lies at Y 102, X 204.</summary>
        <Fact>
        Public Sub Orthogonaler_Kleinpunkt()
            Geo.Projekt_anlegen("G6", "1,100.000,200.000,50.000", "2,100.000,210.000,50.000")
            Dim YX As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmOrthogonale_Kleinpunkte)(Sub(f)
                                                                  Geo.Eingabe(f, "txtPNR_A", "1")
                                                                  Geo.Eingabe(f, "txtPNR_E", "2")
                                                                  Geo.Eingabe(f, "txtMass_E", 10)
                                                                  Geo.Eingabe(f, "txtLinie", 4)
                                                                  Geo.Eingabe(f, "txtLinie_seitl", 2)
                                                                  Dim Feld = Geo.Element(Of Object)(f, "txtLinie_seitl")
                                                                  Geo.Rufe(f, "txtMass_A_Changed", Feld, New Renvaren.Controls.DetailView.ItemEventArgs)
                                                                  YX = CStr(Geo.Element(Of Object)(f, "txtY").Value) & "/" & CStr(Geo.Element(Of Object)(f, "txtX").Value)
                                                              End Sub)
                       Geo.Menü(0, 1)
                   End Sub)
            Assert.True("102,000/204,000" = YX, YX & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>Enters the point numbers and values on the screen the menu tile opens and returns
        ''' the result item's text.</summary>
        Private Shared Function Ergebnis(Of T As Form)(Seite As Integer, Punkt As Integer, Ergebnisfeld As String, Eingaben As String(,), Optional Wertehandler As String = Nothing) As String
            Dim Text As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of T)(Sub(f)
                                         For i = 0 To Eingaben.GetLength(0) - 1
                                             Geo.Eingabe(f, Eingaben(i, 0), Eingaben(i, 1))
                                             If Wertehandler IsNot Nothing AndAlso Not Eingaben(i, 0).StartsWith("txtPNR") Then Geo.Rufe(f, Wertehandler, Geo.Element(Of Object)(f, Eingaben(i, 0)), New Renvaren.Controls.DetailView.ItemEventArgs)
                                         Next
                                         Text = CStr(Geo.Element(Of Object)(f, Ergebnisfeld).Value)
                                     End Sub)
                       Geo.Menü(Seite, Punkt)
                   End Sub)
            Return Text
        End Function

        ''' <summary>G11: the east-west line 1-2 (X 200) and the north-south line 3-4 (Y 105) meet at
        ''' Y 105, X 200.</summary>
        <Fact>
        Public Sub Geradenschnitt()
            Geo.Projekt_anlegen("G11", "1,100.000,200.000,0", "2,110.000,200.000,0", "3,105.000,195.000,0", "4,105.000,205.000,0")
            Dim YX = Ergebnis(Of frmGeraden_Parallelen_Schnitt)(0, 5, "lbYXZ", {{"txtPNR_1", "1"}, {"txtPNR_2", "2"}, {"txtPNR_3", "3"}, {"txtPNR_4", "4"}})
            Assert.StartsWith("105,000   200,000", YX)
        End Sub

        ''' <summary>G11 perpendicular foot: after the lines 1-2 and 3-4 (all with heights), point 3 is
        ''' made "Lotpunkt" through its choice list and given point 5 (Y 110, X 200). Its foot on 1 (Y 100,
        ''' X 200, Z 50) to 2 (Y 110, X 210, Z 60) lies half-way at Y 105, X 205 with line 1's height 55.</summary>
        <Fact>
        Public Sub Lotfußpunkt_Höhe_aus_Gerade_1()
            Geo.Projekt_anlegen("G11Lot", "1,100.000,200.000,50.000", "2,110.000,210.000,60.000", "3,100.000,210.000,40.000", "4,110.000,200.000,70.000", "5,110.000,200.000,80.000")
            Dim YXZ As String = Nothing, Lot As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmGeraden_Parallelen_Schnitt)(Sub(f)
                                                                     For i = 1 To 4
                                                                         Geo.Eingabe(f, "txtPNR_" & i, CStr(i))
                                                                     Next
                                                                     Geo.Antwort("Punkt 3 verwenden als", 1)
                                                                     Geo.Rufe(f, "cmdPNR_3_Rechtsklick_Rechtsklick", Geo.Element(Of Object)(f, "cmdPNR_3_Rechtsklick"))
                                                                     Geo.Eingabe(f, "txtPNR_3", "5")
                                                                     YXZ = CStr(Geo.Element(Of Object)(f, "lbYXZ").Value)
                                                                     Lot = CStr(Geo.Element(Of Object)(f, "lbN_3_4").Value)
                                                                 End Sub)
                       Geo.Menü(0, 5)
                   End Sub)
            Assert.True("105,000   205,000   55,000" = YXZ, YXZ & " " & String.Join(" | ", Geo.Meldungen))
            Assert.Equal("7,071", Lot)
        End Sub

        ''' <summary>G12: the line 1-2 (X 200) cuts the circle of radius 5 about 3 (Y 105, X 203) at
        ''' Y 101 and Y 109.</summary>
        <Fact>
        Public Sub Schnitt_Gerade_Kreis()
            Geo.Projekt_anlegen("G12", "1,100.000,200.000,0", "2,110.000,200.000,0", "3,105.000,203.000,0")
            Dim YX = Ergebnis(Of frmKreis_Geraden_Schnitt)(0, 6, "lbYX", {{"txtPNR_1", "1"}, {"txtPNR_2", "2"}, {"txtPNR_3", "3"}, {"txtRadius", "5"}}, "txtRaute1_Changed")
            Assert.Contains(YX, {"101,000   200,000", "109,000   200,000"})
        End Sub

        ''' <summary>G13: circles of radius 5 about 1 (Y 100, X 200) and 2 (Y 106, X 200) cut at Y 103,
        ''' X 204 and X 196.</summary>
        <Fact>
        Public Sub Bogenschnitt()
            Geo.Projekt_anlegen("G13", "1,100.000,200.000,0", "2,106.000,200.000,0")
            Dim YX = Ergebnis(Of frmBogenschnitt)(0, 7, "lbYX", {{"txtPNR_1", "1"}, {"txtPNR_2", "2"}, {"txtRadius1", "5"}, {"txtRadius2", "5"}}, "txtRaute1_Changed")
            Assert.Contains(YX, {"103,000   204,000", "103,000   196,000"})
        End Sub

        ''' <summary>G14: the arc from 1 (Y 110, X 200) about the centre 2 (Y 100, X 200) to 3 (Y 100,
        ''' X 210) has radius 10 and is a quarter (15,708) or three quarters (47,124) of the circle.</summary>
        <Fact>
        Public Sub Kreisbogen()
            Geo.Projekt_anlegen("G14", "1,110.000,200.000,0", "2,100.000,200.000,0", "3,100.000,210.000,0")
            Dim Länge = Ergebnis(Of frmBogenberechnung)(0, 8, "lbBogenlänge", {{"txtPNR_1", "1"}, {"txtPNR_2", "2"}, {"txtPNR_3", "3"}})
            Assert.Contains(Länge, {"15,708", "47,124"})
        End Sub

        ''' <summary>G17: sides 3, 4, 5 give the angles 40,9666, 59,0334 and 100 gon.</summary>
        <Fact>
        Public Sub Dreieck_aus_drei_Seiten()
            Geo.Projekt_anlegen("G17")
            Dim Winkel As String() = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmDreiecksberechnung)(Sub(f)
                                                             Dim Modus = Geo.Element(Of Object)(f, "cmbModus")
                                                             Modus.SelectedIndex = 0
                                                             Geo.Rufe(f, "cmbModus_Changed", Modus, New Renvaren.Controls.DetailView.ItemEventArgs)
                                                             Geo.Element(Of Object)(f, "txtSeiteA").Value = 3
                                                             Geo.Element(Of Object)(f, "txtSeiteB").Value = 4
                                                             Geo.Element(Of Object)(f, "txtSeiteC").Value = 5
                                                             Geo.Klick(f, "cmdOK_Clicked")
                                                             Winkel = {"txtWinkelA", "txtWinkelB", "txtWinkelC"}.Select(Function(n) CStr(Geo.Element(Of Object)(f, n).Value)).ToArray
                                                         End Sub)
                       Geo.Menü(0, 11)
                   End Sub)
            Assert.Equal({40.9666, 59.0334, 100.0}, Winkel.Select(Function(w) Math.Round(CDbl(w), 4)).ToArray)
        End Sub
        ''' <summary>G14: 7 arc points asked for on the arc of 1, 2, 3 (47,124 m, 5,890 m apart) are the
        ''' 7 stored from number 100 on; the shown length is rounded and does not count as typed.</summary>
        <Fact>
        Public Sub Kreisbogen_speichert_die_eingegebene_Anzahl()
            Geo.Projekt_anlegen("G14Anz", "1,110.000,200.000,0", "2,100.000,200.000,0", "3,100.000,210.000,0")
            Geo.UI(Sub()
                       Geo.Bei(Of frmBogenberechnung)(Sub(f)
                                                          For i = 1 To 3
                                                              Geo.Eingabe(f, "txtPNR_" & i, CStr(i))
                                                          Next
                                                          Geo.Eingabe(f, "txtAnzahlBogenpunkte", 7)
                                                          Geo.Rufe(f, "txtRaute1_Changed", Geo.Element(Of Object)(f, "txtAnzahlBogenpunkte"), New Renvaren.Controls.DetailView.ItemEventArgs)
                                                          Geo.Eingabe(f, "txtPNR_N", "100")
                                                          Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                      End Sub)
                       Geo.Menü(0, 8)
                   End Sub)
            Dim Neu = Globale_Objekte.Punkte.Where(Function(p) p.Punktnummer.Length = 3).Select(Function(p) p.Punktnummer).OrderBy(Function(n) n)
            Assert.True(String.Join(",", Neu) = "100,101,102,103,104,105,106", String.Join(",", Neu) & " " & String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
