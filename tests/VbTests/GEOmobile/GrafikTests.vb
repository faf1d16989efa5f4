Imports System.Windows.Forms
Imports GEO_mobile

Namespace GEOmobile
    <Collection("GEO mobile")>
    Public Class GrafikTests
        Private Shared Function Grafik(f As frmPunktmatrix) As ctrlPunktmatrix_Basis
            Return Geo.Element(Of ctrlPunktmatrix_Basis)(Geo.Element(Of Object)(f, "picGrafik"), "CtrlPunktmatrix1")
        End Function

        ''' <summary>Where the point lies in the visible part of the graphic (Nothing: not there).</summary>
        Private Shared Function Bildposition(f As frmPunktmatrix, PNR As String) As Drawing.Point?
            Dim G = Grafik(f)
            Dim P = G.Punkte.FirstOrDefault(Function(q) q.Punktnummer = PNR)
            If P Is Nothing Then Return Nothing
            Dim Pos As New Drawing.Point(CInt(P.X) - Geo.Element(Of Integer)(G, "Scroll_X"), CInt(P.Y) - Geo.Element(Of Integer)(G, "Scroll_Y"))
            If Not G.ClientRectangle.Contains(Pos) Then Return Nothing
            Return Pos
        End Function

        ''' <summary>A tap on the point, as the finger gives it to the graphic.</summary>
        Private Shared Sub Antippen(f As frmPunktmatrix, PNR As String)
            Dim Pos = Bildposition(f, PNR).Value
            Dim Maus As New MouseEventArgs(MouseButtons.Left, 1, Pos.X + 1, Pos.Y - 1, 0)
            Geo.Rufe(Grafik(f), "OnMouseDown", Maus)
            Geo.Rufe(Grafik(f), "OnMouseUp", Maus)
        End Sub

        ''' <summary>G24: "Grafik" opens the graphic with the project's points in view; a tap on a
        ''' point selects it and shows its number.</summary>
        <Fact>
        Public Sub Grafik_zeigt_die_Punkte_und_wählt_den_angetippten()
            Geo.Projekt_anlegen("G24", "1,100.000,200.000,0", "2,110.000,200.000,0", "3,105.000,210.000,0")
            Dim Sichtbar As String = Nothing, Gewählt As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktmatrix)(Sub(f)
                                                      Sichtbar = String.Join(",", {"1", "2", "3"}.Where(Function(n) Bildposition(f, n).HasValue))
                                                      Antippen(f, "2")
                                                      Gewählt = Geo.Element(Of Control)(f, "LabelPNR").Text
                                                  End Sub)
                       Geo.Menü(1, 7)
                   End Sub)
            Assert.True("1,2,3" = Sichtbar, Sichtbar & " " & String.Join(" | ", Geo.Meldungen))
            Assert.Equal("2", Gewählt)
        End Sub

        ''' <summary>G24's point search (settings, last page): the number typed lists the point; OK
        ''' selects it and brings it to the middle of the view.</summary>
        <Fact>
        Public Sub Punktsuche_zentriert_den_Punkt()
            Geo.Projekt_anlegen("G24suche", "1,100.000,200.000,0", "2,110.000,200.000,0", "3,105.000,210.000,0")
            Dim Ergebnis As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktmatrix)(Sub(f)
                                                      Geo.Rufe(f, "cmdEinstellungen_Click", Nothing, EventArgs.Empty)
                                                      Dim Ansicht = Geo.Element(Of Object)(f, "DetailView1")
                                                      Ansicht.CurrentPageIndex = Ansicht.Pages.Count - 1
                                                      Geo.Rufe(Geo.Element(Of Object)(f, "txtPNR_Suche"), "CommitText", "3")
                                                      Geo.Rufe(f, "cmdEinstellungen_OK_Click", Nothing, EventArgs.Empty)
                                                      Dim Mitte As New Drawing.Point(Grafik(f).Width \ 2, Grafik(f).Height \ 2)
                                                      Ergebnis = Geo.Element(Of Control)(f, "LabelPNR").Text & " " & Bildposition(f, "3").Equals(Mitte)
                                                  End Sub)
                       Geo.Menü(1, 7)
                   End Sub)
            Assert.True("3 True" = Ergebnis, Ergebnis & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G24 in a calculation: the points M1 and M2 of the arc intersection are tapped in
        ''' the graphic and taken with the add button; the graphic closes and the screen has them.</summary>
        <Fact>
        Public Sub Punktwahl_in_der_Grafik_füllt_die_Berechnung()
            Geo.Projekt_anlegen("G24wahl", "1,100.000,200.000,0", "2,106.000,200.000,0")
            Dim PNR As String = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmBogenschnitt)(Sub(f)
                                                       Geo.Bei(Of frmPunktmatrix)(Sub(g)
                                                                                      For Each n In {"1", "2"}
                                                                                          Antippen(g, n)
                                                                                          Geo.Rufe(g, "cmdHinzu_Click", Nothing, EventArgs.Empty)
                                                                                      Next
                                                                                  End Sub)
                                                       Geo.Klick(f, "cmdPNR_1_Clicked")
                                                       PNR = CStr(Geo.Element(Of Object)(f, "txtPNR_1").Value) & "/" & CStr(Geo.Element(Of Object)(f, "txtPNR_2").Value)
                                                   End Sub)
                       Geo.Menü(0, 7)
                   End Sub)
            Assert.True("1/2" = PNR, PNR & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G24: a line drawn in the graphic (line mode, tap start and end) is written to the
        ''' project's database when the graphic closes.</summary>
        <Fact>
        Public Sub Linie_aus_der_Grafik_wird_gespeichert()
            Geo.Projekt_anlegen("G24linie", "1,100.000,200.000,0", "2,110.000,200.000,0")
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktmatrix)(Sub(f)
                                                      Geo.Rufe(f, "cmdLinie_PLUS_Checked", True)
                                                      Antippen(f, "1")
                                                      Antippen(f, "2")
                                                  End Sub)
                       Geo.Menü(1, 7)
                   End Sub)
            Dim Linien = String.Join(",", Globale_Objekte.SQL_Datenbankzugriff.getLinien().Select(Function(l) l.PNR1 & "-" & l.PNR2))
            Assert.True("1-2" = Linien, Linien & " " & String.Join(" | ", Geo.Meldungen))
        End Sub

        ''' <summary>G25: "Projektfotos" starts the camera; the photo it saves is copied into the
        ''' project's photo folder, listed, and after OK kept with the project.</summary>
        <Fact>
        Public Sub Projektfoto_wird_im_Projekt_gespeichert()
            Geo.Projekt_anlegen("G25")
            Dim Kamera = Path.Combine(Geo.Ordner, "Kamera")
            Environment.SetEnvironmentVariable("NORBETIA_KAMERA_ORDNER", Kamera)
            Dim Zeilen As Integer = -1
            ' The dialog waits in its own loop until OK: a timer in that loop plays the camera and the user.
            Dim Uhr As New Timer With {.Interval = 100}
            AddHandler Uhr.Tick, Sub()
                                     Dim Dialog = Application.OpenForms.OfType(Of MideVo_Controls.NorbeTia_OverlayForm).SelectMany(Function(f) f.Controls.OfType(Of ctrlFotos)).FirstOrDefault
                                     If Dialog Is Nothing Then Exit Sub
                                     If Zeilen < 0 Then
                                         Dim Bild = Path.Combine(Geo.Ordner, "aufnahme.jpg")
                                         Using B As New Drawing.Bitmap(64, 48)
                                             B.Save(Bild, Drawing.Imaging.ImageFormat.Jpeg)
                                         End Using
                                         File.Move(Bild, Path.Combine(Kamera, "WP_0001.jpg"))
                                         Zeilen = 0
                                     ElseIf Dialog.Foto_Dateinamen_nach_Dialog.Count > 0 Then
                                         Uhr.Stop()
                                         Zeilen = Dialog.Foto_Dateinamen_nach_Dialog.Count
                                         Geo.Rufe(Dialog, "cmdOK_Click", Nothing, EventArgs.Empty)
                                     End If
                                 End Sub
            Geo.UI(Sub()
                       Uhr.Start()
                       Geo.Menü(1, 8)
                       Uhr.Dispose()
                   End Sub)
            Dim Fotos = Funktionen.Fotos_zum_Projekt
            Assert.True(Zeilen = 1 AndAlso Fotos.Count = 1, Zeilen & " " & String.Join(",", Fotos) & " " & String.Join(" | ", Geo.Meldungen))
            Assert.StartsWith("P-G25_", Fotos(0))
            Assert.True(File.Exists(Path.Combine(Funktionen.Fotopfad_zum_aktuellen_Projekt, Fotos(0))))
        End Sub

        ''' <summary>G24: a captured line with a parallel offset of 1 m whose spline names point 9, which
        ''' the project does not hold, is still drawn through points 1, 2 and 3, without an error.</summary>
        <Fact>
        Public Sub Linie_mit_Parallele_und_fehlendem_Punkt_wird_gezeichnet()
            Geo.Projekt_anlegen("G24par", "1,100.000,200.000,0", "2,105.000,203.000,0", "3,110.000,200.000,0")
            Dim Splines As Integer = -1
            Geo.UI(Sub()
                       Dim B As New Berechnung("", Berechnung.Typdefinitionen.Bogenschnitt)
                       Globale_Objekte.SQL_Datenbankzugriff.setBerechnung(B)
                       For Each p In {New With {.PNR = "1", .B = Linienerfassung.eBogenfunktion.Bogenanfang}, New With {.PNR = "2", .B = Linienerfassung.eBogenfunktion.ohne},
                                      New With {.PNR = "9", .B = Linienerfassung.eBogenfunktion.ohne}, New With {.PNR = "3", .B = Linienerfassung.eBogenfunktion.Bogenende}}
                           Dim S As New Berechnungsschritt(B.ID, Berechnungsschritt.Typdefinitionen_BS.Bogenschnitt)
                           S.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.PNR1, p.PNR)
                           S.setze_Wert(Berechnungsschritt.mögliche_Eigenschaften.Linienerfassungen, Linienerfassung.ToXMLString(New List(Of Linienerfassung) From {
                                        New Linienerfassung With {.Linienfunktion = Linienerfassung.eLinienfunktion.Linienpunkt, .Bogenfunktion = p.B, .Linienart = "Zaun", .Parallele = True, .Parallelmaß = 1.0}}))
                           Globale_Objekte.SQL_Datenbankzugriff.setBerechnungsschritt(S)
                       Next
                       Geo.Bei(Of frmPunktmatrix)(Sub(f) Splines = Grafik(f).Linien.Where(Function(l) l.LinienArt = Punktmatrix.Linie.mögliche_Linienarten.AUTOGRAF_Spline).Count)
                       Geo.Menü(1, 7)
                   End Sub)
            Assert.True(Splines = 1, Splines & " " & String.Join(" | ", Geo.Meldungen))
            Assert.DoesNotContain(Geo.Meldungen, Function(m) m.Contains("Fehler bei der Initialisierung der Linien"))
        End Sub

        ''' <summary>G24's area zoom: a frame tapped just around the points 1 and 2 brings both into
        ''' view, their middle in the middle of the view.</summary>
        <Fact>
        Public Sub Bereichszoom_zentriert_den_Bereich()
            Geo.Projekt_anlegen("G24bereich", "1,100.000,200.000,0", "2,110.000,200.000,0", "3,105.000,210.000,0")
            Dim Abweichung As Drawing.Point? = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktmatrix)(Sub(f)
                                                      Dim G = Grafik(f)
                                                      Dim A = Bildposition(f, "1").Value, B = Bildposition(f, "2").Value
                                                      G.Zoom_Bereich_Modus = True
                                                      For Each Ecke In {New Drawing.Point(A.X - 10, A.Y - 10), New Drawing.Point(B.X + 10, B.Y + 10)}
                                                          Dim Maus As New MouseEventArgs(MouseButtons.Left, 1, Ecke.X, Ecke.Y, 0)
                                                          Geo.Rufe(G, "OnMouseDown", Maus)
                                                          Geo.Rufe(G, "OnMouseUp", Maus)
                                                      Next
                                                      G.Refresh()
                                                      Dim A2 = Bildposition(f, "1"), B2 = Bildposition(f, "2")
                                                      If A2.HasValue AndAlso B2.HasValue Then Abweichung = New Drawing.Point((A2.Value.X + B2.Value.X) \ 2 - G.Width \ 2, A2.Value.Y - G.Height \ 2)
                                                  End Sub)
                       Geo.Menü(1, 7)
                   End Sub)
            Assert.True(Abweichung.HasValue AndAlso Math.Abs(Abweichung.Value.X) <= 2 AndAlso Math.Abs(Abweichung.Value.Y) <= 2, Abweichung.ToString & " " & String.Join(" | ", Geo.Meldungen))
        End Sub
        ''' <summary>G24: a label type from the project's database, "255;0;0;1.5" (colour, then the size
        ''' with the dot of the exchange files), gives red labels of size 1,5.</summary>
        <Fact>
        Public Sub Beschriftungsart_aus_der_Datenbank_mit_Punkt_in_der_Größe()
            Geo.Projekt_anlegen("G24art")
            Dim Größe As Object = Nothing
            Geo.UI(Sub()
                       Geo.Bei(Of frmPunktmatrix)(Sub(f)
                                                      Globale_Objekte.Beschriftungen_aus_DB.Add(New Beschriftung_aus_Datenbank With {.Text = "A", .Art = "255;0;0;1.5"})
                                                      Geo.Rufe(Grafik(f), "Beschriftungsarten_initialisieren")
                                                      Größe = Geo.Element(Of Double)(Geo.Element(Of System.Collections.IDictionary)(Grafik(f), "_Beschriftungsarten")("255;0;0;1.5"), "Größe")
                                                  End Sub)
                       Geo.Menü(1, 7)
                   End Sub)
            Assert.True(1.5.Equals(Größe), Größe & " " & String.Join(" | ", Geo.Meldungen))
        End Sub
    End Class
End Namespace
