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

        ''' <summary>G10: a radius typed into the closing row's radius cell and confirmed with Enter
        ''' (which computes at once) belongs to that row alone: the area equals the one computed after
        ''' the same radius has been taken into the cell.</summary>
        <Fact>
        Public Sub Radius_der_Schlusszeile_gilt_nur_für_diese_Zeile()
            Geo.Projekt_anlegen("G10r", "1,100.000,200.000,0", "2,100.000,220.000,0", "3,130.000,220.000,0", "4,130.000,200.000,0")
            Dim Mit_Enter As String = Nothing, Übernommen As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmFlächenberechnung)(Sub(f)
                                                            Dim Grid = Geo.Element(Of Renvaren.Controls.SmartGrid.SmartGrid)(f, "SmartGrid1")
                                                            Punkte_eingeben(f, "1", "2", "3", "4", "1")
                                                            Geo.Rufe(f, "cmdMenüKorrektur_Click", Nothing, EventArgs.Empty)
                                                            Grid.ActivateCell(Grid.Rows.Count - 1, 2)
                                                            Grid.EditSelectedCell()
                                                            Grid.EditingTextBox.Text = "25"
                                                            Geo.Rufe(f, "frmFlächenberechnung_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Enter)))
                                                            Mit_Enter = Geo.Element(Of Control)(f, "txtFläche").Text
                                                            Grid.EndEdit()
                                                            Geo.Rufe(f, "Berechnen", False)
                                                            Übernommen = Geo.Element(Of Control)(f, "txtFläche").Text
                                                        End Sub)
                       Geo.Menü(0, 4)
                   End Sub)
            Assert.True(Übernommen IsNot Nothing AndAlso Übernommen = Mit_Enter, Mit_Enter & " / " & Übernommen & " " & String.Join(" | ", Geo.Meldungen))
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

        ''' <summary>Chooses the source system and enters the control point pairs into the grid: a
        ''' click opens the cell, the number is typed and closed with Enter.</summary>
        Private Shared Sub Paßpunkte_eingeben(f As frmMivimextion, ParamArray PNR() As String)
            Dim LST = Geo.Element(Of Object)(f, "cmbLST_alt")
            For i = 0 To LST.Items.Length - 1
                If LST.Items(i).ToString = "0" Then LST.SelectedIndex = i
            Next
            Geo.Element(Of Object)(f, "DetailView1").SelectedItem = Nothing
            Dim Grid = Geo.Element(Of Renvaren.Controls.SmartGrid.SmartGrid)(f, "Grid_Paßpunkte")
            Grid.Focus()
            For Each Nr In PNR
                Grid.EditSelectedCell()
                Grid.EditingTextBox.Text = Nr
                Geo.Rufe(f, "frmMivimextion_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Enter)))
            Next
        End Sub

        ''' <summary>G15: the corners of a 40 x 30 m rectangle (1-4, 25 m from their centre) and their
        ''' images (60-90) under a rotation of 40,9666 gon, a scale of 1,001, a shift and +1 m of
        ''' height. With the scale held at 1 each pair keeps a residual of 25 m x 0,001 = 0,025 and
        ''' a redundancy part of 0,50; the fitted scale 1,00100 is offered, and with it point 5
        ''' (25 m north of the centre, height 60) becomes the new point 50 at Y 1015,015,
        ''' X 2020,020, height 61.</summary>
        <Fact>
        Public Sub Helmerttransformation()
            Geo.Projekt_anlegen("G15", "1,100.000,100.000,50.000", "2,140.000,100.000,50.000", "3,140.000,130.000,50.000", "4,100.000,130.000,50.000", "5,120.000,140.000,60.000",
                                "60,974.975,2000.000,51.000", "70,1007.007,1975.976,51.000", "80,1025.025,2000.000,51.000", "90,992.993,2024.024,51.000")
            Dim Restklaffen As String = Nothing, Verdrehung As String = Nothing, Maßstab As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmMivimextion)(Sub(f)
                                                      Paßpunkte_eingeben(f, "1", "60", "2", "70", "3", "80", "4", "90")
                                                      Geo.Klick(f, "cmdSeiteWechseln_Clicked")
                                                      Dim Ergebnisse = Geo.Element(Of Renvaren.Controls.SmartGrid.SmartGrid)(f, "Grid_Ergebnisse")
                                                      Restklaffen = String.Join(" ", Ergebnisse.Rows.Cast(Of Renvaren.Controls.SmartGrid.Row).Select(Function(r) String.Join(";", r.StringData)))
                                                      Verdrehung = CStr(Geo.Element(Of Object)(f, "itmVerdrehung").Value)
                                                      Dim cmbMaßstab = Geo.Element(Of Object)(f, "cmbMaßstab")
                                                      cmbMaßstab.SelectedIndex = 1
                                                      Maßstab = cmbMaßstab.Text
                                                      Geo.Klick(f, "cmdMivimextion_Clicked")
                                                      Geo.Eingabe(f, "txtPNR_alt", "5")
                                                      Geo.Eingabe(f, "txtPNR_neu", "50")
                                                      Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                  End Sub)
                       Geo.Menü(0, 9)
                   End Sub)
            Dim P As Punkt = Nothing
            Geo.UI(Sub() P = Funktionen.Ermittle_Punkt_zu_PNR("50", -1))
            Assert.True(Geo.Meldungen.Count = 0, String.Join(" | ", Geo.Meldungen))
            Assert.Equal("1;0,025;0,025;0,50;1,000 2;0,025;0,025;0,50;1,000 3;0,025;0,025;0,50;1,000 4;0,025;0,025;0,50;1,000", Restklaffen)
            Assert.Equal("40,9666", Verdrehung)
            Assert.Equal("1,00100", Maßstab)
            Assert.Equal("1015,015/2020,020/61,000", P.Lagen(0).Y.ToString("0.000") & "/" & P.Lagen(0).X.ToString("0.000") & "/" & P.Höhen(0).cs.ToString("0.000"))
        End Sub

        ''' <summary>G15's rule: one control point pair is refused; the transformation needs two.</summary>
        <Fact>
        Public Sub Ein_Paßpunkt_wird_gemeldet()
            Geo.Projekt_anlegen("G15eins", "1,100.000,100.000,50.000", "60,974.975,2000.000,51.000")
            Geo.UI(Sub()
                       Geo.Bei(Of frmMivimextion)(Sub(f)
                                                      Paßpunkte_eingeben(f, "1", "60")
                                                      Geo.Klick(f, "cmdSeiteWechseln_Clicked")
                                                  End Sub)
                       Geo.Menü(0, 9)
                   End Sub)
            Assert.Contains("Für die Helmertmivimextion sind mindestens zwei aktive Paßpunkte erforderlich!", Geo.Meldungen)
        End Sub
    End Class
End Namespace
