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
    End Class
End Namespace
