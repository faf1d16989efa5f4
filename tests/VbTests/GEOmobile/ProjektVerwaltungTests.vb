Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class ProjektVerwaltungTests
        ''' <summary>Activates the project's row in the project list.</summary>
        Private Shared Sub Zeile_wählen(Name As String)
            Dim Grid = Geo.Element(Of Object)(Globale_Objekte.myfrmMain, "GridProjekte")
            For i = 0 To Grid.Rows.Count - 1
                If CStr(Grid.Rows(i)(1)) = Name Then Grid.ActivateCell(i, 0)
            Next
        End Sub

        ''' <summary>G2: in "Projekte verwalten" a closed project is renamed (its file with it), its
        ''' info counts its points, and it is deleted after both questions.</summary>
        <Fact>
        Public Sub Projekt_umbenennen_Info_und_löschen()
            Geo.Projekt_anlegen("G2Alt", "1,100.000,200.000,0", "2,110.000,200.000,0")
            Geo.Projekt_anlegen("G2Offen")
            Dim Daten = Globale_Objekte.DatenPfad
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Zeile_wählen("G2Alt")
                       Geo.Eingaben.Enqueue("G2Neu")
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_umbenennen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True(File.Exists(Path.Combine(Daten, "G2Neu.db")), String.Join(" | ", Geo.Meldungen))
            Assert.False(File.Exists(Path.Combine(Daten, "G2Alt.db")))
            Geo.UI(Sub()
                       Zeile_wählen("G2Neu")
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_Info_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.Single(Geo.Meldungen)
            Assert.StartsWith("G2NEU" & vbCrLf & vbCrLf & "Punkte: 2" & vbCrLf & "Meßstapel: 1", Geo.Meldungen(0).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
            Geo.Leeren()
            Geo.UI(Sub()
                       Zeile_wählen("G2Neu")
                       Geo.Antwort("löschen?", 0)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_löschen_Click", Nothing, EventArgs.Empty)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdSchließen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.Equal(2, Geo.Meldungen.Count)
            Assert.False(File.Exists(Path.Combine(Daten, "G2Neu.db")))
            Assert.Equal("G2Offen", Globale_Objekte.Projektname)
        End Sub

        ''' <summary>G2: a project whose working file _tmp.db was left over (here one that holds
        ''' point 1) asks on opening whether to recover it; "Ja" opens the project with the
        ''' recovered data.</summary>
        <Fact>
        Public Sub Arbeitsdatei_wird_wiederhergestellt()
            Geo.Projekt_anlegen("G2Rett")
            Geo.Projekt_anlegen("G2Quelle", "1,100.000,200.000,0")
            Dim Daten = Globale_Objekte.DatenPfad
            File.Copy(Path.Combine(Daten, "G2Quelle_tmp.db"), Path.Combine(Daten, "G2Rett_tmp.db"))
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Zeile_wählen("G2Rett")
                       Geo.Antwort("Arbeitsdatei des Projektes gefunden", 0)
                       Geo.Bei(Of frmParameter)(Sub(f) Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty))
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_öffnen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True("G2Rett" = Globale_Objekte.Projektname, String.Join(" | ", Geo.Meldungen))
            Assert.Contains(Geo.Meldungen, Function(m) m.StartsWith("Es wurde eine Arbeitsdatei des Projektes gefunden"))
            Assert.NotNull(Funktionen.Ermittle_Punkt_zu_PNR("1", -1))
        End Sub
        ''' <summary>G2: renaming the open project writes its working file back, renames the file and
        ''' goes on working in the renamed project's working file with its points.</summary>
        <Fact>
        Public Sub Offenes_Projekt_umbenennen()
            Geo.Projekt_anlegen("G2Jetzt", "1,100.000,200.000,0")
            Dim Daten = Globale_Objekte.DatenPfad
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Zeile_wählen("G2Jetzt")
                       Geo.Eingaben.Enqueue("G2Danach")
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_umbenennen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True("G2Danach" = Globale_Objekte.Projektname, String.Join(" | ", Geo.Meldungen))
            Assert.Equal({"G2Danach.db", "G2Danach_tmp.db"}, {"G2Jetzt.db", "G2Jetzt_tmp.db", "G2Danach.db", "G2Danach_tmp.db"}.Where(Function(d) File.Exists(Path.Combine(Daten, d))).ToArray)
            Assert.NotNull(Funktionen.Ermittle_Punkt_zu_PNR("1", -1))
            Geo.Projekt_anlegen("G2Weiter")
            Assert.False(File.Exists(Path.Combine(Daten, "G2Danach_tmp.db")))
        End Sub
        ''' <summary>G2: after the open project is deleted, the start's project selection finds the
        ''' left-over working file G2Rest_tmp.db (here one that holds point 1); "Speichern" writes
        ''' it back into G2Rest.db, which then opens with the point.</summary>
        <Fact>
        Public Sub Arbeitsdatei_beim_Start_zurückschreiben()
            Geo.Projekt_anlegen("G2Rest")
            Geo.Projekt_anlegen("G2Weg", "1,100.000,200.000,0")
            Dim Daten = Globale_Objekte.DatenPfad
            File.Copy(Path.Combine(Daten, "G2Weg_tmp.db"), Path.Combine(Daten, "G2Rest_tmp.db"))
            Dim Hinweis As String = Nothing
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Zeile_wählen("G2Weg")
                       Geo.Antwort("wirklich löschen?", 0)
                       Geo.Antwort("unwiderruflich löschen?", 0)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_löschen_Click", Nothing, EventArgs.Empty)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "Auftragsnummern_Dialog", True, "")
                       Hinweis = Geo.Element(Of Object)(Globale_Objekte.myfrmMain, "lbArbeitsdatei").Text
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdSpeichern_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True("Arbeitsdatei 'G2Rest_tmp.db' noch vorhanden!" = Hinweis, Hinweis & " " & String.Join(" | ", Geo.Meldungen))
            Assert.False(File.Exists(Path.Combine(Daten, "G2Weg.db")))
            Assert.False(File.Exists(Path.Combine(Daten, "G2Rest_tmp.db")))
            Geo.UI(Sub()
                       Zeile_wählen("G2Rest")
                       Geo.Bei(Of frmParameter)(Sub(f) Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty))
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_öffnen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True("G2Rest" = Globale_Objekte.Projektname, String.Join(" | ", Geo.Meldungen))
            Assert.NotNull(Funktionen.Ermittle_Punkt_zu_PNR("1", -1))
        End Sub
        ''' <summary>G2: "Abbrechen" in the new project's name box cancels: no project is made and no
        ''' "ungültige Zeichen" shows. Should the box come again, its second script enters the open
        ''' project's name, which "Abbrechen" on "bereits vorhanden" ends, so the test fails, not hangs.</summary>
        <Fact>
        Public Sub Neues_Projekt_abbrechen()
            Geo.Projekt_anlegen("G2Da")
            Dim Daten = Globale_Objekte.DatenPfad
            Dim Vorher = Directory.GetFiles(Daten, "*.db").Length
            Dim Box = Function(f As Form) f.Controls.OfType(Of ctrlInputbox).First
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Geo.Bei(Of MideVo_Controls.NorbeTia_OverlayForm)(Sub(f) Geo.Rufe(Box(f), "cmdAbbrechen_Click", Nothing, EventArgs.Empty))
                       Geo.Bei(Of MideVo_Controls.NorbeTia_OverlayForm)(Sub(f)
                                                                            Geo.Element(Of TextBox)(Box(f), "TextBox1").Text = "G2Da"
                                                                            Geo.Rufe(Box(f), "cmdOK_Click", Nothing, EventArgs.Empty)
                                                                        End Sub)
                       Geo.Antwort("bereits vorhanden", 1)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_neu_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Dim Meldungen = String.Join(" | ", Geo.Meldungen)
            Geo.Leeren()
            Assert.True(Meldungen = "", Meldungen)
            Assert.Equal(Vorher, Directory.GetFiles(Daten, "*.db").Length)
            Assert.Equal("G2Da", Globale_Objekte.Projektname)
        End Sub
        ''' <summary>G2: the start's project selection finds the left-over working file G2Kaputt_tmp.db,
        ''' which SQLite cannot read (zeroed by a power loss). "Speichern" writes it back into G2Kaputt.db
        ''' as it is, but keeps it, so it can be saved again or discarded; "Abbrechen" discards it.</summary>
        <Fact>
        Public Sub Unlesbare_Arbeitsdatei_bleibt_beim_Zurückschreiben()
            Geo.Projekt_anlegen("G2Kaputt")
            Geo.Projekt_anlegen("G2Fort")
            Dim Daten = Globale_Objekte.DatenPfad
            File.WriteAllBytes(Path.Combine(Daten, "G2Kaputt_tmp.db"), New Byte(4095) {})
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Zeile_wählen("G2Fort")
                       Geo.Antwort("wirklich löschen?", 0)
                       Geo.Antwort("unwiderruflich löschen?", 0)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_löschen_Click", Nothing, EventArgs.Empty)
                       Geo.Rufe(Globale_Objekte.myfrmMain, "Auftragsnummern_Dialog", True, "")
                       Geo.Element(Of ComboBox)(Globale_Objekte.myfrmMain, "cmbAuftragsnr_Dateiname").Text = "G2Kaputt"
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdSpeichern_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Dim Übrig = File.Exists(Path.Combine(Daten, "G2Kaputt_tmp.db"))
            Geo.UI(Sub()
                       Geo.Antwort("wirklich verwerfen?", 0)
                       If Übrig Then Geo.Rufe(Globale_Objekte.myfrmMain, "cmdAuftragsnr_Abbrechen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True(Übrig, String.Join(" | ", Geo.Meldungen))
            Assert.Equal(4096L, New FileInfo(Path.Combine(Daten, "G2Kaputt.db")).Length)
            Assert.False(File.Exists(Path.Combine(Daten, "G2Kaputt_tmp.db")))
        End Sub
    End Class
End Namespace
