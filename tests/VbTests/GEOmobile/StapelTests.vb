Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class StapelTests
        ''' <summary>The program's input box opened inside a screen's script gets the text (the
        ''' harness answers input boxes only outside scripts).</summary>
        Private Shared Sub Eingabe_in_Inputbox(Text As String)
            Dim Uhr As New Timer With {.Interval = 100}
            AddHandler Uhr.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         For Each c As Control In f.Controls
                                             If TypeOf c Is ctrlInputbox Then
                                                 Uhr.Stop()
                                                 Geo.Element(Of TextBox)(c, "TextBox1").Text = Text
                                                 Geo.Rufe(c, "cmdOK_Click", Nothing, EventArgs.Empty)
                                                 Exit Sub
                                             End If
                                         Next
                                     Next
                                 End Sub
            Uhr.Start()
        End Sub

        ''' <summary>The batch screen the menu opens, driven by the script.</summary>
        Private Shared Sub Stapel_verwalten(Skript As Action(Of frmMeßstapel))
            Geo.UI(Sub()
                       Geo.Bei(Of frmMeßstapel)(Skript)
                       Geo.Menü(1, 1)
                   End Sub)
        End Sub

        ''' <summary>A new project with the points 1 and 2 and one calculation (direction and
        ''' distance 1-2) in its batch .M01.</summary>
        Private Shared Sub Projekt_mit_Berechnung(Name As String)
            Geo.Projekt_anlegen(Name, "1,100.000,200.000,50.000", "2,103.000,204.000,51.000")
            Geo.UI(Sub()
                       Geo.Bei(Of frmStreckenberechnung)(Sub(f)
                                                             Geo.Eingabe(f, "txtPNR_1", "1")
                                                             Geo.Eingabe(f, "txtPNR_2", "2")
                                                             Geo.Klick(f, "cmdOK_Clicked")
                                                         End Sub)
                       Geo.Menü(0, 10)
                   End Sub)
        End Sub

        ''' <summary>G3: after a calculation in batch .M01, "Stapel verwalten" adds .M02, renames it
        ''' and OK makes it the current batch; choosing .M01 again makes that current; the empty
        ''' .M02 is deleted again.</summary>
        <Fact>
        Public Sub Stapel_hinzufügen_umbenennen_wählen_löschen()
            Projekt_mit_Berechnung("G3")
            Stapel_verwalten(Sub(f)
                                 Geo.Rufe(f, "cmdStapelHinzu_Click", Nothing, EventArgs.Empty)
                                 Eingabe_in_Inputbox("Nordseite")
                                 Geo.Rufe(f, "cmdStapelUmbenennen_Click", Nothing, EventArgs.Empty)
                                 Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Assert.True(2 = Globale_Objekte.MeßstapelIndex, String.Join(" | ", Geo.Meldungen))
            Assert.Equal({"1", "2"}, Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes.ToArray)
            Assert.Equal("Nordseite", Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiname("2"))

            Stapel_verwalten(Sub(f)
                                 Geo.Element(Of Object)(f, "GridBerechnungsdateien").ActivateCell(0, 0)
                                 Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Assert.Equal(1, Globale_Objekte.MeßstapelIndex)

            Stapel_verwalten(Sub(f)
                                 Geo.Element(Of Object)(f, "GridBerechnungsdateien").ActivateCell(1, 0)
                                 Geo.Rufe(f, "cmdStapelLöschen_Click", Nothing, EventArgs.Empty)
                                 Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Assert.Equal({"1"}, Globale_Objekte.SQL_Datenbankzugriff.getBerechnungsdateiIndizes.ToArray)
            Assert.Equal(1, Globale_Objekte.MeßstapelIndex)
            Assert.Empty(Geo.Meldungen)
        End Sub

        ''' <summary>G3: opening a project with two batches shows the batch screen; its choice (.M01)
        ''' becomes the current batch.</summary>
        <Fact>
        Public Sub Stapel_beim_Öffnen_wählen()
            Projekt_mit_Berechnung("G3Öffnen")
            Stapel_verwalten(Sub(f)
                                 Geo.Rufe(f, "cmdStapelHinzu_Click", Nothing, EventArgs.Empty)
                                 Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Geo.Projekt_anlegen("G3Anders")
            Dim Zeilen As Integer = -1
            Geo.UI(Sub()
                       Geo.Menü(1, 0)
                       Dim Grid = Geo.Element(Of Object)(Globale_Objekte.myfrmMain, "GridProjekte")
                       For i = 0 To Grid.Rows.Count - 1
                           If CStr(Grid.Rows(i)(1)) = "G3Öffnen" Then Grid.ActivateCell(i, 0)
                       Next
                       Geo.Bei(Of frmMeßstapel)(Sub(f)
                                                   Dim Stapel = Geo.Element(Of Object)(f, "GridBerechnungsdateien")
                                                   Zeilen = Stapel.Rows.Count
                                                   Stapel.ActivateCell(0, 0)
                                                   Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                                               End Sub)
                       Geo.Bei(Of frmParameter)(Sub(f) Geo.Rufe(f, "cmdOK_Click", Nothing, EventArgs.Empty))
                       Geo.Rufe(Globale_Objekte.myfrmMain, "cmdProjekt_öffnen_Click", Nothing, EventArgs.Empty)
                   End Sub)
            Assert.True("G3Öffnen" = Globale_Objekte.Projektname, String.Join(" | ", Geo.Meldungen))
            Assert.Equal(2, Zeilen)
            Assert.Equal(1, Globale_Objekte.MeßstapelIndex)
        End Sub

        ''' <summary>The point's position as "Y/X".</summary>
        Private Shared Function Lage(PNR As String) As String
            Dim P = Funktionen.Ermittle_Punkt_zu_PNR(PNR, -1)
            If P Is Nothing OrElse P.Lagen.Count = 0 Then Return Nothing
            Return P.Lagen(0).Y.ToString("0.000") & "/" & P.Lagen(0).X.ToString("0.000")
        End Function

        ''' <summary>G19: the small point 10 (4 m along 1-2, 2 m right; measured end 10 m) is
        ''' stored in batch .M01; after the end point 2 moves 10 mm further north, "Stapel
        ''' bearbeiten" re-evaluates the batch: the line scales by 1,001 and 10 moves to
        ''' Y 102,002, X 204,004.</summary>
        <Fact>
        Public Sub Stapel_neu_auswerten()
            Geo.Projekt_anlegen("G19", "1,100.000,200.000,50.000", "2,100.000,210.000,50.000")
            Geo.UI(Sub()
                       Geo.Bei(Of frmOrthogonale_Kleinpunkte)(Sub(f)
                                                                  Geo.Eingabe(f, "txtPNR_A", "1")
                                                                  Geo.Eingabe(f, "txtPNR_E", "2")
                                                                  Geo.Eingabe(f, "txtMass_E", 10)
                                                                  Geo.Eingabe(f, "txtLinie", 4)
                                                                  Geo.Eingabe(f, "txtLinie_seitl", 2)
                                                                  Geo.Rufe(f, "txtMass_A_Changed", Geo.Element(Of Object)(f, "txtLinie_seitl"), New Renvaren.Controls.DetailView.ItemEventArgs)
                                                                  Geo.Eingabe(f, "txtPNR_N", "10")
                                                                  Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                              End Sub)
                       Geo.Menü(0, 1)
                   End Sub)
            Assert.True("102,000/204,000" = Lage("10"), Lage("10") & " " & String.Join(" | ", Geo.Meldungen))
            Geo.UI(Sub()
                       Dim P2 = Funktionen.Ermittle_Punkt_zu_PNR("2", -1)
                       P2.Lagen(0).X = 210.01
                       P2.Lagen(0).Speichern()
                       ' The imported points are old points: the re-evaluation asks to use them.
                       Geo.Antwort("Zukünftig den ALT-Punkt verwenden?", 0)
                       Geo.Bei(Of frmMesswerte_Editieren)(Sub(f) Geo.Rufe(f, "cmdNeuAuswerten_DV_Clicked", Nothing, Nothing))
                       Geo.Menü(1, 2)
                   End Sub)
            Assert.True("102,002/204,004" = Lage("10"), Lage("10") & " " & String.Join(" | ", Geo.Meldungen))
        End Sub
        ''' <summary>G19's error log: the arc intersection 10 of radius 5 about 1 and 2 is stored in
        ''' batch .M01, named "Nord"; after 2 moves 20 m away the circles no longer meet: the
        ''' re-evaluation lists 10 in the log with its reason and batch 1.</summary>
        <Fact>
        Public Sub Fehlerlog_der_Neuauswertung()
            Geo.Projekt_anlegen("G19Log", "1,100.000,200.000,0", "2,106.000,200.000,0")
            Geo.UI(Sub()
                       Geo.Bei(Of frmBogenschnitt)(Sub(f)
                                                       For Each Feld In {"txtPNR_1", "txtPNR_2"}
                                                           Geo.Eingabe(f, Feld, Feld.Last)
                                                       Next
                                                       For Each Feld In {"txtRadius1", "txtRadius2"}
                                                           Geo.Eingabe(f, Feld, "5")
                                                           Geo.Rufe(f, "txtRaute1_Changed", Geo.Element(Of Object)(f, Feld), New Renvaren.Controls.DetailView.ItemEventArgs)
                                                       Next
                                                       Geo.Eingabe(f, "txtPNR_N", "10")
                                                       Geo.Rufe(f, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                   End Sub)
                       Geo.Menü(0, 7)
                   End Sub)
            Assert.True(Lage("10") IsNot Nothing, String.Join(" | ", Geo.Meldungen))
            Stapel_verwalten(Sub(f)
                                 Eingabe_in_Inputbox("Nord")
                                 Geo.Rufe(f, "cmdStapelUmbenennen_Click", Nothing, EventArgs.Empty)
                                 Geo.Rufe(f, "cmdAuftragsnr_OK_Click", Nothing, EventArgs.Empty)
                             End Sub)
            Dim Zeile As String() = Nothing
            Geo.UI(Sub()
                       Dim P2 = Funktionen.Ermittle_Punkt_zu_PNR("2", -1)
                       P2.Lagen(0).Y = 126
                       P2.Lagen(0).Speichern()
                       Geo.Antwort("Zukünftig den ALT-Punkt verwenden?", 0)
                       Geo.Bei(Of frmMesswerte_Editieren_Fehlerlog)(Sub(f)
                                                                        Dim Grid = Geo.Element(Of Object)(f, "SmartGrid1")
                                                                        Zeile = {CStr(Grid.Cells(0, 0).Data), CStr(Grid.Cells(0, 1).Data), CStr(Grid.Cells(0, 3).Data)}
                                                                    End Sub)
                       Geo.Bei(Of frmMesswerte_Editieren)(Sub(f) Geo.Rufe(f, "cmdNeuAuswerten_DV_Clicked", Nothing, Nothing))
                       Geo.Menü(1, 2)
                   End Sub)
            Assert.True(Zeile IsNot Nothing, String.Join(" | ", Geo.Meldungen))
            Assert.Equal({"10", "kein Schnitt möglich", "1"}, Zeile)
        End Sub

        ''' <summary>The axis measures asked for in staking out: an Anlegemaß typed as a fraction, "1/4"
        ''' (the fraction slash is one of the field's keys), reads 0.250 once the field is left,
        ''' and OK hands 0,25 to the staking screen.</summary>
        <Fact>
        Public Sub Anlegemaß_als_Bruch()
            Dim A As Double = -1, E As Double = 0, Text As String = Nothing, Bestätigt As Boolean
            Geo.UI(Sub()
                       Dim Uhr As New Timer With {.Interval = 100}
                       AddHandler Uhr.Tick, Sub()
                                                Dim C = Application.OpenForms.OfType(Of MideVo_Controls.NorbeTia_OverlayForm).SelectMany(Function(f) f.Controls.OfType(Of ctrlAchsabsteckung_Maße)).FirstOrDefault
                                                If C Is Nothing Then Exit Sub
                                                Uhr.Stop()
                                                Dim Feld = Geo.Element(Of Control)(C, "txtAnlegemaß")
                                                Feld.Text = "1/4"
                                                Geo.Rufe(C, "txt_LostFocus", Feld, EventArgs.Empty)
                                                Text = Feld.Text
                                                Geo.Rufe(C, "cmdOK_Click", Nothing, EventArgs.Empty)
                                            End Sub
                       Uhr.Start()
                       Bestätigt = Funktionen.Achsabsteckung_Maße_abfragen(A, E, Double.MinValue)
                       Uhr.Dispose()
                   End Sub)
            Assert.True(Bestätigt, String.Join(" | ", Geo.Meldungen))
            Assert.Equal("0.250", Text)
            Assert.Equal(0.25, A)
        End Sub
    End Class
End Namespace
