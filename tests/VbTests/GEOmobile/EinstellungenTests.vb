Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class EinstellungenTests
        ''' <summary>G4: the settings that the menu opens on a project show its position system's
        ''' earth radius (6382 km for LST 0), and their OK takes it without the warning
        ''' "Erdradius 100 nicht plausibel!" (the field had kept at most 100).</summary>
        <Fact>
        Public Sub Erdradius_des_Lagesystems_wird_übernommen()
            Geo.Projekt_anlegen("G4")
            Dim Erdradius As Object = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Erdradius = Geo.Element(Of Object)(f, "txtErdradius").Value
                                                    Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                End Sub)
                       Geo.Menü(1, 3)
                   End Sub)
            Assert.Empty(Geo.Meldungen)
            Assert.Equal(6382D, CDec(Erdradius))
            Assert.Equal(6382.0, NorbeTia.Formeln.Rechenparameter.Erdradius)
        End Sub

        ''' <summary>G4: a save of the settings that fails part way (no state chosen) keeps none of
        ''' it: the point number increment entered before stays unchanged, in the project and in
        ''' the program.</summary>
        <Fact>
        Public Sub Fehlgeschlagenes_Speichern_der_Einstellungen_behält_nichts()
            Geo.Projekt_anlegen("G4f")
            Dim Vorher = Globale_Objekte.SQL_Datenbankzugriff.getParameter("PNInkrement", "-")
            Dim Vorher_im_Programm = Globale_Objekte.Parameter.PN_Inkrement
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Geo.Element(Of Object)(f, "txtPNInkrement").Value = "5"
                                                    Geo.Element(Of Object)(f, "cmbBundesland").SelectedIndex = -1
                                                    Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                End Sub)
                       Geo.Menü(1, 3)
                   End Sub)
            Assert.True(Geo.Meldungen.Any(Function(m) m.Contains("Fehler beim Speichern der Parameter!")), String.Join(" | ", Geo.Meldungen))
            Assert.Equal(Vorher, Globale_Objekte.SQL_Datenbankzugriff.getParameter("PNInkrement", "-"))
            Assert.Equal(Vorher_im_Programm, Globale_Objekte.Parameter.PN_Inkrement)
            Geo.UI(Sub() Geo.Leeren())
        End Sub

        ''' <summary>G4: the settings' mean easting is taken over the position system chosen (489, which
        ''' no point has) and the optional ones typed in the field (0, whose point lies at km 512),
        ''' not over the optional ones saved before (none).</summary>
        <Fact>
        Public Sub Mittlerer_Rechtswert_über_die_eingegebenen_optionalen_LSTs()
            Geo.Projekt_anlegen("G4mRW", "1,32512345.000,5710000.000,0")
            Geo.Antwort("mittlerer Rechtswert", 1)
            Geo.UI(Sub()
                       Geo.Bei(Of frmParameter)(Sub(f)
                                                    Dim LST = Geo.Element(Of Object)(f, "cmbLST")
                                                    For i = 0 To LST.Items.Length - 1
                                                        If LST.Items(i).ToString = "489" Then LST.SelectedIndex = i
                                                    Next
                                                    Geo.Element(Of Object)(f, "txtoptionale_LST").Value = "0"
                                                    Geo.Klick(f, "cmdmittlRechtswert_Clicked")
                                                End Sub)
                       Geo.Menü(1, 3)
                   End Sub)
            Assert.True(Geo.Meldungen.Any(Function(m) m.StartsWith("mittlerer Rechtswert: 512 km")), String.Join(" | ", Geo.Meldungen))
            Geo.UI(Sub() Geo.Leeren())
        End Sub
    End Class
End Namespace
