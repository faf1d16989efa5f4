Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class ProjektTests
        ''' <summary>G2: a new project through "neu" and the settings' OK works on its copy
        ''' Alpha_tmp.db; opening the next one closes it: the copy goes back into Alpha.db.</summary>
        <Fact>
        Public Sub Neues_Projekt_anlegen_öffnen_und_schließen()
            Geo.Projekt_anlegen("Alpha")
            Dim Daten = Globale_Objekte.DatenPfad
            Assert.True("Alpha" = Globale_Objekte.Projektname, String.Join(" | ", Geo.Meldungen))
            Assert.True(File.Exists(Path.Combine(Daten, "Alpha_tmp.db")))
            Geo.Projekt_anlegen("Beta")
            Assert.Equal("Beta", Globale_Objekte.Projektname)
            Assert.False(File.Exists(Path.Combine(Daten, "Alpha_tmp.db")))
            Assert.True(File.Exists(Path.Combine(Daten, "Alpha.db")))
        End Sub

        ''' <summary>Back in the project list ("Projekte verwalten"), "neu" with the name of an
        ''' existing project offers to open it; "Abbrechen" leaves the open project as it is.</summary>
        <Fact>
        Public Sub Vorhandener_Projektname_wird_gemeldet()
            Geo.Projekt_anlegen("Gamma")
            Geo.Projekt_anlegen("Delta")
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Geo.Eingaben.Enqueue("Gamma")
                       Geo.Antwort("bereits vorhanden", 1)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_neu_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.Equal({"Das Projekt 'Gamma' ist bereits vorhanden!"}, Geo.Meldungen.ToArray)
            Assert.Equal("Delta", Globale_Objekte.Projektname)
        End Sub
    End Class
End Namespace
